''' <summary>
''' Drives the simulation window. Each test gets a fresh window that is shown before any option is
''' set. Run either keeps the template spec or replaces it, clicks Go, and disposes the window. The
''' tests cover the template's verdict, a mismatch report when the netlist is altered, and the
''' equation and circuit drawings for a plain gate and for a flip-flop fed back through an inverter.
''' </summary>
Public Class SimulationTests
    Private ReadOnly frm As New frmSimWindow

    Sub New()
        Start()
        frm.Show()
    End Sub

    Private Function Run(Optional spec As String = Nothing) As String
        If spec IsNot Nothing Then frm.txtEquation.Text = spec
        Run = Go(frm)
        frm.Dispose()
    End Function

    <Fact>
    Public Sub The_template_spec_meets_its_specification()
        Dim result As String = Run()
        Assert.Contains("and_3  0001;  circuit output", result)
        Assert.Contains("Circuit Output meets the Input specification", result)
    End Sub

    <Fact>
    Public Sub A_wrong_netlist_is_reported_as_not_meeting_it()
        ' Only the part name in the template's PARTS line changes, from and to or, so the same
        ' inputs now yield an output that differs from the specified one.
        Dim result As String = Run(Replace(frm.txtEquation.Text, "and  output", "or  output"))
        Assert.Contains("Output mismatch at tic 2", result)
        Assert.DoesNotContain("meets the Input specification", result)
    End Sub

    <Fact>
    Public Sub Boolean_equation_and_logic_circuit_show_the_and_gate()
        frm.cbBooleanEqn.Checked = True
        frm.cbLogicCircuit.Checked = True
        Dim result As String = Run()
        Assert.Contains("(1) C = A and B;", result)
        Assert.Contains(" A│and│   C", result)
        Assert.Contains(" B│   │", result)
    End Sub

    <Fact>
    Public Sub A_flip_flop_fed_back_through_an_inverter_draws_and_completes()
        frm.cbBooleanEqn.Checked = True
        frm.cbLogicCircuit.Checked = True
        ' The Q column toggles on every second tic, which the flip-flop with its output inverted
        ' back into its first input must reproduce.
        Dim result As String = Run("PARTS calnelio inv output" & vbCrLf & "NETLIST 3,1 2 2" & vbCrLf & "OPTIONS waveform_1" & vbCrLf & "IN_OUT_SIGNALS" & vbCrLf & "CK:clk 01010101;" & vbCrLf & "Q 10011001;" & vbCrLf & "END_OF_SPEC")
        Assert.Contains("Q = calnelio(not Q, CK);", result)
        Assert.Contains(" Q│inv│      3│d Q│   Q", result)
        Assert.Contains("Circuit Output meets the Input specification", result)
    End Sub
End Class
