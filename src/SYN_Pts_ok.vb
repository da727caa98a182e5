''' <summary>
''' Parts-list checks, part ordering, and source/sink counting.
''' </summary>
Module SYN_Pts_ok

    '   Routines in this file:

    'Private Sub swap_parts(ByRef j As Integer)
    'Public Sub Sort_for_Fast_Circuit_permute()
    'Public Function Part_counts_are_OK(ByRef spec As SpecRecord) As Boolean
    'Public Function Parts_list_permutation_OK() As Boolean
    'Public Sub Count_sources_and_sinks(ByRef spec As SpecRecord)


    '****************************************************************************************

    Private MAKE_SWAP As Boolean
    ''' <summary>
    ''' TEMP and MAKE_SWAP are shared module state between swap_parts and the sort.
    ''' </summary>
    Private TEMP As SYN_PartRecord_h.PartRecord

    ''' <summary>
    ''' j must be below Part_count_totl, because j + 1 is also swapped.
    ''' </summary>
    Private Sub swap_parts(ByRef j As Integer)

        TEMP = Parts_list(j)
        Parts_list(j) = Parts_list(j + 1)
        Parts_list(j + 1) = TEMP
        ' This tells the sort that the current pass changed the order.
        MAKE_SWAP = True

    End Sub

    '****************************************************************************************
    Public Sub Sort_for_Fast_Circuit_permute()

        Dim I, J As Integer

        ' Bubble sort by Ckt_Permute_order, then by ascending Input_count. Equal keys keep their
        ' order. A list of zero or one parts is untouched.
        For J = 1 To Part_count_totl - 1

            MAKE_SWAP = False

            For I = 1 To Part_count_totl - 1
                If Parts_list(I).Ckt_Permute_order > Parts_list(I + 1).Ckt_Permute_order Then
                    swap_parts(I)
                ElseIf Parts_list(I).Ckt_Permute_order = Parts_list(I + 1).Ckt_Permute_order And Parts_list(I).Input_count > Parts_list(I + 1).Input_count Then
                    swap_parts(I)
                End If
            Next

            ' A pass with no swap means the list is in order.
            If MAKE_SWAP = False Then Exit For

        Next

    End Sub

    '****************************************************************************************
    Public Function Part_counts_are_OK(ByRef spec As SpecRecord_h.SpecRecord) As Boolean


        Dim I, Count_test As Integer

        ' A negative spec count means no limit, so the test is skipped.
        If BEQ_And_Or_Combinational_ckt And spec.inv_input_count >= 0 Then
            If Inverter_count_totl > spec.inv_input_count Then Return False
        End If
        ' The limit of 10 stimuli matches the rule that sets BEQ_And_Or_Combinational_ckt.
        If And_Or_Combinational_ckt And Xstim_count <= 10 Then
            ' The input-count tests run only when spec.and_input_count is given. The OR test is
            ' inside the same AndAlso.
            If spec.and_input_count >= 0 AndAlso ((spec.and_input_count < 2 And Parts_List_Primitive_count(and_input, 0) > 0) Or (spec.or_input_count < 2 And Parts_List_Primitive_count(or_input, 0) > 0)) Then Return False
        End If

        '****************************************************************************************
        '          Part_counts_are_OK() checks for the following:
        '              - Exceed part count specified for any part in netlist(s) during
        '                the initial permutation process.
        '              - For BEQ_And_Or Combinationals, The four "return False" tests below
        '                make the and_input_count and or_input_count up to 3. (The minimum
        '                count test passes all cases when spec.input_count is not specified,
        '                i.e., when it equals 1 | 0) This speeds up the process and also
        '                guarantees that BEQ_And_Or will yield an AND_OR ckt when possible.
        '****************************************************************************************

        If BEQ_And_Or_Combinational_ckt = True Then
            ' Rejected cases are more than one full AND gate when the OR limit is below 2, more
            ' full AND gates than the OR limit, and more than one full AND gate with no OR gates.
            ' A negative OR limit turns off the first two.
            If (Full_capacity_AND_gate_count > 1 And spec.or_input_count < 2 And spec.or_input_count >= 0) Or (Full_capacity_AND_gate_count > spec.or_input_count And spec.or_input_count >= 0) Or (Full_capacity_AND_gate_count > 1 And Parts_List_Primitive_count(or_input, 0) = 0) Then Return False

            ' At most one full-capacity OR gate is allowed.
            If Full_capacity_OR_gate_count > 1 Then Return False
        End If

        '****************************************************************************************

        For I = 1 To Initial_part_name_count_totl 'loop through the part names in spec

            ' Counts are looked up by primitive and input count. Any other operator places no
            ' limit.
            Count_test = Parts_List_Primitive_count(Parts_list_Initial(I).Primitive, Parts_list_Initial(I).Input_count)  'Number_of_parts_generated_for_each_primitive_and_input_count()
            If Parts_list_Initial(I).Part_count_op = "=" And Count_test <> Parts_list_Initial(I).Part_count_hi Then Return False
            ' "<" allows counts up to and including Part_count_hi.
            If Parts_list_Initial(I).Part_count_op = "<" And Count_test > Parts_list_Initial(I).Part_count_hi Then Return False
            ' "-" is an inclusive range from Part_count_lo to Part_count_hi.
            If Parts_list_Initial(I).Part_count_op = "-" And (Count_test < Parts_list_Initial(I).Part_count_lo Or Count_test > Parts_list_Initial(I).Part_count_hi) Then Return False

        Next

        '****************************************************************************************

        Return True

    End Function

    '****************************************************************************************
    '****************************************************************************************
    Public Function Parts_list_permutation_OK() As System.Boolean

        Dim half_CALNELIO_sink_count, I, J, K As Integer
        Dim this_row_OK, tag_OK As Boolean
        Dim input_available_count As Integer = 0

        '****************************************************************************************
        '          Parts list permutation() checks for the following:
        '              - combinational_ckt_must_have_unique_netlist_numbers causes a
        '                return False when the number of 0,1,x sink outputs cannot feed
        '                the unique netlist sink inputs.
        '              - Return False when Sequential circuits are desired for IN_SIGNALS
        '                and the number of gates with calnelio inputs implied in Partslist
        '                performutation is less than 1, or single input Sequential circuits
        '                are specified but exist.
        '              - Return False when _OUT CALNELIO specified but calnelio_ic_min is at 0.
        '              - Exceed part count specified for any part in netlist(s) during
        '                the initial permutation process.
        '              - Exceed the total part count specified by passing solutions which
        '                were found before all_solutions were specified.
        '              - Return false for partlist which implies that insufficient number of
        '                sinks are available to connect to the sources.
        '              - For Combinational ckts, return false if spec is more complex than
        '                partlist and Xstysinput_count > number of clock inputs needed.
        '              - Return false for single input spec which can't be represented.
        '****************************************************************************************

        If Combinational_ckt_must_have_unique_netlist_numbers = True Then
            If Combinational_ckt_with_all_xor_xnor_inv = True And Parts_List_Primitive_count(Logic_Primitive_type.inv_gate, 0) >= 2 Then Return False
            Snk_0_1_x_count = 0
            For J = 1 To Snk_count_totl
                ' This counts sinks whose SSL_base_list(J, 1) is 1, 2 or 3.
                If SSL_base_list(J, 1) >= 1 And SSL_base_list(J, 1) <= 3 Then Snk_0_1_x_count = Snk_0_1_x_count + 1
            Next

            ' Those sinks plus every active source must cover all sinks. Example: 3 such sinks, 5
            ' sources, 9 sinks is rejected.
            If Snk_0_1_x_count + Src_count_active < Snk_count_totl Then Return False
        End If

        '****************************************************************************************

        If (Sequential_Circuit) Then
            ' With an edge-triggered flip-flop the latch checks are skipped.
            If Edge_trig_ff_totl_available Then
                GoTo Try_again_if_OUT_sync_on_OK

            ElseIf Combinational_ckt_is_implied_by_PL Then
                Return False
            ElseIf Gate_Latches_allowed_SW = False Then
                Return False
            End If
        End If

        '****************************************************************************************

Try_again_if_OUT_sync_on_OK:


        If (OUT_Synchronous_SW) Then
            ' A synchronous output needs at least one CALNELIO with calnelio_ic_min inputs.
            If Parts_List_Primitive_count(calnelio_, calnelio_ic_min) = 0 Then Return False
        End If

        ' Too_many_inverters also sets Inverters_needed_totl for later use.
        If Too_Many_AND_OR_gates() Then Return False
        If Too_many_inverters() Then Return False

        '***************************************************************************************
        '   decide if a single spec prior solution will become the lowest part count level when
        '   the All_solutions might get turned on, then find this prior lower part count number.
        '
        '          incremental method not used, use all or none method
        '          one part count at a time

        '          for each circuit solution in table for a SIMPLE FAST relay circuit search
        '          store lowest part count of all previous FAST SIMPLE circuit solutions.
        '          The all solution session may override the non-session mode of singleton FAST
        '          SIMPLE solutions when constraints are checked for an faster method.
        '***************************************************************************************

        If Solution_SIMPLE_SW And Circuit_solutions_count > 0 Then
            ' Solution_part_count_Q(1) is the first stored solution's part count. Larger lists are
            ' rejected.
            If Solution_part_count_Q(1) < Part_count_totl Then Return False
        End If

        half_CALNELIO_sink_count = 0
        If Solution_ALL_SW = False Then
            For K = 1 To Circuit_solutions_count
                ' Tags are cleared only for indices 0 to 26.
                For J = 0 To 26
                    Parts_list_TAG_array(J) = False
                Next

                this_row_OK = True   'assume row ok til tests prove it's not true

                For J = 1 To Solution_part_count_Q(K)

                    ' Inverters are skipped when matching.
                    If Solution_part_list_Q(K, J).Primitive <> Logic_Primitive_type.inv_gate Then
                        ' Each solution part needs its own untagged list part of the same
                        ' primitive with at least as many inputs. The first fit is taken.
                        tag_OK = False
                        For I = 1 To Part_count_totl
                            If Parts_list_TAG_array(I) = False Then
                                If Solution_part_list_Q(K, J).Primitive = Parts_list(I).Primitive Then
                                    If Solution_part_list_Q(K, J).Input_count <= Parts_list(I).Input_count Then
                                        Parts_list_TAG_array(I) = True
                                        tag_OK = True
                                        Exit For
                                    End If
                                End If
                            End If
                        Next

                        If tag_OK = False Then
                            this_row_OK = False
                            Exit For
                        End If

                    End If

                Next

                If this_row_OK = True Then

                    For J = 1 To Solution_part_count_Q(K)
                        ' Inverter inputs count only in SIMPLE mode.
                        If Solution_SIMPLE_SW = True Or Solution_part_list_Q(K, J).Primitive <> Logic_Primitive_type.inv_gate Then
                            half_CALNELIO_sink_count = half_CALNELIO_sink_count + Solution_part_list_Q(K, J).Input_count
                        End If
                    Next
                    For J = 1 To Part_count_totl
                        If Solution_SIMPLE_SW = True Or Parts_list(J).Primitive <> Logic_Primitive_type.inv_gate Then
                            input_available_count = input_available_count + Parts_list(J).Input_count
                        End If
                    Next

                    ' Neither total is reset inside the K loop, so both are running totals over
                    ' every fully matched solution.
                    If half_CALNELIO_sink_count < input_available_count Then
                        Parts_list_permutation_OK = False
                        Exit Function
                    End If
                End If
            Next
        End If

        If Xstim_count < Xstims_needed_min_totl Then
            Parts_list_permutation_OK = False
            Exit Function
        End If

        If Xstim_count > 0 Then
            ' When every stimulus is a clock, an edge-triggered flip-flop is required.
            If Xstim_count = IN_SIGNAL_clk_type_count Then

                If Edge_trig_ff_totl_available = False Then
                    Parts_list_permutation_OK = False
                    Exit Function
                End If
            End If
        End If

        If Xstim_count = 1 Then
            If Single_input_Circuit_possible = False Then
                Parts_list_permutation_OK = False
                Exit Function
            End If
        End If

        ' This is set before the final sink test, so it is true even if that test rejects.
        Parts_list_permutation_OK_was_set_at_least_Once = True

        If Part_count_totl > 0 Then
            ' Example: 3 stimuli needed and 4 parts need at least 7 sinks.
            If Xstims_needed_min_totl + Part_count_totl <= Snk_count_totl Then
                Parts_list_permutation_OK = True
                Exit Function
            End If
            Parts_list_permutation_OK = False
            Exit Function

        ElseIf Xstims_needed_min_totl > 1 Then
            Parts_list_permutation_OK = False
            Exit Function

        End If

        Parts_list_permutation_OK = True

    End Function

    '****************************************************************************************
    Public Sub Count_sources_and_sinks(ByRef spec As SpecRecord_h.SpecRecord)

        Dim I, J As Integer
        Dim num_AND_gate_count As Integer = 0

        '******************************************************************************************
        '       count_sources_and_sinks()
        '******************************************************************************************

        On Error GoTo err_

        Snk_count_totl = 1        'count one for Out_CALNELIO
        Edge_trig_ff_totl_available = False

        ' Column 0 holds the total per primitive, and column j the count with j inputs. Primitives
        ' or input counts above 10 go out of range and reach err_.
        For I = 0 To 10
            For J = 0 To 10
                Parts_List_Primitive_count(I, J) = 0
            Next
        Next

        For I = 1 To Part_count_totl
            Parts_List_Primitive_count(Parts_list(I).Primitive, 0) = Parts_List_Primitive_count(Parts_list(I).Primitive, 0) + 1
            Parts_List_Primitive_count(Parts_list(I).Primitive, Parts_list(I).Input_count) = Parts_List_Primitive_count(Parts_list(I).Primitive, Parts_list(I).Input_count) + 1
            Snk_count_totl = Snk_count_totl + Parts_list(I).Input_count

            ' Logic_class 3 marks an edge-triggered part.
            If Parts_list(I).Logic_class = Sequential_logic_class Then Edge_trig_ff_totl_available = True
        Next

        ' CALNELIO outputs add AND-term variables. Example: 3 non-clock stimuli, 2 DFFs, correction 1
        ' give 4.
        And_term_variable_count = Xstim_count_wo_clks + Parts_List_Primitive_count(calnelio_, 0) - Out_ded_OUT_sync_correction

        And_Inputs_needed_Max = And_term_variable_count

        ' A spec AND limit is used only when it is at least 2.
        If BEQ_And_Or_Combinational_ckt = True And spec.and_input_count >= 2 Then And_Inputs_needed_Max = Smaller_of(And_Inputs_needed_Max, spec.and_input_count)


        Full_capacity_AND_gate_count = 0
        ' Full-capacity AND gates are those with at least And_Inputs_needed_Max inputs, up to 10.
        For I = Math.Max(1, And_Inputs_needed_Max) To 10
            Full_capacity_AND_gate_count = Full_capacity_AND_gate_count + Parts_List_Primitive_count(and_input, I)
        Next

        ' With 0 or 1 variables, the OR need depends only on the output sync correction.
        If And_term_variable_count <= 1 Then
            If Out_ded_OUT_sync_correction <= 1 Then
                Or_inputs_needed_Max = 1
            Else
                Or_inputs_needed_Max = 2
            End If
        ElseIf Parts_List_Primitive_count(and_input, 0) = 0 Then
            Or_inputs_needed_Max = And_term_variable_count

        ElseIf And_Or_Singleton = True And Parts_List_Primitive_count(and_input, 0) < BIT_ARRAY(And_term_variable_count - 1) Then

            If Parts_List_Primitive_count(and_input, 0) = 1 Then
                Raw_Or_inputs_needed_Max = And_term_variable_count - 2
            Else
                ' This uses integer division.
                num_AND_gate_count = BIT_ARRAY((And_term_variable_count - 1)) \ Parts_List_Primitive_count(and_input, 0)     'this tests the max depth with 0 or_inputs_needed() which can allow all vars in maxterm coverage
                For J = 0 To 500
                    ' J is the number of halvings before zero. Example: 5 becomes 2, then 1, then
                    ' 0, giving 2. Both 0 and 1 give 0.
                    num_AND_gate_count = num_AND_gate_count \ 2
                    If num_AND_gate_count = 0 Then
                        Raw_Or_inputs_needed_Max = J
                        Exit For
                    End If
                Next
            End If
            ' Example: 2 AND gates and a raw value of 2 give 4.
            Or_inputs_needed_Max = Parts_List_Primitive_count(and_input, 0) + Raw_Or_inputs_needed_Max
        Else
            Or_inputs_needed_Max = BIT_ARRAY((And_term_variable_count - 1))
        End If

        ' A spec OR limit is used only when it is at least 2.
        If BEQ_And_Or_Combinational_ckt = True And spec.or_input_count >= 2 Then Or_inputs_needed_Max = Smaller_of(Or_inputs_needed_Max, spec.or_input_count)

        Full_capacity_OR_gate_count = 0
        For I = Or_inputs_needed_Max To 10
            Full_capacity_OR_gate_count = Full_capacity_OR_gate_count + Parts_List_Primitive_count(or_input, I)
        Next

        Snk_count_totl_minus_1 = Snk_count_totl - 1
        Snk_count_totl_minus_2 = Snk_count_totl - 2

        ' Every stimulus and every part counts as an active source.
        Src_count_active = Xstim_count + Part_count_totl

        Inverter_count_totl = Parts_List_Primitive_count(Logic_Primitive_type.inv_gate, 0)
        SSL_Src_count_max = 2 * (Xstim_count + Part_count_totl - Inverter_count_totl) + 4

        Sequential_Circuit_with_DFFs = Sequential_Circuit And Parts_List_Primitive_count(calnelio_, 0) > 0

        Exit Sub

err_:
        ' The error is shown, then re-raised with its number so the caller stops too.
        MsgBox("Count_sources_and_sinks() - " & Err.Description)
        Err.Raise(Err.Number)

    End Sub

End Module
