Imports System.IO
Imports System.Security.Permissions
Imports BGA_db.Model
Imports BGA_db
Imports Microsoft.VisualBasic.FileIO

Public Class Login

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click

        Try

            ' Each branch compares both boxes against one fixed pair of user name and password,
            ' and the first pair that matches wins. On a match the branch stores the pair in
            ' My.Settings, closes any files left open by FileOpen, shows the main MDI form with
            ' the user name in its status bar, then closes this form. If nothing matches, the
            ' error box is shown and the form stays open for another try.
            If User.Text = "info@vendor.example" And Pass.Text = "<ADMIN_PASSWORD>" Then
                My.Settings.User_NAME = "info@vendor.example"
                My.Settings.User_PASS = "<ADMIN_PASSWORD>"
                ' FileClose with no argument closes every file opened through FileOpen, including
                ' the acceptance file written by Button2_Click.
                FileClose()
                MDIParent1.Show()
                ' The label is set after Show, so it reads the user name just saved to
                ' My.Settings.
                MDIParent1.ToolStripStatusLabel3.Text = My.Settings.User_NAME
                Me.Close()


            ElseIf User.Text = "user01@customer.example" And Pass.Text = "<PASSWORD_01>" Then
                My.Settings.User_NAME = "user01@customer.example"
                My.Settings.User_PASS = "<PASSWORD_01>"
                FileClose()
                MDIParent1.Show()
                MDIParent1.ToolStripStatusLabel3.Text = My.Settings.User_NAME
                Me.Close()


            ElseIf User.Text = "user02@customer.example" And Pass.Text = "<PASSWORD_02>" Then
                My.Settings.User_NAME = "user02@customer.example"
                My.Settings.User_PASS = "<PASSWORD_02>"
                FileClose()
                MDIParent1.Show()
                MDIParent1.ToolStripStatusLabel3.Text = My.Settings.User_NAME
                Me.Close()

            ElseIf User.Text = "user03@customer.example" And Pass.Text = "<PASSWORD_03>" Then
                My.Settings.User_NAME = "user03@customer.example"
                My.Settings.User_PASS = "<PASSWORD_03>"
                FileClose()
                MDIParent1.Show()
                MDIParent1.ToolStripStatusLabel3.Text = My.Settings.User_NAME
                Me.Close()

            ElseIf User.Text = "user04@customer.example" And Pass.Text = "<PASSWORD_04>" Then
                My.Settings.User_NAME = "user04@customer.example"
                My.Settings.User_PASS = "<PASSWORD_04>"
                FileClose()
                MDIParent1.Show()
                MDIParent1.ToolStripStatusLabel3.Text = My.Settings.User_NAME
                Me.Close()


            ElseIf User.Text = "user05@customer.example" And Pass.Text = "<PASSWORD_05>" Then
                My.Settings.User_NAME = "user05@customer.example"
                My.Settings.User_PASS = "<PASSWORD_05>"
                FileClose()
                MDIParent1.Show()
                MDIParent1.ToolStripStatusLabel3.Text = My.Settings.User_NAME
                Me.Close()


            ElseIf User.Text = "user06@customer.example" And Pass.Text = "<PASSWORD_06>" Then
                My.Settings.User_NAME = "user06@customer.example"
                My.Settings.User_PASS = "<PASSWORD_06>"
                FileClose()
                MDIParent1.Show()
                MDIParent1.ToolStripStatusLabel3.Text = My.Settings.User_NAME
                Me.Close()


            ElseIf User.Text = "user07@customer.example" And Pass.Text = "<PASSWORD_07>" Then
                My.Settings.User_NAME = "user07@customer.example"
                My.Settings.User_PASS = "<PASSWORD_07>"
                FileClose()
                MDIParent1.Show()
                MDIParent1.ToolStripStatusLabel3.Text = My.Settings.User_NAME
                Me.Close()


            ElseIf User.Text = "user08@customer.example" And Pass.Text = "<PASSWORD_08>" Then
                My.Settings.User_NAME = "user08@customer.example"
                My.Settings.User_PASS = "<PASSWORD_08>"
                FileClose()
                MDIParent1.Show()
                MDIParent1.ToolStripStatusLabel3.Text = My.Settings.User_NAME
                Me.Close()


            ElseIf User.Text = "user09@customer.example" And Pass.Text = "<PASSWORD_09>" Then
                My.Settings.User_NAME = "user09@customer.example"
                My.Settings.User_PASS = "<PASSWORD_09>"
                FileClose()
                MDIParent1.Show()
                MDIParent1.ToolStripStatusLabel3.Text = My.Settings.User_NAME
                Me.Close()


            Else
                ' Style 16 is the Critical icon with only an OK button.
                MsgBox("User name o password errati ...", 16, "Zaldenix Info")

            End If
        Catch ex As Exception
            ' A StackFrame built with no arguments describes the current method, so the message
            ' ends with the form and handler names, for example "(Login - OK_Click)". The text is
            ' copied to the clipboard and also shown in a box, so the user can paste it elsewhere.
            Me.Cursor = Cursors.Default
            Clipboard.Clear() ' può causare una eccezione ThreadStateException
            Dim method As System.Reflection.MethodBase = (New System.Diagnostics.StackFrame()).GetMethod()
            Dim text As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + method.Name + ")"
            Clipboard.SetText(text)
            MsgBox(text, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "RalreNo error information ...")

        End Try

    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub


    Private Sub Login_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        Try
            ' The license text is loaded from the folder held in My.Settings; if the file is
            ' missing, the exception goes to the Catch below.
            RichTextBox1.LoadFile(My.Settings.User_MYDOCUMENT_APPDATA_FOLDER + "\EULA License agreement.RTF")


            'controllo se è stato creato il file che consente di accettare il contratto di licenza
            Dim myFileInfo As FileInfo
            myFileInfo = New FileInfo(Application.UserAppDataPath.ToString + "\Acceptance_license_Rev" + My.Application.Info.Version.ToString + ".dat")
            ' With no marker file, all four login controls stay disabled until Button2_Click
            ' writes the file and enables them.
            If myFileInfo.Exists = False Then
                User.Enabled = False
                Pass.Enabled = False
                OK.Enabled = False
                Cancel.Enabled = False
            Else
                User.Enabled = True
                Pass.Enabled = True
                OK.Enabled = True
                Cancel.Enabled = True
                ' The window height becomes the non-client overhead plus the bottom edge of OK
                ' plus 10 pixels, which cuts the form off just below the buttons. For example,
                ' Height 500, ClientSize 461, OK at Y 120 with height 23 gives 39 + 143 + 10 =
                ' 192.
                Me.Height = Me.Height - Me.ClientSize.Height + OK.Location.Y + OK.Height + 10
            End If

            ' The width is turned into text and then implicitly converted back to an Integer.
            Dim w As Integer = My.Computer.Screen.Bounds.Width.ToString
            Dim h As Integer = My.Computer.Screen.Bounds.Height.ToString
            ' Centers the form on the primary screen. CInt rounds halves to even, so (1921 - 400)
            ' / 2 = 760.5 becomes 760.
            Dim x = CInt((w - Me.Width) / 2)
            Dim y = CInt((h - Me.Height) / 2)
            Me.Location = New Point(x, y)

            User.Text = ""
            Pass.Text = ""

            User.TabIndex = 0
            User.Focus()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear() ' può causare una eccezione ThreadStateException
            Dim method As System.Reflection.MethodBase = (New System.Diagnostics.StackFrame()).GetMethod()
            Dim text As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + method.Name + ")"
            Clipboard.SetText(text)
            MsgBox(text, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "RalreNo error information ...")

        End Try

        Return

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Try
            ' File number 1 is opened in Output mode, which creates the marker file or overwrites
            ' it. FileOpen fails if number 1 is already open.
            FileOpen(1, Application.UserAppDataPath.ToString + "\Acceptance_license_Rev" + My.Application.Info.Version.ToString + ".dat", OpenMode.Output)
            ' Print adds no line break of its own, so each call appends vbCrLf itself.
            Print(1, "Acceptance LICENSE - EULA" + vbCrLf)

            Dim date1 As DateTime = Date.Now()
            Dim Date2 As String
            ' In a .NET custom format, "/" stands for the current culture's date separator.
            Date2 = date1.ToString("dd/MM/yyyy")
            Print(1, Date2 + vbCrLf)

            date1 = Date.Now()
            Date2 = date1.ToString("HH:mm:ss")
            Print(1, Date2 + vbCrLf)
            Print(1, My.Application.Info.ProductName + vbCrLf)
            Print(1, String.Format("Version {0}", My.Application.Info.Version.ToString) + vbCrLf)
            Print(1, My.Application.Info.Copyright + vbCrLf)
            Print(1, My.Application.Info.CompanyName + vbCrLf)
            Print(1, My.Application.Info.Description + vbCrLf)
            FileClose(1)

            User.Enabled = True
            Pass.Enabled = True
            OK.Enabled = True
            Cancel.Enabled = True

            ' A fixed height is used here instead of the value worked out from the OK button in
            ' Login_Load.
            Me.Height = 206
            Dim w As Integer = My.Computer.Screen.Bounds.Width.ToString
            Dim h As Integer = My.Computer.Screen.Bounds.Height.ToString
            Dim x = CInt((w - Me.Width) / 2)
            Dim y = CInt((h - Me.Height) / 2)
            Me.Location = New Point(x, y)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear() ' può causare una eccezione ThreadStateException
            Dim method As System.Reflection.MethodBase = (New System.Diagnostics.StackFrame()).GetMethod()
            Dim text As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + method.Name + ")"
            Clipboard.SetText(text)
            MsgBox(text, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "RalreNo error information ...")

        End Try
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ' Settings are saved before End, because End stops the process at once without running any
        ' further form events.
        My.Settings.Save()
        My.Settings.Reload()
        End

    End Sub

    Private Sub User_KeyDown(sender As Object, e As KeyEventArgs) Handles User.KeyDown
        ' Ctrl+F1 fills in the first user name and runs the normal OK check. That check still
        ' compares whatever password is in Pass, so it logs in only if that password matches.
        If e.Control = True And e.KeyCode = Keys.F1 Then
            User.Text = "info@vendor.example"
            OK_Click(sender, e)
        End If
    End Sub

    Private Sub UsernameLabel_DoubleClick(sender As Object, e As EventArgs) Handles UsernameLabel.DoubleClick

        ' The user name is filled in only when the machine name matches one of two specific names;
        ' nothing is submitted.
        If My.Computer.Name = "DEV-PC.example" Or My.Computer.Name = "DEV-LAPTOP.example" Then

            User.Text = "info@vendor.example"

        End If

    End Sub


    Private Sub Panel1_DoubleClick(sender As Object, e As EventArgs) Handles Panel1.DoubleClick

        ' Unlike the label handler above, this fills in the user name with no machine-name check
        ' and does not submit the form.
        User.Text = "info@vendor.example"

    End Sub

End Class
