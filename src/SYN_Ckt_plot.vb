' Draws a synthesized circuit as a text map and builds its Boolean equation. Plot_Circuit resets
' the module's shared state, copies SYN_Globals_h.Perm_number into perm_num_cp and names the
' stimuli and parts. It then puts the output in field 27, and Place_Part walks backwards from the
' part driving the output, drawing each part one field further left and recursing into its inputs;
' parts not reached are drawn afterwards. Each drawn part leaves a Boolean_expression holding //N/
' placeholders, which Substitute_Boolean fills in. The equation, netlist, map and a glitch warning
' are then printed as the spec flags select.
Option Explicit On
Module SYN_Ckt_plot
    ''' <summary>
    ''' Number of filled entries in Boolean_part_plot_order; entry 1 is the first part drawn, which
    ''' is the part driving the output when the output comes from a part.
    ''' </summary>
    Public Boolean_part_plot_order_count As Integer
    Const RightJustify As Boolean = True
    Const Print_map_lines As Integer = 125
    Const Map_line_type_length As Single = 1125
    Public Boolean_expression(39) As String
    Public Boolean_part_plot_order(39) As Integer
    ''' <summary>
    ''' Indexed like Boolean_expression (Xstim_count + part); True only while Place_Part is tracing
    ''' that part's inputs.
    ''' </summary>
    Public Boolean_Trace_Back_Part_in_Progress(39) As Boolean
    ''' <summary>
    ''' Fields 1..27 are map columns: field 27 holds the output, the part driving it goes in field
    ''' 26, and each level of inputs moves one field to the left.
    ''' </summary>
    Private Map_field(27) As SYN_MapRecord_h.MapRecord
    Private Print_Map_array(125) As String 'lines 0..124
    Private Print_map_Line_is_active(125) As Boolean 'lines 0..124
    ''' <summary>
    ''' Top row for the next part drawn outside the backward trace; kept one blank row below the
    ''' lowest part drawn so far.
    ''' </summary>
    Private first_line_min_sav As Integer = 3
    Private parts_not_used_count As Integer = 0
    Private Part_used_count As Integer = 0
    '------
    Private perm_num_cp(253) As Integer 'copy of perm_number
    Private Netlist_name(39) As String
    ''' <summary>
    ''' Order in which each part was drawn (1 = first); 0 means not drawn yet, which is how
    ''' Place_Part avoids drawing a part twice.
    ''' </summary>
    Private Map_load_order_of_Parts_list(27) As Integer
    '----
    Private Sub Check_for_Output_glitches()
        ' Returns only when both flags are False.
        If SYN_Globals_h.Circuit_works = False And SYN_Globals_h.NETLIST_specified = False Then
            Exit Sub
        End If
        'determine correct output
        Dim last_chan_stat As Integer
        Dim t As Integer
        For t = 1 To SYN_Globals_h.Out_vector_length
            If SYN_Globals_h.Circuit_Oscillates Then
                SYN_Put_fn.sy_put_line_mgr(" ** This circuit's output OSCILLATES (~)")
                Exit For
            End If
            ' perm_num_cp(Snk_count_totl) is the net feeding the output, so this is that net's
            ' transition count at tic t; only the first glitching tic is reported, and the
            ' oscillation message is printed once.
            last_chan_stat = SYN_Globals_h.Src_glit(perm_num_cp(SYN_Globals_h.Snk_count_totl), t).Change_count
            If last_chan_stat >= 2 Then 'GLITCHES
                SYN_Put_fn.sy_put_mgr(" ** This circuit's output GLITCHES ")
                If last_chan_stat = 2 Then
                    SYN_Put_fn.sy_put_mgr("to a '" & SYN_Globals_h.Src_glit(perm_num_cp(SYN_Globals_h.Snk_count_totl), t).Glitch_char & "' ")
                Else
                    SYN_Put_fn.sy_put_mgr("(" & last_chan_stat & " transitions) ")
                End If
                SYN_Put_fn.sy_put_line_mgr("@ time tic #" & t)
                Exit For
            End If
        Next t
    End Sub
    Private Sub Calculate_Netlist_names_and_Numbers()
        '-------------------------------------------
        'The netlist requires all preceding parts to have a lower number than succeeding parts.
        'On the netlist, the part numbers for normal parts are shifted downward by 3.
        '------------------------------------------
        Dim k As Integer
        '-----------------------------
        For k = SYN_Globals_h.xstimFirst To SYN_Globals_h.xstimLast
            Netlist_name(k) = SYN_Globals_h.Source(k).Name_
        Next k
        'calc u numbers
        For k = 1 To SYN_Globals_h.Part_count_totl
            If SYN_Globals_h.xstimLast + k = perm_num_cp(SYN_Globals_h.Snk_count_totl) Then
                Netlist_name(SYN_Globals_h.xstimLast + k) = SYN_Globals_h.Source(SYN_Globals_h.OUT_sig).Name_
            Else
                Netlist_name(SYN_Globals_h.xstimLast + k) = CStr(SYN_Globals_h.xstimLast + k - 3)
            End If
        Next k
    End Sub
    ''' <summary>
    ''' Returns the larger value and changes neither argument, even though both are passed ByRef.
    ''' </summary>
    Private Function Maximize(ByRef target As Integer, ByRef Source As Integer) As Integer
        If Source > target Then
            Maximize = Source
        Else
            Maximize = target
        End If
    End Function
    Private Sub Load_Map_with_Output_Signal(ByRef Print_Map_ptr() As String)
        Dim line_num As Integer = 1 'line number
        ' Output wired straight to a stimulus: row 1 shows "name => OUT", with the name
        ' right-justified to end just before Align_col. Otherwise row 2 lines up with the output
        ' row of the part drawn at top row 1.
        If perm_num_cp(SYN_Globals_h.Snk_count_totl) <= SYN_Globals_h.xstimLast Then
            line_num = 1
            Print_map_Line_is_active(line_num) = True
            Fill_string(Print_Map_ptr(line_num), 1, Map_field(27).Align_col - 1, RTrim(Netlist_name(perm_num_cp(Snk_count_totl))), RightJustify, "")
            Map_field(27).First_col = Map_field(27).Align_col - Len(RTrim(Netlist_name(perm_num_cp(Snk_count_totl))))
            Map_field(27).Last_col = Map_field(27).Align_col + Len(" => ") + Len(RTrim(SYN_Globals_h.Source(SYN_Globals_h.OUT_sig).Name_))
            Fill_string(Print_Map_ptr(line_num), Map_field(27).Align_col, Map_line_type_length, " => " & RTrim(SYN_Globals_h.Source(SYN_Globals_h.OUT_sig).Name_), False, "")
            Boolean_expression(0) = SYN_Globals_h.Source(SYN_Globals_h.OUT_sig).Name_ & " = " & Netlist_name(perm_num_cp(SYN_Globals_h.Snk_count_totl))
        Else 'output is generated by an equation
            line_num = 2
            Print_map_Line_is_active(line_num) = True
            Fill_string(Print_Map_ptr(line_num), 1, Map_field(27).Align_col - 1, "  ", RightJustify, "")
            Map_field(27).First_col = Map_field(27).Align_col - Len("  ")
            Map_field(27).Last_col = Map_field(27).Align_col + Len(" => ") + Len(RTrim(SYN_Globals_h.Source(SYN_Globals_h.OUT_sig).Name_))
            Fill_string(Print_Map_ptr(line_num), Map_field(27).Align_col, Map_line_type_length, RTrim(SYN_Globals_h.Source(SYN_Globals_h.OUT_sig).Name_), False, "")
            ' The right-hand side is appended later by Plot_Circuit, from the first plotted part's
            ' expression.
            Boolean_expression(0) = SYN_Globals_h.Source(SYN_Globals_h.OUT_sig).Name_ & " = "
        End If
    End Sub
    ''' <summary>
    ''' Reorders part_num's input columns in perm_num_cp, which sets both the row of each input and
    ''' the order in which Place_Part traces them. With zero or one input, max_inputs is 0 and
    ''' nothing changes.
    ''' </summary>
    Private Sub sort_input_signals(ByRef part_num As Integer)
        Dim i, j, max_inputs, a, b As Integer
        max_inputs = SYN_Globals_h.Parts_list(part_num).Input_count - 1
        ' Bubble sort by net number, so stimuli come before part outputs.
        For i = 1 To max_inputs
            For j = 1 To max_inputs
                a = perm_num_cp(SYN_Globals_h.Source(SYN_Globals_h.xstimLast + part_num).First_input_col + j - 1)
                b = perm_num_cp(SYN_Globals_h.Source(SYN_Globals_h.xstimLast + part_num).First_input_col + j)
                If a > b Then
                    perm_num_cp(SYN_Globals_h.Source(SYN_Globals_h.xstimLast + part_num).First_input_col + j - 1) = b
                    perm_num_cp(SYN_Globals_h.Source(SYN_Globals_h.xstimLast + part_num).First_input_col + j) = a
                End If
            Next
        Next
        For i = 1 To max_inputs
            'sort loaded parts early, sourced parts late
            For j = 1 To max_inputs
                a = perm_num_cp(SYN_Globals_h.Source(SYN_Globals_h.xstimLast + part_num).First_input_col + j - 1)
                b = perm_num_cp(SYN_Globals_h.Source(SYN_Globals_h.xstimLast + part_num).First_input_col + j)
                ' Only two parts are swapped, so stimuli stay at the front; whenever a is a part,
                ' b is one too and both indexes are positive. Drawn parts move ahead of undrawn
                ' ones, and drawn parts are ordered by when they were drawn.
                If a > SYN_Globals_h.xstimLast AndAlso _
                   Map_load_order_of_Parts_list(b - SYN_Globals_h.xstimLast) <> 0 AndAlso _
                   (Map_load_order_of_Parts_list(a - SYN_Globals_h.xstimLast) = 0 Or _
                    Map_load_order_of_Parts_list(a - SYN_Globals_h.xstimLast) > Map_load_order_of_Parts_list(b - SYN_Globals_h.xstimLast)) Then
                    perm_num_cp(SYN_Globals_h.Source(SYN_Globals_h.xstimLast + part_num).First_input_col + j - 1) = b
                    perm_num_cp(SYN_Globals_h.Source(SYN_Globals_h.xstimLast + part_num).First_input_col + j) = a
                End If
            Next
        Next 'end_order_sort
    End Sub
    ''' <summary>
    ''' Draws part k at Map_field(field_num).Next_Line: box top row, one row per input (input i
    ''' on row i, the output on row 1), box bottom row; then builds its Boolean expression.
    ''' Returns the row offset of input 1.
    ''' </summary>
    Function Load_Map_with_Part(ByRef spec As SpecRecord, ByRef Print_Map_ptr() As String, ByRef field_num As Integer, ByRef first_line_min As Integer, ByRef k As Integer) As Integer
        Dim j, f, src, in_part, n, p, top, align As Integer
        Dim sym, name_, expr, op As String
        ' Marks part k as drawn before its inputs are traced, so a feedback path that reaches k
        ' again does not redraw it.
        Part_used_count = Part_used_count + 1
        Map_load_order_of_Parts_list(k) = Part_used_count
        p = SYN_Globals_h.Parts_list(k).Primitive
        n = SYN_Globals_h.Parts_list(k).Input_count
        ' Flip-flop pins keep their D, CK, CLR, PRE order.
        If p <> 10 Then sort_input_signals(k)
        op = Bool_Op_Name(spec, SYN_Globals_h.Parts_list(k).Name_)
        expr = ""
        top = Map_field(field_num).Next_Line
        align = Map_field(field_num).Align_col
        For j = 0 To n + 1
            If p = 10 Then
                ' Flip-flop rows come from Symbol rows 10 and 11: j = 0..4 gives
                ' (10,1),(10,2),(10,3),(11,1),(11,2), and the bottom row always uses (11,3).
                f = CInt(IIf(j > n, 5, j))
                sym = Symbol(10 + f \ 3, f Mod 3 + 1)
            ElseIf j >= 2 And j <= n Then
                ' Middle rows reuse the top-row symbol with its horizontal pieces blanked and its
                ' corners turned into vertical sides, so the box stretches to any input count.
                sym = Replace(Replace(Replace(Symbol(p, 1), HO, " "), LU, VE), RU, VE)
            Else
                sym = Symbol(p, CInt(IIf(j > n, 3, j + 1)))
            End If
            ' Row top + j of the box, with input j on the same row as its name; First_col_min and
            ' Last_col_max widen the field to the widest text drawn in it.
            Fill_string(Print_Map_ptr(top + j), align, align + Len(sym) - 1, sym, False, "")
            Print_map_Line_is_active(top + j) = True
            Map_field(field_num).Last_col_max = Maximize(Map_field(field_num).Last_col_max, align + Len(sym) - 1)
            If j >= 1 And j <= n Then
                src = perm_num_cp(SYN_Globals_h.Source(SYN_Globals_h.xstimLast + k).First_input_col + j - 1)
                name_ = RTrim(Netlist_name(src))
                Fill_string(Print_Map_ptr(top + j), 1, align - 1, name_, RightJustify, "")
                Map_field(field_num).First_col_min = Math.Min(Map_field(field_num).First_col_min, align - Len(name_))
                If j > 1 Then expr = expr & CStr(IIf(p = 10, ", ", op))
                ' A part whose trace-back is in progress closes a feedback loop: it keeps its name.
                in_part = src - SYN_Globals_h.xstimLast
                ' An input driven by another part becomes the placeholder //N/, with N that part's
                ' Boolean_expression index; the closing "/" stops "//1/" from matching inside
                ' "//12/".
                If in_part > 0 AndAlso in_part <> k AndAlso Not Boolean_Trace_Back_Part_in_Progress(SYN_Globals_h.Xstim_count + in_part) Then
                    name_ = "//" & (SYN_Globals_h.Xstim_count + in_part) & "/"
                    ' A multi-input part's placeholder is bracketed so its expression keeps its
                    ' grouping once substituted.
                    If SYN_Globals_h.Parts_list(in_part).Input_count > 1 And SYN_Globals_h.Parts_list(in_part).Primitive <> calnelio Then name_ = "(" & name_ & ")"
                End If
                expr = expr & name_
            End If
        Next j
        Map_field(field_num).First_col = Map_field(field_num).First_col_min
        Map_field(field_num).Last_col = Map_field(field_num).Last_col_max
        ' The box takes rows top..top+n+1, so the next part in this field starts right below it,
        ' and first_line_min_sav leaves one blank row.
        Map_field(field_num).Next_Line = top + n + 2
        first_line_min_sav = Maximize(first_line_min_sav, top + n + 3)
        ' Flip-flops read as a call such as name(D, CK, ...); primitive 3 gets op as a prefix;
        ' every other primitive joins its inputs with op.
        If p = 10 Then
            expr = Trim(op) & "(" & expr & ")"
        ElseIf p = 3 Then
            expr = op & expr
        End If
        Boolean_expression(SYN_Globals_h.Xstim_count + k) = expr
        Boolean_part_plot_order_count = Boolean_part_plot_order_count + 1
        Boolean_part_plot_order(Boolean_part_plot_order_count) = SYN_Globals_h.Xstim_count + k
        Load_Map_with_Part = 1
    End Function
    ''' <summary>
    ''' Draws the part behind net src_num in field field_num, at a top row of at least
    ''' first_line_min, and then draws the drivers of its inputs in the field to the left. Stimuli
    ''' (k &lt;= 0) and parts already drawn are skipped, which ends recursion on feedback loops.
    ''' </summary>
    Private Sub Place_Part(ByRef spec As SpecRecord_h.SpecRecord, ByRef Print_Map_ptr() As String, ByRef src_num As Integer, ByRef field_num As Integer, ByRef first_line_min As Integer)
        '-----------------
        Dim part_top_line As Integer = 1
        Dim k, i As Integer
        Dim sav_last_line_used As Integer = 0
        k = src_num - xstimLast
        If k > 0 Then
            If Map_load_order_of_Parts_list(k) = 0 Then 'LOAD part on map
                Map_field(field_num).Next_Line = Maximize(Map_field(field_num).Next_Line, first_line_min)
                part_top_line = Map_field(field_num).Next_Line
                sav_last_line_used = Load_Map_with_Part(spec, Print_Map_ptr, field_num, first_line_min, k)
                For i = 1 To SYN_Globals_h.Parts_list(k).Input_count
                    Boolean_Trace_Back_Part_in_Progress(SYN_Globals_h.Xstim_count + k) = True
                    ' Load_Map_with_Part returns 1, so input i's driver starts at row
                    ' part_top_line + i - 1; its output row, one below its top, then lines up with
                    ' input i at part_top_line + i.
                    Place_Part(spec, Print_Map_ptr, perm_num_cp(SYN_Globals_h.Source(src_num).First_input_col - 1 + i), field_num - 1, part_top_line + sav_last_line_used + i - 2)
                    Boolean_Trace_Back_Part_in_Progress(SYN_Globals_h.Xstim_count + k) = False
                Next i
            End If
        End If
    End Sub
    Private Sub Load_Map_with_Part_Symbols(ByRef spec As SpecRecord_h.SpecRecord, ByRef Print_Map_ptr() As String)
        Dim src_field_num As Integer
        Dim sink_field_num As Integer
        '------------------------
        Dim sourc_num As Integer 'netlist source #
        '------------------------
        '--- backwards
        sink_field_num = 26
        Place_Part(spec, Print_Map_ptr, perm_num_cp(SYN_Globals_h.Snk_count_totl), sink_field_num, 1)
        ' Counted before the forward pass below, so the message reports parts not reachable from
        ' the output even though they are still drawn.
        parts_not_used_count = SYN_Globals_h.Part_count_totl - Part_used_count
        '--- forwards to pick up parts not used
        For src_field_num = 1 To SYN_Globals_h.Part_count_totl
            If Map_load_order_of_Parts_list(src_field_num) = 0 Then 'unused part
                sourc_num = SYN_Globals_h.xstimLast + src_field_num
                sink_field_num = 26
                ' Each unreached part starts in field 26 below everything drawn so far and pulls
                ' in its own undrawn inputs.
                Place_Part(spec, Print_Map_ptr, sourc_num, sink_field_num, first_line_min_sav)
            End If
        Next src_field_num
    End Sub
    Private map_buffer As String = ""
    Private inx As Integer = 0
    ''' <summary>
    ''' Writes In_string at columns inx..inx+Len-1 of map_buffer and moves inx past it; inx must be
    ''' reset to 1 for each new line.
    ''' </summary>
    Private Sub fill_map_buffer(ByRef In_string As String)
        Fill_string(map_buffer, inx, inx + Len(In_string) - 1, In_string, False, "")
        inx = inx + Len(In_string)
    End Sub
    Private Sub Plot_Print_Map(ByRef Print_Map_ptr() As String)
        Dim any_field_filled As Boolean = False
        Dim line_num, field_num As Integer
        ' Width 1125 + 27*4 + 1 = 1234, enough for a full map line plus one four-space gap per
        ' field.
        map_buffer = New String(" "c, CInt(Map_line_type_length + 27 * Len("    ") + 1))
        For line_num = 1 To Print_map_lines - 1
            If Print_map_Line_is_active(line_num) Then
                inx = 1
                any_field_filled = False
                For field_num = 1 To 27
                    ' Fields with no drawing (Last_col - First_col = 0) are left out, so the empty
                    ' columns between parts do not appear.
                    If Map_field(field_num).Last_col - Map_field(field_num).First_col > 0 Then
                        ' No gap is added before field 27, so the output name sits right after the
                        ' part driving it.
                        If any_field_filled And Not (field_num = 27) Then
                            fill_map_buffer("    ")
                        End If
                        fill_map_buffer(Mid(Print_Map_ptr(line_num), Map_field(field_num).First_col, Map_field(field_num).Last_col - Map_field(field_num).First_col + 1))
                        any_field_filled = True
                    End If
                Next field_num
                ' A leading space is added and trailing blanks are cut.
                sy_put_line_mgr(RTrim(" " & Mid(map_buffer, 1, inx - 1)))
            End If 'print_map_Line_is_active
        Next line_num
        If parts_not_used_count > 0 Then
            sy_put_line_mgr(" ** " & parts_not_used_count & " part" & s_null(parts_not_used_count) & " NOT USED")
        End If
    End Sub
    ''' <summary>
    ''' Entry point. Every shared array and counter is reset here first, because the module keeps
    ''' state between calls.
    ''' </summary>
    Public Sub Plot_Circuit(ByRef spec As SpecRecord_h.SpecRecord)
        Dim field, net_num As Integer
        Dim line_num As Integer
        Dim i As Integer
        '-----------------------
        first_line_min_sav = 3
        parts_not_used_count = 0
        Part_used_count = 0
        '------------------------------------------------
        'initialize Map
        For field = 0 To 27
            Map_field(field).Next_Line = 1
            Map_field(field).First_col = 1
            Map_field(field).Last_col = 1
            Map_field(field).Align_col = 0
        Next field
        '------------------------------------------------
        'initialize Netlist_name
        For net_num = 0 To 38
            Netlist_name(net_num) = ""
        Next net_num
        '------------------------------------------------
        'initialize perm_num_cp
        For net_num = 0 To 252
            perm_num_cp(net_num) = SYN_Globals_h.Perm_number(net_num)
        Next net_num
        '----------------------------------------
        For net_num = 1 To 26
            Map_load_order_of_Parts_list(net_num) = 0
        Next net_num
        ' Nets 1..3 are the constants; the loop below over stimuli and parts may assign names to
        ' these indexes.
        Netlist_name(1) = "'0'" : Netlist_name(2) = "'1'" : Netlist_name(3) = "'x'"
        Calculate_Netlist_names_and_Numbers()
        'initialization for Print_Map
        Part_used_count = 0 'from none
        For field = 0 To Print_map_lines - 1
            Print_map_Line_is_active(field) = False
        Next field
        Map_field(1).Align_col = 1
        For field = 2 To 27
            ' Field 2 aligns at column 1 + 64 = 65, field 3 at 106, field 26 at 1049 and field 27
            ' at 1090.
            Map_field(field).Align_col = 1 + field * 32 + (field - 2) * 9 'Left_Shift
        Next field
        'initialize range [min..max] for alignment
        For field = 1 To 27
            Map_field(field).Next_Line = 1
            ' Starts high so the first Math.Min in Load_Map_with_Part sets the real left edge.
            Map_field(field).First_col_min = 1000000
            Map_field(field).Last_col_max = 1
        Next field
        For line_num = 0 To Print_map_lines - 1
            Print_Map_array(line_num) = New String(" "c, CInt(Map_line_type_length + 1))
        Next line_num
        For i = 0 To UBound(Boolean_expression)
            Boolean_expression(i) = ""
            Boolean_part_plot_order(i) = 0
            Boolean_Trace_Back_Part_in_Progress(i) = False
        Next i
        Boolean_part_plot_order_count = 0
        '----------------
        Load_Map_with_Output_Signal(Print_Map_array)
        Load_Map_with_Part_Symbols(spec, Print_Map_array)
        '------------------- output circuit plot
        If spec.Boolean_Equation Then
            ' A stimulus-driven output already has its full equation; otherwise the placeholders
            ' are expanded and the driving part's expression is appended.
            If perm_num_cp(SYN_Globals_h.Snk_count_totl) <= SYN_Globals_h.xstimLast Then
                SYN_Put_fn.sy_put_line_mgr(" " & Boolean_expression(0) & ";")
            Else
                Substitute_Boolean()
                SYN_Put_fn.sy_put_line_mgr(" " & Boolean_expression(0) & Boolean_expression(Boolean_part_plot_order(1)) & ";")
            End If
        End If
        '----
        If spec.Netlist Then
            Call SYN_Put_fn.Print_parts_list_2(False)
            SYN_Put_fn.sy_put_mgr("  ")
            Call SYN_Put_fn.Print_circuit_netlist(False, False)
        End If
        '-------------------- output circuit plot
        If spec.Logic_Circuit Then
            SYN_Put_fn.sy_put_line_mgr("")
            Plot_Print_Map(Print_Map_array)
            Check_for_Output_glitches()
        End If
        '-----------------------------------------
    End Sub
    ''' <summary>
    ''' C format maps inv, and and or to "!", " &amp;&amp; " and " || "; otherwise inv becomes "not
    ''' ". Any other part name is used as its own operator, with a space on each side.
    ''' </summary>
    Private Function Bool_Op_Name(ByRef spec As SpecRecord_h.SpecRecord, ByVal part_name As String) As String
        If spec.Boolean_FormatC Then
            If part_name = "inv" Then
                Bool_Op_Name = "!"
            ElseIf part_name = "and" Then
                Bool_Op_Name = " && " 'AND/& (C)
            ElseIf part_name = "or" Then
                Bool_Op_Name = " || "
            Else
                Bool_Op_Name = " " & part_name & " "
            End If
        Else
            If part_name = "inv" Then
                Bool_Op_Name = "not "
            Else
                Bool_Op_Name = " " & part_name & " "
            End If
        End If
    End Function
    ''' <summary>
    ''' Repeats passes until one changes nothing. Each replacement swaps a placeholder for text that
    ''' has none, so the number of placeholders only falls and the loop ends. Placeholders inside
    ''' feedback loops may remain.
    ''' </summary>
    Private Sub Substitute_Boolean()
        '-----------------------------------------
        Dim substitution_occured_flag As Boolean
        Dim part_num, u As Long
        Do 'loop for multiple occurances of //nn where nn = part number
            substitution_occured_flag = False
            For part_num = Xstim_count + 1 To SYN_Globals_h.Xstim_count + SYN_Globals_h.Part_count_totl
                ' Only placeholder-free expressions are copied into others, so the text a
                ' placeholder is replaced with is final.
                If InStr(Boolean_expression(CInt(part_num)), "//") = 0 Then
                    For u = Xstim_count + 1 To SYN_Globals_h.Xstim_count + SYN_Globals_h.Part_count_totl
                        If InStr(Boolean_expression(CInt(u)), "//" & part_num & "/") <> 0 Then
                            Boolean_expression(CInt(u)) = Replace(Boolean_expression(CInt(u)), "//" & part_num & "/", Boolean_expression(CInt(part_num)))
                            substitution_occured_flag = True
                        End If
                    Next u
                End If
            Next part_num
        Loop While substitution_occured_flag 'loop for multiple occurances of //nn where nn = part number
        '-----------------------------------------
    End Sub
End Module
