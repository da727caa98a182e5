''' <summary>
''' Starts the program's shared state once, as the start does, and drives a tool window as a user
''' does: show it, click Go, read the output box.
''' </summary>
Friend Module Harness
    Private Started As Boolean

    ''' <summary>
    ''' The settings of a fresh install, with the paths and tables that the start sets.
    ''' </summary>
    Sub Start()
        If Not Started Then Initialize_SubMain()
        Started = True
        IO.File.Delete(Config_File_PathName)
        LoadConfig()
    End Sub

    Function Go(frm As Form) As String
        If Not frm.Visible Then frm.Show()
        Application.DoEvents()
        CType(frm.Controls.Find("cmdDoIt", True)(0), Button).PerformClick()
        Return frm.Controls.Find("txtResult", True)(0).Text
    End Function

    ''' <summary>
    ''' Runs SSolver.exe from the program folder with the given arguments and returns the process.
    ''' </summary>
    Function Launch(args As String) As Process
        Dim info As New ProcessStartInfo("mono", "SSolver.exe " & args)
        info.WorkingDirectory = App_root
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        Return Process.Start(info)
    End Function

    ''' <summary>
    ''' Runs act while a timer hands each modal dialog that opens to answer.
    ''' </summary>
    Sub Answering(act As Action, answer As Action(Of Form))
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each dialog As Form In Linq.Enumerable.ToArray(Linq.Enumerable.Cast(Of Form)(Application.OpenForms))
                                       If dialog.Modal Then answer(dialog)
                                   Next
                               End Sub
        timer.Start()
        act()
        timer.Dispose()
    End Sub

    ''' <summary>
    ''' A window's member, also a Friend one, such as its controls and print document.
    ''' </summary>
    Function Member(frm As Form, name As String) As Object
        Return frm.GetType().GetProperty(name, Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frm)
    End Function

    Function Spec_File(text As String) As String
        Dim path As String = IO.Path.GetTempFileName()
        IO.File.WriteAllText(path, text)
        Return path
    End Function
End Module
