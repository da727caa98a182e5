Option Strict Off
Option Explicit On
Module SpecRecord_h


	''' <summary>
	''' Holds the spec parser's cursor state and the formatting switches read from the spec.
	''' </summary>
	Structure SpecRecord
		' Variables here for the spec parser.
		Dim app As SYN_e_h.apptool
		Dim inx As Integer ' Used to track the parse process through
		' BOOLEAN SPEC IN EDITOR, so is initialized to 0.
		Dim in_str As String 'the boolean spec as a long string.

		Dim next_char, next_word As String
		Dim curr_col, prev_col, curr_line, starting_line As Integer
		Dim line_number_offset As Integer 'used to match spec editor line numbers with Msgbox linenumbers.
		Dim end_of_line, new_line_is_next As Boolean
		Dim end_of_string As Boolean

		' Variables here for FmtStartLine() in NOCASE1.CPP
		Dim paren_count, inv_input_count As Integer
		Dim and_input_count, or_input_count As Integer
		Dim line_count_1 As Integer
		Dim line_count_2 As Integer

		' Formatting cmds
		Dim HW_Mode As Boolean
		Dim Input_Signals As Boolean
		Dim Boolean_Equation As Boolean
		Dim Boolean_FormatC As Boolean
		Dim Netlist As Boolean
		Dim Logic_Circuit As Boolean
		Dim Timing_Format As Integer
		' 0 = Default, 1 = Output Enable
		Dim Waveform_CmdLine_SW As Boolean
		Dim Waveform_print_mode As Integer
		' 0 = Don't print, 1 = print every cell, 3 = ESP's cnt + a,
		Dim COMMENT_LINES As Boolean
		Dim EQUATION_or_TT As Boolean
		Dim TRUTH_TABLE_full As Boolean
		Dim MINIMIZE As Boolean
		Dim INVERT_MINIMIZE As Boolean
		Dim TRUTH_TABLE_PLA As Boolean
		Dim SYN_SPEC As Boolean
		Dim SORT_NAMES As Boolean
		Dim OPERATOR_FORMAT As Integer

        ''' <summary>
        ''' Resets only the cursor and counters. in_str and every formatting switch keep their
        ''' values.
        ''' </summary>
        Public Sub Initialize(Optional ByVal spec_app As SYN_e_h.apptool = SYN_e_h.apptool.NA)
            app = spec_app
            inx = 0

            next_char = ""
            next_word = ""
            ' Columns and lines count from 1, while inx counts from 0.
            curr_col = 1
            prev_col = 1
            curr_line = 1
            starting_line = 1
            line_number_offset = 0
            end_of_line = False
            new_line_is_next = False
            end_of_string = False
            paren_count = 0
            inv_input_count = 0
            and_input_count = 0
            or_input_count = 0
            line_count_1 = 0
            line_count_2 = 0
        End Sub
    End Structure
End Module
