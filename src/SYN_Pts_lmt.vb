''' <summary>
''' Parts-list limit tests. They depend on counts filled by Count_sources_and_sinks, so they must
''' run after it.
''' </summary>
Module SYN_Pts_lmt

    '   Routines in this file:

    'Private Function calnelio_snk_count_correction() As Integer
    'Private Function calnelio_sink_count() As Integer
    'Private Function or_sink_count() As Integer
    'Public Function Too_Many_AND_OR_gates() As Boolean
    'Public Function Too_many_inverters() As Boolean

    '*********************************************************************************

    Private Max_and_gate_count_with_0_inv_And_Or_Singleton() As Integer = {0, 0, 1, 3, 6, 10, 20, 35, 70,
        99, 99, 99, 99, 99, 99, 99, 99, 99, 99,
        99, 99, 99, 99, 99, 99, 99, 99, 99, 99,
        99, 99, 99, 99, 99, 99, 99, 99, 99, 99,
        99, 99, 99, 99, 99, 99, 99, 99, 99, 99,
        99} '****** resize this array when array size of ckt name parms are increased.
    ''' <summary>
    ''' Each table is indexed by And_term_variable_count and gives the most full-capacity AND gates
    ''' allowed with no inverters. An index past the last entry throws.
    ''' </summary>
    Private Max_and_gate_count_with_0_inv_multiple_AND_OR() As Integer = {0, 0, 1, 4, 11, 26, 57,
        99, 99, 99, 99, 99, 99, 99, 99, 99, 99,
        99, 99, 99, 99, 99, 99, 99, 99, 99, 99,
        99, 99, 99, 99, 99, 99, 99, 99, 99, 99,
        99, 99, 99, 99, 99, 99, 99, 99, 99, 99,
        99, 99, 99} '****** resize this array when array size of ckt name parms are increased.

    '****************************************************************************************
    Private Function calnelio_snk_count_correction() As Integer

        Dim loop_size As Integer

        ' Example: calnelio_ic_min = 3, OUT_Synchronous_SW on, FF_sync_SW(3) off, no synced DFFs. The
        ' correction is 1 + 1 + (3 - 2) = 3.
        calnelio_snk_count_correction = 0
        ' Every CALNELIO whose input count (2 to 4) has FF_sync_SW set gives up one sink.
        For loop_size = 2 To 4
            If FF_sync_SW(loop_size) = True Then
                calnelio_snk_count_correction = calnelio_snk_count_correction + Parts_List_Primitive_count(calnelio_, loop_size)
            End If
        Next
        ' One more sink is lost when the output is synchronous but the smallest CALNELIO size is not
        ' synced.
        If FF_sync_SW(calnelio_ic_min) = False And OUT_Synchronous_SW = True Then calnelio_snk_count_correction = calnelio_snk_count_correction + 1
        If OUT_Synchronous_SW = True Then calnelio_snk_count_correction = calnelio_snk_count_correction + 1 + (calnelio_ic_min - 2)

    End Function

    '      Name: calnelio_sink_count
    '  Purpose: to determine total number of calnelio sinks available after calnelio sources are added to parts list

    Private Function calnelio_sink_count() As Integer

        Dim loop_size As Integer

        calnelio_sink_count = 0

        For loop_size = 2 To 4
            ' A CALNELIO with n inputs gives n sinks. Example: two 3-input DFFs and one 2-input CALNELIO
            ' give 3*2 + 2 = 8.
            calnelio_sink_count = calnelio_sink_count + (loop_size * Parts_List_Primitive_count(calnelio_, loop_size))
        Next

        ' The synced inputs found by calnelio_snk_count_correction cannot take AND or OR outputs.
        calnelio_sink_count = calnelio_sink_count - calnelio_snk_count_correction()

    End Function

    Private Function or_sink_count() As Integer

        Dim loop_size As Integer

        or_sink_count = 0
        ' OR gates with more than 10 inputs are not counted.
        For loop_size = 1 To 10
            ' Each OR gate counts at most Or_inputs_needed_Max inputs. Example: with a max of 2,
            ' one 3-input and one 2-input OR give 2 + 2 = 4.
            If loop_size <= Or_inputs_needed_Max Then
                or_sink_count = or_sink_count + (loop_size * Parts_List_Primitive_count(or_input, loop_size))
            Else
                or_sink_count = or_sink_count + (Or_inputs_needed_Max * Parts_List_Primitive_count(or_input, loop_size))
            End If
        Next

    End Function

    '****************************************************************************************
    '           The fan_out_minimum needed for each source in an AND_OR
    '           or ALL_ckt to become a fully useful source is ONE since the
    '           only available sink is each OR input.  However when Or_inputs_needed_Max
    '           is greater than one, each OR gate  must have an AND gate
    '           input other than self for all outputs of AND gates other than self.
    '           That is, and_gate_needed - self - other and gate outputs must be a
    '           useful source.  This require that the first or_inputs_needed_max+1 AND
    '           gate outputs are useful.
    '           Note:  if more than 2 OR inputs are ever needed or
    '   less than inv_count_totl, then this logic will need to change.
    '****************************************************************************************

    Public Function Too_Many_AND_OR_gates() As Boolean

        Dim and_input_sum, or_input_sum As Integer
        Dim J As Integer
        Dim Or_input_max_needed_caused_by_this_inv As Integer
        Dim and_input_count_max As Integer
        Dim CALNELIO_input_count_min_needed_for_sinks_by_calnelio_sources As Integer

        '****************************************************************************************
        '          Too_Many_AND_OR_gates() checks for the following:
        '              - If Ckt type is BEQ_And_Or and the part counts require more 1,2, or 3
        '                input inverters than specified for the minimum input BEQ_And_Or,
        '                AND_OR or OR_AND spec, then backup.
        '              - If Ckt type is AND_OR or OR_AND or BEQ AND_OR and the part counts can
        '                not feed the necessary AND | OR gate(s), then backup.
        '****************************************************************************************

        If And_Or_ALL_ckt = True Then

            ' A singleton is checked against both tables, so the smaller entry applies. With 4
            ' variables the limit is 6, not 11.
            If Inverter_count_totl = 0 Then
                If And_Or_Singleton = True And Full_capacity_AND_gate_count > Max_and_gate_count_with_0_inv_And_Or_Singleton(And_term_variable_count) Then Return True
                If Full_capacity_AND_gate_count > Max_and_gate_count_with_0_inv_multiple_AND_OR(And_term_variable_count) Then Return True
            End If

            '****************************************************************************************
            '**  (1)  Pass all cases which exceed circuit total AND and OR sink requirements
            '**       not counting the _OUT_CALNELIO because it can not feed back into the and_or gates.
            '****************************************************************************************

            If And_Inputs_needed_Max < 2 And Parts_List_Primitive_count(and_input, 0) > 0 Then Return True
            ' With fewer than two AND-term variables, any OR gate is rejected.
            If And_term_variable_count < 2 And Parts_List_Primitive_count(or_input, 0) > 0 Then Return True

            ' Each full-capacity AND output needs a sink, taken from the OR inputs, the CALNELIO
            ' inputs, or one more. Example: OR sinks 1 and CALNELIO sinks 1 allow 3 gates; a 4th is
            ' rejected.
            If Full_capacity_AND_gate_count > or_sink_count() + calnelio_sink_count() + 1 Then Return True
            ' Full-capacity OR outputs can feed only CALNELIO inputs plus one.
            If Full_capacity_OR_gate_count > calnelio_sink_count() + 1 Then Return True

        End If

        '****************************************************************************************
        '**  (5)  Pass all cases which have more AND or more OR gates than minimum BEQ_And_Or
        '**       spec requires when there are at least and_input_count OR input gates available.
        '****************************************************************************************

        Or_input_max_needed_caused_by_this_inv = 999  '*** set to a number larger than any possible part count with this part name
        ' Because this starts at 2, the multiplier in the third test below is never less than
        ' And_term_variable_count.
        and_input_count_max = 2

        '****************************************************************************************
        '**  (7)  Pass all cases which have more unused input gates than Max_OR_inputs_needed
        '**       times the total number of AND gate outputs available when all of the cases so far
        '**       have been tested and passed as ok.
        '****************************************************************************************

        If And_Or_Singleton = True Then

            ' With no OR gates this stays 2. Otherwise the loop lowers it from 999 to the smallest
            ' OR input count.
            If Parts_List_Primitive_count(or_input, 0) = 0 Then Or_input_max_needed_caused_by_this_inv = 2

            ' Both sums start at zero, as Visual Basic sets for locals.
            For J = 1 To Part_count_totl
                If Parts_list(J).Primitive = and_input Then
                    and_input_sum = and_input_sum + Parts_list(J).Input_count
                    If Parts_list(J).Input_count > and_input_count_max Then and_input_count_max = Parts_list(J).Input_count
                ElseIf Parts_list(J).Primitive = or_input Then
                    or_input_sum = or_input_sum + Parts_list(J).Input_count
                    If Parts_list(J).Input_count < Or_input_max_needed_caused_by_this_inv Then Or_input_max_needed_caused_by_this_inv = Parts_list(J).Input_count
                End If
            Next

            ' This equals the total OR inputs minus the OR gate count plus one. Example: two
            ' 3-input ORs give 6 - 2 + 1 = 5. With no OR gates it is 1.
            CALNELIO_input_count_min_needed_for_sinks_by_calnelio_sources = or_input_sum - Parts_List_Primitive_count(or_input, 0) + 1

            If Full_capacity_AND_gate_count > Smaller_of(CALNELIO_input_count_min_needed_for_sinks_by_calnelio_sources, Or_inputs_needed_Max) Then
                Return True
            ElseIf Full_capacity_AND_gate_count = Smaller_of(CALNELIO_input_count_min_needed_for_sinks_by_calnelio_sources, Or_inputs_needed_Max) And Parts_List_Primitive_count(and_input, 0) > Full_capacity_AND_gate_count Then
                Return True
            ElseIf and_input_sum - Parts_List_Primitive_count(and_input, 0) + CALNELIO_input_count_min_needed_for_sinks_by_calnelio_sources > (And_term_variable_count + and_input_count_max - 2) * CALNELIO_input_count_min_needed_for_sinks_by_calnelio_sources Then
                Return True
            ElseIf CALNELIO_input_count_min_needed_for_sinks_by_calnelio_sources > Or_inputs_needed_Max + (Or_input_max_needed_caused_by_this_inv - 2) Then
                Return True
            End If

        End If

        Return False

    End Function

    '****************************************************************************************
    '****************************************************************************************
    Public Function Too_many_inverters() As Boolean

        Dim input_count_min, sink_count_max As Integer

        ' For AND/OR circuits the need is one inverter per AND-term variable.
        If And_Or_ALL_ckt = True Then
            input_count_min = And_term_variable_count
        Else
            ' Otherwise the count is non-clock stimuli plus every non-inverter part, less the
            ' output sync correction.
            input_count_min = Xstim_count_wo_clks + Part_count_totl - Parts_List_Primitive_count(Logic_Primitive_type.inv_gate, 0) - Out_ded_OUT_sync_correction
        End If
        ' Sinks exclude one per inverter and the synced CALNELIO inputs.
        sink_count_max = Snk_count_totl - Parts_List_Primitive_count(Logic_Primitive_type.inv_gate, 0) - calnelio_snk_count_correction()

        ' Inverters_needed_totl is left at the smaller of the two values as a side effect.
        If input_count_min < sink_count_max Then
            Inverters_needed_totl = input_count_min
        Else
            Inverters_needed_totl = sink_count_max
        End If

        If Inverter_count_totl > Inverters_needed_totl Then
            Too_many_inverters = True
        Else
            Too_many_inverters = False
        End If

    End Function

End Module
