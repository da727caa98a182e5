' Minimizes a Boolean function with the Quine-McCluskey method and records the size of the
' resulting sum of products in a spec record. SYN_QM_MINIMIZE builds a truth table, then
' BUILD_MIN_TERM_LIST_FROM_TRUTH_TABLE turns its 1 and don't-care rows into terms held in
' module-wide mask/bits arrays. MINIMIZE_MIN_TERMS_Q_M merges those terms into prime implicants,
' keeps the ones no other term can replace, and greedily adds more until the table's rows are
' reproduced. A term covers row k when k agrees with its bits on every position set in its mask.
' Because all of this is shared module state, BEQ_MIN_INIT must run first to fill the lookup
' tables, and the list must be built before it is minimized.
Option Strict On
Module BEQ_QM
    ''' <summary>
    ''' The term arrays are dimensioned 0 to this value, but terms occupy indices 1 to
    ''' bq_MIN_TERM_CTR and index 0 is not filled by the list builder.
    ''' </summary>
    Private Const MIN_TERM_ARRAY_SIZE As Integer = 20000

    ''' <summary>
    ''' MTA_END is the last filled index of the accumulator arrays. TRUTH_TABLE_WRK marks rows
    ''' covered by the chosen terms. TRUTH_TABLE_REM is the table with already-covered rows zeroed.
    ''' </summary>
    Private MTA_END As Integer, TRUTH_TABLE_WRK() As SByte, TRUTH_TABLE_REM() As SByte
    ''' <summary>
    ''' For each term, the mask marks which variable bits are fixed and the bits hold their values;
    ''' after a merge, bits are kept zero outside the mask.
    ''' </summary>
    Public bq_MIN_TERM_MASK(MIN_TERM_ARRAY_SIZE) As Integer, bq_MIN_TERM_BITS(MIN_TERM_ARRAY_SIZE) As Integer
    ''' <summary>
    ''' Means "merged into a larger term" while prime implicants are found, and "selected for the
    ''' result" during covering.
    ''' </summary>
    Private bq_MIN_TERM_CHECK(MIN_TERM_ARRAY_SIZE) As Boolean
    ''' <summary>
    ''' Collects the next round's term list, which then replaces the main arrays.
    ''' </summary>
    Private bq_MIN_TERM_ACC_MASK(MIN_TERM_ARRAY_SIZE) As Integer, bq_MIN_TERM_ACC_BITS(MIN_TERM_ARRAY_SIZE) As Integer
    Public bq_MIN_TERM_CTR As Integer = 0
    ''' <summary>
    ''' Indexed by the XOR of two terms' bits; true only for a single set bit below 1024, so bit
    ''' patterns must fit in ten bits.
    ''' </summary>
    Private ONE_BIT_DIFF_ARRAY(1023) As Boolean
    ''' <summary>
    ''' Set bits of each 10-bit value, used to group terms by how many ones their bits hold.
    ''' </summary>
    Private COUNT_ONES_ARRAY(1023) As Integer
    Sub BEQ_MIN_INIT()
        Dim i As Integer
        For i = 0 To UBound(ONE_BIT_DIFF_ARRAY)
            ONE_BIT_DIFF_ARRAY(i) = False
        Next i
        ' Powers of two are the only XOR results where two patterns differ in exactly one
        ' position.
        ONE_BIT_DIFF_ARRAY(1) = True
        ONE_BIT_DIFF_ARRAY(2) = True
        ONE_BIT_DIFF_ARRAY(4) = True
        ONE_BIT_DIFF_ARRAY(8) = True
        ONE_BIT_DIFF_ARRAY(16) = True
        ONE_BIT_DIFF_ARRAY(32) = True
        ONE_BIT_DIFF_ARRAY(64) = True
        ONE_BIT_DIFF_ARRAY(128) = True
        ONE_BIT_DIFF_ARRAY(256) = True
        ONE_BIT_DIFF_ARRAY(512) = True
        For i = 0 To UBound(COUNT_ONES_ARRAY)
            COUNT_ONES_ARRAY(i) = 0
            For j = 0 To 15
                ' Counts how many of the 16 BIT_ARRAY entries share a set bit with i.
                If (i And SubMain.BIT_ARRAY(j)) <> 0 Then COUNT_ONES_ARRAY(i) = COUNT_ONES_ARRAY(i) + 1
            Next j
        Next i
        ' Resets the scratch state shared by the merge passes, so an earlier run leaves nothing
        ' behind.
        CHECK_MARK = False
        COUNT_INDEX1 = 0
        COUNT_INDEX2 = 0
        GROUP_1_FIRST = 0
        GROUP_1_LAST = 0
        GROUP_2_FIRST = 0
        GROUP_2_LAST = 0
        MAKE_SWAP = False
        ONES_CNT_PLUS_1 = 0
        UPDATE_MTA_FIRST = 0
        XOR_DATA = 0
        MASK_TEMP = 0
        BITS_TEMP = 0
    End Sub

    Private Function TT_WRK_EQUAL_TO_TT(ByRef bq_TRUTH_TABLE() As SByte, ByRef bq_TRUTH_TABLE_END As Integer) As Boolean
        Dim i As Integer, TT_WRK_EQUAL_TO_TT_RV As Boolean

        REM *************************************************
        REM return true if wrk tt equal's tt
        REM *************************************************
        TT_WRK_EQUAL_TO_TT_RV = True
        For i = 0 To bq_TRUTH_TABLE_END
            ' Rows holding Lx are don't cares and are skipped; every other row must match exactly,
            ' so one mismatch makes the result False.
            If bq_TRUTH_TABLE(i) <> Lx AndAlso TRUTH_TABLE_WRK(i) <> bq_TRUTH_TABLE(i) Then TT_WRK_EQUAL_TO_TT_RV = False
        Next i

        TT_WRK_EQUAL_TO_TT = TT_WRK_EQUAL_TO_TT_RV
    End Function

    ''' <summary>
    ''' For each term j, rebuilds the working table from every other term. If those terms alone
    ''' still reproduce the table, j is redundant and its check is cleared. Otherwise j covers a
    ''' required row that no other term covers, and it is kept as essential.
    ''' </summary>
    Private Sub FIND_ESSENTIAL_MIN_TERMS(ByRef bq_TRUTH_TABLE() As SByte, ByRef bq_TRUTH_TABLE_END As Integer)
        Dim i As Integer, k As Integer
        REM  then mark as essential (bq_MIN_TERM_CHECK(x)==True)
        For j = 1 To bq_MIN_TERM_CTR
            For i = 0 To bq_TRUTH_TABLE_END
                TRUTH_TABLE_WRK(i) = 0
            Next i

            For i = 1 To bq_MIN_TERM_CTR
                If j <> i Then
                    For k = 0 To bq_TRUTH_TABLE_END
                        ' Cover test: with bits 0100 and mask 1100, rows 0100, 0101, 0110 and 0111
                        ' all give zero after the XOR and mask.
                        If ((k Xor bq_MIN_TERM_BITS(i)) And bq_MIN_TERM_MASK(i)) = 0 Then TRUTH_TABLE_WRK(k) = 1
                    Next k
                End If
            Next i
            If TT_WRK_EQUAL_TO_TT(bq_TRUTH_TABLE, bq_TRUTH_TABLE_END) Then
                bq_MIN_TERM_CHECK(j) = False
            Else
                bq_MIN_TERM_CHECK(j) = True
            End If
        Next j

    End Sub
    ''' <summary>
    ''' Greedy step: among the unselected terms, marks the one that covers the most rows whose
    ''' TRUTH_TABLE_REM value is 1, meaning rows not yet covered.
    ''' </summary>
    Private Sub FIND_NEXT_AND_ADD(ByRef bq_TRUTH_TABLE_END As Integer)
        Dim one_cnt As Integer = 0
        Dim most_common As Integer = 0
        Dim most_common_idx As Integer = 0

        REM ******************************************************************************************
        REM   FIND REMAINING MIN TERM (CHECK==FALSE) with most 1's that are true with the rest
        REM    of the remaining (CHECK==FALSE)min terms.  then mark as essential (CHECK==TRUE)
        REM ******************************************************************************************
        For i = 1 To bq_MIN_TERM_CTR
            If bq_MIN_TERM_CHECK(i) = False Then
                one_cnt = 0
                For k = 0 To bq_TRUTH_TABLE_END
                    ' Only rows still marked 1 in TRUTH_TABLE_REM count, so rows already covered
                    ' by selected terms add nothing.
                    If (((k Xor bq_MIN_TERM_BITS(i)) And bq_MIN_TERM_MASK(i)) = 0) AndAlso TRUTH_TABLE_REM(k) = 1 Then one_cnt = one_cnt + 1
                Next k
            End If
            ' Because the comparison is strict, the earliest of several tied terms wins.
            If one_cnt > most_common Then
                most_common = one_cnt
                most_common_idx = i
            End If
        Next i
        bq_MIN_TERM_CHECK(most_common_idx) = True
    End Sub

    Private Sub SELECT_NON_ESSENTIAL_MIN_TERMS(ByRef bq_TRUTH_TABLE() As SByte, ByRef bq_TRUTH_TABLE_END As Integer)
        Dim i As Integer, k As Integer
        ' Each pass rebuilds coverage from the selected terms and, if the table is not yet
        ' matched, selects one more term.
        Do
            For i = 0 To bq_TRUTH_TABLE_END
                TRUTH_TABLE_WRK(i) = 0
            Next i
            ' TRUTH_TABLE_REM starts from the full table on each pass; the loop below then zeroes
            ' every row a selected term covers.
            Array.Copy(bq_TRUTH_TABLE, TRUTH_TABLE_REM, bq_TRUTH_TABLE_END + 1)
            REM  FOR ALL ESSENTIAL MIN TERMS
            REM  SET TRUTH_TABLE_WRK(x) equal to false
            REM  if a prime implicant de-asserts any not essentials min term
            REM  THEN REMOVE THAT ESSENTIAL FROM OUR TRUTH TABLE CHECK
            REM  THAT NEEDS TO BE GENERATED BY MARKING ESSENTIAL MIN TERM
            REM  TO FALSE
            REM  NOTE: IF all min terms are non-essential and allready
            REM  marked as false; then it is possible to have
            REM  min terms with the same mask setting as an essential min
            REM  term being marked as 'not el to essential
            REM  (i.e. " true with an essential")
            REM  true with essential(s)
            For i = 1 To bq_MIN_TERM_CTR
                REM  create onLy ESSENTIALS
                If bq_MIN_TERM_CHECK(i) Then
                    For k = 0 To bq_TRUTH_TABLE_END
                        If (((k Xor bq_MIN_TERM_BITS(i)) And bq_MIN_TERM_MASK(i)) = 0) Then
                            TRUTH_TABLE_WRK(k) = 1 : TRUTH_TABLE_REM(k) = 0
                        End If
                    Next k
                End If
            Next i
            REM *********************************************************
            REM   IF NO MIN TERMS ADDED WITHOUT MATCHING THE TT; QUIT
            REM *********************************************************
            If TT_WRK_EQUAL_TO_TT(bq_TRUTH_TABLE, bq_TRUTH_TABLE_END) Then Exit Do
            FIND_NEXT_AND_ADD(bq_TRUTH_TABLE_END)
        Loop
    End Sub

    ''' <summary>
    ''' Builds the merged form of term in_number and appends it to the accumulator, unless an
    ''' identical mask/bits pair is already there.
    ''' </summary>
    Private Sub UpDate_MIN_TERM_ACC(ByRef in_number As Integer)
        ' XOR_DATA holds the one bit where the pair differs, so this clears that bit from the
        ' mask. Example: bits 0101 and 0111 with mask 1111 give XOR_DATA 0010, mask 1101 and bits
        ' 0101.
        MASK_mta = bq_MIN_TERM_MASK(in_number) Xor XOR_DATA
        BITS_mta = bq_MIN_TERM_BITS(in_number) And MASK_mta
        ' Duplicates are looked for only from UPDATE_MTA_FIRST on, the entries added since the
        ' current ones-count group began.
        For i = UPDATE_MTA_FIRST To MTA_END
            If bq_MIN_TERM_ACC_MASK(i) = MASK_mta AndAlso bq_MIN_TERM_ACC_BITS(i) = BITS_mta Then
                Exit Sub
            End If
        Next i
        MTA_END = MTA_END + 1
        bq_MIN_TERM_ACC_MASK(MTA_END) = MASK_mta
        bq_MIN_TERM_ACC_BITS(MTA_END) = BITS_mta
    End Sub
    Private CHECK_MARK As Boolean, COUNT_INDEX1 As Integer
    Private COUNT_INDEX2 As Integer, GROUP_1_FIRST As Integer
    Private GROUP_1_LAST As Integer, GROUP_2_FIRST As Integer
    Private GROUP_2_LAST As Integer, MAKE_SWAP As Boolean
    Private ONES_CNT_PLUS_1 As Integer, UPDATE_MTA_FIRST As Integer
    Private XOR_DATA As Integer
    Private MASK_TEMP As Integer, BITS_TEMP As Integer
    Private BITS_mta As Integer, MASK_mta As Integer
    'QUICK MC_CLUSKEY
    Private Sub FIND_PRIME_IMPLICANTS(ByRef bq_SYMBOL_CTR As SByte)
        Dim group_2_found As Boolean
        CHECK_MARK = False
        ' Each pass merges every same-mask pair whose bits differ in one position. The pass
        ' repeats on the merged list until no pair merges.
        Do
            MTA_END = 0
            ' Bubble sort on the ones count of each term's bits, stopping early once a sweep makes
            ' no swap. Terms with equal counts end up contiguous, which GROUP_1_LAST =
            ' GROUP_2_FIRST - 1 relies on.
            For i = 1 To bq_MIN_TERM_CTR - 1
                MAKE_SWAP = False
                For j = 1 To bq_MIN_TERM_CTR - 1
                    COUNT_INDEX1 = bq_MIN_TERM_BITS(j) : COUNT_INDEX2 = bq_MIN_TERM_BITS(j + 1)
                    If COUNT_ONES_ARRAY(COUNT_INDEX1) > COUNT_ONES_ARRAY(COUNT_INDEX2) Then
                        MASK_TEMP = bq_MIN_TERM_MASK(j) : BITS_TEMP = bq_MIN_TERM_BITS(j) : bq_MIN_TERM_MASK(j) = bq_MIN_TERM_MASK(j + 1) : bq_MIN_TERM_BITS(j) = bq_MIN_TERM_BITS(j + 1) : bq_MIN_TERM_MASK(j + 1) = MASK_TEMP : bq_MIN_TERM_BITS(j + 1) = BITS_TEMP
                        MAKE_SWAP = True
                    End If
                Next j
                If MAKE_SWAP = False Then Exit For
            Next i
            ' i runs over ones counts 0 to bq_SYMBOL_CTR + 1, that is, up to the number of
            ' symbols, since bq_SYMBOL_CTR is the highest symbol index.
            For i = 0 To bq_SYMBOL_CTR + 1
                ONES_CNT_PLUS_1 = i + 1
                ' New accumulator entries for this group start after the current MTA_END, and the
                ' duplicate search begins there.
                UPDATE_MTA_FIRST = MTA_END + 1
                GROUP_1_FIRST = 0 : GROUP_2_FIRST = 0
                For k = 1 To bq_MIN_TERM_CTR
                    ' GROUP_1_FIRST settles on the first count-i term that has a count-(i+1) term
                    ' after it. If there is none, GROUP_2_FIRST stays 0 and the group is skipped.
                    If COUNT_ONES_ARRAY(bq_MIN_TERM_BITS(k)) = i Then
                        GROUP_1_FIRST = k
                        group_2_found = False
                        For j = k To bq_MIN_TERM_CTR
                            If COUNT_ONES_ARRAY(bq_MIN_TERM_BITS(j)) = ONES_CNT_PLUS_1 Then
                                GROUP_2_FIRST = j
                                group_2_found = True
                                Exit For
                            End If
                        Next j
                        If group_2_found Then Exit For
                    End If
                Next k
                For j = bq_MIN_TERM_CTR To 1 Step -1
                    ' GROUP_2_LAST is the last term with count i+1. It is not reset per i, but it
                    ' is used only when a count-(i+1) term was found.
                    If COUNT_ONES_ARRAY(bq_MIN_TERM_BITS(j)) = ONES_CNT_PLUS_1 Then GROUP_2_LAST = j : Exit For
                Next j
                If GROUP_1_FIRST <> 0 And GROUP_2_FIRST <> 0 Then
                    GROUP_1_LAST = GROUP_2_FIRST - 1
                    For j = GROUP_1_FIRST To GROUP_1_LAST
                        For k = GROUP_2_FIRST To GROUP_2_LAST
                            ' Only terms with identical masks can combine, because their free
                            ' positions must match.
                            If bq_MIN_TERM_MASK(j) = bq_MIN_TERM_MASK(k) Then
                                XOR_DATA = bq_MIN_TERM_BITS(j) Xor bq_MIN_TERM_BITS(k)
                                If ONE_BIT_DIFF_ARRAY(XOR_DATA) = True Then
                                    CHECK_MARK = True
                                    bq_MIN_TERM_CHECK(j) = True
                                    bq_MIN_TERM_CHECK(k) = True
                                    ' Both partners stay marked, so neither is carried forward on
                                    ' its own; the merged term is built from j and XOR_DATA.
                                    UpDate_MIN_TERM_ACC(j)
                                End If
                            End If
                        Next k
                    Next j
                End If
            Next i
            ' When no pair merged, every remaining term is a prime implicant and all checks are
            ' already False.
            If CHECK_MARK = False Then Exit Do
            CHECK_MARK = False : XOR_DATA = 0
            ' XOR_DATA is 0 here, so each unmerged term is copied to the accumulator unchanged.
            For i = 1 To bq_MIN_TERM_CTR
                If bq_MIN_TERM_CHECK(i) = False Then
                    UpDate_MIN_TERM_ACC(i)
                End If
            Next i
            ' The accumulator becomes the new term list, and the checks are cleared for the next
            ' merge pass.
            For i = 1 To MTA_END
                bq_MIN_TERM_MASK(i) = bq_MIN_TERM_ACC_MASK(i)
                bq_MIN_TERM_BITS(i) = bq_MIN_TERM_ACC_BITS(i)
                bq_MIN_TERM_CHECK(i) = False
            Next i
            bq_MIN_TERM_CTR = MTA_END
        Loop
    End Sub
    ''' <summary>
    ''' Runs the full minimization on the list built by BUILD_MIN_TERM_LIST_FROM_TRUTH_TABLE,
    ''' leaving selected terms with their masks and all others with mask 0.
    ''' </summary>
    Public Sub MINIMIZE_MIN_TERMS_Q_M(ByRef bq_SYMBOL_CTR As SByte, ByRef bq_TRUTH_TABLE() As SByte, ByRef bq_TRUTH_TABLE_END As Integer)

        REM *************************************************************
        REM Quine Mc Cluskey Minimization
        REM *************************************************************
        ReDim TRUTH_TABLE_WRK(bq_TRUTH_TABLE_END)
        ReDim TRUTH_TABLE_REM(bq_TRUTH_TABLE_END)
        FIND_PRIME_IMPLICANTS(bq_SYMBOL_CTR)
        FIND_ESSENTIAL_MIN_TERMS(bq_TRUTH_TABLE, bq_TRUTH_TABLE_END)
        SELECT_NON_ESSENTIAL_MIN_TERMS(bq_TRUTH_TABLE, bq_TRUTH_TABLE_END)
        For i = 1 To bq_MIN_TERM_CTR
            ' A zero mask is how callers tell that a term was not selected; SYN_QM_MINIMIZE skips
            ' such terms.
            If Not bq_MIN_TERM_CHECK(i) Then bq_MIN_TERM_MASK(i) = 0
        Next i

    End Sub
    ''' <summary>
    ''' Resets the term list and fills it with one fully specified term per row of the table that is
    ''' L1 or Lx.
    ''' </summary>
    Public Sub BUILD_MIN_TERM_LIST_FROM_TRUTH_TABLE(ByRef bq_SYMBOL_CTR As SByte, ByRef bq_TRUTH_TABLE() As SByte, ByRef bq_TRUTH_TABLE_END As Integer)
        Dim mask As Integer
        mask = 0
        REM **************************************************************
        REM   generate the mask to use on the 1's min terms
        REM **************************************************************
        bq_MIN_TERM_CTR = 0
        For i = 0 To bq_SYMBOL_CTR
            ' Marks every symbol position 0 to bq_SYMBOL_CTR as fixed in the starting mask.
            SET_BIT(i, mask)
        Next i
        REM *************************************************************
        REM  put min terms (1 or X) in min term array.  note X will be
        REM  addressed in minimization to use as much area as possible
        REM *************************************************************
        For i = 0 To bq_TRUTH_TABLE_END
            ' Don't-care rows are included so that merges can grow larger terms, while the
            ' covering checks do not require them to be covered.
            If bq_TRUTH_TABLE(i) = L1 Or bq_TRUTH_TABLE(i) = Lx Then
                bq_MIN_TERM_CTR = bq_MIN_TERM_CTR + 1 ' add one to position and set
                bq_MIN_TERM_MASK(bq_MIN_TERM_CTR) = mask
                bq_MIN_TERM_BITS(bq_MIN_TERM_CTR) = i
                bq_MIN_TERM_CHECK(bq_MIN_TERM_CTR) = False
            End If
        Next i
    End Sub
    ''' <summary>
    ''' For the SYN tool only, builds the truth table, minimizes it, and adds the OR width, the
    ''' widest AND and the number of inverted inputs to spec.
    ''' </summary>
    Public Sub SYN_QM_MINIMIZE(ByRef spec As SpecRecord_h.SpecRecord)
        Dim operator_internal As String, done As Boolean
        Dim cur_line As Integer = 0, opd_eqn As Boolean, inv_input_mask As Integer
        Dim function_name As String = "", function_name_1_active As Boolean, function_name_assign As String = ""
        Dim sort_symbol_order(20) As SByte, source_array(40) As SYN_SrcRecord_h.SrcRecord, symbol_array(20) As String
        Dim symbol_ctr As SByte = -1, truth_table_len As Integer, truth_table(1023) As SByte
        Dim truth_table_end As Integer, truth_table_status(1023) As Integer, found_next_label As Boolean
        Dim text_io_col As Integer = 1

        operator_internal = "" : done = False : opd_eqn = False : function_name_assign = "" : found_next_label = False

        ' Any runtime error jumps to the end, which can leave spec counts partly updated.
        On Error GoTo MinimizeAll_exit

        REM INITIALZE VARIABLES TO MINIMIZE
        REM ******************************************************************************************************************************
        BEQ_MIN_INIT()
        REM ASSEMBLE ALL OPERANDS FOUND IN THE EQUATIONS INTO 1 LINE AND MINIMIZE THE EXPRESSION TO A SOP EXPRESSION
        REM ******************************************************************************************************************************
        If spec.app = apptool.SYN Then 'NOT SSOLVE THEN
            ' BEQ_TT fills the symbol and truth-table locals passed ByRef here; the later steps
            ' use symbol_ctr, truth_table and truth_table_end from it.
            BEQ_TT.BUILD_SYMBOL_TABLE_TT(spec, operator_internal, cur_line, function_name, function_name_1_active, function_name_assign _
                                  , sort_symbol_order, source_array, symbol_array, symbol_ctr, text_io_col, truth_table, truth_table_end _
                                  , truth_table_status)

            REM CREATE TRUTH TABLES
            REM **********************************
            BEQ_TT.BUILD_TRUTH_TABLE_FROM_TT(spec, cur_line, function_name, function_name_1_active, sort_symbol_order, source_array, symbol_array _
                              , symbol_ctr, text_io_col, truth_table, truth_table_end, truth_table_status, False)

            REM IF VALID NO DON'T CARE VALUES OCCURED THEN MINIMIZE THE EQUATION
            REM ************************************************************************
            If BEQ_Main.CHECK_ALL_01X(truth_table, truth_table_end) <> "" Then Exit Sub
            REM ************************************************************************
            REM ALL ERRORS OUTPUTS FOUND MINIMIZE THE EQUATION  (SSction 5.6 <MINIMIZE_MIN_TERMS>)
            REM ************************************************************************
            BUILD_MIN_TERM_LIST_FROM_TRUTH_TABLE(symbol_ctr, truth_table, truth_table_end)
            MINIMIZE_MIN_TERMS_Q_M(symbol_ctr, truth_table, truth_table_end)

            REM  set result value
            REM **********************************
            For i = 1 To bq_MIN_TERM_CTR
                If bq_MIN_TERM_MASK(i) <> 0 Then
                    ' Collects the mask positions whose bit value is 0, the variables that appear
                    ' complemented. Example: mask 0101 with bits 0001 adds 0100.
                    inv_input_mask = inv_input_mask Or (bq_MIN_TERM_MASK(i) And (Not bq_MIN_TERM_BITS(i)))
                    ' Adds to whatever count spec already holds; this count is not reset here.
                    spec.or_input_count = spec.or_input_count + 1
                    ' cur_line is reused here as the literal count of this term.
                    cur_line = 0
                    For j = 15 To 0 Step -1
                        If bq_BIT_SET(j, bq_MIN_TERM_MASK(i)) Then cur_line = cur_line + 1
                    Next j
                    ' and_input_count keeps the largest literal count of any selected term.
                    If spec.and_input_count < cur_line Then spec.and_input_count = cur_line
                End If
            Next i
            ' Unlike the other two counts, this one is reset, then set to the number of distinct
            ' inverted variables.
            spec.inv_input_count = 0
            For i = 0 To 15
                If bq_BIT_SET(i, inv_input_mask) Then spec.inv_input_count = spec.inv_input_count + 1
            Next i
        Else
            Exit Sub
        End If
        Exit Sub
MinimizeAll_exit:
    End Sub
End Module
