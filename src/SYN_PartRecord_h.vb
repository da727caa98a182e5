Module SYN_PartRecord_h
    ''' <summary>
    ''' Lists are sorted by swapping whole records, so fields need no separate fix-up.
    ''' </summary>
    Structure PartRecord
        'Parts list part names and ranges.
        'Used by PARTS processing function routines in this file.
        'Part names and ranges are derived in TDS.  Don't move parts order.
        Dim Pts_Permute_order As Integer '0  &3,  lowest  is 0, simplest, n:  Primitive name index
        Dim Ckt_Permute_order As Integer 'Not currently being used. initialize it to zero.
        Dim Name_ As String
        Dim Logic_class As Integer
        Dim Part As Integer      'Item count
        Dim Primitive As Integer    '1 2 3 4 5 6 7 8 9 10
        Dim Inverts As Boolean
        Dim Part_count_op As String        '={".." "-" "--"}
        Dim Part_count_lo As Integer
        Dim Part_count_hi As Integer
        Dim Input_count As Integer
        ''' <summary>
        ''' Part and Primitive start at 1, not 0. Every other field starts empty, zero or False.
        ''' </summary>
        Sub Initialize()
            Pts_Permute_order = 0
            Ckt_Permute_order = 0
            Name_ = ""
            Logic_class = 0
            Part = 1
            Primitive = 1
            Inverts = False
            Part_count_op = ""
            Part_count_lo = 0
            Part_count_hi = 0
            Input_count = 0
        End Sub
    End Structure
End Module
