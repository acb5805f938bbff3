' Lets the user pick a parcel label and one or more polylines in a running AutoCAD drawing, adds
' up the polyline areas and can store the result as a new row in ZALDENIX_DATI_CAD_PARTICELLE.
' Load_DataBASE fills one shared set of connection, adapter, dataset and command builder and binds
' it to the grid; every save path (Update_DataBASE, Verifica_Modifiche_DataBASE, the toolbar
' button) writes pending grid edits back through that same adapter. The F3/F4 searches first offer
' to save and then replace the loaded rows with a filtered query. Button1 drives AutoCAD over COM,
' inserts a row through a separate parameterised command and then reloads the full table.
Imports Autodesk.AutoCAD.Interop.Common

''' <summary>
''' Side panel that reads a parcel label and polygons from the running AutoCAD drawing and keeps one
''' row per reading in ZALDENIX_DATI_CAD_PARTICELLE. The grid shows whatever query was loaded last.
''' </summary>
Public Class ProDATI_CADSuperfici

    ''' <summary>
    ''' Load_DataBASE replaces the connection, adapter, dataset and builder together, and every save
    ''' path reads them; the builder stays attached to the adapter so Update can get generated
    ''' insert, update and delete commands for the loaded table.
    ''' </summary>
    Dim BGA_connection As System.Data.OleDb.OleDbConnection
    Dim BGA_dataadapter As System.Data.OleDb.OleDbDataAdapter
    Dim BGA_dataset As System.Data.DataSet
    Dim BGA_builder As System.Data.OleDb.OleDbCommandBuilder

    Dim BGA_connection_db2 As System.Data.OleDb.OleDbConnection
    Dim BGA_dataadapter_db2 As System.Data.OleDb.OleDbDataAdapter
    Dim BGA_dataset_db2 As System.Data.DataSet
    Dim BGA_builder_db2 As System.Data.OleDb.OleDbCommandBuilder

    Dim QRY_STRING_Order As String = Nothing

    Public Sub Load_DataBASE(ByVal QRY_STRING As String)
        Try
            ' The query is written to settings before anything else, so it is recorded even when
            ' the fill below throws.
            My.Settings.BGA_LastQRY = QRY_STRING

            Dim QRY_PRINCIPALE As String = QRY_STRING

            BGA_connection = New System.Data.OleDb.OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection.Open()
            Dim new_dataset As System.Data.DataSet = New System.Data.DataSet

            ' The command builder derives the save commands from this SELECT. Every query passed
            ' in must therefore read from ZALDENIX_DATI_CAD_PARTICELLE alone.
            Dim new_dataadapter As System.Data.OleDb.OleDbDataAdapter = New System.Data.OleDb.OleDbDataAdapter(QRY_PRINCIPALE, BGA_connection)
            Dim new_builder As System.Data.OleDb.OleDbCommandBuilder = New System.Data.OleDb.OleDbCommandBuilder(new_dataadapter)
            ' Fill runs on the connection opened above and leaves it open; the close further down
            ' releases it.
            new_dataadapter.Fill(new_dataset, "ZALDENIX_DATI_CAD_PARTICELLE")
            ' The fields are swapped only after Fill succeeds, so a failing query leaves the
            ' previous dataset and adapter bound to the grid.
            BGA_dataset = new_dataset
            BGA_dataadapter = new_dataadapter
            BGA_builder = new_builder
            BindingSource1.DataSource = BGA_dataset
            BindingSource1.DataMember = "ZALDENIX_DATI_CAD_PARTICELLE"
            C1TrueDBGrid1.DataSource = BindingSource1
            ' The grid is bound by table name, which matches the table name given to Fill; a
            ' different name here would leave the grid empty.
            C1TrueDBGrid1.SetDataBinding(BindingSource1, "ZALDENIX_DATI_CAD_PARTICELLE", True)

            ' Keeping the connection closed between calls works because the adapter opens and
            ' closes a closed connection itself when Update runs later.
            BGA_connection.Close()

        Catch ex As Exception
            ' Releases the connection if the open or the fill failed after it was created.
            If BGA_connection IsNot Nothing Then BGA_connection.Close()
            Me.Cursor = System.Windows.Forms.Cursors.Default
            ' The StackFrame supplies the current method name, so the message names both the form
            ' and the method; the same text also goes to the clipboard so it can be pasted
            ' elsewhere.
            Dim f As New StackFrame
            Dim oMsg As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & f.GetMethod.Name & ")"
            MsgBox(oMsg, MsgBoxStyle.Critical, "RalreNo  error information ...")
            Clipboard.Clear()
            Clipboard.SetText(oMsg)
        End Try
    End Sub
    Public Sub Update_DataBASE()
        Try
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor

            ' EndEdit pushes a cell still being edited in the grid into its DataRow; without it
            ' that last edit would not show up in GetChanges.
            BindingSource1.EndEdit()
            ' GetChanges returns Nothing when no row was added, changed or deleted, so an
            ' unchanged dataset causes no database round trip.
            If Not IsNothing(BGA_dataset.GetChanges) Then
                ' With AcceptChangesDuringUpdate each row is marked unchanged as soon as it is
                ' saved, so a later save does not send it again.
                BGA_dataadapter.AcceptChangesDuringUpdate = True
                BGA_dataadapter.Update(BGA_dataset, "ZALDENIX_DATI_CAD_PARTICELLE")
                BGA_dataadapter.UpdateCommand = BGA_builder.GetUpdateCommand()
            End If

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Dim f As New StackFrame
            Dim oMsg As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & f.GetMethod.Name & ")"
            MsgBox(oMsg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(oMsg)
        End Try
    End Sub
    ''' <summary>
    ''' Asks whether to save pending grid edits and saves them on Yes. It returns True whether the
    ''' user saved or declined, and False only when an exception was caught; the F3/F4 handlers stop
    ''' on False.
    ''' </summary>
    Public Function Verifica_Modifiche_DataBASE() As Boolean
        Try
            Application.DoEvents()

            BindingSource1.EndEdit()
            If Not IsNothing(BGA_dataset.GetChanges) Then
                ' The question is shown only when GetChanges found pending rows; with no changes
                ' the function returns True without asking.
                If (MessageBox.Show("The database has been modified, do you want to save it ? ",
                                    "Zaldenix Info",
                                    System.Windows.Forms.MessageBoxButtons.YesNo,
                                 MessageBoxIcon.Question,
                                                       MessageBoxDefaultButton.Button1) = DialogResult.Yes) Then

                    BGA_dataadapter.AcceptChangesDuringUpdate = True
                    BGA_dataadapter.Update(BGA_dataset, "ZALDENIX_DATI_CAD_PARTICELLE")
                    BGA_dataadapter.UpdateCommand = BGA_builder.GetUpdateCommand()
                End If
            End If
            Return True
        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Dim f As New StackFrame
            Dim oMsg As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & f.GetMethod.Name & ")"
            MsgBox(oMsg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(oMsg)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Runs on close: offers to save, then writes the grid layout to the XML file that
    ''' ProDATI_CAD_Load reads back.
    ''' </summary>
    Private Sub ProDATI_CAD_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            Verifica_Modifiche_DataBASE()
            ' The file name matches the one in ProDATI_CAD_Load, so column widths and order set by
            ' the user come back on the next open.
            C1TrueDBGrid1.SaveLayout(My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER & "\ProDATI_CADsuperfici.xml")
            ' The form is hidden after its layout is saved.
            Me.Visible = False
        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Dim f As New StackFrame
            Dim oMsg As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & f.GetMethod.Name & ")"
            MsgBox(oMsg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(oMsg)
        End Try
    End Sub
    ''' <summary>
    ''' Sets up the form: binds and restores the grid layout, loads all CAD parcel rows, fills the
    ''' three combo boxes with distinct values from ZALDENIX_DATI_PARTICELLE, then docks the form as
    ''' a 317-pixel strip at the right of the screen.
    ''' </summary>
    Private Sub ProDATI_CAD_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor

            ' The grid is bound to BindingSource1 before the layout is loaded and before
            ' Load_DataBASE gives BindingSource1 its data.
            C1TrueDBGrid1.DataSource = BindingSource1

            C1TrueDBGrid1.LoadLayout(My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER & "\ProDATI_CADsuperfici.xml")

            C1TrueDBGrid1.PreviewInfo.ZoomFactor = 100
            ' Dividing by 1.25 makes the print preview 80% of the screen in each direction, e.g.
            ' 1920 x 1080 gives 1536 x 864.
            C1TrueDBGrid1.PreviewInfo.Size = New System.Drawing.Size(My.Computer.Screen.Bounds.Width / 1.25,
                                My.Computer.Screen.Bounds.Height / 1.25)

            'Parte dichiarazione variabili generali----------------------------
            Dim QRY_STRING As String
            Dim BGA_CONNECTION_Tmp As System.Data.OleDb.OleDbConnection
            Dim BGA_DATASET_Tmp As System.Data.DataSet

            QRY_STRING = "SELECT * FROM ZALDENIX_DATI_CAD_PARTICELLE "

            ' The first load reads every row of the table; the F3/F4 searches later replace it
            ' with filtered views.
            Me.Load_DataBASE(QRY_STRING)

            'Parte codice personalizzato Utente  ---------------------------------------------


            QRY_STRING = "SELECT DISTINCT CODICE_AMMINISTRATIVO FROM ZALDENIX_DATI_PARTICELLE ORDER BY CODICE_AMMINISTRATIVO "
            ' Each lookup below opens its own short connection, fills a temporary dataset and
            ' closes it again; none of them is kept for saving.
            BGA_CONNECTION_Tmp = New System.Data.OleDb.OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_CONNECTION_Tmp.Open()
            BGA_DATASET_Tmp = New System.Data.DataSet
            Dim BGA_DATAADAPTER_Tmp As System.Data.OleDb.OleDbDataAdapter
            BGA_DATAADAPTER_Tmp = New System.Data.OleDb.OleDbDataAdapter(QRY_STRING, BGA_CONNECTION_Tmp)
            BGA_DATAADAPTER_Tmp.Fill(BGA_DATASET_Tmp, "TMP_TABLE")
            Dim Cont As Integer
            ' Rows.Count - 1 is the last row index; an empty result gives -1 and the loop is
            ' skipped, leaving the combo box empty.
            Cont = BGA_DATASET_Tmp.Tables("TMP_TABLE").Rows.Count - 1
            If Not Cont = -1 Then
                For Riga = 0 To Cont
                    ComboBox1.Items.Add(BGA_DATASET_Tmp.Tables("TMP_TABLE").Rows(Riga).Item("CODICE_AMMINISTRATIVO").ToString)
                Next
            End If
            BGA_CONNECTION_Tmp.Close()

            ' Doubling single quotes keeps a quote in the combo text from ending the SQL literal,
            ' e.g. O'B becomes O''B.
            QRY_STRING = "SELECT * FROM 2000_CODICI_COMUNI WHERE [2000_CODICI_COMUNI].CODICE like '" & Replace(ComboBox1.Text, "'", "''") & "' "
            BGA_CONNECTION_Tmp = New System.Data.OleDb.OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_CONNECTION_Tmp.Open()
            BGA_DATASET_Tmp = New System.Data.DataSet
            Dim BGA_DATAADAPTER_Tmp2 As System.Data.OleDb.OleDbDataAdapter
            BGA_DATAADAPTER_Tmp2 = New System.Data.OleDb.OleDbDataAdapter(QRY_STRING, BGA_CONNECTION_Tmp)
            BGA_DATAADAPTER_Tmp2.Fill(BGA_DATASET_Tmp, "2000_CODICI_COMUNI")
            Cont = BGA_DATASET_Tmp.Tables("2000_CODICI_COMUNI").Rows.Count - 1
            If Not Cont = -1 Then
                For Riga = 0 To Cont
                    ' Each matching row overwrites the text box, so with several matches the last
                    ' row's COMUNE is what remains.
                    TextBox3.Text = BGA_DATASET_Tmp.Tables("2000_CODICI_COMUNI").Rows(Riga).Item("COMUNE").ToString
                Next
            End If
            BGA_CONNECTION_Tmp.Close()

            QRY_STRING = "SELECT DISTINCT SEZIONE FROM ZALDENIX_DATI_PARTICELLE ORDER BY SEZIONE  "
            BGA_CONNECTION_Tmp = New System.Data.OleDb.OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_CONNECTION_Tmp.Open()
            BGA_DATASET_Tmp = New System.Data.DataSet
            Dim BGA_DATAADAPTER_Tmp3 As System.Data.OleDb.OleDbDataAdapter
            BGA_DATAADAPTER_Tmp3 = New System.Data.OleDb.OleDbDataAdapter(QRY_STRING, BGA_CONNECTION_Tmp)
            BGA_DATAADAPTER_Tmp3.Fill(BGA_DATASET_Tmp, "TMP_TABLE")
            Cont = BGA_DATASET_Tmp.Tables("TMP_TABLE").Rows.Count - 1
            If Not Cont = -1 Then
                For Riga = 0 To Cont
                    ComboBox2.Items.Add(BGA_DATASET_Tmp.Tables("TMP_TABLE").Rows(Riga).Item("SEZIONE").ToString)
                Next
            End If
            BGA_CONNECTION_Tmp.Close()

            QRY_STRING = "SELECT DISTINCT FOGLIO FROM ZALDENIX_DATI_PARTICELLE ORDER BY FOGLIO "
            BGA_CONNECTION_Tmp = New System.Data.OleDb.OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_CONNECTION_Tmp.Open()
            BGA_DATASET_Tmp = New System.Data.DataSet
            Dim BGA_DATAADAPTER_Tmp4 As System.Data.OleDb.OleDbDataAdapter
            BGA_DATAADAPTER_Tmp4 = New System.Data.OleDb.OleDbDataAdapter(QRY_STRING, BGA_CONNECTION_Tmp)
            BGA_DATAADAPTER_Tmp4.Fill(BGA_DATASET_Tmp, "TMP_TABLE")
            Cont = BGA_DATASET_Tmp.Tables("TMP_TABLE").Rows.Count - 1
            If Not Cont = -1 Then
                For Riga = 0 To Cont
                    ComboBox3.Items.Add(BGA_DATASET_Tmp.Tables("TMP_TABLE").Rows(Riga).Item("FOGLIO").ToString)
                Next
            End If
            BGA_CONNECTION_Tmp.Close()

            ' The width of 317 pixels is the same amount Button1 takes off the AutoCAD window
            ' width, so the two windows sit side by side without overlapping.
            Dim Dim_oriz As Integer = 317
            Dim Dim_vert As Integer = SystemInformation.WorkingArea.Height

            Me.Dock = DockStyle.Right
            Me.Size = New System.Drawing.Size(Dim_oriz, Dim_vert)
            ' Placing the form at working-area width minus 317 puts its left edge exactly where
            ' the AutoCAD window ends.
            Me.Location = New Point(SystemInformation.WorkingArea.Width - 317, 0)

            Dim windowWidthInInches As Integer = (SystemInformation.PrimaryMonitorSize.Width * 15) / 567 / 2.54


            ' A Custom visual style lets the grid use its own style settings, such as those
            ' restored from the layout file.
            C1TrueDBGrid1.VisualStyle = C1.Win.C1TrueDBGrid.VisualStyle.Custom

            Me.Cursor = System.Windows.Forms.Cursors.Default

        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Dim f As New StackFrame
            Dim oMsg As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & f.GetMethod.Name & ")"
            MsgBox(oMsg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(oMsg)
        End Try
    End Sub
    ''' <summary>
    ''' F3 searches the current column and F4 searches every column; both offer to save first, then
    ''' reload the grid with the filtered, sorted query. Alt+F3 and Alt+F4 are ignored here.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyDown
        Try
            Dim QRY_STRING As String
            Dim CurrentValue As String
            Dim CurrentField As String
            Dim CurrentIndex As Integer
            If e.Alt = False And e.KeyCode = Windows.Forms.Keys.F3 Then
                ' Stops the search if the save check failed, so a new query never replaces rows
                ' whose save raised an error.
                If Not Verifica_Modifiche_DataBASE() Then Exit Sub
                ' The value of the current cell becomes the default text of the input box, so
                ' pressing Enter searches for that exact value.
                CurrentValue = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).Value.ToString()
                CurrentField = CType(C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).DataField.ToString(), String)
                CurrentIndex = C1TrueDBGrid1.Col

                QRY_STRING = InputBox("Enter text to search for in the current field." & vbCrLf & vbCrLf &
                                      "Note: the use of the character '*' is allowed for partial selections: it allows all the characters" &
                                      " between one or two parts of a searched text string to be omitted." & vbCrLf & vbCrLf &
                                      "Digit a single asterisk to reorder the entire table according to the current field." & vbCrLf & vbCrLf,
                                      "Zaldenix Info",
                                      CurrentValue)
                ' An asterisk is turned into the SQL LIKE wildcard %, e.g. ab*c becomes ab%c; a
                ' single * becomes %, which matches every non-null value and so only re-sorts the
                ' table.
                QRY_STRING = Replace(QRY_STRING, "*", "%")

                ' Cancel or an empty answer gives an empty string, which VB treats as equal to
                ' Nothing, so the search is abandoned.
                If QRY_STRING = Nothing Then
                    Exit Sub
                End If
                ' Quotes are doubled after the wildcard swap so the text stays inside the
                ' single-quoted LIKE literal.
                QRY_STRING = Replace(QRY_STRING, "'", "''")
                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                Dim QRY_PRINCIPALE As String
                ' For column FOGLIO and input 12* the query ends WHERE
                ' [ZALDENIX_DATI_CAD_PARTICELLE.FOGLIO] Like '12%' ORDER BY FOGLIO.
                QRY_PRINCIPALE = "SELECT * FROM ZALDENIX_DATI_CAD_PARTICELLE WHERE [ZALDENIX_DATI_CAD_PARTICELLE." & CurrentField & "] Like '" & QRY_STRING & "' ORDER BY " & CurrentField

                ' The search query still reads from the table alone, so the builder made in
                ' Load_DataBASE can generate save commands for the filtered rows.
                Me.Load_DataBASE(QRY_PRINCIPALE)
                ' Straight after a fresh load there are no pending changes, so this save call
                ' finds nothing to write.
                Me.Update_DataBASE()
                Me.Cursor = System.Windows.Forms.Cursors.Default

            End If
            If e.Alt = False And e.KeyCode = Windows.Forms.Keys.F4 Then
                If Not Verifica_Modifiche_DataBASE() Then Exit Sub
                CurrentValue = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).Value.ToString()
                CurrentField = CType(C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).DataField.ToString(), String)
                CurrentIndex = C1TrueDBGrid1.Col

                QRY_STRING = InputBox("Enter text to search for all in the fields of table current ." & vbCrLf & vbCrLf &
                                      "Note: the use of the character '*' is allowed for partial selections: it allows all the characters" &
                                      " between one or two parts of a searched text string to be omitted." & vbCrLf & vbCrLf &
                                      "Digit a single asterisk to reorder the entire table according to the current field." & vbCrLf & vbCrLf,
                                      "Zaldenix Info",
                                      CurrentValue)
                QRY_STRING = Replace(QRY_STRING, "*", "%")

                If QRY_STRING = Nothing Then
                    Exit Sub
                End If
                QRY_STRING = Replace(QRY_STRING, "'", "''")

                Dim QRY_PRINCIPALE As String
                QRY_PRINCIPALE = "SELECT * FROM ZALDENIX_DATI_CAD_PARTICELLE "
                QRY_PRINCIPALE = QRY_PRINCIPALE & "WHERE "
                Dim QRY_CAMPI As String = Nothing
                ' Builds one LIKE test per grid column joined by OR; the last column gets no
                ' trailing OR, e.g. columns A, B, C and input x give [..A] LIKE 'x' OR [..B] LIKE
                ' 'x' OR [..C] LIKE 'x'.
                For ContCampo = 0 To C1TrueDBGrid1.Columns.Count - 1
                    If ContCampo = C1TrueDBGrid1.Columns.Count - 1 Then
                        QRY_CAMPI = QRY_CAMPI & "[ZALDENIX_DATI_CAD_PARTICELLE." &
                            C1TrueDBGrid1.Columns(ContCampo).DataField.ToString() & "] LIKE '" & QRY_STRING & "' "
                    Else
                        QRY_CAMPI = QRY_CAMPI & "[ZALDENIX_DATI_CAD_PARTICELLE." &
                            C1TrueDBGrid1.Columns(ContCampo).DataField.ToString() & "] LIKE '" & QRY_STRING & "' OR "

                    End If
                Next
                ' The result is sorted by the column that held the cursor when F4 was pressed.
                QRY_PRINCIPALE = QRY_PRINCIPALE & QRY_CAMPI & "ORDER BY " & CurrentField

                Me.Load_DataBASE(QRY_PRINCIPALE)
                Me.Update_DataBASE()

            End If

        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Dim f As New StackFrame
            Dim oMsg As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & f.GetMethod.Name & ")"
            MsgBox(oMsg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(oMsg)
        End Try
    End Sub
    ''' <summary>
    ''' Runs the CAD reading: attach to AutoCAD, let the user pick a text label, let them pick
    ''' polylines in as many rounds as they like while summing areas, optionally write a text into
    ''' the drawing, and optionally insert a database row and reload the grid.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor

            Dim acadApp As Autodesk.AutoCAD.Interop.AcadApplication
            acadApp = Nothing
            Try
                ' The setting string picks which AutoCAD COM ProgID to ask for; GetObject with no
                ' path attaches to an instance that is already running.
                If My.Settings.BGA_PRJ_CADVersion = "AutoCAD.2013" Then
                    acadApp = CType(GetObject(, "AutoCAD.Application.19"),
                        Autodesk.AutoCAD.Interop.AcadApplication)
                ElseIf My.Settings.BGA_PRJ_CADVersion = "AutoCAD.2014" Then
                    acadApp = CType(GetObject(, "AutoCAD.Application.19.1"),
                        Autodesk.AutoCAD.Interop.AcadApplication)
                ElseIf My.Settings.BGA_PRJ_CADVersion = "AutoCAD.2015" Then
                    acadApp = CType(GetObject(, "AutoCAD.Application.20"),
                        Autodesk.AutoCAD.Interop.AcadApplication)
                ElseIf My.Settings.BGA_PRJ_CADVersion = "AutoCAD.2016" Then
                    acadApp = CType(GetObject(, "AutoCAD.Application.20.1"),
                        Autodesk.AutoCAD.Interop.AcadApplication)
                ElseIf My.Settings.BGA_PRJ_CADVersion = "AutoCAD.2017" Then
                    acadApp = CType(GetObject(, "AutoCAD.Application.21"),
                        Autodesk.AutoCAD.Interop.AcadApplication)
                ElseIf My.Settings.BGA_PRJ_CADVersion = "AutoCAD.2018" Then
                    acadApp = CType(GetObject(, "AutoCAD.Application.22"),
                        Autodesk.AutoCAD.Interop.AcadApplication)
                End If

            Catch ex As Exception
                ' If no running instance could be attached, the same ProgID is used to start a new
                ' one.
                If My.Settings.BGA_PRJ_CADVersion = "AutoCAD.2013" Then
                    acadApp = CType(CreateObject("AutoCAD.Application.19", ""), Autodesk.AutoCAD.Interop.AcadApplication)
                ElseIf My.Settings.BGA_PRJ_CADVersion = "AutoCAD.2014" Then
                    acadApp = CType(CreateObject("AutoCAD.Application.19.1", ""), Autodesk.AutoCAD.Interop.AcadApplication)
                ElseIf My.Settings.BGA_PRJ_CADVersion = "AutoCAD.2015" Then
                    acadApp = CType(CreateObject("AutoCAD.Application.20", ""), Autodesk.AutoCAD.Interop.AcadApplication)
                ElseIf My.Settings.BGA_PRJ_CADVersion = "AutoCAD.2016" Then
                    acadApp = CType(CreateObject("AutoCAD.Application.20.1", ""), Autodesk.AutoCAD.Interop.AcadApplication)
                ElseIf My.Settings.BGA_PRJ_CADVersion = "AutoCAD.2017" Then
                    acadApp = CType(CreateObject("AutoCAD.Application.21", ""), Autodesk.AutoCAD.Interop.AcadApplication)
                ElseIf My.Settings.BGA_PRJ_CADVersion = "AutoCAD.2018" Then
                    acadApp = CType(CreateObject("AutoCAD.Application.22", ""), Autodesk.AutoCAD.Interop.AcadApplication)
                End If
            End Try
            ' When the setting matches none of the listed values acadApp stays Nothing, so this
            ' line throws and the outer handler shows the message.
            acadApp.Visible = True

            acadApp.WindowState = AcWindowState.acNorm
            acadApp.WindowLeft = 0
            acadApp.WindowTop = 0
            acadApp.Height = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height
            ' AutoCAD is sized to the full working height and the screen width minus the 317-pixel
            ' strip taken by this form.
            acadApp.Width = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width - 317

            Dim acadDoc As AutoCAD.AcadDocument
            acadDoc = acadApp.ActiveDocument

            acadDoc.Utility.Prompt("(C) Copyrigth Northwind Software - www.northwind-software.example ...")
            AppActivate(acadApp.Caption)

            Dim ContSet As Integer
            ' All existing selection sets are deleted so that "ZALDENIXSelectionSet" can be added
            ' again without clashing with a set of the same name.
            For ContSet = acadDoc.SelectionSets.Count - 1 To 0 Step -1
                acadDoc.SelectionSets.Item(ContSet).Delete()
            Next ContSet

            acadDoc = acadApp.ActiveDocument

            Dim Layer As String
            Layer = Nothing
            Dim Area_Campo As String
            Area_Campo = Nothing
            ' Each surface starts at 0; only the one chosen by a radio button later receives the
            ' summed area, the rest are inserted as 0.
            Dim SuperficieVerificata As Double
            SuperficieVerificata = 0
            Dim SuperficieOcc As Double
            SuperficieOcc = 0
            Dim SuperficieAss As Double
            SuperficieAss = 0
            Dim SuperficieEspro1 As Double
            SuperficieEspro1 = 0
            Dim SuperficieEspro2 As Double
            SuperficieEspro2 = 0
            Dim SuperficieEspro3 As Double
            SuperficieEspro3 = 0
            Dim SuperficieIndex As Double
            SuperficieIndex = 0
            ' The running total starts at "0" because the polyline loop adds each area to CDbl of
            ' this text.
            TextBox6.Text = CStr(0)
            If CheckBox5.Checked = True Then acadDoc.Utility.Prompt("Selezionare il nome della particella ...")
            Dim acadSSet As AutoCAD.AcadSelectionSet
            ' SelectOnScreen hands control to AutoCAD and returns once the user finishes picking
            ' entities.
            acadSSet = acadDoc.SelectionSets.Add("ZALDENIXSelectionSet")
            acadSSet.SelectOnScreen()
            Dim acadSSets As AutoCAD.AcadSelectionSets
            acadSSets = acadDoc.SelectionSets
            Dim x As Integer
            Dim v As Integer
            Dim acadSSetItem As AutoCAD.AcadSelectionSet
            Dim acadEntity As Object
            x = 0
            ' The set is found again by name in the document's collection; only the set named
            ' ZALDENIXSelectionSet is read.
            For Each acadSSetItem In acadSSets
                If acadSSetItem.Name = "ZALDENIXSelectionSet" Then
                    v = 0
                    For Each acadEntity In acadSSetItem
                        ' EntityName is upper-cased so the comparison does not depend on letter
                        ' case; entities other than single-line text are ignored in this first
                        ' pick.
                        Select Case UCase(acadEntity.EntityName)
                            Case "ACDBTEXT"
                                ' The text insertion point X and Y are kept with three decimals
                                ' and are later stored as the row's coordinates.
                                TextBox1.Text = Format(acadEntity.insertionpoint(0), "0.000")
                                TextBox2.Text = Format(acadEntity.insertionpoint(1), "0.000")
                                ' The label is read before the underline code is added, so the
                                ' stored parcel number never contains %%U.
                                Layer = acadEntity.textstring
                                ' %%U is AutoCAD's text control code for underlining, so the
                                ' picked label shows underlined in the drawing as a mark that it
                                ' was processed.
                                If CheckBox3.Checked Then acadEntity.textstring = "%%U" & acadEntity.textstring
                                If CheckBox1.Checked = True Then
                                    If RadioButton10.Checked = True Then
                                        acadEntity.Color = AutoCAD.ACAD_COLOR.acYellow
                                    ElseIf RadioButton9.Checked = True Then
                                        acadEntity.Color = AutoCAD.ACAD_COLOR.acBlue
                                    ElseIf RadioButton8.Checked = True Then
                                        acadEntity.Color = AutoCAD.ACAD_COLOR.acRed
                                    End If
                                End If
                        End Select
                        v = v + 1
                    Next
                    x = x + 1
                End If
            Next

            Dim MsgBoxResult As DialogResult = Windows.Forms.DialogResult.Yes
            ' Each pass clears the old selection sets, asks for a new pick and adds the areas
            ' found; the loop ends when the user answers No.
            Do While MsgBoxResult = DialogResult.Yes
                Dim f As Integer
                For f = 0 To acadDoc.SelectionSets.Count - 1
                    acadDoc.SelectionSets.Item(f).Delete()
                Next f

                acadDoc.Utility.Prompt("Selezionare l'entità grafica per il calcolo della superficie ...")


                acadSSet = acadDoc.SelectionSets.Add("ZALDENIXSelectionSet")
                acadSSet.SelectOnScreen()
                acadSSets = acadDoc.SelectionSets
                Dim acadEntity1 As Object
                x = 0
                For Each acadSSetItem In acadSSets
                    If acadSSetItem.Name = "ZALDENIXSelectionSet" Then
                        v = 0
                        For Each acadEntity1 In acadSSetItem
                            Select Case UCase(acadEntity1.EntityName)
                                ' Only lightweight polylines contribute an area; circles, hatches
                                ' and other closed shapes in the pick are skipped.
                                Case "ACDBPOLYLINE"
                                    Area_Campo = Format(acadEntity1.Area, "0.000")
                                    ' Each area is rounded to three decimals before it is added,
                                    ' e.g. 12.3456 and 7.1 become 12.346 + 7.100 = 19.446 in
                                    ' TextBox6.
                                    TextBox6.Text = CDbl(TextBox6.Text) + CDbl(Area_Campo)
                                    If CheckBox1.Checked = True Then
                                        If RadioButton10.Checked = True Then
                                            acadEntity1.Color = AutoCAD.ACAD_COLOR.acYellow
                                        ElseIf RadioButton9.Checked = True Then
                                            acadEntity1.Color = AutoCAD.ACAD_COLOR.acBlue
                                        ElseIf RadioButton8.Checked = True Then
                                            acadEntity1.Color = AutoCAD.ACAD_COLOR.acRed
                                        End If
                                    End If
                            End Select
                            v = v + 1
                        Next
                        x = x + 1
                    End If
                Next
                ' Focus moves to this form so the question appears in front, then goes back to
                ' AutoCAD for the next pick.
                AppActivate(Me.Text)
                MsgBoxResult = MsgBox("Si vuole selezionare un altro poligono ?", MsgBoxStyle.YesNo, "Zaldenix Info")
                AppActivate(acadApp.Caption)
            Loop

            ' The text is built from TextBox4 plus optional parts, e.g. an empty prefix, label 123
            ' and total 19.446 give "Pc.:123 Sup.:19.446".
            If CheckBox2.Checked = True Then
                Dim Punto(2) As Double
                Dim TestoDaScrivere As String
                TestoDaScrivere = Nothing
                TestoDaScrivere = TextBox4.Text
                If CheckBox5.Checked = True Then
                    TestoDaScrivere = TestoDaScrivere & "Pc.:" & Layer & " "
                End If

                If CheckBox6.Checked = True Then
                    TestoDaScrivere = TestoDaScrivere & "Sup.:" & TextBox6.Text
                End If

                ' GetPoint waits for the user to click the insertion point of the new text in the
                ' drawing.
                Punto = acadDoc.Utility.GetPoint(, "Enter a point: ")
                ' TextBox5 holds the text height; a value Double.Parse cannot read raises an
                ' exception before any row is inserted.
                acadDoc.ModelSpace.AddText(TestoDaScrivere, Punto, Double.Parse(TextBox5.Text))
            End If

            Dim Giorno As Date = Date.Now
            ' The extraction date is stored as a dd/MM/yyyy string, not as a date value.
            Dim Data_Oggi As String = Giorno.ToString("dd/MM/yyyy")


            If CheckBox4.Checked = True Then
                ' Each checked radio button copies the total area into its own surface variable.
                If RadioButton7.Checked = True Then SuperficieVerificata = CDbl(TextBox6.Text)
                If RadioButton1.Checked = True Then SuperficieOcc = CDbl(TextBox6.Text)
                If RadioButton2.Checked = True Then SuperficieAss = CDbl(TextBox6.Text)
                If RadioButton3.Checked = True Then SuperficieEspro1 = CDbl(TextBox6.Text)
                If RadioButton4.Checked = True Then SuperficieEspro2 = CDbl(TextBox6.Text)
                If RadioButton5.Checked = True Then SuperficieEspro3 = CDbl(TextBox6.Text)
                If RadioButton6.Checked = True Then SuperficieIndex = CDbl(TextBox6.Text)
                Dim Sql_esegue_query As String
                ' The column list and the fourteen ? placeholders must stay in the same order as
                ' the parameters added below.
                Sql_esegue_query = "INSERT INTO ZALDENIX_DATI_CAD_PARTICELLE ( DATA_ESTRAZIONEDATI_UTE, " &
                    "CODICE_AMMINISTRATIVO, " &
                    "SEZIONE, FOGLIO, NUMERO, SUPERFICIE, " &
                    "OCCUPARE_SUPERFICIE, " &
                    "ASSERVIRE_SUPERFICIE, " &
                    "ESPROPRIARE_SUPERFICIE, " &
                    "IND_EXTRA1_SUPERFICIE, " &
                    "IND_EXTRA2_SUPERFICIE, " &
                    "IND_EXTRA3_SUPERFICIE, " &
                    "COORDINATA_X, COORDINATA_Y ) " &
                    "VALUES ( ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ? );"
                Dim Connessione As New System.Data.OleDb.OleDbConnection(My.Settings.BGA_PRJ_strConn)
                Connessione.Open()
                Dim CommandOLE As New System.Data.OleDb.OleDbCommand(Sql_esegue_query, Connessione)
                ' OleDb binds ? placeholders by position, so the @Espr names are not used for
                ' matching and only the order of these calls counts.
                CommandOLE.Parameters.AddWithValue("@Espr1", Data_Oggi)
                CommandOLE.Parameters.AddWithValue("@Espr2", ComboBox1.Text)
                CommandOLE.Parameters.AddWithValue("@Espr3", ComboBox2.Text)
                CommandOLE.Parameters.AddWithValue("@Espr4", ComboBox3.Text)
                ' If no text entity was picked Layer is still Nothing, and an empty string is
                ' stored as NUMERO instead.
                CommandOLE.Parameters.AddWithValue("@Espr5", If(Layer, ""))
                CommandOLE.Parameters.AddWithValue("@Espr6", SuperficieVerificata)
                CommandOLE.Parameters.AddWithValue("@Espr7", SuperficieOcc)
                CommandOLE.Parameters.AddWithValue("@Espr8", SuperficieAss)
                CommandOLE.Parameters.AddWithValue("@Espr9", SuperficieEspro1)
                CommandOLE.Parameters.AddWithValue("@Espr10", SuperficieEspro2)
                CommandOLE.Parameters.AddWithValue("@Espr11", SuperficieEspro3)
                CommandOLE.Parameters.AddWithValue("@Espr12", SuperficieIndex)
                ' The coordinates go in as the formatted text from TextBox1 and TextBox2.
                CommandOLE.Parameters.AddWithValue("@Espr13", TextBox1.Text)
                CommandOLE.Parameters.AddWithValue("@Espr14", TextBox2.Text)
                CommandOLE.ExecuteNonQuery()
                Connessione.Close()

                Dim QRY_STRING As String
                QRY_STRING = "SELECT * FROM ZALDENIX_DATI_CAD_PARTICELLE "

                ' The table is reloaded in full so the inserted row shows up, replacing any F3/F4
                ' filter that was active.
                Me.Load_DataBASE(QRY_STRING)
            End If

            AppActivate(Me.Text)
            ' Moves the grid to its last row once the drawing work is finished.
            C1TrueDBGrid1.MoveLast()
            Me.Cursor = System.Windows.Forms.Cursors.Default

        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Dim f As New StackFrame
            Dim oMsg As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & f.GetMethod.Name & ")"
            MsgBox(oMsg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(oMsg)
        End Try
    End Sub
    ''' <summary>
    ''' Toolbar save: sends pending grid edits to the database without asking, through the same
    ''' adapter and builder as Update_DataBASE.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Try
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor

            BindingSource1.EndEdit()
            If Not IsNothing(BGA_dataset.GetChanges) Then
                BGA_dataadapter.AcceptChangesDuringUpdate = True
                BGA_dataadapter.Update(BGA_dataset, "ZALDENIX_DATI_CAD_PARTICELLE")
                BGA_dataadapter.UpdateCommand = BGA_builder.GetUpdateCommand()
            End If

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Dim f As New StackFrame
            Dim oMsg As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & f.GetMethod.Name & ")"
            MsgBox(oMsg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(oMsg)
        End Try
    End Sub

    Private Sub Button2_Click( ByVal sender As System.Object,  ByVal e As System.EventArgs) Handles Button2.Click
        Try
            ' Exports whatever rows are currently loaded, so an active F3/F4 filter limits the
            ' export.
            C1TrueDBGrid1.ExportTo()
        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Dim f As New StackFrame
            Dim oMsg As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & f.GetMethod.Name & ")"
            MsgBox(oMsg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(oMsg)
        End Try
    End Sub
End Class
