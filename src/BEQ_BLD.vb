''' <summary>
''' Turns the right-hand side of a Boolean equation into a truth table with one SByte (0 or 1) per
''' row, from 0 to bq_TRUTH_TABLE_END. EQUATION_TRUTH_TABLE reads one word at a time and keeps two
''' accumulators: a product of and/nand operands and a sum of or/nor/xor/xnor terms. Because of
''' this, the and-class operators bind tighter, and each class is applied left to right. Variables
''' become columns through BUILD_SYMBOL_TRUTH_TABLE. Parenthesised groups become operands through a
''' recursive call. BUILD_TRUTH_TABLE_FROM_EQN skips to the "=" and hands back the result.
''' </summary>
Module BEQ_BLD

    ''' <summary>
    ''' Row j gets 1 when bq_BIT_SET finds the symbol's index bit set in j, so a symbol's position
    ''' in bq_SYMBOL_ARRAY decides which bit of the row number its column follows.
    ''' </summary>
    Private Sub BUILD_SYMBOL_TRUTH_TABLE(ByRef SYMBOL_TRUTH_TABLE() As SByte, _
                           ByRef bq_NEXT_WORD As String, _
                           ByRef bq_SYMBOL_ARRAY() As String, _
                           ByRef bq_SYMBOL_CTR As SByte, _
                           ByRef bq_TRUTH_TABLE_END As Integer)


        Dim j As Integer
        Dim index As Integer
        'Build TRUTH_TABLE for symbol which is in bq_NEXT_WORD
        '-----------------------------------------------------------
        'Initial truth table to all zeroes
        For j = 0 To UBound(SYMBOL_TRUTH_TABLE)
            ' The clear is needed because the loop below writes only 1s, and the caller reuses
            ' this array for every operand, possibly complemented in place.
            SYMBOL_TRUTH_TABLE(j) = 0
        Next j

        'Search for variable in next word in symbol array
        For j = 0 To bq_SYMBOL_CTR
            ' The comparison is exact string equality. When no entry matches, index keeps its
            ' initial 0, so the first symbol's column is produced.
            If bq_NEXT_WORD = bq_SYMBOL_ARRAY(j) Then
                index = j
                Exit For
            End If
        Next j

        'point to correct truth table for this symbol
        For j = 0 To bq_TRUTH_TABLE_END
            If bq_BIT_SET(index, j) Then SYMBOL_TRUTH_TABLE(j) = 1

        Next

    End Sub

    ''' <summary>
    ''' NOT_OPERATOR is ByRef and is cleared here, so a pending "not" affects only the operand right
    ''' after it. Example for "a nand b" on the row a=1, b=1: the accumulator starts at 1, and "a"
    ''' under the initial "and" gives 1. Then "b" under "nand" gives 1 And 1 = 1, and the flip gives
    ''' 0.
    ''' </summary>
    Private Sub APPLY_OPERATOR_PRI_1_2(ByRef NOT_OPERATOR As Boolean, _
        ByRef OPERATOR_PRI_2 As String, _
        ByRef TRUTH_TABLE_PRI_2() As SByte, _
        ByRef SYMBOL_TRUTH_TABLE() As SByte, _
        ByRef bq_TRUTH_TABLE_END As Integer)


        Dim j As Integer

        If NOT_OPERATOR Then
            For j = 0 To bq_TRUTH_TABLE_END
                ' 1 Xor x swaps 0 and 1 in place, in either the caller's symbol table or the array
                ' returned for a nested group.
                SYMBOL_TRUTH_TABLE(j) = 1 Xor SYMBOL_TRUTH_TABLE(j)
            Next
            NOT_OPERATOR = False
        End If

        If OPERATOR_PRI_2 = "and" Or OPERATOR_PRI_2 = "nand" Then
            For j = 0 To bq_TRUTH_TABLE_END
                TRUTH_TABLE_PRI_2(j) = TRUTH_TABLE_PRI_2(j) And SYMBOL_TRUTH_TABLE(j)
            Next j
        End If

        ' The flip covers the whole product so far. OPERATOR_PRI_2 stays "nand" until the next
        ' operator changes it, so a later operand in the same product is ANDed in and flipped
        ' again.
        If OPERATOR_PRI_2 = "nand" Then
            For j = 0 To bq_TRUTH_TABLE_END
                TRUTH_TABLE_PRI_2(j) = 1 Xor TRUTH_TABLE_PRI_2(j)
            Next
        End If

    End Sub 'APPLY_OPERATOR

    ''' <summary>
    ''' The caller stores the new or-class operator only after this call, so each such operator is
    ''' applied when the next one, or the end of the group, is reached. Example "a nor b" on the row
    ''' a=0, b=1: at "nor" the sum becomes 0 Or 0 = 0. At the end it becomes 1 Or 0 = 1, and the
    ''' flip gives 0.
    ''' </summary>
    Private Sub APPLY_OPERATOR_PRI_3(ByRef OPERATOR_PRI_2 As String, _
          ByRef OPERATOR_PRI_3 As String, _
          ByRef TRUTH_TABLE_PRI_2() As SByte, _
          ByRef TRUTH_TABLE_PRI_3() As SByte, _
          ByRef bq_TRUTH_TABLE_END As Integer)


        Dim j As Integer

        If (OPERATOR_PRI_3 = "or" Or OPERATOR_PRI_3 = "nor") Then
            For j = 0 To bq_TRUTH_TABLE_END
                TRUTH_TABLE_PRI_3(j) = TRUTH_TABLE_PRI_2(j) Or TRUTH_TABLE_PRI_3(j)
            Next
        ElseIf OPERATOR_PRI_3 = "xor" Or OPERATOR_PRI_3 = "xnor" Then
            For j = 0 To bq_TRUTH_TABLE_END
                TRUTH_TABLE_PRI_3(j) = TRUTH_TABLE_PRI_2(j) Xor TRUTH_TABLE_PRI_3(j)
            Next j
        End If

        ' The whole sum so far is complemented, so "a or b nor c" gives not((a or b) or c).
        If OPERATOR_PRI_3 = "nor" Or OPERATOR_PRI_3 = "xnor" Then
            For j = 0 To bq_TRUTH_TABLE_END
                TRUTH_TABLE_PRI_3(j) = 1 Xor TRUTH_TABLE_PRI_3(j)
            Next j
        End If

        ' Ones are the identity for And, so the next product starts fresh instead of carrying the
        ' previous term into it.
        For j = 0 To UBound(TRUTH_TABLE_PRI_2) 'set TRUTH_TABLE_PRI_2 all ones
            TRUTH_TABLE_PRI_2(j) = 1
        Next j
        OPERATOR_PRI_2 = "and"

    End Sub 'APPLY_OPERATOR


    ''' <summary>
    ''' Words are shared ByRef with the recursive calls through bq_NEXT_Eqn_spec and bq_NEXT_WORD.
    ''' The words a nested call consumes, up to its closing ")", are therefore not seen again here.
    ''' Each call allocates its own accumulators of bq_TRUTH_TABLE_END + 1 entries.
    ''' </summary>
    Private Function EQUATION_TRUTH_TABLE(ByRef bq_BOOLEAN_OPERATOR_INTERNAL As String, _
            ByRef bq_ERROR_COUNT As Integer, _
            ByRef bq_NEXT_Eqn_spec As SpecRecord, _
            ByRef bq_NEXT_WORD As String, _
            ByRef bq_SYMBOL_ARRAY() As String, _
            ByRef bq_SYMBOL_CTR As SByte, _
            ByRef bq_text_io_col As Integer, _
            ByRef bq_TRUTH_TABLE_END As Integer) As SByte()

        Dim j As Integer
        Dim NOT_DETECTED As Boolean = False
        Dim OPERATOR_PRI_2 As String = "and"
        Dim OPERATOR_PRI_3 As String = "or"
        Dim SYMBOL_TRUTH_TABLE(bq_TRUTH_TABLE_END) As SByte
        Dim TRUTH_TABLE_PRI_2(bq_TRUTH_TABLE_END) As SByte
        Dim TRUTH_TABLE_PRI_3(bq_TRUTH_TABLE_END) As SByte

        NOT_DETECTED = False
        OPERATOR_PRI_2 = "and"
        OPERATOR_PRI_3 = "or"
        'Reset TRUTH_TABLE_PRI_2 to 1
        For j = 0 To UBound(TRUTH_TABLE_PRI_2)
            TRUTH_TABLE_PRI_2(j) = 1
        Next
        'Reset TRUTH_TABLE_PRI_3 to 0
        For j = 0 To UBound(TRUTH_TABLE_PRI_3)
            TRUTH_TABLE_PRI_3(j) = 0
        Next j

        Do  'start here loop
            'first get next operator or variable
            bq_GET_NEXT_WORD(bq_NEXT_Eqn_spec, bq_BOOLEAN_OPERATOR_INTERNAL, bq_ERROR_COUNT, bq_NEXT_WORD, bq_text_io_col, False, _
                      True) 'negative literals are treated as two words: e.g. "not a"

            'Is it an operator or a word? 
            If BOOLEAN_OPERATOR(bq_NEXT_WORD, bq_BOOLEAN_OPERATOR_INTERNAL) Then
                'next word is a Boolean operator
                If bq_BOOLEAN_OPERATOR_INTERNAL = "not" Then
                    'need to complement next operand only if there are two nots in a row, cancel eachother
                    NOT_DETECTED = Not NOT_DETECTED
                ElseIf bq_BOOLEAN_OPERATOR_INTERNAL = "and" Or bq_BOOLEAN_OPERATOR_INTERNAL = "nand" Then
                    OPERATOR_PRI_2 = bq_BOOLEAN_OPERATOR_INTERNAL
                ElseIf bq_BOOLEAN_OPERATOR_INTERNAL = "or" Or bq_BOOLEAN_OPERATOR_INTERNAL = "nor" Or bq_BOOLEAN_OPERATOR_INTERNAL = "xor" Or bq_BOOLEAN_OPERATOR_INTERNAL = "xnor" Then
                    ' The finished product must be folded in under the previous or-class operator
                    ' before that operator is replaced.
                    APPLY_OPERATOR_PRI_3(OPERATOR_PRI_2, OPERATOR_PRI_3, TRUTH_TABLE_PRI_2, TRUTH_TABLE_PRI_3, bq_TRUTH_TABLE_END)
                    OPERATOR_PRI_3 = bq_BOOLEAN_OPERATOR_INTERNAL
                End If
            Else
                If Left$(bq_NEXT_WORD, 1) = ")" Or Left$(bq_NEXT_WORD, 1) = ";" Then
                    Exit Do       'Exit when no more variables
                ElseIf Left$(bq_NEXT_WORD, 1) = "(" Then
                    ' The group's table is treated as a single operand, so a "not" before "("
                    ' complements the whole group.
                    SYMBOL_TRUTH_TABLE = EQUATION_TRUTH_TABLE(bq_BOOLEAN_OPERATOR_INTERNAL, _
                                                              bq_ERROR_COUNT, _
                                                              bq_NEXT_Eqn_spec, _
                                                              bq_NEXT_WORD, _
                                                              bq_SYMBOL_ARRAY, _
                                                              bq_SYMBOL_CTR, _
                                                              bq_text_io_col, _
                                                              bq_TRUTH_TABLE_END)
                    APPLY_OPERATOR_PRI_1_2(NOT_DETECTED, OPERATOR_PRI_2, TRUTH_TABLE_PRI_2, SYMBOL_TRUTH_TABLE, bq_TRUTH_TABLE_END)
                Else
                    'next word is a variable in the input specification 

                    BUILD_SYMBOL_TRUTH_TABLE(SYMBOL_TRUTH_TABLE, _
                           bq_NEXT_WORD, _
                           bq_SYMBOL_ARRAY, _
                           bq_SYMBOL_CTR, _
                           bq_TRUTH_TABLE_END)

                    APPLY_OPERATOR_PRI_1_2(NOT_DETECTED, OPERATOR_PRI_2, TRUTH_TABLE_PRI_2, SYMBOL_TRUTH_TABLE, bq_TRUTH_TABLE_END)

                End If
            End If

        Loop 'LOOP

        'fix up last variable
        APPLY_OPERATOR_PRI_3(OPERATOR_PRI_2, OPERATOR_PRI_3, TRUTH_TABLE_PRI_2, TRUTH_TABLE_PRI_3, bq_TRUTH_TABLE_END)

        ' The result is the TRUTH_TABLE_PRI_3 array itself. The writes below go to the other local
        ' arrays and leave it unchanged.
        EQUATION_TRUTH_TABLE = TRUTH_TABLE_PRI_3

        SYMBOL_TRUTH_TABLE(bq_TRUTH_TABLE_END) = 0     'clear out 2^number_of_vars+1 bit
        TRUTH_TABLE_PRI_2(bq_TRUTH_TABLE_END) = 0      'clear out 2^number_of_vars+1 bit

    End Function

    ''' <summary>
    ''' BEQ passes one variable as both spec and bq_NEXT_Eqn_spec. As both are ByRef, they then name
    ''' one record, so the scan to "=" also places the evaluator after the "=".
    ''' </summary>
    Sub BUILD_TRUTH_TABLE_FROM_EQN(ByRef spec As SpecRecord, _
                                  ByRef bq_BOOLEAN_OPERATOR_INTERNAL As String, _
                                  ByRef bq_ERROR_COUNT As Integer, _
                                  ByRef bq_NEXT_Eqn_spec As SpecRecord, _
                                  ByRef bq_NEXT_WORD As String, _
                                  ByRef bq_SYMBOL_ARRAY() As String, _
                                  ByRef bq_SYMBOL_CTR As SByte, _
                                  ByRef bq_text_io_col As Integer, _
                                  ByRef bq_TRUTH_TABLE() As SByte, _
                                  ByRef bq_TRUTH_TABLE_END As Integer)


        NEXT_WORD_ONE_ACTIVE(spec, bq_BOOLEAN_OPERATOR_INTERNAL, bq_ERROR_COUNT, bq_NEXT_WORD, bq_text_io_col)

        'Find next "=" sign in specification
        While Not spec.end_of_string
            ' Characters are consumed up to and including the first "=". Without one, the loop
            ' stops at the end of the string.
            If GET_NEXT_CHAR(spec, True, False, True, False) = "=" Then
                Exit While
            End If
        End While

        ' The ByRef assignment replaces the caller's array, whose length becomes
        ' bq_TRUTH_TABLE_END + 1.
        bq_TRUTH_TABLE = EQUATION_TRUTH_TABLE(bq_BOOLEAN_OPERATOR_INTERNAL, _
                                              bq_ERROR_COUNT, _
                                              bq_NEXT_Eqn_spec, _
                                              bq_NEXT_WORD, _
                                              bq_SYMBOL_ARRAY, _
                                              bq_SYMBOL_CTR, _
                                              bq_text_io_col, _
                                              bq_TRUTH_TABLE_END)

    End Sub

    ' BIT MANIPULATION  SUBROUTINES

    Sub SET_BIT(ByRef bit_number As Integer, _
                ByRef target As Integer)
        target = target Or BIT_ARRAY(bit_number)
    End Sub



    ''' <summary>
    ''' BUILD_SYMBOL_TRUTH_TABLE passes the symbol index as bit_number and the row number as target.
    ''' The same BIT_ARRAY mask is used as in SET_BIT.
    ''' </summary>
    Function bq_BIT_SET(ByRef bit_number As Integer, _
                        ByRef target As Integer) As Boolean
        'Returns true if bit is set to 1, otherwise 0
        bq_BIT_SET = (target And BIT_ARRAY(bit_number)) <> 0
    End Function

End Module 'BEQ_BLD
