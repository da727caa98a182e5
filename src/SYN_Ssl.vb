' Builds a candidate source list for each sink, stored by sink row and column in SSL_base_list,
' SSL_sort_list and SSL_dupt_list. BUILD_Sink_Stim_list_1 must run first: it empties every row
' and, when no netlist is specified, seeds each row with stimulus entries. BUILD_Sink_Stim_list_2
' then appends, after the seeded entries, every source from xstimFirst to partLast that survives a
' chain of filters, adds complement entries, zero-terminates each row and calls Post_Process_SSL.
' Both passes walk sinks in ascending order so that the shared Dup_part_count runs correctly
' across consecutive sinks.
Option Strict Off
Option Explicit On
Module SYN_Ssl
	
	
	''' <summary>
	''' Dup_part_count is reset to 0 when Duplicate_part is 0. It is incremented when Duplicate_part
	''' is 1, or when it is 3 with Input_count 1. Any other value leaves the count unchanged, so the
	''' count accumulates across a run of consecutive sinks.
	''' </summary>
	Private Sub Calculate_Dup_part_count(ByRef i_snk As Integer)
		
		If SYN_Vis_glob.Input_pin(i_snk).Duplicate_part = 0 Then SYN_Globals_h.Dup_part_count = 0 'Duplicate_part <> 0 when sorting duplicate parts
		If SYN_Vis_glob.Input_pin(i_snk).Duplicate_part = 1 Or (SYN_Vis_glob.Input_pin(i_snk).Duplicate_part = 3 And SYN_Vis_glob.Input_pin(i_snk).Input_count = 1) Then SYN_Globals_h.Dup_part_count = SYN_Globals_h.Dup_part_count + 1
		
	End Sub
	
	
	
	
	Sub BUILD_Sink_Stim_list_1()
		Dim i_snk As Integer
		Dim i_single_pos As Integer = 1
		
		' Only BUILD_Sink_Stim_list_2 ever clears this flag, when some sink ends up with an empty
		' list.
		Sink_stim_lists_OK = True
		
		' Writing 0 into column 1 makes every row empty, so with a netlist specified, pass 2
		' starts each sink at column 1.
		For i_snk = 1 To SYN_Globals_h.Snk_count_totl
			SYN_Globals_h.SSL_base_list(i_snk, 1) = 0 ' Indicates none have been made yet.
		Next i_snk
		
		
		If SYN_Globals_h.NETLIST_specified = False Then 'FOR BASE SSL LIST ...
			For i_snk = 1 To SYN_Globals_h.Snk_count_totl 'Snks = pins in the parts list
				i_single_pos = 1
				'( All Snks are used as base lists for sinks? )
				Calculate_Dup_part_count(i_snk)
				'      'store a separate base list for tries using dups and no-dups
				If i_snk < SYN_Globals_h.Snk_count_totl Then ' Normal
					i_single_pos = Add_Pullups_and_Grounds(i_snk, i_single_pos)
				Else
					i_single_pos = Assign_0_1_or_Xstims_to_OUTpin(i_snk, i_single_pos)
				End If
				SYN_Globals_h.SSL_base_list(i_snk, i_single_pos) = 0 'first zero marks end
			Next i_snk
		End If
		
	End Sub
	
	
	Sub BUILD_Sink_Stim_list_2()
		Dim i_snk As Integer
		Dim i_src As Integer
		Dim i_base As Integer
		Dim Complement_only As Boolean
		Dim Exclude_calnelio_adj_to_calnelio_nxt_SW As Boolean
		
		Complement_only = False
		Exclude_calnelio_adj_to_calnelio_nxt_SW = False
		
		i_base = 1 ' Start of Snk SSL Base list
		' In any other parts mode the routine returns without touching the lists or running
		' post-processing.
		If SYN_Globals_h.Parts_mode <> SYN_Vis_glob.aparts Then Exit Sub
		For i_snk = 1 To SYN_Globals_h.Snk_count_totl
			Calculate_Dup_part_count(i_snk)
			' Finds the first zero, which is where seeded entries end. If columns 1 to 14 hold no
			' zero, i_base keeps the value left by the previous sink.
			For i_src = 1 To 14 'Allow for singleton (usually same number) stimulus inputs...
				If SYN_Globals_h.SSL_base_list(i_snk, i_src) = 0 Then
					i_base = i_src
					Exit For
				End If
			Next i_src
			
			For i_src = SYN_Globals_h.xstimFirst To SYN_Globals_h.partLast
				Complement_only = False
				Exclude_calnelio_adj_to_calnelio_nxt_SW = False
				
				' With a netlist, each sink considers only the one source named for the current
				' section. The last sink reads that source from row 0 of Netlist_number.
				If SYN_Globals_h.NETLIST_specified = True Then ' Pass backs are not restricted...
					If i_snk < SYN_Globals_h.Snk_count_totl Then
						If i_src <> SYN_Globals_h.Netlist_number(i_snk, SYN_Globals_h.Netlist_Section_count) Then
							GoTo Skip_primitive
						End If
					ElseIf i_src <> SYN_Globals_h.Netlist_number(0, SYN_Globals_h.Netlist_Section_count) Then 
						GoTo Skip_primitive
					End If
				End If
				
				' Applies only to the first sink when it already has seeded entries, and only when
				' every part shares part 1's primitive and input count and the first seeded entry
				' is an xstim with a positive waveform class.
				If i_snk = 1 And i_base > 1 And SYN_Globals_h.Parts_List_Primitive_count(SYN_Globals_h.Parts_list(1).Primitive, SYN_Globals_h.Parts_list(1).Input_count) = SYN_Globals_h.Part_count_totl And SYN_Globals_h.SSL_base_list(1, 1) <= SYN_Globals_h.xstimLast And SYN_Globals_h.Xstim_waveform_classif(SYN_Globals_h.SSL_base_list(1, 1)) > 0 Then
					If SYN_Vis_glob.Input_pin(i_snk).Logic_class = SYN_Vis_glob.Combinational_logic_class Then GoTo Skip_primitive
					If SYN_Globals_h.Part_count_totl > 1 Then 
						If SYN_Vis_glob.Input_pin(i_snk).Part = 50 Then
							If SYN_Globals_h.FF_sync_SW(2) = True Then GoTo Skip_primitive
						End If
					End If
				End If
				' Avoid defeating calnelio's by connecting data to clock.
				' Sink part has NOT been passed once or more and Source not
				'so passed,
				
				If SYN_Vis_glob.Input_pin(i_snk).Part = SYN_Globals_h.Source(i_src).Part And SYN_Vis_glob.Input_pin(i_snk).Position = 1 Then
					If i_src > SYN_Vis_glob.Input_pin(i_snk).Output_number Then
						Complement_only = True
					End If
				End If
				' The sink's own output is rejected unless Pin_name is 1, in which case it may
				' only enter as a complement.
				If i_src = SYN_Vis_glob.Input_pin(i_snk).Output_number Then
					If SYN_Vis_glob.Input_pin(i_snk).Pin_name <> 1 Then
						GoTo Skip_primitive
					Else
						Complement_only = True
					End If
				End If
				If i_snk <= SYN_Globals_h.Inverter_count_totl And SYN_Globals_h.Source(i_src).Primitive = SYN_e_h.Logic_Primitive_type.inv_gate Then GoTo Skip_primitive
				' Avoid defeating calnelio's by connecting data to clock.
				If SYN_Globals_h.Source(i_src).Signal_type = SYN_e_h.Signal_type_type.clk And SYN_Vis_glob.Input_pin(i_snk).Pin_name <> 2 Then GoTo Skip_Exclude_calnelio_adj_to_calnelio_nxt_SW1
				' For pin 2, Data sources are always rejected. Non-clk sources are also rejected
				' when FF_sync_SW is set for the sink's input count.
				If SYN_Vis_glob.Input_pin(i_snk).Pin_name = 2 Then
					If SYN_Globals_h.FF_sync_SW(SYN_Vis_glob.Input_pin(i_snk).Input_count) = True And SYN_Globals_h.Source(i_src).Signal_type <> SYN_e_h.Signal_type_type.clk Then GoTo Skip_Exclude_calnelio_adj_to_calnelio_nxt_SW1
					If SYN_Globals_h.OUT_Synchronous_SW = True Then
						If SYN_Vis_glob.Input_pin(i_snk).Input_count = SYN_Globals_h.calnelio_ic_min Then
							If SYN_Globals_h.Parts_List_Primitive_count(SYN_Vis_glob.calnelio_, SYN_Globals_h.calnelio_ic_min) = 1 Then
								If SYN_Globals_h.Source(i_src).Signal_type <> SYN_e_h.Signal_type_type.clk Then GoTo Skip_Exclude_calnelio_adj_to_calnelio_nxt_SW1
								If SYN_Globals_h.Xstim_qualifies_as_calnelio_Output_clk(i_src) = False Then GoTo Skip_Exclude_calnelio_adj_to_calnelio_nxt_SW1
							End If
						End If
					End If
					If SYN_Globals_h.Source(i_src).Signal_type = SYN_e_h.Signal_type_type.Data Then GoTo Skip_Exclude_calnelio_adj_to_calnelio_nxt_SW1
				End If 'pin_name = 2
				
				If SYN_Globals_h.OUT_Synchronous_SW = True Then
					If SYN_Globals_h.Parts_List_Primitive_count(SYN_Vis_glob.calnelio_, SYN_Globals_h.calnelio_ic_min) = 1 Then
						If SYN_Vis_glob.Input_pin(i_snk).Primitive = SYN_Vis_glob.calnelio And SYN_Vis_glob.Input_pin(i_snk).Input_count = SYN_Globals_h.calnelio_ic_min Then
							' Dont place OUT calnelio in any src more than once for 1p/1o calnelio ckt.
							If SYN_Vis_glob.Input_pin(i_snk).Position > 2 Then GoTo Skip_Exclude_calnelio_adj_to_calnelio_nxt_SW1
						End If
					End If
				End If
				If i_snk <> SYN_Globals_h.Snk_count_totl Then 'snk not an output pin
					If SYN_Globals_h.OUT_Dedicated_SW = True Then
						If SYN_Globals_h.OUT_Synchronous_SW = True Then
							If SYN_Globals_h.Parts_List_Primitive_count(SYN_Vis_glob.calnelio_, SYN_Globals_h.calnelio_ic_min) = 1 Then
								If i_src = SYN_Globals_h.Last_Out_Sync_calnelio_Output_number Then
									'Dont place a Snk calnelio into OUT calnelio data input for 1p/1o ckt.
									GoTo Skip_Exclude_calnelio_adj_to_calnelio_nxt_SW1
								End If
							End If
						End If
					End If
				Else 'snk IS an Output pin
					
					If SYN_Globals_h.Source(i_src).Part = 50 Then
						If SYN_Globals_h.FF_sync_SW(2) = True Or SYN_Globals_h.OUT_Synchronous_SW = True Then
							If SYN_Globals_h.Xstims_clk_OK_as_OUT_pin_calnelio_clk = 0 Then GoTo Skip_primitive
						End If
					End If
					
					' A synchronous output pin accepts only outputs of flip-flops with calnelio_ic_min
					' inputs.
					If SYN_Globals_h.OUT_Synchronous_SW = True Then
						' A source is rejected if either its primitive or its input count differs.
						If (SYN_Globals_h.Source(i_src).Primitive <> SYN_Vis_glob.calnelio Or SYN_Globals_h.Source(i_src).Input_count <> SYN_Globals_h.calnelio_ic_min) Then
							GoTo Skip_primitive
						End If
					End If
				End If 'end of snk IS an Output pin test
				
				If SYN_Globals_h.And_Or_ALL_ckt = True Then
					If SYN_Vis_glob.Input_pin(i_snk).Primitive = SYN_e_h.Logic_Primitive_type.inv_gate Then
						' Inverter sinks accept any source except and/or gates, which they reject.
						If SYN_Globals_h.Source(i_src).Primitive <> SYN_Vis_glob.and_input And SYN_Globals_h.Source(i_src).Primitive <> SYN_Vis_glob.or_input Then GoTo And_or_OK
						GoTo Skip_primitive
					ElseIf SYN_Vis_glob.Input_pin(i_snk).Primitive = SYN_Vis_glob.and_input Then 
						If SYN_Globals_h.Source(i_src).Primitive = SYN_Vis_glob.and_input Then
							If SYN_Vis_glob.Input_pin(i_snk).Input_count >= SYN_Globals_h.And_Inputs_needed_Max Or SYN_Globals_h.Source(i_src).Input_count >= SYN_Globals_h.And_Inputs_needed_Max Then GoTo Skip_primitive
							If i_src > SYN_Vis_glob.Input_pin(i_snk).Output_number Then GoTo Skip_primitive
						End If
						' Example: Input_count 4, Position 1, And_Inputs_needed_Max 3 gives 4 - 1
						' = 3 >= 3, so the source is rejected.
						If SYN_Vis_glob.Input_pin(i_snk).Input_count - SYN_Vis_glob.Input_pin(i_snk).Position >= SYN_Globals_h.And_Inputs_needed_Max Then
							GoTo Skip_primitive
						End If
						' And sinks reject or sources. Or sinks have no such branch and fall
						' through to And_or_OK.
						If SYN_Globals_h.Source(i_src).Primitive <> SYN_Vis_glob.or_input Then GoTo And_or_OK
						GoTo Skip_primitive
					ElseIf SYN_Vis_glob.Input_pin(i_snk).Primitive = SYN_Vis_glob.or_input Then 
						If SYN_Globals_h.Source(i_src).Primitive = SYN_Vis_glob.or_input Then
							If SYN_Vis_glob.Input_pin(i_snk).Input_count >= SYN_Globals_h.Or_inputs_needed_Max Or SYN_Globals_h.Source(i_src).Input_count >= SYN_Globals_h.Or_inputs_needed_Max Then GoTo Skip_primitive
							If i_src > SYN_Vis_glob.Input_pin(i_snk).Output_number Then GoTo Skip_primitive
						End If
						If SYN_Vis_glob.Input_pin(i_snk).Input_count - SYN_Vis_glob.Input_pin(i_snk).Position >= SYN_Globals_h.Or_inputs_needed_Max Then
							GoTo Skip_primitive
						End If
					End If
				End If 'END AND OR ALL
				
And_or_OK: 
				
				' For lone gates exclude First_input_col.
				If SYN_Globals_h.And_Or_Single_OUT_pin_FF_ckt = True Then
					' The sink is an or gate, or an and gate when the part list holds no or gates.
					If (SYN_Vis_glob.Input_pin(i_snk).Primitive = SYN_Vis_glob.or_input Or (SYN_Vis_glob.Input_pin(i_snk).Primitive = SYN_Vis_glob.and_input And SYN_Globals_h.Parts_List_Primitive_count(SYN_Vis_glob.or_input, 0) = 0)) Then
						If SYN_Globals_h.Source(i_src).Primitive = SYN_Vis_glob.calnelio Then
							Complement_only = True
						End If
					End If
				End If
				
				If SYN_Vis_glob.Input_pin(i_snk).Logic_class <> SYN_Vis_glob.Combinational_logic_class Then GoTo Skip_LC_primitive
				' The source must be strictly above the first sort-list entry of the previous
				' sink. For example, if that entry is 5, sources 1 to 5 are rejected. For the
				' first sink this reads row 0.
				If (SYN_Vis_glob.Input_pin(i_snk).Position > 1 And SYN_Vis_glob.Input_pin(i_snk).Permute_mode = SYN_Vis_glob.permute_) Or (SYN_Vis_glob.Input_pin(i_snk).Input_count = 1 And SYN_Vis_glob.Input_pin(i_snk).Permute_mode = SYN_Vis_glob.permute_) Or (SYN_Vis_glob.Input_pin(i_snk).Duplicate_part > 0 And SYN_Globals_h.Combinational_ckt_must_have_unique_netlist_numbers) Or (SYN_Vis_glob.Input_pin(i_snk).Duplicate_part > 0 And SYN_Globals_h.And_Or_Singleton And (SYN_Vis_glob.Input_pin(i_snk).Primitive = SYN_Vis_glob.or_input Or (SYN_Vis_glob.Input_pin(i_snk).Primitive = SYN_Vis_glob.and_input And SYN_Globals_h.Parts_List_Primitive_count(SYN_Vis_glob.or_input, 0) = 0))) Then
					If i_src <= SYN_Globals_h.SSL_sort_list(i_snk - 1, 1) Then GoTo Skip_primitive
				End If  'not(pin_pos > 1...
Skip_LC_primitive: 
				' A complement-only source skips the plain entry but can still reach the
				' complement entry below.
				If Complement_only = True Then GoTo Skip_Add_to_SSL
				
				If SYN_Globals_h.Source(i_src).Primitive = SYN_e_h.Logic_Primitive_type.inv_gate And SYN_Globals_h.NETLIST_specified = False Then GoTo Skip_Add_to_SSL
				If i_snk = SYN_Globals_h.Snk_count_totl And i_src <= SYN_Globals_h.xstimLast Then GoTo Skip_Add_to_SSL
				SYN_Globals_h.SSL_base_list(i_snk, i_base) = i_src 'add source to ssl base list
				SYN_Globals_h.SSL_sort_list(i_snk, i_base) = i_src 'sort list will have different numbers.
				
				' find stim types for create_stim base list...
				
				If SYN_Globals_h.Source(i_src).Part = SYN_Vis_glob.Input_pin(i_snk).Part Then 'This will give stims for duplicate parts.
					' Worked values: for i_src 4, the code is 206 on the sink's own part and 106
					' otherwise. Plain codes are even, and complement codes (below) are the next
					' odd number, here 107.
					SYN_Globals_h.SSL_dupt_list(i_snk, i_base) = (200 + (i_src - 1) * 2)
				Else
					SYN_Globals_h.SSL_dupt_list(i_snk, i_base) = (100 + (i_src - 1) * 2)
				End If
				i_base = i_base + 1
				
Skip_Add_to_SSL: 
				' Complement entries are made only without a netlist, only for non-clk sources,
				' and only when the circuit has inverters.
				If Exclude_calnelio_adj_to_calnelio_nxt_SW = True Then GoTo Skip_COMPL_ip_list
				If SYN_Globals_h.NETLIST_specified = True Then GoTo Skip_COMPL_ip_list
				If SYN_Globals_h.Source(i_src).Signal_type <> SYN_e_h.Signal_type_type.clk Then
					If SYN_Globals_h.Inverter_count_totl <> 0 Then
						If SYN_Vis_glob.Input_pin(i_snk).Primitive = SYN_e_h.Logic_Primitive_type.inv_gate Then GoTo Skip_COMPL_ip_list
						If SYN_Globals_h.Source(i_src).Primitive = SYN_e_h.Logic_Primitive_type.inv_gate Then GoTo Skip_COMPL_ip_list
						If SYN_Globals_h.And_Or_ALL_ckt = True Then
							If SYN_Globals_h.Source(i_src).Primitive = SYN_Vis_glob.and_input Or SYN_Globals_h.Source(i_src).Primitive = SYN_Vis_glob.or_input Then GoTo Skip_COMPL_ip_list
						End If
						If i_snk = SYN_Globals_h.Snk_count_totl And SYN_Globals_h.Part_count_totl > 1 Then
							If i_src <= SYN_Globals_h.xstimLast Or SYN_Globals_h.OUT_Synchronous_SW = True Then GoTo Skip_COMPL_ip_list
						End If
						' Every complement row holds 99 here, so the actual source must be read
						' from SSL_sort_list at the same column.
						SYN_Globals_h.SSL_base_list(i_snk, i_base) = 99 'Exsist_in_Compl_ip_list
						SYN_Globals_h.SSL_sort_list(i_snk, i_base) = i_src 'In SSL_sort_list, compl and non-compl sources have the same minterm number.
						
						' find stim types for create_stim base list...
						'Compl input pin FROM its own part is excluded is already excluded, So
						If SYN_Vis_glob.Input_pin(i_snk).Pin_name = 1 And i_src = SYN_Vis_glob.Input_pin(i_snk).Output_number Then
							SYN_Globals_h.SSL_dupt_list(i_snk, i_base) = 55 ' Use same value as for ac13 trap; it would be an excluded case.
						Else
							SYN_Globals_h.SSL_dupt_list(i_snk, i_base) = (100 + (i_src - 1) * 2 + 1)
						End If
						' One source can take two columns (plain and complement), so i_base counts
						' entries, not sources.
						i_base = i_base + 1
					End If
				End If
Skip_COMPL_ip_list: 
Skip_Exclude_calnelio_adj_to_calnelio_nxt_SW1: 
Skip_primitive: 
			Next i_src
			' i_base is still 1 only when nothing was seeded and nothing was added. The routine
			' then exits, leaving later rows unterminated and skipping post-processing.
			If i_base = 1 Then
				Sink_stim_lists_OK = False
				Exit Sub
			End If
			SYN_Globals_h.SSL_base_list(i_snk, i_base) = 0 'first zero marks end
		Next i_snk
		' Post-processing runs only when every sink received at least one entry.
		SYN_Ssl_pp.Post_Process_SSL()
	End Sub
End Module
