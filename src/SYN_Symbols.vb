Option Explicit On
Option Strict On
Option Compare Binary

Module SYN_Symbols

#Region " Declarations "
    Public Const Output_assign_string_width As Integer = 4
    Public Const Output_assign_symbol As String = " => "
    Public Const Output_connector As String = "  "
    Public Const Number_of_Map_Fields As Integer = 27
    '*** It is least confusing if Number_of_Map_Fields is an odd number so that the
    '    center (which will be on a line with a signal) is unambiguous. ***
    Public Const Map_field_length As Integer = 27 'Allows for up to a gate of 15 inputs + output.
    '*** The map field length is set to either the gate width or to the width of the state
    '    table x and z symbols (1 character). Whichever is larger.
    Public Const Space_between_Fields As String = "    "
    Private Const Symbol_width_max As Integer = 6  'One greater than the field width.
    Public Const Symbol_etc_width As Integer = 9   'Width of everything but the field width.
    Public Symbol(12, 4) As String
    Public VE, VN, RU, LL, VX, HO, RL, LU As String
#End Region

#Region " Subroutines and Functions "

    ''' <summary>
    ''' Must run after MSLineDrawFont is set and before Symbol is read. Calling it again after the
    ''' font setting changes rebuilds every row.
    ''' </summary>
    Public Sub Initialize_Symbol_Array()
        'Define Strings with symbol characters >128, because debugger doesn't like them.
        If MSLineDrawFont Then
            ' Each code must draw the same shape as the matching character in the Else branch,
            ' because every row below is built only from these variables.
            VE = Chr(179)
            VN = Chr(180)
            RU = Chr(191)
            LL = Chr(192)
            VX = Chr(195)
            HO = Chr(196)
            RL = Chr(217)
            LU = Chr(218)
        Else
            VE = "│"
            VN = "┤"
            RU = "┐"
            LL = "└"
            VX = "├"
            HO = "─" : RL = "┘"
            LU = "┌"
        End If
        'Insert rows in Symbol array.
        Symbol(0, 1) = "" : Symbol(0, 2) = "" : Symbol(0, 3) = "" 'Blank line.
        Symbol(1, 1) = "" : Symbol(1, 2) = "" : Symbol(1, 3) = "" 'Signal line.
        ' Each string in rows 2 to 11 is 6 characters wide (Symbol_width_max). Shorter boxes are
        ' padded with trailing spaces so columns stay aligned.
        Symbol(2, 1) = LU & HO & HO & HO & RU & " " : Symbol(2, 2) = VE & "buf" & VE & " " : Symbol(2, 3) = LL & HO & HO & HO & RL & " "
        Symbol(3, 1) = LU & HO & HO & HO & RU & " " : Symbol(3, 2) = VE & "inv" & VE & " " : Symbol(3, 3) = LL & HO & HO & HO & RL & " "
        Symbol(4, 1) = LU & HO & HO & HO & RU & " " : Symbol(4, 2) = VE & "and" & VE & " " : Symbol(4, 3) = LL & HO & HO & HO & RL & " "
        ' "or" is one letter shorter, so the two-space Output_connector pads this box to 6.
        Symbol(5, 1) = LU & HO & HO & RU & Output_connector : Symbol(5, 2) = VE & "or" & VE & Output_connector : Symbol(5, 3) = LL & HO & HO & RL & Output_connector
        Symbol(6, 1) = LU & HO & HO & HO & RU & " " : Symbol(6, 2) = VE & "xor" & VE & " " : Symbol(6, 3) = LL & HO & HO & HO & RL & " "
        Symbol(7, 1) = LU & HO & HO & HO & HO & RU : Symbol(7, 2) = VE & "nand" & VE : Symbol(7, 3) = LL & HO & HO & HO & HO & RL
        Symbol(8, 1) = LU & HO & HO & HO & RU & " " : Symbol(8, 2) = VE & "nor" & VE & " " : Symbol(8, 3) = LL & HO & HO & HO & RL & " "
        Symbol(9, 1) = LU & HO & HO & HO & HO & RU : Symbol(9, 2) = VE & "xnor" & VE : Symbol(9, 3) = LL & HO & HO & HO & HO & RL
        ' Rows 10 and 11 stack into one six-line flip-flop, so this row has no bottom edge and row
        ' 11 has no top edge.
        Symbol(10, 1) = LU & HO & HO & HO & RU & " " : Symbol(10, 2) = VE & "d Q" & VE & " " : Symbol(10, 3) = VE & ">  " & VE & " "
        Symbol(11, 1) = VN & "clr" & VE & " " : Symbol(11, 2) = VN & "pre" & VE & " " : Symbol(11, 3) = LL & HO & HO & HO & RL & " "
    End Sub

#End Region

End Module
