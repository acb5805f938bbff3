' Drives a full-screen form that pairs a data grid of project rows with an embedded WebView2
' browser, letting the user fill button captions from either source. On load the grid is bound to
' BindingSource1, its saved layout and rows are loaded, four text boxes are bound to the same
' source so they follow the current row, and the browser is initialised. Once the browser core
' exists, popup requests are kept inside the same view. The toolbar handlers navigate back and
' forward and put account settings on the clipboard. Every handler shares one error path: it
' restores the cursor, shows the message with the form and method name, and copies that text to
' the clipboard.
Imports C1.Win.C1TrueDBGrid

Partial Public Class ProDATI_Sister
    Inherits System.Windows.Forms.Form

#Region "Form - Layout Controls"

    Private Sub Button20_Click(sender As Object, e As EventArgs) Handles Button20.Click
        Try
            ' Lets pending window messages run before the wait cursor is set and the work starts.
            Application.DoEvents()
            Cursor = Cursors.WaitCursor
            ' Forwards this button's sender and arguments unchanged to the menu handler on
            ' ProDATI_Indennita.
            ProDATI_Indennita.CreaIntestatoToolStripMenuItem_Click(sender, e)
            Cursor = Cursors.Default
        Catch ex As Exception
            Cursor = Cursors.Default
            ' The stack frame's method is this handler, so the message names where the failure was
            ' caught.
            Dim mb As System.Reflection.MethodBase = New StackFrame().GetMethod()
            Dim strTmp As String = ex.Message & vbCrLf & "(" & Name & " - " & mb.Name & ")"
            MsgBox(strTmp, vbCritical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(strTmp)
        End Try
    End Sub

    Private Sub WebView21_Click(sender As Object, e As EventArgs) Handles WebView21.Click

    End Sub

    Private Sub WebView21_CoreWebView2InitializationCompleted(sender As Object, e As Microsoft.Web.WebView2.Core.CoreWebView2InitializationCompletedEventArgs) Handles WebView21.CoreWebView2InitializationCompleted
        ' CoreWebView2 is Nothing until initialisation completes, so the popup handler can only be
        ' attached here.
        AddHandler WebView21.CoreWebView2.NewWindowRequested, AddressOf CoreWebView2_NewWindowRequested
    End Sub

    Private Sub CoreWebView2_NewWindowRequested(sender As Object, e As Microsoft.Web.WebView2.Core.CoreWebView2NewWindowRequestedEventArgs)
        ' Marking the request handled suppresses the new window; the target URI is then loaded in
        ' the view that raised the request.
        e.Handled = True
        Dim view = CType(sender, Microsoft.Web.WebView2.Core.CoreWebView2)
        view.Navigate(e.Uri)
    End Sub

    Private Sub Button22_Click(sender As Object, e As EventArgs) Handles Button22.Click

        ' Advances ComboBox2 one item, or selects the first item when nothing is selected. With 5
        ' items, index 4 shows the end-of-list message. With no items, -1 < -1 is false, so the
        ' message also appears.
        If ComboBox2.SelectedIndex < ComboBox2.Items.Count - 1 Then
            If ComboBox2.SelectedIndex < 0 Then
                ComboBox2.SelectedIndex = 0
            Else
                ComboBox2.SelectedIndex = ComboBox2.SelectedIndex + 1
            End If
        Else
            MsgBox("Fine lista INTESTATI ...", vbInformation)
        End If

    End Sub

    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripButton3.Click
        Try
            Application.DoEvents()
            Cursor = Cursors.WaitCursor
            ' The Geoweb account takes precedence over the Sister one; if neither flag is set, the
            ' clipboard is left as it was.
            If My.Settings.User_WEBAccount_Geoweb = True Then
                Clipboard.Clear()
                Clipboard.SetText(My.Settings.User_WEBAccount_Geoweb_USER)
            Else
                If My.Settings.User_WEBAccount_Sister = True Then
                    Clipboard.Clear()
                    Clipboard.SetText(My.Settings.User_WEBAccount_Sister_USER)
                End If
            End If

            Cursor = Cursors.Default
        Catch ex As Exception
            Cursor = Cursors.Default
            Dim mb As System.Reflection.MethodBase = New StackFrame().GetMethod()
            Dim strTmp As String = ex.Message & vbCrLf & "(" & Name & " - " & mb.Name & ")"
            MsgBox(strTmp, vbCritical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(strTmp)
        End Try
    End Sub

    Private Sub ToolStripButton4_Click(sender As Object, e As EventArgs) Handles ToolStripButton4.Click

        Try
            Application.DoEvents()
            Cursor = Cursors.WaitCursor
            ' Same precedence as the username button: the Geoweb password wins, and with neither
            ' flag set nothing is copied.
            If My.Settings.User_WEBAccount_Geoweb = True Then
                Clipboard.Clear()
                Clipboard.SetText(My.Settings.User_WEBAccount_Geoweb_PWD)
            Else
                If My.Settings.User_WEBAccount_Sister = True Then
                    Clipboard.Clear()
                    Clipboard.SetText(My.Settings.User_WEBAccount_Sister_PWD)
                End If
            End If
            Cursor = Cursors.Default
        Catch ex As Exception
            Cursor = Cursors.Default
            Dim mb As System.Reflection.MethodBase = New StackFrame().GetMethod()
            Dim strTmp As String = ex.Message & vbCrLf & "(" & Name & " - " & mb.Name & ")"
            MsgBox(strTmp, vbCritical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(strTmp)
        End Try
    End Sub

    Private Sub ToolStripButton5_Click(sender As Object, e As EventArgs) Handles ToolStripButton5.Click
        Try
            Application.DoEvents()
            Cursor = Cursors.WaitCursor
            ' GoBack does nothing when there is no history entry.
            WebView21.GoBack()
            Cursor = Cursors.Default
        Catch ex As Exception
            Cursor = Cursors.Default
            Dim mb As System.Reflection.MethodBase = New StackFrame().GetMethod()
            Dim strTmp As String = ex.Message & vbCrLf & "(" & Name & " - " & mb.Name & ")"
            MsgBox(strTmp, vbCritical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(strTmp)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to ToolStripButton6 despite its name; moves the browser forward in its history.
    ''' </summary>
    Private Sub ToolStripButton7_Click(sender As Object, e As EventArgs) Handles ToolStripButton6.Click
        Try
            Application.DoEvents()
            Cursor = Cursors.WaitCursor
            WebView21.GoForward()
            Cursor = Cursors.Default
        Catch ex As Exception
            Cursor = Cursors.Default
            Dim mb As System.Reflection.MethodBase = New StackFrame().GetMethod()
            Dim strTmp As String = ex.Message & vbCrLf & "(" & Name & " - " & mb.Name & ")"
            MsgBox(strTmp, vbCritical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(strTmp)
        End Try
    End Sub

    Private Sub Button21_Click(sender As Object, e As EventArgs) Handles Button21.Click

        Try
            Application.DoEvents()
            Cursor = Cursors.WaitCursor
            ' Splits on the full " - " separator. For "A - B - C - D - E", 5 parts give Dimensione
            ' 4, so A to D are used and E is ignored. An empty text yields one part, and nothing
            ' changes.
            Dim DataValue() As String = Split(ComboBox2.Text, " - ")
            Dim Dimensione As Integer = DataValue.Count - 1
            If Dimensione >= 3 Then
                Button11.Text = DataValue(0)
                Button12.Text = DataValue(1)
                Button13.Text = DataValue(2)
                Button14.Text = DataValue(3)
            End If
            Cursor = Cursors.Default
        Catch ex As Exception
            Cursor = Cursors.Default
            Dim mb As System.Reflection.MethodBase = New StackFrame().GetMethod()
            Dim strTmp As String = ex.Message & vbCrLf & "(" & Name & " - " & mb.Name & ")"
            MsgBox(strTmp, vbCritical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(strTmp)
        End Try

    End Sub

    Private Async Sub ProDATI_ListaPPCC_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Application.DoEvents()
            Cursor = Cursors.WaitCursor

            'C1TrueDBGrid1
            With C1TrueDBGrid1
                .DataSource = BindingSource1
                ' The layout file is read from the user's document folder under a fixed name.
                .LoadLayout(My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER & "\ProDATI_Indennita_ListaPPCC.xml")
            End With

            Dim strsql As String = "SELECT * FROM ZALDENIX_LISTA_PROGETTO ORDER BY PROGRESSIVO_PROGETTO"

            ' Rows are loaded and the grid refreshed before the text boxes are bound below.
            Load_DataBASE(strsql)
            Aggiorna_Dati_Griglia()

            Dim screenWidth As Integer = My.Computer.Screen.WorkingArea.Width
            Dim screenHeight As Integer = My.Computer.Screen.WorkingArea.Height
            ' Sizes the form to the working area, which excludes the taskbar. This must come
            ' before the splitter minimum below, which reads ClientSize.
            Me.Size = New Size(screenWidth, screenHeight)
            Me.Location = New Point(0, 0)

            DimW.Visible = False
            DimH.Visible = False

            WEB_URL.Visible = False

            C1TrueDBGrid1.VisualStyle = VisualStyle.Custom

            Dim SizeCM As Integer
            SizeCM = SystemInformation.PrimaryMonitorSize.Width

            Dim DPI As Integer
            DPI = ((SizeCM * 15) / 567) / 2.54

            ' All four boxes share BindingSource1 with the grid, so moving the grid's current row
            ' updates them. Load runs once per form instance; binding the same property twice
            ' would throw.
            TextBox1.DataBindings.Add("Text", BindingSource1, "CODICE_AMMINISTRATIVO", True)
            TextBox2.DataBindings.Add("Text", BindingSource1, "FOGLIO", True)
            TextBox3.DataBindings.Add("Text", BindingSource1, "NUMERO", True)
            TextBox4.DataBindings.Add("Text", BindingSource1, "SEZIONE", True)

            ' Leaves 155 pixels of client height outside this panel. The two ratios that follow
            ' split their panels 20/80.
            C1SplitterPanel6.MinHeight = ClientSize.Height - 155
            C1SplitterPanel2.SizeRatio = 20.0
            C1SplitterPanel3.SizeRatio = 80.0

            ' Shows the installed WebView2 runtime version. If no runtime is present, this call
            ' throws and the shared error path reports it.
            RibbonLabel3.Text = "MS Edge Version: " & Microsoft.Web.WebView2.Core.CoreWebView2Environment.GetAvailableBrowserVersionString
            ' Because the Await sits inside the Try, failures during browser initialisation are
            ' still caught here.
            Await InitializeCoreWebView2Async(Application.UserAppDataPath)


            Cursor = Cursors.Default

        Catch ex As Exception
            Cursor = Cursors.Default
            ' Visualizzo errori non previsti ...
            Dim mb As System.Reflection.MethodBase = New StackFrame().GetMethod()
            Dim strTmp As String = ex.Message & vbCrLf & "(" & Name & " - " & mb.Name & ")"
            MsgBox(strTmp, vbCritical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(strTmp)
        End Try
    End Sub


#End Region

    Private Async Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Try
            Application.DoEvents()
            Cursor = Cursors.WaitCursor

            ' Runs before the page is read, so whatever it updates is current when the captions
            ' below are filled.
            Aggiorna_Particelle_Intestati()

            Dim Stringa As String

            Dim intestato As String

            'STO SUL PRIMO CAMPO E LEGGO

            Stringa = "document.getElementsByClassName('rigascura')[0].cells[4].innerText"
            ' ExecuteScriptAsync returns its result JSON-encoded, so text arrives wrapped in
            ' double quotes, which are stripped next. The script reads the first element with
            ' class 'rigascura'; cells 4 to 10 fill Button3 to Button9 in order. It needs
            ' CoreWebView2 to be initialised.
            intestato = Await WebView21.CoreWebView2.ExecuteScriptAsync(Stringa)
            Button3.Text = intestato.Replace(Chr(34), "")

            Stringa = "document.getElementsByClassName('rigascura')[0].cells[5].innerText"
            intestato = Await WebView21.CoreWebView2.ExecuteScriptAsync(Stringa)
            Button4.Text = intestato.Replace(Chr(34), "")

            Stringa = "document.getElementsByClassName('rigascura')[0].cells[6].innerText"
            intestato = Await WebView21.CoreWebView2.ExecuteScriptAsync(Stringa)
            Button5.Text = intestato.Replace(Chr(34), "")

            Stringa = "document.getElementsByClassName('rigascura')[0].cells[7].innerText"
            intestato = Await WebView21.CoreWebView2.ExecuteScriptAsync(Stringa)
            Button6.Text = intestato.Replace(Chr(34), "")

            Stringa = "document.getElementsByClassName('rigascura')[0].cells[8].innerText"
            intestato = Await WebView21.CoreWebView2.ExecuteScriptAsync(Stringa)
            Button7.Text = intestato.Replace(Chr(34), "")

            Stringa = "document.getElementsByClassName('rigascura')[0].cells[9].innerText"
            intestato = Await WebView21.CoreWebView2.ExecuteScriptAsync(Stringa)
            Button8.Text = intestato.Replace(Chr(34), "")
            ' Swaps a decimal comma for a dot, so "12,50" becomes "12.50".
            Button8.Text = Button8.Text.Replace(",", ".")

            Stringa = "document.getElementsByClassName('rigascura')[0].cells[10].innerText"
            intestato = Await WebView21.CoreWebView2.ExecuteScriptAsync(Stringa)
            Button9.Text = intestato.Replace(Chr(34), "")
            ' Same comma-to-dot conversion for the last cell.
            Button9.Text = Button9.Text.Replace(",", ".")

            Cursor = Cursors.Default
        Catch ex As Exception
            Cursor = Cursors.Default
            ' Visualizzo errori non previsti ...
            Dim mb As System.Reflection.MethodBase = New StackFrame().GetMethod()
            ' Same shared error report as the other handlers, raised for failures from any of the
            ' awaited script calls.
            Dim strTmp As String = ex.Message & vbCrLf & "(" & Name & " - " & mb.Name & ")"
            MsgBox(strTmp, vbCritical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(strTmp)
        End Try

    End Sub

End Class
