''' <summary>
''' Classifies the candidate parts list into global flags and then drives one synthesis pass: it
''' sets the precomputed limits, builds the stimulus lists and starts Visit_circuit from depth 0.
''' PRINT_SIMULATION_RESULTS handles each simulated circuit, storing working ones in the solution
''' queue with their netlist and setting Fall_thru_and_Terminate when the queue fills or only the
''' first solution is wanted. Flags set by Set_state_of_Combinational_ckt_PL_flags and
''' Calculate_Xstims_needed_min_totl must be ready before the stimulus lists are built.
''' </summary>
Module SYN_Ckt_perm
    ''' <summary>
    ''' Clears all five flags first so a previous run's state cannot leak. With And_Or_SW and at
    ''' least one part, And_Or_ALL_ckt is set together with exactly one branch: combinational
    ''' singleton, single flip-flop singleton, or multiple.
    ''' </summary>
    Public Sub Set_state_of_And_Or_ckt_flags()
        And_Or_ALL_ckt = False
        And_Or_Combinational_ckt = False
        And_Or_Singleton = False
        And_Or_Single_OUT_pin_FF_ckt = False
        And_Or_Multiple = False

        If And_Or_SW And Part_count_totl > 0 Then
            And_Or_ALL_ckt = True
            If Combinational_Circuit Then
                And_Or_Combinational_ckt = True
                And_Or_Singleton = True
            ElseIf OUT_Synchronous_SW And Parts_List_Primitive_count(calnelio_, 0) = 1 Then
                And_Or_Singleton = True
                And_Or_Single_OUT_pin_FF_ckt = True
            Else
                And_Or_Multiple = True
            End If
        End If
    End Sub
    Private Sub Set_state_of_Combinational_ckt_PL_flags()
        Combinational_ckt_is_implied_by_PL = False
        Combinational_ckt_with_all_xor_xnor_inv = False
        Combinational_ckt_must_have_unique_netlist_numbers = False
        ' Applies only when no edge-triggered flip-flop is available. XOR and XNOR parts are left
        ' out of the count, and the branches decide from the remaining counts whether the parts
        ' can only form a combinational circuit.
        If Not Edge_trig_ff_totl_available Then
            Dim Non_Output_Prims_count As Integer
            Non_Output_Prims_count = Part_count_totl - Parts_List_Primitive_count(Logic_Primitive_type.xor_gate, 0) - Parts_List_Primitive_count(Logic_Primitive_type.xnor_gate, 0)
            ' Exactly one non-inverter part besides XOR/XNOR implies a combinational circuit.
            If 1 = Non_Output_Prims_count - Inverter_count_totl Then
                Combinational_ckt_is_implied_by_PL = True
            ElseIf Parts_List_Primitive_count(and_input, 0) > 0 Then 'NOR input circuit can not have 0 or 1 INVs and be Combinational
                If Parts_List_Primitive_count(and_input, 0) = Non_Output_Prims_count Then
                    Combinational_ckt_is_implied_by_PL = True
                ElseIf Parts_List_Primitive_count(and_input, 0) + 1 = Non_Output_Prims_count And (Inverter_count_totl = 1 Or Parts_List_Primitive_count(Logic_Primitive_type.nand_gate, 0) = 1 Or Parts_List_Primitive_count(Logic_Primitive_type.nor_gate, 0) = 1) Then
                    Combinational_ckt_is_implied_by_PL = True
                End If
            ElseIf Parts_List_Primitive_count(or_input, 0) > 0 Then
                If Parts_List_Primitive_count(or_input, 0) = Non_Output_Prims_count Then
                    Combinational_ckt_is_implied_by_PL = True
                ElseIf Parts_List_Primitive_count(or_input, 0) + 1 = Non_Output_Prims_count And (Inverter_count_totl = 1 Or Parts_List_Primitive_count(Logic_Primitive_type.nand_gate, 0) = 1 Or Parts_List_Primitive_count(Logic_Primitive_type.nor_gate, 0) = 1) Then
                    Combinational_ckt_is_implied_by_PL = True
                End If
            ElseIf Inverter_count_totl = Non_Output_Prims_count Then
                Combinational_ckt_is_implied_by_PL = True
                Combinational_ckt_with_all_xor_xnor_inv = True
            End If
            If Combinational_ckt_is_implied_by_PL Then
                ' Unique netlist numbers are required when no XOR or XNOR parts exist, or when the
                ' circuit is all XOR/XNOR/inverter.
                If Part_count_totl = Non_Output_Prims_count Or Combinational_ckt_with_all_xor_xnor_inv Then Combinational_ckt_must_have_unique_netlist_numbers = True
            End If
        End If
    End Sub
    Sub PRINT_PRE_SIMULATION_INFO_1(ByRef spec As SpecRecord_h.SpecRecord)
    End Sub
    Sub PRINT_PRE_SIMULATION_INFO_2(ByRef spec As SpecRecord_h.SpecRecord)


    End Sub
    Sub PRINT_SIMULATION_RESULTS(ByRef spec As SpecRecord_h.SpecRecord)
        Dim part_ctr As Integer
        Dim select_1_avbl, select_0_avbl As Boolean
        ' The counter is incremented before use, so solutions are stored from index 1. Each stored
        ' part has Part_count_op reset to a space.
        If spec.app = SYN_e_h.apptool.SYN And Circuit_works And (Not (Current_Syn_Result = SYN_e_h.syn_result_enum.WAV_err)) Then
            Circuit_solutions_count = Circuit_solutions_count + 1
            For part_ctr = 1 To Part_count_totl
                Solution_part_list_Q(Circuit_solutions_count, part_ctr) = Parts_list(part_ctr)
                Solution_part_list_Q(Circuit_solutions_count, part_ctr).Part_count_op = Chr(32)
            Next
            Solution_part_count_Q(Circuit_solutions_count) = Part_count_totl
            select_1_avbl = False : select_0_avbl = False
            Calculate_circuit_netlist(select_1_avbl, select_0_avbl)
            netlist_Circuit_works(Circuit_solutions_count) = netlist_string
            ' Both assignments after the colon belong to the single-line If, so reaching
            ' Number_of_solutions_max marks the queue full and ends the search.
            If Circuit_solutions_count = Number_of_solutions_max Then Solution_Q_is_Full = True : Fall_thru_and_Terminate = True
        End If
        If Circuit_works And Solution_FIRST_SW Then Fall_thru_and_Terminate = True
        ' AndAlso skips the final check when the first group is False; the parts list is printed
        ' only for a working circuit or a given netlist.
        If ((Circuit_print_SW And Parts_List_print_SW) _
           Or (Print_Boolean_Logic_or_Timing_selected And (Circuit_works Or (Not Filter_netlisted_ckts_SW And NETLIST_specified)))) _
           AndAlso (Circuit_works Or NETLIST_specified) Then
            sy_put_line_mgr("") : Print_parts_list_1(Circuit_works)
        End If
        If Circuit_print_SW Or Circuit_works Or (Not Filter_netlisted_ckts_SW And NETLIST_specified) Then
            Plot_Circuit(spec) : Circuit_Plotted = True
        End If
        If spec.Waveform_print_mode > 0 And (Circuit_works Or (Not Filter_netlisted_ckts_SW And NETLIST_specified)) Then
            sy_put_line_mgr("") : sy_put_line_mgr("IN_OUT_SIGNALS") : Print_grid(True) : Print_simulation_waveforms(spec) : Print_grid(False) : sy_put_line_mgr("")
        End If
    End Sub
    Sub SYNTHESIZE_DESIGN(ByRef spec As SpecRecord_h.SpecRecord)
        ' Order matters: Calculate_Xstims_needed_min_totl reads the flag set first, and both must
        ' precede the array and stimulus list setup.
        Calculate_Single_input_Circuit_possible()
        Set_state_of_Combinational_ckt_PL_flags()
        Calculate_Xstims_needed_min_totl()

        Initialize_Arrays(spec)
        Calculate_Source_Name_length_max(spec)
        BUILD_Sink_Stim_list_1()


        ' OrElse short-circuits, so Parts_list_permutation_OK is called only when the comperm
        ' filter is on and Parts_mode equals aparts.
        If Not Filter_Enable(comperm) OrElse Parts_mode <> aparts OrElse Parts_list_permutation_OK() Then


            PRINT_PRE_SIMULATION_INFO_1(spec)
            BUILD_Sink_Stim_list_2()
            If Sink_stim_lists_OK Then
                ' Counters are reset right before the search so each call starts with all parts
                ' and the minimum stimulus count still to be used.
                Circuit_Combinations_count = 0 : Parts_left_to_be_used = Part_count_totl : Xstims_left_to_be_used_totl = Xstims_needed_min_totl
                Visit_circuit(spec, 0)
            End If

        End If

    End Sub
End Module
