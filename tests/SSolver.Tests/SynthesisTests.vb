''' <summary>
''' Drives the synthesis window that the engine reports to. This is the My.Forms default instance,
''' shared by every test of the class. Each test disposes it at the end, so the next one gets a new
''' default instance. The constructor turns on Boolean equations, so solutions are listed as
''' equations. Run replaces the spec only when one is given and clicks Go. Signals wraps signal
''' lines in IN_OUT_SIGNALS and END_OF_SPEC.
''' </summary>
Public Class SynthesisTests
    ''' <summary>
    ''' The window that the engine reports to (SYN_Get_word.vb writes its txtResult).
    ''' </summary>
    Private ReadOnly frm As frmSynWindow = Global.SSolver.My.MyProject.Forms.frmSynWindow

    Sub New()
        Start()
        frm.Show()
        frm.cbBooleanEqn.Checked = True
    End Sub

    Private Function Run(Optional spec As String = Nothing) As String
        If spec IsNot Nothing Then frm.txtEquation.Text = spec
        Return Go(frm)
    End Function

    Private Shared Function Signals(ParamArray lines() As String) As String
        Return "IN_OUT_SIGNALS" & vbCrLf & String.Join(vbCrLf, lines) & vbCrLf & "END_OF_SPEC"
    End Function

    ''' <summary>
    ''' C is 1 exactly where A and B differ, so this is the XOR table.
    ''' </summary>
    Private Shared ReadOnly XOR_signals As String = Signals("A 0101;", "B 0011;", "C 0110;")

    <Fact>
    Public Sub Go_on_the_template_spec_reports_its_solution_with_waveforms()
        Dim result As String = Run()
        Assert.Contains("(1) C = A and B;", result)
        Assert.Contains("circuit output", result)
        Assert.Contains("(1) solution found", result)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub A_spec_the_parts_cannot_meet_reports_no_solutions()
        Assert.Contains("No solutions found", Run("PARTS inv and=0" & vbCrLf & Signals("A 0101;", "B 0011;", "C 0001;")))
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub An_option_changed_after_a_run_simulates_the_stored_solutions_again()
        frm.cbBooleanEqn.Checked = False
        Assert.DoesNotContain("C = A and B;", Run())
        ' The counter is above zero after a search but zero after the option change. This shows
        ' that the change redisplays the stored solutions without a new search.
        Assert.True(Visit_circuit_Count > 0)
        frm.cbBooleanEqn.Checked = True
        Assert.Equal(0, Visit_circuit_Count)
        Assert.Contains("(1) C = A and B;", frm.txtResult.Text)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub A_combinational_circuit_is_found_and_meets_the_spec()
        ' Y follows A while S is 0 and B while S is 1: the first four tics come from A (0101), the
        ' last four from B (0011), giving 01010011.
        Dim result As String = Run("PARTS inv and or" & vbCrLf & Signals("A 01010101;", "B 00110011;", "S 00001111;", "Y 01010011;"))
        Assert.Contains("(1) Y = (A and not S) or (B and S);", result)
        Assert.Contains("(1) solution found", result)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub Sequential_circuits_are_found_a_latch_and_a_toggle_flip_flop()
        ' The x in the first tic leaves Q unspecified before S first sets it.
        Assert.Contains("Q = R nor (S nor Q);", Run("PARTS nor=2" & vbCrLf & Signals("S 0100000;", "R 0000100;", "Q x111000;")))
        ' One AND and one OR hold a state through a loop with no inversion.
        Assert.Contains("Q = S or (R and Q);", Run("PARTS and=1 or=1 inv=0" & vbCrLf & Signals("S 01000100;", "R 01101110;", "Q 01100110;")))
        ' Q toggles on every second tic, which the flip-flop reproduces when its own output is
        ' inverted back into its first input.
        Assert.Contains("(1) Q = calnelio(not Q, CK);", Run("PARTS calnelio inv" & vbCrLf & Signals("CK:clk 01010101;", "Q 01100110;")))
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub Identical_parts_are_not_reported_in_both_orders()
        ' Four NANDs can form an XOR in interchangeable arrangements. The count must still be one
        ' solution, so swapped copies of the same parts are reported once.
        Dim result As String = Run("PARTS nand=4 inv=0" & vbCrLf & XOR_signals)
        Assert.Contains("(1) solution found", result)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub The_search_stops_with_a_full_queue_and_reports_no_combinational_loop()
        ' With no limit on NAND gates, the search stops once 10 solutions are found, and exactly
        ' 10 equations must be printed.
        Dim result As String = Run("PARTS nand" & vbCrLf & XOR_signals)
        Assert.Contains("Circuit design stopped - (10) solutions found", result)
        Dim equations = Text.RegularExpressions.Regex.Matches(result, "\(\d+\) C = (.*);")
        Assert.Equal(10, equations.Count)
        For Each equation As Text.RegularExpressions.Match In equations
            ' No equation body may contain the output C or any digit, so no solution feeds C back
            ' into itself.
            Assert.Matches("^[^0-9C]+$", equation.Groups(1).Value)
        Next
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub A_flip_flop_whose_clock_and_clear_are_held_high_is_not_reported()
        Dim result As String = Run("PARTS calnelio_cp inv" & vbCrLf & Signals("CK:clk 01010101;", "Q 01100110;"))
        Assert.Contains("Q = calnelio_cp(not Q, CK, '1', '1');", result)
        ' The one reported form holds two '1' constants. A variant with three '1' arguments after
        ' the first must not appear.
        Assert.DoesNotMatch("calnelio_cp\([^,]*, '1', '1', '1'\)", result)
        frm.Dispose()
    End Sub
End Class
