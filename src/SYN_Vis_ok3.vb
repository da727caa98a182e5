Option Strict Off
Option Explicit On
Module SYN_Vis_ok3

#Region " Variables "
	
	''' <summary>
	''' Indexed by primitive codes on all three axes, so every primitive used here must be 0 to 12.
	''' </summary>
	Public Input_pin_has_expander_3D(12, 12, 12) As Boolean
	''' <summary>
	''' Module-level and changed inside the recursion; a value set in a nested call is still in
	''' place when the caller resumes. Expansion_gate_has_redundant_term sets it back to 1 before
	''' each check.
	''' </summary>
	Private base_primitive As Integer = 1
	Private inv_bridge_2nd_pass As Boolean = False
	''' <summary>
	''' Shared by all recursion levels. Each loop reads Perm_number(x) into it again before every
	''' use, so nothing may rely on it across a recursive call.
	''' </summary>
	Private Num As Integer = 0
	
#End Region
	
#Region " Functions "
	
	'
	' *****************************************************************************
	' subroutine TRACE_FWD_series()
	' This procedure traces the sources of the input pin FWD (forward) to the PI
	' looking for REDUNDANT serial terms.
	' *****************************************************************************
	'

	Dim trace_FWD_series_ena As Boolean
	
	''' <summary>
	''' Marks src_output_number as on the traced path and tags its inputs, then follows every
	''' earlier column that src drives and recurses into that pin's part. The Next_column output
	''' itself is neither tagged nor untagged here, because TRACE_BACK_and_FWD_series owns it.
	''' </summary>
	Private Sub TRACE_FWD_series(ByRef src_output_number As Integer)
		' ********* TRACE_FWD_series is a subroutine ***********
		
		Dim x As Integer
		
		If src_output_number <> Input_pin(Next_column).Output_number Then
			Part_touched_bkfd(src_output_number) = True
			If Source(src_output_number).Primitive <> Logic_Primitive_type.inv_gate Then
				For x = Source(src_output_number).First_input_col To Source(src_output_number).Last_input_col
					Num = Perm_number(x)
					' A number above 3 that is already tagged means the same signal reaches the
					' expander twice; numbers 0 to 3 may repeat freely.
					If Expansion_signal_Count(Num) <> 0 Then
						If Num > 3 Then
							' Early exits leave tags and touched flags set;
							' Expansion_gate_has_redundant_term clears them for parts 4 to
							' partLast.
							Expander_algorithm_rejects_Next_number = True
							Exit Sub
						End If
					Else
						Expansion_signal_Count(Num) = 1
					End If

					' This test uses <= while TRACE_BACK_and_FWD_series uses <. The clearing loop
					' below repeats this same test, so every tag set here is removed.
					If Source(Num).Primitive = Logic_Primitive_type.inv_gate And Source(Num).Last_input_col <= Next_column Then
						' This is a SERIES only expander gate, tag both inputs of this expander gate
						' The expander must end in back of the next column. It cannot drive the next column
						' or some column in back of the next column.
						If Expansion_signal_Count(Perm_number(Source(Num).Last_input_col)) <> 0 Then
							Expander_algorithm_rejects_Next_number = True
							Exit Sub
						End If
						Expansion_signal_Count(Perm_number(Source(Num).Last_input_col)) = 1
					End If
				Next x
			End If
		End If
		
		' ********* Check if the circuit contains 2-input base gates with 3-input expander
		For x = 1 To Input_pin(Next_column).First_input_col - 1
			If Perm_number(x) = src_output_number Then
				' This is the source of the base gate
				' expansion input pin is at the current column
				' Al previous input pins of this part have been tested.
				' BASE gate INPUT PIN NUMBER "x" is in Input_pin() at this point.
				
				' Input pin at the expander column cannot be connected to the same
				' part number as the output of the base part.  Any input pin connected
				' to the output is work.
				If Part_touched_bkfd(Input_pin(x).Output_number) Then
					Expander_algorithm_rejects_Next_number = True
					Exit Sub
				End If
				
				' TEST ONLY ONE INPUT OF A BAS GATE
				' Example if the BASE function is an inverter NOT(NOT) = REDUNDANT
				If inv_bridge_2nd_pass Then
					If src_output_number = Input_pin(Next_column).Output_number Then
						' This is the NOT switch
						' PIN "x" - the inverter input will switch and FWD trace.
						base_primitive = Input_pin(x).Primitive ' Enter the base primitive
						' this will check both the inverter to inverter bridge and
						' the 2 input BASE to INV/BUF/XOR function.
					End If
				End If
				
                If Input_pin_has_expander_3D(base_primitive, Source(src_output_number).Primitive, Input_pin(x).Primitive) Then
                    ' This is for inverter/xor/buffer expansion
                    ' or inverter to inverter
                    
                    'BASE PIN can be primitive type BUF, NOT, or XOR only.  If the output of the BASE part is
                    'connected to an PartX (BUF, NOT, or XOR) and connected back to the expander gate input
                    'the expander part is REDUNDANT.  Trace the BASE part FWD to the PI looking for the
                    'output = input CIRCUIT that causes this to happen for a part sort and prune.
                    'Call TRACE_FWD_series() to trace the input of the expander gate backwards
                    'looking for duplicate parts
                    TRACE_FWD_series(Input_pin(x).Output_number)
                    If Expander_algorithm_rejects_Next_number Then
                        Exit Sub
                    End If
                End If
			End If
		Next x
		
		' Undoes exactly the tags set above, so sibling branches start from the same counts.
		If src_output_number <> Input_pin(Next_column).Output_number Then
			If Source(src_output_number).Primitive <> Logic_Primitive_type.inv_gate Then
				For x = Source(src_output_number).First_input_col To Source(src_output_number).Last_input_col
					Num = Perm_number(x)
					Expansion_signal_Count(Num) = 0
					If Source(Num).Primitive = Logic_Primitive_type.inv_gate And Source(Num).Last_input_col <= Next_column Then
						' This is a SERIES only expander gate, tag both inputs of this expander gate
						' The expander must end in back of the next column. It cannot drive the next column
						' or some column in back of the next column.
						Expansion_signal_Count(Perm_number(Source(Num).Last_input_col)) = 0
					End If
				Next x
			End If
			
			Part_touched_bkfd(src_output_number) = False
		End If
		
	End Sub
	
	
	''' <summary>
	''' Traces back from src_output_number through its inputs, tagging each one, and recurses into
	''' sources that the 3D table marks as expansion. At the Next_column output the input range
	''' stops at Next_column, and base_primitive is chosen for that gate.
	''' </summary>
	Private Sub TRACE_BACK_and_FWD_series(ByRef src_output_number As Integer)
		' ********* TRACE_BACK_and_FWD_series is a subroutine ***********
		
		' This function traces the sources of the input pin to the PI
		' looking for REDUNDANT series terms.
		
		' If the FWD path inverter bridge function is tested for redundancy
		' and expander found then trace the input of the
		' expander gate back until the PI again.
		
		Dim x As Integer
		Dim expansion As Boolean = False
		Dim last_input_col As Integer
		
		Part_touched_bkfd(src_output_number) = True
		
		If src_output_number = Input_pin(Next_column).Output_number Then
			last_input_col = Next_column
			' Columns up to Inverter_count_totl take the base primitive from
			' base_primitive_inv_lookup applied to Next_number's primitive; later columns take the
			' pin's own primitive.
			If Next_column <= Inverter_count_totl Then
				base_primitive = base_primitive_inv_lookup(Source(Next_number).Primitive)
			Else
				base_primitive = Input_pin(Next_column).Primitive
			End If
		Else
			last_input_col = Source(src_output_number).Last_input_col
		End If
		
		' ..........................................................
		If Source(src_output_number).Primitive <> Logic_Primitive_type.inv_gate Then
			For x = Source(src_output_number).First_input_col To last_input_col
				Num = Perm_number(x)
				If Expansion_signal_Count(Num) <> 0 Then
					If Num > 3 Then
						Expander_algorithm_rejects_Next_number = True
						Exit Sub
					End If
				Else
					Expansion_signal_Count(Num) = 1
				End If

				' Strictly before Next_column here; the clearing loop at the end uses the same
				' test.
				If Source(Num).Primitive = Logic_Primitive_type.inv_gate And Source(Num).Last_input_col < Next_column Then
					' This is a SERIES only expander gate, tag both inputs of this expander gate
					' The expander must end in front of the next column.  If the expander drives the next
					' column, expand algorithm therms are REDUNDANT.
                    If Expansion_signal_Count(Perm_number(Source(Num).Last_input_col)) <> 0 Then
                        Expander_algorithm_rejects_Next_number = True
                        Exit Sub
                    End If
					Expansion_signal_Count(Perm_number(Source(Num).Last_input_col)) = 1
				End If
			Next x
		End If
		' ..........................................................
		
		' Starts input_pin_has_expander( 3-D array for the truth table
		' Checks inverter-to-inverter for inverter-to-inverter bridge redundancy
		' Now checks BAS to INV/BUF/XOR(series expansion)
		
		' The truth table includes primitive 1 (PI bit)
		
		For x = Source(src_output_number).First_input_col To last_input_col
			' An input that is already on the traced path would feed the same signal back into the
			' expander.
			If Part_touched_bkfd(Perm_number(x)) Then
				' The same signals in the AND/OR expander cannot be connected to the
				' the inverter bridge or BAS part to INV/BUF/XOR to form redundancy in the expander.
				Expander_algorithm_rejects_Next_number = True
				Exit Sub
			End If
			
			' This test is for REDUDANCY when testing the input of the expander BAS gate.
			' The BAS part must be an inverter with the inverter test only.
			' (The expander back trace function is called when the output column is the BAS column)
			If src_output_number = Input_pin(Next_column).Output_number Then
				' Module-level and set only while tracing the Next_column output itself, where the
				' last loop column is Next_column; other calls read whatever value it last held.
				trace_FWD_series_ena = (x = Next_column) ' If true - trace for redundancy
			End If
			
            ' Recurse only into sources whose inputs all lie before Next_column.
            If Source(Perm_number(x)).Last_input_col < Next_column And Input_pin_has_expander_3D(base_primitive, Source(Perm_number(x)).Primitive, Source(src_output_number).Primitive) Then
                ' Check for an inverter-to-inverter bridge and BAS to INV/BUF/XOR series expansion
                expansion = True

                'Call TRACE_BACK_and_FWD_series() to trace the input of the expander gate backwards
                'looking for duplicate parts. Note: Applies to inverter to inverter bridge.
                TRACE_BACK_and_FWD_series(Perm_number(x))
                If Expander_algorithm_rejects_Next_number Then
                    Exit Sub
                End If
            End If
		Next x
		
		' First forward pass, run with the base primitive chosen above.
		If Not expansion And trace_FWD_series_ena Then
			' This is for the inverter to inverter bridge only
            inv_bridge_2nd_pass = False
			TRACE_FWD_series(Input_pin(Next_column).Output_number)
			If Expander_algorithm_rejects_Next_number Then
				Exit Sub
			End If
		End If
		
		If src_output_number = Input_pin(Next_column).Output_number Then
			' After all FWD gates are traced, look for an inverter to inverter bridge expansion redundancy.
			' All other REDUNDANT expansion trees have been identified.
			If Next_column <= Inverter_count_totl Then
                ' Second pass: with this flag set, TRACE_FWD_series replaces base_primitive with
                ' each base pin's primitive. Its rejection reaches the caller through
                ' Expander_algorithm_rejects_Next_number.
                inv_bridge_2nd_pass = True
                TRACE_FWD_series(Input_pin(Next_column).Output_number)
			End If
		End If
		
		' Clears tags using the same tests as the tagging loop; this step is skipped on early
		' exits.
		If Source(src_output_number).Primitive <> Logic_Primitive_type.inv_gate Then
			For x = Source(src_output_number).First_input_col To last_input_col
				Num = Perm_number(x)
				Expansion_signal_Count(Num) = 0
				If Source(Num).Primitive = Logic_Primitive_type.inv_gate And Source(Num).Last_input_col < Next_column Then
					Expansion_signal_Count(Perm_number(Source(Num).Last_input_col)) = 0
				End If
			Next x
		End If
		
		Part_touched_bkfd(src_output_number) = False
		
	End Sub
	
	''' <summary>
	''' Returns True when adding Next_number to the Next_column gate would form a redundant series
	''' term.
	''' </summary>
	Public Function Expansion_gate_has_redundant_term() As Boolean
        ' If a REDUNDANT XORED term is found in an inverter/BUF expander, set boolean = True.  
        ' Call routine to trace back on all of the inputs of the expander.
        ' NOTE: The primitive 1 at the truth table is the PI bit.
		
		Expander_algorithm_rejects_Next_number = False
		
		' Reset because base_primitive is module-level and the previous check may have changed it.
		base_primitive = 1
		
		TRACE_BACK_and_FWD_series(Input_pin(Next_column).Output_number)
		
		If Expander_algorithm_rejects_Next_number Then
			' This series therm is REDUNDANT, do not allow this input into the
			' expander gate at this column.
			For x1 As Integer = 0 To partLast
				Part_touched_bkfd(x1) = False
				Expansion_signal_Count(x1) = 0
			Next 
			Return True
		End If
		
		Return False
	End Function
	
#End Region
	
End Module
