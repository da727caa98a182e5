' Names the spec file's sections and the synthesis options, each by an integer constant that
' indexes the matching name array; for options, the same constant also indexes the Option_ON flags
' sized from Option_Name.
Option Explicit On

Module SYN_Doc_mn

  ''' <summary>
  ''' These constants index Section_Name; slots sp2 and sp6 carry no section name.
  ''' </summary>
  Public Const IN_OUT_SIGNALS As Integer = 0
  Public Const sp2 As Integer = 1
  Public Const NETLIST As Integer = 2
  Public Const OPTIONS As Integer = 3
  Public Const PARTS As Integer = 4
  Public Const sp6 As Integer = 5
  Public Const END_OF_SPEC As Integer = 6

  Public Section_Name() As String = {"IN_OUT_SIGNALS", "", "NETLIST", "OPTIONS", "PARTS", "", "END_OF_SPEC"}

  ''' <summary>
  ''' Option constants index Option_Name and Option_ON; index 3 has no constant and no name.
  ''' </summary>
  Public Const NO_AND_OR_O As Integer = 0
  Public Const NO_GLIT As Integer = 1
  Public Const NO_OUTPUT_GLIT As Integer = 2
  Public Const SOLUTION_F As Integer = 4
  Public Const SOLUTION_S As Integer = 5
  Public Const SOLUTION_E As Integer = 6
  Public Const SOLUTION_A As Integer = 7
  Public Const WAVEFORM_0 As Integer = 8
  Public Const WAVEFORM_1 As Integer = 9
  Public Const WAVEFORM_2 As Integer = 10
  Public Const WAVEFORM_3 As Integer = 11
  Public Const FF_2IN_SYNC As Integer = 12
  Public Const FF_3IN_SYNC As Integer = 13
  Public Const FF_4IN_SYNC As Integer = 14
  Public Const FF_ALL_SYNC As Integer = 15
  Public Const NO_FF_INI As Integer = 16
  Public Const GATE_LATCH As Integer = 17
  Public Const OUT_DED As Integer = 18
  Public Const OUT_SYNC As Integer = 19
  Public Const LDT As Integer = 20

  Public Option_Name() As String = {"NO_AND_OR_Order", "NO_GLITches", "NO_OUTPUT_GLITch", "", "SOLUTION_First", "SOLUTION_Simple", "SOLUTION_Equiv", "SOLUTION_All", "WAVEFORM_0", "WAVEFORM_1", "WAVEFORM_2", "WAVEFORM_3", _
  "FF_2IN_SYNC", "FF_3IN_SYNC", "FF_4IN_SYNC", "FF_ALL_SYNC", "NO_FF_INItialize", "GATE_LATch_allwd", "OUT_DEDicated", "OUT_SYNChronous", "LDT"}
  ''' <summary>
  ''' Field initializers run in declaration order, so this must stay above Option_ON: UBound is 20,
  ''' giving 21 flags, indexes 0 to 20, which covers LDT.
  ''' </summary>
  Public Option_Name_UBound As Integer = UBound(Option_Name)
  Public Option_ON(Option_Name_UBound) As Boolean
End Module
