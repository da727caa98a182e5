''' <summary>
''' Starts the real program and checks which window opens and which options persist. Start resets
''' the settings to a fresh install before each test. The first theory writes a tool name into the
''' settings file, launches the program, and polls the X window list until a window with the
''' expected caption appears. The other tests check that an option survives closing a window and
''' reloading the settings, and that every tool window loads with fresh settings.
''' </summary>
Public Class StartTests
    <Theory>
    <InlineData("PERM", " Permutation Generator")>
    <InlineData("RAND", " Random Number Generator")>
    <InlineData("SIM", " Logic Simulation")>
    <InlineData("SYN", " Logic Synthesis")>
    <InlineData(Nothing, " Boolean Equation Processor")>
    Public Sub Start_opens_the_window_that_the_settings_name(tool As String, caption As String)
        Start()
        ' With no tool written, the fresh settings stay in place and the Boolean window is
        ' expected.
        If tool IsNot Nothing Then IO.File.WriteAllLines(Config_File_PathName, {tool})
        Dim program As Process = Launch("")
        Dim windows As String = ""
        Try
            For i As Integer = 1 To 60
                Threading.Thread.Sleep(500)
                ' The list is read every 0.5 s, up to 60 times, so about 30 seconds in all. A
                ' match must include the quotes around the window name.
                Dim xwininfo As New ProcessStartInfo("xwininfo", "-root -children") With {.UseShellExecute = False, .RedirectStandardOutput = True}
                windows = Process.Start(xwininfo).StandardOutput.ReadToEnd()
                If windows.Contains("""" & caption & """") Then Exit For
            Next
        Finally
            ' Killing the program in Finally keeps it from outliving the test, even when the wait
            ' throws.
            program.Kill()
        End Try
        Assert.Contains("""" & caption & """", windows)
    End Sub

    <Fact>
    Public Sub An_option_set_in_a_window_is_restored_after_a_restart()
        Start()
        Dim first As New frmPermWindow
        first.Show()
        first.cbSort.Checked = True
        ' The second window reads the option only after LoadConfig, so closing the first window
        ' must have written it to the settings.
        first.Close()
        LoadConfig()
        Dim second As New frmPermWindow
        second.Show()
        Assert.True(second.cbSort.Checked)
        second.Dispose()
    End Sub

    <Fact>
    Public Sub Every_window_loads_on_a_fresh_install()
        Start()
        For Each frm As Form In New Form() {New frmBoolWindow, New frmPermWindow, New frmRandWindow, New frmSimWindow, New frmSynWindow}
            frm.Show()
            Application.DoEvents()
            Assert.True(frm.Visible)
            frm.Dispose()
        Next
    End Sub
End Class
