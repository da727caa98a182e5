' Defines the record that describes one signal source, holding its name, class, part, primitive,
' input columns, signal type and a per-tick integer Vector, plus a routine that copies one record
' into another. Initialize must run before a record is used, because it is what allocates Vector;
' the copy routine also relies on the destination's Vector already existing.
Option Strict Off
Option Explicit On
Module SYN_SrcRecord_h

	Public Const Number_of_IO_clock_tics_max As Integer = 1024 'Could be 16*64 =1024 with special name less or more? 1024 * 64 = 32*32*64
	Structure SrcRecord
		Dim Name_ As String
		Dim Logic_class As Integer
		Dim Part As Integer
		Dim Primitive As Integer
		Dim Input_count As Integer
		Dim First_input_col As Integer
		Dim Last_input_col As Integer
		Dim Signal_type As Integer
		Dim Vector() As Integer
		Dim Vector_length As Integer

        Public Sub Initialize()
            Name_ = ""
            Logic_class = 0
            Part = 1
            Primitive = 1
            Input_count = 0
            First_input_col = 0
            Last_input_col = 0
            Signal_type = 0
            ' The upper bound is Number_of_IO_clock_tics_max + 1, so there are 1026 slots (0 to
            ' 1025). ReDim allocates a fresh array, which discards any earlier contents.
            ReDim Vector(Number_of_IO_clock_tics_max + 1) ' Dimension is number of tics for stim, could be used for fsm state_word.
            For i As Integer = 0 To UBound(Vector)
                Vector(i) = Lx
            Next i
            Vector_length = 0
        End Sub
    End Structure

    Public Sub CopySrcRecord(ByVal src As SrcRecord, ByRef dest As SrcRecord)
        dest.Name_ = src.Name_
        dest.Logic_class = src.Logic_class
        dest.Part = src.Part
        dest.Primitive = src.Primitive
        dest.Input_count = src.Input_count
        dest.First_input_col = src.First_input_col
        dest.Last_input_col = src.Last_input_col
        dest.Signal_type = src.Signal_type
        ' The copy goes element by element into dest's own array, so dest.Vector must already be
        ' allocated with an upper bound at least that of src. The whole array is copied whatever
        ' Vector_length says.
        For i As Integer = 0 To UBound(src.Vector)
            dest.Vector(i) = src.Vector(i)
        Next i
        dest.Vector_length = src.Vector_length
    End Sub
End Module
