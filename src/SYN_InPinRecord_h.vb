Module SYN_InPinRecord_h
    ''' <summary>
    ''' Output_number indexes Source and Part_touched_rev. Pin_name 1 marks a flip-flop data pin,
    ''' and Inverts flips the path's inversion parity.
    ''' </summary>
    Structure InPinRecord
        Dim Logic_class As Integer
        Dim Part As Integer
        Dim Primitive As Integer
        Dim Duplicate_part As Integer
        Dim Permute_mode As Integer
        Dim Input_count As Integer        '' dont count Hilo connections here add 1 for net
        Dim Position As Integer
        Dim First_input_col As Integer
        Dim Last_input_col As Integer
        Dim Inverts As Boolean
        Dim Pin_name As Integer
        Dim Output_number As Integer  '' pin to part  pin  map.
        Dim Part_number As Integer
        Dim Part_number_bit As Integer
    End Structure
End Module
