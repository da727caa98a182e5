''' <summary>
''' Tests whether a candidate connection closes a loop that must be rejected, by walking forward
''' from a part through every input column up to Next_column whose Perm_number names that part. The
''' walk is recursive and depth first. It keeps a per-gate histogram (Gate_count), a composite state
''' and an inverting-parity flag, all stepped by the Gate_S_M_array1 and TF_Illegal_Sequence_array
''' tables. When the walk comes back to the output driven by column Next_column,
''' Perform_TF_Major_Loop_checks judges the closed loop. These routines only ever set
''' Trace_fwd_rejects_Next_number, never clear it, and each call undoes its own changes to the
''' shared state before returning.
''' </summary>
Module SYN_Vis_tf1

    ''' <summary>
    ''' Sets the reject flag if the loop closed at the given part is not allowed. Every change it
    ''' makes to Gate_count and Composite_Gate_count is reversed before it returns.
    ''' </summary>
    Private Sub Perform_TF_Major_Loop_checks(ByRef Output_number_i As Integer)
        Dim Saved_Composite_Gate_count As Integer = 0
        Dim Primitive, Net, Old_Net, Old_Net2, Old_Net3, Temp_Net As Integer
        Dim Save_Gate_count_array_changes As Boolean = False
        Old_Net = 0
        Net = 0
        Old_Net2 = 0
        Old_Net3 = 0
        Primitive = 1
        ' With one composite gate or fewer, the current counts are checked as they stand and the
        ' closing part is not applied.
        If (Composite_Gate_count > 1) Then
            Save_Gate_count_array_changes = True
            Saved_Composite_Gate_count = Composite_Gate_count
            '' forward trace does not permute only net 1 = 2 close
            '' reverse trace does permute also net 1 = 2 far far close
            If Source(Output_number_i).Primitive >= 1 And Source(Output_number_i).Primitive <= 10 Then
                Primitive = Source(Output_number_i).Primitive
            Else
                Primitive = 10
            End If
            ' In the table, slot 1 names the gate to add and slots 2 and 3 the gates to remove.
            ' Gate 1 moves only its Gate_count and never Composite_Gate_count. For example, a
            ' count of 3 with no gate 1 involved becomes 3 + 1 - 1 - 1 = 2.
            Temp_Net = Gate_S_M_array1(Composite_Gate_state, Primitive, 1) '' add
            Gate_count(Temp_Net) += 1
            If Temp_Net <> 1 Then
                Composite_Gate_count += 1
            End If
            Old_Net = Temp_Net '' to remove later 
            Temp_Net = Gate_S_M_array1(Composite_Gate_state, Primitive, 2) '' remove
            Gate_count(Temp_Net) -= 1
            If Temp_Net <> 1 Then
                Composite_Gate_count -= 1
            End If
            Old_Net2 = Temp_Net
            Temp_Net = Gate_S_M_array1(Composite_Gate_state, Primitive, 3) '' remove
            Gate_count(Temp_Net) -= 1
            If Temp_Net <> 1 Then
                Composite_Gate_count -= 1
            End If
            Old_Net3 = Temp_Net
            Net = TF_Illegal_Sequence_array(Composite_Gate_state, Primitive)
            Gate_count(Net) += 1
        End If
        ' Rejects on odd inversion parity, on any gate 6 or gate 9, when gate 4 alone or gate 5
        ' alone makes up the whole composite count, or when gates 7 and 8 make it up and there is
        ' no gate 11.
        If (Inverting_part_count_odd _
         Or Gate_count(6) > 0 _
         Or Gate_count(9) > 0 _
         Or Gate_count(4) = Composite_Gate_count _
         Or Gate_count(5) = Composite_Gate_count _
         Or ((Gate_count(11) = 0) And (Gate_count(7) + Gate_count(8) = Composite_Gate_count))) Then
            Trace_fwd_rejects_Next_number = True
        End If
        ' Undoes the tentative step, so repeated checks on one trace start from the same counts.
        If (Save_Gate_count_array_changes) Then
            Composite_Gate_count = Saved_Composite_Gate_count
            Gate_count(Net) -= 1
            Gate_count(Old_Net) -= 1
            Gate_count(Old_Net2) += 1
            Gate_count(Old_Net3) += 1
        End If
    End Sub
    ''' <summary>
    ''' Recursive forward trace. Each level saves the shared counters, applies its part, visits the
    ''' parts it drives and then restores everything.
    ''' </summary>
    Public Sub Trace_Fwd1(ByRef output_number As Integer)

        Dim Saved_Composite_Gate_count, Saved_Composite_Gate_state As Integer
        Dim Saved_Inverting_part_count_odd As Boolean
        Dim Input_analyze As Integer
        Dim Save_FF_data_pin_Found As Boolean

        Dim Primitive As Integer
        Dim Driven_output_number As Integer
        Dim Old_Net, Old_Net2, Old_Net3 As Integer
        Primitive = 1
        Driven_output_number = 0

        '' this part of a previously traced net
        Total_parts_traced += 1
        ' Marks the part as on the current path, so a path never enters the same part twice.
        Part_touched_rev(output_number) = True
        Save_FF_data_pin_Found = FF_data_pin_found
        If Source(output_number).Primitive = calnelio And Source(output_number).Input_count < 4 Then
            Calnelio_and_dffc_count += 1
        End If

        Saved_Composite_Gate_count = Composite_Gate_count
        Saved_Composite_Gate_state = Composite_Gate_state
        Saved_Inverting_part_count_odd = Inverting_part_count_odd

        ' Any primitive outside 1..10 is treated as 10 when the tables are indexed.
        If Source(output_number).Primitive >= 1 And Source(output_number).Primitive <= 10 Then
            Primitive = Source(output_number).Primitive
        Else
            Primitive = 10
        End If
        Old_Net = Gate_S_M_array1(Composite_Gate_state, Primitive, 1) '' add
        Gate_count(Old_Net) += 1
        If Old_Net <> 1 Then
            Composite_Gate_count += 1
        End If
        Old_Net2 = Gate_S_M_array1(Composite_Gate_state, Primitive, 2) '' remove
        Gate_count(Old_Net2) -= 1
        If Old_Net2 <> 1 Then
            Composite_Gate_count -= 1
        End If
        Old_Net3 = TF_Illegal_Sequence_array(Composite_Gate_state, Primitive)
        Gate_count(Old_Net3) += 1
        ' Slot 0 gives the next composite state. It is read after slots 1 and 2, which must still
        ' use the old state.
        Composite_Gate_state = Gate_S_M_array1(Composite_Gate_state, Primitive, 0)
        For Input_analyze = 1 To Next_column
            If Perm_number(Input_analyze) = output_number Then
                Driven_output_number = Input_pin(Input_analyze).Output_number
                ' Each branch starts again from this level's saved flags, so a d pin or inversion
                ' seen on one branch does not carry into its siblings.
                FF_data_pin_found = Save_FF_data_pin_Found
                If Input_pin(Input_analyze).Pin_name = Pin_name_type.d_pin Then
                    FF_data_pin_found = True
                End If
                Inverting_part_count_odd = Saved_Inverting_part_count_odd
                If Input_pin(Input_analyze).Inverts Then
                    Inverting_part_count_odd = Not Inverting_part_count_odd
                End If
                ' Reaching the output that column Next_column drives means the loop has closed.
                If Driven_output_number = Input_pin(Next_column).Output_number Then
                    ' The loop is rejected when every part on the path is such a calnelio part.
                    ' Otherwise it is checked only if no flip-flop data pin was passed.
                    If Calnelio_and_dffc_count = Total_parts_traced Then
                        Trace_fwd_rejects_Next_number = True
                    ElseIf Not FF_data_pin_found Then
                        Perform_TF_Major_Loop_checks(Driven_output_number)
                    End If
                ElseIf Not Part_touched_rev(Driven_output_number) Then
                    Trace_Fwd1(Driven_output_number)
                End If
            End If
            ' Stops scanning once any branch has rejected.
            If Trace_fwd_rejects_Next_number Then Exit For
        Next
        Total_parts_traced -= 1
        If Source(output_number).Primitive = calnelio And Source(output_number).Input_count < 4 Then
            Calnelio_and_dffc_count -= 1
        End If
        Part_touched_rev(output_number) = False
        Composite_Gate_count = Saved_Composite_Gate_count
        Composite_Gate_state = Saved_Composite_Gate_state
        FF_data_pin_found = Save_FF_data_pin_Found
        Inverting_part_count_odd = Saved_Inverting_part_count_odd
        Gate_count(Old_Net) -= 1
        Gate_count(Old_Net2) += 1
        Gate_count(Old_Net3) -= 1
    End Sub

End Module
