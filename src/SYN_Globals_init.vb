''' <summary>
''' Resets the program's shared module-level state so that a synthesis run starts from known values.
''' Initialize_Globals_Rerun clears the solution count, the header part-name total,
''' Solution_part_count_Q and Netlist_number_inx_Array, and Initialize_Globals never touches any of
''' these, so a complete reset needs both subs. Most of Initialize_Globals sets switches to False
''' and counters to zero or -1, but a few defaults are True, such as Combinational_Circuit, both
''' glitch switches, the three output filter flags and every Xstim_qualifies_as_calnelio_Output_clk
''' entry. It also seeds lookup tables: Espresso signal letters, Option_ON with only WAVEFORM_3 on,
''' TF_Illegal_Sequence_array and Gate_S_M_array1.
''' </summary>
Module SYN_Globals_init

    Public Sub Initialize_Globals_Rerun()
        '    ======================
        Circuit_solutions_count = 0
        Initial_part_name_count_totl_SYN_Header = 0

        Dim i As Integer

        ' The loops run from 0 to UBound, so they clear every element whatever size the arrays
        ' were dimensioned to, including element 0.
        For i = 0 To UBound(Solution_part_count_Q)
            Solution_part_count_Q(i) = 0
        Next i

        For i = 0 To UBound(Netlist_number_inx_Array)
            Netlist_number_inx_Array(i) = 0
        Next i

    End Sub

    Public Sub Initialize_Globals(ByRef spec As SpecRecord_h.SpecRecord)
        ' =================================================================

        Dim TempEspr, TempEspr_uc As String
        Dim j, j1 As Integer

        And_Or_ALL_ckt = False
        And_Or_Combinational_ckt = False

        And_Or_Multiple = False
        And_Or_Singleton = False
        And_Or_Single_OUT_pin_FF_ckt = False
        And_Or_SW = False

        And_term_variable_count = 0
        And_Inputs_needed_Max = 0

        'CIRCUIT_LOGIC_SECTION

        BEQ_And_Or_Combinational_ckt = False
        Circuit_Combinations_count = 0
        Circuit_Combinations_count_totl = 0
        Circuit_combo_print_SW = False
        Circuit_Oscillates = False
        Circuit_Plotted = False
        Circuit_print_SW = False

        Circuit_solutions_count_previous = 0

        Circuit_works = False
        Combinational_Circuit = True
        Combinational_ckt_is_implied_by_PL = False
        Combinational_ckt_must_have_unique_netlist_numbers = False
        Combinational_ckt_with_all_xor_xnor_inv = False
        Combinational_Sequential = ""

        ' Comment_inx, Curr_column and Espr_Data_Line_Count start at -1 rather than 0.
        Comment_inx = -1

        ' UBound with dimension 1 and 2 walks both axes of the two-dimensional array, so every
        ' cell is zeroed.
        For j = 0 To UBound(compositeCircuitVector, 1)
            For j1 = 0 To UBound(compositeCircuitVector, 2)
                compositeCircuitVector(j, j1) = 0
            Next j1
        Next j

        Ctl_record_print_SW = False

        Curr_column = -1
        Delta_sim_trace_SW = False
        calnelio_ic_min = 1  'normal initial state condition at start of simulation

        Dup_part_count = 0
        For j = 0 To UBound(Dup_part_flag_GT)
            Dup_part_flag_GT(j) = False
        Next j

        Edge_trig_ff_First_Parts_list_index = 0
        Edge_trig_ff_totl_available = False

        ERROR_COUNT = 0
        ESC_key = False
        ESC_key_sample_counter = 0

        ' These bounds are literals, not UBound, so Expansion_gate_sort must have at least 39 rows
        ' and 2 columns or this loop throws IndexOutOfRangeException.
        For j = 0 To 38
            For j1 = 0 To 1
                Expansion_gate_sort(j, j1) = 0
            Next j1
        Next j

        For j = 0 To UBound(Expansion_signal_Count)
            Expansion_signal_Count(j) = 0
        Next j

        Espresso_SECTION_found = False

        Espr_Inputs = 0
        Espr_Outputs = 0

        TempEspr = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz"
        TempEspr_uc = "abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ"

        ' Entry j gets the j-th character of TempEspr, for example j=1 gives "A" and j=27 gives
        ' "a". Element 0 is not assigned by this loop.
        For j = 1 To UBound(Espr_Name_inputs)
            Espr_Name_inputs(j) = Mid(TempEspr, j, 1)
        Next j

        ' Outputs use the case-swapped string, so j=1 gives "a" and j=27 gives "A", the opposite
        ' case of the input with the same index.
        For j = 1 To UBound(Espr_Name_outputs)
            Espr_Name_outputs(j) = Mid(TempEspr_uc, j, 1)
        Next j

        For j = 0 To UBound(Espr_Data)
            Espr_Data(j) = ""
        Next j

        Espr_Data_Line_Count = -1

        Fall_thru_and_Terminate = False
        FF_Initialize_SW = False
        ' FF_sync_SW is cleared for indices 0 to 4 only, and the filter arrays below for 0 to 9,
        ' so these arrays must be at least that long.
        For j = 0 To 4
            FF_sync_SW(j) = False
        Next j

        FileName = ""
        filename_length = 0
        File_argN = -1
        FILE_OUT_isOpen = False
        FILE_OUT_name = ""
        For j = 0 To 9
            Filter_Enable(j) = False
            Filter_Skip_SW(j) = False
        Next j

        Filter_Enable_Out_dedic = True
        Filter_Enable_Out_synch_1 = True
        Filter_Enable_Out_synch_2 = True
        Filter_netlisted_ckts_SW = False

        Full_capacity_AND_gate_count = 0
        Full_capacity_OR_gate_count = 0

        Gate_Latches_allowed_SW = False
        Glitches_allowed_SW = True     'gives faster solution
        Help_About_SW = False
        Help_Limits_SW = False
        Help_Misc_SW = False
        Help_Options_SW = False
        Help_Sections_SW = False
        Help_Timing_SW = False

        Initial_part_name_count_totl = 0
        For j = 0 To UBound(Initial_part_name_count_totl_Array)
            Initial_part_name_count_totl_Array(j) = 0
        Next j
        Inverters_needed_totl = 0
        Inverter_count_totl = 0
        Inverter_Part_count_hi_totl = 0
        '...............................................
        '..Clear all Individual Sections adds up to Total...
        '...............................................
        IN_OUT_SIGNALS_SECTION_found = False
        IN_SIGNAL_clk_type_count = 0
        '
        Last_Out_Sync_calnelio_Output_number = 0
        LDT_col_1 = ""
        LDT_output = False

        Main_complete = False

        Netlist_dupt_print_SW = False  'v9 added SW to turn on and off
        ' UBound with no dimension argument gives the first dimension, and the inner loop uses the
        ' second, so the whole matrix is cleared.
        For j = 0 To UBound(Netlist_number)
            For j1 = 0 To UBound(Netlist_number, 2)
                Netlist_number(j, j1) = 0
            Next j1
        Next j

        Netlist_number_inx = 0
        Netlist_print_1x_SW = False
        Netlist_print_SW = False
        Netlist_Section_count = 0
        '
        NETLIST_SECTION_found = False
        ' Curr_column was set to -1 further up, so Next_column becomes 0. Moving this line above
        ' that assignment would base it on the previous run's column instead.
        Next_column = Curr_column + 1
        Next_number = 0                'used in search for next solution
        Next_number_dupt = 0
        Next_number_sort = 0           ' for the current crcuit
        '
        Or_inputs_needed_Max = 0
        '
        Output_EdgeCountAndDflopIs1 = False
        Output_pin_part_specified = False
        Output_vector_EdgeCount = 0
        Output_vector_has_0_and_1 = False
        OUT_Dedicated_SW = False  ' True when first OUT variable is entered
        Out_ded_OUT_sync_correction = 0
        OUT_Glitch_allowed_SW = True
        OUT_Synchronous_SW = False

        Out_vector_length = 0

        partFirst = 0
        partLast = 0

        Parts_left_to_be_used = 0
        Parts_list_initial_String = "Part types:"

        ' Both arrays are cleared over a fixed 11 by 11 range, indices 0 to 10 on each axis.
        For j = 0 To 10  'MAX_PART_COUNT_HI = 10
            For j1 = 0 To 10
                Parts_list_Initial_Primitive_flag(j, j1) = 0
                Parts_List_Primitive_count(j, j1) = 0
            Next j1
        Next j

        Parts_list_permutation_OK_was_set_at_least_Once = False
        Parts_List_print_SW = False

        For j = 0 To UBound(Parts_list_TAG_array)
            Parts_list_TAG_array(j) = False
        Next j

        Parts_mode = 0
        Parts_Section_count = 0

        '..............................................
        '..Clear all Individual Sections adds up to Grand Total
        '...............................................

        Part_count_totl = 0
        Part_range_HI = 0
        Part_range_LO = 0

        ' The three permutation arrays share one loop bounded by Perm_number, so Perm_number_dupt
        ' and Perm_number_sort must be at least as long as Perm_number.
        For j = 0 To UBound(Perm_number)
            Perm_number(j) = 0    'array of possible dip solutions
            Perm_number_dupt(j) = 0
            Perm_number_sort(j) = 0
        Next j

        Raw_Or_inputs_needed_Max = 0
        'RUN_OPTION_DECLARATIONS
        Sequential_Circuit = False
        Sequential_Circuit_with_DFFs = False
        Single_input_Circuit_possible = False
        Sink_stim_lists_OK = False
        Sink_stim_SW = False
        Snk_0_1_x_count = 0
        Snk_count_totl = 0
        Snk_count_totl_minus_1 = 0
        Snk_count_totl_minus_2 = 0

        Solution_ALL_SW = False
        Solution_EQUIV_SW = False
        Solution_FIRST_SW = False
        Solution_Q_is_full = False
        Solution_SIMPLE_SW = False

        Src_count_active = 0

        ' SSL_sort_list and SSL_dupt_list are cleared with SSL_base_list's bounds, so they must be
        ' at least as large in both dimensions.
        For j = 0 To UBound(SSL_base_list)
            For j1 = 0 To UBound(SSL_base_list, 2)
                SSL_base_list(j, j1) = 0  'v8f was set to 0
                SSL_sort_list(j, j1) = 0
                SSL_dupt_list(j, j1) = 0
            Next j1
        Next j

        SSL_Src_count_max = 0
        SW_Dev_command_line_option = False 'v8v

        For j = 0 To UBound(Tag_cnt)
            Tag_cnt(j) = 0
        Next j

        Test_SW = False

        sy_text_io_col = 1

        Tic_furthest = 0
        Tic_in_process = 0
        TRACE_SW = False

        Upstream_list_print_Asyn_SW = False
        Upstream_list_print_Dffc_SW = False
        Upstream_list_print_Part_SW = False
        Upstream_list_print_SW = False

        View_IN_OUT_Quit = False
        WARNING_Parts_not_zero = False

        ' The end of the xstim range is reset to whatever xstimFirstMinus1 holds, not to a
        ' literal.
        xstimLast = xstimFirstMinus1

        Xstims_clk_OK_as_OUT_pin_calnelio_clk = 0
        Xstims_left_to_be_used_max = 0
        Xstims_left_to_be_used_totl = 0
        Xstims_left_to_be_used_wav = 0
        Xstims_needed_min_print_SW = False
        Xstims_needed_min_totl = 0
        Xstims_needed_min_wav = 0
        Xstims_OK_as_OUT_pin_calnelio_clk = 0
        Xstim_count = 0
        Xstim_count_wo_clks = 0

        ' Each entry starts True rather than False, unlike the other cleared arrays here.
        For j = 0 To UBound(Xstim_qualifies_as_calnelio_Output_clk)
            Xstim_qualifies_as_calnelio_Output_clk(j) = True
        Next j

        For j = 0 To UBound(Xstim_waveform_classif)
            Xstim_waveform_classif(j) = 0
        Next j

        Z_SW = False

        ' dF and PN are cleared inside aSyn's bounds, so both must be at least as large as aSyn in
        ' each dimension.
        For j = 0 To UBound(aSyn)
            For j1 = 0 To UBound(aSyn, 2)
                aSyn(j, j1) = 0      '0 containing list
                dF(j, j1) = 0
                PN(j, j1) = 0        'gate pin number or input pin number
            Next j1
        Next j

        ' The upper bound is a literal 250, so Upstream_list_computed needs at least 251 elements.
        For j = 0 To 250
            Upstream_list_computed(j) = False
        Next j

        ' Every slot of Parts_list_Initial is given the first entry of Part_Info_Array.
        For j = 0 To UBound(Parts_list_Initial)
            Parts_list_Initial(j) = Part_Info_Array(0)
        Next j

        For j = 0 To UBound(Option_ON)
            Option_ON(j) = False
        Next j
        ' This must follow the clearing loop; placed before it, the loop would turn WAVEFORM_3
        ' back off.
        Option_ON(WAVEFORM_3) = True ' advanced initial condition mode

        ' Indices start at 1, so row 0 and column 0 keep whatever they held before. Each cell from
        ' (1,1) to (10,10) defaults to Subscript.One.
        For j = 1 To 10     'MAX_TF_ILLEGAL_TRANS_SEQ
            For j1 = 1 To 10    'MAX_TIME_FUNCT_SEQ_LENGTH
                TF_Illegal_Sequence_array(j, j1) = Subscript.One 'default if not specified in ALLOWED_TRANS_SEQ
            Next
        Next
        ' These four X entries must come after the loop that fills the array, or the loop would
        ' overwrite them with One.
        TF_Illegal_Sequence_array(7, 4) = Subscript.X
        TF_Illegal_Sequence_array(7, 7) = Subscript.X  '  toggles between Z and Z  (this for CMOS only - not always part of SIMULATION_SECTION
        TF_Illegal_Sequence_array(8, 5) = Subscript.X
        TF_Illegal_Sequence_array(8, 8) = Subscript.X  '  toggles between Z and Z  (this for CMOS only - not always part of SIMULATION_SECTION

        ' The next state is the primitive just traced; gates 4 to 9 are counted in their own
        ' bucket, every other part in bucket One, and nothing is removed.
        For j = 1 To 10
            ' Values depend only on j1, so every row j gets the same contents.
            For j1 = 1 To 10
                ' Slot 0 holds the column index itself, so (3,6,0) is 6.
                Gate_S_M_array1(j, j1, 0) = j1
                ' For j1 = 5, slot 1 is 5; for j1 = 3 or 10 it falls outside 4 to 9 and gets
                ' Subscript.One.
                Gate_S_M_array1(j, j1, 1) = If(j1 >= 4 And j1 <= 9, j1, Subscript.One)
                ' Slots 2 and 3 are Subscript.One for every j and j1.
                Gate_S_M_array1(j, j1, 2) = Subscript.One
                Gate_S_M_array1(j, j1, 3) = Subscript.One
            Next
        Next

        ' The composite gate state starts Low before any simulation step.
        Composite_Gate_state = Initial_Condition.Low

        '--------------------------
    End Sub
End Module
