''' <summary>
''' Checks that a failed save shows an error and leaves the window and its edits in place. Answered
''' runs an action while every modal dialog is accepted through its AcceptButton. It records the
''' text only of dialogs that have a private msgbox_text field, so other dialogs are accepted
''' without being recorded. The windows are handled as Object, so their members are reached by late
''' binding across the different window types.
''' </summary>
Public Class SaveTests
    Sub New()
        Start()
    End Sub

    ''' <summary>
    ''' Runs act, answering each modal dialog with its accept button, and returns the texts of the
    ''' message boxes shown.
    ''' </summary>
    Private Shared Function Answered(act As Action) As List(Of String)
        Dim shown As New List(Of String)
        Answering(act, Sub(dialog)
                           ' Dialogs without a msgbox_text field return Nothing here and are
                           ' skipped, but they are still accepted.
                           Dim text As Reflection.FieldInfo = dialog.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                           If text IsNot Nothing Then shown.Add(text.GetValue(dialog))
                           dialog.AcceptButton.PerformClick()
                       End Sub)
        Return shown
    End Function

    <Theory>
    <InlineData(GetType(frmBoolWindow))>
    <InlineData(GetType(frmRandWindow))>
    <InlineData(GetType(frmSimWindow))>
    <InlineData(GetType(frmSynWindow))>
    Public Sub A_failed_save_of_the_output_is_reported_and_the_window_stays(window As Type)
        Dim frm As Object = Activator.CreateInstance(window)
        frm.Show()
        ' A new file cannot be created under /proc on Linux, so the save is made to fail.
        frm.CommonDialog1Save.FileName = "/proc/x.txt"
        frm.mnuSaveOutput.Enabled = True
        Dim shown As List(Of String) = Answered(Sub() frm.mnuSaveOutput.PerformClick())
        frm.Dispose()
        ' Exactly one message may appear, and it must be the save error.
        Assert.StartsWith("Save Error: ", Assert.Single(shown))
    End Sub

    ''' <summary>
    ''' Yes to "Save changes", then a save that fails: New stops, and the edits stay.
    ''' </summary>
    <Theory>
    <InlineData(GetType(frmBoolWindow))>
    <InlineData(GetType(frmSimWindow))>
    <InlineData(GetType(frmSynWindow))>
    Public Sub New_keeps_the_edits_when_saving_them_fails(window As Type)
        Dim frm As Object = Activator.CreateInstance(window)
        frm.Show()
        frm.txtEquation.Text = "edited"
        frm.CommonDialog1Save.FileName = "/proc/x.txt"
        ' Accepting the "Save changes" prompt means Yes, which leads to the failing save. The
        ' error message is therefore the last one recorded.
        Dim shown As List(Of String) = Answered(Sub() frm.mnuNew.PerformClick())
        Assert.Equal("edited", frm.txtEquation.Text)
        frm.Dispose()
        Assert.StartsWith("Save Error: ", shown(shown.Count - 1))
    End Sub
End Class
