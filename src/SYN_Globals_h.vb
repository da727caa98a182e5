''' <summary>
''' Holds the synthesis program's shared state as module-level constants, flags and fixed-size
''' arrays, which other modules read and write directly with no accessors. The text reader in
''' SYN_Get_word depends on several of them. It resets ESC_key_sample_counter and sets ESC_key and
''' Fall_thru_and_Terminate when Esc is pressed. It fills Comment_line and Comment_loc while
''' scanning comments, and it caps word length with Word_Length_max unless Spec_Preview_scan is set.
''' Its status preview reads Combinational_Sequential, Parts_list_initial_String, Part_count_totl
''' and Circuit_solutions_count, so those must be set before a long search begins. VB array bounds
''' are upper indices, so each array holds one more element than its declared number.
''' </summary>
Module SYN_Globals_h
    Public Const CALNELIO_input_pin_name As String = "DKCP"
    Public Const ESC_key_sample_rate As Integer = 100000
    ''' <summary>
    ''' Check_if_ESC_key sets this back to zero on every call, before it updates the status or reads
    ''' the keyboard.
    ''' </summary>
    Public ESC_key_sample_counter As Integer  'causes the esc key to get sampled

    Public Dup_part_count As Integer
    ''' <summary>
    ''' The bound 253 gives indices 0 to 253, so this array and the three Perm_number arrays each
    ''' hold 254 entries.
    ''' </summary>
    Public Dup_part_flag_GT(253) As Boolean
    Public Perm_number(253) As Integer
    Public Perm_number_dupt(253) As Integer
    Public Perm_number_sort(253) As Integer
    Public Next_number As Integer
    Public Next_number_dupt As Integer
    Public Next_number_sort As Integer

    Public FF_Initialize_SW As Boolean
    Public Xstim_count As Integer
    Public Xstim_count_wo_clks As Integer
    ''' <summary>
    ''' xstimFirstMinus1 is kept equal to xstimFirst minus one by hand, so changing one constant
    ''' without the other breaks that relation.
    ''' </summary>
    Public Const xstimFirst As Integer = 4
    Public Const xstimFirstMinus1 As Integer = 3
    Public xstimLast As Integer
    Public partFirst As Integer
    Public partLast As Integer

    Public FF_sync_SW(5) As Boolean

    Public Filter_netlisted_ckts_SW As Boolean


    Public Sequential_Circuit As Boolean
    Public Combinational_Circuit As Boolean
    Public Sequential_Circuit_with_DFFs As Boolean
    Public OUT_Glitch_allowed_SW As Boolean  '02Jun08
    Public OUT_Synchronous_SW As Boolean  '23Sep08
    Public OUT_Dedicated_SW As Boolean
    Public Glitches_allowed_SW As Boolean
    Public Gate_Latches_allowed_SW As Boolean
    Public Single_input_Circuit_possible As Boolean
    Public Combinational_ckt_must_have_unique_netlist_numbers As Boolean
    Public Combinational_ckt_is_implied_by_PL As Boolean
    Public Combinational_ckt_with_all_xor_xnor_inv As Boolean

    Public IN_OUT_SIGNALS_SECTION_found As Boolean
    Public NETLIST_specified As Boolean
    Public NETLIST_SECTION_found As Boolean

    Public Last_Out_Sync_calnelio_Output_number As Integer
    Public ERROR_COUNT As Integer
    Public WARNING_Parts_not_zero As Boolean  '0 circuits found


    Public Output_EdgeCountAndDflopIs1 As Boolean
    Public Output_pin_part_specified As Boolean
    Public Output_vector_has_0_and_1 As Boolean
    Public Output_vector_EdgeCount As Integer



    ''' <summary>
    ''' Check_if_ESC_key sets this and Fall_thru_and_Terminate to True together, and only when
    ''' GetKeyState reports Esc down while the synthesis window has focus.
    ''' </summary>
    Public ESC_key As Boolean
    Public Fall_thru_and_Terminate As Boolean

    Public Sink_stim_lists_OK As Boolean
    Public Sink_stim_SW As Boolean
    Public View_IN_OUT_Quit As Boolean
    ''' <summary>
    ''' These Friend variables carry the same numbers as the Logic_level_plot_type members below, L0
    ''' = 0 through L_F = 10, and nothing ties the two together, so any renumbering must be made in
    ''' both places.
    ''' </summary>
    Friend L0 As Integer = 0, L1 As Integer = 1, Lx As Integer = 2, Lr As Integer = 3, Sh As Integer = 4, Lf As Integer = 5, Sl As Integer = 6, Su As Integer = 7, Osc As Integer = 8, L_R As Integer = 9, L_F As Integer = 10
    ''' <summary>
    ''' Members count up from L0 = 0, so Sh is 4 and L_F is 10; inserting a member shifts every
    ''' later value and breaks the match with the variables above.
    ''' </summary>
    Public Enum Logic_level_plot_type                'data base for syn and sim
        L0 = 0
        L1
        Lx
        Lr
        Sh
        Lf
        Sl
        Su
        Osc
        L_R
        L_F
    End Enum                   'unfortunately these need to be listed as variables as well
    ''' <summary>
    ''' These levels start at 1, not 0, so each is one above its plot-type counterpart: Logic_1 is 2
    ''' while L1 is 1, and mixing the two schemes gives off-by-one levels.
    ''' </summary>
    Public Const Logic_0 = 1
    Public Const Logic_1 = 2
    Public Const Logic_x = 3
    Public Const OUT_sig = 39
    ''' <summary>
    ''' The As Integer clause applies to all three names, so PN, dF and aSyn are each Integer arrays
    ''' of 27 by 253 elements.
    ''' </summary>
    Public PN(26, 252), dF(26, 252), aSyn(26, 252) As Integer
    Public Const Number_of_sinks_max As Integer = 251 '04May09    'up to 256 (since the defining gate is an 8 bit 2's comp negative number
    Public Const Number_of_parts_max As Integer = 25
    Public Const Number_of_part_types_max As Integer = 46
    Public Const Signal_Name_Length_max As Integer = 32
    ''' <summary>
    ''' GET_NEXT_WORD checks num_chars, which starts at 1, before appending each character; at
    ''' num_chars = 33 it has already kept 32 characters, so it reports the error, backs up one
    ''' character and returns the 32-character word.
    ''' </summary>
    Public Const Word_Length_max As Integer = 32
    Public Const Number_of_primitive_inputs_max As Integer = 10
    Public Const Number_of_solutions_max As Integer = 10
    Public Const Number_of_Xstims_max As Integer = 10
    ''' <summary>
    ''' Evaluates to 35 from the two limits above and follows them automatically if either changes.
    ''' </summary>
    Public Const Number_of_Xstims_max_plus_Number_of_parts_max As Integer = Number_of_Xstims_max + Number_of_parts_max
    Public Const Part_Info_Array_length As Integer = 15
    Public Filter_Enable(10) As Boolean
    Public Filter_Skip_SW(10) As Boolean
    Public Filter_Enable_Out_dedic As Boolean
    Public Filter_Enable_Out_synch_1 As Boolean
    Public Filter_Enable_Out_synch_2 As Boolean

    ''' <summary>
    ''' Bounds both comment arrays at 0 to 100. Check_if_Comment records a new comment only while
    ''' Comment_inx is below UBound(Comment_line) and Load_mode is "IN_OUT", so at most 101 comments
    ''' are stored and later ones are read past without being kept.
    ''' </summary>
    Private Const Comment_size As Integer = 100
    ''' <summary>
    ''' Initialize_Get_Word sets this to -1, so the first recorded comment lands at index 0, and
    ''' afterwards it always points at the last filled slot.
    ''' </summary>
    Public Comment_inx As Integer
    Public Comment_line(Comment_size) As String
    ''' <summary>
    ''' Each entry holds OL_inx as it stood when its comment began, pairing that position with the
    ''' text at the same index in Comment_line.
    ''' </summary>
    Public Comment_loc(Comment_size) As Integer

    ''' <summary>
    ''' Shown on its own line in the Esc status preview, directly under Combinational_Sequential.
    ''' </summary>
    Public Parts_list_initial_String As String
    Public Upstream_list_print_SW As Boolean         'to see upstreams
    Public Upstream_list_print_Part_SW As Boolean         'to see Part upstreams
    Public Upstream_list_print_Asyn_SW As Boolean         'to see Part Async upstreams as well
    Public Upstream_list_print_Dffc_SW As Boolean         'to see Part DFFC upstreams as well
    Public Upstream_list_computed(251) As Boolean

    Public Main_complete As Boolean
    Public Source(40) As SrcRecord

    Public Source_vector_current(39) As Integer
    Public Source_vector_previous(39) As Integer
    Public Source_vector_next(39) As Integer
    ''' <summary>
    ''' Indices run 0 to 1025, matching the second dimension of Src_glit and compositeCircuitVector.
    ''' </summary>
    Public Out_vector_wkg_Sim(1025) As Integer
    Public Src_glit(39, 1025) As Glitch_or_Osc_info_record
    Public Solution_Q_is_full As Boolean  'used to exit for loops  '04May02


    Public FileName As String
    Public filename_length As Integer
    Public FILE_OUT_isOpen As Boolean
    Public FILE_OUT_name As String
    ''' <summary>
    ''' Copied unchanged onto the status preview, just below the elapsed-time line.
    ''' </summary>
    Public Combinational_Sequential As String
    'ERROR_COUNT only holds error counts from (scan ops)at the moment - was moved -4/05/02
    Public Parts_mode As Integer
    Public Initial_part_name_count_totl As Integer
    Public Initial_part_name_count_totl_Array(10) As Integer
    Public Initial_part_name_count_totl_SYN_Header As Integer
    Public Edge_trig_ff_totl_available As Boolean
    Public Edge_trig_ff_First_Parts_list_index As Integer  '18Jul02
    ''' <summary>
    ''' The status preview prints this count followed by " part" and the suffix that s_null returns
    ''' for it.
    ''' </summary>
    Public Part_count_totl As Integer
    Public Parts_Section_count As Integer
    Public Netlist_Section_count As Integer

    ''' <summary>
    ''' When True, GET_NEXT_WORD skips the Word_Length_max check, so a word can grow until its loop
    ''' limit of 1024 characters.
    ''' </summary>
    Public Spec_Preview_scan As Boolean
    Public Print_Boolean_Logic_or_Timing_selected As Boolean

    Public Parts_list_permutation_OK_was_set_at_least_Once As Boolean 'also to print the ckt list '13Dec08
    Public Circuit_works As Boolean
    Public Circuit_Plotted As Boolean
    Public Circuit_Combinations_count As Long
    Public Circuit_Combinations_count_totl As Long
    ''' <summary>
    ''' The status preview adds its solutions-found line only when this count is above zero.
    ''' </summary>
    Public Circuit_solutions_count As Integer
    Public Circuit_solutions_count_previous As Integer
    Public Circuit_Oscillates As Boolean
    Public netlist_string As String  'file file name       '11Jun08
    Public netlist_Circuit_works(10) As String

    Public Test_SW As Boolean
    Public TRACE_SW As Boolean
    Public Delta_sim_trace_SW As Boolean
    Public Z_SW As Boolean

    Public Solution_ALL_SW As Boolean
    Public Solution_FIRST_SW As Boolean
    Public Solution_EQUIV_SW As Boolean
    Public Solution_SIMPLE_SW As Boolean
    Public Help_Options_SW As Boolean
    Public Help_Sections_SW As Boolean
    Public Help_About_SW As Boolean
    Public Help_Limits_SW As Boolean
    Public Help_Misc_SW As Boolean
    Public Help_Timing_SW As Boolean
    Public Ctl_record_print_SW As Boolean
    Public Parts_List_print_SW As Boolean
    Public Circuit_print_SW As Boolean
    Public Circuit_combo_print_SW As Boolean
    Public Netlist_print_SW As Boolean
    Public Netlist_print_1x_SW As Boolean
    Public Netlist_dupt_print_SW As Boolean
    Public Xstims_needed_min_print_SW As Boolean
    Public Out_vector_length As Integer  'fixed -2/24/02

    ''' <summary>
    ''' These part arrays take indices 0 to 27, while Number_of_parts_max is 25.
    ''' </summary>
    Public Parts_list(27) As PartRecord
    Public Parts_list_Initial(27) As PartRecord
    Public Parts_list_Initial_SYN_Header(27) As PartRecord
    Public Parts_list_TAG_array(27) As Boolean
    Public Parts_List_Primitive_count(11, 11) As Integer
    Public Part_buffer_Array(11, 27) As PartRecord  ' NNN
    Public Part_Info_Array(Part_Info_Array_length) As PartRecord
    Public Part_range_LO As Integer      '=1then modified by (data in file, cmd line operand, prog vbCr)
    Public Part_range_HI As Integer
    Public Solution_part_list_Q(11, 27) As PartRecord
    Public Solution_part_count_Q(11) As Integer
    Public Simulation_output_Glitch_error As String
    Public Simulation_circuit_Glitch_error As String
    Public Simulation_compare_error As String
    Public Simulation_R_F_error As String
    Public calnelio_ic_min As Integer

    Public Snk_count_totl As Integer
    Public Snk_count_totl_minus_1 As Integer
    Public Snk_count_totl_minus_2 As Integer
    Public Snk_0_1_x_count As Integer
    Public compositeCircuitVector(40, 1025) As Integer
    Public Xstim_waveform_classif(14) As Integer
    Public Xstim_qualifies_as_calnelio_Output_clk(14) As Boolean

    Public Src_count_active As Integer
    Public SSL_Src_count_max As Integer
    Public SSL_base_list(252, 75) As Integer    '24Nov06
    Public SSL_dupt_list(252, 75) As Integer    '12Feb07
    Public SSL_sort_list(252, 75) As Integer       'goes with Perm_number_sort()  

    Public Netlist_number_inx As Integer
    Public Netlist_number_inx_Array(10) As Integer
    Public Netlist_number(252, 10) As Integer
    Public Expansion_signal_Count(39) As Integer
    Public Expansion_gate_sort(39, 2) As Integer '15Feb09
    Public And_term_variable_count As Integer  '15Feb09
    Public Tag_cnt(39) As Integer
    'TIMING NETLIST VARIABLES
    Public Espr_Inputs, Espr_Outputs, Espr_Data_Line_Count As Integer
    Public Espr_Name_inputs(50) As String
    Public Espr_Name_outputs(50) As String
    ''' <summary>
    ''' Holds 5001 strings, indices 0 to 5000.
    ''' </summary>
    Public Espr_Data(5000) As String '2/21/01 larger size
    Public Espresso_SECTION_found As Boolean
    Public LDT_output As Boolean
    Public LDT_col_1 As String
    Public File_argN As Integer             'command line arguments

    Public SW_Dev_command_line_option As Boolean  '22Oct07
    Public And_Or_ALL_ckt As Boolean  '06Apr09
    Public And_Or_Combinational_ckt As Boolean  '06Apr09
    Public And_Or_Single_OUT_pin_FF_ckt As Boolean  '06Apr09
    Public And_Or_Singleton As Boolean  '06Apr09
    Public And_Or_Multiple As Boolean  '06Apr09
    Public And_Or_SW As Boolean  '06Apr09
    Public BEQ_And_Or_Combinational_ckt As Boolean  '06Apr09
    Public Raw_Or_inputs_needed_Max As Integer     '06Apr09
    Public And_Inputs_needed_Max As Integer     '21Feb09
    Public Or_inputs_needed_Max As Integer     '21Feb09
    Public Full_capacity_OR_gate_count As Integer 'must  always be 0,1,2,3, etc      ' 21Feb08
    Public Full_capacity_AND_gate_count As Integer  'may be  0 or 1               ' 21Feb09ft
    Public Inverters_needed_totl As Integer  '21Feb09
    Public Inverter_count_totl As Integer  '07Jan09
    Public Inverter_Part_count_hi_totl As Integer  '11Mar08
    Public Sim_Go_After_Syn_Go As Boolean

    Public Xstims_needed_min_wav As Integer
    Public Out_ded_OUT_sync_correction As Integer  '12Jul08
    Public Xstims_OK_as_OUT_pin_calnelio_clk As Integer             '03Dec08
    Public Xstims_clk_OK_as_OUT_pin_calnelio_clk As Integer

    Public Xstims_needed_min_totl As Integer  'needs to be global for view out vector  -13Jul02
    Public Curr_column As Integer
    Public Next_column As Integer
    Public IN_SIGNAL_clk_type_count As Integer  '18Jul02
    Public Current_Syn_Result As Integer
    Public Current_Sim_Result As Integer

    Public Parts_left_to_be_used As Integer
    Public Xstims_left_to_be_used_totl As Integer       '08Dec08
    Public Xstims_left_to_be_used_max As Integer       '08Dec08
    Public Xstims_left_to_be_used_wav As Integer       '08Dec08
    Public NOT_Function(39) As Integer

    Public Parts_list_Initial_Primitive_flag(11, 11) As Integer
    Public Tic_in_process As Integer
    Public Tic_furthest As Integer
End Module
