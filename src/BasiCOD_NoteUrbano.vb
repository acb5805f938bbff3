' Implements an editor form for the table 2000_CODICI_NOTE_URBANO. The table is shown in a grid
' through BindingSource1, and edits are written back with an OleDb adapter and command builder.
' Load_DataBASE fills a fresh DataSet from a SELECT and rebinds the grid. The adapter, builder and
' dataset it stores are what every save path later uses, so a save always targets the last query
' loaded. The F3/F4 searches and View All first offer to save pending edits, because their reload
' replaces the dataset. Zoom handlers rescale grid sizes from baselines captured once when the
' form loads.
Imports System.Data.OleDb         ' OleDbConnection
Public Class BasiCOD_NoteUrbano
    ''' <summary>
    ''' Connection, adapter, dataset and builder are replaced together by Load_DataBASE and then
    ''' read by the save paths. The builder stays attached to the adapter so that Update can
    ''' generate insert, update and delete statements for the loaded table.
    ''' </summary>
    Private TORMEDOR_connection As System.Data.OleDb.OleDbConnection
    Private TORMEDOR_dataadapter As System.Data.OleDb.OleDbDataAdapter
    Private TORMEDOR_dataset As System.Data.DataSet
    Private TORMEDOR_builder As System.Data.OleDb.OleDbCommandBuilder

    Private TORMEDOR_connection_db2 As System.Data.OleDb.OleDbConnection
    Private TORMEDOR_dataadapter_db2 As System.Data.OleDb.OleDbDataAdapter
    Private TORMEDOR_dataset_db2 As System.Data.DataSet
    Private TORMEDOR_builder_db2 As System.Data.OleDb.OleDbCommandBuilder

    Dim QRY_STRING_Order As String = Nothing
    ''' <summary>
    ''' These hold the baseline row height, record selector width, font size and column widths, read
    ''' once in the Load handler after the saved layout and data are in place. TORMEDOR_Zoom
    ''' multiplies these baselines, never the current sizes, so zoom steps do not compound.
    ''' </summary>
    Dim TORMEDOR_Zoom_rowHeight As Integer
    Dim TORMEDOR_Zoom_recSelWidth As Integer
    Dim TORMEDOR_Zoom_fontSize As Single
    Dim TORMEDOR_Zoom_colWidths As New ArrayList

    Public Sub Load_DataBASE(ByVal QRY_STRING As String)
        Try
            ' The query is stored in the settings before anything can fail, so it is recorded even
            ' when the fill throws.
            My.Settings.TORMEDOR_LastQRY = QRY_STRING
            Dim strData As String = QRY_STRING
            ' A new connection is made on every load from the project connection string. It is
            ' opened here and closed once the fill is done, so the dataset is then worked on while
            ' disconnected.
            TORMEDOR_connection = New System.Data.OleDb.OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            Dim new_dataset As DataSet = New DataSet()
            Dim new_dataadapter As System.Data.OleDb.OleDbDataAdapter = New System.Data.OleDb.OleDbDataAdapter(strData, TORMEDOR_connection)
            ' Creating the builder on the adapter is what lets the later Update calls derive
            ' insert, update and delete commands from the SELECT. Update and delete need the query
            ' to read one table that has a key.
            Dim new_builder As OleDbCommandBuilder = New OleDbCommandBuilder(new_dataadapter)
            ' The table is always named 2000_CODICI_NOTE_URBANO inside the dataset, whatever the
            ' query text, because the binding below and every Update call use that name.
            new_dataadapter.Fill(new_dataset, "2000_CODICI_NOTE_URBANO")
            ' The fields are swapped only after Fill succeeds. If the query fails, the grid keeps
            ' its previous dataset and the save paths keep the previous adapter.
            TORMEDOR_dataset = new_dataset
            TORMEDOR_dataadapter = new_dataadapter
            TORMEDOR_builder = new_builder
            ' The grid is bound through BindingSource1 rather than directly to the table. That is
            ' why the save paths call BindingSource1.EndEdit first, to push a cell still being
            ' edited into the table.
            BindingSource1.DataSource = TORMEDOR_dataset
            BindingSource1.DataMember = "2000_CODICI_NOTE_URBANO"
            C1TrueDBGrid1.DataSource = BindingSource1
            C1TrueDBGrid1.SetDataBinding(BindingSource1, "2000_CODICI_NOTE_URBANO", True)
            TORMEDOR_connection.Close()
        Catch ex As Exception
            ' On failure only the connection is closed. The message, with form and method name, is
            ' shown and also put on the clipboard; most handlers below report errors the same way.
            If TORMEDOR_connection IsNot Nothing Then TORMEDOR_connection.Close()
            Me.Cursor = Cursors.Default
            ' A StackFrame made with no arguments describes the current method, so
            ' currentMethodName is the name of the method that caught the error.
            Dim sf As StackFrame = New StackFrame()
            Dim currentMethodName As String = sf.GetMethod.Name
            Dim riferimento As String
            riferimento = ex.Message + vbCrLf + "(" + Me.Name + " - " + currentMethodName + ")"
            MsgBox(riferimento, MsgBoxStyle.Critical, "RalreNo  error information ...")
            Clipboard.Clear()
            Clipboard.SetText(riferimento) ' It will copy to clipboard when event Fired
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes the status area from the grid's current cell: RibbonButton1 shows its value and
    ''' the labels show 1-based positions. For example, Row 0 and Col 2 give "Row 1" and "Col 3". It
    ''' is called after loads and after mouse clicks and navigation keys.
    ''' </summary>
    Public Sub Aggiorna_Dati_Griglia()
        Try
            'Aggiorna stato griglia
            RibbonButton1.Text = C1TrueDBGrid1(C1TrueDBGrid1.Row, C1TrueDBGrid1.Col).ToString
            RibbonLabel1.Text = "Row " & C1TrueDBGrid1.Row + 1
            RibbonLabel2.Text = "Col " & C1TrueDBGrid1.Col + 1
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim sf As StackFrame = New StackFrame()
            Dim currentMethodName As String = sf.GetMethod.Name
            Dim riferimento As String
            riferimento = ex.Message + vbCrLf + "(" + Me.Name + " - " + currentMethodName + ")"
            MsgBox(riferimento, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(riferimento) ' It will copy to clipboard when event Fired
        End Try
    End Sub

    ''' <summary>
    ''' Saves pending edits without asking. EndEdit comes first so a cell still being edited counts.
    ''' GetChanges returns Nothing when no row is added, modified or deleted, and then no database
    ''' work is done.
    ''' </summary>
    Public Sub Update_DataBASE()
        Try
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
            BindingSource1.EndEdit()
            If IsNothing(TORMEDOR_dataset.GetChanges) = False Then
                ' With AcceptChangesDuringUpdate set, each row written goes back to Unchanged. A
                ' later GetChanges then no longer sees it, so the same edit is not written twice.
                TORMEDOR_dataadapter.AcceptChangesDuringUpdate = True
                TORMEDOR_dataadapter.Update(TORMEDOR_dataset, "2000_CODICI_NOTE_URBANO")
                TORMEDOR_dataadapter.UpdateCommand = TORMEDOR_builder.GetUpdateCommand
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim sf As StackFrame = New StackFrame()
            Dim currentMethodName As String = sf.GetMethod.Name
            Dim riferimento As String
            riferimento = ex.Message + vbCrLf + "(" + Me.Name + " - " + currentMethodName + ")"
            MsgBox(riferimento, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(riferimento) ' It will copy to clipboard when event Fired
        End Try
    End Sub

    ''' <summary>
    ''' Offers to save pending edits before something replaces the dataset. It returns True when
    ''' nothing changed, when the user answers No, or after a successful save. It returns False only
    ''' when an exception is raised, and the search and View All handlers then stop instead of
    ''' reloading.
    ''' </summary>
    Public Function Verifica_Modifiche_DataBASE() As Boolean
        Dim Risposta As DialogResult
        Try
            Application.DoEvents()
            BindingSource1.EndEdit()
            '... verifica se database modificato ...
            If IsNothing(TORMEDOR_dataset.GetChanges) = False Then
                ' Yes is the default button, so pressing Enter saves.
                Risposta = MessageBox.Show("The database has been modified, do you want to save it ? ", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                If Risposta = DialogResult.Yes Then
                    TORMEDOR_dataadapter.AcceptChangesDuringUpdate = True
                    TORMEDOR_dataadapter.Update(TORMEDOR_dataset, "2000_CODICI_NOTE_URBANO")
                    TORMEDOR_dataadapter.UpdateCommand = TORMEDOR_builder.GetUpdateCommand
                End If
            End If
            Return True
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim sf As StackFrame = New StackFrame()
            Dim currentMethodName As String = sf.GetMethod.Name
            Dim riferimento As String
            riferimento = ex.Message + vbCrLf + "(" + Me.Name + " - " + currentMethodName + ")"
            MsgBox(riferimento, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(riferimento) ' It will copy to clipboard when event Fired
            Return False
        End Try
    End Function

    Private Sub BasiCOD_Diritti_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) _
                                         Handles MyBase.DragOver
    End Sub

    ''' <summary>
    ''' Applies a zoom factor by scaling the baselines captured on load. For example, a baseline row
    ''' height of 20 at 1.5 gives 30, and a later 0.5 gives 10 rather than 15. Integer sizes are
    ''' rounded when the Single result is converted, so a 17 pixel row at 0.5 becomes 8.
    ''' </summary>
    Private Sub TORMEDOR_Zoom(ByVal pcnt As Single)
        Try
            Dim i As Integer
            C1TrueDBGrid1.RowHeight = TORMEDOR_Zoom_rowHeight * pcnt
            C1TrueDBGrid1.RecordSelectorWidth = TORMEDOR_Zoom_recSelWidth * pcnt
            ' A new Font is built because a Font's size cannot be changed in place. The family of
            ' the current Normal style is kept.
            C1TrueDBGrid1.Styles("Normal").Font = New System.Drawing.Font(C1TrueDBGrid1.Styles("Normal").Font.FontFamily, TORMEDOR_Zoom_fontSize * pcnt)
            ' Widths are read from TORMEDOR_Zoom_colWidths by the same index as the display
            ' columns. If there are more display columns than stored widths, the index error is
            ' reported by the catch.
            For i = 0 To C1TrueDBGrid1.Splits(0).DisplayColumns.Count - 1
                C1TrueDBGrid1.Splits(0).DisplayColumns(i).Width = CSng(TORMEDOR_Zoom_colWidths(i)) * pcnt
            Next
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim sf As StackFrame = New StackFrame()
            Dim currentMethodName As String = sf.GetMethod.Name
            Dim riferimento As String
            riferimento = ex.Message + vbCrLf + "(" + Me.Name + " - " + currentMethodName + ")"
            MsgBox(riferimento, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(riferimento) ' It will copy to clipboard when event Fired
        End Try
    End Sub

    ''' <summary>
    ''' Each zoom menu handler checks its own item and clears the other eight, so exactly one zoom
    ''' level shows as selected. It then calls TORMEDOR_Zoom with its factor; this one halves every
    ''' baseline.
    ''' </summary>
    Private Sub Zoom50_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Zoom50.Click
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
            TORMEDOR_Zoom(0.5)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message) ' It will copy to clipboard when event Fired
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub Zoom60_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Zoom60.Click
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
            TORMEDOR_Zoom(0.6)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message) ' It will copy to clipboard when event Fired
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub Zoom70_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Zoom70.Click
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
            TORMEDOR_Zoom(0.7)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message) ' It will copy to clipboard when event Fired
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub Zoom80_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Zoom80.Click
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
            TORMEDOR_Zoom(0.8)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message) ' It will copy to clipboard when event Fired
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub Zoom90_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Zoom90.Click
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
            TORMEDOR_Zoom(0.9)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message) ' It will copy to clipboard when event Fired
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Selecting 100% restores the baseline sizes exactly. Its check mark is also what the
    ''' FormClosed handler tests before saving the grid layout.
    ''' </summary>
    Private Sub Zoom100_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Zoom100.Click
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
            TORMEDOR_Zoom(1)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message) ' It will copy to clipboard when event Fired
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub Zoom120_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Zoom120.Click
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
            TORMEDOR_Zoom(1.2)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message) ' It will copy to clipboard when event Fired
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub Zoom150_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Zoom150.Click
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
            TORMEDOR_Zoom(1.5)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message) ' It will copy to clipboard when event Fired
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' A factor of 2.0 doubles every baseline, so a 200 pixel column becomes 400.
    ''' </summary>
    Private Sub Zoom200_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Zoom200.Click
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
            TORMEDOR_Zoom(2.0)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message) ' It will copy to clipboard when event Fired
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the whole table again. Pending edits are offered for saving first. Each column's
    ''' filter text is then cleared and switched off, so the grid's own filtering does not hide rows
    ''' of the freshly loaded data.
    ''' </summary>
    Private Sub ViewAllToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ViewAllToolStripMenuItem.Click

        Try
            ' If the save attempt raised an error, the reload is skipped and the unsaved edits
            ' stay in the grid.
            If Not Verifica_Modifiche_DataBASE() Then Exit Sub
            Application.DoEvents()
            Dim i As Integer
            Me.Cursor = Cursors.WaitCursor
            For i = 0 To C1TrueDBGrid1.Columns.Count - 1
                C1TrueDBGrid1.Columns(i).FilterText = ""
                C1TrueDBGrid1.Columns(i).FilterApplyText = False
            Next
            Dim QRY_STRING As String
            QRY_STRING = "SELECT * FROM 2000_CODICI_NOTE_URBANO "
            Load_DataBASE(QRY_STRING)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the drop-down, multi-select column filters on every column, together with the menu's
    ''' check mark.
    ''' </summary>
    Private Sub ColumnFilterToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ColumnFilterToolStripMenuItem.Click
        Dim i As Integer
        Try
            Dim Filtro As Boolean = Not ColumnFilterToolStripMenuItem.Checked ' read once: every column gets the same setting
            For i = 0 To C1TrueDBGrid1.Columns.Count - 1 Step 1
                If Filtro Then
                    C1TrueDBGrid1.Columns(i).FilterDropdown = True
                    C1TrueDBGrid1.Columns(i).FilterMultiSelect = True
                    ' With zero columns the loop body never runs, so the check mark is left as it
                    ' was.
                    ColumnFilterToolStripMenuItem.Checked = True
                Else
                    C1TrueDBGrid1.Columns(i).FilterDropdown = False
                    C1TrueDBGrid1.Columns(i).FilterMultiSelect = False
                    ColumnFilterToolStripMenuItem.Checked = False
                End If
            Next
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim sf As StackFrame = New StackFrame()
            Dim currentMethodName As String = sf.GetMethod.Name
            Dim riferimento As String
            riferimento = ex.Message + vbCrLf + "(" + Me.Name + " - " + currentMethodName + ")"
            MsgBox(riferimento, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(riferimento) ' It will copy to clipboard when event Fired
        End Try
    End Sub

    ''' <summary>
    ''' Export is left wholly to the grid's ExportTo call; any failure is reported the usual way.
    ''' </summary>
    Private Sub ExportDataToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ExportDataToolStripMenuItem.Click
        Try
            C1TrueDBGrid1.ExportTo()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim sf As StackFrame = New StackFrame()
            Dim currentMethodName As String = sf.GetMethod.Name
            Dim riferimento As String
            riferimento = ex.Message + vbCrLf + "(" + Me.Name + " - " + currentMethodName + ")"
            MsgBox(riferimento, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(riferimento) ' It will copy to clipboard when event Fired
        End Try
    End Sub

    ''' <summary>
    ''' Closing the form raises FormClosed, which offers to save pending edits and may save the grid
    ''' layout.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton1.Click
        Try
            Me.Close()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim sf As StackFrame = New StackFrame()
            Dim currentMethodName As String = sf.GetMethod.Name
            Dim riferimento As String
            riferimento = ex.Message + vbCrLf + "(" + Me.Name + " - " + currentMethodName + ")"
            MsgBox(riferimento, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(riferimento) ' It will copy to clipboard when event Fired
        End Try
    End Sub

    ''' <summary>
    ''' Any cell edit about to be committed enables SaveDBbutton; SaveDBbutton_Click disables it
    ''' again after saving.
    ''' </summary>
    Private Sub C1TrueDBGrid1_BeforeColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles C1TrueDBGrid1.BeforeColUpdate
        Try
            SaveDBbutton.Enabled = True
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim sf As StackFrame = New StackFrame()
            Dim currentMethodName As String = sf.GetMethod.Name
            Dim riferimento As String
            riferimento = ex.Message + vbCrLf + "(" + Me.Name + " - " + currentMethodName + ")"
            MsgBox(riferimento, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(riferimento) ' It will copy to clipboard when event Fired
        End Try
    End Sub

    Private Sub C1TrueDBGrid1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles C1TrueDBGrid1.Click

    End Sub

    ''' <summary>
    ''' F3 searches the current column and F4 searches every column. Both reload the grid with a
    ''' query built from the user's text. When Alt is held, neither branch runs.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyDown
        Dim OriginalValue As Object
        Dim Risposta As String
        Dim Immissione As String
        Dim Ricerca As String
        Dim NomeColonna As String
        Dim i As Integer
        Try
            Dim QRY_STRING As String
            If e.Alt = False And e.KeyCode = Keys.F3 Then
                ' Offer to save before the reload replaces the dataset, and stop if that save
                ' raised an error.
                If Not Verifica_Modifiche_DataBASE() Then Exit Sub
                ' The current cell's value prefills the input box. The column's DataField names
                ' the field that is searched and sorted by.
                OriginalValue = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).Value
                Ricerca = OriginalValue.ToString
                NomeColonna = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).DataField.ToString
                i = C1TrueDBGrid1.Col
                Immissione = "Enter text to search for in the current field." + vbCrLf + ""
                Immissione = Immissione + vbCrLf + ""
                Immissione = Immissione + "Note: the use of the character '*' is allowed for partial selections: it allows all the characters between one or two parts of a searched text string to be omitted." + vbCrLf + ""
                Immissione = Immissione + vbCrLf + ""
                Immissione = Immissione + "Digit a single asterisk to reorder the entire table according to the current field." + vbCrLf + ""
                Immissione = Immissione + vbCrLf + ""
                Risposta = InputBox(Immissione, "Zaldenix Info", Ricerca)
                ' Each '*' becomes '%', the wildcard handed to LIKE. So "ab*" matches values
                ' starting with "ab", and a lone "*" matches every non-null value, which just
                ' re-sorts the table by this column.
                Risposta = Replace(Risposta, "*", "%")
                ' InputBox returns an empty string on Cancel, and in Visual Basic an empty string
                ' compares equal to Nothing. So Cancel or an empty entry leaves without reloading.
                If Risposta = Nothing Then Exit Sub
                ' Single quotes are doubled so the text stays inside the quoted literal; for
                ' example, it's becomes it''s.
                Risposta = Replace(Risposta, "'", "''")
                Me.Cursor = Cursors.WaitCursor
                ' For example, column NOTA and text "A*" give SELECT * FROM
                ' 2000_CODICI_NOTE_URBANO WHERE [2000_CODICI_NOTE_URBANO.NOTA] Like 'A%' ORDER BY
                ' NOTA.
                QRY_STRING = "SELECT * FROM 2000_CODICI_NOTE_URBANO " & _
                             "WHERE [2000_CODICI_NOTE_URBANO." + NomeColonna + "] Like '" & Risposta + "' " + _
                             "ORDER BY " + NomeColonna
                Load_DataBASE(QRY_STRING)
                ' The freshly filled dataset has no changes yet, so this call only ends edits and
                ' resets the cursor. Aggiorna_Dati_Griglia then shows the new current cell.
                Update_DataBASE()
                Aggiorna_Dati_Griglia()
                Me.Cursor = Cursors.Default
            End If
            If e.Alt = False And e.KeyCode = Keys.F4 Then
                If Not Verifica_Modifiche_DataBASE() Then Exit Sub
                OriginalValue = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).Value
                Ricerca = OriginalValue.ToString
                NomeColonna = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).DataField.ToString
                i = C1TrueDBGrid1.Col
                Immissione = "Enter text to search for all in the fields of table current ." + vbCrLf + ""
                Immissione = Immissione + vbCrLf + ""
                Immissione = Immissione + "Note: the use of the character '*' is allowed for partial selections: it allows all the characters between one or two parts of a searched text string to be omitted." + vbCrLf + ""
                Immissione = Immissione + vbCrLf + ""
                Immissione = Immissione + "Digit a single asterisk to reorder the entire table according to the current field." + vbCrLf + ""
                Immissione = Immissione + vbCrLf + ""
                Risposta = InputBox(Immissione, "Zaldenix Info", Ricerca)
                Risposta = Replace(Risposta, "*", "%")
                If Risposta = Nothing Then Exit Sub
                Risposta = Replace(Risposta, "'", "''")
                ' F4 tests every grid column against the same pattern, joined by OR, while the
                ' sort still uses the current column.
                QRY_STRING = "SELECT * FROM 2000_CODICI_NOTE_URBANO "
                QRY_STRING = QRY_STRING & "WHERE "
                Dim Array_Query As String
                ' Array_Query starts as Nothing. In Visual Basic, concatenating Nothing with a
                ' string gives just the string, so the first column's term starts the condition.
                Array_Query = Nothing
                ' The last column gets no trailing OR. For example, with columns NOTA and
                ' DESCRIZIONE and text "x", the condition is [2000_CODICI_NOTE_URBANO.NOTA] LIKE
                ' 'x' OR [2000_CODICI_NOTE_URBANO.DESCRIZIONE] LIKE 'x', followed by the ORDER BY.
                For i = 0 To C1TrueDBGrid1.Columns.Count - 1
                    If i = C1TrueDBGrid1.Columns.Count - 1 Then
                        Array_Query = Array_Query + "[2000_CODICI_NOTE_URBANO." & C1TrueDBGrid1.Columns(i).DataField.ToString & "] LIKE '" & Risposta & "' "
                    Else
                        Array_Query = Array_Query + "[2000_CODICI_NOTE_URBANO." & C1TrueDBGrid1.Columns(i).DataField.ToString & "] LIKE '" & Risposta & "' OR "
                    End If
                Next
                QRY_STRING = QRY_STRING + Array_Query
                QRY_STRING = QRY_STRING + "ORDER BY " + NomeColonna
                Load_DataBASE(QRY_STRING)
                Update_DataBASE()
                Aggiorna_Dati_Griglia()
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim sf As StackFrame = New StackFrame()
            Dim currentMethodName As String = sf.GetMethod.Name
            Dim riferimento As String
            riferimento = ex.Message + vbCrLf + "(" + Me.Name + " - " + currentMethodName + ")"
            MsgBox(riferimento, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(riferimento) ' It will copy to clipboard when event Fired
        End Try
    End Sub

    ''' <summary>
    ''' Handled on KeyUp, so the grid has already moved to the new cell before the status is read.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyUp
        Try
            ' Check KeyCode Prior = PageUp, Next = PageDown, Up, Down
            If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up Or e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.PageDown Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then
                Aggiorna_Dati_Griglia()
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim sf As StackFrame = New StackFrame()
            Dim currentMethodName As String = sf.GetMethod.Name
            Dim riferimento As String
            riferimento = ex.Message + vbCrLf + "(" + Me.Name + " - " + currentMethodName + ")"
            MsgBox(riferimento, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(riferimento) ' It will copy to clipboard when event Fired
        End Try
    End Sub

    ''' <summary>
    ''' A click can change the current cell, so the status is refreshed.
    ''' </summary>
    Private Sub C1TrueDBGrid1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles C1TrueDBGrid1.MouseClick
        Try
            Aggiorna_Dati_Griglia()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim sf As StackFrame = New StackFrame()
            Dim currentMethodName As String = sf.GetMethod.Name
            Dim riferimento As String
            riferimento = ex.Message + vbCrLf + "(" + Me.Name + " - " + currentMethodName + ")"
            MsgBox(riferimento, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(riferimento) ' It will copy to clipboard when event Fired
        End Try
    End Sub

    ''' <summary>
    ''' Copies the current cell text, as shown on the button, to the clipboard.
    ''' </summary>
    Private Sub RibbonButton1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RibbonButton1.Click
        Clipboard.Clear()
        Clipboard.SetText(RibbonButton1.Text)
    End Sub

    ''' <summary>
    ''' Copies the NOTA and DESCRIZIONE columns from a chosen database file into this project's
    ''' table. It is allowed only when the grid shows no rows.
    ''' </summary>
    Private Sub ImportFromXREFToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ImportFromXREFToolStripMenuItem.Click
        Try
            ' Rows.Count - 1 <> -1 is true whenever Count is not zero; for example, one row gives
            ' 0, so any shown row blocks the import. The count is of rows shown in the grid, not
            ' of rows in the table.
            If C1TrueDBGrid1.Splits(0).Rows.Count - 1 <> -1 Then
                MsgBox("Importazione possibile solo con base dati vuota ...", MsgBoxStyle.Exclamation, "Zaldenix Info")
                Exit Sub
            End If
            Dim OpenFileDialog1 As New OpenFileDialog()
            OpenFileDialog1.RestoreDirectory = True
            OpenFileDialog1.AddExtension = True
            OpenFileDialog1.ValidateNames = True
            OpenFileDialog1.ShowHelp = True
            OpenFileDialog1.DefaultExt = "accdb"
            OpenFileDialog1.FileName = ""
            OpenFileDialog1.Title = "Open Microsoft database"
            OpenFileDialog1.Filter = "Microsoft db (*.accdb)|*.accdb|All Files (*.*)|*.*"
            OpenFileDialog1.FilterIndex = 1
            OpenFileDialog1.InitialDirectory = My.Settings.User_MYDOCUMENT_DATABASE_FOLDER
            ' Anything but OK, such as Cancel, leaves without touching the settings or the data.
            If OpenFileDialog1.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                Exit Sub
            Else
                Me.Cursor = Cursors.WaitCursor
                Application.DoEvents()
                ' The connection string for the chosen file is kept in the settings, and the file
                ' is opened through the ACE OLE DB provider.
                My.Settings.TORMEDOR_PRJ_strConn_XREF = "Provider=Microsoft.ACE.OLEDB.12.0;" + _
                                                "Data Source=" + OpenFileDialog1.FileName
                Dim QRY_STRING As String
                ' The connection is to the chosen file, so the SELECT reads that file's table. The
                ' bracketed database path before the target table makes the INSERT write into the
                ' project database. Columns other than NOTA and DESCRIZIONE are not copied.
                QRY_STRING = "INSERT INTO [" + My.Settings.ProjectNAME_FOLDER + "\" + My.Settings.ProjectNAME_ACCDB + ";pwd=DATABASE_PASSWORD].2000_CODICI_NOTE_URBANO (NOTA, DESCRIZIONE ) " + _
                             "SELECT [2000_CODICI_NOTE_URBANO.NOTA], [2000_CODICI_NOTE_URBANO.DESCRIZIONE] FROM 2000_CODICI_NOTE_URBANO; "
                Dim Conn As New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn_XREF)
                Conn.Open()
                ' Finally closes the source file's connection even if the insert fails. The
                ' exception then reaches the outer catch and the grid is not reloaded.
                Try
                    Dim Comando As New OleDbCommand(QRY_STRING, Conn)
                    Comando.ExecuteNonQuery()
                Finally
                    Conn.Close()
                End Try
                ' Reloading the full table shows the imported rows and gives a fresh adapter and
                ' dataset for later saves.
                QRY_STRING = "SELECT * FROM 2000_CODICI_NOTE_URBANO "
                Load_DataBASE(QRY_STRING)
                Aggiorna_Dati_Griglia()
                Me.Cursor = Cursors.Default
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim sf As StackFrame = New StackFrame()
            Dim currentMethodName As String = sf.GetMethod.Name
            Dim riferimento As String
            riferimento = ex.Message + vbCrLf + "(" + Me.Name + " - " + currentMethodName + ")"
            MsgBox(riferimento, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(riferimento) ' It will copy to clipboard when event Fired
        End Try
    End Sub

    ''' <summary>
    ''' Performs the same save as Update_DataBASE and then disables the button.
    ''' DeleteFilteredDataToolStripMenuItem_Click calls it once per deleted row. If the update
    ''' throws, the catch reports it and the button keeps its previous state.
    ''' </summary>
    Private Sub SaveDBbutton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SaveDBbutton.Click
        Try
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
            BindingSource1.EndEdit()
            '... aggiornamento su base dati ...
            If IsNothing(TORMEDOR_dataset.GetChanges) = False Then
                TORMEDOR_dataadapter.AcceptChangesDuringUpdate = True
                TORMEDOR_dataadapter.Update(TORMEDOR_dataset, "2000_CODICI_NOTE_URBANO")
                TORMEDOR_dataadapter.UpdateCommand = TORMEDOR_builder.GetUpdateCommand
            End If
            SaveDBbutton.Enabled = False
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim sf As StackFrame = New StackFrame()
            Dim currentMethodName As String = sf.GetMethod.Name
            Dim riferimento As String
            riferimento = ex.Message + vbCrLf + "(" + Me.Name + " - " + currentMethodName + ")"
            MsgBox(riferimento, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(riferimento) ' It will copy to clipboard when event Fired
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every row the grid currently shows; after a search or column filter, those are only
    ''' the matching rows. No is the default answer.
    ''' </summary>
    Private Sub DeleteFilteredDataToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DeleteFilteredDataToolStripMenuItem.Click
        Try
            Application.DoEvents()
            Dim Risposta As DialogResult
            Risposta = MessageBox.Show("Do you want to delete all filtered data ?", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            ' The wait cursor is set before the answer is checked; the final reset below restores
            ' the normal cursor when the answer is No.
            Me.Cursor = Cursors.WaitCursor
            '... cancella tutte le righe filtrate ...
            Dim i As Integer
            If Risposta = DialogResult.Yes Then
                ' The rows are taken from the last one up, so a deletion never shifts a row still to
                ' be deleted. Each pass saves straight away, so rows are removed from the
                ' database one at a time.
                For i = C1TrueDBGrid1.Splits(0).Rows.Count - 1 To 0 Step -1
                    ' Making row i the grid's current row is what lets Delete remove that row.
                    C1TrueDBGrid1.Row = (i)
                    C1TrueDBGrid1.Delete()
                    ' The save runs right after each delete. If changes are still pending
                    ' afterwards, the save did not complete, so the loop stops and the remaining
                    ' rows are kept. For example, three shown rows are handled as i = 2, 1, 0.
                    SaveDBbutton_Click(sender, e)
                    If Not IsNothing(TORMEDOR_dataset.Tables("2000_CODICI_NOTE_URBANO").GetChanges()) Then
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                Next
                Aggiorna_Dati_Griglia()
                Me.Cursor = Cursors.Default
                MsgBox("All data filtered deleted ... ", MsgBoxStyle.Information, "Zaldenix Info")
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim sf As StackFrame = New StackFrame()
            Dim currentMethodName As String = sf.GetMethod.Name
            Dim riferimento As String
            riferimento = ex.Message + vbCrLf + "(" + Me.Name + " - " + currentMethodName + ")"
            MsgBox(riferimento, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(riferimento) ' It will copy to clipboard when event Fired
        End Try
    End Sub

    ''' <summary>
    ''' The navigator's delete only marks the row deleted in the bound table, so the save button is
    ''' enabled to write it.
    ''' </summary>
    Private Sub BindingNavigatorDeleteItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BindingNavigatorDeleteItem.Click
        SaveDBbutton.Enabled = True
    End Sub

    ''' <summary>
    ''' Sets a bold page header, repeated column headers, a footer and printing without grid
    ''' colours, then opens the grid's print preview.
    ''' </summary>
    Private Sub ToolStripButton3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton3.Click
        With Me.C1TrueDBGrid1.PrintInfo
            ' PageHeaderStyle è uno stile: per impostarne il Font è necessario prima ricrearlo completamente.
            Dim fnt As New Font(.PageHeaderStyle.Font.Name, .PageHeaderStyle.Font.Size, FontStyle.Bold)
            .PageHeaderStyle.Font = fnt
            .PageHeader = "Zaldenix.Evo - Basi dati codificate (2000_CODICI_NOTE_URBANO)"
            .RepeatColumnHeaders = True
            .PageFooter = "Page: \p"
            .UseGridColors = False
            .PrintPreview()
        End With
    End Sub

    ''' <summary>
    ''' On close, pending edits are offered for saving first; the result is not used here.
    ''' </summary>
    Private Sub BasiCOD_NoteUrbano_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            Verifica_Modifiche_DataBASE()
            Dim I As Integer
            For I = 0 To Application.OpenForms.Count - 1
                Select Case Application.OpenForms.Item(I).Name.ToString
                    Case "MDIParent1"
                End Select
            Next
            ' The layout is saved only at 100% because the Load handler reads this file and takes
            ' its sizes as zoom baselines. A layout saved at 150% would make the next session's
            ' 100% show the 150% sizes.
            If Zoom100.Checked = True Then
                C1TrueDBGrid1.SaveLayout(My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER + "\BasiCOD_NoteUrbano.xml")
            End If
            Me.Visible = False
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim sf As StackFrame = New StackFrame()
            Dim currentMethodName As String = sf.GetMethod.Name
            Dim riferimento As String
            riferimento = ex.Message + vbCrLf + "(" + Me.Name + " - " + currentMethodName + ")"
            MsgBox(riferimento, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(riferimento) ' It will copy to clipboard when event Fired
        End Try
    End Sub

    ''' <summary>
    ''' Order matters here: the saved layout is applied, the data loaded and the status shown before
    ''' the zoom baselines are read. TORMEDOR_Zoom then scales the sizes the user actually sees.
    ''' </summary>
    Private Sub BasiCOD_NoteUrbano_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Try
            Dim QRY_STRING As String
            Dim larghezza As Integer
            Dim altezza As Integer
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
            C1TrueDBGrid1.DataSource = BindingSource1
            ' LoadLayout reads the file written at close. If it throws, the catch reports it and
            ' the rest of the setup, including the zoom baselines, is skipped.
            C1TrueDBGrid1.LoadLayout(My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER + "\BasiCOD_NoteUrbano.xml")
            C1TrueDBGrid1.PreviewInfo.ZoomFactor = 100.0#
            ' The preview window is the screen size divided by 1.25; for example, 1920 by 1080
            ' gives 1536 by 864.
            C1TrueDBGrid1.PreviewInfo.Size = New System.Drawing.Size(CInt(My.Computer.Screen.Bounds.Width / 1.25), CInt(My.Computer.Screen.Bounds.Height / 1.25))
            QRY_STRING = "SELECT * FROM 2000_CODICI_NOTE_URBANO "
            Load_DataBASE(QRY_STRING)
            Aggiorna_Dati_Griglia()
            '... riporta la finestra su posizione scelta con grandezza originale ... 
            larghezza = Me.Size.Width
            altezza = Me.Size.Height
            Me.Dock = DockStyle.None
            Me.Size = New Size(larghezza, altezza)
            Me.Location = New Point(0, 0)
            Dim twip_X As Integer = System.Windows.Forms.SystemInformation.PrimaryMonitorSize.Width * 15
            Dim centimetri As Integer = twip_X / 567 / 2.54
            DimW.Visible = False
            DimH.Visible = False
            C1TrueDBGrid1.VisualStyle = C1.Win.C1TrueDBGrid.VisualStyle.Custom
            Dim col As C1.Win.C1TrueDBGrid.C1DisplayColumn
            ' Baseline widths are stored in DisplayColumns order, the order TORMEDOR_Zoom reads
            ' them back.
            For Each col In C1TrueDBGrid1.Splits(0).DisplayColumns
                TORMEDOR_Zoom_colWidths.Add(CSng(col.Width))
            Next
            TORMEDOR_Zoom_rowHeight = C1TrueDBGrid1.RowHeight
            TORMEDOR_Zoom_recSelWidth = C1TrueDBGrid1.RecordSelectorWidth
            TORMEDOR_Zoom_fontSize = C1TrueDBGrid1.Styles("Normal").Font.Size
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim sf As StackFrame = New StackFrame()
            Dim currentMethodName As String = sf.GetMethod.Name
            Dim riferimento As String
            riferimento = ex.Message + vbCrLf + "(" + Me.Name + " - " + currentMethodName + ")"
            MsgBox(riferimento, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(riferimento) ' It will copy to clipboard when event Fired
        End Try
    End Sub
End Class
