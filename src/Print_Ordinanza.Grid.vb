' Loads rows of the PRINT_DATI_ORDINANZA table through OLE DB into a DataSet, shows them in the
' grid through BindingSource1, and writes edits back through a data adapter whose write commands
' come from a command builder. Load_DataBASE is the single path for replacing the data, and the
' F3/F4 searches and "view all" first call Verifica_Modifiche_DataBASE so pending edits can be
' saved before the dataset is swapped. Aggiorna_Dati_Griglia mirrors the active cell's text and
' 1-based position into ribbon controls after mouse clicks and navigation keys. The zoom menu
' rescales the grid from stored base sizes. Most handlers catch exceptions, show the message with
' the form and method name, and copy it to the clipboard.
Imports System.Data.OleDb

Partial Public Class Print_Ordinanza
    Inherits System.Windows.Forms.Form

    'BGA DB
    Private BGA_connection As OleDb.OleDbConnection
    ''' <summary>
    ''' The adapter, dataset and builder are replaced together on each successful Load_DataBASE, and
    ''' the save methods always write through the set that belongs to the data currently shown.
    ''' </summary>
    Private BGA_dataadapter As OleDb.OleDbDataAdapter
    ''' <summary>
    ''' Holds one table named PRINT_DATI_ORDINANZA; that name must match the one used in Fill, in
    ''' the BindingSource DataMember and in every Update call.
    ''' </summary>
    Private BGA_dataset As DataSet
    ''' <summary>
    ''' Built on the adapter so the adapter can generate its insert, update and delete commands from
    ''' the SELECT text when Update runs.
    ''' </summary>
    Private BGA_builder As OleDb.OleDbCommandBuilder

    'BGA Zoom
    Private BGA_Zoom_rowHeight As Integer
    ''' <summary>
    ''' Base sizes at 100% zoom; BGA_Zoom multiplies these rather than the grid's current sizes, so
    ''' picking 50% and then 200% gives twice the base, not the base unchanged.
    ''' </summary>
    Private BGA_Zoom_recSelWidth As Integer
    Private BGA_Zoom_fontSize As Single
    ''' <summary>
    ''' One base width per display column of split 0, in the same order as DisplayColumns; BGA_Zoom
    ''' reads entry i for column i, so it needs at least as many entries as there are columns.
    ''' </summary>
    Private BGA_Zoom_colWidths As New ArrayList()

    ''' <summary>
    ''' Replaces the shown data with the rows returned by QRY_STRING. The query is saved to settings
    ''' before anything can fail. The new dataset, adapter and builder are built in locals and
    ''' copied to the fields only after Fill succeeds, so on error the previous data and adapter
    ''' stay in use and the grid binding is not touched.
    ''' </summary>
    Public Sub Load_DataBASE(ByVal QRY_STRING As String)
        Try
            Dim My_QRY_STRING As String
            My.Settings.BGA_LastQRY = QRY_STRING
            My_QRY_STRING = QRY_STRING

            ' A new connection is created on each load from the connection string kept in
            ' settings.
            BGA_connection = New OleDb.OleDbConnection(My.Settings.BGA_PRJ_strConn)

            'apro il database
            BGA_connection.Open()

            'popolo il dataset
            Dim new_dataset As DataSet = New DataSet()
            Dim new_dataadapter As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter(My_QRY_STRING, BGA_connection)
            Dim new_builder As OleDb.OleDbCommandBuilder = New OleDb.OleDbCommandBuilder(new_dataadapter)
            ' The table name given here is the key that the binding and the later Update calls use
            ' to find the rows.
            new_dataadapter.Fill(new_dataset, "PRINT_DATI_ORDINANZA")
            BGA_dataset = new_dataset
            BGA_dataadapter = new_dataadapter
            BGA_builder = new_builder

            'valorizzo datagrid
            BindingSource1.DataSource = BGA_dataset
            ' The grid is bound to the BindingSource rather than straight to the dataset, which is
            ' why the save methods call BindingSource1.EndEdit to commit the row still being
            ' edited in the grid.
            BindingSource1.DataMember = "PRINT_DATI_ORDINANZA"
            C1TrueDBGrid1.DataSource = BindingSource1
            C1TrueDBGrid1.SetDataBinding(BindingSource1, "PRINT_DATI_ORDINANZA", True)

            'chiudo connessione
            BGA_connection.Close()

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ' The connection may already be open when Fill throws; the Nothing check covers a
            ' failure while the connection is being created.
            If BGA_connection IsNot Nothing Then BGA_connection.Close()
            ' GetMethod on a new StackFrame names the method that builds it, so the message says
            ' which handler failed; it is then shown and copied so the user can paste it.
            Dim EX_str As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & (New StackFrame).GetMethod.Name & ")"
            MsgBox(EX_str, MsgBoxStyle.Critical, "RalreNo  error information ...")
            Clipboard.Clear()
            Clipboard.SetText(EX_str)
        End Try
    End Sub 'Load_DataBASE

    ''' <summary>
    ''' Shows the active cell's text on RibbonButton1 and the 1-based position: grid Row 0 and Col 2
    ''' display "Row 1" and "Col 3". Clicking RibbonButton1 later copies that text to the clipboard.
    ''' </summary>
    Public Sub Aggiorna_Dati_Griglia()
        Try
            'Scrive in RibbonButton1 il testo contenuto nella cella attiva
            RibbonButton1.Text = C1TrueDBGrid1(C1TrueDBGrid1.Row, C1TrueDBGrid1.Col).ToString
            RibbonLabel1.Text = "Row " & (C1TrueDBGrid1.Row + 1)
            RibbonLabel2.Text = "Col " & (C1TrueDBGrid1.Col + 1)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim EX_str As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & (New StackFrame).GetMethod.Name & ")"
            MsgBox(EX_str, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(EX_str)
        End Try
    End Sub 'Aggiorna_Dati_Griglia

    ''' <summary>
    ''' Writes pending edits in the current dataset to the database without asking the user.
    ''' </summary>
    Public Sub Update_DataBASE()
        Try
            ' Processes queued window messages before the wait cursor is set and the edit is
            ' committed.
            Application.DoEvents()
            Cursor = Cursors.WaitCursor
            ' Without EndEdit the row the grid is still editing would not yet be in the dataset
            ' and would be missing from GetChanges.
            BindingSource1.EndEdit()
            ' GetChanges returns Nothing when no row was added, modified or deleted, so the
            ' adapter runs only when there is something to write.
            If Not IsNothing(BGA_dataset.GetChanges) Then
                ' Each written row is then marked unchanged, so a later GetChanges no longer sees
                ' it and the same edit is not written a second time.
                BGA_dataadapter.AcceptChangesDuringUpdate = True
                BGA_dataadapter.Update(BGA_dataset, "PRINT_DATI_ORDINANZA")
                BGA_dataadapter.UpdateCommand = BGA_builder.GetUpdateCommand
            End If
            Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim EX_str As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & (New StackFrame).GetMethod.Name & ")"
            MsgBox(EX_str, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(EX_str)
        End Try
    End Sub 'Update_DataBASE

    ''' <summary>
    ''' Called before any action that reloads the grid. If there are pending changes it asks whether
    ''' to save them and writes them on Yes; on No they are left to be thrown away by the reload.
    ''' Returns True whether or not anything was saved and False only after an exception, which
    ''' callers use to cancel the reload.
    ''' </summary>
    Public Function Verifica_Modifiche_DataBASE() As Boolean
        Try
            'Esegue verifica sul database e lo aggiorna
            Application.DoEvents()
            BindingSource1.EndEdit()
            If Not IsNothing(BGA_dataset.GetChanges) Then
                'Chiede all'utente se vuole salvare i cambiamenti
                Dim Update_DB As MsgBoxResult = MessageBox.Show("The database has been modified, do you want to save it ? ", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                ' MessageBox.Show returns a DialogResult, stored here as MsgBoxResult; the Yes
                ' members of the two enums share the same value, so the comparison holds.
                If Update_DB = Windows.Forms.DialogResult.Yes Then
                    'eventualmente salva il database
                    BGA_dataadapter.AcceptChangesDuringUpdate = True
                    ' If this write fails, the catch returns False and the caller keeps the
                    ' current data instead of reloading over the unsaved edits.
                    BGA_dataadapter.Update(BGA_dataset, "PRINT_DATI_ORDINANZA")
                    BGA_dataadapter.UpdateCommand = BGA_builder.GetUpdateCommand
                End If
            End If
            Return True
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim EX_str As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & (New StackFrame).GetMethod.Name & ")"
            MsgBox(EX_str, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(EX_str)
            Return False
        End Try
    End Function 'Verifica_Modifiche_DataBASE

#Region "--- Drag & Drop ---"

    ''' <summary>
    ''' Empty handler for the form's DragOver; no drop effect is set here.
    ''' </summary>
    Private Sub BasiCOD_Diritti_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragOver
    End Sub 'BasiCOD_Diritti_DragOver

#End Region

#Region "--- Menu Zoom & View & Filters ---"

    ''' <summary>
    ''' Example: with pcnt 1.5 and a stored row height of 20, RowHeight becomes 30, and choosing 1.0
    ''' later restores 20. The font keeps its family, and only its size is multiplied.
    ''' </summary>
    Private Sub BGA_Zoom(ByVal pcnt As Single)
        Try
            C1TrueDBGrid1.RowHeight = BGA_Zoom_rowHeight * pcnt
            C1TrueDBGrid1.RecordSelectorWidth = BGA_Zoom_recSelWidth * pcnt
            C1TrueDBGrid1.Styles("Normal").Font = New Font(C1TrueDBGrid1.Styles("Normal").Font.FontFamily, BGA_Zoom_fontSize * pcnt)
            ' Only split 0 is resized; each display column takes its stored width times the
            ' factor.
            For i As Integer = 0 To C1TrueDBGrid1.Splits(0).DisplayColumns.Count - 1
                C1TrueDBGrid1.Splits(0).DisplayColumns(i).Width = CSng(BGA_Zoom_colWidths(i)) * pcnt
            Next
        Catch ex As Exception  'GESTIONE ERRORI
            Me.Cursor = Cursors.Default
            Dim EX_str As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & (New StackFrame).GetMethod.Name & ")"
            MsgBox(EX_str, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(EX_str)
        End Try
    End Sub 'BGA_Zoom

    ''' <summary>
    ''' Each zoom item unchecks all the others so only one shows as checked, then applies its
    ''' factor. The nine zoom handlers differ only in which item they check and which factor they
    ''' pass.
    ''' </summary>
    Private Sub Zoom50_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom50.Click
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
            ' The trailing ! makes 0.5 a Single literal, matching BGA_Zoom's parameter type.
            BGA_Zoom(0.5!)
        Catch ex As Exception
            ' The zoom handlers show only the bare message, without the form and method name used
            ' by the other handlers.
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub 'Zoom50_Click

    Private Sub Zoom60_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom60.Click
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
            BGA_Zoom(0.6!)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub 'Zoom60_Click

    Private Sub Zoom70_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom70.Click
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
            BGA_Zoom(0.7!)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub 'Zoom70_Click

    Private Sub Zoom80_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom80.Click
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
            BGA_Zoom(0.8!)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub 'Zoom80_Click

    Private Sub Zoom90_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom90.Click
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
            BGA_Zoom(0.9!)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub 'Zoom90_Click

    Private Sub Zoom100_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom100.Click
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
            ' A factor of 1.0 puts back the stored base sizes exactly.
            BGA_Zoom(1.0!)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub 'Zoom100_Click

    Private Sub Zoom120_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom120.Click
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
            BGA_Zoom(1.2!)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub 'Zoom120_Click

    Private Sub Zoom150_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom150.Click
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
            BGA_Zoom(1.5!)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub 'Zoom150_Click

    Private Sub Zoom200_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom200.Click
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
            ' Example: a base column width of 80 becomes 160.
            BGA_Zoom(2.0!)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub 'Zoom200_Click

    ''' <summary>
    ''' Clears every column's filter text and turns off applied filtering before reloading all rows,
    ''' so leftover grid filters do not hide rows of the fresh result. Nothing is reloaded if the
    ''' save check returns False.
    ''' </summary>
    Private Sub ViewAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewAllToolStripMenuItem.Click
        Try
            If Not Verifica_Modifiche_DataBASE() Then Exit Sub
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
            For BGA_X As Integer = 0 To C1TrueDBGrid1.Columns.Count - 1
                C1TrueDBGrid1.Columns(BGA_X).FilterText = ""
                C1TrueDBGrid1.Columns(BGA_X).FilterApplyText = False
            Next
            ' With no WHERE and no ORDER BY, the rows come in whatever order the database returns
            ' them.
            Dim myQRY_STRING As String = "SELECT * FROM PRINT_DATI_ORDINANZA "
            Load_DataBASE(myQRY_STRING)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
        End Try
    End Sub 'ViewAllToolStripMenuItem_Click

    ''' <summary>
    ''' Toggles the per-column filter dropdowns. The new state is the opposite of the menu item's
    ''' current check, it is applied to every column with multi-select, and the check is updated to
    ''' match. With zero columns the loop body never runs, so the check does not change.
    ''' </summary>
    Private Sub ColumnFilterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ColumnFilterToolStripMenuItem.Click
        Try
            Dim bga_filter_on As Boolean = Not ColumnFilterToolStripMenuItem.Checked
            For bga_counter As Integer = 0 To C1TrueDBGrid1.Columns.Count - 1 Step 1
                If bga_filter_on = True Then
                    C1TrueDBGrid1.Columns(bga_counter).FilterDropdown = True
                    C1TrueDBGrid1.Columns(bga_counter).FilterMultiSelect = True
                    ColumnFilterToolStripMenuItem.Checked = True
                Else
                    C1TrueDBGrid1.Columns(bga_counter).FilterDropdown = False
                    C1TrueDBGrid1.Columns(bga_counter).FilterMultiSelect = False
                    ColumnFilterToolStripMenuItem.Checked = False
                End If
            Next

        Catch ex As Exception  'GESTIONE ERRORI
            Me.Cursor = Cursors.Default
            Dim EX_str As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & (New StackFrame).GetMethod.Name & ")"
            MsgBox(EX_str, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(EX_str)
        End Try
    End Sub 'ColumnFilterToolStripMenuItem_Click

    ''' <summary>
    ''' Calls the grid's parameterless ExportTo; a failure is reported the same way as in the other
    ''' handlers.
    ''' </summary>
    Private Sub ExportDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportDataToolStripMenuItem.Click
        Try
            C1TrueDBGrid1.ExportTo()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim EX_str As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & (New StackFrame).GetMethod.Name & ")"
            MsgBox(EX_str, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(EX_str)
        End Try
    End Sub 'ExportDataToolStripMenuItem_Click

#End Region

#Region "--- C1TrueDBGrid ---"


    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Try
            ' Exceptions raised while the form closes are reported by the catch below.
            Me.Close()
        Catch ex As Exception  'GESTIONE ERRORI
            Me.Cursor = Cursors.Default
            Dim EX_str As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & (New StackFrame).GetMethod.Name & ")"
            MsgBox(EX_str, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(EX_str)
        End Try
    End Sub 'ToolStripButton1_Click

    ''' <summary>
    ''' Enables the save button as soon as the grid is about to commit a changed cell value, before
    ''' the change reaches the dataset.
    ''' </summary>
    Private Sub C1TrueDBGrid1_BeforeColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles C1TrueDBGrid1.BeforeColUpdate
        Try
            SaveDBbutton.Enabled = True
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim EX_str As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & (New StackFrame).GetMethod.Name & ")"
            MsgBox(EX_str, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(EX_str)
        End Try
    End Sub 'C1TrueDBGrid1_BeforeColUpdate

    ''' <summary>
    ''' Empty; the ribbon refresh on click is done in the MouseClick handler below.
    ''' </summary>
    Private Sub C1TrueDBGrid1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Click
    End Sub 'C1TrueDBGrid1_Click

    ''' <summary>
    ''' F3 searches the active column and F4 searches every column. Both first offer to save pending
    ''' edits, prefill the prompt with the active cell's value, and rebuild the grid from a new
    ''' SELECT ordered by the active column.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyDown
        Try
            ' Requiring Alt to be up keeps Alt+F3 and Alt+F4 out of this search.
            If e.Alt = False And e.KeyCode = Keys.F3 Then
                If Not Verifica_Modifiche_DataBASE() Then Exit Sub
                Dim CELL_Value As String = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).Value.ToString
                Dim FIELD_Name As String = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).DataField.ToString
                Dim BGA_tmp_sort As Integer = C1TrueDBGrid1.Col
                Dim Risposta As String
                Risposta = InputBox("Enter text to search for in the current field." & vbCrLf & vbCrLf _
                                    & "Note: the use of the character '*' is allowed for partial selections: it allows all the characters between one or two parts of a searched text string to be omitted." & vbCrLf & vbCrLf _
                                    & "Digit a single asterisk to reorder the entire table according to the current field." & vbCrLf & vbCrLf _
                                    , "Zaldenix Info", CELL_Value, -1, -1)
                ' The '*' typed by the user becomes '%', the wildcard LIKE uses in the query:
                ' 'ros*' matches any value starting with "ros". A lone '*' becomes '%', which
                ' matches every non-null value, so the whole table is reordered by the field as
                ' the prompt says.
                Risposta = Replace(Risposta, "*", "%")
                ' InputBox returns an empty string when the user cancels or clears the box, so
                ' both end the search without reloading.
                If Risposta = "" Then
                    Exit Sub
                Else
                    ' Doubling single quotes keeps the input inside the quoted literal: l'ora
                    ' becomes l''ora.
                    Risposta = Replace(Risposta, "'", "''")
                    Me.Cursor = Cursors.WaitCursor
                    ' Example: field NOME and input ab* give SELECT * FROM PRINT_DATI_ORDINANZA
                    ' WHERE [PRINT_DATI_ORDINANZA.NOME] Like 'ab%' ORDER BY NOME.
                    Dim myQRY_STRING As String = "SELECT * FROM PRINT_DATI_ORDINANZA WHERE [PRINT_DATI_ORDINANZA." & FIELD_Name & "] Like '" & Risposta & "' ORDER BY " & FIELD_Name
                    Load_DataBASE(myQRY_STRING)
                    Update_DataBASE()
                    ' Refreshes the ribbon's cell text and position for the active cell after the
                    ' reload.
                    Aggiorna_Dati_Griglia()
                    Me.Cursor = Cursors.Default
                End If
            End If

            'esegue ricerca parziale e la applica all'intero database
            If e.Alt = False And e.KeyCode = Keys.F4 Then
                If Not Verifica_Modifiche_DataBASE() Then Exit Sub
                Dim CELL_Value As String = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).Value.ToString
                Dim FIELD_Name As String = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).DataField.ToString
                Dim BGA_tmp_sort As Integer = C1TrueDBGrid1.Col
                Dim Risposta As String
                Risposta = InputBox("Enter text to search for all in the fields of table current ." & vbCrLf & vbCrLf _
                                    & "Note: the use of the character '*' is allowed for partial selections: it allows all the characters between one or two parts of a searched text string to be omitted." & vbCrLf & vbCrLf _
                                    & "Digit a single asterisk to reorder the entire table according to the current field." & vbCrLf & vbCrLf _
                                    , "Zaldenix Info", CELL_Value, -1, -1)
                ' Same wildcard conversion, empty-input exit and quote doubling as the F3 search
                ' above.
                Risposta = Replace(Risposta, "*", "%")
                If Risposta = "" Then
                    Exit Sub
                Else
                    Risposta = Replace(Risposta, "'", "''")
                    Dim myQRY_STRING As String
                    myQRY_STRING = "SELECT * FROM PRINT_DATI_ORDINANZA "
                    myQRY_STRING &= "WHERE "
                    Dim myfiltro As String
                    ' Starts as Nothing; VB's & treats Nothing as an empty string, so the first
                    ' concatenation works.
                    myfiltro = Nothing
                    ' One LIKE test per grid column, joined with OR, so a row matches when any
                    ' column matches; only the last column gets no trailing OR. With columns A and
                    ' B and input x%, the filter is [PRINT_DATI_ORDINANZA.A] LIKE 'x%' OR
                    ' [PRINT_DATI_ORDINANZA.B] LIKE 'x%'.
                    For bgaCounter As Integer = 0 To C1TrueDBGrid1.Columns.Count - 1
                        If bgaCounter = C1TrueDBGrid1.Columns.Count - 1 Then
                            myfiltro = myfiltro & "[PRINT_DATI_ORDINANZA." & C1TrueDBGrid1.Columns(bgaCounter).DataField.ToString & "] LIKE '" & Risposta & "' "
                        Else
                            myfiltro = myfiltro & "[PRINT_DATI_ORDINANZA." & C1TrueDBGrid1.Columns(bgaCounter).DataField.ToString & "] LIKE '" & Risposta & "' OR "
                        End If
                    Next
                    ' The order comes from the column that was active when F4 was pressed, not
                    ' from the columns searched.
                    myQRY_STRING &= myfiltro & "ORDER BY " & FIELD_Name
                    Load_DataBASE(myQRY_STRING)
                    Update_DataBASE()
                    Aggiorna_Dati_Griglia()
                End If
            End If


        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim EX_str As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & (New StackFrame).GetMethod.Name & ")"
            MsgBox(EX_str, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(EX_str)
        End Try
    End Sub 'C1TrueDBGrid1_KeyDown

    ''' <summary>
    ''' Refreshes the ribbon only after navigation keys (arrows, Page Up/Down, Home, End) and on key
    ''' release, after the key press has been handled.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyUp
        Try
            If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up Or e.KeyCode = Keys.PageUp _
              Or e.KeyCode = Keys.PageDown Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right _
           Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then Aggiorna_Dati_Griglia()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim EX_str As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & (New StackFrame).GetMethod.Name & ")"
            MsgBox(EX_str, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(EX_str)
        End Try
    End Sub

    ''' <summary>
    ''' Mouse clicks refresh the ribbon the same way, covering cell changes made with the mouse.
    ''' </summary>
    Private Sub C1TrueDBGrid1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles C1TrueDBGrid1.MouseClick
        Try
            Aggiorna_Dati_Griglia()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim EX_str As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & (New StackFrame).GetMethod.Name & ")"
            MsgBox(EX_str, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(EX_str)
        End Try
    End Sub 'C1TrueDBGrid1_MouseClick

#End Region

#Region "--- C1Report ---"

    ''' <summary>
    ''' Copies the text Aggiorna_Dati_Griglia last placed on the button, which is the active cell's
    ''' value as of the last refresh.
    ''' </summary>
    Private Sub RibbonButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RibbonButton1.Click
        Clipboard.Clear()
        Clipboard.SetText(RibbonButton1.Text)
    End Sub

#End Region

#Region " Import Form "
    Private Sub ImportFromXREFToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
#End Region

End Class
