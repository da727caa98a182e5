Option Strict Off
Option Explicit On

Imports SSolver.SpecRecord_h
Imports SSolver.SYN_Globals_h

Module SYN_args
	Private Arg_char As String = ""
	
	Public Sub Parse_Command_Line(ByRef spec As SpecRecord)
		'
		' This routine compiles a list of file names from the command line into Input.
		' Control options are placed in global variable Option_ON().
		
		Dim Input() As String
		Dim num_args As Integer
		Dim s_in As String
		Dim n_len As Integer
		
		'   If Not attached to a terminal, we are executing the command from the command line.
		If Command_Line Then
			spec.Boolean_Equation = True 'default either output format
			spec.Boolean_FormatC = False 'if both are true then print both
			spec.Logic_Circuit = True 'if saving files
			spec.Netlist = False 'synthesis
			s_in = Trim(Command())
			If LCase(Left(Command(), 3)) = "sim" Or LCase(Left(Command(), 3)) = "syn" Then
				'sim.vbs and syn.vbs commands look like the following
				'sim "syn.cmd /s=join.syn /o=apr_v2.bmc v 1"            'does not print .tim
				'  "syn.cmd /s=join.syn /o=apr_v2.bmc v 1 ?"            'view sim commands
				'  "syn.cmd /s=join.syn /o=apr_v2.bmc vb=123456789"     'print .tim in two forms
				'call "syn.cmd /s=join.syn /o=apr_v2.bmc v 1 ?"           'print .sim_db
				'copy .sim_db is required for the simulator to run!
				s_in = Mid(s_in, 4)
			End If
		Else
			Dim line As String
			Dim next_line As String
			
			line = ""
			
			' Only a source starting with '- '/ or '? has its next line read as options.
			If Left(spec.in_str, 2) = "'-" Or Left(spec.in_str, 2) = "'/" Or Left(spec.in_str, 2) = "'?" Then
				'Must have a command line
				'  done immediately after declarations and two background comments
				next_line = GET_NEXT_LINE(spec, False, False)
				line = Trim(Mid(next_line, 2, Len(next_line) - 1))
			End If
			
			s_in = Trim(line)
		End If
		
		'   Scan input string for words separated by spaces. Words must be delimited with quotes
		'   if they include imbedded spaces.
		
		num_args = -1
		
		' initialize to 50 null strings
		ReDim Input(50)
		
		If s_in <> "" Then
			num_args = -1
			
			While True
				s_in = Trim(s_in)
				n_len = InStr(s_in, " ")
				If Left(s_in, 1) = Chr(34) Then
					
					' The search starts at 2 so the opening quote is not matched; for "a b" c the
					' closing quote is at 5 and the word is a b.
					n_len = InStr(2, s_in, Chr(34))
					If n_len > 0 Then
						num_args = num_args + 1
						Input(num_args) = Mid(s_in, 2, n_len - 2)
						s_in = Mid(s_in, n_len + 1)
						' Text right after a closing quote, with no space, becomes the next word.
						If s_in = "" Then Exit While
					Else
						MsgBox("Mismatched number of quote characters")
						Exit Sub
					End If
				ElseIf n_len > 1 Then 
					num_args = num_args + 1
					Input(num_args) = Left(s_in, n_len - 1)
					s_in = Mid(s_in, n_len + 1)
				Else
					num_args = num_args + 1
					Input(num_args) = s_in
					Exit While
				End If
			End While
			
			Dim my_i As Integer
			Dim temp As String
			
			For my_i = 0 To num_args
				temp = Input(my_i)
				If Left(temp, 1) = "?" Then
					MsgBox(SW_dev_Help_1 & SW_dev_Help_2, MsgBoxStyle.OkOnly, SW_dev_Title)
					' Error 2100 stops parsing after the help box; the caller handles it.
					Err.Raise(2100)
				ElseIf Left(temp, 1) = "/" Then 
					If Len(temp) > 1 Then
						CHECK_SWITCHES_SLASH(spec, temp)
					End If
				ElseIf Left(temp, 1) = "-" Then 
					'unix Command
				Else
					If File_argN = -1 Then 
						Dim line As String
						' Only the first plain word is the file name; it is claimed even when the
						' file is missing, and a second one raises 2100.
						File_argN = my_i
						If Dir(temp) = "" Then
							MsgBox("ERROR: file " & temp & " does not exist")
						Else
							If Command_Line Then
								sy_put_line_mgr("file " & temp)
							End If
							ReadFile(temp)
							line = ""
							For i2 As Long = 1 To InArray_LineNumber
								line = line & Input_Array(i2) & vbCrLf
							Next
							spec.in_str = line
						End If
					Else
						MsgBox(" syntax error or multiple file names")
						Err.Raise(2100, "syntax error or multiple file names", "Close_and_Quit")
					End If
				End If
			Next my_i
		End If
		
		'If a new waveform command line switch is given or
		'   if not printing signals and waveform type is [0,1,2,3] or
		'   if     printing signals and waveform type is [  1,2,3] then
		'   override the menu option entries at startup.
		If spec.Waveform_CmdLine_SW Or (Not spec.Input_Signals And spec.Timing_Format >= 0 And spec.Timing_Format <= 3) Or (spec.Input_Signals And spec.Timing_Format >= 1 And spec.Timing_Format <= 3) Then
			Option_ON(WAVEFORM_0) = False
			Option_ON(WAVEFORM_1) = False
			Option_ON(WAVEFORM_2) = False
			Option_ON(WAVEFORM_3) = False
			
			' Waveform modes 0 to 3 map to entries 8 to 11, so /w2 leaves only Option_ON(10) set.
			Option_ON(WAVEFORM_0 + spec.Waveform_print_mode) = True
		End If
	End Sub
	
	'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	'   Assign switches embedded in command line.
	'   Assign switches embedded in source file (those which came from a
	'   command line, they are all preceded with the '?' comment character.
	Private Sub CHECK_SWITCHES_SLASH(ByRef spec As SpecRecord, ByRef argN As String)
		' COMMAND_LINE mode : slash switches must not be passed within quotes because
		' the visual basic does not return a separate substring for the "/..." characters
		Dim k As Integer
		' Each character after the slash is its own switch, so "/ps" acts as "/p" and "/s".
		For k = 2 To Len(argN)
			Arg_char = LCase(Mid(argN, k, 1))
			If IsNumeric(Arg_char) Then
				' A digit counts only right after "w"; "/w3" sets mode 3, while "/p3" or "/w7"
				' changes nothing.
				If LCase(Mid(argN, k - 1, 1)) = "w" And CInt(Arg_char) >= 0 And CInt(Arg_char) <= 3 Then
					spec.Waveform_print_mode = CInt(Arg_char)
				End If
			Else
				Select Case Arg_char
					Case "p" '
						spec.Input_Signals = True
						
					Case "s" '
						Help_Sections_SW = True
						' Of entries 4 to 7, /s leaves only entry 5 set.
						Option_ON(SOLUTION_F) = False
						Option_ON(SOLUTION_S) = True
						Option_ON(SOLUTION_E) = False
						Option_ON(SOLUTION_A) = False
						
					Case "w" '
						spec.Waveform_CmdLine_SW = True
						
					Case Else
						MsgBox(SW_dev_Help_1 & SW_dev_Help_2, MsgBoxStyle.OkOnly, SW_dev_Title)
						Err.Raise(2100)
				End Select
			End If
		Next 
	End Sub
End Module
