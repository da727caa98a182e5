''' <summary>
''' Decides whether the OUT_SIGNAL can come from combinational logic of the non-clock IN_SIGNALs.
''' Compute_Combinational_or_Sequential copies the output vector into a working array, and
''' Combinational_possible_fn looks for two tics whose inputs match but whose outputs are opposite 0
''' and 1. Spans that Valid_OUT_sig_rf_Edge_found reports as r/f edges are treated as free slots:
''' they are set to a first 0/1 pattern, then stepped through their patterns like an odometer until
''' one passes or all fail. Edge positions are always read from src(OUT_sig), so rewriting the
''' working array never moves them.
''' </summary>
Module SYN_File_cs


                  '    /* Timezone from Change of states at slot n thru change of states at
                  '    slot n+1 (forward) */

    Private Function Xstim_slices_Equivalent(ByRef spec As SpecRecord, ByRef src() As SrcRecord, ByRef tic As Integer, ByRef tic_scan As Integer, _
                                                 ByVal xstim_last As Integer) As Boolean

        Dim xstim As Integer

        ' Two tics match unless some non-clock input is 0 at one and 1 at the other; x and other
        ' levels match anything, so inputs 0x1 and 011 match.
        For xstim = xstimFirst To xstim_last
            If src(xstim).Signal_type = Signal_type_type.clk Then Continue For
            If src(xstim).Vector(tic) = L0 And src(xstim).Vector(tic_scan) = L1 Or _
            src(xstim).Vector(tic) = L1 And src(xstim).Vector(tic_scan) = L0 Then
                Return False

            End If
        Next xstim

        Return True

    End Function 'Xstim_slices_Equivalent


    Private Function Combinational_per_OUT_vector_wkg( _
ByRef spec As SpecRecord, ByRef src() As SrcRecord, ByRef Out_vector_wkg() As Integer, _
ByVal xstim_last As Integer) As Boolean
        Dim tic, tic_scan_start As Integer

        Combinational_per_OUT_vector_wkg = True

        ' Checks every pair tic < tic_scan_start where the working output is 0 at one and 1 at the
        ' other; if their inputs match, one input would need two outputs. Example: output 0 at tic
        ' 3 and 1 at tic 7 with matching inputs stores 3 and 7 in spec.line_count_1 and
        ' line_count_2 and returns False.
        For tic = 1 To src(OUT_sig).Vector_length - 1
            If Out_vector_wkg(tic) = L0 Or Out_vector_wkg(tic) = L1 Then
                For tic_scan_start = tic + 1 To src(OUT_sig).Vector_length
                    If (Out_vector_wkg(tic) = L0 And Out_vector_wkg(tic_scan_start) = L1 Or _
                    Out_vector_wkg(tic) = L1 And Out_vector_wkg(tic_scan_start) = L0) AndAlso _
                    Xstim_slices_Equivalent(spec, src, tic, tic_scan_start, xstim_last) Then

                        spec.line_count_1 = tic
                        spec.line_count_2 = tic_scan_start
                        Combinational_per_OUT_vector_wkg = False
                        ' Leaves the inner loop only; the test below leaves the outer one, so the
                        ' first conflicting pair stays recorded.
                        Exit For 'get out of 1 level
                    End If
                Next tic_scan_start
            End If
            If Combinational_per_OUT_vector_wkg = False Then
                Exit For
            End If
        Next tic
    End Function 'Combinational_per_OUT_vector_wkg


    ''' <summary>
    ''' Fills the slots strictly between each r/f edge's start and stop with char_fill. With L0 this
    ''' is the first pattern that next_bit_set counts from: an L_R span becomes a 1 followed by 0s,
    ''' an L_F span a 0 followed by 1s, and other spans all 0s; with Lx the spans become unknown.
    ''' </summary>
    Public Sub Initialize_OUT_vector_wkg_rf_fields(ByRef src() As SrcRecord, _
    ByRef Out_vector_wkg() As Integer, ByVal char_fill As Integer)


  '/* Zero start state search indices */

        Dim edge_scan_start, edge_scan_stop, edge_rfRF_state As Integer
        Dim edge_search_start As Integer
        edge_scan_start = 1
        edge_scan_stop = 0
        edge_rfRF_state = Lx
        edge_search_start = 1

        While Valid_OUT_sig_rf_Edge_found(src, edge_search_start, src(OUT_sig).Vector_length, edge_scan_start, edge_scan_stop, edge_rfRF_state)
            '     // next search
            edge_search_start = edge_scan_stop

            is_Assign_ab_Fill(Out_vector_wkg, edge_scan_start + 1, edge_scan_stop - 1, char_fill)
            If char_fill = L0 Then
                ' If possible & needed, re-assert edges if not  re-initialized to L0
                If (edge_rfRF_state = L_R) Then
                    Out_vector_wkg(edge_scan_start + 1) = L1
                ElseIf (edge_rfRF_state = L_F) Then
                    is_Assign_ab_Fill(Out_vector_wkg, edge_scan_start + 2, edge_scan_stop - 1, L1)
                End If
            End If 'That is, does not clean out the ';'...

        End While ' Valid_OUT_sig_rf_Edge_found
    End Sub 'Initialize_OUT_vector_wkg_rf_fields

    ''' <summary>
    ''' Moves one edge's span to its next pattern, or returns False when none is left. Lr turns 0s
    ''' into 1s from the right (000, 001, 011, 111), and Lf does so from the left (000, 100, 110,
    ''' 111).
    ''' </summary>
    Private Function next_bit_set(ByRef Out_vector_wkg() As Integer, ByVal edge_scan_start As Integer, _
    ByVal edge_scan_stop As Integer, ByVal edge_rfRF_state As Integer) As Boolean
        Dim i, k As Integer

        If edge_rfRF_state = Lr Then
            For i = edge_scan_stop - 1 To edge_scan_start + 1 Step -1
                If Out_vector_wkg(i) = L0 Then
                    Out_vector_wkg(i) = L1
                    Return True
                End If

            Next i
        ElseIf edge_rfRF_state = Lf Then
            For i = edge_scan_start + 1 To edge_scan_stop - 1
                If Out_vector_wkg(i) = L0 Then
                    Out_vector_wkg(i) = L1
                    Return True
                End If
            Next i
        ElseIf edge_rfRF_state = L_R Then
            ' L_R walks every single run of 1s: the run grows rightward, and once it reaches the
            ' last slot it restarts as a single 1 one slot further on. With four slots: 1000,
            ' 1100, 1110, 1111, 0100, 0110, 0111, 0010, 0011, 0001, then False.
            If Out_vector_wkg(edge_scan_stop - 1) = L1 Then
                For i = edge_scan_start + 1 To edge_scan_stop - 2

                    If Out_vector_wkg(i) = L1 Then
                        is_Assign_ab_Fill(Out_vector_wkg, i, edge_scan_stop - 1, L0)
                        Out_vector_wkg(i + 1) = L1
                        Return True

                    End If
                Next i
            Else
                For i = edge_scan_start + 1 To edge_scan_stop - 2
                    If Out_vector_wkg(i) = L1 Then
                        For k = i + 1 To edge_scan_stop - 1
                            If Out_vector_wkg(k) = L0 Then
                                Out_vector_wkg(k) = L1
                                Return True

                            End If
                        Next k
                    End If
                Next i
            End If
        ElseIf edge_rfRF_state = L_F Then
            ' L_F is the same walk with 0 and 1 swapped.
            If Out_vector_wkg(edge_scan_stop - 1) = L0 Then
                For i = edge_scan_start + 1 To edge_scan_stop - 2
                    If Out_vector_wkg(i) = L0 Then
                        is_Assign_ab_Fill(Out_vector_wkg, i, edge_scan_stop - 1, L1)
                        Out_vector_wkg(i + 1) = L0
                        Return True

                    End If
                Next i
            Else
                For i = edge_scan_start + 1 To edge_scan_stop - 2
                    If Out_vector_wkg(i) = L0 Then
                        For k = i + 1 To edge_scan_stop - 1

                            If Out_vector_wkg(k) = L1 Then
                                Out_vector_wkg(k) = L0
                                Return True

                            End If
                        Next k
                    End If
                Next i
            End If
        End If
        '        // can't permute from here - go back for another edge 
        Return False

    End Function 'next_bit_set

    ''' <summary>
    ''' The first edge is the lowest odometer digit: the first edge that can advance does so and the
    ''' search stops. Each exhausted edge is reset and the carry passes to the next edge, and
    ''' running out of edges ends the search.
    ''' </summary>
    Private Sub Increment_OUT_vector_wkg_rf_fields(ByRef src() As SrcRecord, _
    ByRef Out_vector_wkg() As Integer, ByRef rf_field_permutations_complete As Boolean)

                  '// Attempts to increment the rf-edges # of permutations.
                  '// If permutations, exit sub.  If none further are possible set
                  'rf_field_permutations_complete = TRUE
        Dim edge_scan_start, edge_scan_stop, edge_rfRF_state As Integer
        Dim edge_search_start As Integer
        edge_scan_start = 1 '   // start of edge search
        edge_scan_stop = 0 '     // start of edge search
        edge_rfRF_state = Lx '  // returns current K_r or K_R,f or K_F state
        edge_search_start = 1

        While True
            If Valid_OUT_sig_rf_Edge_found(src, edge_search_start, src(OUT_sig).Vector_length, edge_scan_start, edge_scan_stop, edge_rfRF_state) Then
                '     // next search
                edge_search_start = edge_scan_stop

                If next_bit_set(Out_vector_wkg, edge_scan_start, edge_scan_stop, edge_rfRF_state) Then Exit While 'exit the indexing do loop
                ' The reset matches the pattern that Initialize_OUT_vector_wkg_rf_fields writes
                ' with L0, so each edge restarts a full cycle.
                is_Assign_ab_Fill(Out_vector_wkg, edge_scan_start + 1, edge_scan_stop - 1, L0)
                If (edge_rfRF_state = L_R) Then
                    Out_vector_wkg(edge_scan_start + 1) = L1
                ElseIf (edge_rfRF_state = L_F) Then
                    is_Assign_ab_Fill(Out_vector_wkg, edge_scan_start + 2, edge_scan_stop - 1, L1)
                End If 'That is, not clean out the ;
            Else
                rf_field_permutations_complete = True
                Exit While
            End If

        End While

    End Sub 'Increment_OUT_vector_wkg_rf_fields



    Private Function Combinational_possible_fn(ByRef spec As SpecRecord, ByRef src() As SrcRecord, ByRef Out_vector_wkg() As Integer, ByVal xstim_last As Integer) As Boolean
                  '   /* SETS EITHER THE last known combines line OR looks for changes in the   */
                  '   /* :rf characteristics of the signal                                    */

        Dim rf_field_permutations_complete As Boolean

        Combinational_possible_fn = False

        rf_field_permutations_complete = False

        ' The r/f slots are not 0 or 1 yet, so a conflict found here lies among the other slots,
        ' and no pattern is tried.
        If Not Combinational_per_OUT_vector_wkg(spec, src, Out_vector_wkg, xstim_last) Then
            Return False

        End If

        Call Initialize_OUT_vector_wkg_rf_fields(src, Out_vector_wkg, L0)

        ' Returns True with the passing pattern left in Out_vector_wkg, or False after the last
        ' pattern, with spec.line_count_1 and line_count_2 holding the last conflict found.
        While True
            If Combinational_per_OUT_vector_wkg(spec, src, Out_vector_wkg, xstim_last) Then
                Combinational_possible_fn = True
                Exit While
            Else
                Call Increment_OUT_vector_wkg_rf_fields(src, Out_vector_wkg, rf_field_permutations_complete)

                If rf_field_permutations_complete Then
                    Combinational_possible_fn = False
                    Exit While

                End If
            End If
        End While

    End Function 'Combinational_possible_fn


    Public Function Compute_Combinational_or_Sequential(ByRef spec As SpecRecord, _
    ByRef src() As SrcRecord, ByVal xstim_last As Integer) As Boolean

        ' returns FALSE if Sequential
        ' returns TRUE  if Combinational 

        Dim Out_vector_wkg(1025) As Integer ' working array

        Dim tic As Integer

        ' Copies slots 0 to 1025 so the search can rewrite r/f spans without touching src.
        For tic = 0 To UBound(Out_vector_wkg)
            Out_vector_wkg(tic) = src(OUT_sig).Vector(tic)

        Next tic

        Compute_Combinational_or_Sequential = Combinational_possible_fn(spec, src, Out_vector_wkg, xstim_last)

        ' The spans are reset to Lx before the copy to Out_vector_wkg_Sim, so that copy holds
        ' unknowns there whichever pattern the search ended on, whatever the result.
        If spec.app = apptool.SYN Or spec.app = apptool.SIM Then
            Initialize_OUT_vector_wkg_rf_fields(src, Out_vector_wkg, Lx)
            For tic = 0 To UBound(Out_vector_wkg)
                Out_vector_wkg_Sim(tic) = Out_vector_wkg(tic)
            Next tic
        End If

    End Function 'Compute_Combinational_or_Sequential

End Module 'SYN_File_cs
