Module SYN_Get_word
    Public Const chETX As String = Chr(3)  'End_of_String (Hex_code=03)
    Dim Esc_Time1 As Long
    Dim Esc_Time2 As Long

    Dim elapsed_time As String

    Public Sub Initialize_Get_Word()
        Esc_Time1 = 0
        ' Starting at -1 puts the first stored comment in slot 0.
        Comment_inx = -1
    End Sub
    Public Sub Check_if_ESC_key(ByRef spec As SpecRecord)
        'if key pressed = esc then set flag and exit
        On Error GoTo endErr
        ESC_key_sample_counter = 0               'reset to force a key check 
        If spec.app = apptool.SYN And (Command_Line = 0) Then 'display status update
            Call QueryPerformanceCounter(Esc_Time2)
            ' Refresh at most every 2.5 seconds; e.g. with QPC_Freq 10,000,000, a gap of
            ' 30,000,000 ticks is 3.0 seconds and triggers an update.
            If ((Esc_Time2 - Esc_Time1) / QPC_Freq > 2.5) Then
                ' Elapsed time runs from QPC1, not from the last update.
                elapsed_time = vbCrLf & "  Elapsed time = " & FormatNumber((Esc_Time2 - QPC1) / QPC_Freq, 2) & " seconds  -  Esc key to stop"
                Esc_Time1 = Esc_Time2

                Dim Preview As String = elapsed_time & vbCrLf & vbCrLf & "  " & Combinational_Sequential & vbCrLf & "  " & Parts_list_initial_String & vbCrLf & "  " & Part_count_totl & " part" & s_null(Part_count_totl)
                If Circuit_solutions_count > 0 Then
                    Preview = Preview & vbCrLf & "  " & Circuit_solutions_count & " solution" & s_null(Circuit_solutions_count) & " found"
                End If
                frmSynWindow.txtResult.Text = Preview
                frmSynWindow.txtResult.Refresh()
            End If
        End If
        System.Windows.Forms.Application.DoEvents()         ' allows Windows to process other events
        ' GetKeyState is negative only while the key is down, so Esc counts only if held during a
        ' check and the form has focus.
        If (GetKeyState(27) < 0 AndAlso frmSynWindow.Form_is_in_Focus) Then   '27 = Esc key
            ESC_key = True
            Fall_thru_and_Terminate = True
        End If
        Exit Sub
endErr:
        MsgBox("Check_if_ESC_key() - " & Err.Description)
        ' Any error is shown, then raised again as error 2100 for the caller.
        Err.Raise(2100)
    End Sub
    Public Sub BACKUP_CHAR(ByRef spec As SpecRecord, ByRef countx As Integer, Optional ByRef modify_paren_count As Boolean = True)
        'backup over the last char and next_char
        If modify_paren_count Then
            ' Undo the paren depth GET_NEXT_CHAR recorded for the character being backed over, so
            ' reading it again does not count it twice.
            If spec.next_char = "(" Then
                spec.paren_count = spec.paren_count - 1
            ElseIf spec.next_char = ")" Then
                spec.paren_count = spec.paren_count + 1
            End If
        End If
        If spec.curr_col = 1 And spec.curr_line = 1 Then 'can not backup any more   '30April09
        ElseIf spec.curr_col = 1 Then                      'end of current line
            ' curr_col 1 means the last read was the LF of a CrLf, so stepping back two positions
            ' skips the CR and lands on the last character of the previous line.
            spec.inx = spec.inx - 2
            spec.curr_line = spec.curr_line - 1
            spec.curr_col = spec.prev_col
            spec.end_of_line = False
            spec.new_line_is_next = True
        Else
            spec.inx = spec.inx - 1                   'inx is now pointing to the char before next_char
            spec.curr_col = spec.curr_col - 1
            spec.new_line_is_next = False
        End If
        If spec.inx = 0 Then
            spec.next_char = ""
        Else
            spec.next_char = Mid(spec.in_str, spec.inx, 1)
        End If
    End Sub
    Private Function read_char(ByRef spec As SpecRecord, Optional ByRef replace_CrLf As Boolean = True) As String
        'this is the base level read function -- not the public one 
        Dim char1 As String
        ' BEQ and SIM treat a read past the end as an error; other apps fall through and get chETX
        ' again.
        If spec.end_of_string Then                        'no more char to read
            If spec.app = apptool.BEQ Then
                Err.Raise(2000, spec.app, "read_char, end_of_string")
            ElseIf spec.app = apptool.SIM Then
                Err.Raise(2100, spec.app, "read_char, end_of_string")
            ElseIf spec.app = apptool.SIM Then
                Err.Raise(2100, spec.app, "read_char, end_of_string")
            End If
        End If
        Do While Len(spec.in_str) > spec.inx
            spec.inx = spec.inx + 1
            char1 = Mid(spec.in_str, spec.inx, 1)
            spec.next_char = char1

            'determine if the new line char is the next char (before the next char is read)
            If Len(spec.in_str) > spec.inx Then
                ' Only a CR counts as a coming newline; a lone LF is not seen ahead.
                spec.new_line_is_next = (Mid(spec.in_str, spec.inx + 1, 1) = vbCr)  'look at the next to the next
            Else                                          'last char in string must be newline
                ' Treating the last character as followed by a newline makes GET_NEXT_LINE stop
                ' there.
                spec.new_line_is_next = True
            End If

            If Len(spec.in_str) < spec.inx Then Exit Do
            'note the in_string sometimes ends with a space 
            'i.e. Chr(10) - line feed char is within a string
            'for Syn all strings seem to end up with one CrLF at the end
            If char1 = vbCr Then                          'Carriage_Return 
                spec.end_of_line = True
                ' With replace_CrLf the CR is swallowed and the loop goes on to the LF, so a CrLf
                ' pair comes back as one space and words end at line breaks.
                If replace_CrLf Then Continue Do
                spec.next_char = vbCr                     'all new line chars bring us here
                read_char = vbCr
                Exit Function ' ============================
            ElseIf char1 = vbLf Then                      'Line_Feed
                spec.end_of_line = False
                spec.curr_line = spec.curr_line + 1
                ' prev_col lets BACKUP_CHAR return to the end of the previous line.
                spec.prev_col = spec.curr_col           'need this to back up to end of prev line
                spec.curr_col = 1
                If replace_CrLf Then        'using a CrLf as a new line char
                    spec.next_char = " "
                    read_char = " "
                    Exit Function
                End If
                spec.next_char = vbLf
                read_char = vbLf
                Exit Function ' ============================
            End If
            ' curr_col is one more than the number of characters read on the line, so after the
            ' first character of a line it is 2. Check_if_Comment relies on this to find comments
            ' that start in column 1.
            spec.curr_col = spec.curr_col + 1
            spec.next_char = char1
            read_char = char1
            Exit Function
        Loop
        spec.end_of_line = True
        spec.end_of_string = True
        spec.next_char = chETX
        read_char = chETX
    End Function
    Private Sub Check_if_Comment(ByRef spec As SpecRecord, Optional ByRef replace_CrLf As Boolean = True, Optional ByRef stop_at_new_line As Boolean = False)
        Dim char1 As String
        Dim char2 As String = ""
        Dim comment_begins As Boolean
        char1 = spec.next_char
        char2 = ""
        ' ' and # are complete markers. For - and / a second character is needed to see -- or //,
        ' and if a newline follows no pair can form, so the position is left unchanged.
        If char1 <> "'" And char1 <> "#" Then          'not comment, only 2nd '-' is a comment
            If spec.new_line_is_next Then Exit Sub
            char2 = read_char(spec, replace_CrLf)
        End If

        comment_begins = False
        If char1 = "'" Or char1 = "#" Or (char1 = "-" And char2 = "-") Or (Not IO_VECTOR_LOOP And char1 = "/" And char2 = "/") Then ' -- // are the only other comment
            If spec.app = apptool.SIM Or spec.app = apptool.SYN Then
                ' A full-line comment starts in column 1, so a one-character marker leaves
                ' curr_col at 2 and a two-character marker leaves it at 3.
                If ((char1 = "'" Or char1 = "#") And spec.curr_col = 2) Or _
                    ((char1 = "-" Or char1 = "/") And spec.curr_col = 3) Then
                    ' Comments are stored only in IN_OUT load mode and only while slots remain;
                    ' later ones are still skipped, just not kept.
                    If Comment_inx < UBound(Comment_line) And Load_mode = "IN_OUT" Then 'Comment_size
                        comment_begins = True
                        Comment_inx = Comment_inx + 1
                        Comment_loc(Comment_inx) = OL_inx 'ip marker AT ( set when the previous line was read )
                        If char1 = "'" Then
                            Comment_line(Comment_inx) = "'" 'don't include the (')
                        Else
                            Comment_line(Comment_inx) = char1 & char2
                        End If
                    Else
                        comment_begins = False
                    End If
                End If
            End If
            Do
                ' With stop_at_new_line the comment ends before the CR and next_char becomes
                ' empty, so GET_NEXT_CHAR returns "" and the comment adds nothing to the line
                ' being built.
                If stop_at_new_line Then
                    If spec.new_line_is_next Then
                        spec.next_char = "" ' if end_of string then next_char must be a null string   
                        Exit Do
                    End If
                End If
                char1 = read_char(spec, replace_CrLf)
                If spec.app = apptool.SIM Or spec.app = apptool.SYN Then
                    If comment_begins Then
                        Comment_line(Comment_inx) = Comment_line(Comment_inx) & char1
                    End If
                End If
                ' curr_col 1 means the LF was just read, so the line and its break are consumed;
                ' with replace_CrLf the whole comment then reads as one space.
                If spec.curr_col = 1 Or spec.end_of_string Then Exit Do
            Loop
        ElseIf char2 <> "" Then
            ' char2 was read through read_char, not GET_NEXT_CHAR, so it never changed
            ' paren_count, and backing up must not change it either. Afterwards next_char holds
            ' char1 again, which GET_NEXT_CHAR then returns.
            Call BACKUP_CHAR(spec, 1, False)                                                             '10May09
        End If
    End Sub
    Public Function GET_NEXT_CHAR(ByRef spec As SpecRecord, Optional ByRef skip_over_comments As Boolean = True, Optional ByRef truth_table_mode As Boolean = False, Optional ByRef replace_CrLf As Boolean = True, Optional ByRef stop_at_new_line As Boolean = False) As String
        'now called with named values e.g. replace_CrLf:=False  '26May09
        'all other apps return either a null char(vbCr or vbLf) or chETX(Chr(3) 
        '         null char:= all strings end with vbCrLf unless EOF occurs. 
        '         e.g. the second char line is nothing but vbCrLf
        'all apps use but do not return the (') right after the comment symbol                 
        Dim char1, char2 As String

        'all apps return chETX(Chr(3)) at eof                                                 '11MAy09
        char1 = read_char(spec, replace_CrLf)                                                'all apps       '4May09
        ' In truth_table_mode a '-' is returned as data, and BEQ does not treat # as a comment.
        If skip_over_comments And (char1 = "'" Or (spec.app <> apptool.BEQ And char1 = "#") Or (Not truth_table_mode And char1 = "-") Or char1 = "/") Then '-- // and # are the other 3 possible comments
            ' Checking at end of string would call read_char again, which raises for BEQ and SIM.
            If Not spec.end_of_string Then                                        '07Jul09
                Call Check_if_Comment(spec, replace_CrLf, stop_at_new_line)                                '06May09
            End If
            ' Check_if_Comment leaves the character to return in next_char.
            char1 = spec.next_char
        End If

        If char1 = "(" Then 'record the depth of the parens
            spec.paren_count = spec.paren_count + 1
        ElseIf char1 = ")" Then
            spec.paren_count = spec.paren_count - 1
        End If

        GET_NEXT_CHAR = char1

    End Function
    Public Sub SKIP_LEADING_SPACES_and_TABS(ByRef spec As SpecRecord, Optional ByRef skip_parens As Boolean = False, Optional ByRef skip_over_comments As Boolean = True, Optional ByRef truth_table_mode As Boolean = False)
        Dim [char] As String

        'Stop at the first nonblank char on a line 
        'leave the string pointer at the start of that nonblank string

        Do
            If spec.end_of_string Then Exit Do
            [char] = GET_NEXT_CHAR(spec, skip_over_comments, truth_table_mode)
            If [char] = " " Or [char] = vbTab Then            'vbTab is tab char
            ElseIf (skip_parens AndAlso ([char] = "(" Or [char] = ")")) Then
            Else
                ' The nonblank character was consumed and counted; backing up leaves it to be read
                ' next with its paren count undone.
                Call BACKUP_CHAR(spec, 1)
                Exit Do
            End If
        Loop
    End Sub
    Public Function GET_NEXT_WORD(ByRef spec As SpecRecord, ByRef delim_list As String) As String
        'this code is more complex than GET_NEXT_LINE() because the code needs to handle comments
        Dim spec_hit As Boolean
        Dim tchar As String  'because local char is also the name of a type statement in the type_decl file
        Dim word As String
        Dim num_chars, icnt As Integer
        word = ""
        spec_hit = False
        Call SKIP_LEADING_SPACES_and_TABS(spec)
        If spec.end_of_string Then
            spec.next_word = chETX
            GET_NEXT_WORD = chETX
            Exit Function ' ==================
        End If
        num_chars = 1
        Do
            tchar = GET_NEXT_CHAR(spec, True, False)   '06May09
            ' Reaching the end mid-word returns the characters collected so far.
            If spec.end_of_string Then
                spec.next_word = word
                GET_NEXT_WORD = word
                Exit Function ' ================================
            End If
            'check for special chars ie Delimiter_Char_List = " =<>[],{}();" 
            For icnt = 1 To Len(delim_list)
                If tchar = Mid(delim_list, icnt, 1) Then       'spec char found
                    ' A delimiter that opens the word is returned as a one-character word; one
                    ' that ends a word is pushed back for the next call.
                    If num_chars = 1 Then
                        word = tchar
                    Else
                        Call BACKUP_CHAR(spec, 1)        '11May09
                    End If
                    spec_hit = True
                    Exit For ' ==================================
                End If
            Next icnt
            If spec_hit Then Exit Do ' ======================================================================
            ' num_chars is one more than the length of word, so the 33rd character raises the
            ' error and a 32-character word is returned with that character pushed back. Preview
            ' scan skips this test, and the loop condition then caps words at 1024 characters.
            If Not Spec_Preview_scan And num_chars > Word_Length_max Then               '04Jul13  FOR PREVIEW MODE 
                Call put_error_at_line(spec, "Word is > " & Word_Length_max & " characters")
                Call BACKUP_CHAR(spec, 1)        '11May09 
                Exit Do ' ========================================================================== 
            End If
            word = word & tchar
            num_chars = num_chars + 1
        Loop While num_chars <= 1024
        spec.next_word = word
        GET_NEXT_WORD = word
    End Function
    Public Function GET_NEXT_LINE(ByRef spec As SpecRecord, Optional ByRef skip_over_comments As Boolean = True, Optional ByRef truth_table_mode As Boolean = False) As String
        ' Read the next line (in strings that may end with more than one CrLf)
        Dim line As String = ""
        Dim tchar As String
        ' When positioned before or just after a line break, one GET_NEXT_CHAR call crosses the
        ' whole CrLf before the next line starts.
        If Not spec.end_of_string And (spec.new_line_is_next Or (spec.end_of_line And spec.next_char = vbCr)) Then
            Call GET_NEXT_CHAR(spec)   'read past the last crlf  (do not skip comments here) '06May09
        End If
        If spec.end_of_string Then
            GET_NEXT_LINE = chETX
            Exit Function '=========================================================================
        End If
        ' A line with nothing between two CrLfs comes back as "".
        Do Until spec.new_line_is_next
            ' stop_at_new_line is forced so a comment is cut at the line end instead of swallowing
            ' the next line.
            tchar = GET_NEXT_CHAR(spec, skip_over_comments, truth_table_mode, True, True)
            line = line & tchar
        Loop
        GET_NEXT_LINE = line
    End Function

End Module
