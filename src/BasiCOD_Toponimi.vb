' Shows one table of place-name codes in an editable grid and writes edits back through an OLE DB
' data adapter. Load_DataBASE runs a SELECT, fills a fresh DataSet and rebinds BindingSource1 and
' the grid. It stores the dataset, adapter and command builder in shared fields, and
' Update_DataBASE, Verifica_Modifiche_DataBASE and SaveDBbutton_Click all push pending changes
' through those fields. F3 and F4 in the grid build LIKE filters and reload, and the menus offer
' reset, filter drop-downs, export, bulk delete and import from another database file. Reset and
' both searches call Verifica_Modifiche_DataBASE first, so unsaved edits can be written before the
' data is replaced.
Imports C1.C1Excel
Imports C1.Win.C1Report
Imports System.Data.OleDb

Public Class BasiCOD_Toponimi

    ''' <summary>
    ''' Connection, adapter, dataset and builder from the most recent successful Load_DataBASE call.
    ''' The save paths and the bulk delete use them, so they must be set before any save runs.
    ''' </summary>
    Dim TORMEDOR_connection As OleDbConnection
    Dim TORMEDOR_dataadapter As OleDbDataAdapter
    Dim TORMEDOR_dataset As DataSet
    Dim TORMEDOR_builder As OleDbCommandBuilder

    Dim TORMEDOR_connection_db2 As OleDbConnection
    Dim TORMEDOR_dataadapter_db2 As OleDbDataAdapter
    Dim TORMEDOR_dataset_db2 As DataSet
    Dim TORMEDOR_builder_db2 As OleDbCommandBuilder

    Dim QRY_STRING_Order As String = Nothing

    ''' <summary>
    ''' Replaces the grid contents with the result of QRY_STRING. The query is also stored in
    ''' My.Settings.TORMEDOR_LastQRY before anything runs, so the setting changes even when the
    ''' query then fails.
    ''' </summary>
    Public Sub Load_DataBASE(ByVal QRY_STRING As String)
        Try
            My.Settings.TORMEDOR_LastQRY = QRY_STRING
            Dim Sql As String
            Sql = QRY_STRING
            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            ' Everything is built in locals first and copied into the shared fields only after
            ' Fill succeeds. A failing query therefore leaves the previous dataset, adapter and
            ' builder bound and still usable for saving.
            Dim new_dataset As DataSet = New DataSet()
            Dim new_dataadapter As OleDbDataAdapter = New OleDbDataAdapter(Sql, TORMEDOR_connection)
            ' The builder attaches to the adapter and produces the INSERT, UPDATE and DELETE
            ' commands that the adapter needs for its later Update calls. Those commands derive
            ' from this SELECT, so saving depends on the query being a single-table select.
            Dim new_builder As OleDbCommandBuilder = New OleDbCommandBuilder(new_dataadapter)
            ' Fill names the table "2000_CODICI_TOPONIMI", and every Update and GetChanges call in
            ' the form uses that same name.
            new_dataadapter.Fill(new_dataset, "2000_CODICI_TOPONIMI")
            TORMEDOR_dataset = new_dataset
            TORMEDOR_dataadapter = new_dataadapter
            TORMEDOR_builder = new_builder
            BindingSource1.DataSource = TORMEDOR_dataset
            BindingSource1.DataMember = "2000_CODICI_TOPONIMI"
            C1TrueDBGrid1.DataSource = BindingSource1
            C1TrueDBGrid1.SetDataBinding(BindingSource1, "2000_CODICI_TOPONIMI", True)
            ' The connection stays closed between loads, and a data adapter opens a closed
            ' connection for the length of an Update and closes it again afterwards.
            TORMEDOR_connection.Close()
        Catch ex As Exception
            If TORMEDOR_connection IsNot Nothing Then TORMEDOR_connection.Close()
            Dim ErrorText As String
            Me.Cursor = Cursors.Default
            ' A StackFrame built with no arguments describes the method it is created in, so the
            ' message ends with the form name and this method's name. Every handler below repeats
            ' this pattern, which shows the text and also copies it to the clipboard.
            Dim sf As StackFrame = New StackFrame()
            Dim currentMethod As System.Reflection.MethodBase = sf.GetMethod()
            ErrorText = ex.Message & Chr(13) & Chr(10) & "(" & Me.Name & " - " & currentMethod.Name & ")"
            MsgBox(ErrorText, MsgBoxStyle.Critical, "RalreNo  error information ...")
            Clipboard.Clear()
            Clipboard.SetText(ErrorText)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the current cell into the ribbon. The cell text goes on RibbonButton1 and 1-based
    ''' positions go on the labels, so the grid's Row 0, Col 2 shows as "Row 1" and "Col 3".
    ''' </summary>
    Sub Aggiorna_Dati_Griglia()
        Try
            RibbonButton1.Text = Me.C1TrueDBGrid1(Me.C1TrueDBGrid1.Row, Me.C1TrueDBGrid1.Col).ToString
            RibbonLabel1.Text = "Row " & (C1TrueDBGrid1.Row + 1)
            RibbonLabel2.Text = "Col " & (C1TrueDBGrid1.Col + 1)

        Catch ex As Exception
            Dim ErrorText As String
            Me.Cursor = Cursors.Default
            Dim sf As StackFrame = New StackFrame()
            Dim currentMethod As System.Reflection.MethodBase = sf.GetMethod()
            ErrorText = ex.Message & Chr(13) & Chr(10) & "(" & Me.Name & " - " & currentMethod.Name & ")"
            MsgBox(ErrorText, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(ErrorText)
        End Try
    End Sub

    ''' <summary>
    ''' Saves pending edits without asking. EndEdit first commits the row being edited in the
    ''' BindingSource, and without it the last typed change would be missing from GetChanges.
    ''' </summary>
    Sub Update_DataBASE()
        Try
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
            BindingSource1.EndEdit()
            ' GetChanges returns Nothing when no rows are added, changed or deleted, so an
            ' untouched dataset skips the round trip to the database.
            If Not IsNothing(TORMEDOR_dataset.GetChanges()) Then
                ' With AcceptChangesDuringUpdate on, each row that is written successfully goes
                ' back to Unchanged, so a second save does not send it again.
                TORMEDOR_dataadapter.AcceptChangesDuringUpdate = True
                TORMEDOR_dataadapter.Update(TORMEDOR_dataset, "2000_CODICI_TOPONIMI")
                TORMEDOR_dataadapter.UpdateCommand = TORMEDOR_builder.GetUpdateCommand()
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Dim ErrorText As String
            Me.Cursor = Cursors.Default
            Dim sf As StackFrame = New StackFrame()
            Dim currentMethod As System.Reflection.MethodBase = sf.GetMethod()
            ErrorText = ex.Message & Chr(13) & Chr(10) & "(" & Me.Name & " - " & currentMethod.Name & ")"
            MsgBox(ErrorText, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(ErrorText)
        End Try
    End Sub

    ''' <summary>
    ''' Asks whether to save when edits are pending and saves only on Yes. It returns True both when
    ''' the user saves and when the user declines. It returns False only when something throws, and
    ''' callers use that value to abort what they were about to do.
    ''' </summary>
    Function Verifica_Modifiche_DataBASE() As Boolean
        Try
            Application.DoEvents()
            BindingSource1.EndEdit()
            If Not IsNothing(TORMEDOR_dataset.GetChanges()) Then
                ' Button1, Yes, is the default, so pressing Enter saves.
                If MessageBox.Show("The database has been modified, do you want to save it ? ", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.Yes Then
                    TORMEDOR_dataadapter.AcceptChangesDuringUpdate = True
                    TORMEDOR_dataadapter.Update(TORMEDOR_dataset, "2000_CODICI_TOPONIMI")
                    TORMEDOR_dataadapter.UpdateCommand = TORMEDOR_builder.GetUpdateCommand()
                End If
            End If
            Return True
        Catch ex As Exception
            Dim ErrorText As String
            Me.Cursor = Cursors.Default
            Dim sf As StackFrame = New StackFrame()
            Dim currentMethod As System.Reflection.MethodBase = sf.GetMethod()
            ErrorText = ex.Message & Chr(13) & Chr(10) & "(" & Me.Name & " - " & currentMethod.Name & ")"
            MsgBox(ErrorText, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(ErrorText)
            Return False
        End Try
    End Function

    Private Sub BasiCOD_Diritti_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragOver

    End Sub

    ''' <summary>
    ''' Base sizes captured once in BasiCOD_Toponimi_Load. Every zoom level scales these stored
    ''' values, not the grid's current ones, so zoom steps do not compound.
    ''' </summary>
    Private TORMEDOR_Zoom_rowHeight As Integer
    Private TORMEDOR_Zoom_recSelWidth As Integer
    Private TORMEDOR_Zoom_fontSize As Single
    Private TORMEDOR_Zoom_colWidths As New ArrayList

    ''' <summary>
    ''' Applies pcnt to the captured bases. For example, with a base row height of 20, font size 9
    ''' and a column base of 80, the value 1.5 gives 30, 13.5 and 120. Choosing 0.5 afterwards gives
    ''' 40 for that column, not 60.
    ''' </summary>
    Private Sub TORMEDOR_Zoom(ByVal pcnt As Single)
        Try
            C1TrueDBGrid1.RowHeight = TORMEDOR_Zoom_rowHeight * pcnt
            C1TrueDBGrid1.RecordSelectorWidth = TORMEDOR_Zoom_recSelWidth * pcnt
            ' The font family is taken from the current Normal style and only the size is scaled,
            ' so a family set by the saved layout is kept.
            C1TrueDBGrid1.Styles("Normal").Font = New Font(C1TrueDBGrid1.Styles("Normal").Font.FontFamily, TORMEDOR_Zoom_fontSize * pcnt)
            Dim i As Integer
            ' TORMEDOR_Zoom_colWidths is indexed by display-column position. If the grid has more
            ' display columns than were captured at load, the lookup throws and the handler below
            ' reports it.
            For i = 0 To C1TrueDBGrid1.Splits(0).DisplayColumns.Count - 1
                C1TrueDBGrid1.Splits(0).DisplayColumns(i).Width = CSng(TORMEDOR_Zoom_colWidths(i)) * pcnt
            Next

        Catch ex As Exception
            Dim ErrorText As String
            Me.Cursor = Cursors.Default
            Dim sf As StackFrame = New StackFrame()
            Dim currentMethod As System.Reflection.MethodBase = sf.GetMethod()
            ErrorText = ex.Message & Chr(13) & Chr(10) & "(" & Me.Name & " - " & currentMethod.Name & ")"
            MsgBox(ErrorText, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(ErrorText)
        End Try
    End Sub

    ''' <summary>
    ''' Each zoom item sets itself checked and clears the other eight, so exactly one level is shown
    ''' as active. BasiCOD_Toponimi_FormClosed reads Zoom100.Checked to decide whether to save the
    ''' layout.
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

            ' At half scale, a column captured at 100 px is drawn 50 px wide.
            TORMEDOR_Zoom(0.5)
        Catch ex As System.Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern at 60%: a base font size of 10 becomes 6.
    ''' </summary>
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
            TORMEDOR_Zoom(0.6)
        Catch ex As System.Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern at 70%: a base row height of 20 becomes 14.
    ''' </summary>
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
            TORMEDOR_Zoom(0.7)
        Catch ex As System.Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern at 80%.
    ''' </summary>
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
            TORMEDOR_Zoom(0.8)
        Catch ex As System.Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern at 90%.
    ''' </summary>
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
            TORMEDOR_Zoom(0.9)
        Catch ex As System.Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Restores the captured base sizes exactly, because 1.0 multiplies each value by one. This is
    ''' the only level at which closing the form saves the layout.
    ''' </summary>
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
            TORMEDOR_Zoom(1.0)
        Catch ex As System.Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern at 120%: a 100 px base column becomes 120 px.
    ''' </summary>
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
            TORMEDOR_Zoom(1.2)
        Catch ex As System.Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern at 150%.
    ''' </summary>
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
            TORMEDOR_Zoom(1.5)
        Catch ex As System.Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern at 200%: every captured size is doubled.
    ''' </summary>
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
            TORMEDOR_Zoom(2.0)
        Catch ex As System.Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Clears any text filter on every column and reloads the whole table. The pending-changes
    ''' prompt runs first, so edits are not lost when the dataset is replaced.
    ''' </summary>
    Private Sub ViewAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewAllToolStripMenuItem.Click
        Try
            If Not Verifica_Modifiche_DataBASE() Then Exit Sub
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
            Dim i As Integer
            For i = 0 To C1TrueDBGrid1.Columns.Count - 1
                ' Both the filter text and the apply flag are reset. Otherwise the grid could keep
                ' hiding rows of the freshly loaded data.
                C1TrueDBGrid1.Columns(i).FilterText = ""
                C1TrueDBGrid1.Columns(i).FilterApplyText = False
            Next
            Dim Sql As String
            Sql = "SELECT * FROM 2000_CODICI_TOPONIMI "
            Load_DataBASE(Sql)

            Me.Cursor = Cursors.Default
        Catch x As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Toggles the filter drop-downs with multiple selection on all columns together. The menu
    ''' item's Checked state records whether they are on.
    ''' </summary>
    Private Sub ColumnFilterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ColumnFilterToolStripMenuItem.Click
        Try
            Dim Filtro As Boolean = Not ColumnFilterToolStripMenuItem.Checked ' read once: every column gets the same setting
            For i As Integer = 0 To C1TrueDBGrid1.Columns.Count - 1
                If Filtro Then
                    C1TrueDBGrid1.Columns(i).FilterDropdown = True
                    C1TrueDBGrid1.Columns(i).FilterMultiSelect = True
                    ColumnFilterToolStripMenuItem.Checked = True
                Else
                    C1TrueDBGrid1.Columns(i).FilterDropdown = False
                    C1TrueDBGrid1.Columns(i).FilterMultiSelect = False
                    ColumnFilterToolStripMenuItem.Checked = False
                End If
            Next

        Catch ex As Exception
            Dim ErrorText As String
            Me.Cursor = Cursors.Default
            Dim sf As StackFrame = New StackFrame()
            Dim currentMethod As System.Reflection.MethodBase = sf.GetMethod()
            ErrorText = ex.Message & Chr(13) & Chr(10) & "(" & Me.Name & " - " & currentMethod.Name & ")"
            MsgBox(ErrorText, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(ErrorText)
        End Try
    End Sub

    ''' <summary>
    ''' Hands the whole grid to the grid's own export routine, which takes care of choosing the
    ''' format and the file.
    ''' </summary>
    Private Sub ExportDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportDataToolStripMenuItem.Click
        Try

            C1TrueDBGrid1.ExportTo()
        Catch ex As Exception
            Dim ErrorText As String
            Me.Cursor = Cursors.Default
            Dim sf As StackFrame = New StackFrame()
            Dim currentMethod As System.Reflection.MethodBase = sf.GetMethod()
            ErrorText = ex.Message & Chr(13) & Chr(10) & "(" & Me.Name & " - " & currentMethod.Name & ")"
            MsgBox(ErrorText, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(ErrorText)
        End Try
    End Sub

    ''' <summary>
    ''' Closing the form raises BasiCOD_Toponimi_FormClosed, which offers to save pending edits and
    ''' stores the layout.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Try
            Me.Close()
        Catch ex As Exception
            Dim ErrorText As String
            Me.Cursor = Cursors.Default
            Dim sf As StackFrame = New StackFrame()
            Dim currentMethod As System.Reflection.MethodBase = sf.GetMethod()
            ErrorText = ex.Message & Chr(13) & Chr(10) & "(" & Me.Name & " - " & currentMethod.Name & ")"
            MsgBox(ErrorText, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(ErrorText)
        End Try
    End Sub

    ''' <summary>
    ''' Any cell edit that is about to be committed enables the save button. SaveDBbutton_Click
    ''' disables it again after saving.
    ''' </summary>
    Private Sub C1TrueDBGrid1_BeforeColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles C1TrueDBGrid1.BeforeColUpdate
        Try
            SaveDBbutton.Enabled = True
        Catch ex As Exception
            Dim ErrorText As String
            Me.Cursor = Cursors.Default
            Dim sf As StackFrame = New StackFrame()
            Dim currentMethod As System.Reflection.MethodBase = sf.GetMethod()
            ErrorText = ex.Message & Chr(13) & Chr(10) & "(" & Me.Name & " - " & currentMethod.Name & ")"
            MsgBox(ErrorText, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(ErrorText)
        End Try
    End Sub

    Private Sub C1TrueDBGrid1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Click

    End Sub

    ''' <summary>
    ''' F3 filters on the current column and F4 searches every column. Each first offers to save
    ''' pending edits, because Load_DataBASE discards the current dataset. The dialog is pre-filled
    ''' with the current cell's value.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyDown
        Try
            If e.Alt = False And e.KeyCode = Keys.F3 Then
                If Not Verifica_Modifiche_DataBASE() Then Exit Sub
                Dim FiltroSelezionato As String = CType(C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).Value, Object).ToString()
                Dim NomeCampo As String = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).DataField.ToString
                Dim ColonnaCorrente As Integer = C1TrueDBGrid1.Col
                Dim QRY_STRING As String = InputBox("Enter text to search for in the current field." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & "Note: the use of the character '*' is allowed for partial selections: it allows all the characters between one or two parts of a searched text string to be omitted." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & "Digit a single asterisk to reorder the entire table according to the current field." & Chr(13) & Chr(10) & Chr(13) & Chr(10), "Zaldenix Info", FiltroSelezionato)
                ' The user's '*' wildcard becomes the SQL LIKE '%'. For example, "Ro*" matches
                ' every value starting with "Ro", and a lone "*" matches all non-null values, so
                ' the table is only reordered by this column.
                QRY_STRING = Replace(QRY_STRING, "*", "%")
                ' In VB an empty string compares equal to vbNullString. Cancelling the InputBox or
                ' clearing the text therefore returns here without reloading.
                If QRY_STRING = vbNullString Then
                    Exit Sub
                End If
                ' Each single quote is doubled, so the value stays one SQL string literal. For
                ' example, it's becomes 'it''s' in the WHERE clause.
                QRY_STRING = Replace(QRY_STRING, "'", "''")
                Me.Cursor = Cursors.WaitCursor
                Dim Sql As String
                Sql = "SELECT * FROM 2000_CODICI_TOPONIMI "
                ' For column TOPONIMO and input "Ro*", the query becomes SELECT * FROM
                ' 2000_CODICI_TOPONIMI WHERE [2000_CODICI_TOPONIMI.TOPONIMO] Like 'Ro%' ORDER BY
                ' TOPONIMO.
                Sql = Sql & "WHERE [2000_CODICI_TOPONIMI." & NomeCampo & "] Like '" & QRY_STRING & "' "
                Sql = Sql & "ORDER BY " & NomeCampo
                Load_DataBASE(Sql)
                ' Update_DataBASE runs right after a fresh load, so GetChanges is normally Nothing
                ' and it only toggles the cursor. The status ribbon is then refreshed for the new
                ' current cell.
                Update_DataBASE()
                Aggiorna_Dati_Griglia()
                Me.Cursor = Cursors.Default
            End If

            ' F4 applies the same pattern to every bound column, joined with OR, so a row matches
            ' when any field matches. The result is still ordered by the column that had focus.
            If e.Alt = False And e.KeyCode = Keys.F4 Then
                If Not Verifica_Modifiche_DataBASE() Then Exit Sub
                Dim FiltroSelezionato As String = CType(C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).Value, Object).ToString()
                Dim NomeCampo As String = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).DataField.ToString
                Dim ColonnaCorrente As Integer = C1TrueDBGrid1.Col
                Dim QRY_STRING As String = InputBox("Enter text to search for all in the fields of table current ." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & "Note: the use of the character '*' is allowed for partial selections: it allows all the characters between one or two parts of a searched text string to be omitted." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & "Digit a single asterisk to reorder the entire table according to the current field." & Chr(13) & Chr(10) & Chr(13) & Chr(10), "Zaldenix Info", FiltroSelezionato)
                QRY_STRING = Replace(QRY_STRING, "*", "%")
                If QRY_STRING = vbNullString Then
                    Exit Sub
                End If
                QRY_STRING = Replace(QRY_STRING, "'", "''")
                Dim Sql As String
                Sql = "SELECT * FROM 2000_CODICI_TOPONIMI "
                Sql = Sql & "WHERE "
                Dim QRY_STRING_Model As String = Nothing
                ' " OR " is appended after every column but the last. With columns CODICE and
                ' TOPONIMO and input "x", this gives [..CODICE] LIKE 'x' OR [..TOPONIMO] LIKE 'x'
                ' followed by ORDER BY.
                For i As Integer = 0 To (C1TrueDBGrid1.Columns.Count - 1)
                    If i = (C1TrueDBGrid1.Columns.Count - 1) Then
                        QRY_STRING_Model = QRY_STRING_Model & "[2000_CODICI_TOPONIMI." & C1TrueDBGrid1.Columns(i).DataField.ToString & "] LIKE '" & QRY_STRING & "' "
                    Else
                        QRY_STRING_Model = QRY_STRING_Model & "[2000_CODICI_TOPONIMI." & C1TrueDBGrid1.Columns(i).DataField.ToString & "] LIKE '" & QRY_STRING & "' OR "
                    End If
                Next
                Sql = Sql & QRY_STRING_Model & "ORDER BY " & NomeCampo
                Load_DataBASE(Sql)
                Update_DataBASE()
                Aggiorna_Dati_Griglia()
            End If


        Catch ex As Exception
            Dim ErrorText As String
            Me.Cursor = Cursors.Default
            Dim sf As StackFrame = New StackFrame()
            Dim currentMethod As System.Reflection.MethodBase = sf.GetMethod()
            ErrorText = ex.Message & Chr(13) & Chr(10) & "(" & Me.Name & " - " & currentMethod.Name & ")"
            MsgBox(ErrorText, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(ErrorText)
        End Try
    End Sub

    ''' <summary>
    ''' Only navigation keys refresh the ribbon. Doing this on KeyUp means it runs after the grid
    ''' has handled the key, so it reads the cell the key moved to.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyUp
        Try
            If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up Or e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.PageDown Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then
                Aggiorna_Dati_Griglia()
            End If
        Catch ex As Exception
            Dim ErrorText As String
            Me.Cursor = Cursors.Default
            Dim sf As StackFrame = New StackFrame()
            Dim currentMethod As System.Reflection.MethodBase = sf.GetMethod()
            ErrorText = ex.Message & Chr(13) & Chr(10) & "(" & Me.Name & " - " & currentMethod.Name & ")"
            MsgBox(ErrorText, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(ErrorText)
        End Try
    End Sub

    ''' <summary>
    ''' A mouse click can move the current cell, so the ribbon is refreshed to match.
    ''' </summary>
    Private Sub C1TrueDBGrid1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles C1TrueDBGrid1.MouseClick
        Try
            Aggiorna_Dati_Griglia()
        Catch ex As Exception
            Dim ErrorText As String
            Me.Cursor = Cursors.Default
            Dim sf As StackFrame = New StackFrame()
            Dim currentMethod As System.Reflection.MethodBase = sf.GetMethod()
            ErrorText = ex.Message & Chr(13) & Chr(10) & "(" & Me.Name & " - " & currentMethod.Name & ")"
            MsgBox(ErrorText, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(ErrorText)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the text currently shown on the ribbon button, which is the last cell mirrored by
    ''' Aggiorna_Dati_Griglia.
    ''' </summary>
    Private Sub RibbonButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RibbonButton1.Click
        Clipboard.Clear()
        Clipboard.SetText(RibbonButton1.Text)
    End Sub


    ''' <summary>
    ''' Copies CODICE and TOPONIMO rows from a user-chosen database file into the project's own
    ''' table, then reloads the grid.
    ''' </summary>
    Private Sub ImportFromXREFToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportFromXREFToolStripMenuItem.Click
        Try
            ' Rows.Count - 1 equals -1 only when the count is 0, so the import runs only when the
            ' grid shows no rows. Importing into a non-empty table is refused.
            If C1TrueDBGrid1.Splits(0).Rows.Count - 1 <> -1 Then
                MsgBox("Importazione possibile solo con base dati vuota ...", MsgBoxStyle.Exclamation, "Zaldenix Info")
                Exit Sub
            End If
            Dim openFileDialog1 As New OpenFileDialog
            openFileDialog1.RestoreDirectory = True
            openFileDialog1.AddExtension = True
            openFileDialog1.ValidateNames = True
            openFileDialog1.ShowHelp = True
            openFileDialog1.DefaultExt = "accdb"
            openFileDialog1.FileName = ""
            openFileDialog1.Title = "Open Microsoft database"
            openFileDialog1.Filter = "Microsoft db (*.accdb)|*.accdb|All Files (*.*)|*.*"
            openFileDialog1.FilterIndex = 1
            openFileDialog1.InitialDirectory = My.Settings.User_MYDOCUMENT_DATABASE_FOLDER
            If openFileDialog1.ShowDialog(Me) = DialogResult.OK Then
                Me.Cursor = Cursors.WaitCursor
                Application.DoEvents()
                ' The chosen file's path goes into the XREF connection setting. The statement
                ' below runs on that connection, so the chosen file is the source side of the
                ' INSERT ... SELECT.
                My.Settings.TORMEDOR_PRJ_strConn_XREF = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & openFileDialog1.FileName
                ' The bracketed target in INSERT INTO names the project database file, built from
                ' the two folder and file settings. The FROM clause is resolved in the chosen
                ' file, so the rows flow from that file into the project file.
                Dim query = "INSERT INTO [" & My.Settings.ProjectNAME_FOLDER & "\" & My.Settings.ProjectNAME_ACCDB & ";pwd=DB_PASSWORD_PLACEHOLDER].2000_CODICI_TOPONIMI " & _
                "(CODICE, TOPONIMO " & _
                " ) SELECT [2000_CODICI_TOPONIMI.CODICE], [2000_CODICI_TOPONIMI.TOPONIMO] " & _
                "FROM 2000_CODICI_TOPONIMI; "
                Dim DB_Connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn_XREF)
                DB_Connection.Open()
                ' The inner Finally closes the connection even when the INSERT fails. The outer
                ' Catch then reports the error.
                Try
                    Dim cmd As OleDbCommand = New OleDbCommand(query, DB_Connection)
                    cmd.ExecuteNonQuery()
                Finally
                    DB_Connection.Close()
                End Try

                Dim Sql As String
                Sql = "SELECT * FROM 2000_CODICI_TOPONIMI "
                ' The import bypasses the dataset and writes straight to the database, so a reload
                ' is the only way the new rows reach the grid.
                Load_DataBASE(Sql)
                Aggiorna_Dati_Griglia()
                Me.Cursor = Cursors.Default
            End If
        Catch ex As Exception
            Dim ErrorText As String
            Me.Cursor = Cursors.Default
            Dim sf As StackFrame = New StackFrame()
            Dim currentMethod As System.Reflection.MethodBase = sf.GetMethod()
            ErrorText = ex.Message & Chr(13) & Chr(10) & "(" & Me.Name & " - " & currentMethod.Name & ")"
            MsgBox(ErrorText, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(ErrorText)
        End Try
    End Sub

    ''' <summary>
    ''' Does the same save as Update_DataBASE, then disables the button. Its own Catch swallows
    ''' failures, so callers have to inspect the dataset to learn whether the save worked.
    ''' </summary>
    Private Sub SaveDBbutton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveDBbutton.Click
        Try
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
            BindingSource1.EndEdit()
            If Not IsNothing(TORMEDOR_dataset.GetChanges()) Then
                TORMEDOR_dataadapter.AcceptChangesDuringUpdate = True
                TORMEDOR_dataadapter.Update(TORMEDOR_dataset, "2000_CODICI_TOPONIMI")
                TORMEDOR_dataadapter.UpdateCommand = TORMEDOR_builder.GetUpdateCommand()
            End If
            SaveDBbutton.Enabled = False
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Dim ErrorText As String
            Me.Cursor = Cursors.Default
            Dim sf As StackFrame = New StackFrame()
            Dim currentMethod As System.Reflection.MethodBase = sf.GetMethod()
            ErrorText = ex.Message & Chr(13) & Chr(10) & "(" & Me.Name & " - " & currentMethod.Name & ")"
            MsgBox(ErrorText, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(ErrorText)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every row currently shown in the grid, meaning the rows left by the filter. The
    ''' confirmation defaults to No through Button2.
    ''' </summary>
    Private Sub DeleteFilteredDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteFilteredDataToolStripMenuItem.Click
        Try
            Application.DoEvents()
            Dim Msg_Result As DialogResult = MessageBox.Show("Do you want to delete all filtered data ?", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            Me.Cursor = Cursors.WaitCursor
            If Msg_Result = Windows.Forms.DialogResult.Yes Then
                ' The For bounds are evaluated once before the first pass, so deleting rows inside
                ' the loop does not shorten it. With 3 filtered rows, i takes 2, 1 and 0, which
                ' is three passes and three Delete calls.
                For i As Integer = C1TrueDBGrid1.Splits(0).Rows.Count - 1 To 0 Step -1
                    C1TrueDBGrid1.Row = i
                    ' Each row is deleted and saved at once, rather than saving in one batch at
                    ' the end.
                    C1TrueDBGrid1.Delete()
                    SaveDBbutton_Click(sender, e)
                    ' Pending changes after the save mean the write did not go through. Stopping
                    ' here keeps the remaining rows and skips the "deleted" message.
                    If Not IsNothing(TORMEDOR_dataset.Tables("2000_CODICI_TOPONIMI").GetChanges()) Then
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                Next
                Aggiorna_Dati_Griglia()
                Me.Cursor = Cursors.Default
                MsgBox("All data filtered deleted ... ", MsgBoxStyle.Information, "Zaldenix Info")
            End If
            ' Also resets the wait cursor that was set before the answer was checked, which covers
            ' the No path.
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Dim ErrorText As String
            Me.Cursor = Cursors.Default
            Dim sf As StackFrame = New StackFrame()
            Dim currentMethod As System.Reflection.MethodBase = sf.GetMethod()
            ErrorText = ex.Message & Chr(13) & Chr(10) & "(" & Me.Name & " - " & currentMethod.Name & ")"
            MsgBox(ErrorText, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(ErrorText)
        End Try
    End Sub

    ''' <summary>
    ''' A deletion through the navigator creates a pending change, so the save button is enabled.
    ''' </summary>
    Private Sub BindingNavigatorDeleteItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BindingNavigatorDeleteItem.Click
        SaveDBbutton.Enabled = True
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click


        ' Sets the page header and footer for the print preview. The \p token in the footer is the
        ' grid's page-number field, and RepeatColumnHeaders puts the column titles on every page.
        With C1TrueDBGrid1.PrintInfo
            Dim f As New Font(.PageHeaderStyle.Font.Name, .PageHeaderStyle.Font.Size, FontStyle.Bold)
            .PageHeaderStyle.Font = f
            .PageHeader = "Zaldenix.Evo - Basi dati codificate (2000_CODICI_TOPONIMI)"
            .RepeatColumnHeaders = True
            .PageFooter = "Page: \p"
            .UseGridColors = False
            .PrintPreview()
        End With


    End Sub

    ''' <summary>
    ''' Runs after the form has closed, so the save prompt can save edits but cannot keep the form
    ''' open.
    ''' </summary>
    Private Sub BasiCOD_Toponimi_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            Verifica_Modifiche_DataBASE()
            Dim i As Integer
            For i = 0 To System.Windows.Forms.Application.OpenForms.Count - 1
                If System.Windows.Forms.Application.OpenForms.Item(i).Name.ToString = "MDIParent1" Then

                End If
            Next i
            ' The layout is saved only at 100%, because at other zoom levels the grid holds scaled
            ' sizes. Saving those would make them the new base that BasiCOD_Toponimi_Load reads
            ' next time.
            If Zoom100.Checked = True Then
                C1TrueDBGrid1.SaveLayout(My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER & "\BasiCOD_Toponimi.xml")
            End If
            Me.Visible = False
        Catch ex As Exception
            Dim ErrorText As String
            Me.Cursor = Cursors.Default
            Dim sf As StackFrame = New StackFrame()
            Dim currentMethod As System.Reflection.MethodBase = sf.GetMethod()
            ErrorText = ex.Message & Chr(13) & Chr(10) & "(" & Me.Name & " - " & currentMethod.Name & ")"
            MsgBox(ErrorText, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(ErrorText)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the start-up steps in order: bind, restore the saved layout, load all rows, place the
    ''' form, then capture the zoom bases. The bases must come after LoadLayout so that 100% means
    ''' the saved layout.
    ''' </summary>
    Private Sub BasiCOD_Toponimi_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor

            'Apertura Griglie
            C1TrueDBGrid1.DataSource = BindingSource1

            'Dimensionamento
            C1TrueDBGrid1.LoadLayout(My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER & "\BasiCOD_Toponimi.xml")
            C1TrueDBGrid1.PreviewInfo.ZoomFactor = 100
            ' The preview window is 80% of the screen in each direction, so a 1920×1080 screen
            ' gives 1536×864.
            C1TrueDBGrid1.PreviewInfo.Size = New System.Drawing.Size(My.Computer.Screen.Bounds.Width / 1.25, My.Computer.Screen.Bounds.Height / 1.25)

            Dim Sql As String
            Sql = "SELECT * FROM 2000_CODICI_TOPONIMI "
            Load_DataBASE(Sql)
            Aggiorna_Dati_Griglia()

            'Forza il form in alto a sx 
            Dim W As Integer = Me.Size.Width
            Dim H As Integer = Me.Size.Height
            ' Undocking can resize the form, so the size read beforehand is put back before the
            ' form moves to the top-left corner.
            Me.Dock = System.Windows.Forms.DockStyle.None
            Me.Size = New System.Drawing.Size(W, H)
            Me.Location = New Point(0, 0)

            Dim DimWingresso As Integer = (System.Windows.Forms.SystemInformation.PrimaryMonitorSize.Width * 15 / 567) / 2.54
            DimW.Visible = False
            DimH.Visible = False

            'Colore delle linee di divisione dello sfondo della griglia
            C1TrueDBGrid1.VisualStyle = C1.Win.C1TrueDBGrid.VisualStyle.Custom

            'ZOOM 100%
            For Each dc As C1.Win.C1TrueDBGrid.C1DisplayColumn In C1TrueDBGrid1.Splits(0).DisplayColumns
                ' One entry per display column, in display order. TORMEDOR_Zoom reads this list by
                ' the same index.
                TORMEDOR_Zoom_colWidths.Add(CSng(dc.Width))
            Next
            TORMEDOR_Zoom_rowHeight = C1TrueDBGrid1.RowHeight
            TORMEDOR_Zoom_recSelWidth = C1TrueDBGrid1.RecordSelectorWidth
            TORMEDOR_Zoom_fontSize = C1TrueDBGrid1.Styles("Normal").Font.Size

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Dim ErrorText As String
            Me.Cursor = Cursors.Default
            Dim sf As StackFrame = New StackFrame()
            Dim currentMethod As System.Reflection.MethodBase = sf.GetMethod()
            ErrorText = ex.Message & Chr(13) & Chr(10) & "(" & Me.Name & " - " & currentMethod.Name & ")"
            MsgBox(ErrorText, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(ErrorText)
        End Try
    End Sub

End Class
