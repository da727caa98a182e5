''' <summary>
''' Derives two global limits for synthesis from the parts list and waveform data: whether a circuit
''' with one stimulus input can work, and the minimum number of stimuli.
''' Calculate_Xstims_needed_min_totl reads Single_input_Circuit_possible, so
''' Calculate_Single_input_Circuit_possible must run first, as SYNTHESIZE_DESIGN does.
''' </summary>
Module SYN_Ckt_init
    Public Sub Calculate_Single_input_Circuit_possible()
        Dim part_ctr As Integer
        Dim inverting_part_found As Boolean = False
        For part_ctr = 1 To Part_count_totl
            If Parts_list(part_ctr).Inverts Or Parts_list(part_ctr).Primitive = Logic_Primitive_type.xor_gate Or Parts_list(part_ctr).Primitive = Logic_Primitive_type.xnor_gate Or Parts_list(part_ctr).Part = Part_type.calnelio_cp Then
                inverting_part_found = True
            End If
        Next
        ' And binds tighter than Or, so each continued line is one alternative condition that
        ' alone makes the flag True.
        Single_input_Circuit_possible = Edge_trig_ff_totl_available And inverting_part_found _
            Or Part_count_totl = 0 _
            Or Part_count_totl = Parts_List_Primitive_count(Logic_Primitive_type.inv_gate, 0) _
            Or Part_count_totl = 1 And inverting_part_found And Inverter_Part_count_hi_totl = 0 _
            Or Output_vector_EdgeCount < 2 And Parts_List_Primitive_count(calnelio_, 0) = 1
    End Sub
    Public Sub Calculate_Xstims_needed_min_totl()
        ' An output without both 0 and 1 needs no stimulus. Otherwise the minimum is 2, or 1 when
        ' a single-input circuit is possible, but never below Xstims_needed_min_wav.
        If Not Output_vector_has_0_and_1 Then
            Xstims_needed_min_totl = 0
        Else
            Xstims_needed_min_totl = 2
            If Single_input_Circuit_possible Then Xstims_needed_min_totl = 1
            If Xstims_needed_min_totl < Xstims_needed_min_wav Then Xstims_needed_min_totl = Xstims_needed_min_wav
        End If
    End Sub
End Module
