''' <summary>
''' Every add routine writes consecutive source slots for one sink, starting at the pointer it is
''' given, and returns the next free slot.
''' </summary>
Module SYN_Ssl_pu
    '=============================================================================================
    '===
    '=== SYN_Ssl_pu.vb ======================================= Last modified 22 Dec 2009 ===
    '=============================================================================================


    Dim curr_primitive, curr_pt_input_count, simpler_pt_input_count_HI As Integer           'rem 22 Dec 2009

    ''' <summary>
    ''' This is indexed by primitive number 0 to 9. 0 means the inactive level is ground and 1 means
    ''' pull-up, so primitives 4, 6 and 7 get a pull-up.
    ''' </summary>
    Dim Inactive_input_level() As Integer = {0, 0, 0, 0, 1, 0, 1, 1, 0, 0}                 'rem 22 Dec 2009

    '=== AND || OR || NOR || NAND || INV || BUFFER || TRISTATE || OCTAL_TRISTATE || DFLIP || DLATCH || DFFX || DLATCHX || COMPARE ==================================

    'The values listed below are the float#.dat values for ground, pull-up etc. as compared with the Location bob_bits values.

    '--- Ground    = 0
    '--- Pullup    = 1
    '--- 0/1       = 2
    '--- X         = 3        these are for planted X or x-stim. see the yellow alien

    Private Sub Assign_SSL_numbers(ByRef snk As Integer, ByRef src As Integer, ByRef Num As Integer)
        SSL_base_list(snk, src) = Num
        SSL_sort_list(snk, src) = Num
        If Num <= 3 Then                        'Num = gnd, pull-up, or forced (planted) 0/1
            SSL_dupt_list(snk, src) = Num
        Else
            ' For Num 4 and up the duplicate code is 100 + 2 * (Num - 1), so Num 4 gives 106 and
            ' Num 5 gives 108; these even values from 106 upward never collide with the raw codes
            ' 0 to 3 kept above.
            SSL_dupt_list(snk, src) = 100 + 2 * (Num - 1)     'This is just so virtual ground = 1, virtual pull-up = 3, etc.
        End If
    End Sub

    'If input primitive to be insterted is not INVERT, RE-BUF, or T-STATE - then definitely place a virtual pull-up or ground.
    'But if primitive is inverting - or re-bufferimg - then the virtual cannot be guaranteed to be the controlling input.
    '    Said another way: the virtual cannot be guaranteed to place the output in the state that is supposed to force the wait().
    'So for T-state generated gates, then ground will be used for the first input, and pull-up for all other inputs during SET-UP.
    'But for inverting or re-bufferimg gates, the first input will be a pull-up, or pull-gnd. This will ensure that the wait() will be forced.





    'If the input is reducable, then there will be a post-process which fixes don't care inputs.
    'That post-process includes the necessary short-end relocation - if required.
    '       This makes the don't care inputs controlling.
    'This eliminates concern about the ground or pull-up being controlling.
    '       This therefore optimizes the scoring if the pull-up or ground position is redundent.


    'Therefore the inputs are placed in this order: 1) Wait() 2) ground, pull-up, then input pins in order assigned.
    Private Function current_partial_part_count(ByRef simpler_pt_input_count As Integer) As Integer
        Dim count As Integer                'rem 22 Dec 2009
        count = 0
        Dim k As Integer                    'rem 22 Dec 2009

        ' The range is inclusive at both ends. With simpler count 2 and current count 4, counts
        ' for input counts 2, 3 and 4 of this primitive are summed.
        For k = simpler_pt_input_count To curr_pt_input_count                           'rem 22 Dec 2009
            count = count + Parts_List_Primitive_count(curr_primitive, k)               'rem 22 Dec 2009
        Next                                                                            'rem 22 Dec 2009
        Return count
    End Function

    'Return true if the simpler partial part has already been tried
    Private Function Simpler_part_already_tried(ByRef simpler_pt_input_count As Integer) As Boolean          'rem 22 Dec 2009
        Dim TT As Integer                                                   'rem 22 Dec 2009
        For TT = 1 To Initial_part_name_count_totl
            'rem 22 Dec 2009
            If Parts_list_Initial(TT).Primitive = curr_primitive And _
                Parts_list_Initial(TT).Input_count = simpler_pt_input_count And _
                Parts_list_Initial(TT).Part_count_hi >= current_partial_part_count(simpler_pt_input_count) Then 'rem 22 Dec 2009
                Return True
            End If
        Next
        Return False
    End Function


    Private Function Simpler_part_RANGE_already_tried(ByRef curr_primitiveIn As Integer, ByRef curr_pt_input_countIn As Integer, ByRef simpler_pt_input_count_HiIn As Integer) As Boolean       'rem 22 Dec 2009
        'used for Parts_mode = 1
        '
        '    Assume that the current part is the only possible solution. But the current part input count maybe over-reule-able by a smaller part input count.
        '    Output =>> true = don't waste the simulation time on a smaller input count part. (already simulated (or will be simulated) and OUTEDJ the current part.
        '               false = give the smaller input count part a go. (not yet simulated (or will be simulated) and could potentially OUTEDJ the current part - if it solves the problem.  
        '    In other words - will a large input count part probably OUTEDJ a simpler one in free testing
        '    Will this ever happen?
        '
        'Therefore this test computes a range for eacy pt_input-count. It checks to see if each count in the range has already been tried. If so, return true

        curr_primitive = curr_primitiveIn                                       'rem 22 Dec 2009
        ' These module fields must be set before Simpler_part_already_tried runs, because
        ' current_partial_part_count reads them instead of taking arguments; every call overwrites
        ' them.
        curr_pt_input_count = curr_pt_input_countIn                             'rem 22 Dec 2009
        simpler_pt_input_count_HI = simpler_pt_input_count_HiIn                 'rem 22 Dec 2009
        ' Any nonzero Part_range_LO turns the skip off. The module fields are already set by then,
        ' so they hold these arguments even when this returns False.
        If Part_range_LO > 0 Then Return False                                   'rem 22 Dec 2009

        Dim k As Integer                                                    'rem 22 Dec 2009
        ' If the upper bound is below 2 the loop never runs and the function returns True.
        ' Add_GATE_pu_gnd then adds no source at all.
        For k = 2 To simpler_pt_input_count_HI                              'rem 22 Dec 2009
            If Not Simpler_part_already_tried(k) Then Return False          'rem 22 Dec 2009
        Next

        Return True
    End Function

    'This gets called when inserting a virtual pull-up or gnd.
    'The purpose is to assign an SSL number and a Dupt number to the src of a gate-type part.
    'Gate-type part includes: INVERT, RE-BUF, TRISTATE. See earlier comments.
    'For DFFs, the inputs (usually not connected, but will true in rare cases) are treated as always connected (0-XIMS may change this). 08/19/08
    Private Function Add_GATE_pu_gnd(ByRef i_snk As Integer, ByRef src_ptr_in As Integer, ByRef Force As Boolean) As Integer
        'This is BASIC setup. Not Free testing.
        'Kinda discussed Obsolete_OR_and_CALNELIO_Improvements.txt on 22 Dec 2009 but not really.
        Dim src_ptr As Integer = src_ptr_in
        If Not Force AndAlso Not Solution_ALL_SW Then       'rem 22 Dec 2009
            ' The range bound is Input_count - Position. With Input_count 4 and Position 1, input
            ' counts 2 and 3 are checked. Skipping returns the pointer unchanged, so no slot is
            ' used.
            If Simpler_part_RANGE_already_tried(Input_pin(i_snk).Primitive, Input_pin(i_snk).Input_count, Input_pin(i_snk).Input_count - Input_pin(i_snk).Position) Then Return src_ptr_in
        End If

        ' Num 1 is ground and Num 2 is pull-up. Exactly one source is added, and the returned
        ' pointer is the next free slot.
        If Inactive_input_level(Input_pin(i_snk).Primitive) = 0 Then        'rem 22 Dec 2009
            Assign_SSL_numbers(i_snk, src_ptr, 1)       'ground (output forced low (0))
            src_ptr += 1
        Else
            Assign_SSL_numbers(i_snk, src_ptr, 2)       'pull-up (output forced high (1))
            src_ptr += 1
        End If
        Return src_ptr
    End Function


    '  DFFS
    '  |
    '  DLATCH
    '   |
    '   CALNELIO

    'This gets called when inserting a virtual pull-up or gnd for a CALNELIO.
    'The purpose is to assign an SSL number and a Dupt number to the src of a CALNELIO-type part.
    Private Function Add_CALNELIO_pu_gnd(ByRef i_snk As Integer, ByRef src_ptr_in As Integer, ByRef Force As Boolean) As Integer
        Dim src_ptr As Integer = src_ptr_in

        ' This is true only when the output has fewer than 2 edges and exactly one primitive-10
        ' part is counted at index 0. The shared flag is recomputed on every call.
        Output_EdgeCountAndDflopIs1 = (Output_vector_EdgeCount < 2) And Parts_List_Primitive_count(calnelio_, 0) = 1        'rem 22 Dec 2009

        'DFlip
        'synchronous  [clock = 1, data = 2  (if dlatch and/or dflipc are pure sync. DON'T work it out here b/c DFFX may be included in OUT]
        If (Input_pin(i_snk).Part = 50) Or _
           (OUT_Synchronous_SW And Parts_List_Primitive_count(calnelio_, calnelio_ic_min) = 1 And _
                       Input_pin(i_snk).Input_count = calnelio_ic_min And _
                            ((Input_pin(i_snk).Pin_name = 1) Or (Input_pin(i_snk).Pin_name = 2))) Then

            ' The pull-up is assigned before the ground, so the two sources occupy consecutive
            ' slots in that order.
            If Input_pin(i_snk).Pin_name = 1 And Output_EdgeCountAndDflopIs1 Then                   'clock
                Assign_SSL_numbers(i_snk, src_ptr, 2)       'pull-up (output forced high (1))
                src_ptr += 1
                Assign_SSL_numbers(i_snk, src_ptr, 1)       'ground (output forced low (0))
                src_ptr += 1
            End If
            Return src_ptr
        End If


        If Input_pin(i_snk).Part = 51 Then                       'DLatch (clock or enable)
            If Input_pin(i_snk).Pin_name = 1 Then               'pin name = clock or enable
                Assign_SSL_numbers(i_snk, src_ptr, 2)   'pull-up (enable gate by holding high while the data gets to the gate))
                src_ptr += 1
                'This gets a little confusing. If out_edgecount < 2 then gate will be virtual grounded. After this virtual info coverage (VIC) drops,
                'and this DLATCH is adopted, and determined to be reduceable, the process can make it SQUARE WAVE (cause the gnd to go to pull-up)
                'Thus it is guaranteed that there is ALWAYS a .dat having a pull-up for coverage. 06/02/08

                If Output_EdgeCountAndDflopIs1 Then
                    Assign_SSL_numbers(i_snk, src_ptr, 1)   'ground (at the beginning of the bubble)
                    src_ptr += 1
                End If
            ElseIf Input_pin(i_snk).Pin_name = 3 Then           'pin=reset is always inserted as pull-up - not virtual

                If Not Force Then
                    If Solution_ALL_SW Then GoTo normal_add           'don't apply this to testing solution files.
                    ' This checks the CALNELIO primitive at 3 inputs against the range 2 to 2. It also
                    ' overwrites the module fields used by the range test.
                    If Simpler_part_RANGE_already_tried(10, 3, 2) Then GoTo DLatch_end
                End If

normal_add:
                Assign_SSL_numbers(i_snk, src_ptr, 2)
                src_ptr += 1
DLatch_end:
            End If
            Return src_ptr


        ElseIf Input_pin(i_snk).Part = 52 Then                         'DFlip pins other than clock are assigned a pull-up, not virtual
            If Input_pin(i_snk).Pin_name = 2 Then
                ' Force bypasses the FF_sync_SW(4) test, so the data pull-up is always placed on
                ' the forced path.
                If Force Or Not FF_sync_SW(4) Then                                  'don't place if all sequential is selected 03/02/06
                    Assign_SSL_numbers(i_snk, src_ptr, 2)
                    src_ptr += 1
                End If
            ElseIf Input_pin(i_snk).Pin_name = 1 Then                           'clock is virtual
                Assign_SSL_numbers(i_snk, src_ptr, 2)   'pull-up (enable gate by holding high while the data gets to the gate))
                src_ptr += 1
                Assign_SSL_numbers(i_snk, src_ptr, 1)   'ground (at the beginning of the bubble)
                src_ptr += 1
            ElseIf Input_pin(i_snk).Pin_name = 3 Then           'pin=reset is always inserted as pull-up - not virtual

                If Not Force Then
                    If Solution_ALL_SW Then GoTo Dflip_CLR             'don't apply this to testing solution files.
                    ' The clear pin checks a 4-input CALNELIO against input count 2 only.
                    If Simpler_part_RANGE_already_tried(10, 4, 2) Then GoTo Dflip_end
                End If

Dflip_CLR:
                Assign_SSL_numbers(i_snk, src_ptr, 2)
                src_ptr += 1
            ElseIf Input_pin(i_snk).Pin_name = 4 Then           'pin=reset is always inserted as pull-up - not virtual
                If Not Force Then
                    If Solution_ALL_SW Then GoTo Dflip_preset          'don't apply this to testing solution files.
                    ' The preset pin checks a 4-input CALNELIO against input counts 2 and 3.
                    If Simpler_part_RANGE_already_tried(10, 4, 3) Then GoTo Dflip_end
                End If

Dflip_preset:
                Assign_SSL_numbers(i_snk, src_ptr, 2)
                src_ptr += 1
            End If
Dflip_end:
            Return src_ptr
        End If
        Return src_ptr

    End Function


    'Called by Setup_inputs_input_by_input (only) via Add_Pullups_and_Grounds (only).
    Private Function Add_Pullups_and_Grounds_Force(ByRef i_snk As Integer, ByRef src_ptr_in As Integer) As Integer
        Dim src_ptr As Integer = src_ptr_in
        If Input_pin(i_snk).Logic_class = Combinational_logic_class Then                 'If primitive = combinational logic
            src_ptr = Add_GATE_pu_gnd(i_snk, src_ptr, True)
        ElseIf Input_pin(i_snk).Primitive = calnelio Then              'primitive type = CALNELIO
            src_ptr = Add_CALNELIO_pu_gnd(i_snk, src_ptr, True)
        End If
        Return src_ptr
    End Function


    'Called by Setup_inputs_input_by_input (only) via Add_Pullups_and_Grounds (only).
    Private Function Add_Pullups_and_Grounds_FREE(ByRef i_snk As Integer, ByRef src_ptr_in As Integer) As Integer
        Dim src_ptr As Integer = src_ptr_in
        'Not entirely correct!  (Comments = 23 Dec 2009)
        'Does not apply "Simpler_part_already_tried ( )" 
        If Input_pin(i_snk).Logic_class = Combinational_logic_class Then                 'If primitive = combinational logic
            ' An inverting input, or primitive 6 or 9, is forced at any Position below
            ' Input_count, but only while Part_count_totl exceeds Inverter_Part_count_hi_totl.
            If Part_count_totl > Inverter_Part_count_hi_totl And _
                    (Input_pin(i_snk).Inverts Or (Input_pin(i_snk).Primitive = Logic_Primitive_type.xor_gate Or _
                   Input_pin(i_snk).Primitive = Logic_Primitive_type.xnor_gate)) And _
                                Input_pin(i_snk).Position < Input_pin(i_snk).Input_count Then
                src_ptr = Add_GATE_pu_gnd(i_snk, src_ptr, True)                      'place new pin as virtual gnd
            ElseIf Input_pin(i_snk).Position + 1 < Input_pin(i_snk).Input_count Then
                src_ptr = Add_GATE_pu_gnd(i_snk, src_ptr, False)                  'Parts_mode is not 2, but the call up is acting as though Parts_mode is 2. Hence false.
            End If

        ElseIf Input_pin(i_snk).Primitive = calnelio Then               'CALNELIO type gate

            src_ptr = Add_CALNELIO_pu_gnd(i_snk, src_ptr, False)                  'Parts_mode is not 2, but the call up is acting as though Parts_mode is 2. Hence false.
        End If
        Return src_ptr
    End Function


    '----------------------------------------------------------------------------------------
    'This is a common routine. It is called by and shared by all Parts_mode routines.

    Function Add_Pullups_and_Grounds(ByRef i_snk As Integer, ByRef src_ptr_in As Integer) As Integer
        Dim src_ptr As Integer = src_ptr_in
        ' Every mode other than 2 goes through the forced path, where the simpler-part skip never
        ' applies.
        If Not Parts_mode = aparts Then
            src_ptr = Add_Pullups_and_Grounds_Force(i_snk, src_ptr)            'Mode at this point behaves like the way that it was in Kosmos. (boolean search)
        Else
            src_ptr = Add_Pullups_and_Grounds_FREE(i_snk, src_ptr)            'Complete part. Or supporting part. i.e.: free standing and/or support.
        End If
        Return src_ptr
    End Function                                                        '(21 Dec 2009 = the point in the sandbox program where does the multiple inputs to primitives get addeed - when the part is a support part of a free standing part.)

    Function Assign_0_1_or_Xstims_to_OUTpin(ByRef i_snk As Integer, ByRef src_ptr_in As Integer) As Integer
        Dim src_ptr As Integer = src_ptr_in

        ' Mode 0 uses two slots, ground then pull-up. Mode 1 uses one slot per x-stim number. Any
        ' other mode adds nothing and returns the pointer unchanged.
        If Parts_mode = 0 Then            'Assign sources 1 & 2 to be forced 0's and 1's
            Assign_SSL_numbers(i_snk, src_ptr, 1)       'ground (0)
            src_ptr += 1
            Assign_SSL_numbers(i_snk, src_ptr, 2)       'pull-up (1)
            src_ptr += 1
        ElseIf Parts_mode = 1 Then
            Dim k As Integer
            ' The numbers start at 4, so each duplicate code comes from the 100 + 2 * (Num - 1)
            ' rule, with 4 giving 106. If xstimLast is below 4, no source is added.
            For k = xstimFirst To xstimLast
                Assign_SSL_numbers(i_snk, src_ptr, k)
                src_ptr += 1
            Next
        End If
        Return src_ptr
    End Function
End Module
