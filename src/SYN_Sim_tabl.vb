''' <summary>
''' Holds three precomputed Integer tables read by index, so each result is one array read and the
''' caller must build a valid index. Gate_Lookup_array is two-dimensional, 10 rows of 8.
''' CK_edge_lookup_array has 16 entries, each 0, 64, 128 or 192, so only bits 6 and 7 are ever set:
''' index 1 gives 64, index 9 gives 128, index 11 gives 192. CALNELIO_Lookup_Array is flat, laid out
''' in rows of 16 plus one trailing Lx, and each row has L1 at position 1 and L0 at position 2. All
''' three are Public array fields, so a write to any element changes every later lookup.
''' </summary>
Module SYN_Sim_tabl
    ''' <summary>
    ''' Indexed as (row, column), with rows 0 to 9 and columns 0 to 7. A value of -1 marks a
    ''' combination with no defined result, and rows 0 and 1 hold only -1. Rows 2 and 3 define only
    ''' columns 0, 1, 2 and 4, while rows 4 to 9 define all eight. In every defined row, column 0
    ''' gives L0 and column 4 gives Lx. For example, row 2 maps columns 1 and 2 to L0 and L1, and
    ''' row 3 swaps them to L1 and L0. Any index outside 0..9 or 0..7 raises
    ''' IndexOutOfRangeException.
    ''' </summary>
    Public Gate_Lookup_array(,) As Integer = { _
    {-1, -1, -1, -1, -1, -1, -1, -1}, _
    {-1, -1, -1, -1, -1, -1, -1, -1}, _
    {L0, L0, L1, -1, Lx, -1, -1, -1}, _
    {L0, L1, L0, -1, Lx, -1, -1, -1}, _
    {L0, L0, L1, L0, Lx, L0, Lx, L0}, _
    {L0, L0, L1, L1, Lx, Lx, L1, L1}, _
    {L0, L0, L0, L1, Lx, Lx, Lx, Lx}, _
    {L0, L1, L0, L1, Lx, L1, Lx, L1}, _
    {L0, L1, L0, L0, Lx, Lx, L0, L0}, _
    {L0, L1, L1, L0, Lx, Lx, Lx, Lx}}

    '******************************************************************************
    '* NAME: CK_edge_lookup
    '*
    '* DESCRIPTION:
    '* Figures out what kind of clock edge occured <, >, <=, >= (LT, GT, LE, GE).
    '* The index is built from the old and new clock values.
    '*
    '******************************************************************************
    Public CK_edge_lookup_array() As Integer = {0, 64, 128, 192, 0, 0, 0, 192, 0, 128, 128, 192, 192, 192, 192, 192}

    '******************************************************************************
    '* NAME: CALNELIO
    '*
    '* DESCRIPTION:
    '* Next output value of a flip-flop, indexed by its packed inputs.
    '*
    '****************************************************************************************
    Public CALNELIO_Lookup_Array() As Integer = { _
    L0, L1, L0, Lx, Lx, L1, L0, Lx, Lx, L1, L0, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, L0, Lx, Lx, L1, L0, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, L0, Lx, Lx, L1, L0, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, L0, Lx, Lx, L1, L0, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, L0, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, L1, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, L0, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, L1, L1, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, L1, L1, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, L1, L1, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, L1, L1, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, L0, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, L1, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, L1, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, L0, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, L1, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, L0, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, L1, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx, L1, L0, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, Lx, L1, Lx, Lx, _
    Lx _
    }

End Module
