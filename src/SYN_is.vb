Option Strict Off
Option Explicit On
''' <summary>
''' Fills records and arrays in place: two routines copy their arguments, field by field, into an
''' InPinRecord or a PartRecord, and a third writes one value over an index range of an integer
''' array. The routines share no state and need no call order; each changes only what the caller
''' passes in.
''' </summary>
Module SYN_is
    '----------------------------------------------------------------------------
    Sub is_Assign_IPR(ByRef A As InPinRecord, ByRef Logic_class As Integer, ByRef Part As Integer, ByRef Primitive As Integer, ByRef Duplicate_part As Integer, ByRef Permute_mode As Integer, ByRef Input_count As Integer, ByRef Position As Integer, ByRef First_input_col As Integer, ByRef Last_input_col As Integer, ByRef Inverts As Boolean, ByRef Pin_name As Integer, ByRef Output_number As Integer, ByRef Part_number As Integer, ByRef Part_number_bit As Integer)
        ' Each argument goes unchanged into the same-named field of A, with nothing checked or
        ' derived; because A is ByRef, the caller's own record is updated even if InPinRecord is a
        ' structure.
        A.Logic_class = Logic_class
        A.Part = Part
        A.Primitive = Primitive
        A.Duplicate_part = Duplicate_part
        A.Permute_mode = Permute_mode
        A.Input_count = Input_count
        A.Position = Position
        A.First_input_col = First_input_col
        A.Last_input_col = Last_input_col
        A.Inverts = Inverts
        A.Pin_name = Pin_name
        A.Output_number = Output_number
        A.Part_number = Part_number
        A.Part_number_bit = Part_number_bit
    End Sub
	'----------------------------------------------------------------------------
    Sub is_Assign_PR(ByRef A As PartRecord, ByRef Pts_Permute_order As Integer, ByRef Ckt_Permute_order As Integer, ByRef Name_ As String, ByRef Logic_class As Integer, ByRef Part As Integer, ByRef Primitive As Integer, ByRef Inverts As Boolean, ByRef Part_count_op As String, ByRef Part_count_lo As Integer, ByRef Part_count_hi As Integer, ByRef Input_count As Integer)
        ' Same one-to-one copy for a PartRecord; Name_ and Part_count_op are stored exactly as
        ' given, empty or not.
        A.Pts_Permute_order = Pts_Permute_order
        A.Ckt_Permute_order = Ckt_Permute_order
        A.Name_ = Name_
        A.Logic_class = Logic_class
        A.Part = Part
        A.Primitive = Primitive
        A.Inverts = Inverts
        A.Part_count_op = Part_count_op
        A.Part_count_lo = Part_count_lo
        A.Part_count_hi = Part_count_hi
        A.Input_count = Input_count
    End Sub
	'----------------------------------------------------------------------------
	' Assign a fill value to a range in an integer array.
	Public Sub is_Assign_ab_Fill(ByRef strp() As Integer, ByRef A As Integer, ByRef B As Integer, ByRef fill As Integer)
		Dim i As Integer
		' A and B are inclusive. B below A writes nothing, and both must lie within the bounds of
		' strp.
		For i = A To B
			' For A = 2, B = 4 and fill = 0, elements 2, 3 and 4 become 0 and every other element
			' keeps its value.
			strp(i) = fill
		Next i
	End Sub
End Module
