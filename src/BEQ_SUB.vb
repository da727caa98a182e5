' Parses one Boolean equation from spec into a symbol table of its right-hand-side names, sizes
' the truth-table arrays from the symbol count, and can complement a finished truth table.
' BUILD_SYMBOL_TABLE_EQN drives the flow. It calls NEXT_WORD_ONE_ACTIVE for the left-hand name and
' its polarity, then alternates between operand words, each passed to ADD_TO_SYMBOL_TABLE, and
' operator words until a semicolon. Afterwards SORT_or_TRANSPOSE_SYMBOL_TABLE fixes the symbol
' order, and CHECK_AND_CLEAR_PAREN_COUNT reports unbalanced parentheses. State moves between
' routines through ByRef parameters, and spec carries the error-reporting context, the line
' position and the parenthesis count.
Imports Microsoft.VisualBasic.FileIO
Imports System.Math
Imports System.Convert
Imports System.Enum
Imports System.Int64
Imports System.Globalization.CultureInfo
Imports WriteFile_h.WriteFile
Imports SpecRecord_h
Imports SpecRecord_h.SpecRecord
Imports SYN_Error_h.SYN_Errors
Imports SYN_Globals_h
Imports SYN_e_h
Imports TTFlagsh
Module BEQ_SUB
    ''' <summary>
    ''' Reads words until one is not a Boolean operator, counting the "not"s before it. It returns
    ''' True for an even count and False for an odd one, so "not not f" gives True and "not f" gives
    ''' False. The word that ended the scan is left in bq_NEXT_WORD for the caller.
    ''' </summary>
    Function NEXT_WORD_ONE_ACTIVE(ByRef spec As SpecRecord,
                                  ByRef bq_BOOLEAN_OPERATOR_INTERNAL As String,
                                  ByRef bq_ERROR_COUNT As Integer,
                                  ByRef bq_NEXT_WORD As String,
                                  ByRef bq_text_io_col As Integer) As Boolean

        Dim bq_FUNCTION_NAME_1_ACTIVE As Boolean = True
        Do
            bq_GET_NEXT_WORD(spec, bq_BOOLEAN_OPERATOR_INTERNAL,
                             bq_ERROR_COUNT, bq_NEXT_WORD, bq_text_io_col, True, True)
            If BOOLEAN_OPERATOR(bq_NEXT_WORD,
                    bq_BOOLEAN_OPERATOR_INTERNAL) Then
                If bq_BOOLEAN_OPERATOR_INTERNAL = "not" Then
                    bq_FUNCTION_NAME_1_ACTIVE = Not bq_FUNCTION_NAME_1_ACTIVE
                Else
                    ' Any other operator where a name is expected is an error and stops the scan,
                    ' leaving that operator word in bq_NEXT_WORD.
                    bq_PUT_ERROR_AT_LINE(spec,
                        "extra Boolean operator",
                        bq_ERROR_COUNT, bq_text_io_col)
                    Exit Do
                End If
            ElseIf bq_NEXT_WORD = "" Then
                ' An empty word means no name follows; it is reported and the loop stops, so it
                ' cannot spin on empty input.
                bq_PUT_ERROR_AT_LINE(spec,
                        "Variable name missing",
                        bq_ERROR_COUNT, bq_text_io_col)
                Exit Do
            Else
                Exit Do
            End If
        Loop
        Return bq_FUNCTION_NAME_1_ACTIVE
    End Function

    ''' <summary>
    ''' Reports a nonzero spec.paren_count, then resets it in every case so the next check counts
    ''' from zero.
    ''' </summary>
    Private Sub CHECK_AND_CLEAR_PAREN_COUNT(ByRef spec As SpecRecord,
                    ByRef bq_ERROR_COUNT As Integer,
                    ByRef bq_text_io_col As Integer)

        If spec.paren_count <> 0 Then
            bq_PUT_ERROR_AT_LINE(spec,
                     "Parenthesis mismatch",
                     bq_ERROR_COUNT, bq_text_io_col)
        End If
        spec.paren_count = 0 'assure a clear start on the count
    End Sub

    ''' <summary>
    ''' Validates one operand and appends it to bq_SYMBOL_ARRAY if it is new. bq_SYMBOL_CTR is the
    ''' index of the last stored symbol, or -1 when empty, so the array must hold indices 0 to 19.
    ''' </summary>
    Sub ADD_TO_SYMBOL_TABLE(ByRef spec As SpecRecord, ByRef in_str As String,
                    ByRef bq_BOOLEAN_OPERATOR_INTERNAL As String,
                    ByRef bq_ERROR_COUNT As Integer,
                    ByRef bq_FUNCTION_NAME As String,
                    ByRef bq_SYMBOL_ARRAY() As String,
                    ByRef bq_SYMBOL_CTR As SByte,
                    ByRef bq_text_io_col As Integer)

        Dim bq_SYMBOL_OK_FLAG As Boolean = False
        ' Empty and numeric names are reported but not blocked; they still reach the duplicate
        ' check and can be stored.
        If in_str = "" Then
            bq_PUT_ERROR_AT_LINE(spec,
                 "Variable Name missing",
                 bq_ERROR_COUNT, bq_text_io_col)
        End If
        If IsNumeric(in_str) Then
            bq_PUT_ERROR_AT_LINE(spec,
                 "Variable Name is a number",
                 bq_ERROR_COUNT, bq_text_io_col)
        End If
        If BOOLEAN_OPERATOR(in_str, bq_BOOLEAN_OPERATOR_INTERNAL) Then
            bq_PUT_ERROR_AT_LINE(spec,
                 "Variable Name is Boolean operator",
                 bq_ERROR_COUNT, bq_text_io_col)
            ' Setting the flag keeps an operator word out of the table, though its error is still
            ' counted.
            bq_SYMBOL_OK_FLAG = True
        End If
        ' Linear duplicate scan of the stored entries; with the counter at -1 the loop does not
        ' run. The comparison is exact, so names that differ only in case are separate symbols.
        For bq_SYMBOL_CHECK_CTR = 0 To bq_SYMBOL_CTR
            If (in_str = bq_SYMBOL_ARRAY(bq_SYMBOL_CHECK_CTR)) Then
                'symbol has already been added to array 
                bq_SYMBOL_OK_FLAG = True ' so don't add it
                Exit For
            End If
        Next
        If bq_SYMBOL_OK_FLAG = False Then
            'a new symbol 
            'add next symbol to symbol table
            If bq_SYMBOL_CTR = 19 Then
                bq_PUT_ERROR(spec, Chr(34) + in_str +
                     Chr(34) + " exceeds the limit of " + CStr(bq_SYMBOLS_MAX_ALL) +
                                                        " Variable names",
                    bq_ERROR_COUNT, bq_text_io_col)
                Err.Raise(2000, "Test_err2", "Close_and_Quit")
                Exit Sub
            ElseIf Not spec.SYN_SPEC And Not (spec.app = apptool.SYN) And
                           in_str = bq_FUNCTION_NAME Then
                bq_put_line_mgr(Chr(34) + in_str + Chr(34) +
                        " is in both the left-hand and the right-hand " +
                               "side of the Boolean equation ending at line " +
                                    CStr(spec.curr_line + spec.line_number_offset) + ".", bq_text_io_col)
                bq_put_line_mgr(
                "This feedback indicates sequential logic which the Boolean function does not support.",
                                                bq_text_io_col)
                bq_put_line_mgr(
                "Use Output Option " + Chr(34) + "SYN Specification" + _
                    Chr(34) + " to export this equation to the Synthesis function.",
                bq_text_io_col)
                bq_put_line_mgr("Additional editing may also be required.", bq_text_io_col)
                Err.Raise(2000, "feedback_error", "Close_and_Quit")
                Exit Sub
            Else
                ' Incrementing before storing puts the first symbol at index 0.
                bq_SYMBOL_CTR += CSByte(1)
                bq_SYMBOL_ARRAY(bq_SYMBOL_CTR) = in_str

            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills bq_SORT_SYMBOL_Order with 0 to bq_SYMBOL_CTR and, if SORT_NAMES is set, bubble-sorts
    ''' the names while swapping order entries in step. It then reverses only the name array. For
    ''' example, ["b","A","c"] sorts to ["A","b","c"] with order [1,0,2], then reverses to
    ''' ["c","b","A"] while order stays [1,0,2].
    ''' </summary>
    Sub SORT_or_TRANSPOSE_SYMBOL_TABLE(ByRef spec As SpecRecord,
                           ByRef bq_SORT_SYMBOL_Order() As SByte,
                            ByRef bq_SYMBOL_ARRAY() As String,
                            ByRef bq_SYMBOL_CTR As SByte)

        Dim bq_temp_symbol As String
        Dim bq_SYMBOL_CTR_temp As SByte
        Dim bq_SORT_FLAG As Boolean
        For bq_SYMBOL_ORDER_ctr As Integer = 0 To bq_SYMBOL_CTR
            bq_SORT_SYMBOL_Order(bq_SYMBOL_ORDER_ctr) = CSByte(bq_SYMBOL_ORDER_ctr)
        Next
        If spec.SORT_NAMES Then
            ' Each pass compares neighbours, and a pass with no swap ends the sort early.
            For bq_SORT_SYMBOL_Order_basis = 0 To bq_SYMBOL_CTR - 1
                bq_SORT_FLAG = False
                For bq_SORT_SYMBOL_Order_ctr = 0 To bq_SYMBOL_CTR - 1
                    ' LCase on both sides makes the comparison ignore case, while the swapped
                    ' entries keep their original spelling.
                    If LCase(bq_SYMBOL_ARRAY(bq_SORT_SYMBOL_Order_ctr)) >
                   LCase(bq_SYMBOL_ARRAY(bq_SORT_SYMBOL_Order_ctr + 1)) Then
                        bq_temp_symbol = bq_SYMBOL_ARRAY(bq_SORT_SYMBOL_Order_ctr)
                        bq_SYMBOL_ARRAY(bq_SORT_SYMBOL_Order_ctr) = bq_SYMBOL_ARRAY(bq_SORT_SYMBOL_Order_ctr + 1)
                        bq_SYMBOL_ARRAY(bq_SORT_SYMBOL_Order_ctr + 1) = bq_temp_symbol
                        ' Moving the order entry with its name keeps order(i) equal to the
                        ' original index of the name now at i.
                        bq_SYMBOL_CTR_temp = bq_SORT_SYMBOL_Order(bq_SORT_SYMBOL_Order_ctr)
                        bq_SORT_SYMBOL_Order(bq_SORT_SYMBOL_Order_ctr) = bq_SORT_SYMBOL_Order(bq_SORT_SYMBOL_Order_ctr + 1)
                        bq_SORT_SYMBOL_Order(bq_SORT_SYMBOL_Order_ctr + 1) = bq_SYMBOL_CTR_temp
                        bq_SORT_FLAG = True
                    End If
                Next
                If Not bq_SORT_FLAG Then Exit For
            Next
        End If
        'transpose the arrays
        For bq_SYMBOL_SWAP_ctr As Integer = 0 To (bq_SYMBOL_CTR - 1) \ 2
            bq_temp_symbol =
                    bq_SYMBOL_ARRAY(bq_SYMBOL_SWAP_ctr)
            bq_SYMBOL_ARRAY(bq_SYMBOL_SWAP_ctr) =
                    bq_SYMBOL_ARRAY(bq_SYMBOL_CTR - bq_SYMBOL_SWAP_ctr)
            bq_SYMBOL_ARRAY(bq_SYMBOL_CTR - bq_SYMBOL_SWAP_ctr) =
                bq_temp_symbol
        Next
    End Sub

    ''' <summary>
    ''' Parses the left-hand name, the assignment mark and the right-hand operands of one equation.
    ''' It fills the symbol table and reallocates both truth-table arrays to match the number of
    ''' symbols found.
    ''' </summary>
    Sub BUILD_SYMBOL_TABLE_EQN(ByRef spec As SpecRecord,
        ByRef bq_BOOLEAN_OPERATOR_INTERNAL As String,
        ByRef bq_ERROR_COUNT As Integer,
        ByRef bq_FUNCTION_NAME As String,
                       ByRef bq_FUNCTION_NAME_1_ACTIVE As Boolean,
                       ByRef bq_FUNCTION_NAME_ASSIGN As String,
        ByRef bq_NEXT_WORD As String,
        ByRef bq_SORT_SYMBOL_Order() As SByte,
        ByRef bq_SYMBOL_ARRAY() As String,
        ByRef bq_SYMBOL_CTR As SByte,
        ByRef bq_text_io_col As Integer,
        ByRef bq_TRUTH_TABLE() As SByte,
        ByRef bq_TRUTH_TABLE_END As Integer,
        ByRef bq_TRUTH_TABLE_Status() As Integer)

        ' -1 marks an empty table, so the first ADD_TO_SYMBOL_TABLE call stores at index 0.
        bq_SYMBOL_CTR = CSByte(-1)
        ' The left-hand polarity comes from leading "not"s, and COMPLEMENT_TRUTH_TABLE can flip it
        ' later.
        bq_FUNCTION_NAME_1_ACTIVE = NEXT_WORD_ONE_ACTIVE(spec,
                                        bq_BOOLEAN_OPERATOR_INTERNAL,
                             bq_ERROR_COUNT, bq_NEXT_WORD, bq_text_io_col)
        bq_FUNCTION_NAME = bq_NEXT_WORD
        If IsNumeric(bq_FUNCTION_NAME) Then
            bq_PUT_ERROR_AT_LINE(spec,
                    "Variable name is a number",
                             bq_ERROR_COUNT, bq_text_io_col)
        End If
        bq_GET_NEXT_WORD(spec, bq_BOOLEAN_OPERATOR_INTERNAL,
             bq_ERROR_COUNT, bq_NEXT_WORD, bq_text_io_col, True, True)
        'search for an equal sign
        If Left(bq_NEXT_WORD, 1) = ":" Then
            ' ":" must be followed by "=" after spaces and tabs, or error 2000 aborts.
            ' bq_FUNCTION_NAME_ASSIGN records the form: ":" for ":=" and a space for "=".
            bq_FUNCTION_NAME_ASSIGN = ":"
            SKIP_LEADING_SPACES_and_TABS(spec, False, True, False)
            If GET_NEXT_CHAR(spec, True, False, True, False) <> "=" Then
                bq_PUT_ERROR_AT_LINE(spec, """="" missing",
                         bq_ERROR_COUNT, bq_text_io_col)
                Err.Raise(2000, "Test_err2", "Close_and_Quit")
                Exit Sub
            End If
        ElseIf Left(bq_NEXT_WORD, 1) = "=" Then
            bq_FUNCTION_NAME_ASSIGN = " "
        Else
            ' A missing "=" is counted, but parsing continues with the right-hand side.
            bq_PUT_ERROR_AT_LINE(spec, """="" missing",
                     bq_ERROR_COUNT, bq_text_io_col)
        End If
        ' Clears any left-hand parenthesis count so the final check covers only the right-hand
        ' side.
        CHECK_AND_CLEAR_PAREN_COUNT(spec, bq_ERROR_COUNT, bq_text_io_col)
        Do
            ' The return value is discarded: a "not" before an operand is skipped here because
            ' only names are collected.
            NEXT_WORD_ONE_ACTIVE(spec,
                                        bq_BOOLEAN_OPERATOR_INTERNAL,
                             bq_ERROR_COUNT, bq_NEXT_WORD, bq_text_io_col)
            ' ";" right after "=" or after an operator means an operand is missing.
            If bq_NEXT_WORD = ";" Then   ' no equation on RHS
                bq_PUT_ERROR_AT_LINE(spec, "Variable Name missing",
                     bq_ERROR_COUNT, bq_text_io_col)
                Exit Do
            End If
            ADD_TO_SYMBOL_TABLE(spec, bq_NEXT_WORD,
                    bq_BOOLEAN_OPERATOR_INTERNAL, bq_ERROR_COUNT,
                    bq_FUNCTION_NAME,
                    bq_SYMBOL_ARRAY, bq_SYMBOL_CTR, bq_text_io_col)
            bq_GET_NEXT_WORD(spec,
                       bq_BOOLEAN_OPERATOR_INTERNAL,
                                bq_ERROR_COUNT, bq_NEXT_WORD,
                                bq_text_io_col, True, True)
            If bq_NEXT_WORD = "" Then
                bq_PUT_ERROR_AT_LINE(spec, "Boolean operator missing",
                     bq_ERROR_COUNT, bq_text_io_col)
                Exit Do
            End If
            If Left(bq_NEXT_WORD, 1) = ";" Then
                Exit Do   ' end of the RHS
            End If
            ' After an operand the next word must be a binary operator. "not" there, or any
            ' non-operator, ends parsing with an error.
            If Not BOOLEAN_OPERATOR(
           bq_NEXT_WORD, bq_BOOLEAN_OPERATOR_INTERNAL) Or
           bq_BOOLEAN_OPERATOR_INTERNAL = "not" Then
                bq_PUT_ERROR_AT_LINE(spec, "Boolean Operator missing",
                       bq_ERROR_COUNT, bq_text_io_col)
                Exit Do  ' malformed equation last operator must be ";"
            End If
        Loop

        'Truth table index into truth_table_status array 
        bq_TRUTH_TABLE_END = BIT_ARRAY(bq_SYMBOL_CTR + 1) - 1
        ' ReDim without Preserve discards earlier contents, giving fresh arrays with
        ' bq_TRUTH_TABLE_END+1 entries sized from the symbol count.
        ReDim bq_TRUTH_TABLE(bq_TRUTH_TABLE_END)
        ReDim bq_TRUTH_TABLE_Status(bq_TRUTH_TABLE_END)

        ' Sorting after sizing is safe to reorder because the sizes depend only on the count, not
        ' the order.
        SORT_or_TRANSPOSE_SYMBOL_TABLE(spec, bq_SORT_SYMBOL_Order, bq_SYMBOL_ARRAY, bq_SYMBOL_CTR)
        ' Reports unbalanced parentheses left over from the right-hand side and resets the count.
        CHECK_AND_CLEAR_PAREN_COUNT(spec, bq_ERROR_COUNT, bq_text_io_col)
    End Sub

    ''' <summary>
    ''' Complements the function by flipping both the polarity flag and each table entry, so the two
    ''' stay in step; applying it twice restores both.
    ''' </summary>
    Sub COMPLEMENT_TRUTH_TABLE(ByRef bq_FUNCTION_NAME_1_ACTIVE As Boolean,
                                ByRef bq_TRUTH_TABLE() As SByte,
        ByRef bq_TRUTH_TABLE_END As Integer)
        bq_FUNCTION_NAME_1_ACTIVE = Not bq_FUNCTION_NAME_1_ACTIVE
        For bq_TRUTH_TABLE_ctr = 0 To bq_TRUTH_TABLE_END
            ' Entries equal to Lx are left unchanged; every other entry is XORed with 1, so 0 and
            ' 1 swap.
            If bq_TRUTH_TABLE(bq_TRUTH_TABLE_ctr) <> Lx Then
                bq_TRUTH_TABLE(bq_TRUTH_TABLE_ctr) =
                    bq_TRUTH_TABLE(bq_TRUTH_TABLE_ctr) Xor 1
            End If
        Next bq_TRUTH_TABLE_ctr
    End Sub
End Module
