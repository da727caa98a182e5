''' <summary>
''' Adds a code to Flag_0 by reading inputs one after another through Perm_number, starting at the
''' shared index P_inx. Each input it consumes advances P_inx, so the caller can carry on from where
''' it stops. Source(k).Part sets how many inputs are read: three for 51, four for 52, and two for
''' any other value. Flag_0 is added to and never reset here, so the caller must set it first.
''' Flag_1 is rebuilt from the second input and used to index CK_edge_lookup_array.
''' </summary>
Module SYN_Sim_2nd
    Public Sub CALNELIO_Look_up_2nd_cut(ByRef k As Int32, ByRef tic As Int32)

        ' First input: a single change with matching next, current and previous values, or more
        ' than one change at this tic, adds &H30. Otherwise the previous value adds 0, 16 or 32
        ' for L0, L1 or anything else.
        If (((Src_glit(Perm_number(P_inx), tic).Change_count = 1) And (Source_vector_next(Perm_number(P_inx)) = Source_vector_current(Perm_number(P_inx))) And (Source_vector_current(Perm_number(P_inx)) = Source_vector_previous(Perm_number(P_inx))))) Then

            Flag_0 = Flag_0 + &H30

        ElseIf Src_glit(Perm_number(P_inx), tic).Change_count > 1 Then

            Flag_0 = Flag_0 + &H30
        Else

            V_char = Source_vector_previous(Perm_number(P_inx))

            If (V_char = L0) Then

            ElseIf (V_char = L1) Then
                Flag_0 = Flag_0 + 16

            Else
                Flag_0 = Flag_0 + &H20
            End If

        End If

        P_inx = P_inx + 1

        ' Flag_1 packs the second input as previous code times 4 plus current code. For example,
        ' previous L1 and current L0 gives 4, and previous other with current L1 gives 9, so the
        ' index runs 0 to 10.
        V_char = Source_vector_previous(Perm_number(P_inx))
        If V_char = L0 Then
            Flag_1 = 0
        ElseIf V_char = L1 Then
            Flag_1 = 4
        Else
            Flag_1 = &H8
        End If

        V_char = Source_vector_current(Perm_number(P_inx))
        If (V_char = L0) Then

        ElseIf (V_char = L1) Then
            Flag_1 = Flag_1 + 1
        Else
            Flag_1 = Flag_1 + &H2
        End If

        ' &HC0 replaces the table value when this input changes more than once. For parts 51 and
        ' 52, it also does so when the table entry is nonzero and a following input changed at
        ' this tic: P_inx+1 for both parts, and P_inx+2 only for 52.
        If Src_glit(Perm_number(P_inx), tic).Change_count > 1 Then

            Flag_0 = Flag_0 + &HC0
        ElseIf ((Source(k).Part = 51 Or Source(k).Part = 52) And Not (CK_edge_lookup_array(Flag_1) = 0) And Src_glit(Perm_number(P_inx + 1), tic).Change_count > 0) Then

            Flag_0 = Flag_0 + &HC0
        ElseIf ((Source(k).Part = 52) And Not (CK_edge_lookup_array(Flag_1) = 0) And Src_glit(Perm_number(P_inx + 2), tic).Change_count > 0) Then

            Flag_0 = Flag_0 + &HC0
        Else

            Flag_0 = Flag_0 + CK_edge_lookup_array(Flag_1)
        End If

        P_inx = P_inx + 1

        ' Third input for part 51: L0 subtracts 4, and several changes on it while k also changed
        ' adds 8. Any other non-L1 value adds 4, and L1 leaves Flag_0 as it is.
        If Not Source(k).Part = 50 Then
            If Source(k).Part = 51 Then

                V_char = Source_vector_current(Perm_number(P_inx))

                If (V_char = L0) Then
                    Flag_0 = Flag_0 - 4

                ElseIf Src_glit(Perm_number(P_inx), tic).Change_count > 1 And Src_glit(k, tic).Change_count > 0 Then

                    Flag_0 = Flag_0 + 8

                ElseIf Not (V_char = L1) Then
                    Flag_0 = Flag_0 + 4
                End If

                P_inx = P_inx + 1

            ElseIf Source(k).Part = 52 Then
                V_char = Source_vector_current(Perm_number(P_inx))

                ' Third input for part 52 adds 0, 4, 8 or 12.
                If Not (V_char = L0) Then

                    If Src_glit(Perm_number(P_inx), tic).Change_count > 1 And Src_glit(k, tic).Change_count > 0 Then

                        Flag_0 = Flag_0 + &HC
                    ElseIf V_char = L1 Then
                        Flag_0 = Flag_0 + 4
                    Else

                        Flag_0 = Flag_0 + 8

                    End If
                End If

                P_inx = P_inx + 1
                V_char = Source_vector_current(Perm_number(P_inx))

                ' The fourth input subtracts 5 for L0. It subtracts 2 when it changed at this tic
                ' alongside k or the third input and the third is not L0. Otherwise it subtracts 4
                ' for L1 and 3 for anything else.
                If V_char = L0 Then
                    Flag_0 = Flag_0 - 5
                ElseIf Src_glit(Perm_number(P_inx), tic).Change_count > 1 And Src_glit(k, tic).Change_count > 0 And Not Source_vector_current(Perm_number(P_inx - 1)) = L0 Then

                    Flag_0 = Flag_0 - 2

                ElseIf Src_glit(Perm_number(P_inx), tic).Change_count > 0 And Src_glit(Perm_number(P_inx - 1), tic).Change_count > 0 And Not Source_vector_current(Perm_number(P_inx - 1)) = L0 Then
                    Flag_0 = Flag_0 - 2
                ElseIf V_char = L1 Then
                    Flag_0 = Flag_0 - 4
                Else
                    Flag_0 = Flag_0 - 3
                End If

                ' P_inx now points just past the fourth input.
                P_inx = P_inx + 1

            End If
        End If


    End Sub

End Module
