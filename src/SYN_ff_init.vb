''' <summary>
''' Checks that a sequential OUT_SIGNAL can be built with or without flip-flop initialization.
''' Find_1st_OUT_SYNC_Clock_pos_edge stores the first qualifying clock edge tic in
''' first_out_sync_clk_edge_tic. Check_FF_Initialize_Conditions calls it before reading that field,
''' then reports problems through put_error.
''' </summary>
Module SYN_Ff_init

    ''' <summary>
    ''' Defaults to 1 when no edge is found, and is read only after Find_1st_OUT_SYNC_Clock_pos_edge
    ''' has run.
    ''' </summary>
    Dim first_out_sync_clk_edge_tic As Integer

    Public Function Pos_clk_edge(ByRef xstim As Integer, ByRef tic As Integer) As Boolean

        ' Compares tic with tic+1, so the caller passes tic at most Out_vector_length - 1.
        Return Source(xstim).Vector(tic) = L0 And Source(xstim).Vector(tic + 1) = L1 '$$$cp mod
    End Function 'Pos_clk_edge

    Private Function Neg_clk_edge(ByRef xstim As Integer, ByRef tic As Integer) As Boolean

        Return Source(xstim).Vector(tic) = L1 And Source(xstim).Vector(tic + 1) = L0 '$$$cp mod

    End Function 'Neg_clk_edge

    Private Sub Find_1st_OUT_SYNC_Clock_pos_edge()
        Dim execute_abort As Boolean = False
        Dim tic, stim As Integer
        first_out_sync_clk_edge_tic = 1 '     /* default */

        ' The earliest tic wins: a qualifying :clk input counts only on a 0-to-1 step, and when
        ' there are no :clk inputs at all, a rise or fall of any input counts. Example: with no
        ' clocks, an input reading 0 then 1 at tics 4 and 5 sets the field to 4.
        For tic = 1 To Out_vector_length - 1
            For stim = xstimFirst To xstimLast
                If Source(stim).Signal_type = Signal_type_type.clk And Xstim_qualifies_as_calnelio_Output_clk(stim) Then '  /* an actual good :clk */
                    If Not Pos_clk_edge(stim, tic) Then Continue For  '$$$mod '$$$cp mod
                    first_out_sync_clk_edge_tic = tic
                    execute_abort = True
                    Exit For

                ElseIf IN_SIGNAL_clk_type_count = 0 AndAlso _
                (Pos_clk_edge(stim, tic) Or Neg_clk_edge(stim, tic)) Then  '$$$cp if mod

                    first_out_sync_clk_edge_tic = tic
                    execute_abort = True
                    Exit For

                End If
            Next stim
            If execute_abort Then Exit For
        Next tic

    End Sub 'Find_1st_OUT_SYNC_Clock_pos_edge


    Public Sub Check_FF_Initialize_Conditions(ByRef spec As SpecRecord)
        Dim tic, stim As Integer

        Dim str As String

        Dim x_search_complete, x_found As Boolean


        x_search_complete = True
        x_found = False

        ' Slot 10 is the primitive number that Insert_calnelio inserts.
        If Parts_list_Initial_Primitive_flag(calnelio, 0) = 1 Then
            ' With the calnelio primitive in use and no initialization, there must be at least two
            ' inputs and not all of them clocks; without that primitive, two inputs are needed in
            ' any case.
            If Not FF_Initialize_SW Then
                If Xstim_count < 2 Then
                    str = "With less than (2) active IN_SIGNALs, flip-flops must be initialized"

                    put_error(str)
                End If

                If IN_SIGNAL_clk_type_count > 0 And Xstim_count = IN_SIGNAL_clk_type_count Then

                    str = "With only :clk-type IN_SIGNALs, flip-flops must be initialized"
                    put_error(str)
                End If

            End If 'not FF_Initialize_SW 
        ElseIf Xstim_count < 2 Then
            sy_put_line_mgr(" At least (2) active non-clk-type IN_SIGNALs are needed")

            str = " for a Sequential circuit w/o flip-flop parts"
            put_error(str)

        End If ' FF primitive used 

        Call Find_1st_OUT_SYNC_Clock_pos_edge()

        x_found = False 'initialization

        ' x_found becomes True if the OUT_SIGNAL is Lx at any tic from 1 through the first edge
        ' tic; the scan stops at the first such tic that has no Lx input, after x_found is already
        ' set.
        For tic = 1 To first_out_sync_clk_edge_tic
            If Source(OUT_sig).Vector(tic) = Lx Then
                x_found = True
                x_search_complete = False '$$$7.10.11
                For stim = xstimFirst To xstimLast
                    If Source(stim).Vector(tic) = Lx Then
                        x_search_complete = True
                        Exit For
                    End If
                Next stim
                If x_search_complete = False Then
                    Exit For
                End If
            End If '(x found in the OUT_SIGNAL)
        Next tic

        ' The OUT_SYNChronous, no-initialization error is raised only when that range holds no Lx
        ' output at all.
        If OUT_Synchronous_SW Then
            If Not FF_Initialize_SW Then
                If x_found = False Then

                    sy_put_line_mgr(" With OUT_SYNChronous & NO_FF_INItialization, the OUT_SIGNAL must be")

                    sy_put_line_mgr(" all x's thru time tic " & first_out_sync_clk_edge_tic & " or later...")
                    str = "(at least until one or more edges of a valid :clk signal)"
                    put_error(str)  '$$$cp mod

                End If 'if not x_found
            End If
        End If

    End Sub 'Check_FF_Initialize_Conditions

End Module 'SYN_Ff_init
