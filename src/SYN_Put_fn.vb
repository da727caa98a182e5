' Builds a text report in memory: every output routine ends in sy_put_mgr or sy_put_line_mgr,
' which append to a small buffer, track the current text column, and move the buffer into the
' large sy_StrBuf_All builder once it holds more than 1000 characters. On top of those, routines
' format parts lists (runs of equal parts shown as name=count), the initial part specification
' with its count ranges, and a netlist line where values 1 to 3 print as L, H, X and larger values
' print as offset numbers. Error routines write a message, add to ERROR_COUNT, and may raise error
' 2100 to stop the run. Calculate_circuit_netlist and put_number_or_LHX share the module field n
' as the current Perm_number index, so n must be set before each put_number_or_LHX call.
Option Strict Off
Option Explicit On
Imports System.Text

Module SYN_Put_fn

    '' "Print" just sets up the print buffer
    '' "Put" actually Writes it to the text io file

    Dim n As Integer

    ''' <summary>
    ''' Flush threshold in characters; the flush runs only after a write pushes the count past it,
    ''' so the small buffer can briefly hold more than 1000 characters.
    ''' </summary>
    Const sy_StrBuf_char_cnt_Max As Integer = 1000
    Public sy_StrBuffer As New System.Text.StringBuilder("", 2000)
    Public sy_StrBuf_All As New System.Text.StringBuilder("", 10000000)
    ''' <summary>
    ''' Starts at 0 but becomes 1 after each line break, so columns are counted from 1 once a line
    ''' has been ended.
    ''' </summary>
    Public sy_text_io_col As Integer    ''print buffer text column
    Public sy_StrBuf_char_count As Integer = 0      ''buffer char count


    ''' <summary>
    ''' Mid picks one character by 1-based position, so 1 gives L, 2 gives H and 3 gives X.
    ''' </summary>
    Private Sub put_mgr_LHX(ByRef Number As Integer)

        '' Number => 2 corresponds to H
        '' Number => 1 corresponds to L
        '' Number => 3 corresponds to X

        netlist_string = netlist_string & Mid("LHX0", Number, 1)

    End Sub

    ''' <summary>
    ''' Reads the entry at module index n, which the caller must set; it does not advance n.
    ''' </summary>
    Private Sub put_number_or_LHX(ByRef NLst_dupt As Boolean)

        '' adjust input and part numbers
        '' "Perm_number[n] - 3" 
        '' Input/Part numbers   Internal numbers
        ''     0 (L)            1
        ''     1 (H)            2
        ''     2 (X)            3
        ''     3                4

        If Perm_number(n) <= 3 Then
            put_mgr_LHX(Perm_number(n))
        ElseIf NLst_dupt Then
            ' The L/H/X test above still uses Perm_number(n); Perm_number_dupt only supplies the
            ' number when the value is above 3.
            netlist_string = netlist_string & (Perm_number_dupt(n) - xstimFirstMinus1)
        Else
            netlist_string = netlist_string & (Perm_number(n) - xstimFirstMinus1)
        End If

    End Sub

    ''' <summary>
    ''' Recomputes netlist_string first, so the printed line always matches the current Perm_number
    ''' contents.
    ''' </summary>
    Sub Print_circuit_netlist(ByRef NLst_Initial As Boolean, ByRef NLst_dupt As Boolean)

        Call Calculate_circuit_netlist(NLst_Initial, NLst_dupt)

        If NLst_dupt Then
            sy_put_mgr("netlist_dupt - ")
        Else
            sy_put_mgr("NETLIST - ")
        End If
        sy_put_line_mgr(netlist_string)

    End Sub

    ''' <summary>
    ''' Walks each part's inputs in order and uses one Perm_number entry per input, with commas
    ''' between inputs of a part and two spaces after each part. Example with NLst_Initial True,
    ''' Netlist_number_inx 5 and two parts of 2 inputs: "a,b  c,d  " from the loops, then the Do
    ''' While adds entry 5 to give "a,b  c,d  e  ".
    ''' </summary>
    Sub Calculate_circuit_netlist(ByRef NLst_Initial As Boolean, ByRef NLst_dupt As Boolean)

        Dim i As Integer
        Dim j As Integer
        Dim finished As Boolean

        n = 1
        netlist_string = ""
        finished = False

        For i = 1 To Part_count_totl
            For j = 1 To Parts_list(i).Input_count
                ' In initial mode only entries 1 to Netlist_number_inx are used; reaching a higher
                ' n ends both loops.
                If NLst_Initial = False Or n <= Netlist_number_inx Then
                    Call put_number_or_LHX(NLst_dupt)
                    n = n + 1
                    If j <> Parts_list(i).Input_count Then netlist_string = netlist_string & ","
                Else
                    finished = True
                    Exit For
                End If
            Next j
            If finished Then
                Exit For
            Else
                netlist_string = netlist_string & "  "
            End If
        Next i

        ' Outside initial mode exactly one more entry is added, at the n left after the last
        ' input, with no separator after it.
        If NLst_Initial = False Then
            put_number_or_LHX(NLst_dupt)
        Else
            Do While n <= Netlist_number_inx
                Call put_number_or_LHX(NLst_dupt)

                netlist_string = netlist_string & "  "
                n = n + 1
            Loop
        End If

    End Sub

    ''' <summary>
    ''' The heading and netlist print only for SYN without a WAV_err result, or for SIM, but the
    ''' Perm_number copy below runs in every case.
    ''' </summary>
    Sub Print_NLst_Initial_Parts_and_Netlist(ByRef spec As SpecRecord)

        Dim i As Integer
        Dim NLst_Initial As Boolean

        If (spec.app = apptool.SYN And Current_Syn_Result <> syn_result_enum.WAV_err) Or spec.app = apptool.SIM Then
            sy_put_mgr(" " & Initial_part_name_count_totl)
            sy_put_mgr(" part type" & s_null(Initial_part_name_count_totl) & " - ")

            For i = 1 To Initial_part_name_count_totl
                ' True only for the first part type, which suppresses the leading ", ".
                NLst_Initial = (i = 1)
                Call Print_Parts_list_Initial_name_and_range(NLst_Initial, i, Parts_list_Initial)
            Next i

            sy_put_line_mgr("")
        End If

        ' Copies column Netlist_Section_count of Netlist_number into Perm_number; this must come
        ' before Print_circuit_netlist, which reads Perm_number.
        For i = 1 To Netlist_number_inx - 1
            Perm_number(i) = Netlist_number(i, Netlist_Section_count)
        Next

        ' The last slot is taken from row 0, not from row Netlist_number_inx.
        Perm_number(Netlist_number_inx) = Netlist_number(0, Netlist_Section_count)
        '' now restore netlist number from 0

        If (spec.app = apptool.SYN And Current_Syn_Result <> syn_result_enum.WAV_err) Or spec.app = apptool.SIM Then
            '' Print Netlist
            sy_put_mgr(" ")
            Call Print_circuit_netlist(True, False)
        End If


    End Sub

    ''' <summary>
    ''' A count of 1 or less prints the name alone, with no "=count".
    ''' </summary>
    Private Sub print_part_name_and_count(ByRef name_count As Integer, ByRef previous_name As String)

        sy_put_mgr(" " & RTrim(previous_name))

        If name_count > 1 Then
            sy_put_mgr("=" & name_count)
        End If
    End Sub

    ''' <summary>
    ''' Only combinational parts with more than 2 inputs get the count appended, e.g. "AND" with 3
    ''' inputs gives "AND3"; RTrim runs on the joined text, so padding inside name_ stays before the
    ''' number.
    ''' </summary>
    Function Part_Name_plus_Input_count(ByRef name_ As String, ByRef logic_class As Integer, ByRef input_count As Integer) As String


        If logic_class = Combinational_logic_class Then
            If input_count > 2 Then
                '' uniquely identifies circuit for les-gates w/ input-count > 2
                Part_Name_plus_Input_count = RTrim(name_ & input_count)
            Else
                Part_Name_plus_Input_count = RTrim(name_)
            End If
        Else
            Part_Name_plus_Input_count = RTrim(name_)
        End If

    End Function

    ''' <summary>
    ''' Prints nothing when no netlist is specified and no solution was found.
    ''' </summary>
    Sub Print_parts_list_1(ByVal solution_found As Boolean)

        If NETLIST_specified Then
            sy_put_mgr(LDT_col_1 & "(" & Netlist_Section_count & ")")
        ElseIf solution_found Then
            sy_put_mgr(LDT_col_1 & "(" & Circuit_solutions_count & ")")
        End If

    End Sub

    Sub Print_parts_list_2(ByRef new_line As Boolean)

        '' Print total part count/pieces

        sy_put_mgr(" " & Part_count_totl & " ")
        ' Singular only for a count of exactly 1.
        If Part_count_totl = 1 Then
            sy_put_mgr("PART")
        Else
            sy_put_mgr("PARTS")
        End If

        sy_put_mgr(" -")

        Dim i, name_count As Integer
        Dim prev_name As String
        Dim name_plus_logic As String
        Dim previous_logic_class As Integer
        Dim previous_input_count As Integer

        name_count = 0
        ' Starts from the first entry with a count of 0, so the first loop pass matches it and
        ' counts it as 1.
        prev_name = Source(partFirst).Name_
        previous_logic_class = Source(partFirst).Logic_class
        previous_input_count = Source(partFirst).Input_count

        For i = partFirst To partLast

            ' Only consecutive entries are grouped, and the logic class is not compared: AND, AND,
            ' OR, AND gives " AND=2 OR AND".
            If Source(i).Name_ = prev_name And Source(i).Input_count = previous_input_count Then
                name_count += 1
            Else
                name_plus_logic = Part_Name_plus_Input_count(prev_name, previous_logic_class, previous_input_count)
                print_part_name_and_count(name_count, name_plus_logic)
                name_count = 1
                prev_name = Source(i).Name_
                previous_logic_class = Source(i).Logic_class
                previous_input_count = Source(i).Input_count
            End If

        Next i

        name_plus_logic = Part_Name_plus_Input_count(prev_name, previous_logic_class, previous_input_count)
        ' Prints the last run; if partFirst exceeds partLast the loop never runs and the first
        ' name prints alone.
        print_part_name_and_count(name_count, name_plus_logic)

        If new_line Then sy_put_line_mgr("")

    End Sub

    Sub Print_Parts_list_Initial_name_and_range(ByRef first As Boolean, ByRef i As Integer, ByRef Parts_list_Initial() As PartRecord)

        If first = False Then sy_put_mgr(", ")

        sy_put_mgr(Part_Name_plus_Input_count(Parts_list_Initial(i).Name_, Parts_list_Initial(i).Logic_class, Parts_list_Initial(i).Input_count))
        ' Also builds Parts_list_initial_String, separating names with two spaces, independent of
        ' the printed output.
        Parts_list_initial_String = Parts_list_initial_String & "  " & Part_Name_plus_Input_count(Parts_list_Initial(i).Name_, Parts_list_Initial(i).Logic_class, Parts_list_Initial(i).Input_count)

        ' An operator of " " means no count limit was given, so nothing follows the name.
        If Parts_list_Initial(i).Part_count_op <> " " Then

            If Parts_list_Initial(i).Part_count_op = "-" Then
                sy_put_mgr("=" & Parts_list_Initial(i).Part_count_lo & "-" & Parts_list_Initial(i).Part_count_hi)
            Else
                sy_put_mgr(Parts_list_Initial(i).Part_count_op)
                If Parts_list_Initial(i).Part_count_op = "=" Then
                    sy_put_mgr(Parts_list_Initial(i).Part_count_hi)
                Else
                    '' replace ">x" with ">=" "x+1"
                    sy_put_mgr(Parts_list_Initial(i).Part_count_hi + 1)
                End If
            End If
        End If
    End Sub

    Sub Print_PL_name_and_inx(ByRef namex As String, ByRef output_number As Integer)

        '' print name and index (if relevant) of output

        sy_put_mgr(RTrim(namex))

        ' Only outputs numbered xstimLast+1 or higher get a "_" index suffix.
        If output_number >= xstimLast + 1 Then
            sy_put_mgr("_" & (output_number - xstimFirstMinus1))
            '' "-3" corrects for different xstlist index vs output value
            '' for Levelling.. must now be aware of xstimLast in part list
        End If
    End Sub

    Sub QUIT_if_Errors()

        ' Raises only when some earlier put_error call recorded an error; a blank line is written
        ' first so the message line is ended.
        If ERROR_COUNT > 0 Then
            sy_put_line_mgr("")
            Call Err.Raise(2100) ''"**** Err.Raise - all Files Closed - Errors ****")

        End If
    End Sub

    ''' <summary>
    ''' Records the error and carries on, leaving the stop decision to QUIT_if_Errors.
    ''' </summary>
    Sub put_error(ByRef message As String)

        sy_put_line_mgr(" " & message & ".")

        ERROR_COUNT += 1
    End Sub

    Sub put_error_and_quit(ByRef message As String)

        Call put_error(message)

        sy_put_line_mgr("")
        Call Err.Raise(2100) ''"**** Err.Raise - all Files Closed - Errors ****")

    End Sub

    ''' <summary>
    ''' Same as put_error but adds the spec's current line number to the message.
    ''' </summary>
    Sub put_error_at_line(ByRef spec As SpecRecord, ByRef message As String)
        sy_put_line_mgr(" " & message & " at line " & spec.curr_line & ".")

        ERROR_COUNT += 1

    End Sub

    Sub put_error_at_line_and_quit(ByRef spec As SpecRecord, ByRef message As String)

        Call put_error_at_line(spec, message)

        sy_put_line_mgr("")
        Call Err.Raise(2100) ''"**** Err.Raise - all Files Closed - Errors ****")

    End Sub


    ''' <summary>
    ''' Pads with spaces so the next text starts at column TOx. Example: at column 5, TOx 10 writes
    ''' 5 spaces; at column 12, TOx 10 ends the line (column 1) and writes 9 spaces, reaching column
    ''' 10.
    ''' </summary>
    Sub sy_set_col_mgr(ByVal TOx As Integer)

        Dim diff As Integer, j As Integer

        diff = TOx - sy_text_io_col
        '' To x.    => first character for entry is at col x   
        ''  This excludes any white space as a separator
        If diff >= 0 Then
            For j = 0 To diff - 1
                sy_put_mgr(" ")
            Next j
        Else
            sy_put_line_mgr("")
            For j = 0 To TOx - 1 - 1
                sy_put_mgr(" ")
            Next j
        End If

    End Sub

    Sub sy_put_mgr(ByVal put_string As String)

        ''print buffer to print file with mgr

        sy_text_io_col = sy_text_io_col + Len(put_string)
        ' The character count and the buffer are reset together, so the count stays equal to the
        ' buffer length.
        sy_StrBuffer.Append(put_string)

        '' move buffer to sy_StrBuf_All when count > sy_StrBuf_char_cnt_Max
        sy_StrBuf_char_count = sy_StrBuf_char_count + Len(put_string)
        If sy_StrBuf_char_count > sy_StrBuf_char_cnt_Max Then
            sy_StrBuf_All.Append(sy_StrBuffer.ToString)
            ' Clears the small buffer after its text has been copied into sy_StrBuf_All.
            sy_StrBuffer.Remove(0, sy_StrBuffer.Length)
            sy_StrBuf_char_count = 0
        End If

    End Sub

    Sub sy_put_line_mgr(ByVal put_string As String)

        ''print buffer to print file with line mgr

        sy_text_io_col = 1
        sy_StrBuffer.Append(put_string & vbCrLf)

        '' move buffer to sy_StrBuf_All when count > sy_StrBuf_char_cnt_Max
        sy_StrBuf_char_count = sy_StrBuf_char_count + Len(put_string) + 2
        If sy_StrBuf_char_count > sy_StrBuf_char_cnt_Max Then
            sy_StrBuf_All.Append(sy_StrBuffer.ToString)
            sy_StrBuffer.Remove(0, sy_StrBuffer.Length)
            sy_StrBuf_char_count = 0
        End If

    End Sub

End Module
