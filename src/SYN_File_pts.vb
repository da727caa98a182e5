Option Strict On
Option Explicit On
Module SYN_File_pts
    Dim Part_buffer As PartRecord
    Dim Raw_part_name As String

    Public Function Force_No_And_Or_order(ByRef spec As SpecRecord) As Boolean
        ' True only when primitives 6 to 9 are absent (flag 0 or -1) and the 1-input inverter is
        ' listed. One of and_input and or_input must also be listed while the other is absent and
        ' its spec input count is at least 2.
        Force_No_And_Or_order = ((Parts_list_Initial_Primitive_flag(Logic_Primitive_type.nand_gate, 0) < 1) And (Parts_list_Initial_Primitive_flag(Logic_Primitive_type.nor_gate, 0) < 1) And (Parts_list_Initial_Primitive_flag(Logic_Primitive_type.inv_gate, 1) = 1) And (Parts_list_Initial_Primitive_flag(Logic_Primitive_type.xor_gate, 0) < 1) And (Parts_list_Initial_Primitive_flag(Logic_Primitive_type.xnor_gate, 0) < 1) And (((Parts_list_Initial_Primitive_flag(and_input, 0) < 1) And (Parts_list_Initial_Primitive_flag(or_input, 0) = 1) And (spec.and_input_count >= 2)) Or ((Parts_list_Initial_Primitive_flag(and_input, 0) = 1) And (Parts_list_Initial_Primitive_flag(or_input, 0) < 1) And (spec.or_input_count >= 2))))
    End Function

    Private Function Part_info_to_Part_type(ByRef name_ As String, ByRef logic_class As Integer, ByRef Input_count As Integer) As Integer
        Dim search_name As String
        Dim i As Integer

        'these section names change to include the input count #
        If (name_ = "buf") Or (name_ = "inv") Or (name_ = "output") _
        Or (logic_class = Sequential_logic_class) Then
            search_name = name_
        Else
            ' Other parts are searched with the input count appended. A name with Input_count 3 is
            ' looked for as that name followed by "3".
            search_name = name_ & CStr(Input_count)
        End If

        For i = 1 To 53
            If Part_type_image(i) = search_name Then
                Part_info_to_Part_type = i
                Exit Function
            End If
        Next i

        put_error_and_quit("Part_type """ & name_ & """ not found")

        'quit at this point
        Part_info_to_Part_type = 1
    End Function

    'the part is not yet inserted
    'enter the part name and # of inputs required
    Private Sub Insert_part_5(ByRef Primitive As Integer, ByRef Input_count As Integer, ByRef op As String, ByRef lo As Integer, ByRef hi As Integer)
        Dim z As Integer

        '4 And 5 are and and or gates
        For z = 1 To 14
            ' Takes the first of the 14 table entries with this primitive whose input count is 0
            ' (any count) or equal to the request. If none matches, nothing is inserted and no
            ' flag changes.
            If (Part_Info_Array(z).Primitive = Primitive) And ((Part_Info_Array(z).Input_count = 0) Or (Part_Info_Array(z).Input_count = Input_count)) Then
                Parts_list_Initial_Primitive_flag(Primitive, 0) = 1
                Parts_list_Initial_Primitive_flag(Primitive, Input_count) = 1
                Initial_part_name_count_totl = Initial_part_name_count_totl + 1
                Parts_list_Initial(Initial_part_name_count_totl) = Part_Info_Array(z)
                With Parts_list_Initial(Initial_part_name_count_totl)
                    'for the default case insert into the Parts list
                    .Part_count_op = op
                    .Part_count_lo = lo
                    .Part_count_hi = hi

                    If (Part_Info_Array(z).Input_count = 0) Then
                        .Input_count = Input_count
                    End If
                    .Part = Part_info_to_Part_type(Part_Info_Array(z).Name_, Part_Info_Array(z).Logic_class, Input_count)
                End With
                Exit For
            End If
        Next z
    End Sub

    Public Sub Insert_part(ByRef Primitive As Integer, ByRef Input_count As Integer)

        ' A blank op with range 0 to 25 marks a default entry. LOAD_Parts_data treats only a
        ' non-blank op as an explicit count.
        Call Insert_part_5(Primitive, Input_count, " ", 0, Number_of_parts_max)
    End Sub

    'after all the part are left, insert inverters and additional gates - if needed
    Private Sub Fill_In_Inverters()
        'This section assumes 1 less inverter than signal path possibilities.

        Dim i As Integer 'primitives
        Dim total As Integer
        Dim inverters As Integer

        '# of primitives needed
        total = Xstim_count_wo_clks - Out_ded_OUT_sync_correction
        'for the part count section of this function.  It is an initial, known amount.
        inverters = 1

        ' Example: Xstim_count_wo_clks 4, correction 0, one part with hi 3 and 2 inputs. That
        ' gives total 4 + 3 = 7 and inverters 1 + 3*2 = 7, so the estimate is 7.
        For i = 1 To Initial_part_name_count_totl
            'these part counts are variable
            'the path count is being used here
            total = total + Parts_list_Initial(i).Part_count_hi 'initial value
            'a guess at what lower limit would be needed for spec from a path count viewpoint.
            inverters = inverters + Parts_list_Initial(i).Part_count_hi * Parts_list_Initial(i).Input_count

        Next i

        'find out if total is smaller than the inverter count
        If total < inverters Then
            inverters = total
        End If

        'modify it to the initial estimate of inverters.
        '( I think that there may be situations where an initial inv will be pulled 
        'out of the workspace in order to make enough of another part but I just want
        'to see if this more simple concept has merit before investing time into it.
        '14Jan2005  OK Let's go for it.}

        'now, quit at the point of parts limits of Max signal paths.
        If inverters > Number_of_parts_max Then
            inverters = Number_of_parts_max
        End If

        ' The estimate is the smallest of total, the path estimate and 25. Only an upper bound is
        ' applied.
        Call Insert_part_5(Logic_Primitive_type.inv_gate, 1, "-", 0, inverters)
    End Sub

    Private Function gates_specified() As Boolean
        Dim k As Integer

        '(and_input, or_input, inv, & buf part flags are computed at insert into parts list section too soon to be here.)

        For k = and_input To Logic_Primitive_type.xnor_gate
            ' A flag of -1, from a part excluded with a zero count, also counts as specified, so
            ' excluding one gate still suppresses all default gates.
            If (Parts_list_Initial_Primitive_flag(k, 0) <> 0) Then
                gates_specified = True
                Exit Function
            End If
        Next k

        gates_specified = False
    End Function

    Public Sub Add_Parts_to_Parts_list_Initial(ByRef spec As SpecRecord)

        'if parts[x] are not specified then add any additive, essential gates.

        'add an essential OR gate to the Parts list
        'Set NETLIST Parts list manually
        'Primitivetive considerations: (and, Xstim_count <= 10), (or, Xstim_count <= 10), calnelio (clocks)
        'use 4 input parts.
        If gates_specified() = False Then

            ' With part discovery on, a 2-input gate is used whatever the spec input counts say.
            If (Combinational_Circuit = True) And (Option_ON(Part_Discovery_cl)) Then
                Call Insert_part(and_input, 2)

            ElseIf (Combinational_Circuit = True) And (Xstim_count <= Number_of_Xstims_max) _
            And (spec.and_input_count >= 2) And (spec.and_input_count <= Number_of_primitive_inputs_max) Then
                Call Insert_part(and_input, spec.and_input_count)

            ElseIf (Combinational_Circuit = True) And (Xstim_count <= Number_of_Xstims_max) _
            And (spec.and_input_count >= 0) Then
                'no action
            Else
                ' Combinational specs with at most 10 stimuli and a count outside 2 to 10 add no
                ' gate. Sequential specs, more than 10 stimuli or a negative count get a 2-input
                ' gate.
                Call Insert_part(and_input, 2)
            End If

            If (Combinational_Circuit = True) And (Option_ON(Part_Discovery_cl)) Then
                Call Insert_part(or_input, 2)

            ElseIf (Combinational_Circuit = True) And (Xstim_count <= Number_of_Xstims_max) _
            And (spec.or_input_count >= 2) And (spec.or_input_count <= Number_of_primitive_inputs_max) Then
                Call Insert_part(or_input, spec.or_input_count)

            ElseIf (Combinational_Circuit = True) And (Xstim_count <= Number_of_Xstims_max) _
            And (spec.or_input_count >= 0) Then
                'no action
            Else
                ' Same rules as for the and gate above.
                Call Insert_part(or_input, 2)
            End If

            ' A calnelio flag of -1 (excluded) also blocks the default calnelio.
            If (Sequential_Circuit = True) And (Parts_list_Initial_Primitive_flag(calnelio, 0) = 0) Then
                Call Insert_calnelio()
            End If
        End If
    End Sub

    'Add inverters to Parts list
    Public Sub Add_Inverters_to_Parts_list_Initial()
        ' Inverters are filled only when the 1-input inverter flag is 0. A listed (1) or excluded
        ' (-1) inverter is left as is.
        If (Parts_list_Initial_Primitive_flag(Logic_Primitive_type.inv_gate, 1) = 0) Then
            Call Fill_In_Inverters()
        End If
    End Sub

    Private Function Digits_0_to_9(ByRef string_in As String) As Boolean
        'look thru string: return true if it holds only digits and spaces.

        Dim i As Integer

        For i = 1 To Len(string_in)
            '0 - 9 {, comma?}
            If ((Mid(string_in, i, 1) >= "0") And (Mid(string_in, i, 1) <= "9")) _
            Or (Mid(string_in, i, 1) = " ") Then
                'to look at the entire string
            Else
                Digits_0_to_9 = False
                Exit Function
            End If
        Next i

        ' An empty string returns False, since it holds no count.
        Digits_0_to_9 = string_in <> ""
    End Function

    Private Sub Get_Part_Count_Range_numbers(ByRef spec As SpecRecord)

        Dim next_char As String
        Dim cw3 As String
        Dim z As Integer

        'get part count number and put it into the primitive_name record
        SKIP_LEADING_SPACES_and_TABS(spec, False, True, False)
        next_char = GET_NEXT_CHAR(spec, True, False, True, False)
        If (next_char = "=") Or (next_char = "<") Then
            With Part_buffer
                .Part_count_op = next_char

                ' "-" is a delimiter here, so "=2-5" stops after 2. The second read below leaves
                ' "-" out.
                cw3 = GET_NEXT_WORD(spec, " ,;:-")

                'check for numeric qty
                If Digits_0_to_9(cw3) = True Then
                    'z = Part_count range not used with "=".
                    If (.Part_count_op = "=") Then
                        .Part_count_hi = CInt(cw3)
                        .Part_count_lo = .Part_count_hi
                    Else
                        If (CInt(cw3) < 2) Then
                            .Part_count_hi = 0
                        Else
                            ' "<" is exclusive: "<5" gives hi 4, while "<0" and "<1" give 0. lo is
                            ' not set on this path.
                            .Part_count_hi = CInt(cw3) - 1
                        End If
                    End If
                Else
                    put_error_at_line_and_quit(spec, """" & RTrim(Raw_part_name) & """ count field in error")
                End If

                'don't let part_count = 1 be solved as partcount: =0-1
                If (.Part_count_op = "=") Then
                    If (.Part_count_hi > Number_of_parts_max) Then
                        put_error_at_line_and_quit(spec, """" & RTrim(Raw_part_name) & "=" & RTrim(cw3) & """ exceeds the limit of " & CStr(Number_of_parts_max) & " parts")
                    Else
                        SKIP_LEADING_SPACES_and_TABS(spec, False, True, False)
                        next_char = GET_NEXT_CHAR(spec, True, False, True, False)
                        If (next_char = "-") Then
                            cw3 = GET_NEXT_WORD(spec, " ,;:")
                            'check for numeric qty
                            If Digits_0_to_9(cw3) = True Then
                                z = CInt(cw3)
                                ' "=2-5" becomes op "-", lo 2, hi 5. "=3-3" stays "=" with hi 3.
                                If (z < .Part_count_hi) Then
                                    put_error_at_line_and_quit(spec, """" & RTrim(Raw_part_name) & """ 2nd number is < 1st number")
                                Else
                                    'this test is needed due to the above condition "=0"
                                    If (z <> .Part_count_hi) Then
                                        .Part_count_op = "-"
                                        .Part_count_hi = CInt(cw3)
                                    End If
                                End If
                            Else
                                put_error_at_line_and_quit(spec, """" & RTrim(Raw_part_name) & """ count field in error")
                            End If

                            ' Both numbers of a range are checked against the limit of 25.
                            If (.Part_count_hi > Number_of_parts_max) Then
                                put_error_at_line_and_quit(spec, """" & RTrim(Raw_part_name) & " -" & RTrim(cw3) & """ exceeds the limit of " & CStr(Number_of_parts_max) & " parts")
                            End If
                        Else
                            'return 1 char and back up 1 char
                            BACKUP_CHAR(spec, 1, True)
                        End If
                    End If
                End If
            End With
        Else
            'return 1 char and back up 1 char
            BACKUP_CHAR(spec, 1, True)
        End If
    End Sub

    Public Sub LOAD_Parts_data(ByRef spec As SpecRecord)
        'This routine is only for the PARTS encompassing section
        Dim primitive_name As String
        Dim Input_count As Integer
        Dim found_flag As Boolean
        Dim i As Integer
        Dim j As Integer
        Dim cw3 As String

        found_flag = False
        ' The name as written is kept for error messages. The lookup uses a lowercased copy.
        Raw_part_name = spec.next_word

        cw3 = Name_Extract(LCase(spec.next_word))
        primitive_name = cw3

        cw3 = Number(spec.next_word)

        'check for numeric part connection # count and get it if indicated
        If (cw3 = "") Then
            ' No number after the name gives 0, which for variable-input parts later becomes 2
            ' inputs.
            Input_count = 0
        Else
            Input_count = CInt(cw3)
        End If

        'see if it is found in the lookup table and load up the record if it is found
        'try to lookup the word in the part_Info Array table
        For i = 1 To 14
            'does not match a primitive name or a complex part name (complex parts have embedded number)
            'get the part primitive #
            If (Mid(primitive_name, 1, 1) <> " ") And _
               (primitive_name = Part_Info_Array(i).Name_) Then
                found_flag = True

                'fill parts_list_Initial record buffer with the needed parts info.
                Part_buffer = Part_Info_Array(i)
                Exit For
            End If
        Next i

        If found_flag = False Then
            put_error_at_line_and_quit(spec, "illegal part type """ & RTrim(Raw_part_name) & """")
        End If

        'these parts have only 1 input count.
        If (Part_buffer.Input_count = 0) Then
            If (Input_count = 1) Then
                ' A 1-input request uses the non-quitting error call, while more than 10 inputs
                ' uses the quitting one.
                put_error_at_line(spec, "number of inputs must be at least 2 for part """ & RTrim(Raw_part_name) & """")
            ElseIf (Input_count > Number_of_primitive_inputs_max) Then
                put_error_at_line_and_quit(spec, "number of inputs cannot exceed " & CStr(Number_of_primitive_inputs_max) & " for part """ & RTrim(Raw_part_name) & """")
            End If
        ElseIf (Input_count <> 0) And (Input_count <> Part_buffer.Input_count) Then
            ' Fixed-count parts accept either no number or exactly their table count.
            put_error_at_line(spec, "number of inputs must be """ & CStr(Part_buffer.Input_count) & """ for part """ & RTrim(Raw_part_name) & """")
        End If

        If (Part_buffer.Input_count = 0) Then
            'save it
            If (Input_count = 0) Or (Input_count = 2) Then
                ' A variable-input part given 4 keeps its trimmed name and Input_count 4, so its
                ' type is looked up with "4" appended.
                Part_buffer.Input_count = 2
            Else
                Part_buffer.Name_ = RTrim(primitive_name)
                Part_buffer.Input_count = Input_count
            End If
        End If

        'all parts are only allowed to show up 1x.  (the same part name is not allowed to show up X2.)
        'note that multiples are allowed for these same part names.
        Part_buffer.Part = Part_info_to_Part_type(Part_buffer.Name_, Part_buffer.Logic_class, Part_buffer.Input_count)

        'if multiple parts of the same type are specified in this Parts list, then stall.
        If Not NETLIST_specified Then
            ' Duplicates are compared by part type, which includes the input count, so one name
            ' with two different input counts passes. With NETLIST_specified no check is made.
            For j = 1 To Initial_part_name_count_totl
                If (Parts_list_Initial(j).Part = Part_buffer.Part) Then
                    put_error_at_line_and_quit(spec, "multiple """ & RTrim(Raw_part_name) & """ parts")
                End If
            Next j
        End If

        ' The count must be read here, because the branches below depend on op and hi.
        Call Get_Part_Count_Range_numbers(spec)

        'output pin is a virtual device and is not tracked in the parts_list
        If (RTrim(Part_buffer.Name_) = "output") Then
            'do part count of "=0" checking,  update cortex parts flag later
            Output_pin_part_specified = True

            'exclude these lines -1 entries from the Parts_list
            'they are NOT Cortex candidates parts
        ElseIf ((Part_buffer.Part_count_op <> " ") And (Part_buffer.Part_count_hi = 0)) Then
            ' An explicit count whose upper bound is 0 ("=0", "<1") excludes the part: its flags
            ' go to -1 and it is not listed. A 1 already on the general flag from another input
            ' count is kept.
            If (Parts_list_Initial_Primitive_flag(Part_buffer.Primitive, 0) = 0) Then
                Parts_list_Initial_Primitive_flag(Part_buffer.Primitive, 0) = -1
            End If
            Parts_list_Initial_Primitive_flag(Part_buffer.Primitive, Part_buffer.Input_count) = -1
        ElseIf ((Part_buffer.Primitive = Logic_Primitive_type.buf_gate) And (Test_SW = False)) Then
            ' buf is rejected unless Test_SW is set.
            put_error_at_line_and_quit(spec, """buf"" part is not allowed in PARTS section")
        Else
            If Output_pin_part_specified = True Then
                ' Any listed part after "output" quits. An excluded part never reaches this check.
                put_error_at_line_and_quit(spec, """output"" must be last in the PARTS section")
            End If

            'record that ANY part has been specified
            Initial_part_name_count_totl = Initial_part_name_count_totl + 1
            ' Per-section copies let LOAD_Parts_list_Initial_info rebuild this section's list
            ' later.
            Initial_part_name_count_totl_Array(Parts_Section_count) = Initial_part_name_count_totl
            Part_buffer_Array(Parts_Section_count, Initial_part_name_count_totl) = Part_buffer

            'record that ANY part has been specified
            Parts_list_Initial_Primitive_flag(Part_buffer.Primitive, 0) = 1
            Parts_list_Initial_Primitive_flag(Part_buffer.Primitive, Part_buffer.Input_count) = 1

            Parts_list_Initial(Initial_part_name_count_totl) = Part_buffer

        End If
    End Sub

    Public Sub LOAD_Parts_list_Initial_info(ByRef spec As SpecRecord)
        Dim i As Integer

        ' Only listed parts were stored per section, so -1 flags of excluded parts are not
        ' restored here. Flags already set are not cleared.
        Initial_part_name_count_totl = Initial_part_name_count_totl_Array(Parts_Section_count)

        For i = 1 To Initial_part_name_count_totl
            Parts_list_Initial_Primitive_flag(Part_buffer_Array(Parts_Section_count, i).Primitive, 0) = 1
            Parts_list_Initial_Primitive_flag(Part_buffer_Array(Parts_Section_count, i).Primitive, Part_buffer_Array(Parts_Section_count, i).Input_count) = 1

            Parts_list_Initial(i) = Part_buffer_Array(Parts_Section_count, i)

        Next i

    End Sub

End Module
