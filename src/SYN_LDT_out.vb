Option Strict Off
Option Explicit On
Module SYN_LDT_out
	
	'--------------------------------------------------------------------------------
	Function Xstim_Used(ByRef spec As SpecRecord, ByVal xstim As Integer) As Boolean
		'If this is a normal circuit solution (not a Feedback solution):
		'   Returns TRUE if input pin is a partNum pin or INPUT SIGNAL pin or if it is
		'   found in user's Perm_number array.
		'Inputs:
		'   First test for calnelio clk / normal input.  If it's a calnelio clk, see if
		'   first_calnelio_input_found is TRUE.  If it's a normal input, see if first_snk_col
		'   is reached.  If not, search Perm_number array for test value.
		'   In each case, if the test value is found return True, else keep checking.
		'   If no match, return false.
		'  Perm_number(i) :  circuit input pins selected by the user.
		
		Dim j As Integer
		' Or evaluates both sides. Any pin at or above partFirst counts as used without searching
		' Perm_number. So does every pin when spec.Input_Signals is set.
		If xstim >= partFirst Or spec.Input_Signals Then
			Xstim_Used = True
		Else
			Xstim_Used = False
			For j = 1 To UBound(Perm_number)
				' Perm_number ends at its first zero entry. Later entries and index 0 are never
				' checked.
				If Perm_number(j) = 0 Then Exit For
				If xstim = Perm_number(j) Then
					Xstim_Used = True
					Exit For
				End If
			Next j
		End If
		
	End Function
End Module
