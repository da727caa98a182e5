' Tracks, for each column of the permutation, a bitmask per part of which parts feed it, and
' rejects a Next_number whose connection would close a loop. Circuit_has_an_ILLEGAL_Feedback_loop
' first fills column Curr_column of PN (and, when DFFs are present, aSyn and dF) from column
' Curr_column - 1, once per column as marked by Upstream_list_computed. It then looks for the bit
' of the part owning the input pin at Next_column in the candidate part's mask. Columns must be
' filled in ascending order, so the previous column's masks already exist.
Option Strict Off
Option Explicit On
Module SYN_Vis_ok6

#Region " Functions "
	
    '
    ' *************************************************************************************************************************************
    ' Public Function Circuit_has_an_ILLEGAL_Feedback_loop()
    ' *************************************************************************************************************************************
    '
    Private curr_input_part_number_bit As Integer = 0

    Private curr_src_part_number As Integer = 0

    Private next_input_part_number_bit As Integer = 0

    Private PNsrc As Integer = 0

    Private prev_column As Integer = 0

    Public Function Circuit_has_an_ILLEGAL_Feedback_loop() As Boolean
        Dim i1 As Integer

        ' Masks for a column are built only once; later calls for the same Curr_column skip
        ' straight to the test below.
        If Not Upstream_list_computed(Curr_column) Then
            prev_column = Curr_column - 1
            ' An Xstim source adds no part dependencies, so every mask is copied unchanged from
            ' the previous column.
            If Perm_number(Curr_column) <= xstimLast Then
                If Sequential_Circuit_with_DFFs = False Then
                    ' Sequential Circuit with CALNELIO = 0
                    For i1 = 1 To Input_pin(Curr_column).Part_number
                        PN(i1, Curr_column) = PN(i1, prev_column)
                    Next i1
                Else
                    ' Sequential Circuit with DFFs > 0
                    For i1 = 1 To Input_pin(Curr_column).Part_number
                        PN(i1, Curr_column) = PN(i1, prev_column)
                        aSyn(i1, Curr_column) = aSyn(i1, prev_column)
                        dF(i1, Curr_column) = dF(i1, prev_column)
                    Next i1
                End If
            Else
                curr_input_part_number_bit = Input_pin(Curr_column).Part_number_bit
                ' Part numbers follow the Xstim numbers, so subtracting xstimLast gives the row in
                ' PN; with xstimLast = 5, Perm_number 8 is row 3.
                curr_src_part_number = Perm_number(Curr_column) - xstimLast
                PNsrc = PN(curr_src_part_number, prev_column)
                For i1 = 1 To Input_pin(Curr_column).Part_number
                    ' Only parts whose mask already holds the bit of the part owning the current
                    ' pin are affected by the new connection; all others copy through.
                    If (PN(i1, prev_column) And curr_input_part_number_bit) = 0 Then
                        PN(i1, Curr_column) = PN(i1, prev_column)
                        If Sequential_Circuit_with_DFFs Then
                            aSyn(i1, Curr_column) = aSyn(i1, prev_column)
                            dF(i1, Curr_column) = dF(i1, prev_column)
                        End If
                    Else
                        ' Such a part inherits everything that feeds the source; a previous mask
                        ' of 0101 and a PNsrc of 0010 give 0111.
                        PN(i1, Curr_column) = (PN(i1, prev_column) Or PNsrc)
                        If Sequential_Circuit_with_DFFs Then
                            ' Connections through a D pin are not merged into aSyn, so aSyn keeps
                            ' only the paths that bypass D pins.
                            If Input_pin(Curr_column).Pin_name = Pin_name_type.d_pin Then
                                aSyn(i1, Curr_column) = aSyn(i1, prev_column)
                            Else
                                If (aSyn(i1, prev_column) And curr_input_part_number_bit) = 0 Then
                                    aSyn(i1, Curr_column) = aSyn(i1, prev_column)
                                Else
                                    aSyn(i1, Curr_column) = aSyn(i1, prev_column) Or aSyn(curr_src_part_number, prev_column)
                                End If
                            End If
                            ' dF is merged whatever the pin name.
                            If (dF(i1, prev_column) And curr_input_part_number_bit) = 0 Then
                                dF(i1, Curr_column) = dF(i1, prev_column)
                            Else
                                dF(i1, Curr_column) = (dF(i1, prev_column) Or dF(curr_src_part_number, prev_column))
                            End If
                        End If
                    End If
                Next i1
            End If

            Upstream_list_computed(Curr_column) = True

        End If

        ' Only part numbers can close a loop; Xstim and lower numbers skip the test.
        If Next_number >= partFirst Then
            next_input_part_number_bit = Input_pin(Next_column).Part_number_bit
            ' A set bit means the candidate part already depends on the part whose input pin it
            ' would drive.
            If (PN(Next_number - xstimLast, Curr_column) And next_input_part_number_bit) <> 0 Then
                ' In a combinational circuit, any such loop fails.
                If Combinational_Circuit Then
                    Return True ' Illegal feedback loop detected - FAIL part
                End If
                ' A loop entering a D pin passes this check; on any other pin, it fails when the
                ' bit is also set in aSyn.
                If (Input_pin(Next_column).Pin_name <> Pin_name_type.d_pin) Then
                    If (aSyn(Next_number - xstimLast, Curr_column) And next_input_part_number_bit) <> 0 Then
                        Return True
                    End If
                End If
                ' On calnelio pins with fewer than 4 inputs, a loop also recorded in dF fails.
                If Input_pin(Next_column).Primitive = calnelio Then
                    ' SPECIAL CASE: SRFF (SR Flipflop)
                    ' 3) s = 0, r = 1, q(t+1) = 0
                    ' 4) s = 1, r = 1, q(t+1) - Feedback loop
                    ' This feedback condition is ILLEGAL.
                    If Input_pin(Next_column).Input_count < 4 Then
                        If (dF(Next_number - xstimLast, Curr_column) And next_input_part_number_bit) <> 0 Then
                            Return True
                        End If
                    End If
                End If
            End If
        End If

        Return False

    End Function
	
#End Region
	
End Module
