' Reads the specification text section by section into the shared Source array and option tables,
' then classifies and checks the loaded waveforms before synthesis or simulation.
' Open_files_and_load_data_PREVIEW only scans for which sections exist. Open_files_and_load_data
' then drives a Load_mode state machine: IN_OUT_SIGNALS words go to the waveform loader, PARTS
' words to LOAD_Parts_data, NETLIST numbers to Load_NetList_number and Options words to
' Check_Option. Each loaded signal first lands in Source(OUT_sig) and moves into the next input
' slot only when another signal follows, so the last signal loaded remains the output.
' Initialize_File_mn must run before loading, and Analyze_In_Out_Waveforms turns the Option_ON
' flags into working switches afterwards; both file-reading entry points rethrow any failure as
' error 2100.
Option Strict Off
Option Explicit On

Module SYN_File_mn

    ''' <summary>
    ''' Next free input slot in Source; starts at xstimFirst and advances by one each time a pending
    ''' signal is committed as an input.
    ''' </summary>
    Dim IL_inx As Integer
    ''' <summary>
    ''' One more than the number of signals loaded so far; a value above 1 tells the loaders that
    ''' Source(OUT_sig) holds a signal waiting to be committed as an input.
    ''' </summary>
    Public OL_inx As Integer

    ''' <summary>
    ''' Makes View_IN_OUT_Check replace the default waveform print mode only once per run;
    ''' Initialize_File_mn resets it.
    ''' </summary>
    Dim print_signals_initialized As Boolean
    ''' <summary>
    ''' Set True by Load_Input_Output_data just before its character loop and back to False when the
    ''' loop ends.
    ''' </summary>
    Public IO_VECTOR_LOOP As Boolean
    ''' <summary>
    ''' Section being read by Open_files_and_load_data: "IN_OUT", "PARTS", "OPTION", or empty at the
    ''' start and after a NETLIST section.
    ''' </summary>
    Public Load_mode As String = ""

    ''' <summary>
    ''' Resets the loader state; must be called before the first signal is loaded, since both
    ''' loaders place each signal by IL_inx and OL_inx.
    ''' </summary>
    Public Sub Initialize_File_mn()

        IL_inx = xstimFirst
        OL_inx = 1
        print_signals_initialized = False

        IO_VECTOR_LOOP = False

    End Sub

    ''' <summary>
    ''' Matches spec.next_word against each entry of Option_Name in order and acts on the first
    ''' match only. The required part of a name is its leading run up to the first lowercase letter,
    ''' space or "*". For a name "ABCdef", the words "abc" and "ABCxyz" both match on their first
    ''' three characters, compared case-insensitively. SOLUTION and WAVEFORM options are grouped so
    ''' that choosing one first clears its siblings. A word that matches no name is reported as an
    ''' error without stopping.
    ''' </summary>
    Private Sub Check_Option(ByRef spec As SpecRecord_h.SpecRecord)

        '***************************************************************************
        '* check and scan ON directives
        '*
        '* called by - Open_files_and_load_data
        '***************************************************************************

        Dim Xoption_code, jj, nn As Integer

        For Xoption_code = 0 To UBound(SYN_Doc_mn.Option_Name)
            ' jj starts at the full name length and the loop below cuts it back to the length of
            ' the required prefix.
            jj = Len(SYN_Doc_mn.Option_Name(Xoption_code))
            For nn = 1 To jj
                ' And binds tighter than Or here: a lowercase letter, a space or an asterisk ends
                ' the required prefix.
                If Mid(SYN_Doc_mn.Option_Name(Xoption_code), nn, 1) >= "a" And Mid(SYN_Doc_mn.Option_Name(Xoption_code), nn, 1) <= "z" Or Mid(SYN_Doc_mn.Option_Name(Xoption_code), nn, 1) = " " Or Mid(SYN_Doc_mn.Option_Name(Xoption_code), nn, 1) = "*" Then
                    jj = nn - 1
                    Exit For
                End If
            Next 'for nn
            ' Empty names are skipped; only the first jj characters of the word are compared, so
            ' extra trailing characters in the word are ignored.
            If SYN_Doc_mn.Option_Name(Xoption_code) <> "" And UCase(Mid(spec.next_word, 1, jj)) = Mid(SYN_Doc_mn.Option_Name(Xoption_code), 1, jj) Then
                ' All four SOLUTION flags are cleared before the flag for this match may be set
                ' further down, so at most one solution mode stays on.
                If Mid(SYN_Doc_mn.Option_Name(Xoption_code), 1, 8) = "SOLUTION" Then
                    SYN_Doc_mn.Option_ON(SOLUTION_F) = False
                    SYN_Doc_mn.Option_ON(SOLUTION_S) = False
                    SYN_Doc_mn.Option_ON(SOLUTION_E) = False
                    SYN_Doc_mn.Option_ON(SOLUTION_A) = False
                ElseIf Mid(SYN_Doc_mn.Option_Name(Xoption_code), 1, 8) = "WAVEFORM" Then
                    ' The WAVEFORM option is dropped, leaving any earlier WAVEFORM choice in
                    ' place, when the command line already chose a waveform or Timing_Format is in
                    ' range for the input mode: 0 to 3 without input signals, 1 to 3 with them.
                    If spec.Waveform_CmdLine_SW Or (Not spec.Input_Signals And spec.Timing_Format >= 0 And spec.Timing_Format <= 3) Or (spec.Input_Signals And spec.Timing_Format >= 1 And spec.Timing_Format <= 3) Then
                        Exit Sub
                    Else
                        SYN_Doc_mn.Option_ON(WAVEFORM_0) = False
                        SYN_Doc_mn.Option_ON(WAVEFORM_1) = False
                        SYN_Doc_mn.Option_ON(WAVEFORM_2) = False
                        SYN_Doc_mn.Option_ON(WAVEFORM_3) = False
                    End If
                End If
                ' And binds tighter than Or: the flag may be set when SYN is rerunning after a
                ' waveform error, when no NETLIST was given, or in any case for the glitch,
                ' waveform and FF-initialize options.
                If spec.app = apptool.SYN And Current_Syn_Result = SYN_e_h.syn_result_enum.WAV_err Or Not NETLIST_specified Or Xoption_code = NO_GLIT Or Xoption_code = NO_OUTPUT_GLIT Or Xoption_code = WAVEFORM_0 Or Xoption_code = WAVEFORM_1 Or Xoption_code = WAVEFORM_2 Or Xoption_code = WAVEFORM_3 Or Xoption_code = NO_FF_INI Then
                    ' The glitch and FF-initialize options are accepted but have no effect unless
                    ' HW_Mode is on, and LDT has effect only for the LDT solver variant.
                    If spec.HW_Mode = False And (Xoption_code = NO_GLIT Or Xoption_code = NO_OUTPUT_GLIT Or Xoption_code = NO_FF_INI) Then
                    ElseIf Xoption_code = LDT And SSolver_Varient <> "LDT" Then
                    Else
                        SYN_Doc_mn.Option_ON(Xoption_code) = True
                    End If
                End If
                ' A match ends the search even when no flag was set, so such words never reach the
                ' error below.
                Exit Sub
            End If
        Next 'for Xoption_code
        SYN_Put_fn.put_error("undefined or redundant Option """ & spec.next_word & """")

    End Sub

    ''' <summary>
    ''' Copies the Option_ON flags into the working switches after the circuit has been classified,
    ''' because the flip-flop and output options apply only to sequential circuits. For
    ''' combinational circuits the sequential options are turned off in Option_ON itself, so later
    ''' readers of Option_ON see them as off.
    ''' </summary>
    Private Sub Set_Option_SWitches(ByRef spec As SpecRecord_h.SpecRecord)

        '***************************************************************************
        '*
        '* Called by - Analyze_In_Out_Waveforms
        '*
        '* Sets the switches from the Option_ON array of SYN_Doc_mn
        '***************************************************************************
        Dim Xi As Integer

        ' The glitch options are stored as prohibitions, so the glitch switches are their inverse.
        Glitches_allowed_SW = Not Option_ON(NO_GLIT)
        OUT_Glitch_allowed_SW = Not Option_ON(NO_OUTPUT_GLIT)
        Solution_FIRST_SW = Option_ON(SOLUTION_F)
        Solution_SIMPLE_SW = Option_ON(SOLUTION_S)
        Solution_EQUIV_SW = Option_ON(SOLUTION_E)
        Solution_ALL_SW = Option_ON(SOLUTION_A)
        ' The highest WAVEFORM level present wins, so WAVEFORM_3 overrides WAVEFORM_2; if none is
        ' on, Waveform_print_mode keeps its earlier value.
        If Option_ON(WAVEFORM_3) Then
            spec.Waveform_print_mode = 3
        ElseIf Option_ON(WAVEFORM_2) Then
            spec.Waveform_print_mode = 2
        ElseIf Option_ON(WAVEFORM_1) Then
            spec.Waveform_print_mode = 1
        ElseIf Option_ON(WAVEFORM_0) Then
            spec.Waveform_print_mode = 0
        End If

        ' FF_Initialize_SW is left untouched for a combinational circuit without a NETLIST.
        If Sequential_Circuit Or NETLIST_specified Then
            FF_Initialize_SW = Not Option_ON(NO_FF_INI)
        End If
        If Sequential_Circuit Then
            ' * check clock synchronizer usage
            FF_sync_SW(2) = Option_ON(FF_2IN_SYNC)
            FF_sync_SW(3) = Option_ON(FF_3IN_SYNC)
            FF_sync_SW(4) = Option_ON(FF_4IN_SYNC)
            If Option_ON(FF_ALL_SYNC) Then
                FF_sync_SW(2) = True
                FF_sync_SW(3) = True
                FF_sync_SW(4) = True
            End If

            ' FF_sync_SW(0) ends True only if every flip-flop kind 2 to 4 present among the
            ' initial parts has its synchronizer switch on; a present kind 3 with FF_3IN_SYNC off,
            ' for example, makes it False.
            FF_sync_SW(0) = True
            ' * if unused, FF_sync_SW(0) flag and remove from syn_seq
            For Xi = 2 To 4
                If Parts_list_Initial_Primitive_flag(calnelio, Xi) <> 0 And Not FF_sync_SW(Xi) Then
                    FF_sync_SW(0) = False
                End If
            Next

            OUT_Dedicated_SW = Option_ON(OUT_DED)
            OUT_Synchronous_SW = Option_ON(OUT_SYNC)
            Gate_Latches_allowed_SW = Option_ON(GATE_LATCH)
            ' Without calnelio parts (row 10, column 0 below 1), gate latches are always allowed,
            ' whatever option 17 says.
            If Parts_list_Initial_Primitive_flag(calnelio, 0) < 1 Then
                Gate_Latches_allowed_SW = True
            End If

        Else
            ' Clears every option code from FF_2IN_SYNC to OUT_SYNC, so the options affected
            ' depend on how those codes are numbered; NO_FF_INI is kept when a NETLIST is given.
            For Xi = FF_2IN_SYNC To OUT_SYNC
                If NETLIST_specified And Xi = NO_FF_INI Then
                Else
                    Option_ON(Xi) = False
                End If
            Next
        End If

    End Sub


    ''' <summary>
    ''' Loads one column of Espresso-style data as a signal: data_slice_number picks both the name
    ''' in Espr_Name_inputs and the character position in each Espr_Data row. Like
    ''' Load_Input_Output_data, it first commits the previously loaded signal from Source(OUT_sig)
    ''' as an input, so the last column loaded stays as the output.
    ''' </summary>
    Private Sub Load_Input_Output_data_Espresso(ByRef spec As SpecRecord_h.SpecRecord, ByRef data_slice_number As Integer)

        '***************************************
        '* reads in (input) data formatted in the
        '* Espresso style.
        '***************************************

        Dim sig_type_str As String
        Dim IS_type_found As Boolean
        Dim ar_1, IL_inx_stop, tix, jx As Integer
        Dim reset_out_ztemp_if_ON As Boolean
        Dim slice, temp_str As String

        ar_1 = 1
        IS_type_found = False
        reset_out_ztemp_if_ON = False

        ' Commit the pending signal: copy it into the next input slot, clear its Primitive, count
        ' it if it is a clock, and grow the stimulus range. If xstimFirst were 5, three committed
        ' inputs would give xstimLast = 5 + 3 - 1 = 7.
        If OL_inx > 1 Then
            CopySrcRecord(Source(OUT_sig), Source(IL_inx))

            Source(IL_inx).Primitive = 0
            If Source(IL_inx).Signal_type = SYN_e_h.sig_type_enum.CLOCK Then
                IN_SIGNAL_clk_type_count = IN_SIGNAL_clk_type_count + 1
            End If

            Xstim_count = Xstim_count + 1

            xstimLast = xstimFirst + Xstim_count - 1

            If Xstim_count > Number_of_Xstims_max Then
                temp_str = "number of input signals is > " & Number_of_Xstims_max
                SYN_Put_fn.put_error_and_quit(temp_str)
            End If
            IL_inx = IL_inx + 1
        End If

        ' The length limit is tested on the whole name text, including any ":type" suffix removed
        ' further down.
        If Len(Espr_Name_inputs(data_slice_number)) > Signal_Name_Length_max Then
            temp_str = "signal " & Espr_Name_inputs(data_slice_number) & " is longer than " & Signal_Name_Length_max & " characters"
            SYN_Put_fn.put_error_and_quit(temp_str)
        Else
            Source(OUT_sig).Name_ = Espr_Name_inputs(data_slice_number)
        End If

        If IsNumeric(Espr_Name_inputs(data_slice_number)) Then
            temp_str = "signal name """ & Espr_Name_inputs(data_slice_number) & """ is a number"
            SYN_Put_fn.put_error_and_quit(temp_str)
        End If

        ' Only committed inputs are searched, and the test runs before the ":type" suffix is
        ' removed, so the full name texts are compared, ignoring case.
        For IL_inx_stop = xstimFirst To xstimLast
            If UCase(Source(IL_inx_stop).Name_) = UCase(Source(OUT_sig).Name_) Then
                temp_str = "IN_OUT_SIGNALS name """ & RTrim(Source(IL_inx_stop).Name_) & """ is repeated"
                SYN_Put_fn.put_error_and_quit(temp_str)
                Exit For
            End If
        Next
        ' A colon splits the name into the signal name and a type word matched against
        ' Signal_type_image entries 0 to 2; without a colon the type is 0.
        tix = InStr(Source(OUT_sig).Name_, ":")
        If tix Then
            sig_type_str = Mid(Source(OUT_sig).Name_, tix + 1)
            Source(OUT_sig).Name_ = Left(Source(OUT_sig).Name_, tix - 1)
            IS_type_found = False
            For jx = 0 To 2
                If UCase(SYN_e_h.Signal_type_image(jx)) = UCase(sig_type_str) Then
                    Source(OUT_sig).Signal_type = jx
                    IS_type_found = True
                    Exit For
                End If
            Next
            If Not IS_type_found Then
                SYN_Put_fn.put_error_at_line_and_quit(spec, "undefined signal-type "":" & sig_type_str & """")
            End If
        Else
            Source(OUT_sig).Signal_type = 0
        End If
        '*************************
        '*  load in slice data
        '*************************
        slice = ""

        ' IL_inx_stop is reused here as the row index into Espr_Data, with row 0 as the first time
        ' step.
        IL_inx_stop = -1
        Do
            IL_inx_stop = IL_inx_stop + 1
            slice = Mid(Espr_Data(IL_inx_stop), data_slice_number, 1)
            ' A row too short to reach this column makes Mid return "", which ends the signal; the
            ' -1 marks the end of the vector.
            If slice = "" Then
                Source(OUT_sig).Vector(ar_1) = -1
                Exit Do
            End If
            ' At most 1025 states are stored; past that an error is reported without quitting and
            ' the loop ends.
            If ar_1 > 1025 Then
                SYN_Put_fn.put_error_at_line(spec, "signal """ & RTrim(Source(OUT_sig).Name_) & """ waveform length is > " & Number_of_IO_clock_tics_max)
                Exit Do
            End If

            ' Espresso spellings are normalized: "_" to 0, "=" to 1, and "x", "X", "-" and "N" to
            ' x.
            If InStr("0_", slice) >= 1 Then
                slice = "0"
            ElseIf InStr("1=", slice) >= 1 Then
                slice = "1"
            ElseIf InStr("xX-N", slice) >= 1 Then
                slice = "x"
            End If

            ' Only 0, 1 and x are stored, each advancing ar_1, which always points at the next
            ' free vector slot.
            If InStr("01x", slice) >= 1 Then
                If slice = "0" Then
                    Source(OUT_sig).Vector(ar_1) = L0
                ElseIf slice = "1" Then
                    Source(OUT_sig).Vector(ar_1) = L1
                ElseIf slice = "x" Then
                    Source(OUT_sig).Vector(ar_1) = Lx
                End If
                ar_1 = ar_1 + 1
            End If

            If slice = "0" Then

            ElseIf slice = "1" Then

            ElseIf slice = "x" Then
                '** go through and generate an :clk signal error mssg
                If Source(OUT_sig).Signal_type = SYN_e_h.sig_type_enum.CLOCK And Not reset_out_ztemp_if_ON Then
                    SYN_Put_fn.put_error_at_line(spec, ":clk signal """ & slice & """ states are not allowed - error")
                    reset_out_ztemp_if_ON = True
                End If
            Else
                SYN_Put_fn.put_error_and_quit("illegal IN_OUT_SIGNAL character """ & slice & """")
                Exit Do
            End If

        Loop

        IO_VECTOR_LOOP = False
        ' Vector_length counts stored states: a column reading "01x1" down four rows fills
        ' Vector(1) to Vector(4), puts -1 in Vector(5) and gives length 4.
        Source(OUT_sig).Vector_length = ar_1 - 1
        Out_vector_length = ar_1 - 1

        OL_inx = OL_inx + 1

    End Sub


    ''' <summary>
    ''' Reads one IN_OUT_SIGNALS entry: spec.next_word is the name, an optional ":type" follows,
    ''' then state characters up to ";".
    ''' </summary>
    Private Sub Load_Input_Output_data(ByRef spec As SpecRecord_h.SpecRecord)

        '***************************************************************************
        '* Load Input_Output                                                       *
        '*                                                                         *
        '*   load input and output waveforms                                       *
        '*                                                                         *
        '* called by - Open_files_and_load_data                                    *
        '*                                                                         *
        '* Xstim_count - includes input and :clk signals                           *
        '***************************************************************************

        Dim IS_type_found, trigger_flag, reset_out_ztemp_if_ON, Vector_end_detected As Boolean
        Dim ar_1, IS_type, IL_inx_stop, ITEM As Integer
        Dim first_char_error(7), err_waveform_prev_char, SECOND_LAST_SIG_STATE_CHANGE As String
        Dim CHA, temp_str, TMP_ALPHA, str_temp As String

        ar_1 = 1
        IS_type_found = False
        trigger_flag = True
        reset_out_ztemp_if_ON = False
        err_waveform_prev_char = " "
        first_char_error(0) = "0f"
        first_char_error(1) = "1r"
        first_char_error(2) = "xr"
        first_char_error(3) = "xf"
        first_char_error(4) = "rx"
        first_char_error(5) = "fx"
        first_char_error(6) = "rf"
        first_char_error(7) = "fr"

        ' Same commit step as the Espresso loader: the signal left in Source(OUT_sig) by the
        ' previous call becomes an input, so only the final signal of the section stays as the
        ' output.
        If OL_inx > 1 Then
            CopySrcRecord(Source(OUT_sig), Source(IL_inx))

            Source(IL_inx).Primitive = 0
            If Source(IL_inx).Signal_type = SYN_e_h.sig_type_enum.CLOCK Then
                IN_SIGNAL_clk_type_count = IN_SIGNAL_clk_type_count + 1
            End If

            Xstim_count = Xstim_count + 1
            xstimLast = xstimFirst + Xstim_count - 1
            If Xstim_count > Number_of_Xstims_max Then
                temp_str = "number of input signals is > " & Number_of_Xstims_max
                SYN_Put_fn.put_error_and_quit(temp_str)
            End If
            IL_inx = IL_inx + 1
        End If

        If Len(spec.next_word) > Signal_Name_Length_max Then
            temp_str = "signal " & spec.next_word & " is longer than " & Signal_Name_Length_max & " characters"
            SYN_Put_fn.put_error_at_line_and_quit(spec, temp_str)
        Else
            Source(OUT_sig).Name_ = RTrim(spec.next_word)
        End If

        If IsNumeric(spec.next_word) Then
            temp_str = "signal name """ & spec.next_word & """ is a number"
            SYN_Put_fn.put_error_at_line_and_quit(spec, temp_str)
        End If

        ' Unlike the Espresso loader, this loader reports a repeated name without quitting.
        For IL_inx_stop = xstimFirst To xstimLast
            If UCase(Source(IL_inx_stop).Name_) = UCase(Source(OUT_sig).Name_) Then
                temp_str = "IN_OUT_SIGNALS name """ & RTrim(Source(IL_inx_stop).Name_) & """ is repeated"
                SYN_Put_fn.put_error_at_line(spec, temp_str)
                Exit For
            End If
        Next

        ' Spaces are skipped so a type suffix written after spaces is still found; if the next
        ' character is not ":" it is pushed back for the waveform loop to read.
        SYN_Get_word.SKIP_LEADING_SPACES_and_TABS(spec, False, True, False)

        CHA = SYN_Get_word.GET_NEXT_CHAR(spec, True, False, True, False)
        If CHA = ":" Then
            TMP_ALPHA = SYN_Get_word.GET_NEXT_WORD(spec, " ,;:")
            IS_type_found = False
            For IS_type = 0 To 2
                If UCase(SYN_e_h.Signal_type_image(IS_type)) = UCase(TMP_ALPHA) Then
                    Source(OUT_sig).Signal_type = IS_type
                    IS_type_found = True
                    Exit For
                End If
            Next
            If Not IS_type_found Then
                temp_str = "undefined signal-type "":" & TMP_ALPHA & """"
                SYN_Put_fn.put_error_at_line_and_quit(spec, temp_str)
            End If
        Else
            SYN_Get_word.BACKUP_CHAR(spec, 1, True)
            Source(OUT_sig).Signal_type = 0
        End If


        '*************************
        '*  load in vector waveforms
        '*************************
        str_temp = ""
        reset_out_ztemp_if_ON = False

        IO_VECTOR_LOOP = True

        Vector_end_detected = False
        SECOND_LAST_SIG_STATE_CHANGE = ""
        ' Reads one character per pass, normalizes the alternative spellings, stores state
        ' characters and ends at ";". For example "0r1;" stores L0, Lr and L1 in Vector(1) to
        ' Vector(3), puts -1 in Vector(4) and gives length 3.
        Do
            CHA = SYN_Get_word.GET_NEXT_CHAR(spec, True, False, True, False)
            ' Reaching the end of the text before ";" stops loading.
            If CHA = SYN_Get_word.chETX Then
                SYN_Put_fn.put_error_at_line_and_quit(spec, "signal """ & RTrim(Source(OUT_sig).Name_) & """ must end with "";""")
            End If
            If ar_1 > 1025 Then
                SYN_Put_fn.put_error_at_line_and_quit(spec, "signal """ & RTrim(Source(OUT_sig).Name_) & """ waveform length is > " & Number_of_IO_clock_tics_max)
                Do
                    If CHA = ";" Then
                        Vector_end_detected = True
                        Exit Do
                    End If

                    CHA = SYN_Get_word.GET_NEXT_CHAR(spec, True, False, True, False)
                Loop
            End If
            If Vector_end_detected Then Exit Do
            If InStr("0_", CHA) >= 1 Then
                CHA = "0"
            ElseIf InStr("1=", CHA) >= 1 Then
                CHA = "1"
            ElseIf InStr("rR/", CHA) >= 1 Then
                CHA = "r"
            ElseIf InStr("fF\", CHA) >= 1 Then
                CHA = "f"
            ElseIf InStr("xX", CHA) >= 1 Then
                CHA = "x"
            End If
            ' trigger_flag marks the first state character; a waveform may not start on an edge.
            If trigger_flag AndAlso InStr("01rfx", CHA) >= 1 Then
                trigger_flag = False
                If InStr("rf", CHA) >= 1 Then
                    SYN_Put_fn.put_error_at_line(spec, "SIGNAL cannot begin with ""r"" or ""f""")
                End If
            End If

            ' Each entry of first_char_error is an illegal previous/current pair, such as "1r" for
            ' a rise from 1. The previous character is updated on every character read, spaces
            ' included, so only pairs written side by side are caught. They are reported only when
            ' spec.Input_Signals is False.
            For ITEM = 0 To 7
                If err_waveform_prev_char = Mid(first_char_error(ITEM), 1, 1) And CHA = Mid(first_char_error(ITEM), 2, 1) Then
                    SECOND_LAST_SIG_STATE_CHANGE = err_waveform_prev_char
                    If Not spec.Input_Signals Then
                        SYN_Put_fn.put_error_at_line(spec, "illegal SIGNAL """ & SECOND_LAST_SIG_STATE_CHANGE & CHA & """ sequence")
                    End If
                End If

            Next
            err_waveform_prev_char = CHA

            ' h, l, u and o are stored as Sh, Sl, Su and Osc only in Input_Signals mode.
            If InStr("01rfxhluo", CHA) >= 1 Then
                str_temp = str_temp + CHA
                If CHA = "0" Then
                    Source(OUT_sig).Vector(ar_1) = L0
                ElseIf CHA = "1" Then
                    Source(OUT_sig).Vector(ar_1) = L1
                ElseIf CHA = "r" Then
                    Source(OUT_sig).Vector(ar_1) = Lr
                ElseIf CHA = "f" Then
                    Source(OUT_sig).Vector(ar_1) = Lf
                ElseIf CHA = "x" Then
                    Source(OUT_sig).Vector(ar_1) = Lx
                ElseIf spec.Input_Signals Then
                    Select Case CHA
                        Case "h"
                            Source(OUT_sig).Vector(ar_1) = Sh
                        Case "l"
                            Source(OUT_sig).Vector(ar_1) = Sl
                        Case "u"
                            Source(OUT_sig).Vector(ar_1) = Su
                        Case "o"
                            Source(OUT_sig).Vector(ar_1) = Osc
                    End Select
                End If
                ar_1 = ar_1 + 1
            End If

            If CHA = "0" Then

            ElseIf CHA = "1" Then

            ElseIf CHA = "r" Or CHA = "f" Or CHA = "x" Then
                '** go through and generate an :clk signal error mssg
                If Source(OUT_sig).Signal_type = SYN_e_h.sig_type_enum.CLOCK And Not reset_out_ztemp_if_ON Then
                    SYN_Put_fn.put_error_at_line(spec, ":clk signal """ & CHA & """ states are not allowed - error")
                    reset_out_ztemp_if_ON = True
                End If
            ElseIf spec.Input_Signals And (CHA = "h" Or CHA = "l" Or CHA = "u" Or CHA = "o") Then
            ElseIf CHA = " " Then

            ElseIf CHA = ";" Then
                Source(OUT_sig).Vector(ar_1) = -1
                Exit Do
            Else
                SYN_Put_fn.put_error_at_line(spec, "illegal IN_OUT_SIGNAL character """ & CHA & """")
                Exit Do
            End If

        Loop

        IO_VECTOR_LOOP = False

        ' Vector(ar_1 - 1) is the last stored state; a waveform may not end on an edge either.
        If Source(OUT_sig).Vector(ar_1 - 1) = Lr Or Source(OUT_sig).Vector(ar_1 - 1) = Lf Then
            SYN_Put_fn.put_error_at_line(spec, "SIGNAL cannot end with ""r"" or ""f""")
        End If

        Source(OUT_sig).Vector_length = ar_1 - 1

        ' Out_vector_length takes each signal's length in turn, so after loading it holds the
        ' output's length; a zero there makes In_Out_Signal_Checks stop.
        Out_vector_length = ar_1 - 1

        OL_inx = OL_inx + 1

    End Sub

    ''' <summary>
    ''' Appends Number to the current NETLIST section's list, keeping the latest value in element 0
    ''' and moving the previous latest into the slot at Netlist_number_inx. For numbers 5, 7 and 9
    ''' loaded from index 0, slot 1 = 5, slot 2 = 7, element 0 = 9 and the index ends at 3; the
    ''' first call only copies element 0 onto itself.
    ''' </summary>
    Public Sub load_netlist_array(ByRef Number As Integer)

        Netlist_number(Netlist_number_inx, Netlist_Section_count) = Netlist_number(0, Netlist_Section_count)
        Netlist_number_inx = Smaller_of(Netlist_number_inx + 1, Number_of_sinks_max)
        Netlist_number_inx_Array(Netlist_Section_count) = Netlist_number_inx
        Netlist_number(0, Netlist_Section_count) = Number 'put the Number the last signal belongs to

    End Sub

    ''' <summary>
    ''' Characters not handled below, such as spaces and commas, are skipped, so they serve only to
    ''' separate entries.
    ''' </summary>
    Private Sub Load_NetList_number(ByRef spec As SpecRecord_h.SpecRecord)

        '*****************************************************************************
        '* Reads the numbers of a NETLIST section
        '*
        '*  - "L", "H" and "X" are loaded as 1, 2 and 3, numbers greater
        '*    than 0 are loaded as number + 3.
        '*
        '* Called by Open_files_and_load_data
        '*
        '*  Sets up the arrays
        '*   Netlist_number_inx
        '*   Netlist_number_inx_Array
        '*   Netlist_number
        '*
        '* The zero element of Netlist_number holds the last number loaded.
        '*****************************************************************************

        Dim str_temp, number_str, CHA As String
        Dim Xn As Integer

        number_str = ""

        Do  ' basic netlist reading loop

            CHA = SYN_Get_word.GET_NEXT_CHAR(spec, True, False, True, False)
            str_temp = UCase(CHA)

            ' L, H and X become Logic_0, Logic_1 and Logic_x; any other letter starts the next
            ' section word, so it is pushed back and reading stops.
            If str_temp >= "A" And str_temp <= "Z" Then
                If str_temp = "L" Then
                    load_netlist_array(Logic_0)
                ElseIf str_temp = "H" Then
                    load_netlist_array(Logic_1)
                ElseIf str_temp = "X" Then
                    load_netlist_array(Logic_x)
                Else
                    SYN_Get_word.BACKUP_CHAR(spec, 1, True)
                    Exit Do
                End If
            ElseIf CHA = "." Then
                SYN_Get_word.BACKUP_CHAR(spec, 1, True)
                Exit Do
            ElseIf CHA = SYN_Get_word.chETX Then
                Exit Do
            ElseIf CHA >= "0" And CHA <= "9" Then
                number_str = CHA
                For Xn = 1 To 2
                    CHA = SYN_Get_word.GET_NEXT_CHAR(spec, True, False, True, False)
                    str_temp = UCase(CHA)
                    If CHA >= "0" And CHA <= "9" Then
                        number_str = number_str & str_temp
                    ElseIf InStr("lLhHxX", CHA) < 1 Then
                        Exit For
                    Else
                        SYN_Get_word.BACKUP_CHAR(spec, 1, True)
                        Exit For
                    End If
                Next
                ' Positive numbers are shifted by xstimFirstMinus1, so 12 is stored as 12 +
                ' xstimFirstMinus1; 0 is stored as 0.
                If CInt(number_str) > 0 Then
                    load_netlist_array(CInt(number_str) + xstimFirstMinus1)
                Else
                    load_netlist_array(CInt(number_str))
                End If
            End If
        Loop

    End Sub

    ''' <summary>
    ''' Scans the words of the input without loading anything, to record which sections are present.
    ''' It stops at a Comment section, at the end of the text, or, for the LDT solver variant, at a
    ''' word starting with ".e". Words starting with ".i" or ".o" mark an Espresso section only for
    ''' that variant.
    ''' </summary>
    Public Sub Open_files_and_load_data_PREVIEW(ByRef spec As SpecRecord_h.SpecRecord)

        '***************************************************************************
        '* scans the input file for its sections
        '***************************************************************************
        Dim next_alpha, LowerCase_next_alpha, UpperCase_next_alpha, Trimed_next_alpha As String
        Dim rerun_ALPHA As Boolean
        On Error GoTo File_Load_ERROR_PREVIEW
        rerun_ALPHA = False
        Do
            next_alpha = SYN_Get_word.GET_NEXT_WORD(spec, " ,;:""")
            Trimed_next_alpha = Trim(next_alpha)
            LowerCase_next_alpha = LCase(Trimed_next_alpha)
            UpperCase_next_alpha = UCase(Trimed_next_alpha)

            If UpperCase_next_alpha = Section_Name(SYN_e_h.Section_name_enum.IN_OUT_SIGNALS) Then
                IN_OUT_SIGNALS_SECTION_found = True
                rerun_ALPHA = False
            ElseIf UpperCase_next_alpha = Section_Name(SYN_e_h.Section_name_enum.NETLIST) Then
                NETLIST_SECTION_found = True
                rerun_ALPHA = False
            ElseIf UpperCase_next_alpha = Section_Name(SYN_e_h.Section_name_enum.Options) Then
                rerun_ALPHA = True
            ElseIf UpperCase_next_alpha = Section_Name(SYN_e_h.Section_name_enum.PARTS) Then
                rerun_ALPHA = False
            ElseIf UpperCase_next_alpha = Section_Name(SYN_e_h.Section_name_enum.Comment) Then
                rerun_ALPHA = False
                Exit Sub
            ElseIf UpperCase_next_alpha = SYN_Get_word.chETX Then
                Exit Sub
            Else
                If SSolver_Varient = "LDT" Then
                    '*****************************************************
                    '* look for Espresso assignments
                    '*****************************************************
                    If Left(LowerCase_next_alpha, 2) = ".i" Then
                        Espresso_SECTION_found = True
                    ElseIf Left(LowerCase_next_alpha, 2) = ".o" Then
                        Espresso_SECTION_found = True
                    ElseIf Left(LowerCase_next_alpha, 2) = ".e" Then
                        Exit Sub
                    End If

                End If
            End If
        Loop
        Exit Sub

        '******************************************************************
        '* Error Handling
        '******************************************************************

File_Load_ERROR_PREVIEW:

        ' Error 2100 is passed on unchanged; any other error is shown once in a message box and
        ' rethrown as 2100, so callers need handle only that code.
        If Err.Number = 2100 Then 'end, exit sub
            Err.Raise(Err.Number)
        Else
            MsgBox("Open_files_and_load_data_PREVIEW() - " & Err.Description)
            Err.Raise(2100)
        End If

    End Sub

    ''' <summary>
    ''' Reads the whole input, dispatching each word by section header or by Load_mode, and ends at
    ''' the Comment section header or the end of text. A NETLIST header reads its numbers at once
    ''' and clears Load_mode, so a stray word after the numbers is reported as an undefined section.
    ''' </summary>
    Public Sub Open_files_and_load_data(ByRef spec As SpecRecord_h.SpecRecord)
        Dim next_alpha, LowerCase_next_alpha, UpperCase_next_alpha, Trimed_next_alpha As String
        Dim PARTS_Section_flag, NETLIST_SECTION_flag As Integer

        '***************************************************************************
        '* Reads in the input file and analyzes the specifications into the
        '* Source arrays
        '***************************************************************************
        On Error GoTo File_Load_ERROR
        PARTS_Section_flag = 0
        NETLIST_SECTION_flag = 0
        Load_mode = ""
        Do
            ' In PARTS mode the extra delimiters ",", "-", "=" and "<" split part lines into
            ' separate words.
            If Load_mode = "PARTS" Then
                next_alpha = SYN_Get_word.GET_NEXT_WORD(spec, " ,;:-=""<")
            Else
                next_alpha = SYN_Get_word.GET_NEXT_WORD(spec, " ;:""")
            End If
            Trimed_next_alpha = Trim(next_alpha)
            UpperCase_next_alpha = UCase(Trimed_next_alpha)
            LowerCase_next_alpha = LCase(Trimed_next_alpha)
            ' Lone ",", ";" or "-" words are ignored while Espr_Inputs is 0.
            If Espr_Inputs = 0 And Len(next_alpha) = 1 And (Mid(next_alpha, 1, 1) = "," Or Mid(next_alpha, 1, 1) = ";" Or Mid(next_alpha, 1, 1) = "-") Then

            ElseIf UpperCase_next_alpha = Section_Name(SYN_e_h.Section_name_enum.Comment) Then
                Exit Sub
            ElseIf UpperCase_next_alpha = SYN_Get_word.chETX Then
                Exit Sub
            ElseIf UpperCase_next_alpha = Section_Name(SYN_e_h.Section_name_enum.IN_OUT_SIGNALS) Then
                Load_mode = "IN_OUT"
            ElseIf UpperCase_next_alpha = Section_Name(SYN_e_h.Section_name_enum.PARTS) Then
                ' For SYN only the first PARTS section is counted and resets
                ' Initial_part_name_count_totl; later ones still switch to PARTS mode, so their
                ' words still go to LOAD_Parts_data.
                If spec.app = apptool.SYN And Parts_Section_count > 0 Then
                    ' * skip additional PARTS sections
                Else
                    Parts_Section_count = Parts_Section_count + 1
                    Initial_part_name_count_totl = 0
                End If

                Load_mode = "PARTS"
            ElseIf UpperCase_next_alpha = Section_Name(SYN_e_h.Section_name_enum.NETLIST) Then
                Netlist_Section_count = Netlist_Section_count + 1
                Load_mode = ""
                Netlist_number_inx = 0
                Load_NetList_number(spec)
            ElseIf UpperCase_next_alpha = Section_Name(SYN_e_h.Section_name_enum.Options) Then
                Load_mode = "OPTION"

            ElseIf Load_mode = "IN_OUT" Then
                Load_Input_Output_data(spec)
            ElseIf Load_mode = "PARTS" And Left(LowerCase_next_alpha, 2) <> ".i" And Left(LowerCase_next_alpha, 2) <> ".f" Then
                LOAD_Parts_data(spec)
            ElseIf Load_mode = "OPTION" And Left(LowerCase_next_alpha, 2) <> ".i" And Left(LowerCase_next_alpha, 2) <> ".f" Then
                Check_Option(spec)
                ' With input signals the print mode is updated after each option, using the same
                ' priority as Set_Option_SWitches, so the choice takes effect as soon as it is
                ' read.
                If spec.Input_Signals Then
                    If Option_ON(WAVEFORM_3) Then
                        spec.Waveform_print_mode = 3
                    ElseIf Option_ON(WAVEFORM_2) Then
                        spec.Waveform_print_mode = 2
                    ElseIf Option_ON(WAVEFORM_1) Then
                        spec.Waveform_print_mode = 1
                    ElseIf Option_ON(WAVEFORM_0) Then
                        spec.Waveform_print_mode = 0
                    End If
                End If
            Else
                SYN_Put_fn.put_error_at_line(spec, " syntax error - undefined Section """ & Trim(next_alpha) & """")
            End If
        Loop
        Exit Sub

        '******************************************************************
        '* Error Handling
        '******************************************************************

File_Load_ERROR:

        ' Same error conversion as in the preview scan.
        If Err.Number = 2100 Then 'end, exit sub
            Err.Raise(Err.Number)
        Else
            MsgBox("Open_files_and_load_data() - " & Err.Description)
            Err.Raise(2100)
        End If

    End Sub

    ''' <summary>
    ''' Stops when Out_vector_length is 0, which happens when the last signal loaded had no states,
    ''' before the other checks run.
    ''' </summary>
    Public Sub In_Out_Signal_Checks(ByRef spec As SpecRecord_h.SpecRecord)

        '***************************************************************************
        '* called by SYN and SSolver analyses
        '***************************************************************************

        If Out_vector_length = 0 Then
            SYN_Put_fn.put_error_and_quit("no Output Signal is specified")
        End If

        SYN_File_os.Check_if_OUT_SIGNAL_missing_or_all_01()
        SYN_File_os.Check_IN_OUT_SIGNAL_Length_and_Redundancy(spec)

    End Sub

    ''' <summary>
    ''' Classifies the circuit from the loaded waveforms and prints them, in Input_Signals mode
    ''' only. The first call switches a default print mode to printing the IN and OUT waveforms;
    ''' later calls in the same run keep whatever mode is set. The result state moves from Initial
    ''' to View_IN_OUT, and View_IN_OUT_Quit is set.
    ''' </summary>
    Public Sub View_IN_OUT_Check(ByRef spec As SpecRecord_h.SpecRecord)

        '***************************************
        '* waveform analysis
        '* must go before any loops
        '***************************************

        If spec.Input_Signals Then
            Combinational_Circuit = SYN_File_cs.Compute_Combinational_or_Sequential(spec, Source, xstimLast)
            Sequential_Circuit = Not Combinational_Circuit

            If Combinational_Circuit Then
                SYN_Put_fn.sy_put_line_mgr(" COMBINATIONAL logic")
            Else
                SYN_Put_fn.sy_put_line_mgr(" SEQUENTIAL logic")
            End If
            SYN_Put_fn.sy_put_line_mgr("")
            '************************
            '  print waveform files
            '************************

            Tic_in_process = Out_vector_length

            If print_signals_initialized = False Then
                If spec.Waveform_print_mode = SYN_e_h.Waveform_print_mode_enum.Default_Waveform_Print Then
                    spec.Waveform_print_mode = SYN_e_h.Waveform_print_mode_enum.Print_IN_OUT_Waveforms
                End If
                print_signals_initialized = True
            End If


            ' The name width is computed before anything is drawn, and the grid is printed above
            ' and below the waveforms.
            Call SYN_Sim_plot.Calculate_Source_Name_length_max(spec)
            Call SYN_Sim_plot.Print_grid(True)
            Call SYN_Sim_plot.Print_simulation_waveforms(spec)
            Call SYN_Sim_plot.Print_grid(False)
            SYN_Put_fn.sy_put_line_mgr("")

            If spec.app = SYN_e_h.apptool.SYN And Current_Syn_Result = SYN_e_h.syn_result_enum.Initial Then
                Current_Syn_Result = SYN_e_h.syn_result_enum.View_IN_OUT
            End If
            If spec.app = SYN_e_h.apptool.SIM And Current_Sim_Result = SYN_e_h.sim_result_enum.Initial Then
                Current_Sim_Result = SYN_e_h.sim_result_enum.View_IN_OUT
            End If
            View_IN_OUT_Quit = True
        End If

    End Sub

    ''' <summary>
    ''' Runs after loading to classify the circuit, prune signals and parts, set the option switches
    ''' and check the waveforms; the steps keep this order because each reads what the earlier ones
    ''' set. Much of the work is skipped when a NETLIST was given, unless SYN is rerunning after a
    ''' waveform error or Filter_netlisted_ckts_SW is on.
    ''' </summary>
    Public Sub Analyze_In_Out_Waveforms(ByRef spec As SpecRecord_h.SpecRecord)

        '***************************************
        '* waveform analysis
        '* must go before any loops
        '***************************************

        '************
        '*  check them
        '************
        If Not NETLIST_specified Or (spec.app = apptool.SYN And Current_Syn_Result = SYN_e_h.syn_result_enum.WAV_err) Then
            ' Useless stimuli are removed before the circuit is classified, so they play no part
            ' in the combinational or sequential decision.
            SYN_File_fn.Delete_Useless_Xstims()
        End If
        Combinational_Circuit = SYN_File_cs.Compute_Combinational_or_Sequential(spec, Source, xstimLast)

        Sequential_Circuit = Not Combinational_Circuit

        ' The gate input counts stay 0 unless the truth table minimization below runs.
        spec.inv_input_count = 0
        spec.and_input_count = 0
        spec.or_input_count = 0

        Dim INEQ_PARSspecial As SpecRecord_h.SpecRecord

        If Not NETLIST_specified Or Filter_netlisted_ckts_SW Or (spec.app = apptool.SYN And Current_Syn_Result = SYN_e_h.syn_result_enum.WAV_err) Then

            If Not NETLIST_specified And Combinational_Circuit Then
                SYN_File_fn.Delete_Clk_Signals(" * This is a Combinational circuit - :clk")
                SYN_File_fn.Delete_Sequential_parts()
            End If

            ' For a combinational circuit a truth table is built from the waveforms and minimized
            ' in a separate SpecRecord with its listing and format switches off; only its gate
            ' input counts are copied back to spec.
            If Combinational_Circuit And Xstim_count <= Number_of_Xstims_max And (Not NETLIST_specified Or Filter_netlisted_ckts_SW) Then

                INEQ_PARSspecial = New SpecRecord_h.SpecRecord
                INEQ_PARSspecial.Initialize(apptool.SYN)
                INEQ_PARSspecial.in_str = SYN_File_fn.Generate_Boolean_TT()
                INEQ_PARSspecial.COMMENT_LINES = False
                INEQ_PARSspecial.EQUATION_or_TT = False
                INEQ_PARSspecial.TRUTH_TABLE_full = False
                INEQ_PARSspecial.MINIMIZE = False
                INEQ_PARSspecial.INVERT_MINIMIZE = False
                INEQ_PARSspecial.TRUTH_TABLE_PLA = False
                INEQ_PARSspecial.SYN_SPEC = False
                INEQ_PARSspecial.SORT_NAMES = False
                INEQ_PARSspecial.OPERATOR_FORMAT = SYN_e_h.operator_format_enum.Infix

                Call BEQ_QM.SYN_QM_MINIMIZE(INEQ_PARSspecial)
                spec.inv_input_count = INEQ_PARSspecial.inv_input_count
                spec.and_input_count = INEQ_PARSspecial.and_input_count
                spec.or_input_count = INEQ_PARSspecial.or_input_count

            End If

            If Not NETLIST_specified Then
                SYN_File_pts.Add_Parts_to_Parts_list_Initial(spec)
            End If

            ' Clock inputs are removed when the initial parts include no calnelio parts.
            If Not NETLIST_specified And Parts_list_Initial_Primitive_flag(calnelio, 0) < 1 Then
                SYN_File_fn.Delete_Clk_Signals(" * There are no calnelio parts - :clk")
            End If

        End If

        ' Must follow classification and part loading, because it branches on Sequential_Circuit
        ' and reads Parts_list_Initial_Primitive_flag.
        Set_Option_SWitches(spec)

        ' Overrides OUT_DED for combinational circuits, after Set_Option_SWitches has copied that
        ' option.
        If Combinational_Circuit Then
            OUT_Dedicated_SW = True
        End If

        ' Out_ded_OUT_sync_correction is 1 only when both output switches are on, and 0 otherwise.
        If OUT_Dedicated_SW And OUT_Synchronous_SW Then
            Out_ded_OUT_sync_correction = 1
        Else
            Out_ded_OUT_sync_correction = 0
        End If

        If Not NETLIST_specified Then
            SYN_File_os.Check_Input_vs_Output_State_Changes(spec)
        End If

        ' Stops here if any errors have been recorded so far, before results are printed.
        SYN_Put_fn.QUIT_if_Errors()

        ' The classification line is printed for a single NETLIST section but not for several,
        ' unless filtering is on.
        If Not NETLIST_specified Or Netlist_Section_count = 1 Or Filter_netlisted_ckts_SW Then
            If Combinational_Circuit Then
                Combinational_Sequential = "COMBINATIONAL logic"
            Else
                Combinational_Sequential = "SEQUENTIAL logic"
            End If

            SYN_Put_fn.sy_put_line_mgr(LDT_col_1 & " " & Combinational_Sequential)
            SYN_Put_fn.sy_put_line_mgr(LDT_col_1)
        End If

        If OUT_Synchronous_SW Then
            ' The first flip-flop type present sets calnelio_ic_min, checked in the order DFFS,
            ' DFFAS, DFFSR.
            If Parts_list_Initial_Primitive_flag(calnelio, SYN_e_h.optional_ff_enum.DFFS) = 1 Then
                ' These values match the FF_sync_SW indexes paired with the same flip-flop types
                ' further down: 2 for DFFS, 3 for DFFAS and 4 for DFFSR.
                calnelio_ic_min = 2
            ElseIf Parts_list_Initial_Primitive_flag(calnelio, SYN_e_h.optional_ff_enum.DFFAS) = 1 Then
                calnelio_ic_min = 3
            ElseIf Parts_list_Initial_Primitive_flag(calnelio, SYN_e_h.optional_ff_enum.DFFSR) = 1 Then
                calnelio_ic_min = 4
            Else
                SYN_Put_fn.put_error("At least (1) flip-flop is needed for an OUT_SYNCHRONOUS circuit")
            End If
        End If

        '*************
        '  create inverters if any are needed
        '*************

        Xstim_count_wo_clks = Xstim_count - IN_SIGNAL_clk_type_count
        ' Parts are placed in Source right after the last stimulus, and inverters are added only
        ' once this is set.
        partFirst = xstimLast + 1

        If Not NETLIST_specified Then
            SYN_File_pts.Add_Inverters_to_Parts_list_Initial()
        End If

        ' NO_AND_OR_O is only ever turned on here, never cleared; for combinational circuits
        ' Force_No_And_Or_order can turn it on.
        Option_ON(NO_AND_OR_O) = Option_ON(NO_AND_OR_O) Or (Combinational_Circuit And SYN_File_pts.Force_No_And_Or_order(spec))

        '*************************************
        '* set clock edge
        '*************************************
        SYN_File_os.Set_Xstim_qualifies_as_calnelio_Output_clk()

        '**************************************
        '*  Check out_high, out_low out states and FF clk-edges
        '*  for OUT_SYNC mode
        '**************************************

        SYN_File_os.Check_Edges_for_OUT_Synchronous_mode()

        SYN_File_os.Classify_Xstims_and_Compute_Xstims_needed_min_wav()

        If Not NETLIST_specified Or (spec.app = apptool.SYN And Current_Syn_Result = SYN_e_h.syn_result_enum.WAV_err) Then
            ' Sorting runs under the same condition as the pruning at the start of this method.
            SYN_File_os.Sort_Xstim_sources_Most_needed_first(spec)
        End If

        If Not NETLIST_specified Then
            If Sequential_Circuit Then
                SYN_Ff_init.Check_FF_Initialize_Conditions(spec)

                ' A clock input is required when OUT_SYNCHRONOUS is on, or when a flip-flop type
                ' is present with its synchronizer switch on; And binds tighter than Or, so each
                ' switch is paired with its own type.
                If FF_sync_SW(2) And Parts_list_Initial_Primitive_flag(calnelio, SYN_e_h.optional_ff_enum.DFFS) = 1 Or FF_sync_SW(3) And Parts_list_Initial_Primitive_flag(calnelio, SYN_e_h.optional_ff_enum.DFFAS) = 1 Or FF_sync_SW(4) And Parts_list_Initial_Primitive_flag(calnelio, SYN_e_h.optional_ff_enum.DFFSR) = 1 Or OUT_Synchronous_SW Then
                    If IN_SIGNAL_clk_type_count = 0 Then
                        SYN_Put_fn.put_error("At least (1) IN_SIGNAL "":clk"" is needed for a FF/OUT_SYNCHRONOUS circuit")
                    End If
                End If

            End If

        End If
        ' * put these to sort of standard format
        '*****************************************
        SYN_File_os.Convert_rf_to_RF_for_OUT_sig_Vector_RF_pulses()

        ' A second error check, covering the edge and flip-flop checks above.
        SYN_Put_fn.QUIT_if_Errors()

        ' True when SYN has LDT output, or when Boolean, netlist, logic circuit or waveform level
        ' 1 to 3 output is requested.
        Print_Boolean_Logic_or_Timing_selected = (spec.app = apptool.SYN And LDT_output) Or spec.Boolean_Equation Or spec.Netlist Or spec.Logic_Circuit Or (spec.Waveform_print_mode >= 1 And spec.Waveform_print_mode <= 3)

    End Sub
End Module
