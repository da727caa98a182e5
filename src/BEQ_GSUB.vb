' Reads Boolean-equation source text one item at a time and returns that item's text: a comment
' line, a terse equation, a full equation or a truth table. GET_NEXT_Equation_or_COMMENT_line is
' the entry point. It first asks Comment_Eqn_TT to classify the item by reading ahead, then reads
' the item again from spec and returns its text. Words come from bq_GET_NEXT_WORD, and
' BOOLEAN_OPERATOR maps each operator spelling to an internal name using two index-aligned arrays.
' Problems are reported through the bq_PUT_ERROR routines, which count them and stay silent for
' the SYN tool. Error number 2000 signals end of input or an overlong word, and the entry point
' catches it.
Option Explicit On

Imports SSolver.SpecRecord_h
Imports SSolver.GLOBAL_VARS
Imports SSolver.SYN_e_h


Module BEQ_GSUB

    ''' <summary>
    ''' Each single character of this string ends a word in bq_GET_NEXT_WORD. The space is among
    ''' them, so spaces separate words, and a delimiter met as a word's first character becomes a
    ''' one-character word of its own.
    ''' </summary>
    Private Const DELIM_ARRAY = "*+&|=# ()$^/!:;"

    ''' <summary>
    ''' Index-aligned with BOOLEAN_OPERATOR_ARRAY_Internal: both hold 18 entries, and entry i here
    ''' maps to entry i there, e.g. "&amp;&amp;" at index 4 maps to "and". A new spelling must go
    ''' into both lists at the same position, in lowercase, because BOOLEAN_OPERATOR lowercases the
    ''' word before comparing.
    ''' </summary>
    Private BOOLEAN_OPERATOR_ARRAY_Symbol() As String = {"/", "!", "not", _
                                                 "*", "&&", "&", "and", "nand", _
                                                 "+", "#", "|", "||", "or", "nor", _
                                                 "$", "^", "xor", "xnor"}
    Private BOOLEAN_OPERATOR_ARRAY_Internal() As String = {"not", "not", "not", _
                                                 "and", "and", "and", "and", "nand", _
                                                 "or", "or", "or", "or", "or", "nor", _
                                                 "xor", "xor", "xor", "xnor"}

    Private TT_input_names As String
    Private TT_output_name As String

    '************************************************************

    Private Function Comment_Eqn_TT(ByRef spec As SpecRecord, ByRef bq_BOOLEAN_OPERATOR_INTERNAL As String, _
                                    ByRef bq_ERROR_COUNT As Integer, ByRef bq_NEXT_WORD As String, ByRef bq_text_io_col As Integer) As String

        'look for : comment, equation, or truth_table

        'comm_eqn_tt can be 
        '   "comment"
        '   "equation_terse"
        '   "equation"
        '   "truth_table"
        '   ""  (end of input or error)


        Dim i As Integer
        Dim s As String = ""
        Dim ch As String = ""
        Dim w2 As String = ""
        Dim w1 As String = ""
        Dim comm_eqn_tt As String = ""
        Dim ch1 As String
        Dim ch2 As String
        Dim line As String
        Dim dot_pos As Integer
        Dim terse As Boolean
        Dim chk As String

        ' Every probe below runs on spec1, which is reassigned from spec before each attempt, and
        ' no call here receives spec itself. The result "" means either end of input or an error
        ' that has already been reported.
        Dim spec1 As SpecRecord
        Dim spec2 As SpecRecord
        spec1 = spec

        SKIP_LEADING_SPACES_and_TABS(spec1, False, False, False)
        ' Only blanks remain, so "" is returned and the caller treats it as end of input.
        If spec1.end_of_string Then
            'end of input
        Else
            ch = GET_NEXT_CHAR(spec1, False, False, True, False)
            If ch = "'" Then
                comm_eqn_tt = "comment"
            Else
                ' A "//" or "--" pair counts as a comment only when both characters sit on the
                ' same line. A lone "-" or "/" falls through to the equation test.
                If ch = "-" Or ch = "/" Then
                    If Not spec1.new_line_is_next Then
                        w2 = ch & GET_NEXT_CHAR(spec1, False, False, True, False)
                        If w2 = "--" Or w2 = "//" Then
                            comm_eqn_tt = "comment"
                            Return comm_eqn_tt
                        End If
                    End If
                End If

                'see if its an "equation"
                spec1 = spec
                ' The token after the first word decides the form. "f = a*b;" gives "=", because
                ' "=" is a one-character delimiter, and "f := a*b;" gives ":" followed by "=".
                NEXT_WORD_ONE_ACTIVE(spec1, bq_BOOLEAN_OPERATOR_INTERNAL, bq_ERROR_COUNT, bq_NEXT_WORD, bq_text_io_col)
                w1 = Trim(bq_NEXT_WORD)
                bq_GET_NEXT_WORD(spec1, bq_BOOLEAN_OPERATOR_INTERNAL, bq_ERROR_COUNT, bq_NEXT_WORD, bq_text_io_col, True, True)
                w2 = Trim(bq_NEXT_WORD)

                If w2 = "=" Then
                    spec2 = spec1
                    ' The terse test reads the rest of the line through spec2, so spec1 stays just
                    ' after "=" for the semicolon search. An example of the terse form is "f =
                    ' ab'c + d." with a dot and no semicolon.
                    line = GET_NEXT_LINE(spec2, False, False)
                    dot_pos = InStr(line, ".")
                    terse = True
                    ' Having no dot, or a dot as the first character after "=", rules out the
                    ' terse form.
                    If dot_pos < 2 Then
                        terse = False
                    Else
                        'left side of the "." : letters, spaces, ' and + only
                        For i = 1 To Len(line)
                            ch1 = LCase(Mid(line, i, 1))
                            ch2 = Mid(line, i + 1, 1)
                            If ch1 = "." Then
                                Exit For
                            ElseIf ch1 & ch2 = " '" Then
                                terse = False
                                Exit For
                            ElseIf ch1 = " " Or (ch1 >= "a" And ch1 <= "z") Or ch1 = "'" Or ch1 = "+" Then
                            Else
                                terse = False
                                Exit For
                            End If
                        Next

                        'right side of the "." : only spaces or a comment
                        If terse Then
                            ' After the dot only spaces are allowed, optionally followed by a
                            ' comment starting with ', // or --. A lone "-" or "/", or any other
                            ' character, makes the line non-terse.
                            line = Mid(line, dot_pos + 1)
                            For i = 1 To Len(line)
                                ch1 = Mid(line, i, 1)
                                If ch1 = " " Then
                                ElseIf ch1 = "'" Then
                                    Exit For
                                ElseIf ch1 = "/" Or ch1 = "-" Then
                                    ch2 = Mid(line, i + 1, 1)
                                    If ch1 & ch2 = "//" Or ch1 & ch2 = "--" Then
                                        Exit For
                                    End If
                                    terse = False
                                    Exit For
                                Else
                                    terse = False
                                    Exit For
                                End If
                            Next
                        End If
                    End If

                    If terse Then
                        comm_eqn_tt = "equation_terse"
                    ElseIf InStr(spec1.inx, spec1.in_str, ";") >= 1 Then
                        comm_eqn_tt = "equation"
                    Else
                        bq_PUT_ERROR_AT_LINE(spec1, "missing "";"" at end of equation", bq_ERROR_COUNT, bq_text_io_col)
                    End If

                ElseIf w2 = ":" Then
                    ' After ":" the next token must be "=" to form ":="; any other token is
                    ' reported as a syntax error.
                    bq_GET_NEXT_WORD(spec1, bq_BOOLEAN_OPERATOR_INTERNAL, bq_ERROR_COUNT, bq_NEXT_WORD, bq_text_io_col, False, True)
                    w2 = Trim(bq_NEXT_WORD)
                    If w2 = "=" Then
                        If InStr(spec1.inx, spec1.in_str, ";") >= 1 Then
                            comm_eqn_tt = "equation"
                        Else
                            bq_PUT_ERROR_AT_LINE(spec1, "missing "";"" at end of equation", bq_ERROR_COUNT, bq_text_io_col)
                        End If
                    Else
                        bq_PUT_ERROR_AT_LINE(spec1, "equation or truth table syntax error", bq_ERROR_COUNT, bq_text_io_col)
                    End If

                Else
                    'see if its a truth table
                    spec1 = spec
                    ' The first non-blank line is taken as the table header and is not checked.
                    ' The next line is the first row, and Check_01X judges it: "" or ";" accepts
                    ' it, and Chr(3) means input ended before any row.
                    SKIP_LEADING_SPACES_and_TABS(spec1, False, True, False)
                    If Not spec1.end_of_string Then
                        s = GET_NEXT_LINE(spec1, True, False)
                        SKIP_LEADING_SPACES_and_TABS(spec1, False, True, True)
                        s = GET_NEXT_LINE(spec1, True, True)
                        chk = Check_01X(s)
                        If chk = "" Or chk = ";" Then
                            comm_eqn_tt = "truth_table"
                        ElseIf chk = Chr(3) Then
                            bq_PUT_ERROR_AT_LINE(spec1, "syntax error", bq_ERROR_COUNT, bq_text_io_col)
                        Else
                            bq_PUT_ERROR_AT_LINE(spec1, "illegal character """ & chk & """ for a truth table", bq_ERROR_COUNT, bq_text_io_col)
                        End If
                    End If
                End If
            End If
        End If

        Return comm_eqn_tt

    End Function

    '************************************************************

    Public Function GET_NEXT_Equation_or_COMMENT_line(ByRef spec As SpecRecord, _
                                    ByRef bq_BOOLEAN_OPERATOR_INTERNAL As String, _
                                    ByRef bq_ERROR_COUNT As Integer, ByRef bq_NEXT_WORD As String, _
                                    ByRef bq_text_io_col As Integer, ByRef bq_COMMENT_Only_line As Boolean, _
                                    ByRef bq_Equation_input As Boolean, ByRef bq_Truth_Table_input As Boolean) As String

        'Similar to SYN
        'scans past blank lines
        'returns entire line if the line begins with a comment


        Dim i As Integer
        Dim semicolon_seen As Boolean
        Dim ch As String = ""

        Dim j As Integer
        Dim s As String
        Dim s1 As String

        Dim ch1 As String
        Dim phrase As String


        ' Reads from spec the item that Comment_Eqn_TT classified and returns its text. At most
        ' one of the three flags is set to True, and none is ever cleared here, so the caller must
        ' reset them between calls.
        Dim comm_eqn_tt As String = "tbd"
        Dim Equation_line As String = ""
        GET_NEXT_Equation_or_COMMENT_line = ""

        ' Error 2000, raised below at end of input or inside bq_GET_NEXT_WORD for an overlong
        ' word, lands at on_error, which returns Equation_line as gathered so far. Any other error
        ' is raised again.
        On Error GoTo on_error
        'get input and {comment_eqn or TT or equation}
        comm_eqn_tt = Comment_Eqn_TT(spec, bq_BOOLEAN_OPERATOR_INTERNAL, bq_ERROR_COUNT, bq_NEXT_WORD, bq_text_io_col)

        If comm_eqn_tt = "" Then
            ' Both end of input and a classification error already reported reach here, and the
            ' handler returns "" for them.
            Err.Raise(2000, "Read BEQ_GSUB", "End Of Input#0")

        ElseIf comm_eqn_tt = "comment" Then
            'return the entire line
            bq_COMMENT_Only_line = True
            SKIP_LEADING_SPACES_and_TABS(spec, False, False, False)
            ' Recorded after skipping blanks, so starting_line names the item's first line and not
            ' a blank line before it.
            spec.starting_line = spec.curr_line
            Return GET_NEXT_LINE(spec, False, False)

        ElseIf comm_eqn_tt = "equation_terse" Then
            bq_Equation_input = True
            ' The output name and the "=" are read from spec itself, and then the rest of the line
            ' is taken as the expression.
            NEXT_WORD_ONE_ACTIVE(spec, bq_BOOLEAN_OPERATOR_INTERNAL, bq_ERROR_COUNT, bq_NEXT_WORD, bq_text_io_col)
            s1 = Trim(bq_NEXT_WORD)
            bq_GET_NEXT_WORD(spec, bq_BOOLEAN_OPERATOR_INTERNAL, bq_ERROR_COUNT, bq_NEXT_WORD, bq_text_io_col, True, True)    '=

            s = GET_NEXT_LINE(spec, False, False)
            ' ch1 keeps everything after the first dot, such as a trailing comment, and is
            ' appended after the ";" in the result.
            ch1 = Mid(s, InStr(s, ".") + 1)                     'EqbX.  eqn_name
            s = Replace(s, " ", "")
            s = Left(s, InStr(s, ".") - 1) 'ab.c' +d prepare the string

            ' Turns each postfix prime into a prefix "/" (not). For example, "ab'c+d" has "'" at
            ' i=3, so the pair "b'" is overwritten with "/b", giving "a/bc+d".
            For i = 2 To Len(s)
                If Mid(s, i, 1) = "'" Then
                    Mid(s, i - 1, 2) = "/" & Mid(s, i - 1, 1)
                End If
            Next
            'put a space after each character
            phrase = ""
            For j = 1 To Len(s)
                phrase = phrase & Mid(s, j, 1) & " "
            Next
            s = phrase

            ' i is 1 when the last character seen was an operand. A space after an operand becomes
            ' "*" unless "+" follows, so adjacent letters become an AND. A "/" leaves i unchanged
            ' and a "+" resets it. The loop stops before the trailing space.
            i = 0
            For j = 1 To Len(s) - 1
                ch = Mid(s, j, 1)

                If ch = "/" Then

                ElseIf ch = "+" Then
                    i = 0

                ElseIf ch = " " And i > 0 And Mid(s, j + 1, 1) <> "+" Then
                    Mid(s, j, 1) = "*"
                    i = 0

                ElseIf ch = " " Then
                Else
                    i = 1
                End If
            Next

            s = Replace(s, " ", "")
            s = Replace(s, "+", " + ")
            s = s1 & " = " & s & ";" & ch1

            Return s


        ElseIf comm_eqn_tt = "equation" Then
            'get the whole line (and any following equations)

            bq_Equation_input = True
            ' Returns the text up to the first ";", plus any spaces or tabs after it and a comment
            ' if one follows on that line. Any other character is backed up so the next call
            ' starts there; for example, "a = b; c = d;" returns "a = b; " and leaves "c = d;".
            semicolon_seen = False
            SKIP_LEADING_SPACES_and_TABS(spec, False, False, False)
            spec.starting_line = spec.curr_line

            Do Until False
                ' Input that ends before a ";" raises 2000, so the handler returns the partial
                ' equation text.
                If spec.end_of_string Then
                    Err.Raise(2000, "Read BEQ_GSUB", "End Of Input#1")
                Else
                    ch = GET_NEXT_CHAR(spec, False, False, False, False)
                End If

                'the following puts the spaces
                'the first spaces are inserted and the last spaces can be deleted
                If Not semicolon_seen Then
                    'get the left side of the equation
                    Equation_line = Equation_line & ch

                    If ch = ";" Then
                        'there may be more equations
                        semicolon_seen = True
                    End If

                Else
                    If ch = " " Or ch = vbTab Then
                        Equation_line = Equation_line & ch
                    ElseIf ch = "'" Or (spec.new_line_is_next = False _
                      And (Mid(spec.in_str, spec.inx, 2) = "//" Or Mid(spec.in_str, spec.inx, 2) = "--")) Then
                        'detect a comment

                        'get the whole line
                        Equation_line = Equation_line & ch & GET_NEXT_LINE(spec, True, False)
                        Exit Do

                    Else
                        'trim the spaces
                        BACKUP_CHAR(spec, 1, True)
                        Exit Do

                    End If
                End If
            Loop

            Return Equation_line


        ElseIf comm_eqn_tt = "truth_table" Then

            ' The returned text is the header line plus each row, joined by vbNewLine, up to the
            ' row for which SemiColon_before_Comment is True.
            bq_Truth_Table_input = True
            Equation_line = ""

            SKIP_LEADING_SPACES_and_TABS(spec, False, True, False)
            spec.starting_line = spec.curr_line

            ch = GET_NEXT_LINE(spec, False, True)
            Equation_line = Equation_line & ch & vbNewLine

            Do Until False
                SKIP_LEADING_SPACES_and_TABS(spec, False, False, True)

                s = GET_NEXT_LINE(spec, False, True)
                Equation_line = Equation_line & s

                'if EOF then there is no semicolon put an error msg and quit
                If s = Chr(3) Then
                    ' Exit Function returns the "" assigned at the start, so the rows gathered so
                    ' far are dropped. The same happens for an illegal character below.
                    bq_PUT_ERROR_AT_LINE(spec, "missing "";"" at end of truth table", bq_ERROR_COUNT, bq_text_io_col)
                    Exit Function
                End If

                s1 = Check_01X(s)
                'since it was a TT the previous call could not return "equation"
                If s1 = "" Or s1 = ";" Then
                Else
                    bq_PUT_ERROR_AT_LINE(spec, "illegal character """ & s1 & """ for a Truth Table", bq_ERROR_COUNT, bq_text_io_col)
                    Exit Function
                End If

                If SemiColon_before_Comment(s) = True Then
                    Exit Do
                Else
                    Equation_line = Equation_line & vbNewLine
                End If
            Loop

            Return Equation_line

        End If

on_error:
        ' Reached through On Error only. A 2000 error returns whatever text had been gathered,
        ' which is "" if the failure happened before any was read.
        If Err.Number = 2000 Then
            GET_NEXT_Equation_or_COMMENT_line = Equation_line
            ch = ""
            Exit Function
        End If

        Err.Raise(Err.Number, Err.Source, Err.Description)

    End Function

    '************************************************************

    Public Sub bq_PUT_ERROR(ByRef spec As SpecRecord, ByRef message As String, _
                            ByRef bq_ERROR_COUNT As Integer, ByRef bq_text_io_col As Integer)

        ' For the SYN tool nothing is written and the count stays the same. Otherwise the message
        ' is written with a one-space indent and bq_ERROR_COUNT grows by one.
        If spec.app = apptool.SYN Then
            Exit Sub
        End If

        bq_put_line_mgr(" " & message, bq_text_io_col)
        bq_ERROR_COUNT = bq_ERROR_COUNT + 1

    End Sub

    '************************************************************

    Public Sub bq_PUT_ERROR_AT_LINE(ByRef spec As SpecRecord, ByRef message As String, _
                                    ByRef bq_ERROR_COUNT As Integer, ByRef bq_text_io_col As Integer)

        If spec.app = apptool.SYN Then
            Exit Sub
        End If

        Dim s As String
        s = ""
        bq_put_line_mgr(s, bq_text_io_col)
        s = " " & message & " at line " & spec.curr_line + spec.line_number_offset
        bq_put_line_mgr(s, bq_text_io_col)
        bq_ERROR_COUNT = bq_ERROR_COUNT + 1

    End Sub

    '************************************************************

    Public Sub bq_PUT_AT_LINE(ByRef spec As SpecRecord, ByRef message As String, _
                                ByRef bq_text_io_col As Integer)

        ' Same output as bq_PUT_ERROR_AT_LINE, but it leaves the error count unchanged.
        If spec.app = apptool.SYN Then
            Exit Sub
        End If

        Dim s As String
        s = ""
        bq_put_line_mgr(s, bq_text_io_col)
        s = " " & message & " at line " & spec.curr_line + spec.line_number_offset
        bq_put_line_mgr(s, bq_text_io_col)

    End Sub

    '************************************************************

    Public Function BOOLEAN_OPERATOR(ByRef word As String, ByRef bq_BOOLEAN_OPERATOR_INTERNAL As String) As Boolean

        Dim i As Integer
        Dim w As String = LCase(word)


        '"sub bq_GET_NEXT_WORD" uses it
        BOOLEAN_OPERATOR = False
        ' The output is cleared first, so a word that is not an operator returns False with "".
        ' For example, "NAND" gives "nand", "&&" gives "and", and "a" gives False.
        bq_BOOLEAN_OPERATOR_INTERNAL = ""

        For i = 0 To UBound(BOOLEAN_OPERATOR_ARRAY_Symbol)
            If w = BOOLEAN_OPERATOR_ARRAY_Symbol(i) Then
                bq_BOOLEAN_OPERATOR_INTERNAL = BOOLEAN_OPERATOR_ARRAY_Internal(i)
                BOOLEAN_OPERATOR = True
                Exit For
            End If
        Next i

    End Function

    '************************************************************

    Public Sub bq_GET_NEXT_WORD(ByRef spec As SpecRecord, ByRef bq_BOOLEAN_OPERATOR_INTERNAL As String, _
                        ByRef bq_ERROR_COUNT As Integer, ByRef bq_NEXT_WORD As String, ByRef bq_text_io_col As Integer, _
                        ByRef skip_parens As Boolean, Optional ByVal allow_parens_in_name As Boolean = True)

        'gets the next word or symbol
        'similar :s_gnwx

        'skip opening parentheses unless a gate name

        'return next_word = delimiter for End of string


        Dim paren_is_opened As Boolean
        Dim delim_bit As Boolean
        Dim i As Integer
        Dim j As Integer
        Dim ch As String

        paren_is_opened = False
        delim_bit = False

        ' At end of string only spec.next_word gets Chr(3); bq_NEXT_WORD is left as "".
        bq_NEXT_WORD = ""

        SKIP_LEADING_SPACES_and_TABS(spec, skip_parens, True, False)

        If spec.end_of_string Then
            spec.next_word = Chr(3)
            Exit Sub
        End If

        ' The loop allows one pass beyond Word_Length_max, so a word of exactly that length can
        ' still end at a following delimiter.
        For i = 1 To Word_Length_max + 1
            ch = GET_NEXT_CHAR(spec, True, False, True, False)

            If spec.end_of_string Then Exit For

            'allow:   >OR01(   when >OR01 is a gate name
            If (i > 1) _
                  And allow_parens_in_name _
                  And Not paren_is_opened _
                  And (ch = "(") Then

                If BOOLEAN_OPERATOR(bq_NEXT_WORD, bq_BOOLEAN_OPERATOR_INTERNAL) Then
                    BACKUP_CHAR(spec, 1, True)
                    Exit For
                Else
                    paren_is_opened = True
                End If

            ElseIf paren_is_opened And (ch = ":") Then


            ElseIf paren_is_opened And (ch = ")") Then
                'end of gate name
                paren_is_opened = False

                'separate [ &&, ||] into [&, |]
            ElseIf (i = 1) And _
                  (((ch = "&") And (Mid(spec.in_str, spec.inx + 1, 1) = "&")) _
                  Or ((ch = "|") And (Mid(spec.in_str, spec.inx + 1, 1) = "|"))) Then

            ElseIf (i = 2) And ((bq_NEXT_WORD & ch = "&&") Or (bq_NEXT_WORD & ch = "||")) Then
                bq_NEXT_WORD = bq_NEXT_WORD & ch
                Exit For

            Else
                'end of word if Boolean char
                delim_bit = False
                ' At i=1 the delimiter becomes the whole word. After the first character it is
                ' backed up so it begins the next word.
                For j = 1 To Len(DELIM_ARRAY)
                    If ch = Mid(DELIM_ARRAY, j, 1) Then
                        If i = 1 Then
                            bq_NEXT_WORD = ch
                        Else
                            BACKUP_CHAR(spec, 1, True)
                        End If
                        delim_bit = True

                        Exit For
                    End If
                Next j

                If delim_bit Then Exit For
            End If

            ' A word longer than Word_Length_max is reported, and error 2000 ends the read. Inside
            ' GET_NEXT_Equation_or_COMMENT_line, its handler catches that error.
            If i > Word_Length_max Then
                bq_PUT_ERROR_AT_LINE(spec, "Word is > " & Word_Length_max & " characters", bq_ERROR_COUNT, bq_text_io_col)
                Err.Raise(2000, "Test_err2", "Close_and_Quit")
                'make the end of word
                BACKUP_CHAR(spec, 1, True)
                Exit For
            Else
                bq_NEXT_WORD = bq_NEXT_WORD & ch
            End If
        Next i

        ' spec.next_word always mirrors the word just returned through bq_NEXT_WORD.
        spec.next_word = bq_NEXT_WORD
    End Sub

    '************************************************************

End Module
