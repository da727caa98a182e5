''' <summary>
''' Turns a text truth-table specification into an indexed output table, optional per-signal vectors
''' and, for the BEQ tool, an Espresso input file. BUILD_SYMBOL_TABLE_TT reads the header line of
''' names and sizes bq_TRUTH_TABLE and bq_TRUTH_TABLE_Status, so it must run before
''' BUILD_TRUTH_TABLE_FROM_TT, which fills those arrays from the rows that follow. The caller's
''' state is shared through ByRef parameters. Rows may use x or - as don't care and are expanded to
''' every matching table entry, and a conflicting row is reported against the line that first set
''' the entry. Check_01X and SemiColon_before_Comment are per-line checks that stop where a ' or //
''' comment begins.
''' </summary>
Module BEQ_TT
    ''' <summary>
    ''' Reads the header line of whitespace-separated names: every word but the last becomes an
    ''' input symbol, and the last is the function (output) name. On a duplicate name it reports an
    ''' error and returns before the symbol table is built or the truth-table arrays are resized.
    ''' </summary>
    Sub BUILD_SYMBOL_TABLE_TT(ByRef spec As SpecRecord_h.SpecRecord, ByRef bq_BOOLEAN_OPERATOR_INTERNAL As String, ByRef bq_ERROR_COUNT As Integer, ByRef bq_FUNCTION_NAME As String, ByRef bq_FUNCTION_NAME_1_ACTIVE As Boolean, ByRef bq_FUNCTION_NAME_ASSIGN As String, ByRef bq_SORT_SYMBOL_Order() As SByte, ByRef bq_Source() As SYN_SrcRecord_h.SrcRecord, ByRef bq_SYMBOL_ARRAY() As String, ByRef bq_SYMBOL_CTR As SByte, ByRef bq_text_io_col As Integer, ByRef bq_TRUTH_TABLE() As SByte, ByRef bq_TRUTH_TABLE_END As Integer, ByRef bq_TRUTH_TABLE_Status() As Integer)
        Dim se_ctr, ptr, source_ctr As Integer
        For ptr = 0 To UBound(bq_Source)
            bq_Source(ptr).Initialize()
        Next
        'begin procedure "SYMBOL_NAMES"
        bq_SYMBOL_CTR = -1
        SYN_Get_word.SKIP_LEADING_SPACES_and_TABS(spec, False, True, False)
        Dim work_ln_new As String
        work_ln_new = Trim(SYN_Get_word.GET_NEXT_LINE(spec, True, True))
        work_ln_new = SYN_Convert.Single_Space(work_ln_new)
        Dim w() As String = Split(work_ln_new, " ")
        ' Pairwise comparison over all words, the output name included, so an input may not share
        ' the output's name either.
        For se_ctr = 0 To UBound(w) - 1
            For source_ctr = se_ctr + 1 To UBound(w)
                If w(se_ctr) = w(source_ctr) Then
                    bq_PUT_ERROR_AT_LINE(spec, "Duplicate Variable Name " & Chr(34) & w(se_ctr) & Chr(34), bq_ERROR_COUNT, bq_text_io_col) : Exit Sub
                End If
            Next
        Next
        bq_FUNCTION_NAME = w(UBound(w))
        ' A numeric output name is reported but processing goes on, unlike the duplicate case.
        If IsNumeric(bq_FUNCTION_NAME) Then bq_PUT_ERROR_AT_LINE(spec, "Variable Name is a number", bq_ERROR_COUNT, bq_text_io_col)
        ' A leading / or ! is stripped from the output name and recorded by clearing
        ' bq_FUNCTION_NAME_1_ACTIVE.
        If Left(bq_FUNCTION_NAME, 1) = "/" Or Left(bq_FUNCTION_NAME, 1) = "!" Then
            bq_FUNCTION_NAME = Mid(bq_FUNCTION_NAME, 2)
            bq_FUNCTION_NAME_1_ACTIVE = False
        Else
            bq_FUNCTION_NAME_1_ACTIVE = True
        End If
        bq_FUNCTION_NAME_ASSIGN = Chr(32)
        For se_ctr = 0 To UBound(w) - 1
            BEQ_SUB.ADD_TO_SYMBOL_TABLE(spec, w(se_ctr), bq_BOOLEAN_OPERATOR_INTERNAL, bq_ERROR_COUNT, bq_FUNCTION_NAME, bq_SYMBOL_ARRAY, bq_SYMBOL_CTR, bq_text_io_col)
        Next
        ' The table size comes from BIT_ARRAY indexed by the input count; bq_SYMBOL_CTR is the
        ' zero-based last symbol index, so three inputs give bq_SYMBOL_CTR = 2 and index 3.
        bq_TRUTH_TABLE_END = BIT_ARRAY(bq_SYMBOL_CTR + 1) - 1 'Upper truth table index
        ReDim bq_TRUTH_TABLE(0 To bq_TRUTH_TABLE_END)
        ReDim bq_TRUTH_TABLE_Status(0 To bq_TRUTH_TABLE_END)
        ' Sorting must come after sizing but before the names are copied into bq_Source, which
        ' takes the final symbol order.
        BEQ_SUB.SORT_or_TRANSPOSE_SYMBOL_TABLE(spec, bq_SORT_SYMBOL_Order, bq_SYMBOL_ARRAY, bq_SYMBOL_CTR)
        For se_ctr = 0 To UBound(w) - 1
            ' Input names fill bq_Source from xstimFirst in reverse symbol-array order, so the
            ' last symbol lands at xstimFirst.
            bq_Source(xstimFirst + se_ctr).Name_ = bq_SYMBOL_ARRAY(bq_SYMBOL_CTR - se_ctr)
        Next
        bq_Source(OUT_sig).Name_ = bq_FUNCTION_NAME
    End Sub
    ''' <summary>
    ''' Case-insensitive; only 0 and 1 give defined levels, and x, - or any other character gives
    ''' Lx.
    ''' </summary>
    Private Function Char_To_Level(ByRef spec As SpecRecord_h.SpecRecord, ByVal char_in As String) As Integer
        Select Case LCase(char_in)
            Case "0" : Return L0
            Case "1" : Return L1
            Case "x" : Return Lx
            Case "-" : Return Lx
            Case Else : Return Lx
        End Select
    End Function
    ''' <summary>
    ''' Reads rows until a blank line or a row ending in ";" (a lone ";" ends without adding a row).
    ''' Each row is inputs then one output character. Entries not set by any row default to L0
    ''' afterwards. With bq_put_enable False, conflicts and redundant rows are not reported and the
    ''' earlier value is kept.
    ''' </summary>
    Sub BUILD_TRUTH_TABLE_FROM_TT(ByRef spec As SpecRecord_h.SpecRecord, ByRef bq_ERROR_COUNT As Integer, ByRef bq_FUNCTION_NAME As String, ByRef bq_FUNCTION_NAME_1_ACTIVE As Boolean, ByRef bq_SORT_SYMBOL_Order() As SByte, ByRef bq_Source() As SYN_SrcRecord_h.SrcRecord, ByRef bq_SYMBOL_ARRAY() As String, ByRef bq_SYMBOL_CTR As SByte, ByRef bq_text_io_col As Integer, ByRef bq_TRUTH_TABLE() As SByte, ByRef bq_TRUTH_TABLE_END As Integer, ByRef bq_TRUTH_TABLE_Status() As Integer, Optional ByVal bq_put_enable As Boolean = True)
        Dim TRUTH_TABLE_ptr, STATE_ctr, truth_vector_length As Integer
        Dim espresso_file_num As Integer
        Dim Expected_cmnt_path, String_in, VAR_VAL_In, VAR_VAL_Out As String
        Dim STATE_ctr_Expected, STATE_ctr_Actual, LEVEL_In, bit_ctr As Integer
        Dim char_in As Integer
        Dim Covered_bit As Boolean
        Dim symbols_string As System.Text.StringBuilder
        For TRUTH_TABLE_ptr = 0 To bq_TRUTH_TABLE_END
            ' -2 marks an entry no row has set yet; the status array later holds the source line
            ' that set each entry.
            bq_TRUTH_TABLE(TRUTH_TABLE_ptr) = -2
            bq_TRUTH_TABLE_Status(TRUTH_TABLE_ptr) = -2
        Next
        STATE_ctr_Actual = 0  'State_ctr precedes initialization, since the 1st input line is #1.
        String_in = ""
        Expected_cmnt_path = False

        ' The capacity is only an initial size; the builder grows past it if needed.
        symbols_string = New System.Text.StringBuilder("", 100000)

        If spec.app = SYN_e_h.apptool.BEQ Then symbols_string.Append(BEQ_Espresso.BUILD_Espresso_Header(spec, bq_FUNCTION_NAME, bq_FUNCTION_NAME_1_ACTIVE, bq_SYMBOL_ARRAY, bq_SYMBOL_CTR))
        ' begin procedure "BUILD_TRUTH_TABLE" 
        While 1 'terminated explicitly within
            SYN_Get_word.SKIP_LEADING_SPACES_and_TABS(spec, False, True, True)
            Dim work_ln_new As String
            work_ln_new = SYN_Get_word.GET_NEXT_LINE(spec, True, True)
            ' Counted before the end checks, so the counter is the 1-based row number used as the
            ' vector index for this row.
            STATE_ctr_Actual = STATE_ctr_Actual + 1
            ' All spaces are removed, so "1 0 x 1" and "10x1" are read alike.
            work_ln_new = Replace(work_ln_new, " ", "")
            If Len(work_ln_new) <= 0 Then Exit While
            If Right(work_ln_new, 1) = ";" Then
                Expected_cmnt_path = True
                If Len(work_ln_new) <= 1 Then Exit While
                String_in = Left(work_ln_new, Len(work_ln_new) - 1)
            Else
                String_in = work_ln_new
            End If
            ' Length must be input count plus one output character; with three inputs
            ' (bq_SYMBOL_CTR = 2) a row needs 4 characters, the number the message reports.
            If Len(String_in) <> bq_SYMBOL_CTR + 1 + 1 Then
                bq_PUT_ERROR_AT_LINE(spec, "The number of variable names (" & bq_SYMBOL_CTR + 2 & ") is not equal to the number of states", bq_ERROR_COUNT, bq_text_io_col)
                Exit While
            End If
            If spec.SORT_NAMES Then
                VAR_VAL_In = String_in
                ' Only the input columns are permuted in place: column i takes the character from
                ' original column bq_SORT_SYMBOL_Order(i). The output column stays last.
                For STATE_ctr = 0 To bq_SYMBOL_CTR : Mid(String_in, STATE_ctr + 1, 1) = Mid(VAR_VAL_In, bq_SORT_SYMBOL_Order(STATE_ctr) + 1, 1) : Next
            End If
            String_in = LCase(String_in)
            ' The Espresso line is written with - for don't care and a space before the output,
            ' then x is restored for the internal parsing below.
            String_in = Replace(String_in, "x", "-")
            If spec.app = SYN_e_h.apptool.BEQ Then symbols_string.Append(Left(String_in, Len(String_in) - 1) + " " + Right(String_in, 1) + vbCrLf)
            String_in = Replace(String_in, "-", "x")
            ' Vectors are kept only for a synthesis spec whose input count fits the stimulus
            ' limit; later rows append at the same position counter.
            If spec.SYN_SPEC And bq_SYMBOL_CTR + 1 <= Number_of_Xstims_max Then
                'build array source (2)
                For bit_ctr = 1 To Len(String_in) - 1
                    bq_Source(xstimFirstMinus1 + bit_ctr).Vector(STATE_ctr_Actual) = Char_To_Level(spec, Mid(String_in, bit_ctr, 1))
                Next
                bq_Source(OUT_sig).Vector(STATE_ctr_Actual) = Char_To_Level(spec, Mid(String_in, Len(String_in), 1))
                For bit_ctr = 1 To Len(String_in) - 1
                    ' A -1 is written one slot past the current row to end each vector; the next
                    ' row overwrites it. Vector_length equals the rows stored so far.
                    bq_Source(xstimFirstMinus1 + bit_ctr).Vector(STATE_ctr_Actual + 1) = -1
                    bq_Source(xstimFirstMinus1 + bit_ctr).Vector_length = STATE_ctr_Actual
                Next
                bq_Source(OUT_sig).Vector(STATE_ctr_Actual + 1) = -1
                bq_Source(OUT_sig).Vector_length = STATE_ctr_Actual
            End If
            ' Builds a mask of the input positions holding 0 or 1. Column bit_ctr maps to bit
            ' Len-1-bit_ctr, so the leftmost input is the highest bit; for inputs "1x0" bits 2 and
            ' 0 are set.
            STATE_ctr_Expected = 0
            For bit_ctr = 1 To Len(String_in)
                char_in = Char_To_Level(spec, Mid(String_in, bit_ctr, 1))
                If (char_in = L0 Or char_in = L1) AndAlso bit_ctr < Len(String_in) Then SET_BIT(Len(String_in) - 1 - bit_ctr, STATE_ctr_Expected)
            Next
            VAR_VAL_Out = Mid(String_in, Len(String_in), 1)
            VAR_VAL_In = Left(String_in, Len(String_in) - 1)
            LEVEL_In = SYN_Convert.Binary_to_Decimal(VAR_VAL_In)
            Covered_bit = False
            ' A row without don't cares fills exactly one entry; the first row to set it wins, and
            ' Status keeps its source line for later conflict messages.
            If InStr(VAR_VAL_In, "x") = 0 Then
                If bq_TRUTH_TABLE(LEVEL_In) = -2 Then
                    bq_TRUTH_TABLE(LEVEL_In) = Char_To_Level(spec, VAR_VAL_Out)
                    bq_TRUTH_TABLE_Status(LEVEL_In) = spec.curr_line + spec.line_number_offset
                    Covered_bit = True
                ElseIf bq_TRUTH_TABLE(LEVEL_In) <> Char_To_Level(spec, VAR_VAL_Out) Then
                    If bq_put_enable Then bq_PUT_ERROR_AT_LINE(spec, "Line " & bq_TRUTH_TABLE_Status(LEVEL_In) & " in the Input truth table conflicts with " & Chr(34) & VAR_VAL_In & " " & VAR_VAL_Out & Chr(34), bq_ERROR_COUNT, bq_text_io_col) : Exit Sub
                End If
            Else
                ' Every table index whose defined bits agree with LEVEL_In is matched, so the x
                ' positions take both values. With mask 5, indices differing from LEVEL_In only in
                ' bit 1 are filled. bit_ctr is reused here as the table index.
                For bit_ctr = 0 To bq_TRUTH_TABLE_END
                    If (((bit_ctr Xor LEVEL_In) And STATE_ctr_Expected) = 0) Then 'trying to see if this row has a don't care in a bit that would affect the row.
                        If bq_TRUTH_TABLE(bit_ctr) = -2 Then
                            bq_TRUTH_TABLE(bit_ctr) = Char_To_Level(spec, VAR_VAL_Out)
                            bq_TRUTH_TABLE_Status(bit_ctr) = spec.curr_line + spec.line_number_offset
                            Covered_bit = True
                        ElseIf bq_TRUTH_TABLE(bit_ctr) <> Char_To_Level(spec, VAR_VAL_Out) Then
                            If bq_put_enable Then bq_PUT_ERROR_AT_LINE(spec, "Line " & bq_TRUTH_TABLE_Status(bit_ctr) & " in the Input Truth Table conflicts with " & Chr(34) & VAR_VAL_In & " " & VAR_VAL_Out & Chr(34), bq_ERROR_COUNT, bq_text_io_col) : Exit Sub
                        End If
                    End If
                Next
            End If
            ' Not covered means every entry the row matched already held the same output, so the
            ' row adds nothing; this message does not add to the error count.
            If Not Covered_bit And bq_put_enable Then bq_PUT_AT_LINE(spec, "Input truth table row is redundant with one or more previous rows", bq_text_io_col)
            If Expected_cmnt_path Then Exit While
        End While
        ' Entries no row set become L0. In the vector case each such entry is appended as an extra
        ' state: the index rendered as an input string followed by output 0.
        For TRUTH_TABLE_ptr = 0 To bq_TRUTH_TABLE_END
            If bq_TRUTH_TABLE(TRUTH_TABLE_ptr) = -2 Then
                bq_TRUTH_TABLE(TRUTH_TABLE_ptr) = L0
                If spec.SYN_SPEC And bq_SYMBOL_CTR + 1 <= Number_of_Xstims_max Then
                    String_in = SYN_Convert.Decimal_to_Binary(TRUTH_TABLE_ptr, True, bq_SYMBOL_CTR + 1) + "0"
                    ' Appends after the last stored state, so default rows follow the user rows in
                    ' index order.
                    truth_vector_length = bq_Source(OUT_sig).Vector_length + 1
                    For bit_ctr = 1 To Len(String_in) - 1
                        bq_Source(xstimFirstMinus1 + bit_ctr).Vector(truth_vector_length) = Char_To_Level(spec, Mid(String_in, bit_ctr, 1))
                    Next
                    bq_Source(OUT_sig).Vector(truth_vector_length) = Char_To_Level(spec, Mid(String_in, Len(String_in), 1))
                    For bit_ctr = 1 To Len(String_in) - 1
                        bq_Source(xstimFirstMinus1 + bit_ctr).Vector(truth_vector_length + 1) = -1
                        bq_Source(xstimFirstMinus1 + bit_ctr).Vector_length = truth_vector_length
                    Next
                    bq_Source(OUT_sig).Vector(truth_vector_length + 1) = -1
                    bq_Source(OUT_sig).Vector_length = truth_vector_length
                End If
            End If
        Next
        If spec.app = SYN_e_h.apptool.BEQ Then
            ' The builder now holds the header, one line per row and the ".e" end marker, and is
            ' written in a single Print.
            symbols_string.Append(".e" & vbCrLf)
            espresso_file_num = FreeFile()
            FileOpen(espresso_file_num, Espresso_Input_File_PathName, OpenMode.Output)
            Print(espresso_file_num, symbols_string.ToString())
            FileClose(espresso_file_num)
        End If
    End Sub
    ''' <summary>
    ''' Returns the first character, before any comment, that is not a space, tab, 0, 1, x, X or -;
    ''' an empty result means the line is valid.
    ''' </summary>
    Function Check_01X(ByRef in_str As String) As String
        Dim esc_ctr, last_non_blank As Integer
        Dim char_tested As String
        last_non_blank = String_wo_Comments_Last(in_str)
        For esc_ctr = 1 To last_non_blank
            char_tested = Mid(in_str, esc_ctr, 1)
            If InStr(" 01xX-", char_tested) >= 1 Or char_tested = Chr(9) Then Continue For Else Return (char_tested)
        Next
        Return "" 'means that no invalid characters were encountered.
    End Function
    Function SemiColon_before_Comment(ByRef in_str As String) As Boolean
        'returns TRUE if a ";" char in in_str comes before a comment starts, FALSE if no ";" found before a comment starts,
        Dim esc_ctr, last_non_blank As Integer
        Dim char_tested As String
        ' Only the part before a ' or // comment is searched, so a ";" inside a comment does not
        ' count.
        last_non_blank = String_wo_Comments_Last(in_str)
        For esc_ctr = 1 To last_non_blank
            char_tested = Mid(in_str, esc_ctr, 1)
            If char_tested = ";" Then Return True
        Next
        Return False 'means that no semi-colon was found
    End Function
    ''' <summary>
    ''' Uses the earlier of the first ' and the first //, and returns the length of the text before
    ''' it, trailing spaces included; with no comment it returns Len. For "10x1 ' n" the ' is at 6,
    ''' giving 5.
    ''' </summary>
    Private Function String_wo_Comments_Last(ByRef in_str As String) As Integer
        'returns index of end of in_str before comments start.
        If in_str = "" Then Return (0)
        Dim esc_ctr, esc_ctr1 As Integer
        Dim last_non_blank As Integer = Len(in_str) + 1
        esc_ctr = InStr(in_str, "'")
        If esc_ctr >= 1 And last_non_blank > esc_ctr Then last_non_blank = esc_ctr
        esc_ctr1 = InStr(in_str, "//")
        If esc_ctr1 >= 1 And last_non_blank > esc_ctr1 Then last_non_blank = esc_ctr1
        Return last_non_blank - 1
    End Function
End Module
