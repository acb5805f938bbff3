' Shows one parcel table in an editable grid docked beside an AutoCAD window. The user can search
' the table, pick text in the drawing, and write the picked coordinates plus appointment data back
' into the current row. Load_DataBASE runs a SELECT, keeps the adapter, command builder and
' dataset in form fields, and binds the dataset through BindingSource1 to the grid. The save paths
' (Update_DataBASE, the toolbar button, and Verifica_Modifiche_DataBASE before a new search or on
' close) reuse those fields, so a load must come first. Grid edits stay in the dataset only until
' one of these saves runs.
Imports System.Data.OleDb
Public Class ProDATI_CAD
    'ROUTINE GENERALI PER IL DATA BASE
    Dim TORMEDOR_connection As OleDb.OleDbConnection
    ''' <summary>
    ''' Adapter, dataset and builder are replaced together by each successful Load_DataBASE call and
    ''' read by every save path. They are Nothing until the first load succeeds, so a save attempted
    ''' before that raises inside the caller's Try and is reported by its Catch.
    ''' </summary>
    Dim TORMEDOR_dataadapter As OleDb.OleDbDataAdapter
    Dim TORMEDOR_dataset As DataSet
    Dim TORMEDOR_builder As OleDb.OleDbCommandBuilder

    Dim TORMEDOR_connection_db2 As OleDb.OleDbConnection
    Dim TORMEDOR_dataadapter_db2 As OleDb.OleDbDataAdapter
    Dim TORMEDOR_dataset_db2 As DataSet
    Dim TORMEDOR_builder_db2 As OleDb.OleDbCommandBuilder

    Dim QRY_STRING_Order As String = Nothing
    '************************************
    '************************************
    '************************************
    Public Sub Load_DataBASE(ByVal QRY_STRING As String)
        Try
            'SALVATAGGIO ULTIMA QUERY ESEGUITA
            My.Settings.TORMEDOR_LastQRY = QRY_STRING
            Dim QRY As String = QRY_STRING
            'ROUTINE DI UPDATE DATABASE GENERALE
            'IMPOSTA LA CONNESSIONE DB
            TORMEDOR_connection = New System.Data.OleDb.OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            '************************************
            'IMPOSTA IL DATASET CHE VIENE PASSATO AL CONTROLLO DB GRID
            TORMEDOR_connection.Open()
            Dim new_dataset As DataSet = New DataSet
            '************************************
            Dim new_dataadapter As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter(QRY, TORMEDOR_connection)
            ' The command builder derives INSERT, UPDATE and DELETE from the SELECT of this
            ' adapter. Saving therefore works only while the query reads the single table
            ' ZALDENIX_DATI_PARTICELLE with its key column.
            Dim new_builder As OleDb.OleDbCommandBuilder = New OleDb.OleDbCommandBuilder(new_dataadapter)
            ' Fill names the result table ZALDENIX_DATI_PARTICELLE whatever the query reads or
            ' filters; the binding below and every Update call look the table up by that same
            ' name, so the three must stay in step.
            new_dataadapter.Fill(new_dataset, "ZALDENIX_DATI_PARTICELLE")
            ' The fields are replaced only after Fill has succeeded, so a query that fails leaves
            ' the previously loaded dataset bound to the grid, together with any edits still
            ' pending in it.
            TORMEDOR_dataset = new_dataset
            TORMEDOR_dataadapter = new_dataadapter
            TORMEDOR_builder = new_builder
            '************************************
            BindingSource1.DataSource = TORMEDOR_dataset
            BindingSource1.DataMember = "ZALDENIX_DATI_PARTICELLE"
            '************************************
            'SISTEMAZIONE ULTIMI SETTAGGI GRID
            C1TrueDBGrid1.DataSource = BindingSource1
            C1TrueDBGrid1.SetDataBinding(BindingSource1, "ZALDENIX_DATI_PARTICELLE", True)
            TORMEDOR_connection.Close()
            '************************************
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            'VISUALIZZA MESSAGGIO ERRORE
            Dim st As StackFrame = New StackFrame()
            Dim sf As System.Reflection.MethodBase = st.GetMethod()
            Dim errore As String = ex.Message & vbCrLf & "(" & Me.Name & " - " & sf.Name & ")"
            ' The connection is only created inside the Try, so it can still be Nothing here;
            ' Close on an already closed connection does nothing.
            If TORMEDOR_connection IsNot Nothing Then TORMEDOR_connection.Close()
            MsgBox(errore, MsgBoxStyle.Critical, "RalreNo  error information ...")
            Clipboard.Clear() : Clipboard.SetText(errore)
        End Try
    End Sub
    '************************************
    Public Sub Update_DataBASE()
        ' Writes pending grid edits to the database through the adapter and generated commands of
        ' the last load; with no changes only the cursor toggles. With AcceptChangesDuringUpdate
        ' each saved row is marked unchanged, so a later GetChanges returns Nothing and the close
        ' prompt does not ask again for the same edits.
        Try
            ' The EndEdit below commits the row still being edited in the grid into the dataset;
            ' without it GetChanges would not see that row and its edit would not be written.
            Application.DoEvents() : Me.Cursor = Cursors.WaitCursor
            '************************************
            'UPDATE DEL DATABASE
            BindingSource1.EndEdit()
            '************************************
            If IsNothing(TORMEDOR_dataset.GetChanges()) = False Then
                'ACCETTANDO LE MODIFICHE MESSE IN BUFFER
                TORMEDOR_dataadapter.AcceptChangesDuringUpdate = True
                'UPDATE DEL DB
                TORMEDOR_dataadapter.Update(TORMEDOR_dataset, "ZALDENIX_DATI_PARTICELLE")
                'ISTRUZIONE OBBLIGATORIA PER FARE IL REFRESH DELLE MODIFICHE EFFETTUATE IN CAMPO
                TORMEDOR_dataadapter.UpdateCommand = TORMEDOR_builder.GetUpdateCommand()
            End If
            '************************************
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            'VISUALIZZA MESSAGGIO ERRORE
            Dim st As StackFrame = New StackFrame()
            Dim sf As System.Reflection.MethodBase = st.GetMethod()
            Dim errore As String = ex.Message & vbCrLf & "(" & Me.Name & " - " & sf.Name & ")"
            MsgBox(errore, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear() : Clipboard.SetText(errore)
        End Try
    End Sub
    '************************************
    Public Function Verifica_Modifiche_DataBASE() As Boolean
        ' Asks about saving only when the dataset holds changes. It returns True after a Yes,
        ' after a No, and when nothing changed, and returns False only when an exception was
        ' caught, which is the one case where the F3 and F4 searches stop.
        Try
            Application.DoEvents()
            '************************************
            'UPDATE DEL DATABASE
            BindingSource1.EndEdit()
            '************************************
            'VERIFICA SE ESISTONO MODIFICHE DA REGISTRARE
            If IsNothing(TORMEDOR_dataset.GetChanges()) = False Then
                ' Yes is the default button. Answering No keeps the edits in the dataset, but the
                ' next Load_DataBASE replaces that dataset, and closing the form drops it, so
                ' those edits are lost.
                Dim resp As DialogResult = MessageBox.Show("The database has been modified, do you want to save it ? ", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                If resp = DialogResult.Yes Then
                    'ACCETTANDO LE MODIFICHE MESSE IN BUFFER
                    TORMEDOR_dataadapter.AcceptChangesDuringUpdate = True
                    'UPDATE DEL DB
                    TORMEDOR_dataadapter.Update(TORMEDOR_dataset, "ZALDENIX_DATI_PARTICELLE")
                    'ISTRUZIONE OBBLIGATORIA PER FARE IL REFRESH DELLE MODIFICHE EFFETTUATE IN CAMPO
                    TORMEDOR_dataadapter.UpdateCommand = TORMEDOR_builder.GetUpdateCommand()
                End If
            End If
            Return True
            '************************************
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            'VISUALIZZA MESSAGGIO ERRORE
            Dim st As StackFrame = New StackFrame()
            Dim sf As System.Reflection.MethodBase = st.GetMethod()
            Dim errore As String = ex.Message & vbCrLf & "(" & Me.Name & " - " & sf.Name & ")"
            MsgBox(errore, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear() : Clipboard.SetText(errore)
            Return False
        End Try
    End Function
    '************************************
    Private Sub ProDATI_CAD_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' The returned value is ignored here, so the form closes whether or not the save went
            ' through.
            Verifica_Modifiche_DataBASE()
            '***************************
            Me.Visible = False
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            'VISUALIZZA MESSAGGIO ERRORE
            Dim st As StackFrame = New StackFrame()
            Dim sf As System.Reflection.MethodBase = st.GetMethod()
            Dim errore As String = ex.Message & vbCrLf & "(" & Me.Name & " - " & sf.Name & ")"
            MsgBox(errore, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear() : Clipboard.SetText(errore)
        End Try
    End Sub

    ''' <summary>
    ''' Toolbar save, performing the same steps as Update_DataBASE; the Tools replace enables this
    ''' button afterwards so its changes can be written.
    ''' </summary>
    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        Try
            Application.DoEvents() : Me.Cursor = Cursors.WaitCursor
            '************************************
            'UPDATE DEL DATABASE
            BindingSource1.EndEdit()
            '************************************
            If IsNothing(TORMEDOR_dataset.GetChanges()) = False Then
                'ACCETTANDO LE MODIFICHE MESSE IN BUFFER
                TORMEDOR_dataadapter.AcceptChangesDuringUpdate = True
                'UPDATE DEL DB
                TORMEDOR_dataadapter.Update(TORMEDOR_dataset, "ZALDENIX_DATI_PARTICELLE")
                'ISTRUZIONE OBBLIGATORIA PER FARE IL REFRESH DELLE MODIFICHE EFFETTUATE IN CAMPO
                TORMEDOR_dataadapter.UpdateCommand = TORMEDOR_builder.GetUpdateCommand()
            End If
            '************************************
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            'VISUALIZZA MESSAGGIO ERRORE
            Dim st As StackFrame = New StackFrame()
            Dim sf As System.Reflection.MethodBase = st.GetMethod()
            Dim errore As String = ex.Message & vbCrLf & "(" & Me.Name & " - " & sf.Name & ")"
            MsgBox(errore, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear() : Clipboard.SetText(errore)
        End Try
    End Sub

    Private Sub ProDATI_CAD_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Declared outside the Try so the Catch can close whichever lookup connection was open
        ' when a step failed.
        Dim oleConn As OleDbConnection = Nothing
        ' The saved grid layout is read from an XML file in the folder held by the user settings.
        ' The print preview is sized to the screen divided by 1.25; for example, a 1920 by 1080
        ' screen gives a preview of 1536 by 864.
        Try
            '************************************
            Application.DoEvents() : Me.Cursor = Cursors.WaitCursor
            '************************************
            C1TrueDBGrid1.DataSource = BindingSource1
            '************************************
            'RECUPERO EVENTUALE LAYOUT SALVATO IN PRECEDENZA
            C1TrueDBGrid1.LoadLayout(My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER & "\" & "ProDATI_CAD.xml")
            '************************************
            'ZOOM DELLA GRID
            C1TrueDBGrid1.PreviewInfo.ZoomFactor = 100
            '************************************
            C1TrueDBGrid1.PreviewInfo.Size = New System.Drawing.Size((My.Computer.Screen.Bounds.Width / 1.25), (My.Computer.Screen.Bounds.Height / 1.25))
            '************************************
            Dim QRY_VIEW As String = "SELECT * FROM ZALDENIX_DATI_PARTICELLE "
            ' Loads every row into the grid. Load_DataBASE catches its own errors, so a failed
            ' grid load does not stop the combo boxes below from being filled.
            Call Load_DataBASE(QRY_VIEW)
            '******************************************************
            '******************************************************
            '******************************************************
            Dim strSql As String
            Dim DTdins As DataSet
            '******************************************************
            'COMBO CONTRIBUENTE TECNICO DI RIFERIMENTO
            strSql = "SELECT DISTINCT TECNICO FROM ZALDENIX_TECNICI ORDER BY TECNICO "
            ' Each lookup opens its own connection, fills a fresh DTdins under TMP_TABLE and
            ' closes it, so each TMP_TABLE holds only the result of its own query.
            oleConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            oleConn.Open()
            '******************************************************
            DTdins = New DataSet
            Dim oleDa As OleDbDataAdapter
            oleDa = New OleDbDataAdapter(strSql, oleConn)
            oleDa.Fill(DTdins, "TMP_TABLE")
            '******************************************************
            If DTdins.Tables("TMP_TABLE").Rows.Count - 1 <> -1 Then
                For j As Integer = 0 To DTdins.Tables("TMP_TABLE").Rows.Count - 1
                    ' ToString turns a DBNull into an empty string, so a null value shows up as a
                    ' blank item in the list.
                    ComboBox1.Items.Add(DTdins.Tables("TMP_TABLE").Rows(j)("TECNICO").ToString)
                Next j
            End If
            '******************************************************
            oleConn.Close()
            '******************************************************
            'COMBO AMMINISTRATIVO
            strSql = "SELECT DISTINCT CODICE_AMMINISTRATIVO FROM ZALDENIX_DATI_PARTICELLE ORDER BY CODICE_AMMINISTRATIVO "
            oleConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            oleConn.Open()
            '******************************************************
            DTdins = New DataSet
            Dim oleDa2 As OleDbDataAdapter
            oleDa2 = New OleDbDataAdapter(strSql, oleConn)
            oleDa2.Fill(DTdins, "TMP_TABLE")
            '******************************************************
            If DTdins.Tables("TMP_TABLE").Rows.Count - 1 <> -1 Then
                For j As Integer = 0 To DTdins.Tables("TMP_TABLE").Rows.Count - 1
                    ComboBox2.Items.Add(DTdins.Tables("TMP_TABLE").Rows(j)("CODICE_AMMINISTRATIVO").ToString)
                Next j
            End If
            '******************************************************
            oleConn.Close()
            '******************************************************
            'COMBO FOGLIO
            strSql = "SELECT DISTINCT FOGLIO FROM ZALDENIX_DATI_PARTICELLE ORDER BY FOGLIO "
            oleConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            oleConn.Open()
            '******************************************************
            DTdins = New DataSet
            Dim oleDa3 As OleDbDataAdapter
            oleDa3 = New OleDbDataAdapter(strSql, oleConn)
            oleDa3.Fill(DTdins, "TMP_TABLE")
            '******************************************************
            If DTdins.Tables("TMP_TABLE").Rows.Count - 1 <> -1 Then
                For j As Integer = 0 To DTdins.Tables("TMP_TABLE").Rows.Count - 1
                    ComboBox3.Items.Add(DTdins.Tables("TMP_TABLE").Rows(j)("FOGLIO").ToString)
                Next j
            End If
            '******************************************************
            oleConn.Close()
            '******************************************************
            'COMBO SEZIONE
            strSql = "SELECT DISTINCT SEZIONE FROM ZALDENIX_DATI_PARTICELLE ORDER BY SEZIONE "
            oleConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            oleConn.Open()
            '******************************************************
            DTdins = New DataSet
            Dim oleDa4 As OleDbDataAdapter
            oleDa4 = New OleDbDataAdapter(strSql, oleConn)
            oleDa4.Fill(DTdins, "TMP_TABLE")
            '******************************************************
            If DTdins.Tables("TMP_TABLE").Rows.Count - 1 <> -1 Then
                For j As Integer = 0 To DTdins.Tables("TMP_TABLE").Rows.Count - 1
                    ComboBox4.Items.Add(DTdins.Tables("TMP_TABLE").Rows(j)("SEZIONE").ToString)
                Next j
            End If
            '******************************************************
            oleConn.Close()
            '******************************************************
            Dim W As Integer = 317
            ' The form becomes a 317-pixel strip at the right edge of the work area, with the full
            ' work-area height. Button1 gives the AutoCAD window the remaining width, so the 317
            ' used here and the one used there must match.
            Dim H As Integer = SystemInformation.WorkingArea.Height
            Me.Dock = DockStyle.Right
            Me.Size = New Size(W, H)
            '******************************************************
            Me.Location = New Point(SystemInformation.WorkingArea.Width - 317, 0)
            Dim SizeVerticalScrollBarFromGrid As Integer = (SystemInformation.PrimaryMonitorSize.Width * 15 / 567 / 2.54)
            '******************************************************
            C1TrueDBGrid1.VisualStyle = C1.Win.C1TrueDBGrid.VisualStyle.Custom
            '******************************************************
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ' Closes a lookup connection left open by the failing step; when nothing was open yet,
            ' oleConn is Nothing and is skipped.
            If oleConn IsNot Nothing Then oleConn.Close()
            'VISUALIZZA MESSAGGIO ERRORE
            Dim st As StackFrame = New StackFrame()
            Dim sf As System.Reflection.MethodBase = st.GetMethod()
            Dim errore As String = ex.Message & vbCrLf & "(" & Me.Name & " - " & sf.Name & ")"
            MsgBox(errore, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear() : Clipboard.SetText(errore)
        End Try
    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox2.SelectedIndexChanged
        Dim oleConn As OleDbConnection = Nothing
        ' Runs both on a user pick and when Button2 sets SelectedIndex, so selecting a grid row
        ' also refreshes the name shown in TextBox1.
        Try
            Application.DoEvents() : Me.Cursor = Cursors.WaitCursor
            '******************************************************
            Dim strSql As String
            Dim DTdins As DataSet
            '******************************************************
            'COMBO COMUNE
            strSql = "SELECT COMUNE FROM 2000_CODICI_COMUNI WHERE CODICE LIKE ?; "
            oleConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            oleConn.Open()
            '******************************************************
            DTdins = New DataSet
            Dim oleDa As OleDbDataAdapter
            oleDa = New OleDbDataAdapter(strSql, oleConn)
            ' OLE DB binds parameters to the ? markers by position, so the name @CODICE plays no
            ' part in matching. The combo text is compared with LIKE exactly as given, which is an
            ' exact match unless the text itself contains % or _.
            oleDa.SelectCommand.Parameters.AddWithValue("@CODICE", ComboBox2.Text)
            oleDa.Fill(DTdins, "TMP_TABLE")
            '******************************************************
            If DTdins.Tables("TMP_TABLE").Rows.Count - 1 <> -1 Then
                ' Each row overwrites TextBox1, so with several matches the last one read is
                ' shown; with no match TextBox1 keeps its earlier text.
                For j As Integer = 0 To DTdins.Tables("TMP_TABLE").Rows.Count - 1
                    TextBox1.Text = DTdins.Tables("TMP_TABLE").Rows(j)("COMUNE").ToString
                Next j
            End If
            '******************************************************
            oleConn.Close()
            '******************************************************
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            If oleConn IsNot Nothing Then oleConn.Close()
            'VISUALIZZA MESSAGGIO ERRORE
            Dim st As StackFrame = New StackFrame()
            Dim sf As System.Reflection.MethodBase = st.GetMethod()
            Dim errore As String = ex.Message & vbCrLf & "(" & Me.Name & " - " & sf.Name & ")"
            MsgBox(errore, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear() : Clipboard.SetText(errore)
        End Try
    End Sub
    '******************************************************
    Private Sub DateTimePicker1_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker1.ValueChanged
        Try
            Application.DoEvents() : Me.Cursor = Cursors.WaitCursor
            '****************************************************************************************************************
            'FORMATTO GENERICO GGMMAAAA --> GG/MM/AAAA
            Dim VaNu As Date = DateTimePicker1.Value
            ' The / in a custom format is replaced by the current culture's date separator, so
            ' TextBox2 follows the machine's settings with a two-digit day and month and a
            ' four-digit year. Button1 writes this text, not the picker's Date, into
            ' DATA_CONVOCAZIONE.
            Dim VaSt As String = VaNu.ToString("dd/MM/yyyy")
            TextBox2.Text = VaSt
            '****************************************************************************************************************
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            'VISUALIZZA MESSAGGIO ERRORE
            Dim st As StackFrame = New StackFrame()
            Dim sf As System.Reflection.MethodBase = st.GetMethod()
            Dim errore As String = ex.Message & vbCrLf & "(" & Me.Name & " - " & sf.Name & ")"
            MsgBox(errore, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear() : Clipboard.SetText(errore)
        End Try
    End Sub
    '******************************************************
    Private Sub C1TrueDBGrid1_HandleDestroyed(sender As Object, e As EventArgs) Handles C1TrueDBGrid1.HandleDestroyed

    End Sub

    Private Sub C1TrueDBGrid1_KeyDown(sender As Object, e As KeyEventArgs) Handles C1TrueDBGrid1.KeyDown
        Try
            Dim query As String
            Dim par As String
            Dim chiave As String
            ' F3 without Alt filters on the current column, and F4 without Alt searches every
            ' column. Both run the save prompt first, because Load_DataBASE replaces the dataset
            ' and would drop any unsaved edit.
            If e.Alt = False And e.KeyCode = Keys.F3 Then
                '************************************
                'VERIFICA SE ESISTONO MODIFICHE AD UN EVENTUALE DATA BASE
                If Not Verifica_Modifiche_DataBASE() Then Exit Sub
                ' The current cell's value seeds the input box, and the column's DataField names
                ' the column to search and to sort by.
                par = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).Value.ToString
                chiave = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).DataField.ToString
                Dim col As Integer = C1TrueDBGrid1.Col
                Dim messaggio As String
                messaggio = "Enter text to search for in the current field." & _
                vbCrLf & vbCrLf & _
                "Note: the use of the character '*' is allowed for partial selections: it allows all the characters between one or two parts of a searched text string to be omitted." & _
                vbCrLf & vbCrLf & _
                "Digit a single asterisk to reorder the entire table according to the current field." & _
                vbCrLf & vbCrLf
                par = Microsoft.VisualBasic.InputBox(messaggio, "Zaldenix Info", par)
                ' Asterisks become %, the wildcard this LIKE uses. For example, ROS* gives LIKE
                ' 'ROS%', and a lone * gives '%', which matches every non-null value and so only
                ' reorders the table. Cancel returns an empty string and ends the search.
                par = Replace(par, "*", "%")
                If par = vbNullString Then
                    Exit Sub
                End If
                ' Single quotes are doubled so a value with an apostrophe stays inside the quoted
                ' literal: L'ISOLA becomes 'L''ISOLA'.
                par = Replace(par, "'", "''")
                '************************************
                Me.Cursor = Cursors.WaitCursor
                'NUOVA ROUTINE PER LA VERSIONE DEL DB MULTIPLA
                query = "SELECT * FROM ZALDENIX_DATI_PARTICELLE WHERE [ZALDENIX_DATI_PARTICELLE." & chiave & "] Like '" & par & "' ORDER BY " & chiave
                ' The filtered rows become the grid's new dataset, sorted by the searched column.
                ' Right after a successful load the dataset holds no changes, so the following
                ' Update_DataBASE writes nothing and resets the cursor.
                Call Load_DataBASE(query)
                Call Update_DataBASE()
                Me.Cursor = Cursors.Default
            End If
            If e.Alt = False And e.KeyCode = Keys.F4 Then
                '************************************
                'VERIFICA SE ESISTONO MODIFICHE AD UN EVENTUALE DATA BASE
                If Not Verifica_Modifiche_DataBASE() Then Exit Sub
                par = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).Value.ToString
                chiave = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).DataField.ToString
                Dim col As Integer = C1TrueDBGrid1.Col
                Dim messaggio As String
                messaggio = "Enter text to search for all in the fields of table current ." & _
                vbCrLf & vbCrLf & _
                "Note: the use of the character '*' is allowed for partial selections: it allows all the characters between one or two parts of a searched text string to be omitted." & _
                vbCrLf & vbCrLf & _
                "Digit a single asterisk to reorder the entire table according to the current field." & _
                vbCrLf & vbCrLf
                par = Microsoft.VisualBasic.InputBox(messaggio, "Zaldenix Info", par)
                par = Replace(par, "*", "%")
                If par = vbNullString Then
                    Exit Sub
                End If
                par = Replace(par, "'", "''")
                ' The same pattern is tested against every grid column's DataField, while the
                ' current column still sets the sort order in ORDER BY.
                Dim SQL As String = "SELECT * FROM ZALDENIX_DATI_PARTICELLE "
                SQL = SQL & "WHERE "
                Dim TMP As String = Nothing
                ' Every grid column is joined with OR, and the last one has no trailing OR. With
                ' columns A and B and text x this gives "[ZALDENIX_DATI_PARTICELLE.A] LIKE 'x' OR
                ' [ZALDENIX_DATI_PARTICELLE.B] LIKE 'x' ".
                For I As Integer = 0 To C1TrueDBGrid1.Columns.Count - 1
                    If I = C1TrueDBGrid1.Columns.Count - 1 Then
                        'NUOVA ROUTINE PER LA VERSIONE DEL DB MULTIPLA
                        TMP = TMP & "[ZALDENIX_DATI_PARTICELLE." & C1TrueDBGrid1.Columns(I).DataField.ToString & "] LIKE '" & par & "' "
                        '****************************************************************
                    Else
                        'NUOVA ROUTINE PER LA VERSIONE DEL DB MULTIPLA
                        TMP = TMP & "[ZALDENIX_DATI_PARTICELLE." & C1TrueDBGrid1.Columns(I).DataField.ToString & "] LIKE '" & par & "' OR "
                    End If
                Next
                SQL = SQL & TMP & "ORDER BY " & chiave
                Call Load_DataBASE(SQL)
                Call Update_DataBASE()
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            'VISUALIZZA MESSAGGIO ERRORE
            Dim st As StackFrame = New StackFrame()
            Dim sf As System.Reflection.MethodBase = st.GetMethod()
            Dim errore As String = ex.Message & vbCrLf & "(" & Me.Name & " - " & sf.Name & ")"
            MsgBox(errore, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear() : Clipboard.SetText(errore)
        End Try
    End Sub

    Private Sub C1TrueDBGrid1_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles C1TrueDBGrid1.MouseDoubleClick
        Try
            ' Double-clicking the grid does the same as Button2; the mouse arguments pass as its
            ' EventArgs parameter.
            Call Button2_Click(sender, e)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            'VISUALIZZA MESSAGGIO ERRORE
            Dim st As StackFrame = New StackFrame()
            Dim sf As System.Reflection.MethodBase = st.GetMethod()
            Dim errore As String = ex.Message & vbCrLf & "(" & Me.Name & " - " & sf.Name & ")"
            MsgBox(errore, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear() : Clipboard.SetText(errore)
        End Try
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Try
            ' The row's administrative code, FOGLIO and SEZIONE select matching combo items.
            ' IndexOf returns -1 for a value not loaded at form start, which clears that combo's
            ' selection. Setting ComboBox2 raises its SelectedIndexChanged when the index changes,
            ' and that handler looks up COMUNE.
            Application.DoEvents() : Me.Cursor = Cursors.WaitCursor
            '****************************************************************************************************************
            ComboBox2.SelectedIndex = ComboBox2.Items.IndexOf(C1TrueDBGrid1.Columns("CODICE_AMMINISTRATIVO").Value.ToString)
            ComboBox3.SelectedIndex = ComboBox3.Items.IndexOf(C1TrueDBGrid1.Columns("FOGLIO").Value.ToString)
            ComboBox4.SelectedIndex = ComboBox4.Items.IndexOf(C1TrueDBGrid1.Columns("SEZIONE").Value.ToString)
            ' NUMERO is copied as text because no list holds it.
            TextBox4.Text = C1TrueDBGrid1.Columns("NUMERO").Value.ToString
            ' Coordinates are cleared so that after the next Button1 run they show only a position
            ' picked for this row.
            TextBox5.Text = ""
            TextBox6.Text = ""
            '****************************************************************************************************************
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            'VISUALIZZA MESSAGGIO ERRORE
            Dim st As StackFrame = New StackFrame()
            Dim sf As System.Reflection.MethodBase = st.GetMethod()
            Dim errore As String = ex.Message & vbCrLf & "(" & Me.Name & " - " & sf.Name & ")"
            MsgBox(errore, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear() : Clipboard.SetText(errore)
        End Try
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            Application.DoEvents() : Me.Cursor = Cursors.WaitCursor
            '****************************************************************************************************************
            '****************************************************************************************************************
            Dim MyAcad As Autodesk.AutoCAD.Interop.AcadApplication = Nothing
            ' GetObject with an empty path attaches to a running AutoCAD whose ProgID matches the
            ' version setting; when none is running it raises, and the Catch starts a new instance
            ' with CreateObject and the same ProgID. A setting that matches none of the listed
            ' values leaves MyAcad as Nothing, and the first use below raises into the outer
            ' Catch.
            Try
                If My.Settings.TORMEDOR_PRJ_CADVersion = "AutoCAD.2013" Then
                    MyAcad = CType(GetObject(, "AutoCAD.Application.19"), Autodesk.AutoCAD.Interop.AcadApplication)
                ElseIf My.Settings.TORMEDOR_PRJ_CADVersion = "AutoCAD.2014" Then
                    MyAcad = CType(GetObject(, "AutoCAD.Application.19.1"), Autodesk.AutoCAD.Interop.AcadApplication)
                ElseIf My.Settings.TORMEDOR_PRJ_CADVersion = "AutoCAD.2015" Then
                    MyAcad = CType(GetObject(, "AutoCAD.Application.20"), Autodesk.AutoCAD.Interop.AcadApplication)
                ElseIf My.Settings.TORMEDOR_PRJ_CADVersion = "AutoCAD.2016" Then
                    MyAcad = CType(GetObject(, "AutoCAD.Application.20.1"), Autodesk.AutoCAD.Interop.AcadApplication)
                ElseIf My.Settings.TORMEDOR_PRJ_CADVersion = "AutoCAD.2017" Then
                    MyAcad = CType(GetObject(, "AutoCAD.Application.21"), Autodesk.AutoCAD.Interop.AcadApplication)
                ElseIf My.Settings.TORMEDOR_PRJ_CADVersion = "AutoCAD.2018" Then
                    MyAcad = CType(GetObject(, "AutoCAD.Application.22"), Autodesk.AutoCAD.Interop.AcadApplication)
                End If
            Catch ex As Exception
                ' If CreateObject fails as well, that exception leaves this inner Catch and is
                ' reported by the outer one.
                If My.Settings.TORMEDOR_PRJ_CADVersion = "AutoCAD.2013" Then
                    MyAcad = CType(CreateObject("AutoCAD.Application.19"), Autodesk.AutoCAD.Interop.AcadApplication)
                ElseIf My.Settings.TORMEDOR_PRJ_CADVersion = "AutoCAD.2014" Then
                    MyAcad = CType(CreateObject("AutoCAD.Application.19.1"), Autodesk.AutoCAD.Interop.AcadApplication)
                ElseIf My.Settings.TORMEDOR_PRJ_CADVersion = "AutoCAD.2015" Then
                    MyAcad = CType(CreateObject("AutoCAD.Application.20"), Autodesk.AutoCAD.Interop.AcadApplication)
                ElseIf My.Settings.TORMEDOR_PRJ_CADVersion = "AutoCAD.2016" Then
                    MyAcad = CType(CreateObject("AutoCAD.Application.20.1"), Autodesk.AutoCAD.Interop.AcadApplication)
                ElseIf My.Settings.TORMEDOR_PRJ_CADVersion = "AutoCAD.2017" Then
                    MyAcad = CType(CreateObject("AutoCAD.Application.21"), Autodesk.AutoCAD.Interop.AcadApplication)
                ElseIf My.Settings.TORMEDOR_PRJ_CADVersion = "AutoCAD.2018" Then
                    MyAcad = CType(CreateObject("AutoCAD.Application.22"), Autodesk.AutoCAD.Interop.AcadApplication)
                End If
            End Try
            '***************************
            'VISUALIZZA ACAD AUTOCAD IN AZIONE
            MyAcad.Visible = True
            MyAcad.WindowState = Autodesk.AutoCAD.Interop.Common.AcWindowState.acNorm
            '***************************
            MyAcad.WindowLeft = 0
            MyAcad.WindowTop = 0
            ' AutoCAD fills the work area to the left of the 317-pixel strip the form occupies;
            ' for example, a 1920-pixel work area leaves a width of 1603.
            MyAcad.Height = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height
            MyAcad.Width = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width - 317
            '***************************
            Dim MyDwg As AutoCAD.AcadDocument
            ' The active drawing receives the prompt text and the on-screen selection below, and
            ' AppActivate brings AutoCAD forward so the user can pick in it.
            MyDwg = CType(MyAcad.ActiveDocument, AutoCAD.AcadDocument)
            MyDwg.Utility.Prompt("(C) Copyright Sample Labs - www.samplelabs.example ...")
            '*************************************************************************
            AppActivate(MyAcad.Caption)
            '*************************************************************************
            'Delete any object(s) from the previous Selection Sets: 
            For i As Integer = MyDwg.SelectionSets.Count - 1 To 0 Step -1
                ' Sets are deleted from the last index down, so removing one does not shift the
                ' indexes still to be visited. Clearing them all also frees the name that Add uses
                ' next.
                MyDwg.SelectionSets.Item(i).Delete()
            Next i
            '*************************************************************************
            'Create a new Selection Set: 
            MyDwg.SelectionSets.Add("ZALDENIXSelectionSet").SelectOnScreen()
            '*************************************************************************
            Dim objSelSet As AutoCAD.AcadSelectionSets
            Dim objSS As AutoCAD.AcadSelectionSet
            Dim objEnt As Object
            ' SelectOnScreen returns once the user finishes picking, and the loop then reads only
            ' the set created by this run. objEnt is late bound, so EntityName, insertionpoint,
            ' textstring and color are resolved at run time.
            objSelSet = MyDwg.SelectionSets
            Dim iCount, iCount2 As Integer
            iCount = 0
            For Each objSS In objSelSet
                If objSS.Name = "ZALDENIXSelectionSet" Then
                    iCount2 = 0
                    For Each objEnt In objSS
                        ' Only text entities are handled, compared case-insensitively with
                        ' ACDBTEXT; other picked objects are skipped. X and Y are written with
                        ' three decimals in the current culture's format, so 1234.5 gives
                        ' 1234.500, and when several texts are picked the last one's coordinates
                        ' remain.
                        If UCase(objEnt.EntityName) = "ACDBTEXT" Then
                            'Recupera la coordinata X e Y e prima posizione del testo
                            TextBox5.Text = Format(objEnt.insertionpoint(0), "0.000")
                            TextBox6.Text = Format(objEnt.insertionpoint(1), "0.000")
                            '*************************************************************************
                            If CheckBox3.Checked = True Then
                                ' %%U is the AutoCAD text control code for underline; it is
                                ' prepended again on every run over the same text.
                                objEnt.textstring = "%%U" & objEnt.textstring
                            End If
                            '*************************************************************************
                            If CheckBox1.Checked = True Then
                                ' With CheckBox1 on, the first checked radio button picks yellow,
                                ' blue or red; with none checked the colour stays as it was.
                                If RadioButton1.Checked = True Then
                                    objEnt.color = AutoCAD.ACAD_COLOR.acYellow
                                ElseIf RadioButton2.Checked = True Then
                                    objEnt.color = AutoCAD.ACAD_COLOR.acBlue
                                ElseIf RadioButton3.Checked = True Then
                                    objEnt.color = AutoCAD.ACAD_COLOR.acRed
                                End If
                            End If
                        End If
                        iCount2 = iCount2 + 1
                    Next
                    iCount = iCount + 1
                End If
            Next
            '*************************************************************************
            If CheckBox4.Checked = True Then
                '****************************
                C1TrueDBGrid1.Columns("DATA_CONVOCAZIONE").Value = TextBox2.Text
                '****************************
                C1TrueDBGrid1.Columns("ORA_CONVOCAZIONE").Value = TextBox3.Text
                '****************************
                C1TrueDBGrid1.Columns("TECNICO_CONVOCAZIONE").Value = ComboBox1.Text
                '****************************
                C1TrueDBGrid1.Columns("ESTRATTO_MAPPA_X").Value = TextBox5.Text
                '****************************
                C1TrueDBGrid1.Columns("ESTRATTO_MAPPA_Y").Value = TextBox6.Text
            End If
            '*************************************************************************
            If CheckBox2.Checked = True Then
                ' Values written under CheckBox4 go into the current row as pending dataset edits
                ' and reach the database only through a later save. CheckBox2 then moves to the
                ' next row so the next parcel can be picked straight away, and focus returns to
                ' this form by its title.
                C1TrueDBGrid1.MoveNext()
            End If
            '*************************************************************************
            AppActivate(Me.Text)
            '*************************************************************************
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            'VISUALIZZA MESSAGGIO ERRORE
            Dim st As StackFrame = New StackFrame()
            Dim sf As System.Reflection.MethodBase = st.GetMethod()
            Dim errore As String = ex.Message & vbCrLf & "(" & Me.Name & " - " & sf.Name & ")"
            MsgBox(errore, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear() : Clipboard.SetText(errore)
        End Try
    End Sub

    Private Sub ToolsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ToolsToolStripMenuItem.Click
        ' Columns 0 to 8 and 15 are refused by grid position, not by field name, so reordering
        ' grid columns changes which fields are protected.
        Try
            '*********************************
            If C1TrueDBGrid1.Col = 0 Or C1TrueDBGrid1.Col = 1 Or C1TrueDBGrid1.Col = 2 Or C1TrueDBGrid1.Col = 3 Or C1TrueDBGrid1.Col = 4 Or C1TrueDBGrid1.Col = 5 Or C1TrueDBGrid1.Col = 6 Or C1TrueDBGrid1.Col = 7 Or C1TrueDBGrid1.Col = 8 Or C1TrueDBGrid1.Col = 15 Then
                MsgBox("Column not editable ...", MsgBoxStyle.Exclamation, "Cavplus Info ...")
                Exit Sub
            End If
            '*********************************
            Dim String_find As String = Microsoft.VisualBasic.InputBox("Specific CHAR to replace:", "Cavplus Info", "")
            ' InputBox returns an empty string both on Cancel and on empty input, so either one
            ' ends the tool. The replacement must also be non-empty, so this tool cannot be used
            ' to delete characters.
            If String_find = vbNullString Then
                MsgBox("Exit function, CHAR null ...", MsgBoxStyle.Exclamation, "Cavplus Info ...")
                Exit Sub
            End If
            '*********************************
            Dim String_replace As String = Microsoft.VisualBasic.InputBox("New CHAR for replace:", "Cavplus Info", "")
            If String_replace = vbNullString Then
                MsgBox("Exit function, CHAR null ...", MsgBoxStyle.Exclamation, "Cavplus Info ...")
                Exit Sub
            End If
            '*********************************
            Dim ris As DialogResult = MessageBox.Show("Do you want Replace specific data ?", "Cavplus Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If ris = DialogResult.No Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            '*********************************
            Application.DoEvents() : Me.Cursor = Cursors.WaitCursor
            '*********************************
            Dim start As Integer = -1
            If C1TrueDBGrid1.AllowAddNew = True Then
                start = C1TrueDBGrid1.Splits(0).Rows.Count - 2
            Else
                start = C1TrueDBGrid1.Splits(0).Rows.Count - 1
            End If
            '*********************************
            For j As Integer = 0 To start
                '*********************************
                C1TrueDBGrid1.Row = j
                ' Setting Row makes row j current, so Columns(...).Value reads and writes that
                ' row's cell in the current column; empty cells are skipped.
                If C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).Value.ToString = "" Then
                Else
                    ' Replace changes every occurrence in the cell; for example, replacing . with
                    ' , turns 1.2.3 into 1,2,3.
                    C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).Value = Replace(CStr(C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).Value), String_find, String_replace)
                End If
                '*********************************
            Next
            '*********************************
            ToolStripButton1.Enabled = True
            '*********************************
            MsgBox("Replace function completed successfully ... ", MsgBoxStyle.Information, "Cavplus Info ...")
            '*********************************
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            'VISUALIZZA MESSAGGIO ERRORE
            Dim st As StackFrame = New StackFrame()
            Dim sf As System.Reflection.MethodBase = st.GetMethod()
            Dim errore As String = ex.Message & vbCrLf & "(" & Me.Name & " - " & sf.Name & ")"
            MsgBox(errore, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear() : Clipboard.SetText(errore)
        End Try
    End Sub

End Class
