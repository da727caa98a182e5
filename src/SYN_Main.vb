''' <summary>
''' Sets up and runs one synthesis or simulation job. SYN_1 resets the shared signal, stimulus,
''' glitch, pin, part and expander tables and then calls the other initializers. SYN_2 parses the
''' command line and scans the specification once for errors. It then checks which sections are
''' present and loads the data. Next it either simulates each netlisted circuit section in turn or
''' searches part-count sizes for synthesized solutions, and finally prints a summary. All state
''' passes between the routines through module-level globals rather than parameters or return
''' values.
''' </summary>
Module SYN_Main
	Public Const SW_dev_Title As String = " Logic Synthesis - Control Options"
	Public SW_dev_Help_1 As String = ""
	''' <summary>
	''' Each help entry is a switch and its meaning, with entries separated by vbCrLf.
	''' </summary>
	Public Const SW_dev_Help_2 As String = "/p  Print_Signals (Timing Only)" & vbCrLf & "/s  Solution_Simple" & vbCrLf & "/w  Waveform[0123]" & vbCrLf & " ?  Help"

	Public Sub SYN_1(ByRef spec As SpecRecord)
		Dim Source_index, i, ii As Integer

		If Command_Line Then sy_put_line_mgr("")

		' Every source is reset first; the output signal is then marked as a wire driving an
		' output pin.
		For Source_index = 0 To UBound(Source)
			Source(Source_index).Initialize()
		Next Source_index

		Source(OUT_sig).Logic_class = Logic_class_type.wire
		Source(OUT_sig).Primitive = Logic_Primitive_type.OUT_pin

		' The bound comes from Source(0).Vector but the writes go to Source(1) and Source(2), so
		' all three vectors must have at least that length; sources 1 and 2 are held at L0 and L1
		' in every position.
		For Source_index = 0 To UBound(Source(0).Vector)
			Source(1).Vector(Source_index) = L0
			Source(2).Vector(Source_index) = L1
		Next Source_index

		' Stimulus slots get Sh, Sl and Su; slots 1 to 3 are then forced to L0, L1 and Lx in
		' current, next and previous alike, overriding this loop if xstimFirst is 3 or less.
		For i = xstimFirst To UBound(Source_vector_current)
			Source_vector_current(i) = Sh
			Source_vector_next(i) = Sl
			Source_vector_previous(i) = Su
		Next i

		Source_vector_current(1) = L0 : Source_vector_current(2) = L1 : Source_vector_current(3) = Lx
		Source_vector_next(1) = L0 : Source_vector_next(2) = L1 : Source_vector_next(3) = Lx
		Source_vector_previous(1) = L0 : Source_vector_previous(2) = L1 : Source_vector_previous(3) = Lx

		' NOT_Function is cleared using the first bound of Src_glit, so it must be at least that
		' long.
		For i = 0 To UBound(Src_glit)
			For ii = 0 To UBound(Src_glit, 2)
				Src_glit(i, ii).Change_count = 0
				Src_glit(i, ii).Glitch_char = "g"
			Next ii
			NOT_Function(i) = 0
		Next i

		' The bound is fixed at 251 rather than taken from UBound, so Input_pin must have at least
		' 252 entries; every input pin gets the same values.
		For Source_index = 0 To 251
			is_Assign_IPR(Input_pin(Source_index), 1, 1, 1, _
			0, 0, 0, 0, 0, 0, False, 0, 0, 0, 0)
		Next Source_index

		is_Assign_IPR(Output_pin, 1, 1, 11, _
		0, 0, 1, 1, 0, 0, False, 0, 0, 0, 0)

		' Rows 0 and 1 hold blank and placeholder names, rows 2 to 12 gates, and rows 13 and 14
		' the input and output pins; the boolean is True only for inv, nand and nor.
		is_Assign_PR(Part_Info_Array(0), 0, 0, "      ", 0, 1, 1, False, " ", 0, 25, 0)
		is_Assign_PR(Part_Info_Array(1), 0, 0, "xxx_xx", 0, 1, 1, False, " ", 0, 25, 0)
		is_Assign_PR(Part_Info_Array(2), 1, 1, "buf", 2, 2, 2, False, " ", 0, 25, 1)
		is_Assign_PR(Part_Info_Array(3), 2, 2, "inv", 2, 3, 3, True, " ", 0, 25, 1)
		is_Assign_PR(Part_Info_Array(4), 5, 50, "and", 2, 4, 4, False, " ", 0, 25, 0)
		is_Assign_PR(Part_Info_Array(5), 6, 51, "or", 2, 15, 5, False, " ", 0, 25, 0)
		is_Assign_PR(Part_Info_Array(6), 7, 60, "xor", 2, 26, 6, False, " ", 0, 25, 2)

		is_Assign_PR(Part_Info_Array(7), 3, 80, "nand", 2, 27, 7, True, " ", 0, 25, 0)
		is_Assign_PR(Part_Info_Array(8), 4, 81, "nor", 2, 38, 8, True, " ", 0, 25, 0)
		is_Assign_PR(Part_Info_Array(9), 8, 61, "xnor", 2, 49, 9, False, " ", 0, 25, 2)

		is_Assign_PR(Part_Info_Array(10), 10, 10, "calnelio", 3, 50, 10, False, " ", 0, 25, 2)
		is_Assign_PR(Part_Info_Array(11), 11, 11, "calnelio_c", 3, 51, 10, False, " ", 0, 25, 3)
		is_Assign_PR(Part_Info_Array(12), 12, 20, "calnelio_cp", 3, 52, 10, False, " ", 0, 25, 4)

		is_Assign_PR(Part_Info_Array(13), 0, 0, "input", 1, 1, 0, False, " ", 0, 25, 1)
		is_Assign_PR(Part_Info_Array(14), 0, 0, "output", 1, 1, 11, False, " ", 0, 25, 1)

		' Only the pairs listed here become True, and the table is not symmetric: (4,7) is set but
		' (7,4) is not. SYN_1 never clears other entries, so earlier values survive a second call.
		Input_pin_has_expander(4, 4) = True : Input_pin_has_expander(4, 7) = True
		Input_pin_has_expander(5, 5) = True : Input_pin_has_expander(5, 8) = True
		Input_pin_has_expander(6, 6) = True : Input_pin_has_expander(6, 9) = True
		Input_pin_has_expander(9, 6) = True : Input_pin_has_expander(9, 9) = True

		' First indices 4 and 7 get the same five index pairs, and 5 and 8 likewise; for 6 every
		' pair drawn from 6, 9 and 3 is set except (3,3).
		Input_pin_has_expander_3D(4, 4, 4) = True
		Input_pin_has_expander_3D(4, 4, 7) = True
		Input_pin_has_expander_3D(4, 7, 3) = True
		Input_pin_has_expander_3D(4, 3, 4) = True
		Input_pin_has_expander_3D(4, 3, 7) = True
		Input_pin_has_expander_3D(7, 4, 4) = True
		Input_pin_has_expander_3D(7, 4, 7) = True
		Input_pin_has_expander_3D(7, 7, 3) = True
		Input_pin_has_expander_3D(7, 3, 4) = True
		Input_pin_has_expander_3D(7, 3, 7) = True

		Input_pin_has_expander_3D(5, 5, 5) = True
		Input_pin_has_expander_3D(5, 5, 8) = True
		Input_pin_has_expander_3D(5, 8, 3) = True
		Input_pin_has_expander_3D(5, 3, 5) = True
		Input_pin_has_expander_3D(5, 3, 8) = True
		Input_pin_has_expander_3D(8, 5, 5) = True
		Input_pin_has_expander_3D(8, 5, 8) = True
		Input_pin_has_expander_3D(8, 8, 3) = True
		Input_pin_has_expander_3D(8, 3, 5) = True
		Input_pin_has_expander_3D(8, 3, 8) = True

		Input_pin_has_expander_3D(6, 6, 6) = True
		Input_pin_has_expander_3D(6, 6, 9) = True
		Input_pin_has_expander_3D(6, 6, 3) = True
		Input_pin_has_expander_3D(6, 9, 6) = True
		Input_pin_has_expander_3D(6, 9, 9) = True
		Input_pin_has_expander_3D(6, 9, 3) = True
		Input_pin_has_expander_3D(6, 3, 6) = True
		Input_pin_has_expander_3D(6, 3, 9) = True

		' These initializers run after the tables above are filled.
		Initialize_Globals(spec)
		Call Initialize_Get_Word()
		Call Initialize_File_mn()
		Call Initialize_LineDraw_codes()
		Call Initialize_Scan_line_codes()
		Call Initialize_Symbol_Array()
	End Sub
	Public Sub SYN_2(ByRef spec As SpecRecord)
		' Error 2100 ends the routine silently; any other error shows a message box and still
		' prints the closing summary.
		On Error GoTo SYN_2_Err

		Call Parse_Command_Line(spec)

		' The preview pass loads with Spec_Preview_scan set so the pin spec file is checked for
		' errors; the flag is cleared before the real load.
		NETLIST_specified = False
		Spec_Preview_scan = True					' check for errors in the pin spec file
		Call Open_files_and_load_data_PREVIEW(spec)
		Spec_Preview_scan = False
		Comment_inx = -1

		Dim Circuit_netlist, Part_inst As String
		Dim Cir_Sect, i, ii, Space_inx As Integer
		Dim Err_msg As String

		' Each check jumps to Cont6 on failure, so only the first failing rule is reported.
		' Exactly one of the PLA and IN_OUT_SIGNALS sections is required, SIM needs a NETLIST
		' section unless Input_Signals is set, and SYN rejects one.
		If (Espresso_SECTION_found And IN_OUT_SIGNALS_SECTION_found) Then
			Err_msg = "Can not have both IN_OUT_SIGNALS and PLA .i/.o sections" : Call put_error(Err_msg) : GoTo Cont6
		End If

		If (Not Espresso_SECTION_found And Not IN_OUT_SIGNALS_SECTION_found) Then
			Err_msg = "IN_OUT_SIGNALS section is missing" : Call put_error(Err_msg) : GoTo Cont6
		End If

		If (spec.app = apptool.SIM And Not spec.Input_Signals And Not NETLIST_SECTION_found) Then
			Err_msg = "NETLIST section is missing" : Call put_error(Err_msg) : GoTo Cont6
		End If

		If (spec.app = apptool.SYN And NETLIST_SECTION_found) Then
			Err_msg = "NETLIST section found in Input Specification" : Call put_error(Err_msg)
			Call sy_put_line_mgr(" -use Simulation for NETLIST circuit definitions.")
			GoTo Cont6
		End If

Cont6:	Call QUIT_if_Errors()

		' And binds tighter than Or here, so a circuit counts as netlisted when a NETLIST section
		' exists or when SYN is replaying a WAV_err result. SOLUTION_A is on only when the circuit
		' is not netlisted and SOLUTION_S is off.
		If (NETLIST_SECTION_found Or spec.app = apptool.SYN And Current_Syn_Result = syn_result_enum.WAV_err) Then NETLIST_specified = True
		Option_ON(SOLUTION_A) = (Not NETLIST_specified) And Not Option_ON(SOLUTION_S)

		' The spec and the word and file readers are reset so the full load starts from the same
		' state as the preview.
		Call spec.Initialize(spec.app)

		Call Initialize_Get_Word()
		Call Initialize_File_mn()
		Call Open_files_and_load_data(spec)

		' For a WAV_err replay, stored solutions become the parts and netlist sections. Each
		' netlist string is split on spaces after commas become spaces: "3,L 12" gives tokens 3, L
		' and 12, loaded as 3+xstimFirstMinus1, Logic_0 and 12+xstimFirstMinus1. Any token other
		' than L, H or X must be numeric, or CInt raises an error.
		If (spec.app = apptool.SYN And Current_Syn_Result = syn_result_enum.WAV_err) Then
			Parts_Section_count = Circuit_solutions_count
			For Cir_Sect = 1 To Parts_Section_count
				Initial_part_name_count_totl_Array(Cir_Sect) = Solution_part_count_Q(Cir_Sect)
				For i = 1 To UBound(Part_buffer_Array, 2)
					Part_buffer_Array(Cir_Sect, i) = Solution_part_list_Q(Cir_Sect, i)
				Next i
			Next Cir_Sect

			For Cir_Sect = 1 To Parts_Section_count
				Netlist_number_inx = 0
				Netlist_Section_count = Cir_Sect
				Circuit_netlist = netlist_Circuit_works(Cir_Sect)
				Circuit_netlist = Single_Space(Circuit_netlist)
				Circuit_netlist = Trim(Replace(Circuit_netlist, ",", " "))
				Do
					Space_inx = InStr(Circuit_netlist, " ")
					If (Space_inx = 0) Then
						If (Circuit_netlist = "") Then Exit Do
						Part_inst = Circuit_netlist
						Circuit_netlist = ""
					Else
						Part_inst = Left(Circuit_netlist, Space_inx - 1)
						Circuit_netlist = Mid(Circuit_netlist, Space_inx + 1)
					End If
					If (Part_inst = "L") Then
						Call load_netlist_array(Logic_0)
					ElseIf (Part_inst = "H") Then
						Call load_netlist_array(Logic_1)
					ElseIf (Part_inst = "X") Then
						Call load_netlist_array(Logic_x)
					Else
						Call load_netlist_array(CInt(Part_inst) + xstimFirstMinus1)
					End If
				Loop
			Next Cir_Sect
		End If

		Visit_circuit_Count = 0
		' The section count is saved here because the loop below overwrites Netlist_Section_count
		' on each pass.
		Cir_Sect = Netlist_Section_count

		If (NETLIST_specified And Not Filter_netlisted_ckts_SW) Then

			' Each netlist section is loaded and simulated in turn. Signal checks, waveform
			' analysis and Process_Parts_list_Initial_1 run only for section 1, and a quit from
			' the IN/OUT view skips straight to the summary.
			For ii = 1 To Cir_Sect
				Netlist_Section_count = ii
				Netlist_number_inx = Netlist_number_inx_Array(Netlist_Section_count)
				Parts_Section_count = Netlist_Section_count
				LOAD_Parts_list_Initial_info(spec)
				If (Netlist_Section_count = 1) Then
					Call In_Out_Signal_Checks(spec)
					Call View_IN_OUT_Check(spec)
					If (View_IN_OUT_Quit) Then GoTo Quit_sim
					Call Analyze_In_Out_Waveforms(spec)
				End If

				If (Netlist_Section_count = 1) Then Call Process_Parts_list_Initial_1(spec)

				' A part with a blank count operator defaults to exactly one, as "=" with hi and
				' lo both 1.
				For i = 1 To Initial_part_name_count_totl
					If (Parts_list_Initial(i).Part_count_op = " ") Then
						Parts_list_Initial(i).Part_count_op = "="
						Parts_list_Initial(i).Part_count_hi = 1 : Parts_list_Initial(i).Part_count_lo = 1
					End If
				Next i

				Call Check_and_Expand_Netlisted_circuit(spec)

				Call Process_Parts_list_Initial_2(spec)

				If (SW_Dev_command_line_option) Then
					Call sy_put_mgr("*** " & Part_range_LO & " part" & s_null(Part_range_LO))
				End If

				If (SW_Dev_command_line_option) Then Call sy_put_line_mgr("")

				' Sources and sinks are counted before the arrays are sized, and the name width is
				' found before any header is printed.
				Call Count_sources_and_sinks(spec)
				Call Initialize_Arrays(spec)
				Call Calculate_Source_Name_length_max(spec)										' to align headers

				Call PRINT_PRE_SIMULATION_INFO_1(spec)
				Call PRINT_PRE_SIMULATION_INFO_2(spec)
				Call Simulate(spec)
				Call PRINT_SIMULATION_RESULTS(spec)

				Circuit_Combinations_count = Circuit_Combinations_count + 1
				Circuit_Combinations_count_totl = Circuit_Combinations_count_totl + 1
			Next ii
		Else
			Call In_Out_Signal_Checks(spec)
			Call View_IN_OUT_Check(spec)
			If (View_IN_OUT_Quit) Then GoTo Quit_sim
			Call Analyze_In_Out_Waveforms(spec)

			' A copy of the parts list, sorted simplest first, is kept for the synthesis header
			' before Process_Parts_list_Initial_1 runs.
			If (spec.app = apptool.SYN And Not (Current_Syn_Result = syn_result_enum.WAV_err)) Then
				Initial_part_name_count_totl_SYN_Header = Initial_part_name_count_totl
				For i = 1 To Initial_part_name_count_totl_SYN_Header
					Parts_list_Initial_SYN_Header(i) = Parts_list_Initial(i)
				Next
				Call Sort_simplest_parts_first(Initial_part_name_count_totl_SYN_Header, Parts_list_Initial_SYN_Header)
			End If

			Call Process_Parts_list_Initial_1(spec)

			Call Check_if_ESC_key(spec)
			If (NETLIST_specified) Then
				For i = 1 To Initial_part_name_count_totl
					If (Parts_list_Initial(i).Part_count_op = " ") Then
						Parts_list_Initial(i).Part_count_op = "="
						Parts_list_Initial(i).Part_count_hi = 1 : Parts_list_Initial(i).Part_count_lo = 1
					End If
				Next i
				Call Check_and_Expand_Netlisted_circuit(spec)
			End If

			Call Process_Parts_list_Initial_2(spec)

			' Each part count in the range is tried in order; with partFirst 5 and i 3, partLast
			' is 7.
			For i = Part_range_LO To Part_range_HI
				If (SW_Dev_command_line_option) Then Call sy_put_mgr("*** " & i & " part" & s_null(i))

				Part_count_totl = i
				partLast = partFirst + Part_count_totl - 1

				' The search goes on to the next size while the skip filter is on, no solution
				' exists yet, or the previous size set the permutation flag. The flag is cleared
				' before each call so it reflects only this size; otherwise the loop stops and
				' reports the top of the range it skipped.
				If (Filter_Skip_SW(comperm) Or Circuit_solutions_count = 0 Or Parts_list_permutation_OK_was_set_at_least_Once) Then
					If (SW_Dev_command_line_option) Then Call sy_put_line_mgr("")
					Parts_list_permutation_OK_was_set_at_least_Once = False
					Call PERMUTE_PARTS_LIST_and_SYNTHESIZE_DESIGN(spec)
				Else
					If (SW_Dev_command_line_option) Then
						If (i <> Part_range_HI) Then
							Call sy_put_mgr(" ... " & Part_range_HI & " part" & s_null(Part_range_HI))
						End If
						Call sy_put_line_mgr("")
					End If
					Exit For
				End If

				If (Fall_thru_and_Terminate) Then Exit For
			Next i
		End If

' Synthesis prints why it stopped (ESC key or full solution queue) and the solution count, then
' returns. Simulation reports only when waveforms are printed and Input_Signals is off.
Quit_sim:
		If (spec.app = apptool.SYN) Then
			Call sy_put_line_mgr(LDT_col_1)
			If (ESC_key) Then
				Call sy_put_mgr(LDT_col_1 & " Circuit design stopped by ESC key - ")
			ElseIf (Solution_Q_is_full) Then
				Call sy_put_mgr(LDT_col_1 & " Circuit design stopped - ")
			Else
				Call sy_put_mgr(LDT_col_1 & " ")
			End If
			If (Circuit_solutions_count = 0) Then
				Call sy_put_mgr("No")
			Else
				Call sy_put_mgr("(" & Circuit_solutions_count & ")")
			End If
			Call sy_put_line_mgr(" solution" & s_null(Circuit_solutions_count) & " found")
			Exit Sub
		End If
		If (Not spec.Input_Signals And spec.Waveform_print_mode > 0) Then
			' Every non-empty error message is printed; only when all four are empty is the
			' circuit said to meet the specification.
			If (Simulation_compare_error = "" And Simulation_R_F_error = "" And Simulation_circuit_Glitch_error = "" And Simulation_output_Glitch_error = "") Then
				Call sy_put_line_mgr(" Circuit Output meets the Input specification")
			Else
				If (Simulation_compare_error <> "") Then Call sy_put_line_mgr(" " & Simulation_compare_error)
				If (Simulation_R_F_error <> "") Then Call sy_put_line_mgr(" " & Simulation_R_F_error)
				If (Simulation_circuit_Glitch_error <> "") Then Call sy_put_line_mgr(" " & Simulation_circuit_Glitch_error)
				If (Simulation_output_Glitch_error <> "") Then Call sy_put_line_mgr(" " & Simulation_output_Glitch_error)
			End If
		End If
		Exit Sub
SYN_2_Err:
		' Error 2100 is cleared and the routine leaves without a summary.
		If (Err.Number = 2100) Then
			Err.Clear()
			Exit Sub
		End If
		MsgBox("SYN_2() - " & Err.Description)
		GoTo Quit_sim
	End Sub
End Module
