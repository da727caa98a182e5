Option Strict On
Option Explicit On
Module SYN_Sim

    ''' <summary>
    ''' Bit pattern for the edge-triggered flip-flop start states; set before each pass.
    ''' </summary>
    Dim simulateLoop_count As Integer = 0

    Private Flag_index As Integer
    Private Logic_response As Integer

    Public V_char As Integer 'pic of input vector element (0,1,x)
    Public P_inx As Integer 'index into Source() screening array
    Public Flag_0 As Integer
    Public Flag_1 As Integer
    Public Flag_x As Integer
    Private State_change As Boolean 'set true if state change from present vector to next vector
    Dim Initial_Clock_Tic_state_printed As Boolean = False
    ''' <summary>
    ''' False on the first cut, which decides Circuit_works. True on the rerun that writes vectors
    ''' and counts glitches.
    ''' </summary>
    Dim Simulate_2nd_cut As Boolean = False

    Private Sub Initialize_clocked_flip_flops_to_01x()

        Dim j As Integer, i As Integer ' Used as source, part loop-control
        For i = xstimFirst To xstimLast
            ' Inputs take their tic 1 levels so flip-flop seeding settles against the first
            ' stimulus. Previous gets the same levels below, so previous and current inputs match
            ' at tic 1.
            Source_vector_current(i) = Source(i).Vector(1)
        Next i
        ' Settles the gates around the seeded flip-flops in at most Part_count_totl + 1 passes.
        For j = 1 To Part_count_totl + 1
            State_change = False
            P_inx = 1
            For i = partFirst To partLast
                If Source(i).Logic_class = Combinational_logic_class Then
                    Flag_0 = 0
                    Flag_1 = 0
                    Flag_x = 0
                    For Lp = 1 To Source(i).Input_count
                        V_char = Source_vector_current(Perm_number(P_inx))
                        P_inx = P_inx + 1
                        If V_char = L0 Then
                            Flag_0 = 1
                        ElseIf V_char = L1 Then
                            Flag_1 = 2
                        Else
                            Flag_x = 4
                        End If
                    Next Lp
                    ' The index records which levels appear among the inputs: 1 for any 0, 2 for
                    ' any 1, 4 for any x. Inputs 0 and 1 give 3, inputs 1 and 1 give 2, and 0 and
                    ' x give 5. Input order and repeats do not change it.
                    Flag_index = Flag_0 + Flag_1 + Flag_x
                    'Get the gate response
                    Logic_response = Gate_Lookup_array(Source(i).Primitive, Flag_index)
                ElseIf Source(i).Logic_class = Sequential_logic_class Then
                    ' Each edge-triggered flip-flop takes one bit of simulateLoop_count, counted
                    ' from the first one in the parts list, so each counter value gives its own
                    ' start pattern.
                    If BIT_SET(i - partFirst - (Edge_trig_ff_First_Parts_list_index - 1), simulateLoop_count) Then
                        Logic_response = L1
                    Else
                        Logic_response = L0
                    End If
                    ' The flip-flop's inputs are skipped because its state comes from the counter
                    ' bits; this keeps P_inx aligned for the parts after it.
                    P_inx = P_inx + Source(i).Input_count
                End If
                If Source_vector_current(i) <> Logic_response Then
                    State_change = True
                End If
                Source_vector_next(i) = Logic_response
            Next
            If j = 1 Then
                For K = xstimFirst To xstimLast
                    Source_vector_previous(K) = Source_vector_current(K)
                Next K
            End If

            For K = partFirst To partLast
                Source_vector_previous(K) = Source_vector_current(K)
            Next K

            If State_change = False Then Exit For
            For K = partFirst To partLast
                Source_vector_current(K) = Source_vector_next(K)
            Next K
        Next j
    End Sub

    Private Sub Simulate_nth_cut(ByRef spec As SpecRecord)

        Dim G_ramp_up As Boolean = False
        Dim G_pulse_done As Boolean = False
        Dim Ly As Integer, Ls As Integer ' Used as tic, source, part loop-control
        Dim Lp As Integer
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'At the beginning of each simulation pass -
        '     set all present part values to x.
        '     initialize the flip-flop parts from the clock counter if any
        '     edge-triggered flip-flops are present in this circuit,
        '     otherwise set the previous vector values to x.
        'When iterating arrival in the almost-steady state, the circuit will be 
        'inconsistent (logic errors) because of 1) the x's and 2) d-type 
        'flip-flops that initialize to a 0 or 1, but on subsequent passes should 
        'initialize to the value set on the previous pass.
        '***************************************

        For Ls = partFirst To partLast
            ' Parts start every pass at x so nothing from the earlier pass carries over.
            ' Flip-flops are then seeded from the counter when edge-triggered ones exist.
            Source_vector_current(Ls) = Lx
        Next Ls

        If Edge_trig_ff_totl_available Then
            Initialize_clocked_flip_flops_to_01x()
        Else
            ' Without edge-triggered flip-flops, the previous levels of inputs and parts start at
            ' x.
            For Ls = xstimFirst To partLast
                Source_vector_previous(Ls) = Lx
            Next Ls
        End If

        ' Counters for tics 0 to Out_vector_length are zeroed only on the second cut, the only one
        ' that counts them.
        If Simulate_2nd_cut Then
            For Ls = xstimFirst To partLast
                For Ly = 0 To Out_vector_length
                    Src_glit(Ls, Ly).Change_count = 0 'Zero the change counters
                    Src_glit(Ls, Ly).Glitch_char = "g" 'Zero the Glitch_char
                Next Ly
            Next Ls
        End If
        If spec.app = apptool.SIM Then
            Simulation_compare_error = ""
            Simulation_R_F_error = ""
            Simulation_circuit_Glitch_error = ""
            Simulation_output_Glitch_error = ""
        End If

        '***************************************
        ' Enter the input vector into the source array.
        ' Then, iterate a  # of times and exit.
        '***************************************

        For Ly = 1 To Out_vector_length
            Tic_in_process = Ly
            For Ls = xstimFirst To xstimLast
                ' In the second cut with HW_Mode, an input that changes between tics counts toward
                ' that tic's change count. Tic 1 has no earlier tic to compare with.
                If Simulate_2nd_cut And spec.HW_Mode = True Then
                    If Ly > 1 AndAlso Source_vector_current(Ls) <> Source(Ls).Vector(Ly) Then
                        Src_glit(Ls, Ly).Change_count = Src_glit(Ls, Ly).Change_count + 1
                    End If
                End If
                Source_vector_current(Ls) = Source(Ls).Vector(Ly)
                Source_vector_next(Ls) = Source_vector_current(Ls)

            Next Ls

            ' A circuit that settles has an iteration with no change and leaves the loop. After 3
            ' * Part_count_totl + 1 iterations without settling, State_change stays True and is
            ' read below as oscillation.
            For Lz = 1 To 3 * Part_count_totl + 1
                State_change = False
                ' P_inx walks Perm_number as one flat list of input sources, part after part. Each
                ' part must advance it by exactly its input count or every later part reads the
                ' wrong inputs.
                P_inx = 1
                For Ls = partFirst To partLast
                    If Source(Ls).Logic_class = Combinational_logic_class Then
                        Flag_0 = 0
                        Flag_1 = 0
                        Flag_x = 0
                        For Lp = 1 To Source(Ls).Input_count
                            V_char = Source_vector_current(Perm_number(P_inx))
                            P_inx = P_inx + 1
                            If V_char = L0 Then
                                Flag_0 = 1
                            ElseIf V_char = L1 Then
                                Flag_1 = 2
                            Else
                                Flag_x = 4
                            End If
                        Next Lp
                        Flag_index = Flag_0 + Flag_1 + Flag_x
                        'Get the gate response
                        Logic_response = Gate_Lookup_array(Source(Ls).Primitive, Flag_index)
                    ElseIf Source(Ls).Logic_class = Sequential_logic_class Then
                        If Source_vector_current(Ls) = L0 Then
                            ' The present output picks a block of 256 in CALNELIO_Lookup_Array (6, 262
                            ' or 518). The input steps below only add or subtract small amounts
                            ' within that block.
                            Flag_0 = 6 'initial clock tic enter
                        ElseIf Source_vector_current(Ls) = L1 Then
                            Flag_0 = 262 'initial clock tic enter
                        Else
                            Flag_0 = 518
                        End If
                        If Simulate_2nd_cut And spec.HW_Mode Then
                            CALNELIO_Look_up_2nd_cut(Ls, Ly)
                        Else
                            ' The first input is read from the previous vector, so the flip-flop
                            ' uses that input's level from before this iteration's changes.
                            V_char = Source_vector_previous(Perm_number(P_inx))
                            If V_char = L0 Then
                                'H.L.
                            ElseIf V_char = L1 Then
                                Flag_0 = Flag_0 + 16 'H.H.=
                            Else
                                Flag_0 = Flag_0 + 32 'H.e.=
                            End If
                            P_inx = P_inx + 1

                            V_char = Source_vector_previous(Perm_number(P_inx))
                            If V_char = L0 Then
                                Flag_1 = 0
                            ElseIf V_char = L1 Then
                                Flag_1 = 4
                            Else
                                Flag_1 = 8
                            End If

                            V_char = Source_vector_current(Perm_number(P_inx))
                            If V_char = L0 Then
                                'ok
                            ElseIf V_char = L1 Then
                                Flag_1 = Flag_1 + 1
                            Else
                                Flag_1 = Flag_1 + 2
                            End If
                            ' Flag_1 packs the second input as 4 times its previous level plus its
                            ' current level, with 0, 1 and x counted as 0, 1 and 2. A previous 0
                            ' and current 1 give 1, and a previous x and current 1 give 9.
                            ' CK_edge_lookup_array turns that pair into an offset for
                            ' CALNELIO_Lookup_Array.
                            Flag_0 = Flag_0 + CK_edge_lookup_array(Flag_1)
                            P_inx = P_inx + 1

                            ' Parts 51 and 52 read one and two more inputs, each adding its own
                            ' offset. P_inx advances once per input read.
                            If Source(Ls).Part = 51 Then
                                V_char = Source_vector_current(Perm_number(P_inx))
                                If V_char = L0 Then
                                    Flag_0 = Flag_0 - 4
                                ElseIf V_char = L1 Then
                                    'ok
                                Else
                                    Flag_0 = Flag_0 + 4
                                End If
                                P_inx = P_inx + 1
                            ElseIf Source(Ls).Part = 52 Then
                                V_char = Source_vector_current(Perm_number(P_inx))
                                If V_char = L0 Then
                                    'ok
                                ElseIf V_char = L1 Then
                                    Flag_0 = Flag_0 + 4
                                Else
                                    Flag_0 = Flag_0 + 8
                                End If
                                P_inx = P_inx + 1

                                V_char = Source_vector_current(Perm_number(P_inx))
                                If V_char = L0 Then
                                    Flag_0 = Flag_0 - 5
                                ElseIf V_char = L1 Then
                                    Flag_0 = Flag_0 - 4
                                Else
                                    Flag_0 = Flag_0 - 3
                                End If
                                P_inx = P_inx + 1
                            End If
                        End If
                        Logic_response = CALNELIO_Lookup_Array(Flag_0)
                    End If

                    If Source_vector_current(Ls) <> Logic_response Then
                        ' Every level change during settling is counted per part and tic. A count
                        ' above 1 is reported below as a glitch, and the first new level is kept
                        ' as Glitch_char.
                        If Simulate_2nd_cut And spec.HW_Mode Then
                            Src_glit(Ls, Ly).Change_count = Src_glit(Ls, Ly).Change_count + 1
                            If Src_glit(Ls, Ly).Change_count = 1 Then
                                Src_glit(Ls, Ly).Glitch_char = Level_to_String(Logic_response)
                            End If
                        End If
                        State_change = True
                    End If
                    Source_vector_next(Ls) = Logic_response
                Next
                ' Input entries of the previous vector are copied only after the first iteration.
                ' In that iteration previous still holds the last tic's inputs, so a change
                ' between tics is seen once. Later iterations see previous equal to current.
                If Lz = 1 Then
                    For K = xstimFirst To xstimLast
                        Source_vector_previous(K) = Source_vector_current(K)
                    Next K
                End If

                ' Part entries of previous trail current by one iteration, so a flip-flop reading
                ' a part's previous level sees it as it was before this iteration's update.
                For K = partFirst To partLast
                    Source_vector_previous(K) = Source_vector_current(K)
                Next K

                If State_change = False Then Exit For 'Discontinue iterations
                For K = partFirst To partLast
                    Source_vector_current(K) = Source_vector_next(K)
                Next K
            Next Lz
            'End of loop to find Steady State.
            '    "This is the end of the loop to determine the arrival state by
            '     either recognizing a steady state (most common) or by
            '     determining that the circuit does not have a steady state
            '     (oscillates)."

            If State_change = True Then
                Circuit_Oscillates = True
            End If
            ' Settled part levels are written back into the source vectors only on the second cut.
            ' The transition checks below and the composite merge read them from there.
            If Simulate_2nd_cut Then
                If Initial_Clock_Tic_state_printed Then
                    sy_put_line_mgr("")
                End If
                For Ls = partFirst To partLast
                    Source(Ls).Vector(Ly) = Source_vector_next(Ls)
                Next Ls
            End If

            ' An expected level of Lx is a don't-care, so neither a mismatch nor an oscillation
            ' fails the circuit on that tic; Circuit_Oscillates is still set above. The output is
            ' the source named by the last Perm_number entry.
            If Not Out_vector_wkg_Sim(Ly) = Lx Then
                If Out_vector_wkg_Sim(Ly) <> Source_vector_next(Perm_number(Snk_count_totl)) Then
                    Circuit_works = False
                    ' SYN stops at the first failure. SIM keeps going and keeps only the first
                    ' message of each kind.
                    If spec.app = apptool.SYN Then
                        Exit Sub
                    ElseIf spec.app = apptool.SIM And Simulation_compare_error = "" Then
                        Simulation_compare_error = "Output mismatch at tic " & Ly
                    End If
                ElseIf State_change Then 'The 'Circuit_Oscillates' flag is set above (as well as in the
                    '     iterative steady-state routine).  If it occurs here, it is
                    '     "transportable" so there is no value in iterating.

                    Circuit_works = False
                    If spec.app = apptool.SYN Then
                        Exit Sub
                    ElseIf spec.app = apptool.SIM And Simulation_compare_error = "" Then
                        Simulation_compare_error = "Circuit oscillation at tic " & Ly
                    End If
                End If
            End If

            'More than one transition from "H" to "L", "L" to "H" of the data
            '     input during the same clock transition is an error.
            '*********************************************************************
            '*** Circuit output and state variable glitch detection exception checks***
            '    Glitches_allowed_SW   - 
            '    OUT_Glitch_allowed_SW - 
            'these conditions produce false errors for cases such as xor having the
            'same state variable for both inputs.

            If Simulate_2nd_cut And spec.HW_Mode Then
                If Ly > 1 Then
                    If Source(OUT_sig).Vector(Ly - 1) = Lr And
                    Source(OUT_sig).Vector(Ly) = Lr Then
                        If Source(Perm_number(Snk_count_totl)).Vector(Ly - 1) = L1 And
                           Source(Perm_number(Snk_count_totl)).Vector(Ly) = L0 Then
                            Circuit_works = False
                            If spec.app = apptool.SYN Then
                                Exit Sub
                            ElseIf spec.app = apptool.SIM And Simulation_R_F_error = "" Then
                                Simulation_R_F_error = "Incorrect =_ transition at tic " & Ly
                            End If
                        End If
                    ElseIf Source(OUT_sig).Vector(Ly - 1) = Lf And
                    Source(OUT_sig).Vector(Ly) = Lf Then
                        If Source(Perm_number(Snk_count_totl)).Vector(Ly - 1) = L0 And
                           Source(Perm_number(Snk_count_totl)).Vector(Ly) = L1 Then
                            Circuit_works = False
                            If spec.app = apptool.SYN Then
                                Exit Sub
                            ElseIf spec.app = apptool.SIM And Simulation_R_F_error = "" Then
                                Simulation_R_F_error = "Incorrect _= transition at tic " & Ly
                            End If
                        End If
                    ElseIf Source(OUT_sig).Vector(Ly) = L_R Then
                        If Source(Perm_number(Snk_count_totl)).Vector(Ly - 1) = L0 And
                       Source(Perm_number(Snk_count_totl)).Vector(Ly) = L1 Then
                            ' G_ramp_up spans tics. The first output transition inside an L_R run
                            ' sets it, and a second one in the same run is reported as extra.
                            ' Reaching the end of the run while it is clear is reported as
                            ' missing.
                            If G_ramp_up = False Then
                                G_ramp_up = True
                            Else
                                G_ramp_up = False
                                Circuit_works = False
                                If spec.app = apptool.SYN Then
                                    Exit Sub
                                ElseIf spec.app = apptool.SIM And Simulation_R_F_error = "" Then
                                    Simulation_R_F_error = "Extra _= transition at tic " & Ly
                                End If
                            End If
                        End If
                        ' At the last tic this reads Vector(Out_vector_length + 1), so
                        ' Source(39).Vector must hold one entry past the last tic.
                        If Source(OUT_sig).Vector(Ly + 1) <> L_R Then
                            If G_ramp_up = True Then
                                G_ramp_up = False
                            Else
                                Circuit_works = False
                                If spec.app = apptool.SYN Then
                                    Exit Sub
                                ElseIf spec.app = apptool.SIM And Simulation_R_F_error = "" Then
                                    Simulation_R_F_error = "Missing _=_ pulse at tic " & Ly
                                End If
                            End If
                        End If
                    ElseIf Source(OUT_sig).Vector(Ly) = L_F Then
                        If Source(Perm_number(Snk_count_totl)).Vector(Ly - 1) = L1 And
                    Source(Perm_number(Snk_count_totl)).Vector(Ly) = L0 Then
                            If G_ramp_up = False Then
                                G_ramp_up = True
                            Else
                                G_ramp_up = False
                                Circuit_works = False
                                If spec.app = apptool.SYN Then
                                    Exit Sub
                                ElseIf spec.app = apptool.SIM And Simulation_R_F_error = "" Then
                                    Simulation_R_F_error = "Extra =_ transition  at tic " & Ly
                                End If
                            End If
                        End If
                        If Source(OUT_sig).Vector(Ly + 1) <> L_F Then
                            If G_ramp_up = True Then
                                G_ramp_up = False
                            Else
                                Circuit_works = False
                                If spec.app = apptool.SYN Then
                                    Exit Sub
                                ElseIf spec.app = apptool.SIM And Simulation_R_F_error = "" Then
                                    Simulation_R_F_error = "Missing =_= pulse at tic " & Ly
                                End If
                            End If
                        End If
                    End If

                End If

                '***************************************************
                '******* Glitch Detection ***************

                If Glitches_allowed_SW = False Then
                    G_pulse_done = False
                    For Ls = partFirst To partLast
                        ' Any part changing more than once within one tic fails the circuit unless
                        ' Glitches_allowed_SW is set. The output is checked separately below.
                        If Src_glit(Ls, Ly).Change_count > 1 Then
                            Circuit_works = False
                            G_pulse_done = True
                            Exit For
                        End If
                    Next Ls
                    If G_pulse_done = True Then
                        If spec.app = apptool.SYN Then
                            Exit Sub
                        ElseIf spec.app = apptool.SIM And Simulation_circuit_Glitch_error = "" Then
                            Simulation_circuit_Glitch_error = "Circuit glitch at tic " & Ly
                        End If
                    End If
                End If
                '*****************************************************************
                '*** Output Glitch check ***
                If OUT_Glitch_allowed_SW = False And Src_glit(Perm_number(Snk_count_totl), Ly).Change_count > 1 Then
                    Circuit_works = False
                    If spec.app = apptool.SYN Then
                        Exit Sub
                    ElseIf spec.app = apptool.SIM And Simulation_output_Glitch_error = "" Then
                        Simulation_output_Glitch_error = "Output glitch at tic " & Ly
                    End If
                End If
                '*****************************************************************
            End If
        Next Ly
    End Sub


    Private Sub Simulate_InitializationLoops(ByRef spec As SpecRecord, ByRef Simulate_InitializationLoops_PASS As Integer)
        ' Simulate_InitializationLoops PASS 1:
        '   The circuit is simulated once for each value of the clock counter
        '   until a value is found that decides the result.
        'Pass 2: 
        '   The circuit is simulated for each value of the clock counter and the
        '   states of the passes for which the circuit works are merged into
        '   the composite circuit vector.
        Dim States_compared_Flag As Integer = 0
        Dim k As Integer ' Used as Clock-counter loop-control
        ' Each k is one start pattern for the edge-triggered flip-flops, read bit by bit through
        ' simulateLoop_count.
        For k = 0 To BIT_ARRAY(Parts_List_Primitive_count(calnelio_, 0)) - 1
            simulateLoop_count = k
            Circuit_works = True
            Circuit_Oscillates = False
            Simulate_2nd_cut = False
            Simulate_nth_cut(spec)
            ' The second cut reruns the same k to record vectors and glitch counts. With
            ' NETLIST_specified it runs even after a failure.
            If Circuit_works Or NETLIST_specified Then
                Simulate_2nd_cut = True
                Simulate_nth_cut(spec)
            End If
            If Simulate_InitializationLoops_PASS = 1 Then
                ' With FF_Initialize_SW, pass 1 stops at the first k that works. Without it, pass
                ' 1 stops at the first k that fails, so Circuit_works ends True only when every k
                ' worked.
                If FF_Initialize_SW Then
                    If Circuit_works = True Then Exit For ' found a value that worked
                Else
                    If Circuit_works = False Then Exit For
                End If
            Else
                If Circuit_works = True Then
                    'First time through, initialize the composite vector array.
                    'Second and succeeding times that circuit works, update vector array.
                    If States_compared_Flag = 0 Then
                        States_compared_Flag = States_compared_Flag + 1
                        For s = partFirst To partLast
                            For t = 0 To UBound(compositeCircuitVector, 2)
                                compositeCircuitVector(s, t) = Source(s).Vector(t)
                            Next t
                        Next s
                    Else
                        For s = partFirst To partLast
                            For t = 1 To Out_vector_length
                                If compositeCircuitVector(s, t) <> Source(s).Vector(t) Then
                                    compositeCircuitVector(s, t) = Lx
                                End If
                            Next t
                        Next s
                    End If
                End If
            End If ' If Simulate_InitializationLoops_PASS = 1 Then
        Next k
    End Sub
    Public Sub Simulate(ByRef spec As SpecRecord)
        'see if edge triggered ff are present, conditional
        'do functional simulation
        Dim j As Integer ' Used as source, part loop-control
        If Edge_trig_ff_totl_available Then
            Simulate_InitializationLoops(spec, 1)
        Else
            Circuit_works = True
            Circuit_Oscillates = False
            Simulate_2nd_cut = False
            Simulate_nth_cut(spec)
            '******************
            If Circuit_works Or NETLIST_specified Then
                Simulate_2nd_cut = True
                Simulate_nth_cut(spec)
            End If
        End If
        'Pass 2: 
        '   If the circuit works and edge-triggered flip-flops are present without
        '   flip-flop initialization, the circuit is simulated for every value of
        '   the clock counter and the composite vector is copied back into the
        '   source vectors.

        If Circuit_works Then
            Tic_furthest = 0
            ' Without FF_Initialize_SW any start pattern may occur, so the composite from pass 2
            ' replaces the source vectors.
            If Edge_trig_ff_totl_available And FF_Initialize_SW = False Then 'extra circuit simulation to accomodate ff initialization
                Simulate_InitializationLoops(spec, 2)

                For i = partFirst To partLast
                    For j = 0 To UBound(compositeCircuitVector, 2)
                        Source(i).Vector(j) = compositeCircuitVector(i, j)
                    Next j
                Next i
            End If
        Else
            ' Tic_furthest records the last tic that passed before the failing one, and only grows
            ' across calls.
            If Tic_furthest < Tic_in_process - 1 Then Tic_furthest = Tic_in_process - 1
        End If
    End Sub

End Module
