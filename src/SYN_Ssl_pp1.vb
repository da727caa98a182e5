Module SYN_Ssl_pp1

    'CP_NO_Edit________________________________________________
    '***********************************************************************
    '
    '                                     OPEN
    '                            COMPACT SIMULATION MODEL
    '                                PREPROCESSOR
    '
    'Program Version:  3.00
    'Last Date Edit:   11/26/96
    'File Name: SYN_SSL_pp1.vb
    'Parent_Program:  SYN_SSL_pp.vb
    '
    'Functional Description
    '----------------------
    '
    'Included in this Code Module are the following Component Programs:
    '-----------------------------------------------------------------
    '1. SUB Delete_SSL_dupt_list_items_LT_EQ(i_snk)
    '2. Sub Delete_SSL_dupt_list_items_GT_EQ(i_snk, Num)
    '3. Sub Delete_SSL_list_item(i_snk, j_src)
    '4. FUNCTION Smallest_GT_in_dupt_list(col&, Num&)
    '5. FUNCTION inx_Smallest_in_dupt_list(i_snk)
    '6. FUNCTION inx_Largest_in_dupt_list(i_snk)
    '7. FUNCTION Delete_all_but_SSL_number(Num)
    '8. FUNCTION Maximum_number_of_inputs_for_Primitive(prim)
    '9. FUNCTION Last_in_base_list(col)
    '10.Function Last_in_sort_list(col@)
    '11.Function Last_in_dupt_list(col@)
    '
    '************************************************************

    'CP_NO_Edit_________________________________________________


    ' ************************************************
    '                    SUB VARS
    Public ssl_tag_cnt(39) As Integer

    ''' <summary>
    ''' Deletes every entry of list i_snk whose dupt value is at most Num. Each deletion shifts the
    ''' list, so the scan restarts at slot 1; the loop ends when a scan reaches the zero terminator
    ''' or the end of a full list.
    ''' </summary>
    Public Sub Delete_SSL_dupt_list_items_LT_EQ(ByRef i_snk As Integer, ByVal Num As Integer) ' Delete SSL 'dupt_list_items_less than or equal to num

        Dim end_flag As Boolean
        Dim j As Integer

        end_flag = False

        Do

            For j = 1 To SSL_Src_count_max

                If SSL_base_list(i_snk, j) = 0 Then

                    end_flag = True
                    Exit For

                ElseIf SSL_dupt_list(i_snk, j) <= Num Then

                    Call Delete_SSL_list_item(i_snk, j)
                    Exit For

                End If

            Next j

            If end_flag = True Or j > SSL_Src_count_max Then

                Exit Do

            End If

        Loop

    End Sub

    ''' <summary>
    ''' Same as the LT_EQ version, for dupt values at least Num.
    ''' </summary>
    Public Sub Delete_SSL_dupt_list_items_GT_EQ(ByRef i_snk As Integer, ByVal Num As Integer) ' Delete SSL 'dupt_list_items_greater than or equal to num

        Dim end_flag As Boolean
        Dim j As Integer

        end_flag = False

        Do

            For j = 1 To SSL_Src_count_max

                If SSL_base_list(i_snk, j) = 0 Then

                    end_flag = True
                    Exit For

                ElseIf SSL_dupt_list(i_snk, j) >= Num Then

                    Delete_SSL_list_item(i_snk, j)
                    Exit For

                End If

            Next j

            If end_flag = True Or j > SSL_Src_count_max Then

                Exit Do

            End If

        Loop

    End Sub

    ''' <summary>
    ''' Removes slot j_src by shifting later entries down one, stopping after the terminator is
    ''' copied. It reads slot SSL_Src_count_max + 1, so the arrays need that column. Emptying the
    ''' list sets Sink_stim_lists_OK False, and callers must test it.
    ''' </summary>
    Public Sub Delete_SSL_list_item(ByRef i_snk As Integer, ByRef j_src As Integer) '   Perform SSL 'list item deletion

        Dim i As Integer

        For i = j_src To SSL_Src_count_max

            SSL_base_list(i_snk, i) = SSL_base_list(i_snk, i + 1)
            SSL_sort_list(i_snk, i) = SSL_sort_list(i_snk, i + 1)
            SSL_dupt_list(i_snk, i) = SSL_dupt_list(i_snk, i + 1)

            If SSL_base_list(i_snk, i) = 0 Then

                If i = 1 Then

                    Sink_stim_lists_OK = False

                End If

                Exit For

            End If

        Next i

    End Sub

    ''' <summary>
    ''' Returns the smallest dupt value above Num in list col, or 0 when none exists. E.g. values 3,
    ''' 8, 5 with Num 4 give 5.
    ''' </summary>
    Public Function Smallest_GT_in_dupt_list(ByRef col As Integer, ByRef Num As Integer) As Integer

        Dim j, n_smallest As Integer
        Dim found As Boolean

        'find the lowest dupt_list number in column greater
        'than Num

        found = False
        n_smallest = 0

        For j = 1 To SSL_Src_count_max

            If SSL_base_list(col, j) = 0 Then

                Exit For

            ElseIf SSL_dupt_list(col, j) > Num And _
                (found = False Or SSL_dupt_list(col, j) < n_smallest) Then

                found = True
                n_smallest = SSL_dupt_list(col, j)

            End If

        Next j

        If found = False Then

            Smallest_GT_in_dupt_list = 0
            Exit Function

        End If

        Smallest_GT_in_dupt_list = n_smallest

    End Function

    ''' <summary>
    ''' Index of the smallest dupt value, keeping the first on ties; an empty list returns 1.
    ''' </summary>
    Public Function inx_Smallest_in_dupt_list(ByRef i_snk As Integer) As Integer

        Dim n_smallest, m, i As Integer

        n_smallest = SSL_dupt_list(i_snk, 1)
        m = 1

        For i = 1 To SSL_Src_count_max

            If SSL_base_list(i_snk, i) = 0 Then

                Exit For

            ElseIf SSL_dupt_list(i_snk, i) < n_smallest Then

                n_smallest = SSL_dupt_list(i_snk, i)
                m = i

            End If

        Next i

        inx_Smallest_in_dupt_list = m

    End Function

    ''' <summary>
    ''' Index of the largest dupt value, first on ties. The running maximum starts at 0, so when
    ''' every value is 0 or below, slot 1 is returned.
    ''' </summary>
    Public Function inx_Largest_in_dupt_list(ByRef i_snk As Integer) As Integer

        Dim m, n_largest, i As Integer

        n_largest = 0
        m = 1

        For i = 1 To SSL_Src_count_max

            If SSL_base_list(i_snk, i) = 0 Then

                Exit For

            ElseIf SSL_dupt_list(i_snk, i) > n_largest Then

                n_largest = SSL_dupt_list(i_snk, i)
                m = i

            End If

        Next i

        inx_Largest_in_dupt_list = m

    End Function

    ''' <summary>
    ''' Reduces the first multi-entry list containing base value Num to that single entry, lowers
    ''' the tag counts of its other entries, and returns True. Single-entry lists are skipped. With
    ''' no match it returns action_flag unchanged, keeping a caller's earlier True.
    ''' </summary>
    Public Function Delete_all_but_SSL_number(ByRef Num As Integer, ByRef action_flag As Boolean) As Boolean

        Dim i, kd, m As Integer
        Dim flag As Boolean

        flag = action_flag

        For i = 1 To Snk_count_totl

            For kd = 1 To SSL_Src_count_max

                If SSL_base_list(i, kd) = 0 Then

                    Exit For

                End If

                If SSL_base_list(i, kd) = Num Then 'found an ssl set with a member equal to num

                    If SSL_base_list(i, 2) = 0 Then
                        'only move primary inputs if ckt is crossc coupled
                        Exit For
                    End If

                    For m = 1 To SSL_Src_count_max

                        If SSL_base_list(i, m) = 0 Then

                            Exit For

                        ElseIf m <> kd Then
                            ssl_tag_cnt(SSL_sort_list(i, m)) = ssl_tag_cnt(SSL_sort_list(i, m)) - 1
                        End If

                    Next m

                    ' Slot kd is read after slot 1's base is overwritten but before slot 2 is
                    ' zeroed; later slots keep old data behind the new terminator.
                    SSL_base_list(i, 1) = Num
                    SSL_sort_list(i, 1) = SSL_sort_list(i, kd)
                    SSL_dupt_list(i, 1) = SSL_dupt_list(i, kd)
                    SSL_base_list(i, 2) = 0

                    flag = True
                    Delete_all_but_SSL_number = flag
                    Exit Function

                End If

            Next kd

        Next i

        Delete_all_but_SSL_number = flag

    End Function

    ''' <summary>
    ''' Largest input count, from 10 down to 1, with a nonzero Parts_List_Primitive_count for prim,
    ''' or 0 if none. E.g. counts at 2 and 3 inputs give 3.
    ''' </summary>
    Public Function Maximum_number_of_inputs_for_Primitive(ByRef prim As Integer) As Integer

        Dim i As Integer

        For i = Number_of_primitive_inputs_max To 1 Step -1

            If Parts_List_Primitive_count(prim, i) > 0 Then

                Maximum_number_of_inputs_for_Primitive = i
                Exit Function

            End If

        Next i

        'If got to this point then return an error because the LHS should
        '     get a return value from for loop; so return a zero value
        Maximum_number_of_inputs_for_Primitive = 0

    End Function

    ''' <summary>
    ''' Returns the entry just before the first zero; a list with no zero within SSL_Src_count_max
    ''' returns 0.
    ''' </summary>
    Public Function Last_in_base_list(ByRef col As Integer) As Integer

        Dim i As Integer

        For i = 1 To SSL_Src_count_max

            If SSL_base_list(col, i) = 0 Then

                Last_in_base_list = SSL_base_list(col, i - 1)
                Exit Function

            End If

        Next i

        Last_in_base_list = 0
        Exit Function

    End Function

    Public Function Last_in_sort_list(ByRef col As Integer) As Integer

        Dim i As Integer

        For i = 1 To SSL_Src_count_max

            If SSL_base_list(col, i) = 0 Then

                Last_in_sort_list = SSL_sort_list(col, i - 1)
                Exit Function

            End If

        Next i

        Last_in_sort_list = 0
        Exit Function

    End Function

    Public Function Last_in_dupt_list(ByRef col As Integer) As Integer

        Dim i As Integer

        For i = 1 To SSL_Src_count_max

            If SSL_base_list(col, i) = 0 Then

                Last_in_dupt_list = SSL_dupt_list(col, i - 1)
                Exit Function

            End If

        Next i

        Last_in_dupt_list = 0
        Exit Function

    End Function

End Module
