Imports System.IO

Public Class LoginTests

    ''' <summary>
    ''' The acceptance file name carries the version of the assembly that holds Login, so a new
    ''' version asks for acceptance again.
    ''' </summary>
    Private ReadOnly Accettazione As String = Application.UserAppDataPath & "\Acceptance_license_Rev" & Reflection.Assembly.GetAssembly(GetType(RalreNo.Login)).GetName().Version.ToString() & ".dat"

    <Fact>
    Public Sub Login_behind_EULA_opens_the_main_window()
        RalreNo.My.MyApplication.Cartelle_Predefinite()
        ' Deleting the file makes Login show the licence text and keep the user field disabled
        ' until Button2 accepts it.
        File.Delete(Accettazione.Replace("\", "/"))
        Dim f As New RalreNo.Login
        f.Show()
        Assert.Contains("EULA", f.RichTextBox1.Text)
        Assert.False(f.User.Enabled)
        f.Button2.PerformClick()
        Assert.True(File.Exists(Accettazione.Replace("\", "/")))
        Assert.True(f.User.Enabled)
        f.Close()

        ' A second Login after acceptance opens with its fields already enabled.
        f = New RalreNo.Login
        f.Show()
        Assert.True(f.Pass.Enabled)
        ' OK closes the error box that a wrong password raises, and Testi records its text.
        Dialoghi.Avvia(DialogResult.OK)
        f.User.Text = "info@vendor.example"
        f.Pass.Text = "sbagliata"
        f.OK.PerformClick()
        Application.DoEvents()
        Assert.Contains("User name o password errati ...", Dialoghi.Testi)
        ' Ctrl+F1 in the user field gives the administrator's name, not the password
        f.Pass.Text = ""
        ' Ctrl+F1 on the user field must not log in: the form stays open, and the error appears a
        ' second time.
        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.User, {New KeyEventArgs(Keys.Control Or Keys.F1)})
        Application.DoEvents()
        Assert.False(f.IsDisposed)
        Assert.Equal(2, Dialoghi.Testi.Where(Function(t) t = "User name o password errati ...").Count())
        f.Pass.Text = "<ADMIN_PASSWORD>"
        ' The right password disposes Login and opens the main window with the user shown in the
        ' status bar.
        f.OK.PerformClick()
        Assert.True(f.IsDisposed)
        Assert.Equal("info@vendor.example", RalreNo.My.Forms.MDIParent1.ToolStripStatusLabel3.Text)
        RalreNo.My.Forms.MDIParent1.Close()
    End Sub

End Class
