Public Class CommandLineTests
    ''' <summary>
    ''' Writes the spec beside the program, runs SSolver.exe with the arguments and returns what it
    ''' prints.
    ''' </summary>
    Private Shared Function Run(args As String, spec As String) As String
        Start()
        IO.File.WriteAllText(IO.Path.Combine(App_root, "spec.txt"), spec)
        Dim program As Process = Launch(args)
        Run = program.StandardOutput.ReadToEnd()
        program.WaitForExit()
    End Function

    Private Const AND_spec As String = "IN_OUT_SIGNALS" & vbCrLf & "A 0101;" & vbCrLf & "B 0011;" & vbCrLf & "C 0001;" & vbCrLf & "END_OF_SPEC"
    Private Const AND_netlist As String = "PARTS and output" & vbCrLf & "NETLIST 1,2 3" & vbCrLf & "OPTIONS waveform_1" & vbCrLf & AND_spec

    <Fact>
    Public Sub Sim_prints_the_simulation_verdict()
        Dim report As String = Run("sim spec.txt", AND_netlist)
        Assert.Contains("and_3  0001;  circuit output", report)
        Assert.Contains("Circuit Output meets the Input specification", report)
        ' A NETLIST section may also end the spec.
        report = Run("sim spec.txt", "PARTS and output" & vbCrLf & "OPTIONS waveform_1" & vbCrLf & Replace(AND_spec, "END_OF_SPEC", "NETLIST 1,2 3"))
        Assert.Contains("Circuit Output meets the Input specification", report)
    End Sub

    <Fact>
    Public Sub Syn_prints_the_solutions()
        Dim report As String = Run("syn spec.txt", "PARTS and inv=0" & vbCrLf & AND_spec)
        Assert.Contains("(1) solution found", report)
        ' As in the Synthesis window, NO_GLITches rejects the XOR circuits: both inputs change at tic 3.
        report = Run("syn spec.txt", "PARTS and or inv" & vbCrLf & "OPTIONS NO_GLITches SOLUTION_All WAVEFORM_1" & vbCrLf & "IN_OUT_SIGNALS" & vbCrLf & "A 0101;" & vbCrLf & "B 0011;" & vbCrLf & "Y 0110;" & vbCrLf & "END_OF_SPEC")
        Assert.Contains("No solutions found", report)
    End Sub

    <Fact>
    Public Sub A_waveform_switch_changes_the_waveform_form()
        Dim report As String = Run("sim spec.txt /w2", AND_netlist)
        Assert.Contains("and_3  ___=;  circuit output", report)
    End Sub
End Class
