Module SYN_Vis_glob
    ''' <summary>
    ''' One record per part input, in Parts_list order from 1; the entry after the last is a copy
    ''' of Output_pin.
    ''' </summary>
    Public Input_pin(252) As InPinRecord
    Public Output_pin As InPinRecord

    ' Filter_Enable indexes, each built from Filter_Skip_SW of the same number.
    Public Const comperm As Integer = 0
    Public Const ckt_using_all_inputs As Integer = 4
    Public Const and_or_all_cmplmted_pair As Integer = 5
    Public Const all_outputs As Integer = 6
    Public Const upstream_cfo_src_must_be_inverted As Integer = 8

    ' Permute_mode values, Parts_mode_type.Normal and Logic_class_type values.
    Public Const permute_ As Integer = 2
    Public Const multipermute_ As Integer = 4
    Public Const aparts As Integer = Parts_mode_type.Normal
    Public Const Combinational_logic_class As Integer = Logic_class_type.logic_gate
    Public Const Sequential_logic_class As Integer = Logic_class_type.edge_trig_ff

    ' Primitive numbers.
    Public Const and_input As Integer = Logic_Primitive_type.and_gate
    Public Const or_input As Integer = Logic_Primitive_type.or_gate
    Public Const calnelio As Integer = Logic_Primitive_type.d_flop
    Public Const calnelio_ As Integer = Logic_Primitive_type.d_flop

    ' Pin_name_type values for the letters of Primitive_name_D_K_CP.
    Public Const Name_D As Integer = 1
    Public Const Name_K As Integer = 2
    Public Const Name_C As Integer = 3
    Public Const Name_R As Integer = 4
    Public Const Primitive_name_D_K_CP As String = CALNELIO_input_pin_name

    ''' <summary>
    ''' Option_ON index of the unnamed option slot; nothing sets it.
    ''' </summary>
    Public Const Part_Discovery_cl As Integer = 3

    ''' <summary>
    ''' Gate_count buckets: One is not counted, X marks an allowed latch pair.
    ''' </summary>
    Enum Subscript
        One = 1
        X = 11
    End Enum
    Enum Initial_Condition
        Low = 1
    End Enum

    ''' <summary>
    ''' Indexed by the primitive at Next_column; set by Compute_Expander_ckt_is_possible_array.
    ''' </summary>
    Public Expander_ckt_is_possible(11) As Boolean
    Public Expander_algorithm_rejects_Next_number As Boolean
    Public Trace_fwd_rejects_Next_number As Boolean
    Public FF_data_pin_found As Boolean
    Public Inverting_part_count_odd As Boolean
    Public Part_touched_bkfd(40) As Boolean
    Public Part_touched_rev(40) As Boolean

    Public Gate_count(11) As Integer
    Public Composite_Gate_count As Integer
    Public Composite_Gate_state As Integer
    Public Total_parts_traced As Integer
    Public Calnelio_and_dffc_count As Integer
    ''' <summary>
    ''' (state, primitive): the Gate_count bucket added when that primitive follows that state.
    ''' </summary>
    Public TF_Illegal_Sequence_array(10, 10) As Integer
    ''' <summary>
    ''' (state, primitive, 0) is the next state, 1 the Gate_count bucket to add, 2 and 3 the
    ''' buckets to remove; bucket 1 does not count toward Composite_Gate_count.
    ''' </summary>
    Public Gate_S_M_array1(10, 10, 3) As Integer
    ''' <summary>
    ''' The primitive an inverter makes of its source, e.g. and_gate (4) gives nand_gate (7).
    ''' </summary>
    Public base_primitive_inv_lookup() As Integer = {0, 1, 3, 2, 7, 8, 9, 4, 5, 6, 10, 11}
End Module
