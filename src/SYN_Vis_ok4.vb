Option Strict Off
Option Explicit On
Module SYN_Vis_ok4

#Region " Variables "
	
	' Generate 2D array for the truth table
	Public Input_pin_has_expander(12, 12) As Boolean ' 2 dim array
	
	'UPGRADE_NOTE: Last se actualizó a last_input_predecessor. Haga clic aquí para obtener más información: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
    Dim last_input_predecessor As Integer

#End Region
	
#Region " Functions "
	
	'
	' ************************************************************************************************************
	' subroutine TRACE_BACK_sort_check()
	' How to test permutations blocks for redundancy
	' Example
	' Output                 Expander_pin_1         Expander_pin_1
	' 	|             	    |    |              |             |
	' 	|             ....... SORT1 ......   .....  SORT2 .......
	' 	|_____________|      |            |   |   |            |
	'                    Input_pin_n         Input_pin_n
	'                    |		             |
	'                    |                  |
	' ****************************************************************************************************
	
	Private Sub TRACE_BACK_sort_check(ByRef src_output_number As Integer)
		'UPGRADE_NOTE: Lst se actualizó a lst_input_col. Haga clic aquí para obtener más información: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
        Dim input_pin_is_expander As Boolean
		Dim x As Integer
		Dim lst_input_col As Integer
		
		' Marks this part as on the traced path. It is cleared at the end only on a normal return;
		' after a rejection the caller clears parts 4 to partLast.
		Part_touched_bkfd(src_output_number) = True
		
		' For the gate being filled, only columns up to Next_column are read.
		If src_output_number = Input_pin(Next_column).Output_number Then
			lst_input_col = Next_column
		Else
			lst_input_col = Source(src_output_number).Last_input_col
		End If
		
		input_pin_is_expander = False
		For x = Source(src_output_number).First_input_col To lst_input_col
			' Slot 0 records the sort number of the first input above 3. Slot 1 records the sort
			' number of the last input column, but only when an input above 3 was seen. A gate
			' with only inputs 0 to 3 leaves both slots at 0.
			If (Not input_pin_is_expander) And (Perm_number(x) > 3) Then
				' Test PartsL for the lowest INPUT_PIN number connected to an expander.
				Expansion_gate_sort(src_output_number, 0) = Perm_number_sort(x)
				input_pin_is_expander = True
			End If
			
			If input_pin_is_expander And x = lst_input_col Then
				Expansion_gate_sort(src_output_number, 1) = Perm_number_sort(x)
			End If
			
			' An input already on the traced path would feed the expander the same signal twice.
			If Part_touched_bkfd(Perm_number(x)) Then
				' The same signals in the AND/OR expander cannot be connected to each input.
                ' FLAG EXPANDER_ALGORITHM_REJECTS_NEXT_NUMBER TO FOLD THE INPUT OF THE EXPANDER GATE.
				Expander_algorithm_rejects_Next_number = True
				Exit Sub
			End If
			
			' Recurse only into sources whose first input is at or before Next_column and that the
			' table pairs with the Next_column primitive.
			If (Source(Perm_number(x)).First_input_col <= Next_column) And Input_pin_has_expander(Source(Perm_number(x)).Primitive, Input_pin(Next_column).Primitive) Then
				' Call TRACE_BACK() to trace the input of the expander gate backwards looking for duplicate parts.
				TRACE_BACK_sort_check(Perm_number(x))
				If Expander_algorithm_rejects_Next_number Then
					Exit Sub
				End If
			End If
		Next x
		
		Part_touched_bkfd(src_output_number) = False
		
	End Sub
	
	''' <summary>
	''' Follows the gates that src_output_number feeds in earlier columns and records their sort
	''' slots the same way. The Next_column output is skipped because the back trace has already
	''' recorded it.
	''' </summary>
	Private Sub TRACE_FWD_sort_check(ByRef src_output_number As Integer)
		Dim x As Integer
        Dim input_pin_is_expander As Boolean

		If src_output_number <> Input_pin(Next_column).Output_number Then
			Part_touched_bkfd(src_output_number) = True
			input_pin_is_expander = False
			For x = Source(src_output_number).First_input_col To Source(src_output_number).Last_input_col
				If (Not input_pin_is_expander) And (Perm_number(x) > 3) Then
					' Test PartsL for the lowest INPUT_PIN number connected to an expander.
					Expansion_gate_sort(src_output_number, 0) = Perm_number_sort(x)
					input_pin_is_expander = True
				End If
				
				If input_pin_is_expander And x = Source(src_output_number).Last_input_col Then
					Expansion_gate_sort(src_output_number, 1) = Perm_number_sort(x)
				End If
				
			Next x
			' ..........................................................
		End If
		
		For x = 1 To Input_pin(Next_column).First_input_col - 1
			If Perm_number(x) = src_output_number Then
				' Reaching a part already on the path means the signal loops back into itself.
				If Part_touched_bkfd(Input_pin(x).Output_number) Then
					Expander_algorithm_rejects_Next_number = True
					Exit Sub
				End If

				If Input_pin_has_expander(Input_pin(Next_column).Primitive, Input_pin(x).Primitive) Then
					' Call TRACE_FWD_sort_check() to trace the input of the expander gate forwards.
					TRACE_FWD_sort_check(Input_pin(x).Output_number)
					If Expander_algorithm_rejects_Next_number Then
						Exit Sub
					End If
				End If
			End If
		Next x
		
		If src_output_number <> Input_pin(Next_column).Output_number Then
			Part_touched_bkfd(src_output_number) = False
		End If
		
	End Sub
	
	''' <summary>
	''' Returns True when Next_number would give a redundant expander, or one whose parts are not in
	''' ascending order.
	''' </summary>
	Public Function Expansion_gate_inputs_NOT_sorted() As Boolean
        ' If SORTED and non-redundant expander, return False.
		Dim x As Integer
		Dim Expansion_sort_error As Boolean
		
		' Zero marks a part that was not traced. The order check below skips those entries, so
		' values left from an earlier call must be cleared first.
		For x = partFirst To partLast
			Expansion_gate_sort(x, 0) = 0
			Expansion_gate_sort(x, 1) = 0
		Next x
		
		Expander_algorithm_rejects_Next_number = False
        '
        ' ********* Perform a TRACE BACK on all of the inputs of the expander ********************
        TRACE_BACK_sort_check(Input_pin(Next_column).Output_number)
		
		If Expander_algorithm_rejects_Next_number Then
			' This parts set has a repeated series with redundancy
			' Do not allow this input into the expander gate at this column
			For x = xstimFirst To partLast
				Part_touched_bkfd(x) = False
			Next x
			' If a redundant non-commutative set has been selected the first
			' permutation is always rejected.
			Return True
		End If
		
		TRACE_FWD_sort_check(Input_pin(Next_column).Output_number)
		
		If Expander_algorithm_rejects_Next_number Then
			' This therm is REDUTANT, do not allow this input into the
			' expander gate at this column
			For x = xstimFirst To partLast
				Part_touched_bkfd(x) = False
			Next x
			Return True
		End If
		
		last_input_predecessor = 0
		Expansion_sort_error = False
		' ********* Generate two dim sorted array into the BASE gate ********************
		For x = partFirst To partLast
			' Test PartsL for the lowest INPUT_PIN number connected to an expander.
			If Expansion_gate_sort(x, 0) <> 0 Then
				' Parts are visited in number order, and each recorded first input must exceed the
				' previous recorded last input. Example: part 5 records 3 and 6, and part 7
				' records 4 and 9; 4 is not above 6, so the set is unsorted and True is returned.
				If Expansion_gate_sort(x, 0) <= last_input_predecessor Then
					Expansion_sort_error = True
					Exit For
				Else
					last_input_predecessor = Expansion_gate_sort(x, 1)
				End If
			End If
		Next x
		
		If Not Expansion_sort_error Then
			Return False
		Else
			Return True
		End If
		
	End Function
	
#End Region
	
End Module
