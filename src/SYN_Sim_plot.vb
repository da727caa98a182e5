Option Strict Off
Option Explicit On
''' <summary>
''' Waveform cells come from the two Scan_line tables, indexed by (Waveform_print_mode - 1, previous
''' plotted level 0 or 1, level code from to_Level).
''' </summary>
Module SYN_Sim_plot
	'creates 2 printed lines represents up to 4 tics in spec file & high resolution
	
	Const spacex As Integer = 32
    Const u_line As Integer = 95
    Const equalx As Integer = 61
	Const char_f As Integer = 102
	Const char_h As Integer = 104
	Const char_l As Integer = 108
	Const char_r As Integer = 114
	Const char_u As Integer = 117
	Const char_1 As Integer = 49
    Const char_osc As Integer = 126 ' ~
	Const char_0 As Integer = 48
	Const char_x As Integer = 120
	
	
	Dim HLHL_a As Integer = spacex
	Dim HLHL_b As Integer = spacex
	Dim HLH_a As Integer = spacex
	Dim HL_a As Integer = spacex
	Dim HL_b As Integer = spacex
	Dim LHLH_a As Integer = spacex
	Dim LHLH_b As Integer = spacex
	Dim LHL_b As Integer = spacex
	Dim LH_a As Integer = spacex
	Dim LH_b As Integer = spacex
	Dim bar As Integer = spacex
	''' <summary>
	''' The box-drawing entries copy the field values at initialization, which are all spacex, so
	''' they stay blank until Initialize_Scan_line_codes writes the real codes in.
	''' </summary>
	Dim Scan_line_1_code(,,) As Integer = { _
		{{spacex, spacex, spacex, spacex, spacex, spacex, spacex, spacex, spacex}, _
		 {spacex, spacex, spacex, spacex, spacex, spacex, spacex, spacex, spacex}}, _
		{{spacex, spacex, spacex, spacex, spacex, spacex, spacex, spacex, spacex}, _
		 {spacex, spacex, spacex, spacex, spacex, spacex, spacex, spacex, spacex}}, _
		{{spacex, LH_a, spacex, LHLH_a, spacex, HLHL_a, LHLH_a, spacex, spacex}, _
		 {HL_a, bar, char_x, LHLH_a, HLHL_a, HLHL_a, HLH_a, char_u, char_osc}}}
	''' <summary>
	''' Modes 1 and 2 have identical rows for both previous levels, so earlier tics never change
	''' their characters. Mode 2 draws levels 0 and 1 as "_" and "=".
	''' </summary>
	Dim Scan_line_2_code(,,) As Integer = { _
		{{char_0, char_1, char_x, char_r, char_h, char_f, char_l, char_u, char_osc}, _
		 {char_0, char_1, char_x, char_r, char_h, char_f, char_l, char_u, char_osc}}, _
		{{u_line, equalx, char_x, char_r, char_h, char_f, char_l, char_u, char_osc}, _
		 {u_line, equalx, char_x, char_r, char_h, char_f, char_l, char_u, char_osc}}, _
		{{bar, LH_b, char_x, LHLH_b, LHL_b, HLHL_b, LHLH_b, char_u, char_osc}, _
		 {HL_b, spacex, spacex, LHLH_b, HLHL_b, HLHL_b, spacex, spacex, spacex}}}
	
	
	Dim Glitch_char As String
	Dim Source_Name_length_max As Integer
    ' space between text & waveform defined in sub Calculate_Source_Name_length_max
	'this sets a limit of 4 pins, size 4 of partition tics defined in spec file
	Const Trace_col_1st As Integer = 4
	Dim Vector_char As Integer
	Const Vector_plot_width_max As Integer = 4
	Dim Scan_line_start As Integer
	'2 lines for same pl unless level in the top line is unchanged
	Dim Plot_level_prev As Integer
	
	
	''' <summary>
	''' This must run before Initialize_Scan_line_codes, which copies these values into the tables.
	''' </summary>
	Public Sub Initialize_LineDraw_codes()
        'Convert IBM code to Unicode
		If SubMain.MSLineDrawFont = True Then
			HLHL_a = 183 'LHHLHH_a
			HLHL_b = 211 'LHHLHH_b
			HLH_a = 194
			HL_a = 191
			HL_b = 192
			LHLH_a = 214 'LHHLHH_a
			LHLH_b = 189 'LHHLHH_b
			LHL_b = 193
			LH_a = 218
			LH_b = 217
			bar = 196
		Else
			' These are code points in the Unicode Box Drawing block (U+2500 to U+257F), used when
			' MSLineDrawFont is off.
			HLHL_a = 9558 'LHHLHH_a
			HLHL_b = 9561 'LHHLHH_b
			HLH_a = 9516
			HL_a = 9488
			HL_b = 9492
			LHLH_a = 9555 'LHHLHH_a
			LHLH_b = 9564 'LHHLHH_b
			LHL_b = 9524
			LH_a = 9484
			LH_b = 9496
			bar = 9472
		End If
		
	End Sub
	
	
	
	''' <summary>
	''' Only mode 3 entries (first index 2) are written here. Modes 1 and 2 keep their declared
	''' characters.
	''' </summary>
	Public Sub Initialize_Scan_line_codes()
        ' needs to be called after Initialize_LineDraw_codes
		
		'scan line 1
        'note underline can not be used for transitions to or from level 0
		Scan_line_1_code(2, 0, 3) = LHLH_a
		Scan_line_1_code(2, 0, 1) = LH_a
		Scan_line_1_code(2, 0, 5) = HLHL_a
		Scan_line_1_code(2, 0, 6) = LHLH_a ' 1 to 0
		Scan_line_1_code(2, 1, 0) = HL_a
		Scan_line_1_code(2, 1, 3) = LHLH_a
		Scan_line_1_code(2, 1, 4) = HLHL_a
		Scan_line_1_code(2, 1, 1) = bar
		Scan_line_1_code(2, 1, 5) = HLHL_a
		Scan_line_1_code(2, 1, 6) = HLH_a
		
		
		'scan line 2
		'note underline can not be used for transitions to or from level 0

		Scan_line_2_code(2, 0, 0) = bar
		Scan_line_2_code(2, 0, 3) = LHLH_b
		Scan_line_2_code(2, 0, 4) = LHL_b
		Scan_line_2_code(2, 0, 1) = LH_b 'L to H 
		Scan_line_2_code(2, 0, 5) = HLHL_b
		Scan_line_2_code(2, 0, 6) = LHLH_b 'H to L 
		Scan_line_2_code(2, 1, 0) = HL_b
		Scan_line_2_code(2, 1, 3) = LHLH_b
		Scan_line_2_code(2, 1, 4) = HLHL_b
		Scan_line_2_code(2, 1, 5) = HLHL_b
	End Sub
	
	''' <summary>
	''' The widest name sets the column pitch of the trace and the waveform start column. Source(39)
	''' is included because it is printed as the last waveform row.
	''' </summary>
	Public Sub Calculate_Source_Name_length_max(ByRef spec As SpecRecord_h.SpecRecord)
		
		Dim Name_length As Integer
		Dim pin_inx As Integer
		
		
		Source_Name_length_max = 0
		If spec.Input_Signals = True Then
			For pin_inx = Trace_col_1st To xstimLast
				Name_length = Len(RTrim(Source(pin_inx).Name_))
				If Source(pin_inx).Signal_type <> 0 Then
                    ' The + 1 is for the colon between the name and the signal type.
                    Name_length = Name_length + Len(Signal_type_image(Source(pin_inx).Signal_type)) + 1
				End If
				If Name_length > Source_Name_length_max Then
					Source_Name_length_max = Name_length
				End If
			Next 
            ' latch name
            ' collect names of output pads, net list and simulated logic
			Name_length = Len(RTrim(Source(OUT_sig).Name_))
			If Name_length > Source_Name_length_max Then
				Source_Name_length_max = Name_length
			End If
		Else
			'name length and partition size both are stored in source
			For pin_inx = Trace_col_1st To partLast
				' Names are measured untrimmed here, so trailing spaces widen the column.
				Name_length = Len(Source(pin_inx).Name_)
				If Source(pin_inx).Signal_type <> 0 Then
                    Name_length = Name_length + Len(Signal_type_image(Source(pin_inx).Signal_type)) + 1
					' + 1 for colon before xor or sync in signal type
				End If
				If pin_inx >= partFirst Then
					' This adds room for the index suffix, which is 1-based from Trace_col_1st.
					' For example, pin 12 gives "9", adding 2.
					Name_length = Name_length + Len(CStr(pin_inx - xstimFirstMinus1)) + 1
				End If
				If Name_length > Source_Name_length_max Then
					Source_Name_length_max = Name_length
				End If
			Next 
            ' latch name
            ' collect names of output pads, net list and simulated logic
			Name_length = Len(RTrim(Source(OUT_sig).Name_))
			If Name_length > Source_Name_length_max Then
				Source_Name_length_max = Name_length
			End If
        End If
	End Sub
	
    Public Sub Print_Sim_trace_header(ByRef tic As Integer)
        Dim vector_start As Integer
        Dim pin As Integer
        Dim tc As Integer
        'all names are the same length
        ' print scan line 1

        vector_start = 1
        For pin = Trace_col_1st To partLast
            ' Columns advance by the name width plus 2. For example, with a maximum of 6, pins 4,
            ' 5 and 6 start at columns 4, 12 and 20.
            sy_set_col_mgr(Trace_col_1st + (pin - Trace_col_1st) * (Source_Name_length_max + 2))
            Print_PL_name_and_inx(Source(pin).Name_, pin)
        Next
        'print scan line 2
        For pin = Trace_col_1st To partLast
            ' This starts one column left so the leading " " or "." marker lines up under the
            ' name.
            sy_set_col_mgr(Trace_col_1st - 1 + (pin - Trace_col_1st) * (Source_Name_length_max + 2))
            If tic <= 4 Then
                sy_put_mgr(" ")
            Else
                sy_put_mgr(".")
                ' Past tic 4, only the last three stored levels plus the current one are shown,
                ' and "." marks the cut history.
                vector_start = tic - 3
            End If
            For tc = vector_start To tic - 1
                sy_put_mgr(Level_to_String(Source(pin).Vector(tc)))
            Next
            sy_put_mgr(Level_to_String(Source_vector_current(pin)))
            ' This groups as (tic 1 and not "x") OrElse (later tic, stimulus pin, and level
            ' changed). OrElse keeps Vector(tic - 1) from being read on tic 1.
            If tic = 1 And Level_to_String(Source_vector_current(pin)) <> "x" OrElse tic > 1 AndAlso pin <= xstimLast AndAlso Source(pin).Vector(tic - 1) <> Source(pin).Vector(tic) Then
                sy_put_mgr("*")
            End If
        Next
        sy_put_line_mgr("")
    End Sub
    'Scan lines 1 & 2
	Public Sub Print_Sim_trace(ByRef tic As Integer)
		Dim vector_start As Integer
        Dim pin As Integer
        Dim tc As Integer
		'all names are the same length
		'print scan line 1
		
		vector_start = 1
		For pin = Trace_col_1st To partLast
            sy_set_col_mgr(Trace_col_1st - 1 + (pin - Trace_col_1st) * (Source_Name_length_max + 2))
			' Stimulus pins show only progress dots, capped at four.
			If pin <= xstimLast Then
				If tic <= 4 Then
					sy_put_mgr(" " & Left("......", tic))
				Else
					sy_put_mgr("." & Left("......", 4))
				End If
			Else
				If tic <= 4 Then
					sy_put_mgr(" ")
				Else
					sy_put_mgr(".")
					vector_start = tic - 3
				End If
				For tc = vector_start To tic - 1
                    sy_put_mgr(Level_to_String(Source(pin).Vector(tc)))
				Next 
                sy_put_mgr(Level_to_String(Source_vector_next(pin)))
				' "*" flags a pin whose next level differs from its current one.
				If Source_vector_next(pin) <> Source_vector_current(pin) Then
					sy_put_mgr("*")
					' multiple glitches flagged with a second "*"
					If Src_glit(pin, tic).Change_count > 1 Then
						sy_put_mgr("*")
					End If
				End If
			End If
        Next
        ' end of each batch of 4 tics
		sy_put_line_mgr("")
		
	End Sub
	
	Public Sub Print_grid(ByRef with_nos As Boolean)
		Dim p, f As Integer
        Dim pd As String
		' p is the name width plus 2. Tic f is drawn at column p + f, which matches the waveform
		' start column Source_Name_length_max + 3 for tic 1.
		p = Source_Name_length_max + 2
		pd = New String("."c, Source_Name_length_max)
		If with_nos = True Then
			sy_put_mgr("")
			sy_set_col_mgr(p + 1)
			sy_put_mgr("1")
			' For 2 to 9 tics, only the last tic is numbered. Otherwise every tenth tic is
			' numbered, so a two-digit label also covers the following column.
			If Tic_in_process >= 2 And Tic_in_process <= 9 Then
				sy_set_col_mgr(p + Tic_in_process)
				sy_put_mgr(CStr(Tic_in_process))
			Else
				For f = 1 To Tic_in_process
					If f Mod 10 = 0 Then
						sy_set_col_mgr(p + f)
						sy_put_mgr(CStr(f))
					End If
				Next 
			End If
		End If
		sy_set_col_mgr(1)
        sy_put_mgr(pd)
        'dots
		sy_set_col_mgr(p + 1)
		For f = 1 To Tic_in_process
			' Every tenth tic is marked with ":" to match the numbered columns.
			If f Mod 10 = 0 Then
                'every 10 tics
                sy_put_mgr(":")
			Else
				sy_put_mgr(".")
			End If
        Next
        'end of grid lines
        sy_put_line_mgr("")
	End Sub
	
    Private Function to_Level(ByRef spec As SpecRecord_h.SpecRecord, ByRef char1 As Integer) As Integer
        ' With a glitch, low and rising levels share one code, and high and falling levels share
        ' the other.
        If Glitch_char = "g" Then
            Select Case char1
                Case L0
                    to_Level = Sh
                Case Lr
                    to_Level = Sh
                Case L1
                    to_Level = Sl
                Case Lf
                    to_Level = Sl
                Case Lx
                    to_Level = Su
                Case Else
                    ' Unknown codes are reported and drawn as level 0.
                    sy_put_line_mgr("to_Level input ""char"" is out of range")
                    to_Level = L0
            End Select
        ElseIf Glitch_char = "o" Then
            ' Oscillation overrides the level entirely.
            to_Level = Osc
        Else
            'Glitch_char = " "
            Select Case char1
                Case L0
                    to_Level = L0
                Case Lr
                    to_Level = Lr
                Case L1
                    to_Level = L1
                Case Lf
                    to_Level = Lf
                Case Lx
                    to_Level = Lx
                Case Else
                    ' Sh, Sl, Su and Osc pass through only when spec.Input_Signals is set.
                    If spec.Input_Signals Then
                        Select Case char1
                            Case Sh
                                to_Level = Sh
                            Case Sl
                                to_Level = Sl
                            Case Su
                                to_Level = Su
                            Case Osc
                                to_Level = Osc
                            Case Else
                                sy_put_line_mgr("to_Level input ""char"" is out of range")
                        End Select
                    Else
                        sy_put_line_mgr("to_Level input ""char"" is out of range")
                        to_Level = L0
                    End If
            End Select
        End If
    End Function
    'spec.waveform_print_mode Default, as if in the schematic
    '      "-.-------------------+---------------------------------
    '       "| v |              !\  @!\ glitches added and recalculated
    ' 'a  .G1->|@\|->Y1        ->| ->| other signals shifted
    '  '
    '       "-.--------------------+--------------------------------
    'One unit at top for glitches < 0.5
    'glitches can go from -0.5 to +1.5 ( only the top is significant)
    'the 1.5 deviation from center line represents the addition of two glitches
    'glitches are coded as g
    Private Sub Print_Signal_Name_and_Waveform(ByRef spec As SpecRecord_h.SpecRecord, ByRef sig_name As String, ByRef name_num As Integer, ByRef src_num As Integer, ByRef vector() As Integer)
        Dim vector_time As Integer 'tic #
        Dim scan_line As Integer
        For scan_line = Scan_line_start To 2
            ' Each scan line restarts from the first tic's level, so both lines see the same
            ' transition history.
            If vector(1) = L1 Then
                Plot_level_prev = 1 'a change will extend to end of screen
            Else
                Plot_level_prev = 0
            End If
            If scan_line = 2 Then
                sy_set_col_mgr(1)
                'index location for latch
                If name_num > xstimLast And name_num <= partLast Then
                    sy_put_mgr("")
                End If
                Print_PL_name_and_inx(sig_name, name_num)
                If Source(name_num).Signal_type <> 0 Then
                    sy_put_mgr(":" & LCase(Signal_type_image(Source(name_num).Signal_type)))
                End If
            End If
            If scan_line = 1 And (name_num > xstimLast And name_num <= partLast) Then
                'also cross over point location for latch
                sy_put_mgr("")
            End If
            'can not use one filechar line with 2 functions because they need to be duplicated
            If spec.Input_Signals = False Then
                ' The waveform starts at column Source_Name_length_max + 3, aligned with tic 1 of
                ' the grid.
                sy_set_col_mgr(Source_Name_length_max + 3)
            Else
                sy_set_col_mgr(Source_Name_length_max + 3)
            End If
            For vector_time = 1 To Tic_in_process
                Vector_char = vector(vector_time)
                ' L_R and L_F are folded into Lr and Lf before the glitch checks and the table
                ' lookup.
                If Vector_char = L_R Then
                    Vector_char = Lr
                ElseIf Vector_char = L_F Then
                    Vector_char = Lf
                End If
                'glitches
                Glitch_char = " "
                ' The oscillation test must come first, because a count above 2 also satisfies the
                ' glitch test.
                If Src_glit(src_num, vector_time).Change_count > 2 And Circuit_Oscillates Then
                    Glitch_char = "o"
                ElseIf Src_glit(src_num, vector_time).Change_count >= 2 Then
                    Glitch_char = "g"
                End If

                If scan_line = 1 Then
                    sy_put_mgr(ChrW(Scan_line_1_code(spec.Waveform_print_mode - 1, Plot_level_prev, to_Level(spec, Vector_char))))
                Else
                    sy_put_mgr(ChrW(Scan_line_2_code(spec.Waveform_print_mode - 1, Plot_level_prev, to_Level(spec, Vector_char))))
                End If

                ' Only definite levels update the previous level. Other codes leave it unchanged.
                If Vector_char = L1 Or Vector_char = Lr Then
                    Plot_level_prev = 1
                ElseIf Vector_char = L0 Or Vector_char = Lf Then
                    Plot_level_prev = 0
                End If
            Next 'next time & next total level
            If spec.Waveform_print_mode = 1 Or spec.Waveform_print_mode = 2 Then
                sy_put_mgr(";")
            End If
            If spec.Input_Signals = False And scan_line = 2 Then
                ' Source(39) is passed with src_num 0, so its row gets the "required output"
                ' label.
                If src_num = Perm_number(Snk_count_totl) Then
                    sy_put_mgr("  ")
                    sy_put_mgr("circuit output")
                ElseIf src_num = 0 Then
                    sy_put_mgr("  ")
                    sy_put_mgr("required output")
                End If
            End If
            sy_put_line_mgr("")
        Next 'next scan line
    End Sub
	
	''' <summary>
	''' Signal rows print in index order, with comment lines placed by Comment_loc. Only used
	''' stimulus pins are shown, plus partition rows when Logic_Circuit is set or the row is the
	''' circuit output.
	''' </summary>
	Public Sub Print_simulation_waveforms(ByRef spec As SpecRecord_h.SpecRecord)
		
		Dim src_inx, pin_count, next_comment_line_inx As Integer
		
		' L0 to H can not underline because interferes with change lines
		' even if the vector changes, the beginning of a column vector displays the initial level
		' all names are the same length
		If spec.Waveform_print_mode = 3 Then
			Scan_line_start = 1
		Else
			Scan_line_start = 2
		End If
		
		If spec.Input_Signals = True Then
            pin_count = xstimLast
		Else
			pin_count = partLast
		End If
		' A Comment_loc value of k prints before stimulus row Trace_col_1st + k - 1. Partition
		' rows never get comments before them.
		For src_inx = Trace_col_1st To pin_count
			For next_comment_line_inx = 0 To Comment_inx
				If Comment_loc(next_comment_line_inx) <= xstimLast - Trace_col_1st + 1 And Comment_loc(next_comment_line_inx) = src_inx - Trace_col_1st + 1 Then
					' comment_locations still =  ?, previous index of added signal COMMENT
					sy_put_line_mgr(Trim(Comment_line(next_comment_line_inx)))
				End If
			Next 
            'print waveform if dot position
            ' dot position has listed signal and/or has hidden signals
			If src_inx <= xstimLast And Xstim_Used(spec, src_inx) = True Or src_inx >= partFirst And (spec.Logic_Circuit = True Or src_inx = Perm_number(Snk_count_totl)) Then
				' vector change if different than signal name token in any tic
				Print_Signal_Name_and_Waveform(spec, Source(src_inx).Name_, src_inx, src_inx, Source(src_inx).Vector)
			End If
		Next
		' Comments at location xstimLast - Trace_col_1st + 2 go after all signal rows and before
		' the Source(39) row.
		For next_comment_line_inx = 0 To Comment_inx
			' comment_locations still =  ?, previous index of added signal COMMENT
			If Comment_loc(next_comment_line_inx) = xstimLast - Trace_col_1st + 2 Then
				sy_put_line_mgr(Trim(Comment_line(next_comment_line_inx)))
			End If
		Next 
		'next we show the final current level vectors on the last  line
		Print_Signal_Name_and_Waveform(spec, Source(OUT_sig).Name_, 0, 0, Source(OUT_sig).Vector)
		' Comments at location xstimLast - Trace_col_1st + 3 go after the Source(39) row.
		For next_comment_line_inx = 0 To Comment_inx
			' comment_locations still =  ?, previous index of added signal COMMENT
			If Comment_loc(next_comment_line_inx) = xstimLast - Trace_col_1st + 3 Then
				sy_put_line_mgr(Trim(Comment_line(next_comment_line_inx)))
			End If
		Next 
	End Sub
End Module
