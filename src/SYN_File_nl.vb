Module SYN_File_nl
    '********************************************************
    '**  Check if Netlist number is in the correct range   **
    '********************************************************
    '
    Private Snk_count_inp_pins As Integer
    '
    Private Sub Count_parts_and_sinks_for_Netlist( _
                                ByRef spec As SpecRecord _
                                           )
        '
        '************************************************************************
        '**  Set partFirst to partLast range based on :Netlist input entries   **
        '************************************************************************
        '
        Dim flip_flop_group_started As Boolean = False
        ' Only an entry of another class that follows a flip-flop entry ends the group; non
        ' flip-flop entries before the first flip-flop do not.
        Dim A_flip_flop_group_ended As Boolean = False
        Dim i_prt_Init As Integer
        '
        Snk_count_inp_pins = 0
        ' Both totals restart at zero on every call, and Check_NetList_number reads them, so this
        ' routine must run before it.
        Part_count_totl = 0
        '
        '* Determine part count and total input pins count based on :Netlist
        '* Also set the Primitive totals based on :Netlist entries
        '
        For i_prt_Init = 1 To Initial_part_name_count_totl
            ' Part and sink totals use Part_count_lo, while the primitive tallies and the
            ' Parts_list expansion use Part_count_hi. Example: 3 parts of 2 inputs add 3 parts and
            ' 6 sink pins.
            Part_count_totl = Part_count_totl + Parts_list_Initial(i_prt_Init).Part_count_lo
            Snk_count_inp_pins = Snk_count_inp_pins + _
                    Parts_list_Initial(i_prt_Init).Input_count * Parts_list_Initial(i_prt_Init).Part_count_lo
            ' Column 0 accumulates the primitive's total over all input widths; the column indexed
            ' by Input_count keeps the tally for that width only.
            Parts_List_Primitive_count(Parts_list_Initial(i_prt_Init).Primitive, 0) = _
                    Parts_List_Primitive_count(Parts_list_Initial(i_prt_Init).Primitive, 0) + _
                    Parts_list_Initial(i_prt_Init).Part_count_hi
            Parts_List_Primitive_count(Parts_list_Initial(i_prt_Init).Primitive, _
                    Parts_list_Initial(i_prt_Init).Input_count) = _
                    Parts_List_Primitive_count(Parts_list_Initial(i_prt_Init).Primitive, _
                    Parts_list_Initial(i_prt_Init).Input_count) + _
                    Parts_list_Initial(i_prt_Init).Part_count_hi
            If Not flip_flop_group_started Then
                If Parts_list_Initial(i_prt_Init).Logic_class = Sequential_logic_class Then
                    flip_flop_group_started = True
                End If
            Else
                If Parts_list_Initial(i_prt_Init).Logic_class <> Sequential_logic_class Then
                    A_flip_flop_group_ended = True
                End If
            End If
            ' Any flip-flop entry after the group has ended prints the netlist and stops the run.
            If A_flip_flop_group_ended And (Parts_list_Initial(i_prt_Init).Logic_class = Sequential_logic_class) Then
                SYN_Put_fn.Print_NLst_Initial_Parts_and_Netlist(spec)
                SYN_Put_fn.put_error_and_quit("PARTS error - flip-flop parts must be listed consecutively (without gaps)")
            End If
        Next
        '
        '* Set lower and upper part number boundaries
        '* These boundaries also get used for all :Parts_list
        '
        SYN_Globals_h.partLast = SYN_Globals_h.partFirst + Part_count_totl - 1
        '
    End Sub
    '
    '******************************************************************
    '*    Check netlist number given relative to part & xstim count   *
    '******************************************************************
    '
    Private Sub Check_NetList_number(ByRef spec As SpecRecord)
        '
        Dim netlist_iinx, netlist_val As Integer
        '
        If Netlist_number_inx <> Snk_count_inp_pins + 1 Then
            ' One entry is required per sink pin plus one, at indexes 0 to Snk_count_inp_pins.
            ' This error is only collected and is reported with the range errors at
            ' QUIT_if_Errors.
            put_error("NETLIST error - (" & (Snk_count_inp_pins + 1) & ") netlist number" & s_null(Snk_count_inp_pins + 1) & " should be specified")
        End If
        '
        '* Find cases where the :Netlist value does not correspond to a part number
        '* Error messages are based on whether or not there are any Xstims
        '
        For netlist_iinx = 0 To Netlist_number_inx - 1
            ' Accepted stored values run from 1 to xstimLast + Part_count_totl, so zero and
            ' negative values fall outside.
            If ((Netlist_number(netlist_iinx, Netlist_Section_count) < 1) OrElse _
                (Netlist_number(netlist_iinx, Netlist_Section_count) > (SYN_Globals_h.xstimLast + Part_count_totl))) Then
                If Netlist_number(netlist_iinx, Netlist_Section_count) > 0 Then
                    ' Positive values are shown 3 lower, the same shift applied to the upper bound
                    ' printed below; zero and negative values are shown as stored.
                    netlist_val = Netlist_number(netlist_iinx, Netlist_Section_count) - xstimFirstMinus1
                Else
                    netlist_val = Netlist_number(netlist_iinx, Netlist_Section_count)
                End If
                ' With no xstims and no parts there is no numeric range to offer.
                If (SYN_Globals_h.Xstim_count + Part_count_totl) <= 0 Then
                    put_error("NETLIST error - Netlist number should be L H X")
                Else
                    put_error("NETLIST error - number """ & netlist_val & _
                              """ should be L H X or between 1.." & (SYN_Globals_h.xstimLast + Part_count_totl - xstimFirstMinus1))
                End If
            End If
        Next
        QUIT_if_Errors()
        '
    End Sub
    '
    '****************************************************************
    '**   Check :Netlist parts & nodes - then create :Parts_list   **
    '****************************************************************
    '
    Public Sub Check_and_Expand_Netlisted_circuit(ByRef spec As SpecRecord)
        '
        Dim i_Init, part_inx As Integer
        Dim ii As Integer
        '
        '* Compute parts & sinks for the :Netlist circuit
        '
        Count_parts_and_sinks_for_Netlist(spec)
        '
        '****************************************************************
        '**  Create the Parts_list - Same size as Parts_list_Initial   **
        '****************************************************************
        '
        ii = 1
        ' Each initial entry is repeated Part_count_hi times starting at index 1, so Parts_list
        ' must hold the sum of all Part_count_hi values.
        For i_Init = 1 To Initial_part_name_count_totl
            For part_inx = 1 To Parts_list_Initial(i_Init).Part_count_hi
                Parts_list(ii) = Parts_list_Initial(i_Init)
                ii += 1
            Next part_inx
        Next i_Init
        '
        '******************************************************
        '**  Semantically Check :Netlist for net numbering   **
        '******************************************************
        '
        Check_NetList_number(spec)
        '
    End Sub
    '
End Module
