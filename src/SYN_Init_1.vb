Option Strict Off
Option Explicit On
Imports VB=Microsoft.VisualBasic
Module SYN_Init_1
    ''' <summary>
    ''' Bubble sort in place over entries 1 to Initial_part_name_count_totl; index 0 is never read.
    ''' Example: (Primitive 10, 1 input), (1, 3 inputs), (1, 2 inputs) ends as (1, 2), (1, 3), (10,
    ''' 1).
    ''' </summary>
    Sub Sort_simplest_parts_first(ByRef Initial_part_name_count_totl As Integer, ByRef Parts_list_Initial() As PartRecord)
        'Reorder Parts_list_Initial().
        'Sort smallest part first.  Sort on part's pointspermute_order
        '      Input_Count.  For pts_permute_order = 0 use relative sizes
        '      shown below. Smallest part number = 1.   Number represents
        '      Input_Count.  Primitive = 10 is Sequential part.
        '      Do not just exchange parts.  Swap all PartsRecord elements.
        '         Parts_list(itemp)       lilist(i) smallest part first   Secondary key
        '         Part_count_op = ""      pts_permute_order = 0          input_count  C
        '         Part_count_lo = 1                                      (if a tie)
        '         Part_count_hi = n  n <= 25
        '         Input_Count = x    x > 1, x < 5,  Primitive <> 10
        '         first compare input counts.  Simplest parts first.  Sequential parts last
        '----------------------------------------------------------------------------------
        '----------------------------------------------------------------------------------
        'EXAMPLE of sequential etc   (2,3) (2) [1] (3,4,2)
        'PrimitiveNum  Part   Part_Lo    Part_Hi       Input_Count
        '    1           1        1          1               2
        '    1           1        0          1               3
        '    1           1        1          1               2
        '   10           1        1          0               1       sequential   ff
        '    1           2        0          2               3
        '    1           2        1          3               2
        '   10           3        1          0               1       sequential   calnelio
        '    1           3        0          1               4
        '   10           4        0          2               1       sequential   latch
        '----------------------------------------------------------------------------------
        'Sort_simplest_parts_first	'Program does not sort if NETLIST_specified is True.
        '----------------------------------------------------------------------------------
        'WITHOUT using NETLIST:
        'Normal order				NOAND		NOOR		NONAND		NONOR		XORM		XNORM			INHM			NOINLM
        'Double out					DIV*		DIV*		DIV*		DIV*		DIV*		DIV*			DIV*			DIV*
        'Iterative					IC 0-1		IC 0-1		IC 0-1		IC 0-1		IC 0-1		IC 0-1			IC 0-1			IC 0-1
        'Forward					22			22			22			22			23			23				23				23
        'Backward					21			21			21			21			22			22				22				22
        '"SI"," SC"," RS88"									"FF","FC",		"FF","FC"		"FF","FC"		"FF","FC"		"FF","FC"
        '"SD"						"DD","DC"								"DC"
        '"BUFB","BUFT"
        'Permute mode				Permute		Permute		Permute		Permute		Multi		Multi			Multi			Multi
        '----------------------------------------------------------------------------------
        'WITH    USING NETLIST:
        'Normal order				NARCHD		NO_arc_NO	L_A_R_C		R_A_C_O		I_A_C_O		L_A_C_O			L_ARCH_D		I_ARCH_D
        'Double out					DIV*		DIV*		DIV*		DIV*		DIV*		DIV*			DIV*			DIV*
        'Iterative					IC 0-1		IC 0-1		IC 0-1		IC 0-1		IC 0-1		IC 0-1			IC 0-1			IC 0-1
        'Forward
        'Backward
        '"LD"		"FC"			"DC"		"DC"		"DC"		"DC"		"DC"		"DC"			"DC"			"DC"
        '"BUFB"
        'Permute mode				Permute		Permute		Permute		Permute		Permute		Permute			Permute			Permute

        Dim i, itemp As Integer
        Dim swap, swapped As Boolean
        Dim p As PartRecord

        ' Netlist order must stay as given, so nothing is sorted then.
        If NETLIST_specified Then Exit Sub

        ' There are at most count passes, and a pass with no swap ends the sort early.
        For itemp = 0 To Initial_part_name_count_totl - 1
            swapped = False
            For i = 1 To Initial_part_name_count_totl - 1
                swap = False
                'Put the sequential parts at the end, so they will be done last in calnelio-calnelio separation.
                If Parts_list_Initial(i).Primitive = calnelio And Not Parts_list_Initial(i + 1).Primitive = calnelio Then
                    swap = True
                ElseIf (Parts_list_Initial(i).Primitive = calnelio And Parts_list_Initial(i + 1).Primitive = calnelio) Or (Not Parts_list_Initial(i).Primitive = calnelio And Not Parts_list_Initial(i + 1).Primitive = calnelio) Then
                    ' When both sides are the same kind, fewer inputs come first, then lower
                    ' Pts_Permute_order. Strict comparisons leave equal keys in place, so their
                    ' order is kept.
                    If Parts_list_Initial(i).Input_count > Parts_list_Initial(i + 1).Input_count _
                    Or (Parts_list_Initial(i).Input_count = Parts_list_Initial(i + 1).Input_count And Parts_list_Initial(i).Pts_Permute_order > Parts_list_Initial(i + 1).Pts_Permute_order) Then
                        swap = True
                    End If
                End If
                If swap Then
                    ' Whole records are swapped so name, range and counts stay together.
                    p = Parts_list_Initial(i)				 'Swap parts_list_initials.
                    Parts_list_Initial(i) = Parts_list_Initial(i + 1)
                    Parts_list_Initial(i + 1) = p
                    swapped = True
                End If
            Next i
            If Not swapped Then Exit For
        Next itemp
    End Sub

    ''' <summary>
    ''' Writes the options line, then the inputs line. When no option is on, the options line holds
    ''' only its header.
    ''' </summary>
    Sub Process_Parts_list_Initial_1(ByRef spec As SpecRecord)
        'Generate initializing statement of stimulus names.
        'Input Phase Information	PARTS inv=1
        '	LDT: 0 PHASE INPUTS:
        'Finding the list of inputs: see "Parse spec buffers" notes.
        'Only one spec buffer active at a time, but could be two input lines.
        'Make the INPUT PHASE list most useful, like the part numbers.
        'Use part_num char(space) x(5) char(x) for PARTS INV=1xX   to 9xX
        '               char(space) x(8) char(x) for PARTS INV=10xXX  to 15 xxX


        Dim i As Integer
        Dim s As String
        Dim option_count As Integer

        s = LDT_col_1 & " OPTIONS - "
        sy_put_mgr(s)
        option_count = 0
        For i = 0 To UBound(Option_ON)
            s = RTrim(Option_Name(i))
            If Option_ON(i) Then
                option_count = option_count + 1
                ' Only options after the first get a leading comma.
                If option_count = 1 Then
                    sy_put_mgr(s)
                Else
                    sy_put_mgr(", " & s)
                End If
            End If
        Next i
        sy_put_line_mgr("")

        s = LDT_col_1 & " " & CStr(Xstim_count) & " input" & s_null(Xstim_count) & " - "
        sy_put_mgr(s)

        ' Inputs occupy Source 4 to xstimLast. With xstimLast below 4, only the count is written.
        For i = xstimFirst To xstimLast
            ' A run of neighbouring inputs with waveform class 0 shares one pair of brackets.
            ' Classes 0, 0, 1 for a, b, c print as [a, b], c.
            If Xstim_waveform_classif(i) = 0 And (i = xstimFirst Or Not Xstim_waveform_classif(i - 1) = 0) Then
                sy_put_mgr("[")
            End If

            sy_put_mgr(RTrim(Source(i).Name_))
            If Not Source(i).Signal_type = 0 Then
                sy_put_mgr(":" & LCase(Signal_type_image(Source(i).Signal_type)))
            End If
            ' Or evaluates both sides, so Xstim_waveform_classif is read at xstimLast + 1 and must
            ' have that entry.
            If Xstim_waveform_classif(i) = 0 And (i = xstimLast Or Not Xstim_waveform_classif(i + 1) = 0) Then
                sy_put_mgr("]")
            End If
            If Not i = xstimLast Then sy_put_mgr(", ")
        Next i
        sy_put_line_mgr("")

    End Sub
    ''' <summary>
    ''' Computes the allowed total part range, sorts the part types, and prints the part list and
    ''' the warning.
    ''' </summary>
    Sub Process_Parts_list_Initial_2(ByRef spec As SpecRecord)
        Dim i, j, infcount As Integer
        Dim first As Boolean
        Dim s As String

        If NETLIST_specified Then
            ' A netlist fixes the part count, so the range is exactly that count.
            Part_range_LO = Part_count_totl
            Part_range_HI = Part_count_totl
        Else
            For i = 1 To Initial_part_name_count_totl
                ' Adds onto the current values, so Part_range_LO and Part_range_HI must be zero on
                ' entry.
                Part_range_LO = Part_range_LO + Parts_list_Initial(i).Part_count_lo
                Part_range_HI = Part_range_HI + Parts_list_Initial(i).Part_count_hi
                If Parts_list_Initial(i).Part_count_lo > 0 Then
                    WARNING_Parts_not_zero = True
                End If
                ' Primitive 3 maxima are also summed into Inverter_Part_count_hi_totl, which
                ' likewise accumulates.
                If Parts_list_Initial(i).Primitive = Logic_Primitive_type.inv_gate Then Inverter_Part_count_hi_totl = Inverter_Part_count_hi_totl + Parts_list_Initial(i).Part_count_hi
            Next i
            ' Only the maximum is clamped. For example, ranges 0-20 and 1-10 give LO 1 and HI 30,
            ' and HI then becomes 25.
            If Part_range_HI > Number_of_parts_max Then
                Part_range_HI = Number_of_parts_max
            End If
        End If

        ' The minimum is not clamped. A total minimum over 25, or a netlist of more than 25 parts,
        ' ends the run.
        If Part_range_LO > Number_of_parts_max Then
            s = "minimum number of parts exceeds the limit of " & CStr(Number_of_parts_max)
            put_error_and_quit(s)
        End If

        'this is a protection. Don't change NETLIST parts order.
        If Not NETLIST_specified Then Call Sort_simplest_parts_first(Initial_part_name_count_totl, Parts_list_Initial)

        If NETLIST_specified Then
            Call Print_NLst_Initial_Parts_and_Netlist(spec)
        End If

        ' The header part list prints only for SYN with result 3, and only in the first netlist
        ' section.
        If NETLIST_specified And spec.app = apptool.SYN And Current_Syn_Result = syn_result_enum.WAV_err Then
            '  Netlist Section 1 finding.
            If Netlist_Section_count = 1 Then
                infcount = Initial_part_name_count_totl_SYN_Header
                sy_put_mgr(LDT_col_1 & " " & CStr(infcount))
                sy_put_mgr(" part type" & s_null(infcount) & " - ")
                For i = 1 To infcount
                    first = (i = 1)
                    Call Print_Parts_list_Initial_name_and_range(first, i, Parts_list_Initial_SYN_Header)
                Next i
                sy_put_line_mgr("")
            End If
        End If

        ' The list below prints in the order left by the sort above.
        If Not NETLIST_specified Then
            'Parts_list_Initial() for circuit:
            sy_put_mgr(LDT_col_1 & " " & CStr(Initial_part_name_count_totl))
            sy_put_mgr(" part type" & s_null(Initial_part_name_count_totl) & " - ")
            For i = 1 To Initial_part_name_count_totl
                first = (i = 1)
                Call Print_Parts_list_Initial_name_and_range(first, i, Parts_list_Initial)
            Next i
            sy_put_line_mgr("")
        End If

        ' Set only when some part type asks for a nonzero minimum.
        If WARNING_Parts_not_zero Then
            sy_put_line_mgr("")
            sy_put_line_mgr(" WARNING")
            sy_put_line_mgr("   Circuit solutions may be missed by requiring SYN to use one or")
            sy_put_line_mgr("   more PARTS.  Unless the solution is known in advance, starting with")
            sy_put_line_mgr("   0 PARTS is recommended.   Example:  PARTS  inv=0-2 calnelio=0-1")
            sy_put_line_mgr("")
        End If


    End Sub

    ''' <summary>
    ''' Builds one Input_pin entry per input of each part, in Parts_list order from index 1, plus a
    ''' dummy entry after the last. Example: parts with 2 and 3 inputs give pins 1-2 (columns 1 to
    ''' 2) and 3-5 (columns 3 to 5), with the dummy at 6.
    ''' </summary>
    Private Sub Compute_Input_pin_array()
        Dim i, j, in_count As Integer
        Dim primitive_name_temp As String

        'Goal:  Construct Input_pin() from the Parts_list() which contains the Parts.  

        j = 1
        For i = 1 To Part_count_totl
            For in_count = 1 To Parts_list(i).Input_count
                Input_pin(j).Logic_class = Parts_list(i).Logic_class
                Input_pin(j).Part = Parts_list(i).Part
                Input_pin(j).Primitive = Parts_list(i).Primitive
                Input_pin(j).Duplicate_part = 0
                'put input.duplicate_part = 3 (intermediate input when DTP, DTN adjacent).
                If Not Filter_Skip_SW(3) And parts_mode = aparts Then
                    If i > 1 Then
                        If i - 1 > 0 Then
                            If Not (Parts_list(i).Primitive = Logic_Primitive_type.inv_gate Or Parts_list(i).Primitive = Logic_Primitive_type.buf_gate) Then 'not (buf or inv)
                                'if add "or (input.part = part)"  then removes some duplication.
                                'xor,xnor:  not added here nor in comb_ckts mn.
                                If (Parts_list(i - 1).Part = Parts_list(i).Part) Or (combinational_ckt_with_all_xor_xnor_inv = True And Parts_list(i - 1).Primitive = Logic_Primitive_type.xor_gate And Parts_list(i).Primitive = Logic_Primitive_type.xnor_gate) Then
                                    If in_count = Parts_list(i).Input_count Then
                                        Input_pin(j).Duplicate_part = 3
                                    Else
                                        If in_count = 1 Then
                                            Input_pin(j).Duplicate_part = 1
                                        Else
                                            Input_pin(j).Duplicate_part = 2
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
                Input_pin(j).Input_count = Parts_list(i).Input_count
                Input_pin(j).Position = in_count
                If in_count = 1 Then
                    Input_pin(j).First_input_col = j
                Else
                    ' Later pins copy the part's first column, so all pins of one part share it.
                    Input_pin(j).First_input_col = Input_pin(j - 1).First_input_col
                End If
                Input_pin(j).Last_input_col = Input_pin(j).First_input_col + Parts_list(i).Input_count - 1
                Input_pin(j).Inverts = Parts_list(i).Inverts
                Input_pin(j).Pin_name = 0
                If Parts_list(i).Primitive = calnelio Then
                    ' Sequential pins take their name from the letter of Primitive_name_D_K_CP at
                    ' this pin's position. Any other letter leaves Pin_name 0.
                    primitive_name_temp = UCase(Mid(Primitive_name_D_K_CP, in_count, 1))
                    Select Case primitive_name_temp
                        Case "D"
                            Input_pin(j).Pin_name = Name_D
                        Case "K"
                            Input_pin(j).Pin_name = Name_K
                        Case "C"
                            Input_pin(j).Pin_name = Name_C
                        ' P maps to Name_R and also marks the pin as inverting.
                        Case "P"
                            Input_pin(j).Pin_name = Name_R
                            Input_pin(j).Inverts = True
                    End Select
                    ' Overwritten on each match, so it ends as the output of the last such part.
                    If Parts_list(i).Input_count = calnelio_ic_min Then Last_Out_Sync_calnelio_Output_number = xstimLast + i
                End If
                ' Part outputs are numbered after the inputs, so part 1 is xstimLast + 1.
                Input_pin(j).Output_number = xstimLast + i
                Input_pin(j).Part_number = i
                Input_pin(j).Part_number_bit = BIT_ARRAY(i)
                j = j + 1
            Next in_count
        Next i
        'Dummy output pin.
        '      Set up a dummy INPUT_pin() that is a dummy sink for DTPs' output.
        '      Build it like a regular IPR. This is for when DTU solution is printing
        '      and there are more than two parts, i.e., need to sort parts when
        '      have found a CALNELIO solution which might be a partial solution.
        Input_pin(j) = Output_pin
        ' Here j is one past the last real pin, so Input_pin needs room for total inputs plus one.
        ' The dummy spans only its own column.
        Input_pin(j).First_input_col = j
        Input_pin(j).Last_input_col = j
        'END check of Input_pin() array.
    End Sub

    ''' <summary>
    ''' Walks pins in the same order as Compute_Input_pin_array and reads its Input_count and
    ''' Primitive. It must run after that routine and keep k in step with it.
    ''' </summary>
    Private Sub Compute_Permute_Mode_array()
        Dim i, j, k As Integer

        k = 1
        For i = 1 To Part_count_totl
            For j = 1 To Parts_list(i).Input_count
                Input_pin(k).Permute_mode = 0

                If Parts_list(i).Logic_class = Combinational_logic_class Then
                    'If input count is gt one and pi has multipermute, then permute_mode_ = permute
                    If Input_pin(k).Input_count = 1 Then
                        If Not Filter_Skip_SW(3) Then
                            ' AndAlso keeps k - 1 from being read at the first pin.
                            If k > 1 AndAlso Input_pin(k - 1).Primitive = Input_pin(k).Primitive Then
                                Input_pin(k).Permute_mode = permute_
                            End If
                        End If
                    End If

                    ' Every pin after the first of a combinational part permutes unless filter 2
                    ' is skipped. The first pin stays 0.
                    If j > 1 Then
                        If Not Filter_Skip_SW(2) Then Input_pin(k).Permute_mode = permute_
                    End If

                ElseIf Parts_list(i).Logic_class = Sequential_logic_class Then
                    ' The first pin of a sequential part is never permuted.
                    If j > 1 Then		 'j=1  is the c,k,d pin
                        If Not Filter_Skip_SW(2) Then
                            ' The second pin stays fixed for a synchronous ff of this input count.
                            ' It also stays fixed when output synch is on and
                            ' Parts_List_Primitive_count(calnelio_, calnelio_ic_min) is 1. Other later pins
                            ' get multipermute_.
                            If j = 2 And (FF_sync_SW(Input_pin(k).Input_count) = True Or (OUT_Synchronous_SW = True And Input_pin(k).Input_count = calnelio_ic_min And Parts_List_Primitive_count(calnelio_, calnelio_ic_min) = 1)) Then
                                'if sync_ff and seq and at least 3 inputs, etc.
                            Else
                                Input_pin(k).Permute_mode = multipermute_
                            End If
                        End If
                    End If
                End If
                k = k + 1
            Next j
        Next i
    End Sub

    ''' <summary>
    ''' Fills one Source entry per part from partFirst on, with column bounds numbered like
    ''' Input_pin. A part with no inputs gets neither bound set and keeps earlier values.
    ''' </summary>
    Private Sub Build_Source_array()
        Dim i, j, k, src As Integer

        k = 1
        src = partFirst
        For i = 1 To Part_count_totl
            Source(src).Name_ = Parts_list(i).Name_
            'Part names from parts command: ("LATCH" or "LD")
            Source(src).Logic_class = Parts_list(i).Logic_class
            Source(src).Part = Parts_list(i).Part
            Source(src).Primitive = Parts_list(i).Primitive  '1 2 3 4 5 6 7 8 9 10
            Source(src).Input_count = Parts_list(i).Input_count

            For j = 1 To Parts_list(i).Input_count
                If (j = 1) Then Source(src).First_input_col = k
                If Not (Parts_list(i).Input_count = 0) Then
                    If j = Parts_list(i).Input_count Then
                        Source(src).Last_input_col = k
                    End If
                End If
                k = k + 1
            Next j
            src = src + 1
        Next i
    End Sub
    Private Sub Compute_Expander_ckt_is_possible_array()
        Dim i As Integer
        ' Cleared first because the rules below only ever set entries to True.
        For i = 0 To 11
            Expander_ckt_is_possible(i) = False
        Next i
        'Expander ckt is possible:
        'With an initial OR: if multiple of (AND and NAND) and/or (OR and NOR).
        'With an inital AND: if multiple of (OR and NOR).
        If Parts_List_Primitive_count(and_input, 0) > 1 Then
            '1 would mean only 1 and input to expand.  This would not be expanding.
            'Don't turn on "and" if there is only one 'and' piece. e.g. 1 12ab plus only 1 and available.
            Expander_ckt_is_possible(4) = True
            Expander_ckt_is_possible(3) = True
        End If
        ' Entry 3 is set whenever any other entry is set.
        If Parts_List_Primitive_count(and_input, 0) > 0 And Parts_List_Primitive_count(Logic_Primitive_type.nand_gate, 0) > 0 Then
            Expander_ckt_is_possible(4) = True
            Expander_ckt_is_possible(7) = True
            Expander_ckt_is_possible(3) = True
        End If
        ' Two or more primitive 7 parts qualify only when an inverter is also available. The same
        ' holds for primitive 8 below.
        If Parts_List_Primitive_count(Logic_Primitive_type.nand_gate, 0) > 1 And Inverter_count_totl > 0 Then
            Expander_ckt_is_possible(7) = True
            Expander_ckt_is_possible(3) = True
        End If
        If Parts_List_Primitive_count(or_input, 0) > 1 Then
            Expander_ckt_is_possible(5) = True
            Expander_ckt_is_possible(3) = True
        End If
        If Parts_List_Primitive_count(or_input, 0) > 0 And Parts_List_Primitive_count(Logic_Primitive_type.nor_gate, 0) > 0 Then
            Expander_ckt_is_possible(5) = True
            Expander_ckt_is_possible(8) = True
            Expander_ckt_is_possible(3) = True
        End If
        If Parts_List_Primitive_count(Logic_Primitive_type.nor_gate, 0) > 1 And Inverter_count_totl > 0 Then
            Expander_ckt_is_possible(8) = True
            Expander_ckt_is_possible(3) = True
        End If
        ' Primitives 6 and 9 qualify with two or three of one and none of the other, or exactly
        ' one of each. Any other mix, such as 2 and 1 or 4 and 0, enables neither.
        If Parts_List_Primitive_count(Logic_Primitive_type.xor_gate, 0) >= 2 And Parts_List_Primitive_count(Logic_Primitive_type.xor_gate, 0) <= 3 And Parts_List_Primitive_count(Logic_Primitive_type.xnor_gate, 0) = 0 Then
            Expander_ckt_is_possible(6) = True
            Expander_ckt_is_possible(3) = True
        ElseIf Parts_List_Primitive_count(Logic_Primitive_type.xor_gate, 0) = 0 And Parts_List_Primitive_count(Logic_Primitive_type.xnor_gate, 0) >= 2 And Parts_List_Primitive_count(Logic_Primitive_type.xnor_gate, 0) <= 3 Then
            Expander_ckt_is_possible(9) = True
            Expander_ckt_is_possible(3) = True
        ElseIf Parts_List_Primitive_count(Logic_Primitive_type.xor_gate, 0) = 1 And Parts_List_Primitive_count(Logic_Primitive_type.xnor_gate, 0) = 1 Then
            Expander_ckt_is_possible(6) = True
            Expander_ckt_is_possible(9) = True
            Expander_ckt_is_possible(3) = True
        End If
    End Sub


    ''' <summary>
    ''' Each enable starts from the inverse of its Filter_Skip_SW entry, and the remaining terms
    ''' narrow it.
    ''' </summary>
    Private Sub Compute_Filter_enables()
        'Simplifies the column averaging of filters in SOLScol_mn.
        Filter_Enable(comperm) = Not Filter_Skip_SW(comperm)
        Filter_Enable_Out_dedic = Not Filter_Skip_SW(1) And OUT_Dedicated_SW
        ' Off when a sync ff of calnelio_ic_min inputs is set, or when exactly one such calnelio_ exists.
        Filter_Enable_Out_synch_1 = Not Filter_Skip_SW(1) And OUT_Synchronous_SW And _
        Not FF_sync_SW(calnelio_ic_min) And Not (Parts_List_Primitive_count(calnelio_, calnelio_ic_min) = 1)
        ' And binds tighter than Or. With output synch on, this needs more than one clock type.
        ' With it off, it needs at least one entry in Parts_List_Primitive_count(10, 2).
        Filter_Enable_Out_synch_2 = Not Filter_Skip_SW(1) And Sequential_Circuit And (OUT_Synchronous_SW And IN_SIGNAL_clk_type_count > 1 Or Not OUT_Synchronous_SW And Parts_List_Primitive_count(calnelio_, 2) >= 1)
        ' On only in aparts mode and with at least one part.
        Filter_Enable(ckt_using_all_inputs) = Not Filter_Skip_SW(ckt_using_all_inputs) And parts_mode = aparts And Part_count_totl > 0
        Filter_Enable(and_or_all_cmplmted_pair) = Not (Filter_Skip_SW(and_or_all_cmplmted_pair) Or And_Or_ALL_ckt)
        Filter_Enable(all_outputs) = Not (Filter_Skip_SW(all_outputs) Or And_Or_ALL_ckt)
        ' Reads as skip 8 Or (And_Or_ALL_ckt And Combinational_Circuit). Unlike the two filters
        ' above, And_Or_ALL_ckt alone does not disable it.
        Filter_Enable(upstream_cfo_src_must_be_inverted) = Not (Filter_Skip_SW(upstream_cfo_src_must_be_inverted) Or And_Or_ALL_ckt And Combinational_Circuit)
    End Sub


    ''' <summary>
    ''' Each part starts with its own bit in every column 0 to Snk_count_totl_minus_2. aSyn and dF
    ''' are written only for Sequential_Circuit_with_DFFs; otherwise they keep prior contents.
    ''' </summary>
    Private Sub Initialize_Upstream_list()
        Dim i, j As Integer
        'Initialize the upstream part lists.  For comb:  use index>=xstimLast, all elements.

        For i = 1 To Part_count_totl
            For j = 0 To Snk_count_totl_minus_2
                PN(i, j) = BIT_ARRAY(i)
                If Sequential_Circuit_with_DFFs Then
                    aSyn(i, j) = BIT_ARRAY(i)
                    ' Reads Source, so Build_Source_array must run first. Only primitive 10 parts
                    ' with fewer than 4 inputs get a dF bit; others get 0.
                    If Source(xstimLast + i).Primitive = calnelio And Source(xstimLast + i).Input_count < 4 Then
                        dF(i, j) = BIT_ARRAY(i)
                    Else
                        dF(i, j) = 0
                    End If
                End If
            Next j
        Next i
    End Sub


    Sub Initialize_Arrays(ByRef spec As SpecRecord)
        Dim i As Integer
        'For a circuit that is not a feedback solution.

        Call Compute_Input_pin_array()
        ' Order matters: the permute step reads Input_pin, and the upstream list reads Source.
        Call Compute_Permute_Mode_array()
        Call Build_Source_array()
        Call Compute_Expander_ckt_is_possible_array()
        Call Compute_Filter_enables()
        Call Initialize_Upstream_list()

        ' If no part has Logic_class 3, Edge_trig_ff_First_Parts_list_index keeps its previous
        ' value.
        If Edge_trig_ff_totl_available Then
            'This is to find the first ff.  search only the edge-triggered
            'JK ok to search through CALNELIO.
            For i = 1 To Part_count_totl
                If Parts_list(i).Logic_class = Sequential_logic_class Then
                    Edge_trig_ff_First_Parts_list_index = i
                    Exit For
                End If
            Next i
        End If
    End Sub


End Module
