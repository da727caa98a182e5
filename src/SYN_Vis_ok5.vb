Option Strict Off
Option Explicit On
Module SYN_Vis_ok5

#Region " Functions "
	
	' ****************************************************************************************************
	' Public Function And_Or_Redundancy2(src_number)
	' This traces the SOURCE of the input pin BACK to the INPUT.
    ' Trace the first input of the OR/AND/BUF/XOR to the PI looking for the same term.
	' The last input tested is blocked.

    Private dup_1 As Integer
    ''' <summary>
    ''' Module-level working state for And_Or_Redundancy; it is overwritten on every call.
    ''' </summary>
    Private work_num As Integer
    Private inv_tag As Integer = 0
    Private next_input_pin_first_input_col As Integer = 0
    Private next_input_pin_input_count As Integer = 0
    Private one_bit_diff_count As Integer = 0
    Private pin_found As Boolean = False
    Private subset As Boolean = False
	
	''' <summary>
	''' Returns True when an input above 3 of src_number has the same sort number as an input
	''' already placed in the Next_column gate, from its first input column through Curr_column.
	''' Inputs of primitive 4 sources reached through those inputs are checked the same way.
	''' </summary>
	Public Function And_Or_Redundancy2(ByRef src_number As Integer) As Boolean
		' ********* And_Or_Redundancy2 is a function ***********
        ' This is a function to trace back to the PI looking for a redundant AND/OR/XOR output to OR/AND/XOR input
		
		Dim i, j As Integer
		
		For i = Source(src_number).First_input_col To Source(src_number).Last_input_col
			' Numbers 0 to 3 are skipped, so constant and PI inputs never count as a common term.
			If Perm_number(i) > 3 Then
				For j = Input_pin(Next_column).First_input_col To Curr_column
					If Perm_number_sort(i) = Perm_number_sort(j) Then
						' If the same input term is connected to the expander, the input is REDUNDANT 
                        ' (REDUNDANT COMMON TERM).
						'UPGRADE_WARNING: La instrucción 'Return' ahora retorna un valor. Haga clic aquí para obtener más información: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="67ED02F7-9C46-4E75-9D6C-CDCF494E7EF9"'
						Return True
					End If
				Next j
				
				'... call And_Or_Redundancy2() function recursively
				If Source(Perm_number(i)).Primitive = and_input Then
					' Only primitive 4 sources are followed; the recursion stops at any other
					' primitive.
					If And_Or_Redundancy2(Perm_number(i)) Then
						'UPGRADE_WARNING: La instrucción 'Return' ahora retorna un valor. Haga clic aquí para obtener más información: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="67ED02F7-9C46-4E75-9D6C-CDCF494E7EF9"'
						Return True
					End If
				End If
			End If
		Next i
		
		'UPGRADE_WARNING: La instrucción 'Return' ahora retorna un valor. Haga clic aquí para obtener más información: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="67ED02F7-9C46-4E75-9D6C-CDCF494E7EF9"'
		Return False
		
	End Function
	
	' ****************************************************************************************************
	' subroutine And_Or_Redundancy()
	' How to test permutations blocks for REDUNDANCY - Common input term
	' TEST EXAMPLES:
	'	Where Inp1 is known as a variable that is ANDed in the first term then ANDed if it
	'	appears in each term or ORed in a NOT form in every term to form a REDUNDANCY.
	'
	'	Output1 = (pAND(INP4,INP1,INP2,inv(INP1),...) This is REDUNDANT.
	'	*** Output1 = (pAND(INP4,INP1,INP2,...) ---- GOOD.
	'
	'	Output1 = (pAND(INP4,INP1,INP2,...) ---- GOOD.
	'	Output2 = (pOR(INP6,INP5,inv(inv(inv(INP2))),inv(INP4))
	'			*** NOTE: Input redundancy is of term INP4
	'	 *** Output2 = (pOR(INP6,INP5,(INP2),inv(INP4)) ---- GOOD.
	' Redundant terms:  Output1 == pAND(INP1, AND(INP2) ... Output2 == pOR(INP2, OR(INP5, INP6)...
	' This is not a part parity error therefore the part SORT will FAIL.
	' In this CASE, Output1 == INP1 ... Output2 == INP2
	' ****************************************************************************************************
	'
	
	
	Public Function And_Or_Redundancy() As Boolean
		Dim i1, i2, j2 As Integer
		
        ' Primitive 5 gate: a part that is already tagged is refused. A primitive 3 source is
        ' refused unless the part given by NOT_Function is tagged exactly once.
        If Input_pin(Next_column).Primitive = or_input Then
            ' Check for Input term redundancy if term_cnt(PART_NUMBER) or term_cnt(inverted PART_NUMBER) is greater than the number of inputs-1
            ' in the first term then term of an AND expander.
            ' Trace all X input terms to the PI - if the next input are connected to the output of an AND gate then check each
            ' input of the AND gate to determine if either term input + the other AND gate input is connected to the same source.

            ' If REDUNDANT return True.

            If Next_number > 3 Then
                If Tag_cnt(Next_number) <> 0 Then
                    Return True
                End If
                If Source(Next_number).Primitive = Logic_Primitive_type.inv_gate Then
                    ' Check inverter redundancy - each input term that connect to the AND gate input is check for inv(INVERTER) redundancy.
                    If Tag_cnt(NOT_Function(Next_number)) <> 1 Then
                        Return True
                    End If
                End If
            End If
        ElseIf Input_pin(Next_column).Primitive = and_input Then
			' Check for INPUT term redundancy if term_cnt(PART_NUMBER) or term_cnt(inverted PART_NUMBER) is greater than the number of inputs-1
			' in the first term then term of an OR expander.
			' Trace all X input terms to the PI - if the next input are connected to the output of an OR gate then check each
			' input of the OR gate to determine if either term input + the other OR gate input is connected to the same source.
			
			
			' If REDUNDANT return True.
			inv_tag = - 1

			' inv_tag starts at -1, which lowers the allowed tag count by one. It becomes 0 when
			' Next_number has a NOT_Function entry and lies outside xstimLast + 1 to xstimLast +
			' Inverter_count_totl.
			If NOT_Function(Next_number) <> 0 Then
				If Next_number <= xstimLast Or Next_number > (xstimLast + Inverter_count_totl) Then inv_tag = 0
			End If

			If Next_number > 3 Then
				' This guard keeps the BIT_ARRAY index at 0 or above; for example, a count of 3
				' reads BIT_ARRAY(1).
				If And_term_variable_count > 1 Then
                    If Tag_cnt(Next_number) > BIT_ARRAY(And_term_variable_count - 2) + inv_tag Then
                        Return True
                    End If
                End If
            End If

			next_input_pin_input_count = Input_pin(Next_column).Input_count
            ' The duplicate-term scan runs only for gates with at least And_Inputs_needed_Max
            ' inputs whose Duplicate_part is 3.
            If next_input_pin_input_count >= And_Inputs_needed_Max Then
                ' Check for common term expander algorithm redundancy when the AND gate is a first term AND gate for a SOP function.
                ' NOTE: REDUNDANCY for other AND/OR input order is checked in the routine, TRACE_BACK_and_FWD().
                If Input_pin(Next_column).Duplicate_part = 3 Then

                    ' This check will be made for all first term inputs to the last.
                    For i1 = 1 To 25
                        ' Steps back one gate width at a time, for at most 25 blocks, until it
                        ' finds a block whose Duplicate_part is 0. With 3 inputs and Next_column
                        ' 20 it checks columns 17, 14, 11 and so on.
                        If Input_pin(Next_column - i1 * next_input_pin_input_count).Duplicate_part = 0 Then
                            Dup_part_count = i1
                            Exit For
                        End If
                    Next i1

                    ' Check for input term duplication.  Test first input term to every
                    ' duplicated term.  Shift the term down in blocks equal to the
                    ' number of inputs of the expander gate.
                    next_input_pin_first_input_col = Input_pin(Next_column).First_input_col
                    For i1 = 1 To Dup_part_count

                        ' Check each parts AND input term to the other for a duplicate term
                        dup_1 = next_input_pin_first_input_col - i1 * next_input_pin_input_count
                        ' Allows at most one input per block to match through NOT_Function instead
                        ' of exactly.
                        one_bit_diff_count = 0
                        subset = True
                        ' The earlier block counts as a subset only when each of its inputs is
                        ' found in the current gate; numbers 0 to 3 always match.
                        For i2 = 0 To next_input_pin_input_count - 1
                            pin_found = False
                            work_num = Perm_number(dup_1 + i2)
                            If work_num > 3 Then
                                ' This is a common term and not a zero or PI variable
                                For j2 = 0 To next_input_pin_input_count - 1
                                    ' Test each INPUT_PIN in the AND function to the first term AND gate
                                    If (work_num = Perm_number(next_input_pin_first_input_col + j2)) Then
                                        pin_found = True
                                        Exit For
                                    ElseIf NOT_Function(work_num) <> 0 Then
                                        ' work_num is an inverter
                                        If one_bit_diff_count = 0 Then

                                            ' Term 1 is the NOT function of Term 2.
                                            If ((NOT_Function(work_num) = Perm_number(next_input_pin_first_input_col + j2)) Or (work_num = NOT_Function(Perm_number(next_input_pin_first_input_col + j2)))) Then
                                                ' TERM = !X or TERM = !!X - there will be at most 2 NOT functions in a row
                                                one_bit_diff_count = 1
                                                pin_found = True
                                                Exit For
                                            End If

                                        End If
                                    End If

                                Next j2
                            Else
                                ' This is an Xstim low, Xstim high, Part Number: 0, 1, 2, or 3  (PI bits).
                                pin_found = True
                            End If

                            If Not pin_found Then
                                ' Input pin is not a match.
                                subset = False
                                Exit For
                            End If
                        Next i2

                        ' If SUBSET = True at this point the AND gate is redundant
                        If subset Then
                            ' Every input of the earlier block was found in this gate, with at
                            ' most one matched through NOT_Function, so this gate is redundant.
                            Return True
                        End If
                    Next i1
                End If
            End If
        End If

        Return False

    End Function
	
#End Region
	
End Module
