''' <summary>
''' Works on the module-level Source signal records. Generate_Boolean_TT prints the inputs and
''' output as a truth table. Valid_signal_Edge_found and Valid_OUT_sig_rf_Edge_found find level
''' changes in a vector for the combinational search and the signal checks. The Delete routines
''' remove clock inputs, useless inputs and sequential parts. Each deletion shifts later entries
''' down and lowers xstimLast or Initial_part_name_count_totl, so every Delete loop restarts its
''' scan after a removal.
''' </summary>
Module SYN_File_fn

    Public Function Generate_Boolean_TT() As String

        Dim Hold_string As String
        Dim Vector_inx As Integer
        Dim xstim_inx As Integer

        Dim str As String

        Hold_string = ""

        For xstim_inx = xstimFirst To xstimLast
            Hold_string = Hold_string & Source(xstim_inx).Name_ & " "

        Next xstim_inx

        ' The header row is each input name followed by a space, then the output name.
        Hold_string = Hold_string & Source(OUT_sig).Name_ & vbNewLine

        For Vector_inx = 1 To Out_vector_length

            ' One row per tic: input characters run together with no separator, then the output
            ' character. Any level other than 0, 1 or x, including the empty string from an
            ' unknown level, prints as x for inputs and X for the output, so inputs 0 and r with
            ' output 1 give "0x1".
            For xstim_inx = xstimFirst To xstimLast

                str = LCase(Level_to_String(Source(xstim_inx).Vector(Vector_inx)))
                If str = "1" Or str = "0" Or str = "x" Then

                    Hold_string = Hold_string & str
                Else
                    Hold_string = Hold_string & "x"

                End If

            Next xstim_inx
            str = LCase(Level_to_String(Source(OUT_sig).Vector(Vector_inx)))

            If str = "1" Or str = "0" Or str = "x" Then

                Hold_string = Hold_string & str
            Else
                Hold_string = Hold_string & "X"

            End If

            Hold_string = Hold_string & vbNewLine

        Next Vector_inx

        Hold_string = Hold_string & ";"

        Return Hold_string

    End Function 'generate_boolean_TT


                  '/* Required Logic */
                  '/* Looks for a Logical transition to or from L0 or L1 of the OUT_SIGNAL
                  'that carries an rf state */

    Public Function Valid_OUT_sig_rf_Edge_found( _
    ByRef src() As SrcRecord, ByVal scan_start As Integer, ByVal scan_stop As Integer, _
    ByRef edge_scan_start As Integer, ByRef edge_scan_stop As Integer, _
    ByRef edge_rfRF_state As Integer) As Boolean

                  '/* returns TRUE if such a edge is found:
                  '   edge_scan_start is returned addr of most recent L0 or L1
                  '/* returns FALSE if none found */


        Dim Current_search_start As Integer

        ' Repeats the edge search from each plain 0-to-1 or 1-to-0 change's stop tic until an edge
        ' carrying r/f state turns up. Each round starts later because the stop lies after the
        ' start, so the loop ends.
        Current_search_start = scan_start

        While True

            If Valid_signal_Edge_found(src, OUT_sig, Current_search_start, scan_stop, _
            edge_scan_start, edge_scan_stop, edge_rfRF_state, False) Then

                If edge_rfRF_state <> Lx Then
                    Return True

                End If

            Else

                Return False

            End If

            Current_search_start = edge_scan_stop

        End While

    End Function 'Valid_OUT_sig_rf_Edge_found


                  '/* Required Logic */
                  '/*** Skips null elements of the vector - searches for a logical transition
                  'to or from L0 or L1 */


    Public Function Valid_signal_Edge_found( _
ByRef src() As SrcRecord, ByVal signal As Integer, _
ByVal scan_start As Integer, ByVal scan_end As Integer, _
ByRef edge_scan_start As Integer, ByRef edge_scan_stop As Integer, _
ByRef edge_rfRF_state As Integer, _
Optional ByVal L_H As Boolean = False) As Boolean

                  '/* returns TRUE if such a edge is found:
                  '   edge_scan_start is returned addr of most recent L0 or L1
                  '   edge_rfRF_state = Lr, Lf, L_R or L_F  
                  '/* returns FALSE if none found */

        Dim flip_edge_found As Boolean
        Dim tic_scan As Integer
        Dim edge_start_level As Integer

        flip_edge_found = False

        edge_start_level = Lx
        edge_rfRF_state = Lx

        ' The state picks up the last r or f seen anywhere in the scan, even before the start
        ' level, and is not cleared when a start is dropped.
        For tic_scan = scan_start To scan_end
            If src(signal).Vector(tic_scan) = Lr Then
                edge_rfRF_state = Lr
            ElseIf src(signal).Vector(tic_scan) = Lf Then

                edge_rfRF_state = Lf

            End If

            If Not flip_edge_found Then
                  'scan for 1st valid point in the vector
               If src(signal).Vector(tic_scan) = L0 Or _
               src(signal).Vector(tic_scan) = L1 And Not _
               (src(signal).Signal_type = Signal_type_type.clk Or L_H) Then

                        edge_start_level = src(signal).Vector(tic_scan)
                        flip_edge_found = True
                        edge_scan_start = tic_scan
               End If
            Else ' valid first edge found

               ' For the OUT_SIGNAL, a repeat of the start level before any r/f moves the start
               ' forward, and other levels are skipped. The next 0 or 1 ends the edge, and a
               ' return to the start level turns Lr into L_R and Lf into L_F. Example: 0 r 1 gives
               ' Lr with the stop at the 1, 0 r 0 gives L_R, and 1 f 1 gives L_F.
               If signal = OUT_sig Then
                  '/* OUT_SIGNAL: the edge carries the rf field found on the way */
                  If src(signal).Vector(tic_scan) = edge_start_level And edge_rfRF_state = Lx Then
                     edge_scan_start = tic_scan
                     Continue For
                  End If

                  If Not (src(signal).Vector(tic_scan) = L0 Or src(signal).Vector(tic_scan) = L1) Then Continue For

                  If src(signal).Vector(tic_scan) = edge_start_level Then
                     If edge_rfRF_state = Lr Then
                        edge_rfRF_state = L_R
                     Else
                        edge_rfRF_state = L_F
                     End If
                  End If

                  edge_scan_stop = tic_scan
                  Return True
               End If

               ' Other signals need a clean change: any non-0/1 level after the start drops it, a
               ' repeat of the start level moves it forward, and the opposite level ends the edge.
               If Not (src(signal).Vector(tic_scan) = L0 Or src(signal).Vector(tic_scan) = L1) Then
                  flip_edge_found = False
               ElseIf src(signal).Vector(tic_scan) = edge_start_level Then
                  edge_scan_start = tic_scan
               ElseIf src(signal).Vector(tic_scan) = L0 Or src(signal).Vector(tic_scan) = L1 Then
                  edge_scan_stop = tic_scan
                  Return True
               End If
            End If
        Next tic_scan 'For tic_scan = scan_start To scan_end

        Return False

    End Function 'Valid_signal_Edge_found


    Private Sub Delete_Xstim(ByRef xstim_inx As Integer, _
Optional ByRef header As String = "")

        sy_put_line_mgr(header & " signal """ & RTrim(Source(xstim_inx).Name_) & """ will not be used.")


        If Source(xstim_inx).Signal_type = Signal_type_type.clk Then

            IN_SIGNAL_clk_type_count = IN_SIGNAL_clk_type_count - 1 '$$$cp

        End If

        ' Each record after xstim_inx is handed to CopySrcRecord with the slot before it, closing
        ' the gap; xstimLast is then recomputed from Xstim_count.
        For count As Integer = xstim_inx To xstimLast


            CopySrcRecord(Source(count + 1), Source(count))

        Next

        Xstim_count = Xstim_count - 1
        xstimLast = xstimFirst + Xstim_count - 1 '$$$cp 3.3.11 xstim_count replaced xstIMLast

    End Sub 'Delete_Xstim


    Public Sub Delete_Clk_Signals(Optional ByRef header As String = "")
        Dim deleted As Boolean


        ' The scan restarts after every deletion because a For loop's bounds are fixed when it
        ' starts, and the later records have moved up one slot.
        Do
            deleted = False

            For i As Integer = xstimFirst To xstimLast

                If Source(i).Signal_type = Signal_type_type.clk Then

                    Delete_Xstim(i, header)
                    deleted = True
                    Exit For

                End If

            Next
        Loop Until deleted = False

    End Sub

    Public Sub Delete_Sequential_parts()
        Dim deleted As Boolean
        Dim part_count_totl As Integer = Initial_part_name_count_totl

        Do
            deleted = False

            For i As Integer = 1 To part_count_totl

                ' A sequential part clears its primitive flags at column 0 and at its input count,
                ' then every later part moves up one slot.
                If Parts_list_Initial(i).Logic_class = Sequential_logic_class Then

                    Parts_list_Initial_Primitive_flag(Parts_list_Initial(i).Primitive, 0) = 0
                    Parts_list_Initial_Primitive_flag(Parts_list_Initial(i).Primitive, _
                    Parts_list_Initial(i).Input_count) = 0


                    For k As Integer = i To part_count_totl

                        Parts_list_Initial(k) = Parts_list_Initial(k + 1)

                    Next

                    Initial_part_name_count_totl = Initial_part_name_count_totl - 1
                    part_count_totl = Initial_part_name_count_totl

                    deleted = True
                    Exit For

                End If


            Next

        Loop Until deleted = False

    End Sub

    Private Function needed_signal(ByRef inx As Integer) As Boolean

        Dim i As Integer

        Dim lx_edge_scan_start, lx_edge_scan_stop, lx_edge_rfRF_state As Integer
        lx_edge_scan_start = 1   'start of edge search
        lx_edge_scan_stop = 0
        lx_edge_rfRF_state = Lx
        ' A clock needs one low-to-high edge with only 0s between the 0 and the 1; any other input
        ' needs at least one 0 and one 1 somewhere in tics 1 through Out_vector_length.
        If Source(inx).Signal_type = Signal_type_type.clk Then 'For next clk edge

            Return Valid_signal_Edge_found(Source, inx, 1, Out_vector_length, lx_edge_scan_start, lx_edge_scan_stop, lx_edge_rfRF_state, False)

        Else

            Dim foundL1 As Boolean = False
            Dim foundL0 As Boolean = False

            For i = 1 To Out_vector_length

                If Source(inx).Vector(i) = L1 Then
                    foundL1 = True
                ElseIf Source(inx).Vector(i) = L0 Then
                    foundL0 = True
                End If

            Next i

            Return foundL1 And foundL0

        End If

    End Function 'needed_signal

    Public Sub Delete_Useless_Xstims()
        Dim deleted As Boolean

        Do
            deleted = False

            For i As Integer = xstimFirst To xstimLast
                If Not needed_signal(i) Then

                    If Source(i).Signal_type = Signal_type_type.clk Then

                        Delete_Xstim(i, " no L-H edges - :clk")

                    Else


                        Delete_Xstim(i, " no L-H or H-L edges -")
                    End If

                    deleted = True
                    Exit For
                End If
            Next

        Loop Until deleted = False
    End Sub
End Module 'SYN_File_fn
