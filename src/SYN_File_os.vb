''' <summary>
''' Throughout this module Source(39) holds the output signal and Source(4) to Source(xstimLast)
''' hold the inputs.
''' </summary>
Module SYN_File_os
    '************************************************************************
    '**  Misc Routines to process the Output and Xstim signal information  **
    '************************************************************************
    '
    Private one_bit_diff_inx As Integer = 0
    '
    Public Sub Convert_rf_to_RF_for_OUT_sig_Vector_RF_pulses()
        '
        Dim tic As Integer = 1
        Dim next_edge_start_tic As Integer = 0
        Dim Last_edge As Integer = Lx
        Dim search_start_tic As Integer = 1
        Dim start_rng, end_rng As Integer
        '
        While SYN_File_fn.Valid_OUT_sig_rf_Edge_found(Source, search_start_tic, Out_vector_length, _
                                                      tic, next_edge_start_tic, Last_edge)
            ' The next search starts at the end of the edge just found, so each edge is filled
            ' once and the loop ends when no further edge is found.
            search_start_tic = next_edge_start_tic
            If Last_edge = L_R Then
                ' Only the tics strictly between the edge start and the next edge start are
                ' filled; an edge at tic 3 with the next start at 7 fills tics 4 to 6.
                start_rng = tic + 1
                end_rng = next_edge_start_tic - 1
                is_Assign_ab_Fill(Source(OUT_sig).Vector, start_rng, end_rng, L_R)
            ElseIf Last_edge = L_F Then
                start_rng = tic + 1
                end_rng = next_edge_start_tic - 1
                is_Assign_ab_Fill(Source(OUT_sig).Vector, start_rng, end_rng, L_F)
            End If
        End While
        '
    End Sub
    '
    '**********************************************************
    '**  ..............Section Macro Routines...............  **
    '**********************************************************
    '
    Public Sub sy_Debug_Print_Vector(ByRef in_str As String, ByRef vector() As Integer, ByRef length As Integer)
        '
        Dim i As Integer
        '
        sy_put_mgr(in_str & " = ")
        ' The vector is read as 1-based, so index 0 is not printed.
        For i = 1 To length
            sy_put_mgr(Level_to_String(vector(i)))
        Next
        sy_put_line_mgr("")
        '
    End Sub
    '
    '*****************************************************
    '**  .. if not already classified as xstim class 2  **
    '**  .. then it becomes an Xstim class 1            **
    '*****************************************************
    '
    Public Sub Classify_Xstim(ByRef inx As Integer, ByRef xstim_class As Integer)
        '
        If Xstim_waveform_classif(inx) = 0 Then
            ' Zero means unclassified, so the given class is taken as is.
            Xstim_waveform_classif(inx) = xstim_class
        ElseIf Xstim_waveform_classif(inx) > 0 AndAlso _
               Xstim_waveform_classif(inx) < xstim_class Then
            ' A positive class is only ever raised: class 2 followed by 1 stays 2, and class 2
            ' followed by 4 becomes 4. Negative values are left unchanged.
            Xstim_waveform_classif(inx) = xstim_class
        End If
        '
    End Sub
    '
    '*****************************************************************
    '**  Check if :OUT_SIGNAL is missing or all 0 or 1              **
    '*****************************************************************
    '
    Public Sub Check_if_OUT_SIGNAL_missing_or_all_01()
        '
        Dim tic As Integer = 1
        Dim next_edge_start_tic As Integer = 0
        Dim Last_Edge_type As Integer = Lx
        Dim search_start_tic As Integer
        '
        '* Check if :OUT_SIGNAL was specified
        '
        If Mid(Source(OUT_sig).Name_, 1, 1) = " " Then
            ' A blank first character of the name is taken to mean no output signal was given.
            put_error_and_quit("at least one IN_OUT_SIGNAL (the output) is required")
        End If
        '
        '* Detect an OUT_SIGNAL edge to 0 or 1 to see if the output vector is not all 0 or 1
        '
        search_start_tic = 1
        While SYN_File_fn.Valid_signal_Edge_found(Source, OUT_sig, search_start_tic, Out_vector_length, _
                                                  tic, next_edge_start_tic, Last_Edge_type, False)
            ' The count adds to its existing value and is not reset here; any single edge marks
            ' the output as having both levels.
            Output_vector_EdgeCount += 1
            search_start_tic = next_edge_start_tic
        End While
        '
        If Output_vector_EdgeCount > 0 Then
            Output_vector_has_0_and_1 = True
        End If
        '
    End Sub
    '
    '***************************************************************************************
    '***************************************************************************************
    '**  Check if IN_OUT_SIGNAL wave length is the same as :OUT_SIGNAL wave length        **
    '**  Also check for duplicate input waveforms due to their signal_types being equal  **
    '***************************************************************************************
    '
    Public Sub Check_IN_OUT_SIGNAL_Length_and_Redundancy(ByRef spec As SpecRecord)
        '
        Dim Found_Rat_edge As Boolean = False
        '
        Dim i1, i2, i3, t1 As Integer
        Dim Matched_waveforms_flag As Boolean
        '
        '* Check if the vector length of all input signals is the same as the output waveform
        '
        For i1 = xstimFirst To xstimLast
            ' Every length error is collected before QUIT_if_Errors stops the run.
            If Source(i1).Vector_length <> Out_vector_length Then
                put_error("waveform lengths of input signal """ & RTrim(Source(i1).Name_) & _
                          """ and output signal """ & RTrim(Source(OUT_sig).Name_) & _
                          """ are not equal")
            End If
        Next
        QUIT_if_Errors()
        '
        '* Check if any input source is redundant by comparing waveforms & signal types = 1
        '* The exception is the case of the optional flip_flop_clk which should always exist in pairs
        '* When an CMD_FF_SYNC style edge-sync occurs, we will internally assign positive edges for clk=1
        '
        For i1 = xstimFirst To xstimLast - 1
            For i2 = i1 + 1 To xstimLast
                Matched_waveforms_flag = True
                ' Compares the whole array of the first signal, index 0 included; the first
                ' differing element ends the scan.
                For i3 = 0 To UBound(Source(i1).Vector)
                    If Source(i1).Vector(i3) <> Source(i2).Vector(i3) Then
                        Matched_waveforms_flag = False
                        Exit For
                    End If
                Next
                If Matched_waveforms_flag And _
                   (Source(i1).Signal_type = Source(i2).Signal_type) And _
                   (spec.app <> apptool.SIM) Then
                    put_error("IN_SIGNALS """ & RTrim(Source(i1).Name_) & _
                              """ and """ & RTrim(Source(i2).Name_) & _
                              """ have identical waveforms & signal_types")
                End If
                '
                '* Check for flip_flop_clks. Do they conflict in type with another system
                '
                If Source(i1).Signal_type = Signal_type_type.clk And _
                   Source(i2).Signal_type = Signal_type_type.clk Then
                    '
                    '* Check for conflicting system clocks of :clk type
                    '* Look for empty slices with edges that correspond apart from NOT & floating pins
                    '
                    Found_Rat_edge = False
                    ' Two :clk-type inputs conflict when every tic up to Out_vector_length - 1 has
                    ' a positive edge on both or on neither, even if their waveforms differ
                    ' elsewhere.
                    For t1 = 1 To Out_vector_length - 1
                        If (Pos_clk_edge(i1, t1) And Not Pos_clk_edge(i2, t1)) Or _
                           (Pos_clk_edge(i2, t1) And Not Pos_clk_edge(i1, t1)) Then
                            Found_Rat_edge = True
                            Exit For
                        End If
                    Next
                    ' This clock check applies to every application, SIM included.
                    If Not Found_Rat_edge Then
                        put_error("IN_SIGNALS :clk types """ & RTrim(Source(i1).Name_) & _
                                  """ & """ & RTrim(Source(i2).Name_) & _
                                  """ have identical L-H edges")
                    End If
                End If
                '
            Next i2
        Next i1
        ' Redundancy and clock errors are collected over all pairs before the run stops.
        QUIT_if_Errors()
        '
    End Sub
    '
    '***************************************************************************************
    '*  Set Xstim_qualifies_as_calnelio_Output_clk = false for any Xstim that is somehow       **
    '*     Asynchronous or clock unsynchronized with the Output Vector                     *
    '***************************************************************************************
    '
    Public Sub Set_Xstim_qualifies_as_calnelio_Output_clk()
        '
        Dim Source_tic As Integer = 1
        Dim next_start_tic As Integer = 0
        Dim Last_edge_type As Integer = Lx
        '
        Dim inx As Integer
        Dim new_start_tic As Integer = 1
        Dim Outp_edge_start_tic As Integer = 0
        Dim Outp_edge_end_tic As Integer = 0
        Dim Edge_type As Integer = Lx
        '
        While SYN_File_fn.Valid_signal_Edge_found(Source, OUT_sig, new_start_tic, Out_vector_length, Source_tic, _
                                                  next_start_tic, Last_edge_type, False)
            ' The outer scan position is saved here because the per-input searches below overwrite
            ' next_start_tic and Source_tic through their ByRef arguments.
            new_start_tic = next_start_tic
            Outp_edge_start_tic = Source_tic
            Outp_edge_end_tic = next_start_tic
            Edge_type = Last_edge_type
            '
            '**************************************************************************
            '**  Validate that possible mating Xstim edges match Output edge slices  **
            '**************************************************************************
            '
            For inx = xstimFirst To xstimLast
                '
                '================================================================================================
                '
                '*******************************************************
                '* Check for single slice Xstim "before" output change *
                '*******************************************************
                '
                If Not SYN_File_fn.Valid_signal_Edge_found(Source, inx, Outp_edge_start_tic, _
                                                           Outp_edge_end_tic, Source_tic, next_start_tic, _
                                                           Last_edge_type, True) Then
                    ' Each input needs an edge inside every output edge slice. The flag is only
                    ' cleared here and never set back.
                    Xstim_qualifies_as_calnelio_Output_clk(inx) = False
                End If
                '
                '========================================================
                '* Check for single slice Xstim "after" output change   *
                '* Exception is in case of output 0 & 1, then don't     *
                '*  reject & Xstim with a corresponding 1 & 0 edge      *
                '* Example Exception input: xstimsrc :io03 1 1 1 0      *
                '*  matches this Output :io03 0 0 0 0 0 1 1 1 1         *
                '========================================================
                '
                If (Edge_type = L_R Or Edge_type = L_F) Then
                    ' For a full rise or fall, a second input edge is searched from where the
                    ' first one ended, up to the output edge end.
                    If Not SYN_File_fn.Valid_signal_Edge_found(Source, inx, next_start_tic, Outp_edge_end_tic, _
                                                               Source_tic, next_start_tic, Last_edge_type, True) Then
                        Xstim_qualifies_as_calnelio_Output_clk(inx) = False
                    End If
                End If
                '
            Next
            '
        End While
        '
    End Sub
    '
    '********************************************************************************************
    '*******************************************************
    '* Annotate any state changes seen in the Output Vector to observe the state change rule
    '*******************************************************
    '********************************************************************************************
    '
    Private Function One_or_more_Input_Signal_State_changes_found(ByRef tic As Integer, _
                                                                  ByRef clk_rqd As Boolean) As Boolean
        '
        Dim xinx As Integer
        '
        One_or_more_Input_Signal_State_changes_found = False
        '
        '*****************************************
        '* Find any input signal state change    *
        '*****************************************
        '
        For xinx = xstimFirst To xstimLast
            ' Only inputs that change between tic and tic + 1 are considered, so tic must be below
            ' the vector length.
            If Source(xinx).Vector(tic) <> Source(xinx).Vector(tic + 1) Then
                If Source(xinx).Signal_type = Signal_type_type.clk Then
                    ' A :clk-type input counts only on a 0 to 1 edge; its falling edge never
                    ' causes an output change.
                    If Source(xinx).Vector(tic) = L0 And _
                       Source(xinx).Vector(tic + 1) = L1 Then
                        One_or_more_Input_Signal_State_changes_found = True
                        Exit Function
                    End If
                Else
                    ' When a clock is required, non-clock inputs never count.
                    If Not clk_rqd Then
                        If (Source(xinx).Vector(tic) = L0 And Source(xinx).Vector(tic + 1) = L1) Or _
                           (Source(xinx).Vector(tic) = L1 And Source(xinx).Vector(tic + 1) = L0) Then
                            One_or_more_Input_Signal_State_changes_found = True
                            Exit Function
                        End If
                        ' A changing input that is X at the same tic as an X output also counts as
                        ' a cause.
                        If (Source(OUT_sig).Vector(tic) = Lx And Source(xinx).Vector(tic) = Lx) _
                        Or (Source(OUT_sig).Vector(tic + 1) = Lx And Source(xinx).Vector(tic + 1) = Lx) Then
                            One_or_more_Input_Signal_State_changes_found = True
                            Exit Function
                        End If
                    End If
                End If
            End If
        Next
        '
    End Function
    '
    Private Sub put_edge_error(ByRef spec As SpecRecord, ByRef string_in As String, ByRef tic As Integer)
        sy_put_mgr(" * There is no IN_SIGNAL " & string_in)
        ' The output change lands on tic + 1, the later of the two compared tics.
        put_error("to cause OUTPUT change at time tic " & (tic + 1))
    End Sub
    '
    Public Sub Check_Input_vs_Output_State_Changes(ByRef spec As SpecRecord)
        '
        Dim otic As Integer
        Dim clk_rqd As Boolean
        '
        For otic = 1 To Out_vector_length - 1
            ' Each tic is paired with tic + 1, so the loop ends one short of the vector length.
            ' Errors are only collected here; no quit follows in this routine.
            If (Source(OUT_sig).Vector(otic) <> Source(OUT_sig).Vector(otic + 1)) Then
                ' In OUT_SYNCHRONOUS mode every output change needs a rising edge on a :clk-type
                ' input.
                If OUT_Synchronous_SW Then
                    clk_rqd = True
                    If Not One_or_more_Input_Signal_State_changes_found(otic, clk_rqd) Then
                        '
                        '*******************
                        '* Put error code  *
                        '*******************
                        '
                        put_edge_error(spec, ":clk edge", otic)
                        '
                    End If
                Else
                    clk_rqd = False
                    If Not One_or_more_Input_Signal_State_changes_found(otic, clk_rqd) Then
                        put_edge_error(spec, "state change", otic)
                    End If
                End If
            End If
        Next
        '
    End Sub
    '
    Private Function Opposite_Output_State_01_or_10( _
                      ByRef tic As Integer, _
                      ByRef tic_scan As Integer _
                                                   ) As Boolean
        '
        Opposite_Output_State_01_or_10 = False
        '
        If (Source(OUT_sig).Vector(tic) = L0 And Source(OUT_sig).Vector(tic_scan) = L1) Or _
           (Source(OUT_sig).Vector(tic) = L1 And Source(OUT_sig).Vector(tic_scan) = L0) Then
            ' An X at either tic gives False.
            Opposite_Output_State_01_or_10 = True
        End If
        '
    End Function
    '
    '*********************************************************************
    '* When Non-Synchronous edges occur on a OUT_SYNCHRONOUS run    *
    '*     1 - look for at least 1 S source with L_H or L_F waveforms    *
    '*     2 - test that each L_H or L_F output change is matched *
    '*         bye a corresponding positive edge on a S waveform *
    '*********************************************************************
    '
    Public Sub Check_Edges_for_OUT_Synchronous_mode()
        '
        Dim Xstim_clk_inx As Integer = 0
        Dim i As Integer
        '
        '******************************************************
        '* Find S sources with all edges corresponding to the Output vector
        '* Find S sources with 1 pos_Edge corresponding to all output state changes
        '******************************************************
        '
        For i = xstimFirst To xstimLast
            ' Both counters add to their existing values and are not reset here. Type 2 inputs are
            ' left out of the general count.
            If Xstim_qualifies_as_calnelio_Output_clk(i) Then
                If Not (Source(i).Signal_type = Signal_type_type.Data) Then
                    Xstims_OK_as_OUT_pin_calnelio_clk += 1
                End If
                If (Source(i).Signal_type = Signal_type_type.clk) Then
                    Xstims_clk_OK_as_OUT_pin_calnelio_clk += 1
                    ' Keeps the last qualifying :clk input, which is used only when exactly one
                    ' qualified.
                    Xstim_clk_inx = i
                End If
            End If
        Next
        '
        '* Look for 1 to 1 pos_edge match - Classify as Xstim class 4 if found
        '
        If OUT_Synchronous_SW Then
            If Xstims_clk_OK_as_OUT_pin_calnelio_clk = 0 Then
                sy_put_line_mgr(" At least (1) :clk-type IN_SIGNAL with L-H edges corresponding to every ")
                put_error_and_quit("OUTPUT L-H & H-L transition is needed for an OUT_SYNCHRONOUS circuit")
            End If
            ' With two or more qualifying clocks, none is promoted here.
            If Xstims_clk_OK_as_OUT_pin_calnelio_clk = 1 Then
                '
                '* The only possible clk goes to xstim class 4
                '
                Classify_Xstim(Xstim_clk_inx, Xstim_class_type.needed_out_sync_clk)
                '
            End If
        End If
        '
    End Sub
    '
    '*****************************************************************************************
    '************************************************************
    '**  Search for "delta waveform" changes between           **
    '**    a pair out Input vector slices - and with          **
    '**    opposite phase Output State changes 0-1 & 1-0      **
    '**  This handles the combinational cases of input slices **
    '**    that differ by 1 input bit & the Output changes    **
    '**    to either 0-1 or 1-0 for combinational only        **
    '************************************************************
    '*****************************************************************************************
    '
    Private Function One_bit_difference_in_Xstim_slices(ByRef tic As Integer, _
                                                        ByRef tic_scan As Integer) As Boolean
        '
        Dim xinx As Integer
        Dim Xstim_edge_diff_count As Integer = 0
        '
        One_bit_difference_in_Xstim_slices = False
        '
        For xinx = xstimFirst To xstimLast
            ' Counts inputs going 0 to 1 between the two tics, plus 1 to 0 for non-clock types; a
            ' falling :clk-type input is ignored.
            If (Source(xinx).Vector(tic) = L0 And Source(xinx).Vector(tic_scan) = L1) Or _
               (Not (Source(xinx).Signal_type = Signal_type_type.clk) And Source(xinx).Vector(tic) = L1 And Source(xinx).Vector(tic_scan) = L0) Then
                ' one_bit_diff_inx keeps the last match and is meaningful only when the function
                ' returns True. It is module state that the caller reads straight after the call.
                one_bit_diff_inx = xinx
                Xstim_edge_diff_count = Xstim_edge_diff_count + 1
            End If
        Next
        ' Example: output 0 at tic 2 and 1 at tic 5, with only input 6 going 0 to 1, gives True
        ' and one_bit_diff_inx = 6.
        One_bit_difference_in_Xstim_slices = (Xstim_edge_diff_count = 1)
        '
    End Function
    '
    '************************************************
    '* is an Input xstim is otherwise necessary ?
    '************************************************
    '
    Public Sub Classify_Xstims_and_Compute_Xstims_needed_min_wav()
        '
        Dim xstim_edge_count As Integer
        Dim Last_Edge_type As Integer
        Dim edge_tic As Integer = 1
        Dim Curr_search_ref_sym As Integer = 0
        Last_Edge_type = Lx
        '
        Dim inx As Integer
        Dim Outp_edge_type As Integer
        Dim Outp_edge_start_tic As Integer
        Dim Outp_edge_end_tic As Integer
        Dim xstim_edge_inx As Integer
        Dim Outp_edge_start_tic_scan As Integer
        Dim xdif As Integer
        Dim xinx As Integer
        '
        '* Find 1 bit differences between Output slices and set Xstim classes to class 2 if found
        '   - The rational is that if once Xstim pattern occurred with an opposite state output change, 
        '     then the analysis should default to using the same Xstim edge when opposite output changes
        '     occur for the same xstim starting point.
        '
        If Combinational_Circuit Then
            ' All tic pairs are compared, not only neighbours, so the cost grows with the square
            ' of the vector length.
            For xdif = 1 To Out_vector_length - 1
                For xinx = xdif + 1 To Out_vector_length
                    ' AndAlso keeps the slice comparison, and its update of one_bit_diff_inx, from
                    ' running unless the output states are opposite.
                    If Opposite_Output_State_01_or_10(xdif, xinx) AndAlso _
                       One_bit_difference_in_Xstim_slices(xdif, xinx) Then
                        Classify_Xstim(one_bit_diff_inx, Xstim_class_type.needed_wav)
                    End If
                Next
            Next
        End If
        '
        '***************************************
        '* Classify Class 2 - Multi Edge Xstim
        '***************************************
        '
        Outp_edge_start_tic = 0
        Outp_edge_end_tic = 0
        Outp_edge_type = Lx
        Outp_edge_start_tic_scan = 1
        xstim_edge_count = 0
        xstim_edge_inx = 0
        '
        Do
            xstim_edge_count = 0
            If Not SYN_File_fn.Valid_signal_Edge_found(Source, OUT_sig, Outp_edge_start_tic_scan, Out_vector_length, _
                                                       edge_tic, Curr_search_ref_sym, Last_Edge_type, False) Then
                Exit Do
            End If
            ' The scan position is saved before the per-input searches overwrite
            ' Curr_search_ref_sym and edge_tic.
            Outp_edge_start_tic_scan = Curr_search_ref_sym
            Outp_edge_start_tic = edge_tic
            Outp_edge_end_tic = Curr_search_ref_sym
            Outp_edge_type = Last_Edge_type
            '
            '* find the Xstim edges that mate with the full clk Output edge
            '
            For inx = xstimFirst To xstimLast
                If SYN_File_fn.Valid_signal_Edge_found(Source, inx, Outp_edge_start_tic, Outp_edge_end_tic, _
                                                       edge_tic, Curr_search_ref_sym, Last_Edge_type, False) Then
                    ' A full rise or fall needs a second input edge after the first within the
                    ' slice; other output edges need only one.
                    If (Outp_edge_type = L_R) Or (Outp_edge_type = L_F) Then
                        If SYN_File_fn.Valid_signal_Edge_found(Source, inx, Curr_search_ref_sym, _
                                Outp_edge_end_tic, edge_tic, Curr_search_ref_sym, _
                                Last_Edge_type, False) Then
                            xstim_edge_count += 1
                            xstim_edge_inx = inx
                        End If
                    Else
                        xstim_edge_count += 1
                        xstim_edge_inx = inx
                    End If
                End If
            Next
            '
            '* Start a new search for waveforms to be assigned as xstim class 2 ?
            '
            If xstim_edge_count = 1 Then
                ' An output edge matched by exactly one input makes that input class 2; with no
                ' match or several matches, no class is given.
                Classify_Xstim(xstim_edge_inx, Xstim_class_type.needed_wav)
            End If
            '
        Loop
        '
        '***********************************************************************************************
        '============================================================================
        '** Check for possible Hard to detect Class 3 only Xstim    *
        '============================================================================
        '***********************************************************************************************
        '
        If (IN_SIGNAL_clk_type_count = 1) And _
           ((FF_sync_SW(0) And Not Gate_Latches_allowed_SW) Or OUT_Synchronous_SW) Then
            ' Applies only with exactly one :clk-type input, under FF sync without gate latches or
            ' under OUT_SYNCHRONOUS. The first type 1 input is raised to class 3, and any higher
            ' class it already has stays.
            For inx = xstimFirst To xstimLast
                If Source(inx).Signal_type = Signal_type_type.clk Then
                    Classify_Xstim(inx, Xstim_class_type.needed_clk)
                    Exit For
                End If
            Next
        End If
        '
        '***********************************************************************************************
        '*********************************************
        '*  look for Initialization entry for xstim
        '*********************************************
        '***********************************************************************************************
        '
        If Sequential_Circuit Then
            ' When this flag is set, FF_Initialize_SW stops the class 1 marking; otherwise class 1
            ' is marked whenever Xstim_count is 2.
            If Parts_list_Initial_Primitive_flag(calnelio, 0) = 1 Then
                If Not FF_Initialize_SW And (Xstim_count = 2) Then
                    For inx = xstimFirst To xstimLast
                        ' Class 1 only fills unclassified inputs, since classes are never lowered.
                        Classify_Xstim(inx, Xstim_class_type.needed_for_2)
                    Next
                End If
            Else
                If (Xstim_count = 2) Then
                    For inx = xstimFirst To xstimLast
                        Classify_Xstim(inx, Xstim_class_type.needed_for_2)
                    Next
                End If
            End If
        End If
        '
        '***************************************************************
        '** Count the total number of classified Xstims               **
        '***************************************************************
        '
        For inx = xstimFirst To xstimLast
            If Xstim_waveform_classif(inx) > 0 Then
                ' Adds to the existing total, which is not reset here.
                Xstims_needed_min_wav += 1
            End If
        Next
        Xstims_left_to_be_used_wav = Xstims_needed_min_wav
        '
    End Sub
    '
    '********************************************************************************************************
    '********************************************************************************************************
    '* Sort the Xstim sources with the most needed Xstims first if :Input_signals section is not given   *
    '********************************************************************************************************
    '********************************************************************************************************
    '
    Public Sub Sort_Xstim_sources_Most_needed_first( _
                                                     ByRef spec As SpecRecord _
                                                    )
        '
        Dim i, j As Integer
        Dim temp As SrcRecord = Nothing
        '
        If Not spec.Input_Signals Then
            '
            temp.Initialize()
            ' Skipped when spec.Input_Signals is set, leaving the order untouched. This is a
            ' bubble sort on class, highest first; the strict comparison keeps equal classes in
            ' their existing order, and xstimLast - 4 passes suffice.
            For i = xstimFirst To xstimLast - 1
                For j = xstimFirst To xstimLast - 1
                    If Xstim_waveform_classif(j) < Xstim_waveform_classif(j + 1) Then
                        Dim temp_classif As Integer
                        Dim tempCALNELIO As Boolean
                        temp_classif = Xstim_waveform_classif(j)
                        Xstim_waveform_classif(j) = Xstim_waveform_classif(j + 1)
                        Xstim_waveform_classif(j + 1) = temp_classif
                        ' Source records and the calnelio clock flag move with the class so the three
                        ' arrays stay aligned by index; any other array indexed by input number is
                        ' not reordered.
                        CopySrcRecord(Source(j), temp)
                        CopySrcRecord(Source(j + 1), Source(j))
                        CopySrcRecord(temp, Source(j + 1))
                        tempCALNELIO = Xstim_qualifies_as_calnelio_Output_clk(j)
                        Xstim_qualifies_as_calnelio_Output_clk(j) = Xstim_qualifies_as_calnelio_Output_clk(j + 1)
                        Xstim_qualifies_as_calnelio_Output_clk(j + 1) = tempCALNELIO
                    End If
                Next
            Next
            '
        End If
        '
    End Sub
    '
End Module
