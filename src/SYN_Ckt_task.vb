Option Explicit On

Module SYN_Ckt_task
  Dim num_cascade As Integer
  Dim FILTER_PASS As Boolean
  Public Visit_circuit_Count As Long
  Dim perm_num_once_removed As Integer = 0
  Dim Visit_ckt_step As String = ""

  ''' <summary>
  ''' Returns the first sort number above 3 in columns First_col to First_col + 10, or the sort
  ''' number at First_col when none of those eleven is above 3. Perm_number_sort must reach ten
  ''' columns past First_col.
  ''' </summary>
  Private Function first_active_Perm_number_sort(ByRef First_col As Integer) As Integer
    Dim k As Integer

    ' Used to test AND or OR inputs for legality - returns first sort # in AND or OR where sort # > 3 only tested for the first 10 columns
    For k = First_col To First_col + 10
      If Perm_number_sort(k) > 3 Then
        first_active_Perm_number_sort = Perm_number_sort(k)
        Exit Function
      End If
    Next k
    first_active_Perm_number_sort = Perm_number_sort(First_col)
  End Function

  ''' <summary>
  ''' Depth-first walk: each call places Curr_number, then tries every candidate for Next_column and
  ''' recurses until Snk_count_totl, where the full wiring is simulated. Every tag, counter and
  ''' column change made on entry is undone before returning, so sibling candidates start from the
  ''' same state.
  ''' </summary>
  Public Sub Visit_circuit(ByRef spec As SpecRecord, ByVal Curr_number As Integer)
    Dim PIN_CONNECTIONS_LEGAL As Boolean
    Dim i, j As Integer
    Visit_ckt_step = "INIT"
    On Error GoTo ERROR_HANDLER
    ' Visit_circuit is a recursive procedure

    Curr_column = Next_column
    Next_column = Next_column + 1
    Upstream_list_computed(Curr_column) = False
    ' Inverter columns come first; this inverter's input and output are recorded as each other's
    ' complement for the 99 lookups below, and cleared on exit.
    If Curr_column <= Inverter_count_totl Then
      NOT_Function(Curr_number) = Input_pin(Curr_column).Output_number
      NOT_Function(Input_pin(Curr_column).Output_number) = Curr_number
    End If
    ' Only the first use of a number above 3 consumes an xstim (up to xstimLast) or a part;
    ' numbers 3 and below are never counted.
    If Tag_cnt(Curr_number) = 0 And Curr_number > 3 Then
      If Curr_number <= xstimLast Then
        Xstims_left_to_be_used_totl = Xstims_left_to_be_used_totl - 1
        If Xstim_waveform_classif(Curr_number) > 0 Then
          Xstims_left_to_be_used_wav = Xstims_left_to_be_used_wav - 1
        End If
      Else
        Parts_left_to_be_used = Parts_left_to_be_used - 1
      End If
    End If

    Tag_cnt(Curr_number) = Tag_cnt(Curr_number) + 1
    PIN_CONNECTIONS_LEGAL = False


    ' A 0 entry ends the candidate list; at most 74 are tried.
    For j = 1 To 74
      Next_number = SSL_base_list(Next_column, j)
      Next_number_sort = SSL_sort_list(Next_column, j)
      Next_number_dupt = SSL_dupt_list(Next_column, j)
      If Next_number = 0 Then Exit For

      Visit_ckt_step = "LEGAL CONS"

      ' 99 stands for the complement of the sort entry; if that complement is not yet known the
      ' lookup gives 0 and the candidate is dropped.
      If Next_number = 99 Then
        Next_number = NOT_Function(Next_number_sort)
      End If
      If Next_number <> 0 Then

        ' Every GoTo CONNECTION_IS_ILLEGAL drops this candidate and moves to the next j. Mode 2
        ' keeps inputs in rising sort order once a number above 3 is placed.
        If Input_pin(Next_column).Permute_mode = permute_ Then

          If Curr_number > 3 Then
            If Next_number_sort <= Perm_number_sort(Curr_column) Then
              GoTo CONNECTION_IS_ILLEGAL
            End If
          End If
        ElseIf Input_pin(Next_column).Permute_mode = multipermute_ _
                AndAlso Next_number > 3 Then
          ' Mode 4 drops a candidate above 3 whose sort number already sits on an earlier input of
          ' the same part.
          PIN_CONNECTIONS_LEGAL = False
          For i = Input_pin(Next_column).First_input_col To Curr_column
            If Next_number_sort = Perm_number_sort(i) Then
              PIN_CONNECTIONS_LEGAL = True
              Exit For
            End If
          Next i
          If PIN_CONNECTIONS_LEGAL Then GoTo CONNECTION_IS_ILLEGAL
        End If

        If Input_pin(Next_column).Duplicate_part <> 0 Then
          If Duplicate_part() = True Then
            GoTo CONNECTION_IS_ILLEGAL
          End If
        End If

        ' Part 50 is calnelio, Pin_name 1 is d_pin and Primitive 3 is inv_gate; once the flop output's
        ' complement is known, an inverter may drive the d pin only if it is that complement.
        If Input_pin(Next_column).Pin_name = Pin_name_type.d_pin And Input_pin(Next_column).Part = Part_type.calnelio Then
          If Source(Next_number).Primitive = Logic_Primitive_type.inv_gate Then
            If NOT_Function(Input_pin(Next_column).Output_number) <> 0 Then
              If Next_number <> NOT_Function(Input_pin(Next_column).Output_number) Then
                GoTo CONNECTION_IS_ILLEGAL
              End If
            End If
          End If
        End If


        'Test for cases where the Next_number being fed, will NOT be used for no_xstim filter
        If Filter_Enable(ckt_using_all_inputs) Then
          If Xstim_or_Part_will_not_be_used Then
            GoTo CONNECTION_IS_ILLEGAL
          End If
        End If

        ' Test for cases where the Next_number being fed, will NOT be used for an illegal CLK cond filter
        If Next_number = 2 Then
          If Input_pin(Next_column).Logic_class = Logic_class_type.edge_trig_ff Then
            If Illegal_Clock_inactive_State() Then
              GoTo CONNECTION_IS_ILLEGAL
            End If
          End If
        End If

        Perm_number(Next_column) = Next_number
        Perm_number_sort(Next_column) = Next_number_sort
        Perm_number_dupt(Next_column) = Next_number_dupt

        ' This code prevents simulation of Previous CLK's (feedback anomaly) - This breaks solutions where the CLK must be in a steady state (i.e. F=Q.Qbar(t-1) ...like J-K calnelio's).  See "Previous_CLK" for more info
        ' Also see - Feedback_in_CLK_and_DATA_cond().
        If Input_pin(Next_column).Primitive = Logic_Primitive_type.or_gate Then
          If Source(Next_number).Part = Part_type.calnelio _
              And Input_pin(Next_column).Output_number = Perm_number(Source(Next_number).First_input_col) Then
            GoTo CONNECTION_IS_ILLEGAL
          End If
        ElseIf Input_pin(Next_column).Primitive = Logic_Primitive_type.and_gate AndAlso _
                 ((Source(Next_number).Part = Part_type.calnelio Or Source(Next_number).Part = Part_type.calnelio_c) And _
                   Input_pin(Next_column).Output_number = Perm_number(Source(Next_number).First_input_col)) Then
          GoTo CONNECTION_IS_ILLEGAL
        End If

        If And_Or_ALL_ckt Then
          ' At positions after the first, an AND feeding an AND is dropped when this gate's first
          ' input is 3 or below or when the sort numbers of the adjacent ANDs do not rise, so
          ' equivalent trees are built in one order.
          If Input_pin(Next_column).Primitive = Logic_Primitive_type.and_gate And Source(Next_number).Primitive = Logic_Primitive_type.and_gate Then
            If Input_pin(Next_column).Position > 1 Then
              If (Perm_number(Input_pin(Next_column).First_input_col) <= 3 OrElse _
                  Perm_number_sort(Source(Next_number).Last_input_col) >= _
                      first_active_Perm_number_sort(Input_pin(Next_column).First_input_col)) _
                          OrElse (Source(Curr_number).Primitive = Logic_Primitive_type.and_gate AndAlso _
                          Perm_number_sort(Source(Curr_number).Last_input_col) >= _
                              first_active_Perm_number_sort(Source(Next_number).First_input_col)) Then
                GoTo CONNECTION_IS_ILLEGAL
              End If
            End If

            ' Here a cascade of SINGLETONS are tested to see if And_term_variable_count levels have
            ' connections fed only by SINGLETON's - If true, then RED signal test fails - an AND tree can
            ' always be coded to be LEFT justified where fewer inputs (i.e. ANDING a singleton cascade) can be
            ' systematically compacted to the leftmost AND gate...e.g. A SINGLETON cascade can be "pumped up"
            ' to the left.
            num_cascade = Next_number
            FILTER_PASS = False

            ' Follows the last input of each nested AND And_term_variable_count - 2 times, e.g.
            ' two steps for 4; if every step lands on an AND the candidate is dropped. Below 3 the
            ' loop never runs and every AND feeding an AND is dropped.
            For i = 3 To And_term_variable_count
              num_cascade = Perm_number(Source(num_cascade).Last_input_col)
              If Source(num_cascade).Primitive <> Logic_Primitive_type.and_gate Then
                FILTER_PASS = True
                Exit For
              End If
            Next
            If FILTER_PASS = False Then
              GoTo CONNECTION_IS_ILLEGAL
            End If
          End If

          ' Same ordering rule as above, applied to an OR feeding an OR.
          If Input_pin(Next_column).Primitive = Logic_Primitive_type.or_gate AndAlso _
              Source(Next_number).Primitive = Logic_Primitive_type.or_gate Then
            If Input_pin(Next_column).Position > 1 Then
              If (Perm_number(Input_pin(Next_column).First_input_col) <= 3 OrElse _
                  (Perm_number_sort(Source(Next_number).Last_input_col) >= _
                      first_active_Perm_number_sort(Input_pin(Next_column).First_input_col))) _
                          OrElse (Source(Curr_number).Primitive = Logic_Primitive_type.or_gate AndAlso _
                          Perm_number_sort(Source(Curr_number).Last_input_col) >= _
                              first_active_Perm_number_sort(Source(Next_number).First_input_col)) Then
                GoTo CONNECTION_IS_ILLEGAL
              End If
            End If
          End If

          ' Do not allow adjacent RED (SINGLETONS) signals - change mode acts as an OR gate.
          If And_Or_Singleton Then
            If And_Or_Redundancy() Then GoTo CONNECTION_IS_ILLEGAL
          End If
        End If

        ' Do not allow adjacent RED (SINGLETONS) signals - change mode acts as an OR gate.
        If And_Or_Singleton = False Then
          If Input_pin(Next_column).Primitive = Logic_Primitive_type.or_gate AndAlso Source(Next_number).Primitive = Logic_Primitive_type.and_gate Then
            If Input_pin(Next_column).Position > 1 Then
              If And_Or_Redundancy2(Next_number) Then
                GoTo CONNECTION_IS_ILLEGAL
              End If
            End If
          End If
        End If

        ' The final column is fed by the output source; with Filter_Enable_Out_synch_1 its second
        ' input (First_input_col + 1) must be a clk signal.
        If Next_column = Snk_count_totl Then
          If Filter_Enable_Out_synch_1 Then
            perm_num_once_removed = Perm_number(Source(Next_number).First_input_col + 1)
            If Source(perm_num_once_removed).Signal_type <> Signal_type_type.clk Then
              GoTo CONNECTION_IS_ILLEGAL
            End If
          End If

          ' With calnelio_ic_min above 2 the source's third input must be number 2, and for calnelio_ic_min
          ' = 4 its last input too.
          If OUT_Synchronous_SW AndAlso calnelio_ic_min > 2 AndAlso _
             (Perm_number(Source(Next_number).First_input_col + 2) <> 2 OrElse _
                 (calnelio_ic_min = 4 AndAlso Perm_number(Source(Next_number).Last_input_col) <> 2)) Then
            GoTo CONNECTION_IS_ILLEGAL
          End If

          If Filter_Enable_Out_synch_2 Then
            If OUT_Synchronous_SW Or Source(Next_number).Part = Part_type.calnelio Then
              perm_num_once_removed = Perm_number(Source(Next_number).First_input_col + 1)
              If perm_num_once_removed <= xstimLast Then
                If Xstim_qualifies_as_calnelio_Output_clk(perm_num_once_removed) = False Then
                  GoTo CONNECTION_IS_ILLEGAL
                End If
              End If
            End If
          End If
        End If

        ' this is the normal CONNECTION is legal path
        PIN_CONNECTIONS_LEGAL = Next_Number_OK(spec)
        If PIN_CONNECTIONS_LEGAL Then
          If Next_column < Snk_count_totl Then
            Visit_circuit(spec, Next_number)
          Else
            PRINT_PRE_SIMULATION_INFO_2(spec) ' current special purpose print
            Simulate(spec)
            PRINT_SIMULATION_RESULTS(spec)
            Circuit_Combinations_count = Circuit_Combinations_count + 1
            Circuit_Combinations_count_totl = Circuit_Combinations_count_totl + 1
          End If
        End If
      End If
CONNECTION_IS_ILLEGAL:
    Next j
    ' Tag_cnt still 1 means this call was the number's only user, so the count taken at entry is
    ' given back.
    If Tag_cnt(Curr_number) = 1 And Curr_number > 3 Then
      If Curr_number <= xstimLast Then
        Xstims_left_to_be_used_totl = Xstims_left_to_be_used_totl + 1
        If Xstim_waveform_classif(Curr_number) > 0 Then
          Xstims_left_to_be_used_wav = Xstims_left_to_be_used_wav + 1
        End If
      Else
        Parts_left_to_be_used = Parts_left_to_be_used + 1
      End If
    End If

    Tag_cnt(Curr_number) = Tag_cnt(Curr_number) - 1
    If Curr_column <= Inverter_count_totl Then
      NOT_Function(Curr_number) = 0
      NOT_Function(Input_pin(Curr_column).Output_number) = 0
    End If
    Visit_ckt_step = "BACK_UP"
    ' Restores the column cursors so the caller's loop resumes on its own column.
    Next_column = Curr_column
    Curr_column = Curr_column - 1
    Exit Sub
ERROR_HANDLER:
    MsgBox("Visit_circuit() " & Visit_ckt_step & " - " & Err.Description, MsgBoxStyle.OkOnly, Nothing)
    ' The raise lands in the calling Visit_circuit's handler, so a failure deep in the recursion
    ' shows one message per active level.
    Err.Raise(2100)
  End Sub
End Module
