''' <summary>
''' Processes a specification one line at a time. Each pass checks parenthesis balance, fetches the
''' next equation, truth-table list or comment line, and echoes it. For equations and lists it
''' builds a symbol table and a truth table, then produces the outputs the line's options request:
''' full table, minimized forms of the function and its complement, PLA table and SYN specification.
''' Planned stops (end of input, a termination request, or reported errors) raise error 2000, which
''' the handler treats as a quiet exit. CHECK_ALL_01X spots tables with no usable 0/1 contrast so
''' that the min-term steps can be skipped.
''' </summary>
Module BEQ_Main
    ''' <summary>
    ''' bq_Eqn_TT_count is set to 1 here and raised once per equation or truth-table line. When
    ''' bq_Fall_thru_and_Terminate is True, the first fetched line ends the run before anything is
    ''' echoed.
    ''' </summary>
    Public Sub BEQ(ByRef spec As SpecRecord, _
                   ByRef bq_Eqn_TT_count As Integer, _
                   ByRef bq_Fall_thru_and_Terminate As Boolean, _
                   ByRef bq_text_io_col As Integer)

        ' Every planned stop reaches errhandler through Err.Raise 2000 and exits without a
        ' message. Other runtime errors end in a MsgBox.
        On Error GoTo errhandler

        ' The count is never reset between lines. A nonzero count stops the run at the next check,
        ' before any table output for that line.
        Dim bq_ERROR_COUNT As Integer = 0
        Dim bq_BOOLEAN_OPERATOR_INTERNAL As String
        Dim bq_FUNCTION_NAME_ASSIGN As String = ""
        Dim bq_FUNCTION_NAME_1_ACTIVE As Boolean = False
        Dim bq_FUNCTION_NAME As String = ""
        Dim bq_NEXT_Eqn_spec As SpecRecord
        Dim bq_NEXT_WORD As String
        Dim bq_SORT_SYMBOL_Order(20) As SByte
        Dim TT_list_array(40) As SrcRecord
        Dim bq_SYMBOL_ARRAY(20) As String
        ' -1 means no symbols yet. The value is the index of the last symbol, so the limit checks
        ' below use bq_SYMBOL_CTR + 1 as the variable count.
        Dim bq_SYMBOL_CTR As SByte = -1
        ' 1024 entries, indices 0 to 1023. For equations, BUILD_TRUTH_TABLE_FROM_EQN replaces this
        ' array, and bq_TRUTH_TABLE_END marks the last row in use.
        Dim bq_TRUTH_TABLE(1023) As SByte
        Dim bq_TRUTH_TABLE_END As Integer = 0
        ' For truth-table lists, rows holding -2 are counted as unspecified further down.
        Dim bq_ROW_SPECIFIED_BY_TT_ROW_Q(1023) As Integer
        Dim bq_cannot_minimize_message As String

        bq_BOOLEAN_OPERATOR_INTERNAL = ""
        bq_NEXT_Eqn_spec = spec
        bq_NEXT_WORD = ""
        bq_cannot_minimize_message = ""

        Dim comment_line As Boolean = False
        Dim equation_line As Boolean = False
        Dim TT_list As Boolean = False

        bq_Eqn_TT_count = 1

        Dim bq_input As String = ""
        Do
            ' Lets the Windows Forms message loop run between lines so the window stays responsive
            ' during long inputs.
            System.Windows.Forms.Application.DoEvents()
            'check to make sure # of opening parentheses = # of closing ones
            Dim trial_spec As SpecRecord = spec
            Dim paren_count = 0
            Dim bq_message As String
            While Not trial_spec.end_of_string
                GET_NEXT_CHAR(trial_spec, True, False, True, False)
                If trial_spec.next_char = "(" Then
                    paren_count += 1
                ElseIf trial_spec.next_char = ")" Then
                    paren_count -= 1
                ElseIf trial_spec.next_char = ";" Then
                    ' paren_count is not reset at ";", so each ";" requires every "(" seen since
                    ' the scan began to be closed. On a mismatch the error is reported at that ";"
                    ' and BEQ returns directly, bypassing errhandler.
                    If paren_count = 0 Then
                    Else
                        bq_message = "parenthesis mismatch in expression ending"
                        bq_PUT_ERROR_AT_LINE(trial_spec, bq_message, bq_ERROR_COUNT, bq_text_io_col)
                        Exit Sub
                    End If
                End If
            End While
            comment_line = False
            equation_line = False
            TT_list = False

            ' The three flags were cleared just above, so none carries over from the previous
            ' line. The call sets them and returns the line's text.
            bq_input = GET_NEXT_Equation_or_COMMENT_line(spec, _
                    bq_BOOLEAN_OPERATOR_INTERNAL, _
                    bq_ERROR_COUNT, _
                    bq_NEXT_WORD, _
                    bq_text_io_col, _
                    comment_line, _
                    equation_line, _
                    TT_list)

            ' The per-line record is reinitialised for each line and given spec's starting line
            ' and offset before its text is loaded.
            bq_NEXT_Eqn_spec.Initialize(apptool.BEQ)
            bq_NEXT_Eqn_spec.in_str = bq_input                  'next line of input
            bq_NEXT_Eqn_spec.curr_line = spec.starting_line
            bq_NEXT_Eqn_spec.line_number_offset = spec.line_number_offset

            ' Empty text means there are no more lines. Both this and a termination request end
            ' the run silently through errhandler.
            If bq_NEXT_Eqn_spec.in_str = "" Or bq_Fall_thru_and_Terminate Then
                Err.Raise(number:=2000, _
                  Source:="Test_err2", _
                  Description:="Close_and_Quit")
            End If

            'first echo the input line
            If comment_line Then
                If bq_NEXT_Eqn_spec.COMMENT_LINES Then
                    DISPLAY_ECHO_INPUT(bq_NEXT_Eqn_spec.in_str, True, bq_Eqn_TT_count, equation_line, bq_text_io_col, TT_list)
                End If
            ElseIf equation_line Or TT_list Then
                ' With EQUATION_or_TT set, the line text is echoed. Otherwise, if table or
                ' minimized output will follow, DISPLAY_ECHO_INPUT is still called, with empty
                ' text and False.
                If bq_NEXT_Eqn_spec.EQUATION_or_TT Then
                    DISPLAY_ECHO_INPUT(bq_NEXT_Eqn_spec.in_str, True, bq_Eqn_TT_count, equation_line, bq_text_io_col, TT_list)
                    bq_put_line_mgr("", bq_text_io_col)
                ElseIf bq_NEXT_Eqn_spec.MINIMIZE Or bq_NEXT_Eqn_spec.INVERT_MINIMIZE Or bq_NEXT_Eqn_spec.TRUTH_TABLE_full Then
                    DISPLAY_ECHO_INPUT("", False, bq_Eqn_TT_count, equation_line, bq_text_io_col, TT_list)
                End If
            End If

            ' Before anything is built, the words are walked in pairs: second_word holds the
            ' previous word and first_word the current one.
            If equation_line Then
                Dim first_word As String = ""
                Dim second_word As String = ""
                Dim curr_word As SpecRecord = bq_NEXT_Eqn_spec
                first_word = ""
                second_word = ""
                Dim bq_err_message As String
                With curr_word
                    While Not .end_of_string

                        bq_GET_NEXT_WORD(curr_word, bq_BOOLEAN_OPERATOR_INTERNAL, bq_ERROR_COUNT, _
                         bq_NEXT_WORD, bq_text_io_col, False, False)


                        first_word = .next_word

                        ' "not" is accepted after "(" because it is unary. Any other operator
                        ' there, or any operator right before ")", is reported. These errors stop
                        ' the run only after BUILD_SYMBOL_TABLE_EQN, so all of them are reported
                        ' first.
                        If second_word = "(" And BOOLEAN_OPERATOR(first_word, bq_BOOLEAN_OPERATOR_INTERNAL) And Not bq_BOOLEAN_OPERATOR_INTERNAL = "not" Then
                            bq_err_message = "" & Chr(34) & "(" & Chr(34) & " is followed by Boolean operator " & Chr(34) & first_word & Chr(34) & ""
                            bq_PUT_ERROR_AT_LINE(curr_word, bq_err_message, bq_ERROR_COUNT, bq_text_io_col)

                        ElseIf BOOLEAN_OPERATOR(second_word, bq_BOOLEAN_OPERATOR_INTERNAL) _
                                 And (first_word = ")") Then
                            bq_err_message = "Boolean operator " & Chr(34) & second_word & Chr(34) & " is followed by " & Chr(34) & ")" & Chr(34)
                            bq_PUT_ERROR_AT_LINE(curr_word, bq_err_message, bq_ERROR_COUNT, bq_text_io_col)

                        End If

                        second_word = .next_word
                    End While
                End With
                BUILD_SYMBOL_TABLE_EQN(bq_NEXT_Eqn_spec, _
                                   bq_BOOLEAN_OPERATOR_INTERNAL, _
                                   bq_ERROR_COUNT, _
                                   bq_FUNCTION_NAME, _
                                   bq_FUNCTION_NAME_1_ACTIVE, _
                                   bq_FUNCTION_NAME_ASSIGN, _
                                   bq_NEXT_WORD, _
                                   bq_SORT_SYMBOL_Order, _
                                   bq_SYMBOL_ARRAY, _
                                   bq_SYMBOL_CTR, _
                                   bq_text_io_col, _
                                   bq_TRUTH_TABLE, _
                                   bq_TRUTH_TABLE_END, _
                                   bq_ROW_SPECIFIED_BY_TT_ROW_Q)
                If bq_ERROR_COUNT > 0 Then Err.Raise(number:=2000, _
                          Source:="BUILD_SYMBOL_TABLE_EQN", _
                          Description:="Close_and_Quit")

                ' inx is set back to 0 before the evaluation pass, because this record has already
                ' been read by the loop above and by BUILD_SYMBOL_TABLE_EQN.
                bq_NEXT_Eqn_spec.inx = 0

                ' The same variable is passed as both spec and bq_NEXT_Eqn_spec.
                ' BUILD_TRUTH_TABLE_FROM_EQN relies on this so that evaluation begins after the
                ' "=".
                BUILD_TRUTH_TABLE_FROM_EQN(bq_NEXT_Eqn_spec, _
                              bq_BOOLEAN_OPERATOR_INTERNAL, _
                              bq_ERROR_COUNT, _
                              bq_NEXT_Eqn_spec, _
                              bq_NEXT_WORD, _
                              bq_SYMBOL_ARRAY, _
                              bq_SYMBOL_CTR, _
                              bq_text_io_col, _
                              bq_TRUTH_TABLE, _
                              bq_TRUTH_TABLE_END)
            ElseIf TT_list Then


                BUILD_SYMBOL_TABLE_TT(bq_NEXT_Eqn_spec, _
                              bq_BOOLEAN_OPERATOR_INTERNAL, _
                              bq_ERROR_COUNT, _
                              bq_FUNCTION_NAME, _
                              bq_FUNCTION_NAME_1_ACTIVE, _
                              bq_FUNCTION_NAME_ASSIGN, _
                              bq_SORT_SYMBOL_Order, _
                              TT_list_array, _
                              bq_SYMBOL_ARRAY, _
                              bq_SYMBOL_CTR, _
                              bq_text_io_col, _
                              bq_TRUTH_TABLE, _
                              bq_TRUTH_TABLE_END, _
                              bq_ROW_SPECIFIED_BY_TT_ROW_Q)

                If bq_ERROR_COUNT > 0 Then Err.Raise(number:=2000, _
                                      Source:="BUILD_SYMBOL_TABLE_TT", _
                                      Description:="Close_and_Quit")
                BUILD_TRUTH_TABLE_FROM_TT(bq_NEXT_Eqn_spec, _
                                          bq_ERROR_COUNT, _
                                          bq_FUNCTION_NAME, _
                                          bq_FUNCTION_NAME_1_ACTIVE, _
                                          bq_SORT_SYMBOL_Order, _
                                          TT_list_array, _
                                          bq_SYMBOL_ARRAY, _
                                          bq_SYMBOL_CTR, _
                                          bq_text_io_col, _
                                          bq_TRUTH_TABLE, _
                                          bq_TRUTH_TABLE_END, _
                                          bq_ROW_SPECIFIED_BY_TT_ROW_Q, _
                                          True)
            End If

            ' Catches errors raised while the truth table itself was built, before any table or
            ' minimized output is printed.
            If bq_ERROR_COUNT > 0 Then Err.Raise(number:=2000, _
                      Source:="Test_err2", _
                      Description:="Close_and_Quit")

            If equation_line Or TT_list Then
                If bq_NEXT_Eqn_spec.TRUTH_TABLE_full Then
                    DISPLAY_TRUTH_TABLE_ful(bq_NEXT_Eqn_spec, _
                                            bq_FUNCTION_NAME, _
                                            bq_FUNCTION_NAME_1_ACTIVE, _
                             bq_SYMBOL_ARRAY, _
                             bq_SYMBOL_CTR, _
                             bq_text_io_col, _
                             bq_TRUTH_TABLE, _
                             bq_TRUTH_TABLE_END, _
                             TT_list, _
                             bq_ROW_SPECIFIED_BY_TT_ROW_Q)
                    bq_put_line_mgr("", bq_text_io_col)
                End If
                ' Only truth-table lists are checked for rows marked -2. The count is printed
                ' after the full table, if that was shown.
                If TT_list Then
                    Dim unspecified_count As Integer = 0
                    For a_count = 0 To bq_TRUTH_TABLE_END
                        If bq_ROW_SPECIFIED_BY_TT_ROW_Q(a_count) = -2 Then
                            unspecified_count += 1
                        End If
                    Next
                    If unspecified_count > 0 Then
                        bq_message = " * " & unspecified_count & " " & "unspecified truth table row" & s_null(unspecified_count) & vbCrLf
                        bq_put_line_mgr(bq_message, bq_text_io_col)
                    End If
                End If

                If bq_NEXT_Eqn_spec.MINIMIZE Then

                    ' A non-empty result ("x", "0" or "1") skips the min-term steps and is handed
                    ' to DISPLAY_MIN_TERMS, while Espresso_MINIMIZE is still called.
                    bq_cannot_minimize_message = CHECK_ALL_01X(bq_TRUTH_TABLE, bq_TRUTH_TABLE_END)
                    If Not bq_cannot_minimize_message = "" Then
                    Else
                        ' Above bq_SYMBOLS_MAX_QM variables, the min-term list and its
                        ' minimization are skipped, and only Espresso_MINIMIZE runs.
                        If bq_SYMBOL_CTR + 1 <= bq_SYMBOLS_MAX_QM Then

                            BUILD_MIN_TERM_LIST_FROM_TRUTH_TABLE(bq_SYMBOL_CTR, _
                                                                 bq_TRUTH_TABLE, _
                                                                 bq_TRUTH_TABLE_END)
                            MINIMIZE_MIN_TERMS_Q_M(bq_SYMBOL_CTR, bq_TRUTH_TABLE, bq_TRUTH_TABLE_END)

                        End If
                    End If

                    Espresso_MINIMIZE(bq_NEXT_Eqn_spec, _
                                       bq_FUNCTION_NAME, _
                                       bq_FUNCTION_NAME_1_ACTIVE, _
                                       bq_SYMBOL_ARRAY, _
                                       bq_SYMBOL_CTR, _
                                       bq_TRUTH_TABLE, _
                                       bq_TRUTH_TABLE_END, _
                                       equation_line)

                    DISPLAY_MIN_TERMS(bq_NEXT_Eqn_spec, _
                                      False, _
                                      bq_FUNCTION_NAME, _
                                      bq_FUNCTION_NAME_1_ACTIVE, _
                                      bq_FUNCTION_NAME_ASSIGN, _
                                      bq_SYMBOL_ARRAY, _
                                      bq_SYMBOL_CTR, _
                                      bq_text_io_col, _
                                      bq_cannot_minimize_message)
                    bq_put_line_mgr("", bq_text_io_col)
                    If bq_NEXT_Eqn_spec.TRUTH_TABLE_PLA Then
                        DISPLAY_TRUTH_TABLE_PLA(bq_text_io_col)
                        bq_put_line_mgr("", bq_text_io_col)
                    End If
                End If
                If bq_NEXT_Eqn_spec.INVERT_MINIMIZE Then

                    ' The table is complemented in place so that the same minimization path works
                    ' on the inverted function. It is complemented again after display, before the
                    ' SYN step reads it.
                    COMPLEMENT_TRUTH_TABLE(bq_FUNCTION_NAME_1_ACTIVE, _
                   bq_TRUTH_TABLE, _
                   bq_TRUTH_TABLE_END)

                    bq_cannot_minimize_message = CHECK_ALL_01X(bq_TRUTH_TABLE, bq_TRUTH_TABLE_END)
                    If Not bq_cannot_minimize_message = "" Then
                    Else

                        If bq_SYMBOL_CTR + 1 <= bq_SYMBOLS_MAX_QM Then

                            BUILD_MIN_TERM_LIST_FROM_TRUTH_TABLE(bq_SYMBOL_CTR, _
                                                                 bq_TRUTH_TABLE, _
                                                                 bq_TRUTH_TABLE_END)
                            MINIMIZE_MIN_TERMS_Q_M(bq_SYMBOL_CTR, bq_TRUTH_TABLE, bq_TRUTH_TABLE_END)

                        End If
                    End If

                    ' Unlike the MINIMIZE branch, which passes equation_line, this call always
                    ' passes True as its last argument.
                    Espresso_MINIMIZE(bq_NEXT_Eqn_spec, _
                                       bq_FUNCTION_NAME, _
                                       bq_FUNCTION_NAME_1_ACTIVE, _
                                       bq_SYMBOL_ARRAY, _
                                       bq_SYMBOL_CTR, _
                                       bq_TRUTH_TABLE, _
                                       bq_TRUTH_TABLE_END, _
                                       True)
                    DISPLAY_MIN_TERMS(bq_NEXT_Eqn_spec, _
                                      False, _
                                      bq_FUNCTION_NAME, _
                                      bq_FUNCTION_NAME_1_ACTIVE, _
                                      bq_FUNCTION_NAME_ASSIGN, _
                                      bq_SYMBOL_ARRAY, _
                                      bq_SYMBOL_CTR, _
                                      bq_text_io_col, _
                                      bq_cannot_minimize_message)
                    COMPLEMENT_TRUTH_TABLE(bq_FUNCTION_NAME_1_ACTIVE, _
                     bq_TRUTH_TABLE, _
                     bq_TRUTH_TABLE_END)
                    bq_put_line_mgr("", bq_text_io_col)
                    If bq_NEXT_Eqn_spec.TRUTH_TABLE_PLA Then
                        DISPLAY_TRUTH_TABLE_PLA(bq_text_io_col)
                        bq_put_line_mgr("", bq_text_io_col)
                    End If
                End If
                If bq_NEXT_Eqn_spec.SYN_SPEC Then
                    ' Above Number_of_Xstims_max variables, SYN output is replaced by a two-line
                    ' explanation.
                    If bq_SYMBOL_CTR + 1 > Number_of_Xstims_max Then
                        bq_put_line_mgr("A SYN Specification cannot be generated because", bq_text_io_col)
                        bq_put_line_mgr("the number of variables exceeds the input signal limit (" & Number_of_Xstims_max & ") of SYN", bq_text_io_col)
                    Else
                        DISPLAY_TRUTH_TABLE_SYN(bq_NEXT_Eqn_spec, _
                         equation_line, _
                         bq_FUNCTION_NAME, _
                         bq_FUNCTION_NAME_1_ACTIVE, _
                           TT_list_array, _
                         bq_SYMBOL_ARRAY, _
                         bq_SYMBOL_CTR, _
                         bq_text_io_col, _
                         bq_TRUTH_TABLE, _
                         bq_TRUTH_TABLE_END, _
                         TT_list)
                    End If
                    bq_put_line_mgr("", bq_text_io_col)
                End If

                ' Counts only equation and truth-table lines. Comment lines leave it unchanged.
                bq_Eqn_TT_count = bq_Eqn_TT_count + 1

            End If

        Loop Until bq_input = ""


errhandler:
        ' Number 2000 marks a planned stop whose cause, if any, has already been reported, so no
        ' message is shown.
        If Err.Number = 2000 Then Exit Sub
        MsgBox("Sub BEQ() syntax error - " & Err.Description)

    End Sub


    ''' <summary>
    ''' Entries 0 to tt_end are compared with L0 and L1, and any other value counts as "x". The
    ''' result is "x" when no entry is L0 or L1, otherwise "0" when none is L1, "1" when none is L0,
    ''' else "". Example: {L0, x, L0} gives all_x False and all_0 True, so "0". With tt_end below 0,
    ''' no entry is read and "x" is returned.
    ''' </summary>
    Public Function CHECK_ALL_01X(ByRef truth_table() As SByte, _
                                  ByVal tt_end As Integer) As String

        Dim all_0 As Boolean = True
        Dim all_1 As Boolean = True
        Dim all_x As Boolean = True

        For ctr = 0 To tt_end
            If truth_table(ctr) = L0 Then all_1 = False
            If truth_table(ctr) = L1 Then all_0 = False
            If truth_table(ctr) = L0 Or truth_table(ctr) = L1 Then
                all_x = False
            End If

        Next

        ' This is tested first because a table with no L0 or L1 entry also leaves all_0 and all_1
        ' True.
        If all_x Then
            Return "x"
        End If

        If all_0 Then
            Return "0"
        End If

        If all_1 Then
            Return "1"
        End If

        Return ""

    End Function

End Module 'BEQ_Main
