Option Strict Off
Option Explicit On
Module SYN_Vis_ok1

    ''' <summary>
    ''' Returns True when Next_number, already in Perm_number(Next_column), passes every check, so
    ''' Visit_circuit may go one column deeper or simulate. Returns False for every candidate once
    ''' Fall_thru_and_Terminate is set. The feedback check runs first for every candidate, because
    ''' it caches the upstream rows of Curr_column that the deeper columns build on.
    ''' </summary>
    Public Function Next_Number_OK(ByRef spec As SpecRecord) As Boolean
        If Fall_thru_and_Terminate Then Return False
        ESC_key_sample_counter = ESC_key_sample_counter + 1
        If ESC_key_sample_counter > ESC_key_sample_rate Then
            Check_if_ESC_key(spec)
            If Fall_thru_and_Terminate Then Return False
        End If
        Visit_circuit_Count = Visit_circuit_Count + 1

        If Circuit_has_an_ILLEGAL_Feedback_loop() Then Return False

        If Expander_ckt_is_possible(Input_pin(Next_column).Primitive) Then
            If Expansion_gate_has_redundant_term() Then Return False
            If Expansion_gate_inputs_NOT_sorted() Then Return False
        End If

        ' A part closing a loop in a sequential circuit must form a latch, not a ring.
        If Sequential_Circuit And Next_number >= partFirst Then
            Trace_fwd_rejects_Next_number = False
            Trace_Fwd1(Input_pin(Next_column).Output_number)
            If Trace_fwd_rejects_Next_number Then Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Returns True to reject Next_number at a pin of a part identical to the part before it, so
    ''' the two are not tried in both orders: the part's inputs, read as dupt numbers, may not be
    ''' lower than those of the previous part, nor all equal to them. Dup_part_flag_GT marks a pin
    ''' at which this part already compares higher, so its later pins are free.
    ''' </summary>
    Public Function Duplicate_part() As Boolean
        Dim prev_dupt As Integer
        With Input_pin(Next_column)
            If .Position > 1 AndAlso Dup_part_flag_GT(Next_column - 1) Then
                Dup_part_flag_GT(Next_column) = True
                Return False
            End If
            prev_dupt = Perm_number_dupt(Next_column - .Input_count)
            If .Duplicate_part = 3 Then Return Next_number_dupt <= prev_dupt
        End With
        Dup_part_flag_GT(Next_column) = Next_number_dupt > prev_dupt
        Return Next_number_dupt < prev_dupt
    End Function

    ''' <summary>
    ''' Returns True to reject constant H at the last pin of an edge-triggered flip-flop whose clock
    ''' and asynchronous pins would then all be H: such a flip-flop never changes state.
    ''' </summary>
    Public Function Illegal_Clock_inactive_State() As Boolean
        Dim i As Integer
        With Input_pin(Next_column)
            If Next_column <> .Last_input_col Or .Position < 2 Then Return False
            For i = .First_input_col + 1 To Next_column - 1
                If Perm_number(i) <> 2 Then Return False
            Next i
        End With
        Return True
    End Function

End Module
