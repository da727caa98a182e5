''' <summary>
''' On load, checks the installed font families for "Courier New" with its regular style available,
''' and stops at the first match. If the font is missing, a message box asks the user to install it
''' and points to the supplied font file, then the form closes. If the font is present, the form
''' calls SubMain.SS_Main and closes once that call returns, so the form only gates startup on the
''' font.
''' </summary>
Friend Class FormStartup
    Inherits System.Windows.Forms.Form

    Private Sub FormStartup_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim Fam As FontFamily
        Dim Installed_Fonts As Drawing.Text.InstalledFontCollection
        Dim Families() As FontFamily

        Dim MyFont As String
        Dim MyFontExists As Boolean

        'the font must be copied into the sys32 and scalable font directories

        'Create an installed font collection.        
        Installed_Fonts = New Drawing.Text.InstalledFontCollection

        'get all installed font families
        Families = Installed_Fonts.Families

        MyFont = "Courier New"
        MyFontExists = False
        For Each Fam In Families
            If (Fam.Name = MyFont) Then
                If Fam.IsStyleAvailable(System.Drawing.FontStyle.Regular) Then
                    MyFontExists = True
                    Exit For
                End If
            End If
        Next

        If Not MyFontExists Then
            MsgBox("Font """ & MyFont & " Regular"" must be installed before running Simple Solver." + ControlChars.NewLine + "A copy of this Courier font file (COUR.TTF) is in the SSolver8\bin\SupportFiles directory.")
            Me.Close()
        Else
            SubMain.SS_Main()
            Me.Close()
        End If


    End Sub

End Class
