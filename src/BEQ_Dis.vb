' Formats Boolean-function results as text and sends all of it through one buffered output
' channel. Every routine writes through bq_put_mgr and bq_put_line_mgr. These append to the shared
' bq_StrBuffer, keep the caller's bq_text_io_col current, and write the buffer to
' bq_Output_FileNumber once it passes bq_StrBuf_char_cnt_Max characters. DISPLAY_TRUTH_TABLE_ful
' and DISPLAY_MIN_TERMS indent by a prefix width that only DISPLAY_ECHO_INPUT sets, so calling it
' first keeps their layout in step. The other routines print a truth table as aligned columns or
' as a spec block, print an equation from the Espresso result file or from min-term masks, or copy
' the result file as is.
Option Explicit On
Option Strict On

Module BEQ_DIS

    ''' <summary>
    ''' Counts the characters appended to bq_StrBuffer since the last write to the file. It is
    ''' compared with bq_StrBuf_char_cnt_Max after every append and reset to 0 on each write.
    ''' </summary>
    Friend bq_StrBuf_char_count As Integer = 0
    ''' <summary>
    ''' This is a threshold, not a hard cap: a write happens only once the count goes above it, so
    ''' the buffer can hold this many characters plus the length of the last string appended.
    ''' </summary>
    Private Const bq_StrBuf_char_cnt_Max As Integer = 1000
    ''' <summary>
    ''' Shared by bq_put_mgr and bq_put_line_mgr. Text below the threshold stays here, since nothing
    ''' in this module writes out a buffer that has not passed the limit; the initial capacity of
    ''' twice the threshold leaves room for the overshoot.
    ''' </summary>
    Friend bq_StrBuffer As New System.Text.StringBuilder("", 2 * bq_StrBuf_char_cnt_Max)

    ''' <summary>
    ''' Set only by DISPLAY_ECHO_INPUT and read by DISPLAY_TRUTH_TABLE_ful and DISPLAY_MIN_TERMS to
    ''' indent past the "(n) " prefix. It keeps its last value when no prefix is printed.
    ''' </summary>
    Private bq_Eqn_TTable_count_width As Integer ' # PRINTED LENGTH OF ITEM COUNT NUMBER STRING
    ''' <summary>
    ''' Holds the length of each NOT_OP entry, used to pad uncomplemented variables and align
    ''' columns. All four arrays are indexed by spec.OPERATOR_FORMAT, so that value must be 0 to 3.
    ''' </summary>
    Private ReadOnly NOT_OP_LEN() As Integer = New Integer() {4, 1, 1, 1}
    Private ReadOnly NOT_OP() As String = New String() {"not ", "/", "!", "!"}
    Private ReadOnly AND_OP() As String = New String() {"and", "*", "&", "&&"}
    ''' <summary>
    ''' For formats 1 and 2 the OR text already ends in a space, so callers that append another
    ''' space put two spaces after it.
    ''' </summary>
    Private ReadOnly OR_OP() As String = New String() {"or", "+ ", "# ", "||"}

    ''' <summary>
    ''' Prints the "(n) " entry number when the entry is an equation or a truth table, then
    ''' optionally echoes the input text character by character, indenting each continuation line.
    ''' </summary>
    Friend Sub DISPLAY_ECHO_INPUT(ByVal in_str As String, ByVal enable_echo As Boolean, ByVal bq_Eqn_TT_count As Integer, ByVal bq_Equation_input As Boolean, ByRef bq_text_io_col As Integer, ByVal bq_Truth_Table_input As Boolean)

        Dim loop_ctr1 As Integer
        If bq_Equation_input Or bq_Truth_Table_input Then
            ' For entry 12 this is "(12) ", so the recorded width is 5.
            Dim number_string As String = "(" & bq_Eqn_TT_count & ") "
            bq_put_mgr(number_string, bq_text_io_col)
            bq_Eqn_TTable_count_width = Len(number_string)
        End If
        If enable_echo Then
            Dim ch_ As String
            For loop_ctr1 = 1 To Len(in_str)
                ch_ = Mid(in_str, loop_ctr1, 1)
                bq_put_mgr(ch_, bq_text_io_col)
                If ch_ = Chr(10) Then
                    ' Len(CStr(n)) + 3 equals the width of "(n) ": for n = 12 it pads 5 spaces, so
                    ' echoed continuation lines line up under the first.
                    bq_put_mgr(Space(Len(CStr(bq_Eqn_TT_count)) + 3), bq_text_io_col)
                End If
            Next loop_ctr1
            ' Ends the echoed line, which also resets the column to 1 for the next routine.
            bq_put_line_mgr("", bq_text_io_col)
        End If
    End Sub

    ''' <summary>
    ''' Copies the Espresso result file to the output line by line, taking Input_Array entries 1 to
    ''' InArray_LineNumber after ReadFile.
    ''' </summary>
    Friend Sub DISPLAY_TRUTH_TABLE_PLA(ByRef bq_text_io_col As Integer)

        ReadFile(Espresso_Output_File_PathName)
        Dim loop_ctr1 As Integer
        For loop_ctr1 = 1 To InArray_LineNumber
            bq_put_line_mgr((Input_Array(loop_ctr1)), bq_text_io_col)
        Next loop_ctr1
    End Sub

    ''' <summary>
    ''' Prints the truth table as a heading of symbol names and the function name, then one row per
    ''' entry: a digit for each symbol, then the function value.
    ''' </summary>
    Friend Sub DISPLAY_TRUTH_TABLE_ful(ByRef spec As SpecRecord_h.SpecRecord, ByRef bq_FUNCTION_NAME As String, ByRef bq_FUNCTION_NAME_1_ACTIVE As Boolean, ByRef bq_SYMBOL_ARRAY() As String, ByRef bq_SYMBOL_CTR As SByte, ByRef bq_text_io_col As Integer, ByRef bq_TRUTH_TABLE() As SByte, ByRef bq_TRUTH_TABLE_END As Integer, ByVal bq_Truth_Table_input As Boolean, ByRef bq_TRUTH_TABLE_Status() As Integer)

        Dim start_col(bq_SYMBOL_CTR) As Integer
        Dim symbol_Column_end As Integer
        Dim center_col(bq_SYMBOL_CTR) As Integer
        Dim sub_ctr As Integer
        Dim loop_ctr1 As Integer
        Dim main_ctr As Integer
        Dim StrBuffer As New System.Text.StringBuilder("", 500)

        ' Columns are 1-based and start just past the "(n) " prefix; symbols are laid out from the
        ' highest index down, each taking its name length plus two spaces. Example: with width 5,
        ' symbol 1 "ab" and symbol 0 "c" start at 6 and 10, with centres at 7 and 10.
        sub_ctr = bq_Eqn_TTable_count_width + 1
        For loop_ctr1 = bq_SYMBOL_CTR To 0 Step -1
            start_col(loop_ctr1) = sub_ctr
            center_col(loop_ctr1) = start_col(loop_ctr1) + Len(bq_SYMBOL_ARRAY(loop_ctr1)) \ 2
            sub_ctr = sub_ctr + Len(bq_SYMBOL_ARRAY(loop_ctr1)) + 2
        Next loop_ctr1

        ' Up to 10 symbols get the aligned layout; with more, names are separated by single spaces
        ' and digits run together.
        If bq_SYMBOL_CTR + 1 <= 10 Then

            For loop_ctr1 = bq_SYMBOL_CTR To 0 Step -1
                ' Padding is cut from a 51-space literal, so gaps wider than 51 are shortened. The
                ' current column must not be past the target, because Left rejects a negative
                ' length.
                StrBuffer.Append(Left("                                                   ", (start_col(loop_ctr1) - bq_text_io_col)) & bq_SYMBOL_ARRAY(loop_ctr1))
                ' The text goes to a local builder rather than through bq_put_mgr, so the column
                ' is tracked by hand here.
                bq_text_io_col = start_col(loop_ctr1) + Len(bq_SYMBOL_ARRAY(loop_ctr1))
            Next loop_ctr1
            ' The function column begins three spaces after the last symbol name; rows use it to
            ' centre the function value.
            symbol_Column_end = bq_text_io_col + 2 + 1
            StrBuffer.Append(Left("                                                   ", (symbol_Column_end - bq_text_io_col)))
            If Not bq_FUNCTION_NAME_1_ACTIVE Then
                ' An active-low function is shown with its NOT prefix.
                StrBuffer.Append(NOT_OP(spec.OPERATOR_FORMAT))
            End If
            StrBuffer.Append(bq_FUNCTION_NAME)

        Else

            For loop_ctr1 = bq_SYMBOL_CTR To 0 Step -1
                StrBuffer.Append(bq_SYMBOL_ARRAY(loop_ctr1) & " ")
            Next loop_ctr1
            If Not bq_FUNCTION_NAME_1_ACTIVE Then
                StrBuffer.Append(NOT_OP(spec.OPERATOR_FORMAT))
            End If
            StrBuffer.Append(bq_FUNCTION_NAME)

        End If

        ' Writing the heading resets the column to 1, so each row's padding below is measured from
        ' column 1.
        bq_put_line_mgr((StrBuffer.ToString), bq_text_io_col)

        ' display table
        For main_ctr = 0 To (bq_TRUTH_TABLE_END)
            If (bq_SYMBOL_CTR + 1) <= 10 Then
                ' The builder is reused for every row, so it is cleared first.
                StrBuffer.Remove(0, StrBuffer.Length)
                For loop_ctr1 = bq_SYMBOL_CTR To 0 Step -1
                    ' Each digit sits under the centre of its symbol name; the column after the
                    ' digit becomes the base for the next gap.
                    StrBuffer.Append(Left("                                                   ", (center_col(loop_ctr1) - bq_text_io_col)))
                    ' bq_BIT_SET gets the symbol index and the row number, so the highest-index
                    ' column takes the leftmost digit.
                    If bq_BIT_SET(loop_ctr1, main_ctr) Then
                        StrBuffer.Append("1")
                    Else
                        StrBuffer.Append("0")
                    End If
                    bq_text_io_col = center_col(loop_ctr1) + 1
                Next loop_ctr1

                If bq_FUNCTION_NAME_1_ACTIVE Then
                    ' Centres the value under the function name; an active-low name counts its NOT
                    ' prefix too. Example: with function column 15 and name "f", the target is 15
                    ' when active high, and 15 + (4 + 1) \ 2 = 17 with the "not " prefix.
                    StrBuffer.Append(Left("                                                   ", symbol_Column_end + Len(bq_FUNCTION_NAME) \ 2 - bq_text_io_col))
                Else
                    StrBuffer.Append(Left("                                                   ", symbol_Column_end + (NOT_OP_LEN(spec.OPERATOR_FORMAT) + Len(bq_FUNCTION_NAME)) \ 2 - bq_text_io_col))
                End If

                ' L1 and L0 print as 1 and 0; any other level prints as x.
                If bq_TRUTH_TABLE(main_ctr) = L1 Then
                    StrBuffer.Append("1")
                ElseIf bq_TRUTH_TABLE(main_ctr) = L0 Then
                    StrBuffer.Append("0")
                Else
                    StrBuffer.Append("x")
                End If

                ' The last row ends with a semicolon.
                If main_ctr = bq_TRUTH_TABLE_END Then
                    StrBuffer.Append(";")
                End If

                If bq_Truth_Table_input Then
                    ' Status -2 marks a row that the input left unspecified; it is checked only
                    ' for truth-table input.
                    If bq_TRUTH_TABLE_Status(main_ctr) = -2 Then
                        StrBuffer.Append("  ' unspecified")
                    End If
                End If

                bq_put_line_mgr((StrBuffer.ToString), bq_text_io_col)

            Else

                ' In the packed layout all symbol digits run together, followed by a space and the
                ' function value.
                StrBuffer.Remove(0, StrBuffer.Length)
                For loop_ctr1 = bq_SYMBOL_CTR To 0 Step -1
                    If bq_BIT_SET(loop_ctr1, main_ctr) Then
                        StrBuffer.Append("1")
                    Else
                        StrBuffer.Append("0")
                    End If
                Next loop_ctr1

                If bq_TRUTH_TABLE(main_ctr) = L1 Then
                    StrBuffer.Append(" 1")
                ElseIf bq_TRUTH_TABLE(main_ctr) = L0 Then
                    StrBuffer.Append(" 0")
                Else
                    StrBuffer.Append(" x")
                End If

                If main_ctr = bq_TRUTH_TABLE_END Then
                    StrBuffer.Append(";")
                End If

                If bq_Truth_Table_input Then
                    If bq_TRUTH_TABLE_Status(main_ctr) = -2 Then
                        StrBuffer.Append("  ' unspecified")
                    End If
                End If

                bq_put_line_mgr((StrBuffer.ToString), bq_text_io_col)

            End If
        Next main_ctr

    End Sub

    ''' <summary>
    ''' Writes the table as a spec block: fixed heading lines, then an IN_OUT_SIGNALS section with
    ''' one line per input and one for the function, each holding a name and a value vector, then
    ''' END_of_SPEC.
    ''' </summary>
    Friend Sub DISPLAY_TRUTH_TABLE_SYN(ByRef spec As SpecRecord_h.SpecRecord, ByVal bq_Equation_input As Boolean, ByRef bq_FUNCTION_NAME As String, ByRef bq_FUNCTION_NAME_1_ACTIVE As Boolean, ByRef bq_Source() As SYN_SrcRecord_h.SrcRecord, ByRef bq_SYMBOL_ARRAY() As String, ByRef bq_SYMBOL_CTR As SByte, ByRef bq_text_io_col As Integer, ByRef bq_TRUTH_TABLE() As SByte, ByRef bq_TRUTH_TABLE_END As Integer, ByVal bq_Truth_Table_input As Boolean)

        '# RECEIVES SIMPLE TRUTH TABLE FORM AND OUTPUTS IT IN SYNOP SPEC FORMAT;

        Dim loop_ctr1 As Integer
        Dim ctr1 As Integer
        Dim loop_ctr2 As Integer
        Dim ctr4 As Integer
        Dim local_string As String
        ' Starts at the function name length and grows to the longest symbol name, so every vector
        ' starts in the same column.
        Dim Largest_Name_ As Integer = Len(bq_FUNCTION_NAME)
        Dim l As String

        l = ""
        bq_put_line_mgr((l), bq_text_io_col)
        l = "PARTS"
        bq_put_line_mgr((l), bq_text_io_col)
        l = ""
        bq_put_line_mgr((l), bq_text_io_col)
        l = "OPTIONS Solution_simple"
        bq_put_line_mgr((l), bq_text_io_col)
        l = ""
        bq_put_line_mgr((l), bq_text_io_col)
        l = "IN_OUT_SIGNALS"
        bq_put_line_mgr((l), bq_text_io_col)

        For loop_ctr1 = bq_SYMBOL_CTR To 0 Step -1
            If Len(bq_SYMBOL_ARRAY(loop_ctr1)) > Largest_Name_ Then Largest_Name_ = Len(bq_SYMBOL_ARRAY(loop_ctr1))
        Next loop_ctr1

        If bq_Equation_input Then
            For loop_ctr1 = bq_SYMBOL_CTR To 0 Step -1
                ' Names start at column NOT_OP_LEN + 2, and vectors start two columns past the
                ' longest name, leaving room for the active-low output name written below.
                bq_set_col_mgr((NOT_OP_LEN(spec.OPERATOR_FORMAT) + 2), bq_text_io_col)
                bq_put_mgr(bq_SYMBOL_ARRAY(loop_ctr1), bq_text_io_col)
                bq_set_col_mgr((NOT_OP_LEN(spec.OPERATOR_FORMAT) + 2 + Largest_Name_ + 2), bq_text_io_col)
                ctr1 = 0
                ' Writes one digit per truth-table row, with a space before every fifth digit, so
                ' 8 rows print as "0101 0011".
                For loop_ctr2 = 0 To (bq_TRUTH_TABLE_END)

                    If ctr1 = 4 Then
                        bq_put_mgr(" ", bq_text_io_col)
                        ctr1 = 0
                    End If
                    If bq_BIT_SET(loop_ctr1, loop_ctr2) Then bq_put_mgr("1", bq_text_io_col) Else bq_put_mgr("0", bq_text_io_col)
                    ctr1 = ctr1 + 1

                Next loop_ctr2
                l = ";"
                ' bq_put_line_mgr adds the semicolon to the current line and then ends it.
                bq_put_line_mgr((l), bq_text_io_col)
            Next loop_ctr1
        ElseIf bq_Truth_Table_input Then
            ' For truth-table input, names and levels come from the bq_Source entries from
            ' xstimFirstMinus1 + 1 onward, one per symbol. Every vector is printed to the length
            ' of the OUT_sig entry.
            For loop_ctr1 = 1 To bq_SYMBOL_CTR + 1
                bq_set_col_mgr((NOT_OP_LEN(spec.OPERATOR_FORMAT) + 2), bq_text_io_col)
                bq_put_mgr(bq_Source(xstimFirstMinus1 + loop_ctr1).Name_, bq_text_io_col)
                bq_set_col_mgr((NOT_OP_LEN(spec.OPERATOR_FORMAT) + 2 + Largest_Name_ + 2), bq_text_io_col)
                ctr1 = 0
                For ctr4 = 1 To bq_Source(OUT_sig).Vector_length
                    If ctr1 = 4 Then
                        bq_put_mgr(" ", bq_text_io_col)
                        ctr1 = 0
                    End If
                    bq_put_mgr(Level_to_String(bq_Source(xstimFirstMinus1 + loop_ctr1).Vector(ctr4)), bq_text_io_col)
                    ctr1 = ctr1 + 1
                Next ctr4
                l = ";"
                bq_put_line_mgr((l), bq_text_io_col)
            Next loop_ctr1
        End If

        If bq_Equation_input Then
            If bq_FUNCTION_NAME_1_ACTIVE Then
                bq_set_col_mgr((NOT_OP_LEN(spec.OPERATOR_FORMAT) + 2), bq_text_io_col)
            Else
                local_string = NOT_OP(spec.OPERATOR_FORMAT)
                ' The spec form needs the name as a single token, so the "not " prefix becomes
                ' "not_".
                If local_string = "not " Then local_string = "not_"
                ' No column is set here; the previous line ended at column 1, so the space and
                ' prefix fill exactly the columns the active-high case pads (5 for "not_", 2 for
                ' "/").
                bq_put_mgr((" " & local_string), bq_text_io_col)
            End If
            bq_put_mgr((bq_FUNCTION_NAME), bq_text_io_col)
            bq_set_col_mgr((NOT_OP_LEN(spec.OPERATOR_FORMAT) + 2 + Largest_Name_ + 2), bq_text_io_col)
            ctr1 = 0
            For ctr4 = 0 To (bq_TRUTH_TABLE_END)
                If ctr1 = 4 Then
                    bq_put_mgr(" ", bq_text_io_col)
                    ctr1 = 0
                End If
                ' Only a stored value of exactly 1 prints as 1; every other value prints as 0.
                If bq_TRUTH_TABLE(ctr4) = 1 Then bq_put_mgr("1", bq_text_io_col) Else bq_put_mgr("0", bq_text_io_col)
                ctr1 = ctr1 + 1
            Next ctr4

        ElseIf bq_Truth_Table_input Then

            If bq_FUNCTION_NAME_1_ACTIVE Then
                bq_set_col_mgr((NOT_OP_LEN(spec.OPERATOR_FORMAT) + 2), bq_text_io_col)
            Else
                local_string = NOT_OP(spec.OPERATOR_FORMAT)
                If local_string = "not " Then local_string = "not_"
                bq_put_mgr((" " & local_string), bq_text_io_col)
            End If
            bq_put_mgr(bq_Source(OUT_sig).Name_, bq_text_io_col)
            bq_set_col_mgr((NOT_OP_LEN(spec.OPERATOR_FORMAT) + 2 + Largest_Name_ + 2), bq_text_io_col)
            ctr1 = 0
            For ctr4 = 1 To bq_Source(OUT_sig).Vector_length
                If ctr1 = 4 Then
                    bq_put_mgr(" ", bq_text_io_col)
                    ctr1 = 0
                End If
                bq_put_mgr(Level_to_String(bq_Source(OUT_sig).Vector(ctr4)), bq_text_io_col)
                ctr1 = ctr1 + 1
            Next ctr4

        End If

        ' Closes the function line, or stands alone when neither input flag is set.
        l = ";"
        bq_put_line_mgr((l), bq_text_io_col)

        l = ""
        bq_put_line_mgr((l), bq_text_io_col)
        l = "END_of_SPEC"
        bq_put_line_mgr((l), bq_text_io_col)

    End Sub

    ''' <summary>
    ''' Writes the function as a sum-of-products equation: the name and assignment text, then one
    ''' product term per line joined by the OR operator, ending with a semicolon.
    ''' </summary>
    Friend Sub DISPLAY_MIN_TERMS(ByRef spec As SpecRecord_h.SpecRecord, ByRef echo_input As Boolean, ByRef bq_FUNCTION_NAME As String, ByRef bq_FUNCTION_NAME_1_ACTIVE As Boolean, ByRef bq_FUNCTION_NAME_ASSIGN As String, ByRef bq_SYMBOL_ARRAY() As String, ByRef bq_SYMBOL_CTR As SByte, ByRef bq_text_io_col As Integer, ByVal bq_TRUTH_TABLE_ALL_0_1_x As String)

        Dim l As String
        Dim in_str As String
        Dim ctr1 As Integer
        Dim first_term_ As Boolean
        Dim first_var_ As Boolean
        Dim bit_done_ As Boolean
        Dim bit_position As Integer
        Dim ctr2 As Integer

        If bq_FUNCTION_NAME_1_ACTIVE Then
            ' The active-high name is shifted right by the NOT prefix length, so it lines up with
            ' an active-low name printed with its prefix.
            bq_set_col_mgr((bq_Eqn_TTable_count_width + 1 + NOT_OP_LEN(spec.OPERATOR_FORMAT)), bq_text_io_col)
        Else
            bq_set_col_mgr((bq_Eqn_TTable_count_width + 1), bq_text_io_col)
            bq_put_mgr(NOT_OP(spec.OPERATOR_FORMAT), bq_text_io_col)
        End If
        bq_put_mgr(bq_FUNCTION_NAME & bq_FUNCTION_NAME_ASSIGN & "= ", bq_text_io_col)

        ' A given result string is printed as is unless echo_input is set. Otherwise the terms
        ' come from the Espresso file when there are symbols, or from the min-term masks when
        ' there are none.
        If Not bq_TRUTH_TABLE_ALL_0_1_x = "" And Not echo_input Then

            bq_put_mgr(bq_TRUTH_TABLE_ALL_0_1_x, bq_text_io_col)

        ElseIf bq_SYMBOL_CTR + 1 > 0 Then

            ReadFile(Espresso_Output_File_PathName)
            bit_done_ = False
            ' A file whose first line is not a ".i" header is copied verbatim on new lines instead
            ' of being parsed.
            If Not (Left(Input_Array(1), 2) = ".i") Then

                l = ""
                bq_put_line_mgr((l), bq_text_io_col)

                For ctr1 = 1 To (InArray_LineNumber)
                    bq_put_line_mgr((Input_Array(ctr1)), bq_text_io_col)
                Next ctr1

            Else

                first_term_ = True
                For ctr1 = 1 To InArray_LineNumber
                    ' A ".e" line ends parsing, and lines are read as terms only after a ".p" line
                    ' has been seen.
                    If Left(Input_Array(ctr1), 2) = ".e" Then Exit For
                    If bit_done_ Then

                        If first_term_ Then
                            first_term_ = False
                        Else
                            l = ""
                            bq_put_line_mgr((l), bq_text_io_col)
                            ' Continuation terms start one column past the end of the function
                            ' name and begin with the OR operator.
                            bq_set_col_mgr((bq_Eqn_TTable_count_width + 1 + NOT_OP_LEN(spec.OPERATOR_FORMAT) + Len(bq_FUNCTION_NAME)), bq_text_io_col)
                            bq_put_mgr(OR_OP(spec.OPERATOR_FORMAT) & " ", bq_text_io_col)
                        End If

                        first_var_ = True
                        ' The last two characters of a term line, the space and the output digit,
                        ' are skipped; '-' positions are skipped too, since only 1 and 0 name a
                        ' variable.
                        For ctr2 = 1 To (Len(Input_Array(ctr1)) - 2)

                            in_str = Mid(Input_Array(ctr1), ctr2, 1)

                            ' # 0: INPUT IS COMPLEMENTED, 1: INPUT IS NON-COMPLEMENTED IN PRODUCT TERM

                            If in_str = "1" Or in_str = "0" Then

                                ' #   PRODUCT TERM NOT EMPTY, APPEND AND OP BETWEEN VARS  #

                                If Not first_var_ Then
                                    bq_put_mgr((" " & AND_OP(spec.OPERATOR_FORMAT) & " "), bq_text_io_col)
                                Else
                                    first_var_ = False
                                End If

                                If in_str = "1" Then
                                    ' Uncomplemented variables are padded with spaces the width of
                                    ' the NOT prefix so that variables line up across terms.
                                    bq_put_mgr((Left("    ", NOT_OP_LEN(spec.OPERATOR_FORMAT))), bq_text_io_col)
                                Else
                                    bq_put_mgr(NOT_OP(spec.OPERATOR_FORMAT), bq_text_io_col)
                                End If
                                ' Position 1 maps to the highest symbol index, matching the input
                                ' order written by BUILD_Espresso_Header. Example: with 3 symbols,
                                ' the line "1-0 1" gives symbol 2 plain and symbol 0 with the NOT
                                ' prefix, joined by AND.
                                bq_put_mgr(bq_SYMBOL_ARRAY(bq_SYMBOL_CTR - ctr2 + 1), bq_text_io_col)

                            End If

                        Next ctr2

                    ElseIf Left(Input_Array(ctr1), 2) = ".p" Then

                        bit_done_ = True
                    End If

                Next ctr1

            End If
        Else
            ' #########################################################
            ' # BUILD SUM OF MIN TERMS STRING FROM MIN TERMS AND BITS #
            ' #########################################################

            first_term_ = True
            ' Terms whose mask is 0 are skipped entirely, with no OR written.
            For ctr1 = 1 To bq_MIN_TERM_CTR

                If bq_MIN_TERM_MASK(ctr1) <> 0 Then

                    If Not first_term_ Then

                        l = ""
                        bq_put_line_mgr((l), bq_text_io_col)
                        bq_set_col_mgr((bq_Eqn_TTable_count_width + 1 + NOT_OP_LEN(spec.OPERATOR_FORMAT) + Len(bq_FUNCTION_NAME)), bq_text_io_col)
                        bq_put_mgr(OR_OP(spec.OPERATOR_FORMAT) & " ", bq_text_io_col)
                    Else
                        first_term_ = False
                    End If

                    first_var_ = True
                    ' Walks bits 15 down to 0: a set mask bit includes symbol bit_position, and
                    ' the same bit in bq_MIN_TERM_BITS chooses plain or complemented. Example:
                    ' mask 5 with bits 4 gives symbol 2 plain and symbol 0 complemented.
                    ' bq_SYMBOL_ARRAY needs an entry for every set mask bit.
                    bit_position = 15
                    Do
                        If bq_BIT_SET(bit_position, bq_MIN_TERM_MASK(ctr1)) Then

                            ' #   PRODUCT TERM NOT EMPTY, APPEND AND OP BETWEEN VARS

                            If Not first_var_ Then
                                bq_put_mgr((" " & AND_OP(spec.OPERATOR_FORMAT) & " "), bq_text_io_col)
                            Else
                                first_var_ = False
                            End If

                            If bq_BIT_SET(bit_position, bq_MIN_TERM_BITS(ctr1)) Then
                                bq_put_mgr((Left("    ", NOT_OP_LEN(spec.OPERATOR_FORMAT))), bq_text_io_col)
                            Else
                                bq_put_mgr(NOT_OP(spec.OPERATOR_FORMAT), bq_text_io_col)
                            End If
                            bq_put_mgr((bq_SYMBOL_ARRAY(bit_position)), bq_text_io_col)
                        End If
                        bit_position = bit_position - 1
                    Loop While Not bit_position < 0
                End If
            Next ctr1

        End If

        ' Every path ends the equation with a semicolon line.
        l = ";"
        bq_put_line_mgr((l), bq_text_io_col)

    End Sub

    Private Sub bq_set_col_mgr(ByVal TOx As Integer, ByRef bq_text_io_col As Integer)
        ' ## SET OUTPUT COLUMN TO " TOx ". IF ALREADY PAST IT, START A NEW LINE ##
        ' ## AND PAD IT UP TO TOx                                              ##

        Dim pad_ctr As Integer
        Dim pad_amount As Integer
        ' Example: column 3 and target 8 pad 5 spaces, and equal values pad none. When the column
        ' is already past the target, a new line is started and TOx - 2 spaces are written.
        pad_amount = TOx - bq_text_io_col

        If pad_amount >= 0 Then
            For pad_ctr = 0 To pad_amount - 1
                bq_put_mgr(" ", bq_text_io_col)
            Next pad_ctr
        Else
            bq_put_line_mgr("", bq_text_io_col)
            For pad_ctr = 0 To TOx - 1 - 1
                bq_put_mgr(" ", bq_text_io_col)
            Next pad_ctr
        End If

    End Sub

    Friend Sub bq_put_mgr(ByVal put_string As String, ByRef bq_text_io_col As Integer)

        ' OUTPUT STRING TO BUFFER, FLUSHED TO FILE bq_Output_FileNumber WHEN FULL //
        ' !! assumes that put_string can be everything on one line                 //

        bq_text_io_col = bq_text_io_col + Len(put_string)
        bq_StrBuffer.Append(put_string)
        bq_StrBuf_char_count += Len(put_string)
        ' The write happens only after the count goes above the limit. Print adds no line ending,
        ' so line breaks come only from bq_put_line_mgr.
        If bq_StrBuf_char_count > bq_StrBuf_char_cnt_Max Then
            Print(bq_Output_FileNumber, bq_StrBuffer.ToString())
            bq_StrBuffer.Remove(0, bq_StrBuffer.Length)
            bq_StrBuf_char_count = 0
        End If

    End Sub

    Friend Sub bq_put_line_mgr(ByRef put_string As String, ByRef bq_text_io_col As Integer)

        '   ## OUTPUT STRING AND NEW LINE TO OUTPUT FILE ##

        bq_text_io_col = 1    ' FORCE TO LEFT WAYS

        ' The CR LF pair is counted as two characters; the column was reset to 1 before the append
        ' because the next text starts a new line.
        bq_StrBuffer.Append(put_string & Chr(13) & Chr(10))
        bq_StrBuf_char_count += (Len(put_string) + 2)
        If bq_StrBuf_char_count > bq_StrBuf_char_cnt_Max Then
            Print(bq_Output_FileNumber, bq_StrBuffer.ToString())
            bq_StrBuffer.Remove(0, bq_StrBuffer.Length)
            bq_StrBuf_char_count = 0
        End If

    End Sub

    ''' <summary>
    ''' Writes "name = " followed by the text of each level from vector(1) to vector(length), then
    ''' ends the line; a length of 0 leaves only the name.
    ''' </summary>
    Friend Sub bq_Debug_Print_Vector(ByRef in_str As String, ByRef vector() As Integer, ByRef length As Integer, ByRef bq_text_io_col As Integer)

        Dim ctr As Integer
        bq_put_mgr(in_str & " = ", bq_text_io_col)
        For ctr = 1 To length
            bq_put_mgr(Level_to_String(vector(ctr)), bq_text_io_col)
        Next ctr

        bq_put_line_mgr("", bq_text_io_col)

    End Sub

End Module
