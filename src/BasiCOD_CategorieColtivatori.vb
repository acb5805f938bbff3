' Shows the table ZALDENIX_CATEGORIE_COLTIVATORI in a grid, lets the user edit, search, filter,
' zoom, export, print, import and bulk-delete rows, and writes the edits back through an
' OleDbDataAdapter. Load_DataBASE is the one path that builds a new dataset, adapter and command
' builder from an SQL string and binds them to the grid through BindingSource1. The reload paths
' (view all, F3/F4 search and import) go through it. View all and the searches first call
' Verifica_Modifiche_DataBASE, because the new dataset replaces the old one and would drop any
' unsaved edits. The save paths (Update_DataBASE, Verifica_Modifiche_DataBASE, SaveDBbutton_Click)
' all read the adapter, dataset and builder fields, so they need at least one successful load
' first. The zoom handlers scale from baseline sizes that the Load event captures once, after the
' saved grid layout and the data are in place.
Imports System.Data.OleDb
''' <summary>
''' Edits on ZALDENIX_CATEGORIE_COLTIVATORI are held in the dataset until Save, a search, or closing the
''' window writes them.
''' </summary>
Public Class BasiCOD_CategorieColtivatori
    ''' <summary>
    ''' Replaced on every Load_DataBASE call and closed again before that call returns. Later
    ''' adapter writes go through the adapter's own connection, which the adapter opens and closes
    ''' around each Update.
    ''' </summary>
    Dim TORMEDOR_connection As OleDbConnection
    Dim TORMEDOR_dataadapter As OleDbDataAdapter
    ''' <summary>
    ''' Nothing until the first successful Load_DataBASE. The save paths call GetChanges on it, so
    ''' they need a load to have succeeded first.
    ''' </summary>
    Dim TORMEDOR_dataset As DataSet
    Dim TORMEDOR_builder As OleDbCommandBuilder

    Dim TORMEDOR_connection_db2 As OleDbConnection
    Dim TORMEDOR_dataadapter_db2 As OleDbDataAdapter
    Dim TORMEDOR_dataset_db2 As DataSet
    Dim TORMEDOR_builder_db2 As OleDbCommandBuilder

    Dim QRY_STRING_Order As String = Nothing

    ''' <summary>
    ''' Runs the given SQL and makes its result the grid's data. The text is stored in
    ''' My.Settings.TORMEDOR_LastQRY before anything runs, so even a query that fails is recorded.
    ''' The dataset, adapter and builder are built in locals and copied to the fields only after
    ''' Fill succeeds. A failing query therefore leaves the previous data, adapter and builder bound
    ''' and usable, while the message box reports the error.
    ''' </summary>
    Public Sub Load_DataBASE(ByVal QRY_STRING As String)
        '-------------------------------------------------------------------------------
        '| Routine  :  Load DB in griglia                                                  |
        '-------------------------------------------------------------------------------
        Try
            '-----------------------------------------
            '-- Lettura delle impostazioni correnti --
            '-----------------------------------------
            My.Settings.TORMEDOR_LastQRY = QRY_STRING
            Dim SQL_interrogazione_database As String = QRY_STRING

            '----------------------
            '-- Modo di apertura --
            '----------------------
            ' connessione al database
            TORMEDOR_connection = New System.Data.OleDb.OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            ' Opened explicitly and closed at the end of the Try. The Catch closes it too, so a
            ' failed Fill does not leave it open.
            TORMEDOR_connection.Open()
            '---------------------------------------
            '-- Creazione del oggetti database ... --
            '---------------------------------------
            Dim new_dataset As System.Data.DataSet = New System.Data.DataSet
            ' The adapter's SelectCommand is exactly QRY_STRING, so the same SQL defines both the
            ' rows shown and the rows the generated commands can update.
            Dim new_dataadapter As System.Data.OleDb.OleDbDataAdapter = New System.Data.OleDb.OleDbDataAdapter(SQL_interrogazione_database, TORMEDOR_connection)
            ' The builder generates the INSERT, UPDATE and DELETE commands used by Update. It
            ' works only because every query here selects from the single table
            ' ZALDENIX_CATEGORIE_COLTIVATORI.
            Dim new_builder As OleDbCommandBuilder = New OleDbCommandBuilder(new_dataadapter)
            ' Fill names the resulting DataTable ZALDENIX_CATEGORIE_COLTIVATORI. The BindingSource
            ' DataMember, the grid binding, Update and DeleteFilteredData's GetChanges all look
            ' the table up by this exact name, so every one of them must change together. Fill
            ' leaves every loaded row Unchanged.
            new_dataadapter.Fill(new_dataset, "ZALDENIX_CATEGORIE_COLTIVATORI")
            ' Assigned only here, after Fill has succeeded.
            TORMEDOR_dataset = new_dataset
            TORMEDOR_dataadapter = new_dataadapter
            TORMEDOR_builder = new_builder
            ' BindingSource1 sits between the grid and the dataset. The save paths call its
            ' EndEdit to push a cell still being edited into the DataTable before checking for
            ' changes.
            BindingSource1.DataSource = TORMEDOR_dataset
            BindingSource1.DataMember = "ZALDENIX_CATEGORIE_COLTIVATORI"
            C1TrueDBGrid1.DataSource = BindingSource1
            ' The third argument asks the grid to keep its existing columns instead of rebuilding
            ' them from the new table. This way a reload does not discard the layout loaded from
            ' XML in the Load event.
            C1TrueDBGrid1.SetDataBinding(BindingSource1, "ZALDENIX_CATEGORIE_COLTIVATORI", True)
            '------------------------
            '-- Chiusura database --
            '------------------------
            TORMEDOR_connection.Close()
        Catch ex As Exception
            ' Close on a connection that never opened does not throw, so this also covers an Open
            ' failure.
            If TORMEDOR_connection IsNot Nothing Then TORMEDOR_connection.Close()
            Me.Cursor = Cursors.Default                                             'Cursore Default
            ' A StackFrame created with no arguments describes the method it is created in, so
            ' sr.Name names the enclosing method. The same handler block, used throughout the
            ' form, reports the method it sits in. The text is shown and also placed on the
            ' clipboard.
            Dim st As New System.Diagnostics.StackFrame
            Dim sr As System.Reflection.MethodBase = st.GetMethod
            Dim msg As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + sr.Name + ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo  error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msg)
        End Try
    End Sub
    ''' <summary>
    ''' Refreshes the status area from the grid's current cell. RibbonButton1 shows the cell value,
    ''' and RibbonButton1_Click copies that text. The labels turn the grid's zero-based indexes into
    ''' one-based ones: Row 0, Col 2 displays "Row 1" and "Col 3". Called after every load,
    ''' navigation key and mouse click.
    ''' </summary>
    Public Sub Aggiorna_Dati_Griglia()
        '------------------------------------------------------------------------------------------------
        '--          Routine di aggiornamento del DataGridView
        '------------------------------------------------------------------------------------------------
        ' --- funzione aggionamento ---
        Try
            RibbonButton1.Text = C1TrueDBGrid1(C1TrueDBGrid1.Row, C1TrueDBGrid1.Col).ToString
            RibbonLabel1.Text = "Row " & C1TrueDBGrid1.Row + 1
            RibbonLabel2.Text = "Col " & C1TrueDBGrid1.Col + 1
        Catch ex As Exception
            Me.Cursor = Cursors.Default                                             'Cursore Default
            Dim st As New System.Diagnostics.StackFrame
            Dim sr As System.Reflection.MethodBase = st.GetMethod
            Dim msg As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + sr.Name + ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msg)
        End Try
    End Sub
    ''' <summary>
    ''' Writes pending edits without asking. A failing Update is reported by the handler, and the
    ''' changed rows stay pending in the dataset.
    ''' </summary>
    Public Sub Update_DataBASE()
        '------------------------------------------------------------------------------------------------
        '--          Aggiornamento del Database
        '------------------------------------------------------------------------------------------------
        '-- apro e aggiorno il database
        Try
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor                                          'Cursore attesa
            ' Commits the edit still open in the current cell. Without it, a value typed but not
            ' yet left would not appear in GetChanges.
            BindingSource1.EndEdit()
            ' GetChanges returns Nothing when no row is Added, Modified or Deleted, so an
            ' untouched table never goes to the database. Editing one cell yields one Modified row
            ' and a write.
            If Not (IsNothing(TORMEDOR_dataset.GetChanges())) = True Then
                ' With AcceptChangesDuringUpdate True, each row written successfully becomes
                ' Unchanged. A later GetChanges then no longer sees it, and a second save does not
                ' write it again.
                TORMEDOR_dataadapter.AcceptChangesDuringUpdate = True                        'Aggiorna automaticamente il database
                TORMEDOR_dataadapter.Update(TORMEDOR_dataset, "ZALDENIX_CATEGORIE_COLTIVATORI")       'Aggiorna database / da' errore dopo aver modificato il database con accdb compattato
                ' Stores the builder's generated UPDATE command on the adapter after the write.
                ' The Update call above already used the builder's commands.
                TORMEDOR_dataadapter.UpdateCommand = TORMEDOR_builder.GetUpdateCommand()
            End If
            Me.Cursor = Cursors.Default                                             'Cursore Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default                                             'Cursore Default
            Dim st As New System.Diagnostics.StackFrame
            Dim sr As System.Reflection.MethodBase = st.GetMethod
            Dim msg As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + sr.Name + ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msg)
        End Try
    End Sub
    ''' <summary>
    ''' Asks before writing pending edits and tells the caller whether to go on. It returns True
    ''' when nothing changed, when the user answers No, or when the write succeeds. It returns False
    ''' only when an exception is caught, for example a failed Update. The search and view-all
    ''' callers then stop before reloading, so edits that could not be written are not replaced.
    ''' </summary>
    Public Function Verifica_Modifiche_DataBASE() As Boolean
        '------------------------------------------------------------------------------------------------
        '--          Aggiornamento del Database
        '------------------------------------------------------------------------------------------------
        '-- apro e aggiorno il database
        Try
            Application.DoEvents()
            BindingSource1.EndEdit()
            If Not (IsNothing(TORMEDOR_dataset.GetChanges())) = True Then
                ' Yes is the default button, so Enter saves. After No, the edits stay only in the
                ' dataset, and a caller that reloads next replaces that dataset and drops them.
                If MessageBox.Show("The database has been modified, do you want to save it ? ", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                    TORMEDOR_dataadapter.AcceptChangesDuringUpdate = True                      'Aggiorna automaticamente il database
                    TORMEDOR_dataadapter.Update(TORMEDOR_dataset, "ZALDENIX_CATEGORIE_COLTIVATORI") 'Aggiorna database / da' errore dopo aver modificato il database con accdb compattato
                    TORMEDOR_dataadapter.UpdateCommand = TORMEDOR_builder.GetUpdateCommand()
                End If
            End If
            Return True
        Catch ex As Exception
            Me.Cursor = Cursors.Default                                               'Cursore Default
            Dim st As New System.Diagnostics.StackFrame
            Dim sr As System.Reflection.MethodBase = st.GetMethod
            Dim msg As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + sr.Name + ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msg)
            Return False
        End Try
    End Function
    Private Sub BasiCOD_Diritti_DragOver(sender As Object, e As DragEventArgs) Handles Me.DragOver
    End Sub

#Region "ZOOM"
    ''' <summary>
    ''' Baselines captured at the end of the Load event, when the grid is at its saved layout. Every
    ''' zoom multiplies these values, not the current ones, so zooms never compound. With a 20-pixel
    ''' row height, choosing 150% gives 30 and then choosing 50% gives 10, not 15.
    ''' </summary>
    Dim TORMEDOR_Zoom_rowHeight, TORMEDOR_Zoom_recSelWidth As Integer
    Dim TORMEDOR_Zoom_fontSize As Single
    ''' <summary>
    ''' One Single per display column of split 0, in display order, matched by index in
    ''' TORMEDOR_Zoom. The grid must therefore have the same columns it had at load.
    ''' </summary>
    Dim TORMEDOR_Zoom_colWidths As ArrayList = New ArrayList()

    ''' <summary>
    ''' Scales row height, record-selector width, the Normal font and each column width by pcnt,
    ''' where 1.0 is the load-time size. RowHeight and RecordSelectorWidth are Integer, so the
    ''' Single product is rounded on assignment. A 17-pixel row at 0.5 gives 8.5, which rounds to
    ''' the even value 8.
    ''' </summary>
    Private Sub TORMEDOR_Zoom(ByVal pcnt As Single)
        Try
            C1TrueDBGrid1.RowHeight = TORMEDOR_Zoom_rowHeight * pcnt
            C1TrueDBGrid1.RecordSelectorWidth = TORMEDOR_Zoom_recSelWidth * pcnt
            ' A new Font is built from the stored baseline size and the current family only, so it
            ' takes the default style.
            C1TrueDBGrid1.Styles("Normal").Font = New Font(C1TrueDBGrid1.Styles("Normal").Font.FontFamily, TORMEDOR_Zoom_fontSize * pcnt)
            For i As Integer = 0 To C1TrueDBGrid1.Splits(0).DisplayColumns.Count - 1
                C1TrueDBGrid1.Splits(0).DisplayColumns(i).Width = CType(TORMEDOR_Zoom_colWidths(i), Single) * pcnt
            Next
        Catch ex As Exception
            Me.Cursor = Cursors.Default                                               'Cursore Default
            Dim st As New System.Diagnostics.StackFrame
            Dim sr As System.Reflection.MethodBase = st.GetMethod
            Dim msg As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + sr.Name + ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msg)
        End Try
    End Sub

    ''' <summary>
    ''' Each of the nine zoom handlers checks only its own menu item and unchecks the other eight,
    ''' so the items act as one choice, then applies its factor. Which item is checked matters
    ''' beyond the display, because FormClosed saves the grid layout only while Zoom100 is checked.
    ''' </summary>
    Private Sub Zoom50_Click(sender As Object, e As EventArgs) Handles Zoom50.Click
        Try
            Zoom50.Checked = True
            Zoom60.Checked = False
            Zoom70.Checked = False
            Zoom80.Checked = False
            Zoom90.Checked = False
            Zoom100.Checked = False
            Zoom120.Checked = False
            Zoom150.Checked = False
            Zoom200.Checked = False
            TORMEDOR_Zoom(0.5F)
        Catch ex As Exception
            ' The zoom handlers report errors with only the exception text, as an exclamation,
            ' without the method name used elsewhere.
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub
    Private Sub Zoom60_Click(sender As Object, e As EventArgs) Handles Zoom60.Click
        Try
            Zoom50.Checked = False
            Zoom60.Checked = True
            Zoom70.Checked = False
            Zoom80.Checked = False
            Zoom90.Checked = False
            Zoom100.Checked = False
            Zoom120.Checked = False
            Zoom150.Checked = False
            Zoom200.Checked = False
            TORMEDOR_Zoom(0.6F)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub Zoom70_Click(sender As Object, e As EventArgs) Handles Zoom70.Click
        Try
            Zoom50.Checked = False
            Zoom60.Checked = False
            Zoom70.Checked = True
            Zoom80.Checked = False
            Zoom90.Checked = False
            Zoom100.Checked = False
            Zoom120.Checked = False
            Zoom150.Checked = False
            Zoom200.Checked = False
            TORMEDOR_Zoom(0.7F)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub
    Private Sub Zoom80_Click(sender As Object, e As EventArgs) Handles Zoom80.Click
        Try
            Zoom50.Checked = False
            Zoom60.Checked = False
            Zoom70.Checked = False
            Zoom80.Checked = True
            Zoom90.Checked = False
            Zoom100.Checked = False
            Zoom120.Checked = False
            Zoom150.Checked = False
            Zoom200.Checked = False
            TORMEDOR_Zoom(0.8F)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub
    Private Sub Zoom90_Click(sender As Object, e As EventArgs) Handles Zoom90.Click
        Try
            Zoom50.Checked = False
            Zoom60.Checked = False
            Zoom70.Checked = False
            Zoom80.Checked = False
            Zoom90.Checked = True
            Zoom100.Checked = False
            Zoom120.Checked = False
            Zoom150.Checked = False
            Zoom200.Checked = False
            TORMEDOR_Zoom(0.9F)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Factor 1.0 restores every baseline exactly. This is also the only zoom state in which
    ''' closing the form saves the layout, so the saved file always holds unscaled sizes.
    ''' </summary>
    Private Sub Zoom100_Click(sender As Object, e As EventArgs) Handles Zoom100.Click
        Try
            Zoom50.Checked = False
            Zoom60.Checked = False
            Zoom70.Checked = False
            Zoom80.Checked = False
            Zoom90.Checked = False
            Zoom100.Checked = True
            Zoom120.Checked = False
            Zoom150.Checked = False
            Zoom200.Checked = False
            TORMEDOR_Zoom(1.0F)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub
    Private Sub Zoom120_Click(sender As Object, e As EventArgs) Handles Zoom120.Click
        Try
            Zoom50.Checked = False
            Zoom60.Checked = False
            Zoom70.Checked = False
            Zoom80.Checked = False
            Zoom90.Checked = False
            Zoom100.Checked = False
            Zoom120.Checked = True
            Zoom150.Checked = False
            Zoom200.Checked = False
            TORMEDOR_Zoom(1.2F)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub
    Private Sub Zoom150_Click(sender As Object, e As EventArgs) Handles Zoom150.Click
        Try
            Zoom50.Checked = False
            Zoom60.Checked = False
            Zoom70.Checked = False
            Zoom80.Checked = False
            Zoom90.Checked = False
            Zoom100.Checked = False
            Zoom120.Checked = False
            Zoom150.Checked = True
            Zoom200.Checked = False
            TORMEDOR_Zoom(1.5F)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub
    Private Sub Zoom200_Click(sender As Object, e As EventArgs) Handles Zoom200.Click
        Try
            Zoom50.Checked = False
            Zoom60.Checked = False
            Zoom70.Checked = False
            Zoom80.Checked = False
            Zoom90.Checked = False
            Zoom100.Checked = False
            Zoom120.Checked = False
            Zoom150.Checked = False
            Zoom200.Checked = True
            ' At 2.0, a column that was 90 wide at load becomes 180 and the font size doubles.
            TORMEDOR_Zoom(2.0F)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Reloads the whole table after offering to save. It leaves without reloading when
    ''' Verifica_Modifiche_DataBASE reports a failed save.
    ''' </summary>
    Private Sub ViewAllToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewAllToolStripMenuItem.Click
        Try
            If Not Verifica_Modifiche_DataBASE() Then Exit Sub
            Dim SQL_interrogazione_database As String
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor                                          'Cursore attesa
            ' Clears every column's grid-side filter text and turns off its filter application, so
            ' the freshly loaded full table is not hidden again by an old dropdown filter.
            For i As Integer = 0 To C1TrueDBGrid1.Columns.Count - 1    ' Reset filtro sulle colonne
                C1TrueDBGrid1.Columns(i).FilterText = ""
                C1TrueDBGrid1.Columns(i).FilterApplyText = False
            Next

            SQL_interrogazione_database = "SELECT * FROM ZALDENIX_CATEGORIE_COLTIVATORI "        ' carica la tabella completa

            ' ok esegue
            Load_DataBASE(SQL_interrogazione_database)
            Me.Cursor = Cursors.Default                                             'Cursore Default
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the filter dropdowns on all columns at once. If the item was unchecked, Filtro is
    ''' True, every column gets a multi-select filter dropdown and the item becomes checked; the
    ''' reverse happens when it was checked. With zero columns the loop never runs and the menu
    ''' check state does not change.
    ''' </summary>
    Private Sub ColumnFilterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ColumnFilterToolStripMenuItem.Click
        Try
            Dim Filtro As Boolean = Not ColumnFilterToolStripMenuItem.Checked ' read once: every column gets the same setting
            For u As Integer = 0 To C1TrueDBGrid1.Columns.Count - 1     'aggiorna lo stato del menu
                If Filtro Then
                    C1TrueDBGrid1.Columns(u).FilterDropdown = True
                    C1TrueDBGrid1.Columns(u).FilterMultiSelect = True
                    ColumnFilterToolStripMenuItem.Checked = True
                Else
                    C1TrueDBGrid1.Columns(u).FilterDropdown = False
                    C1TrueDBGrid1.Columns(u).FilterMultiSelect = False
                    ColumnFilterToolStripMenuItem.Checked = False
                End If
            Next
        Catch ex As Exception
            Me.Cursor = Cursors.Default                                             'Cursore Default
            Dim st As New System.Diagnostics.StackFrame
            Dim sr As System.Reflection.MethodBase = st.GetMethod
            Dim msg As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + sr.Name + ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msg)
        End Try
    End Sub

    ''' <summary>
    ''' Hands the export entirely to the grid's own ExportTo, so what is exported is what the grid
    ''' currently holds and shows.
    ''' </summary>
    Private Sub ExportDataToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExportDataToolStripMenuItem.Click
        Try
            C1TrueDBGrid1.ExportTo()
        Catch ex As Exception
            Me.Cursor = Cursors.Default                                             'Cursore Default
            Dim st As New System.Diagnostics.StackFrame
            Dim sr As System.Reflection.MethodBase = st.GetMethod
            Dim msg As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + sr.Name + ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msg)
        End Try
    End Sub

    ''' <summary>
    ''' Closing raises FormClosed, which offers to save edits and stores the layout, so this button
    ''' needs no save logic of its own.
    ''' </summary>
    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        Try
            Me.Close()
        Catch ex As Exception
            Me.Cursor = Cursors.Default                                               'Cursore Default
            Dim st As New System.Diagnostics.StackFrame
            Dim sr As System.Reflection.MethodBase = st.GetMethod
            Dim msg As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + sr.Name + ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msg)
        End Try
    End Sub

    ''' <summary>
    ''' Raised before an edited cell value is committed. It enables Save as soon as anything is
    ''' edited, and SaveDBbutton_Click disables it again after a successful write.
    ''' </summary>
    Private Sub C1TrueDBGrid1_BeforeColUpdate(sender As Object, e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles C1TrueDBGrid1.BeforeColUpdate
        Try
            SaveDBbutton.Enabled = True
        Catch ex As Exception
            Me.Cursor = Cursors.Default                                               'Cursore Default
            Dim st As New System.Diagnostics.StackFrame
            Dim sr As System.Reflection.MethodBase = st.GetMethod
            Dim msg As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + sr.Name + ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msg)
        End Try
    End Sub


    Private Sub C1TrueDBGrid1_Click(sender As Object, e As EventArgs) Handles C1TrueDBGrid1.Click
    End Sub

    ''' <summary>
    ''' F3 searches the current column and F4 searches every column; both are ignored while Alt is
    ''' held. Both offer to save first, pre-fill the prompt with the current cell's value and order
    ''' the result by the current column. In the input, * becomes % because the OLE DB provider's
    ''' LIKE uses % for any run of characters. A lone * becomes %, which matches every non-null
    ''' value and just reorders the table.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles C1TrueDBGrid1.KeyDown
        '-- Tasti funzione per ricerca
        Try
            Dim SQL_interrogazione_database, ricerca_in_campo_corrente, ricercaa_in_tutta_tabella, Campo_in_Cerca As String
            If e.Alt = False And e.KeyCode = Keys.F3 Then                           'Ricerca in campo corrente
                If Not Verifica_Modifiche_DataBASE() Then Exit Sub
                ' The current cell's value becomes the prompt's default text, so pressing OK at
                ' once searches for that exact value.
                ricerca_in_campo_corrente = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).Value.ToString()
                ' DataField is the underlying column name, which is used in both the WHERE and the
                ' ORDER BY clauses.
                Campo_in_Cerca = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).DataField.ToString
                Dim curr_col = C1TrueDBGrid1.Col
                ricerca_in_campo_corrente = InputBox("Enter text to search for in the current field." & vbCrLf &
                                    vbCrLf & "Note: the use of the character '*' is allowed for partial selections: it allows all the characters between one or two parts of a searched text string to be omitted." &
                                    vbCrLf &
                                    vbCrLf & "Digit a single asterisk to reorder the entire table according to the current field." & vbCrLf &
                                    vbCrLf, "Zaldenix Info", ricerca_in_campo_corrente)

                ricerca_in_campo_corrente = Replace(ricerca_in_campo_corrente, "*", "%")        ' trasforma * in statement LIKE
                ' InputBox returns an empty string on Cancel as well as on empty input, so both
                ' end the search with no reload. The * replacement above cannot turn empty input
                ' into non-empty input.
                If ricerca_in_campo_corrente = vbNullString Then Exit Sub
                ' Doubles single quotes so a quote stays inside the SQL string literal: d'oro
                ' becomes d''oro.
                ricerca_in_campo_corrente = Replace(ricerca_in_campo_corrente, "'", "''")
                Me.Cursor = Cursors.WaitCursor                                              'Cursore attesa
                ' For current field TITOLO and input ro*, the text becomes "SELECT * FROM
                ' ZALDENIX_CATEGORIE_COLTIVATORI WHERE [ZALDENIX_CATEGORIE_COLTIVATORI.TITOLO]
                ' Like 'ro%' ORDER BY TITOLO".
                SQL_interrogazione_database = "SELECT * FROM ZALDENIX_CATEGORIE_COLTIVATORI WHERE [" & "ZALDENIX_CATEGORIE_COLTIVATORI." & Campo_in_Cerca & "] Like '" & ricerca_in_campo_corrente & "' ORDER BY " & Campo_in_Cerca
                Load_DataBASE(SQL_interrogazione_database)
                Update_DataBASE()
                ' Refreshes the status labels for the current cell of the newly loaded rows.
                Aggiorna_Dati_Griglia()
                Me.Cursor = Cursors.Default                                                 'Cursore Default
            End If

            ' A separate If rather than ElseIf, but KeyCode cannot be both F3 and F4, so at most
            ' one branch runs per key press.
            If e.Alt = False And e.KeyCode = Keys.F4 Then                           'Ricerca in tutti i capi della tabella
                If Not Verifica_Modifiche_DataBASE() Then Exit Sub
                ricerca_in_campo_corrente = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).Value.ToString()
                Campo_in_Cerca = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).DataField.ToString
                Dim curr_col = C1TrueDBGrid1.Col
                ricerca_in_campo_corrente = InputBox("Enter text to search for all in the fields of table current ." & vbCrLf &
                                    vbCrLf & "Note: the use of the character '*' is allowed for partial selections: it allows all the characters between one or two parts of a searched text string to be omitted." &
                                    vbCrLf &
                                    vbCrLf & "Digit a single asterisk to reorder the entire table according to the current field." & vbCrLf &
                                    vbCrLf, "Zaldenix Info", ricerca_in_campo_corrente)
                ricerca_in_campo_corrente = Replace(ricerca_in_campo_corrente, "*", "%")
                If ricerca_in_campo_corrente = vbNullString Then Exit Sub
                ricerca_in_campo_corrente = Replace(ricerca_in_campo_corrente, "'", "''")
                ricercaa_in_tutta_tabella = "SELECT * FROM ZALDENIX_CATEGORIE_COLTIVATORI "
                ricercaa_in_tutta_tabella += "WHERE "

                Dim campi_ricerca As String = Nothing
                ' Builds one LIKE test per grid column, joined by OR, with no OR after the last
                ' one. For columns CODICE and TITOLO this gives
                ' "[ZALDENIX_CATEGORIE_COLTIVATORI.CODICE] LIKE 'x' OR
                ' [ZALDENIX_CATEGORIE_COLTIVATORI.TITOLO] LIKE 'x' ". campi_ricerca starts as Nothing,
                ' which VB concatenation treats as an empty string.
                For i As Integer = 0 To C1TrueDBGrid1.Columns.Count - 1 Step 1
                    If i = C1TrueDBGrid1.Columns.Count - 1 Then             ' ora costruisco la linea di ricerca
                        campi_ricerca += "[" + "ZALDENIX_CATEGORIE_COLTIVATORI." & C1TrueDBGrid1.Columns(i).DataField.ToString + "] LIKE '" + ricerca_in_campo_corrente + "' "
                    Else
                        campi_ricerca += "[" + "ZALDENIX_CATEGORIE_COLTIVATORI." & C1TrueDBGrid1.Columns(i).DataField.ToString + "] LIKE '" + ricerca_in_campo_corrente + "' OR "
                    End If
                Next i
                ' Appends the ORDER BY on the current column after the OR chain. The final text
                ' has the shape "SELECT * FROM ZALDENIX_CATEGORIE_COLTIVATORI WHERE [..CODICE]
                ' LIKE 'x' OR [..TITOLO] LIKE 'x' ORDER BY CODICE".
                ricercaa_in_tutta_tabella += campi_ricerca + "ORDER BY " & Campo_in_Cerca
                Load_DataBASE(ricercaa_in_tutta_tabella)
                Update_DataBASE()
                Aggiorna_Dati_Griglia()
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default                                             'Cursore Default
            Dim st As New System.Diagnostics.StackFrame
            Dim sr As System.Reflection.MethodBase = st.GetMethod
            Dim msg As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + sr.Name + ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msg)
        End Try
    End Sub

    ''' <summary>
    ''' Uses KeyUp so the grid has already moved its current cell when the status is read. Only
    ''' navigation keys refresh it; typing does not.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles C1TrueDBGrid1.KeyUp
        Try
            If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up Or
                                e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.PageDown Or
                                e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or
                                e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then
                Aggiorna_Dati_Griglia()
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim st As New System.Diagnostics.StackFrame
            Dim sr As System.Reflection.MethodBase = st.GetMethod
            Dim msg As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + sr.Name + ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msg)
        End Try
    End Sub

    ''' <summary>
    ''' A click can move the current cell, so the status labels are re-read after each one.
    ''' </summary>
    Private Sub C1TrueDBGrid1_MouseClick(sender As Object, e As MouseEventArgs) Handles C1TrueDBGrid1.MouseClick
        Try
            Aggiorna_Dati_Griglia()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim st As New System.Diagnostics.StackFrame
            Dim sr As System.Reflection.MethodBase = st.GetMethod
            Dim msg As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + sr.Name + ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msg)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the current cell text that Aggiorna_Dati_Griglia placed on the button.
    ''' </summary>
    Private Sub RibbonButton1_Click(sender As Object, e As EventArgs) Handles RibbonButton1.Click
        Clipboard.Clear()
        Clipboard.SetText(RibbonButton1.Text)
    End Sub

    ''' <summary>
    ''' Copies CODICE and TITOLO from a user-chosen database file into the project database, then
    ''' reloads the grid. It refuses to run unless the grid shows no rows.
    ''' </summary>
    Private Sub ImportFromXREFToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportFromXREFToolStripMenuItem.Click
        Try
            ' Rows.Count - 1 is -1 only when there are no rows. With 0 rows the import proceeds;
            ' with 3 rows the value is 2, so a message is shown and nothing is imported.
            If (C1TrueDBGrid1.Splits(0).Rows.Count - 1) <> -1 Then          ' verifico se la tabella è vuota
                MsgBox("Importazione possibile solo con base dati vuota ...", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Zaldenix Info")
                Exit Sub
            End If
            Dim result As DialogResult
            Dim Dlg_Name As New OpenFileDialog
            Dlg_Name.RestoreDirectory = True
            Dlg_Name.AddExtension = True
            Dlg_Name.ValidateNames = True
            Dlg_Name.ShowHelp = True
            Dlg_Name.DefaultExt = "accdb"
            Dlg_Name.FileName = ""
            Dlg_Name.Title = "Open Microsoft database"
            Dlg_Name.Filter = "Microsoft db (*.accdb)|*.accdb|All Files (*.*)|*.*"
            Dlg_Name.FilterIndex = 1
            Dlg_Name.InitialDirectory = My.Settings.User_MYDOCUMENT_DATABASE_FOLDER
            result = Dlg_Name.ShowDialog(Me)
            If result = Windows.Forms.DialogResult.OK Then
                Dim SQL_comando_database As String
                Me.Cursor = Cursors.WaitCursor                              ' cursore di wait
                Application.DoEvents()                                      ' Attende evento
                ' crea la stringa di connessione al database di riferimento (XREF)
                My.Settings.TORMEDOR_PRJ_strConn_XREF = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & Dlg_Name.FileName
                ' scrive i dati selezionati nella base dati corrente del progetto (TORMEDOR_PRJ_strConn)
                SQL_comando_database = "INSERT INTO [" & My.Settings.ProjectNAME_FOLDER & "\" & My.Settings.ProjectNAME_ACCDB & ";pwd=DB_PASSWORD_PLACEHOLDER].ZALDENIX_CATEGORIE_COLTIVATORI " &
                                "(CODICE, TITOLO ) " &
                                "SELECT [ZALDENIX_CATEGORIE_COLTIVATORI.CODICE], [ZALDENIX_CATEGORIE_COLTIVATORI.TITOLO] " &
                                "FROM ZALDENIX_CATEGORIE_COLTIVATORI; "

                ' operazioni iniziali
                Dim TORMEDOR_connection_xref As OleDbConnection
                Dim TORMEDOR_connection_comando_sql As OleDbCommand

                ' connessione al database di riferimento
                TORMEDOR_connection_xref = New System.Data.OleDb.OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn_XREF)
                TORMEDOR_connection_xref.Open()
                ' The Finally closes the source connection even when the INSERT fails. The
                ' exception then reaches the outer handler, which skips the reload below.
                Try
                    TORMEDOR_connection_comando_sql = New OleDbCommand(SQL_comando_database, TORMEDOR_connection_xref)
                    TORMEDOR_connection_comando_sql.ExecuteNonQuery()
                Finally
                    TORMEDOR_connection_xref.Close()
                End Try

                ' carica il database appena caricato
                Dim SQL_interrogazione_database As String = "SELECT * FROM ZALDENIX_CATEGORIE_COLTIVATORI "
                ' Reloads through the project connection string so the rows just inserted appear
                ' in the grid.
                Load_DataBASE(SQL_interrogazione_database)
                Aggiorna_Dati_Griglia()
                Me.Cursor = Cursors.Default                                 ' cursore di default
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim st As New System.Diagnostics.StackFrame
            Dim sr As System.Reflection.MethodBase = st.GetMethod
            Dim msg As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + sr.Name + ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msg)
        End Try
    End Sub

    ''' <summary>
    ''' Does the same write as Update_DataBASE and then disables the button. If Update throws, the
    ''' disable line is skipped, so the button stays enabled and the failed rows remain pending.
    ''' DeleteFilteredData relies on that pending state.
    ''' </summary>
    Private Sub SaveDBbutton_Click(sender As Object, e As EventArgs) Handles SaveDBbutton.Click
        '------------------------------------------------------------------------------------------------
        '--          Aggiornamento del Database
        '------------------------------------------------------------------------------------------------
        '-- apro e aggiorno il database
        Try
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor                                          'Cursore attesa
            BindingSource1.EndEdit()
            ' After one edited cell and one deleted row, GetChanges holds two rows, and Update
            ' issues one UPDATE and one DELETE.
            If Not (IsNothing(TORMEDOR_dataset.GetChanges())) = True Then
                TORMEDOR_dataadapter.AcceptChangesDuringUpdate = True                        'Aggiorna automaticamente il database
                TORMEDOR_dataadapter.Update(TORMEDOR_dataset, "ZALDENIX_CATEGORIE_COLTIVATORI")       'Aggiorna database / da' errore dopo aver modificato il database con accdb compattato
                TORMEDOR_dataadapter.UpdateCommand = TORMEDOR_builder.GetUpdateCommand()
            End If
            SaveDBbutton.Enabled = False
            Me.Cursor = Cursors.Default                                             'Cursore Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default                                             'Cursore Default
            Dim st As New System.Diagnostics.StackFrame
            Dim sr As System.Reflection.MethodBase = st.GetMethod
            Dim msg As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + sr.Name + ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msg)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every row the grid currently shows in split 0, which is what remains after any grid
    ''' filters, and writes each deletion at once. No is the default button. The wait cursor is set
    ''' before the answer is checked and reset at the end on both paths.
    ''' </summary>
    Private Sub DeleteFilteredDataToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteFilteredDataToolStripMenuItem.Click
        Try
            Application.DoEvents()
            Dim punto_inserimento As DialogResult = MessageBox.Show("Do you want to delete all filtered data ?", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            Me.Cursor = Cursors.WaitCursor
            If punto_inserimento = Windows.Forms.DialogResult.Yes Then
                ' Walks from the last row to the first, so removing a row never shifts the index
                ' of a row still to be visited. With 3 rows it visits 2, then 1, then 0.
                For n As Integer = C1TrueDBGrid1.Splits(0).Rows.Count - 1 To 0 Step -1
                    C1TrueDBGrid1.Row = n
                    C1TrueDBGrid1.Delete()
                    ' Each deletion is written before the next one. The save handler reports its
                    ' own errors and does not rethrow them.
                    SaveDBbutton_Click(sender, e)
                    ' Pending changes right after a save mean that save failed. The loop stops
                    ' there, so at most the one unwritten deletion is left pending.
                    If Not IsNothing(TORMEDOR_dataset.Tables("ZALDENIX_CATEGORIE_COLTIVATORI").GetChanges()) Then
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                Next n
                Aggiorna_Dati_Griglia()
                Me.Cursor = Cursors.Default
                MsgBox("All data filtered deleted ... ", MsgBoxStyle.Information, "Zaldenix Info")
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default                                             'Cursore Default
            Dim st As New System.Diagnostics.StackFrame
            Dim sr As System.Reflection.MethodBase = st.GetMethod
            Dim msg As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + sr.Name + ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msg)
        End Try
    End Sub

    ''' <summary>
    ''' A navigator delete only marks the row Deleted in the dataset, so Save is enabled to write
    ''' it.
    ''' </summary>
    Private Sub BindingNavigatorDeleteItem_Click(sender As Object, e As EventArgs) Handles BindingNavigatorDeleteItem.Click
        SaveDBbutton.Enabled = True
    End Sub

    ''' <summary>
    ''' Sets up the grid's PrintInfo and opens a print preview. The header is made bold and titled
    ''' with the table name, column headers repeat on every page, and the footer shows the page
    ''' number through the grid's \p placeholder.
    ''' </summary>
    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripButton3.Click
        Dim pi As C1.Win.C1TrueDBGrid.PrintInfo = Me.C1TrueDBGrid1.PrintInfo   ' Assign PrintInfo object to a local variable
        Dim newFont As New Font(pi.PageHeaderStyle.Font.Name, pi.PageHeaderStyle.Font.Size, FontStyle.Bold)
        pi.PageHeaderStyle.Font = newFont     ' Modify header font
        pi.PageHeader = "Zaldenix.Evo - Basi dati codificate (ZALDENIX_CATEGORIE_COLTIVATORI)"
        pi.RepeatColumnHeaders = True
        pi.PageFooter = "Page: \p"
        pi.UseGridColors = False
        pi.PrintPreview()
        ' Clears only the local reference. The settings stay on the grid's PrintInfo for later
        ' previews.
        pi = Nothing
    End Sub

    ''' <summary>
    ''' Offers to save pending edits, but the result is not checked, so a failed save does not stop
    ''' the window from closing. The grid layout is written only at 100% zoom. The file the Load
    ''' event reads back therefore always holds unscaled sizes, which the zoom baselines depend on.
    ''' </summary>
    Private Sub BasiCOD_CategorieColtivatori_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Verifica modifiche e chiede se aggiornare il database
            Verifica_Modifiche_DataBASE()
            For n As Integer = 0 To Application.OpenForms.Count - 1 Step 1
                If Application.OpenForms(n).Name.ToString = "MDIParent1" Then

                End If
            Next
            ' Only while the 100% item is checked, so a scaled layout is never stored as the base
            ' layout.
            If Zoom100.Checked = True Then
                C1TrueDBGrid1.SaveLayout(My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER & "\BasiCOD_CategorieColtivatori.xml")
            End If
            Me.Visible = False
        Catch ex As Exception
            Me.Cursor = Cursors.Default                                               'Cursore Default
            Dim st As New System.Diagnostics.StackFrame
            Dim sr As System.Reflection.MethodBase = st.GetMethod
            Dim msg As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + sr.Name + ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msg)
        End Try
    End Sub

    ''' <summary>
    ''' Loading order matters. The grid is bound and its saved layout loaded first, then the data is
    ''' loaded and the status labels filled. The zoom baselines are read last, so they reflect the
    ''' saved layout with the data in place. Reading them earlier would make every later zoom scale
    ''' from wrong widths.
    ''' </summary>
    Private Sub BasiCOD_CategorieColtivatori_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Dim SQL_interrogazione_database As String

            Dim finestraLarghezza As Integer
            Dim finestraAltezza As Integer

            Application.DoEvents()                                                  ' Attende evento
            Me.Cursor = Cursors.WaitCursor                                          'Cursore attesa
            '----------------------------------------------------
            '-- Caricamento del database e/o dell'anagrafica  --
            '----------------------------------------------------
            C1TrueDBGrid1.DataSource = BindingSource1
            Me.C1TrueDBGrid1.LoadLayout(My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER & "\BasiCOD_CategorieColtivatori.xml")
            C1TrueDBGrid1.PreviewInfo.ZoomFactor = 100.0
            ' The preview window is sized to the screen divided by 1.25, which is 80% in each
            ' direction: on 1920×1080 it is 1536×864.
            C1TrueDBGrid1.PreviewInfo.Size = New Size(CInt(My.Computer.Screen.Bounds.Width / 1.25), CInt(My.Computer.Screen.Bounds.Height / 1.25))
            '---------------------------------
            '-- Visualizzazione formmaschera --
            '---------------------------------
            SQL_interrogazione_database = "SELECT * FROM ZALDENIX_CATEGORIE_COLTIVATORI "
            Load_DataBASE(SQL_interrogazione_database)
            Aggiorna_Dati_Griglia()

            ' The size is read before Dock is turned off and applied again afterwards, so the
            ' window keeps the size it had, and it is then placed at the top-left corner.
            finestraLarghezza = Me.Size.Width
            finestraAltezza = Me.Size.Height
            Dim dimenW As Integer
            Me.Dock = DockStyle.None
            Me.Size = New Size(finestraLarghezza, finestraAltezza)
            Me.Location = New System.Drawing.Point(0, 0)
            dimenW = CInt(System.Windows.Forms.SystemInformation.PrimaryMonitorSize.Width * 15 / 567 / 2.54)
            DimW.Visible = False                                                    ' Elimino la visualizzazione delle proprieta del form ridimensionamento
            DimH.Visible = False
            C1TrueDBGrid1.VisualStyle = C1.Win.C1TrueDBGrid.VisualStyle.Custom
            ' Setup control for Zooming fx
            For Each dc As C1.Win.C1TrueDBGrid.C1DisplayColumn In C1TrueDBGrid1.Splits(0).DisplayColumns
                ' Widths are read after binding and layout, so they are the true 100% values that
                ' TORMEDOR_Zoom scales from.
                TORMEDOR_Zoom_colWidths.Add(CType(dc.Width, Single))
            Next
            ' Taken after data and layout are applied, so TORMEDOR_Zoom at factor 1.0 gives back
            ' exactly these values.
            TORMEDOR_Zoom_rowHeight = C1TrueDBGrid1.RowHeight
            TORMEDOR_Zoom_recSelWidth = C1TrueDBGrid1.RecordSelectorWidth
            TORMEDOR_Zoom_fontSize = C1TrueDBGrid1.Styles("Normal").Font.Size

            Me.Cursor = Cursors.Default                                             'Cursore Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default                                             'Cursore Default
            Dim st As New System.Diagnostics.StackFrame
            Dim sr As System.Reflection.MethodBase = st.GetMethod
            Dim msg As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + sr.Name + ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msg)
        End Try
    End Sub


End Class
