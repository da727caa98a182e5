''' <summary>
''' Enumerates candidate parts lists by recursion, one column per call depth. Each depth stores an
''' index into Parts_list_Initial in Perm_number_parts. Parts_Next_Number_OK keeps the chosen
''' indices from rising after the first column, so each multiset of part names is built once, and it
''' polls the ESC key every so often. At full depth the chosen parts are copied into Parts_list and
''' the circuit flags are set. Sources and sinks are then counted, and if the part counts pass, the
''' list is sorted and SYNTHESIZE_DESIGN runs for each mode that applies. Curr_column_parts goes up
''' on entry and down on exit.
''' </summary>
Module SYN_Pts_task

    '   Routines in this file:

    'Private Function Parts_Next_Number_OK(ByRef spec As SpecRecord, ByRef Visit_number As Integer, ByRef Next_visit_number As Integer) As Boolean
    'Public Sub Visit_parts(ByRef spec As SpecRecord, ByRef Visit_number As Integer)


    '//////////////////////////////////////////////////////////////////////////////////////////////////
    '//////////////////////////////////////////////////////////////////////////////////////////////////
    Public Curr_column_parts As Integer
    ''' <summary>
    ''' Slot 0 holds the root visit number 0; slots 1 to Part_count_totl hold the chosen
    ''' Parts_list_Initial indices, so Part_count_totl can be at most 26.
    ''' </summary>
    Private Perm_number_parts(1 + 26) As Integer

    Private Function Parts_Next_Number_OK(ByRef spec As SpecRecord_h.SpecRecord, ByRef Visit_number As Integer, ByRef Next_visit_number As Integer) As Boolean

        If Fall_thru_and_Terminate Then Return False  'This way when Fall_thru is on there will be no further parts permute lost time

        ' At column 1 or deeper, with Visit_number 3, J = 1 to 3 pass and 4 upward fail. So the
        ' sequence 3,1 is visited but 1,3 is not.
        If Curr_column_parts > 0 And Next_visit_number > Visit_number Then Return False

        ' Polls for ESC only after the counter passes ESC_key_sample_rate; otherwise it just
        ' counts this call.
        If ESC_key_sample_counter > ESC_key_sample_rate Then
            Check_if_ESC_key(spec)
        Else
            ESC_key_sample_counter = ESC_key_sample_counter + 1
        End If

        Return True

    End Function

    '****************************************************************************************
    '****************************************************************************************
    Public Sub Visit_parts(ByRef spec As SpecRecord_h.SpecRecord, ByRef Visit_number As Integer)

        '   sweep experiment on Parts level deploy on parallel_path:
        '     Purpose:  only permute parts once for set of identical parallel paths

        Dim I, J As Integer

        On Error GoTo err_

        Curr_column_parts = Curr_column_parts + 1

        Perm_number_parts(Curr_column_parts) = Visit_number
        ' Fewer columns than Part_count_totl means another part must be chosen; otherwise the list
        ' is complete and gets tested.
        If Curr_column_parts < Part_count_totl Then

            For J = 1 To Initial_part_name_count_totl 'for each part name starting with "NONE or BLANK"

                If Parts_Next_Number_OK(spec, Visit_number, J) Then
                    Visit_parts(spec, J)
                End If

            Next

        Else
            For I = 1 To Part_count_totl
                Parts_list(I) = Parts_list_Initial(Perm_number_parts(I))
            Next

            Parts_list(Part_count_totl + 1) = Part_Info_Array(0)
            And_Or_SW = True
            For I = 1 To Part_count_totl
                If Parts_list(I).Primitive <> and_input And Parts_list(I).Primitive <> or_input And Parts_list(I).Primitive <> Logic_Primitive_type.inv_gate And Parts_list(I).Primitive <> calnelio Then
                    And_Or_SW = False
                End If
            Next

            ' An AND_OR circuit needs every part to be an AND, OR, inverter or calnelio part, the
            ' NO_AND_OR_O option off and gate latches not allowed.
            And_Or_SW = (SYN_Doc_mn.Option_ON(SYN_Doc_mn.NO_AND_OR_O) = False) And (Gate_Latches_allowed_SW = False) And (And_Or_SW = True)
            Set_state_of_And_Or_ckt_flags()  'combinational_ckt
            BEQ_And_Or_Combinational_ckt = And_Or_Combinational_ckt And Xstim_count <= 10

            ' Must run before Part_counts_are_OK, which reads the primitive counts and capacity
            ' totals filled in here.
            Count_sources_and_sinks(spec)

            If Part_counts_are_OK(spec) Then
                If Snk_count_totl > Number_of_sinks_max Then
                    sy_put_line_mgr("Snk_count_totl exceeds Number_of_Sinks_Max")
                    GoTo outta_here
                End If

                Sort_for_Fast_Circuit_permute()
                ' Parts_mode persists across leaves and rises by one per pass but stops at 2.
                ' Starting at 1, cases 1 and Else run once; every later leaf runs only case Else.
                For I = Parts_mode To 2
                    'Parts_mode = 0 - all; 1 - combinational; 2 - sequential
                    Select Case Parts_mode
                        Case 0
                            If Output_vector_has_0_and_1 = False Then
                                If NETLIST_specified = False Then
                                    SYNTHESIZE_DESIGN(spec)
                                End If
                            End If
                        Case 1
                            If Output_vector_has_0_and_1 = True Then
                                If NETLIST_specified = False Then
                                    If Combinational_Circuit = True Then
                                        SYNTHESIZE_DESIGN(spec)
                                    End If
                                End If
                            End If
                        Case Else
                            If Part_count_totl > 0 Then
                                SYNTHESIZE_DESIGN(spec)
                            End If
                    End Select
                    If Parts_mode <> 2 Then Parts_mode = Parts_mode + 1

                Next
            End If
outta_here:
        End If
        ' Undoes the increment on entry, so the caller's column is restored after the recursive
        ' return.
        Curr_column_parts = Curr_column_parts - 1

        Exit Sub

' The error is shown and then raised again with number 2100, so it reaches the caller.
err_:
        MsgBox("Visit_parts() - " & Err.Description)
        Err.Raise(2100)

    End Sub

End Module
