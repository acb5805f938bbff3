Imports C1.C1Excel
Imports System.Data.OleDb
Imports System.Reflection
Imports System.ComponentModel

''' <summary>
''' Shows the rows of table ZALDENIX_LISTA_PROGETTO in C1TrueDBGrid1 and lets the user search, sort,
''' edit, renumber, import, delete and print them. Every read goes through Load_DataBASE, which
''' fills a fresh DataSet with any SQL text and rebinds it through BindingSource1, so each search or
''' sort is a new query and never a client-side filter. Edits stay in that DataSet until
''' Update_DataBASE, Verifica_Modifiche_DataBASE or SaveDBbutton_Click pushes them back with the
''' adapter and command builder kept from the last load. Handlers that change the data usually call
''' Verifica_Modifiche_DataBASE first and finish with Load_DataBASE plus Aggiorna_Dati_Griglia to
''' refresh the status labels. The zoom items rescale the grid from sizes captured once in the Load
''' handler. Some toolbar handlers also write ZALDENIX_DATI_PARTICELLE and ZALDENIX_DATI_PROPRIETARI
''' directly with their own OleDb commands, outside the bound DataSet.
''' </summary>
Public Class ProDATI_ListaPPCC
    ''' <summary>
    ''' Replaced by a new connection on every Load_DataBASE call and opened and closed inside that
    ''' call, so it is closed between calls.
    ''' </summary>
    Dim TORMEDOR_connection As OleDbConnection
    ''' <summary>
    ''' The adapter, dataset and builder are swapped together only after a Fill succeeds, so all
    ''' three always come from the same query; if no load has ever succeeded they stay Nothing and
    ''' the save paths fail into their catch blocks.
    ''' </summary>
    Dim TORMEDOR_dataadapter As OleDbDataAdapter
    Dim TORMEDOR_dataset As DataSet
    Dim TORMEDOR_builder As OleDbCommandBuilder
    '
    Dim TORMEDOR_connection_db2 As OleDbConnection
    Dim TORMEDOR_dataadapter_db2 As OleDbDataAdapter
    Dim TORMEDOR_dataset_db2 As DataSet
    Dim TORMEDOR_builder_db2 As OleDbCommandBuilder
    '
    Dim QRY_STRING_Order As String = Nothing
    ''' <summary>
    ''' The four zoom baselines are the 100% values captured once in the Load handler; TORMEDOR_Zoom
    ''' always multiplies these and never the current sizes, so switching 150% then 50% gives half
    ''' of the baseline rather than 75% of it.
    ''' </summary>
    Dim TORMEDOR_Zoom_rowHeight As Integer
    Dim TORMEDOR_Zoom_recSelWidth As Integer
    Dim TORMEDOR_Zoom_fontSize As Single
    ''' <summary>
    ''' One Single per display column of split 0, in display order; TORMEDOR_Zoom indexes it by
    ''' column position, so it must hold at least as many entries as the grid has display columns.
    ''' </summary>
    Dim TORMEDOR_Zoom_colWidths As New ArrayList
    '
    '########################################################################################################
    ' ROUTINE: FUNCTION Raddoppio apici per testo inserito in SQL
    '########################################################################################################
    Private Function Apici_SQL(ByVal Testo As String) As String
        ' Doubles every single quote so the text can sit inside a quoted SQL literal, e.g. D'ARCO
        ' becomes D''ARCO; callers apply it after any wildcard replacement and just before
        ' concatenation.
        Return Replace(Testo, "'", "''")
    End Function
    '
    '########################################################################################################
    ' ROUTINE: SUB Caricamento dataset database
    '########################################################################################################
    Public Sub Load_DataBASE(ByVal QRY_STRING As String)
        ' The query is saved to the TORMEDOR_LastQRY setting before it runs, so a query that fails
        ' is still stored as the last one.
        Try
            '
            ' SALVA ULTIMA QUERY REALIZZATA 
            '
            My.Settings.TORMEDOR_LastQRY = QRY_STRING
            '
            Dim MySQLCmd As String = QRY_STRING
            '
            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            ' A new connection object is created per call; the adapter below keeps a reference to
            ' it, and the save paths later reuse that closed connection through the adapter.
            TORMEDOR_connection.Open()
            Dim new_dataset As DataSet = New DataSet()
            Dim new_dataadapter As OleDbDataAdapter = New OleDbDataAdapter(MySQLCmd, TORMEDOR_connection)
            ' The builder derives INSERT, UPDATE and DELETE commands from the adapter's SELECT
            ' text, so edits can be written back only when the query reads a single table whose
            ' key columns are included, as SELECT * does.
            Dim new_builder As OleDbCommandBuilder = New OleDbCommandBuilder(new_dataadapter)
            ' The DataTable name used here must match the DataMember, the SetDataBinding member
            ' and the table name passed to every Update call; a Fill that throws jumps to the
            ' catch before the fields below are replaced, so the previously bound data stays on
            ' screen.
            new_dataadapter.Fill(new_dataset, "ZALDENIX_LISTA_PROGETTO")
            TORMEDOR_dataset = new_dataset
            TORMEDOR_dataadapter = new_dataadapter
            TORMEDOR_builder = new_builder
            '
            BindingSource1.DataSource = TORMEDOR_dataset
            BindingSource1.DataMember = "ZALDENIX_LISTA_PROGETTO"
            '
            C1TrueDBGrid1.DataSource = BindingSource1
            ' The True argument asks the grid to keep its current column layout, the one restored
            ' from XML in the Load handler, instead of rebuilding columns from the new table.
            C1TrueDBGrid1.SetDataBinding(BindingSource1, "ZALDENIX_LISTA_PROGETTO", True)
            '
            TORMEDOR_connection.Close()
            '
            Clipboard.Clear()
            ' Each successful load replaces the clipboard content with the SQL text just executed.
            Clipboard.SetText(QRY_STRING)
            '
        Catch ex As Exception
            ' The connection may be Nothing only if the constructor itself failed; otherwise it is
            ' closed here whether Open or Fill threw.
            If TORMEDOR_connection IsNot Nothing Then TORMEDOR_connection.Close()
            '
            Cursor = Cursors.Default
            '
            Dim sf As New StackFrame
            Dim currentMethodName As MethodBase = sf.GetMethod
            '
            Dim msg As String = ex.Message & vbCrLf & "(" & Name & " - " & currentMethodName.Name & ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo  error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msg)
            '
        End Try
    End Sub
    '
    '########################################################################################################
    ' ROUTINE: SUB Aggiornamento dati griglia
    '########################################################################################################
    Public Sub Aggiorna_Dati_Griglia()
        Try
            ' Shows the current cell's value on RibbonButton1 and one-based coordinates, e.g. grid
            ' Row 0 and Col 3 become "Row 1" and "Col 4"; any failure to read the cell is reported
            ' through the catch.
            RibbonButton1.Text = C1TrueDBGrid1(C1TrueDBGrid1.Row, C1TrueDBGrid1.Col).ToString
            RibbonLabel1.Text = "Row " & C1TrueDBGrid1.Row + 1
            RibbonLabel2.Text = "Col " & C1TrueDBGrid1.Col + 1
        Catch ex As Exception
            '
            Cursor = Cursors.Default
            '
            Dim sf As New StackFrame
            Dim currentMethodName As MethodBase = sf.GetMethod
            '
            Dim msg As String = ex.Message & vbCrLf & "(" & Name & " - " & currentMethodName.Name & ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msg)
            '
        End Try
    End Sub
    '
    '########################################################################################################
    ' ROUTINE: SUB Aggiornamento dati db
    '########################################################################################################
    Public Sub Update_DataBASE()
        ' Pushes pending edits without asking; it is called after searches and by the bulk delete,
        ' which checks afterwards whether changes remain to detect a failed update.
        Try
            '
            Application.DoEvents()
            '
            Cursor = Cursors.WaitCursor
            '
            BindingSource1.EndEdit()
            ' GetChanges returns Nothing when no row is added, modified or deleted, so the adapter
            ' is called only when there is work; with no successful earlier load the dataset is
            ' Nothing and the catch runs.
            If Not IsNothing(TORMEDOR_dataset.GetChanges) Then
                ' With AcceptChangesDuringUpdate each row written is marked Unchanged, which makes
                ' a later GetChanges return Nothing; DeleteFilteredDataToolStripMenuItem_Click
                ' relies on this to tell success from failure.
                TORMEDOR_dataadapter.AcceptChangesDuringUpdate = True
                TORMEDOR_dataadapter.Update(TORMEDOR_dataset, "ZALDENIX_LISTA_PROGETTO")
                ' Update already obtains its commands from the builder on demand; this line also
                ' stores the builder's UPDATE command in the adapter's UpdateCommand property for
                ' later calls.
                TORMEDOR_dataadapter.UpdateCommand = TORMEDOR_builder.GetUpdateCommand
            End If
            '
            Cursor = Cursors.Default
            '
        Catch ex As Exception
            '
            Cursor = Cursors.Default
            '
            Dim sf As New StackFrame
            Dim currentMethodName As MethodBase = sf.GetMethod
            '
            Dim msg As String = ex.Message & vbCrLf & "(" & Name & " - " & currentMethodName.Name & ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msg)
            '
        End Try
    End Sub
    '
    '########################################################################################################
    ' ROUTINE: FUNCTION Verifica di modifiche prima dell'aggiornamento dati db
    '########################################################################################################
    Public Function Verifica_Modifiche_DataBASE() As Boolean
        ' Returns True whether the user saves or declines, so False means only that an exception
        ' occurred, for example a failed Update; callers then stop before reloading, which keeps
        ' the unsaved rows on screen.
        Try
            '
            Application.DoEvents()
            '
            BindingSource1.EndEdit()
            ' When the user answers No, the changes are not rejected here; they are lost only when
            ' the caller replaces the dataset through Load_DataBASE.
            If Not IsNothing(TORMEDOR_dataset.GetChanges) Then
                ' Button1, the Yes button, is the default, so pressing Enter saves.
                If MessageBox.Show("The database has been modified, do you want to save it ? ", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                    TORMEDOR_dataadapter.AcceptChangesDuringUpdate = True
                    TORMEDOR_dataadapter.Update(TORMEDOR_dataset, "ZALDENIX_LISTA_PROGETTO")
                    TORMEDOR_dataadapter.UpdateCommand = TORMEDOR_builder.GetUpdateCommand
                End If
            End If
            ' Reached both after saving and after a No answer.
            Return True
            '
        Catch ex As Exception
            '
            Cursor = Cursors.Default
            '
            Dim sf As New StackFrame
            Dim currentMethodName As MethodBase = sf.GetMethod
            '
            Dim msg As String = ex.Message & vbCrLf & "(" & Name & " - " & currentMethodName.Name & ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msg)
            '
            Return False
        End Try
    End Function
    '
    '########################################################################################################
    ' ROUTINE: SUB dichiarata senza utilità 
    '########################################################################################################
    Private Sub BasiCOD_Diritti_DragOver(sender As Object, e As DragEventArgs) Handles Me.DragOver
        ' dichiarata senza utilità
    End Sub
    '
    '########################################################################################################
    ' ROUTINE: SUB Zoom automatico basato solo su testo
    '########################################################################################################
    Private Sub TORMEDOR_Zoom(ByVal pcnt As Single)
        '
        Try
            '
            C1TrueDBGrid1.RowHeight = TORMEDOR_Zoom_rowHeight * pcnt
            ' Sizes scale linearly from the baselines, e.g. a 20 pixel row at factor 1.5 becomes
            ' 30; integer properties receive rounded results, so a 17 pixel row at 0.5 gives 8.5
            ' and VB rounding to even stores 8.
            C1TrueDBGrid1.RecordSelectorWidth = TORMEDOR_Zoom_recSelWidth * pcnt
            ' A new Font is built from the Normal style's current family with the scaled baseline
            ' size, e.g. 9 points at 1.2 gives 10.8 points.
            C1TrueDBGrid1.Styles("Normal").Font = New Font(C1TrueDBGrid1.Styles("Normal").Font.FontFamily, TORMEDOR_Zoom_fontSize * pcnt)
            ' Column widths come from TORMEDOR_Zoom_colWidths by position; if the grid has more
            ' display columns than captured widths, indexing past the list throws and the catch
            ' reports it.
            For i As Integer = 0 To C1TrueDBGrid1.Splits(0).DisplayColumns.Count - 1
                C1TrueDBGrid1.Splits(0).DisplayColumns(i).Width = CSng(TORMEDOR_Zoom_colWidths(i)) * pcnt
            Next
            '
        Catch ex As Exception
            '
            Cursor = Cursors.Default
            '
            Dim sf As New StackFrame
            Dim currentMethodName As MethodBase = sf.GetMethod
            '
            Dim msg As String = ex.Message & vbCrLf & "(" & Name & " - " & currentMethodName.Name & ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msg)
            '
        End Try
        '
    End Sub

    ''' <summary>
    ''' The nine zoom items act as a radio group: each handler clears the other eight, checks itself
    ''' and calls TORMEDOR_Zoom with its factor, and the form-closed handler reads Zoom100.Checked
    ''' to decide whether to save the layout.
    ''' </summary>
    Private Sub Zoom50_Click(sender As Object, e As EventArgs) Handles Zoom50.Click
        '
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
            ' Factor 0.5 halves every baseline size, e.g. a 100 pixel column becomes 50.
            TORMEDOR_Zoom(0.5)
        Catch ex As Exception
            ' TORMEDOR_Zoom handles its own errors, so this shorter catch only sees failures while
            ' setting the Checked states.
            Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
        '
    End Sub

    Private Sub Zoom60_Click(sender As Object, e As EventArgs) Handles Zoom60.Click
        '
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
            ' Factor 0.6, e.g. a 100 pixel column becomes 60.
            TORMEDOR_Zoom(0.6)
        Catch ex As Exception
            Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
        '
    End Sub

    Private Sub Zoom70_Click(sender As Object, e As EventArgs) Handles Zoom70.Click
        '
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
            ' Factor 0.7, e.g. a 100 pixel column becomes 70.
            TORMEDOR_Zoom(0.7)
        Catch ex As Exception
            Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
        '
    End Sub

    Private Sub Zoom80_Click(sender As Object, e As EventArgs) Handles Zoom80.Click
        '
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
            ' Factor 0.8, e.g. a 100 pixel column becomes 80.
            TORMEDOR_Zoom(0.8)
        Catch ex As Exception
            Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
        '
    End Sub

    Private Sub Zoom90_Click(sender As Object, e As EventArgs) Handles Zoom90.Click
        '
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
            ' Factor 0.9, e.g. a 100 pixel column becomes 90.
            TORMEDOR_Zoom(0.9)
        Catch ex As Exception
            Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
        '
    End Sub

    Private Sub Zoom100_Click(sender As Object, e As EventArgs) Handles Zoom100.Click
        '
        Try
            Zoom50.Checked = False
            Zoom60.Checked = False
            Zoom70.Checked = False
            Zoom80.Checked = False
            Zoom90.Checked = False
            ' Only while this item is checked does the form-closed handler save the grid layout,
            ' so the layout file always stores the unscaled sizes.
            Zoom100.Checked = True
            Zoom120.Checked = False
            Zoom150.Checked = False
            Zoom200.Checked = False
            ' Factor 1 restores exactly the baselines captured at load.
            TORMEDOR_Zoom(1)
        Catch ex As Exception
            Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
        '
    End Sub

    Private Sub Zoom120_Click(sender As Object, e As EventArgs) Handles Zoom120.Click
        '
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
            ' Factor 1.2, e.g. a 100 pixel column becomes 120.
            TORMEDOR_Zoom(1.2)
        Catch ex As Exception
            Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
        '
    End Sub

    Private Sub Zoom150_Click(sender As Object, e As EventArgs) Handles Zoom150.Click
        '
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
            ' Factor 1.5, e.g. a 100 pixel column becomes 150.
            TORMEDOR_Zoom(1.5)
        Catch ex As Exception
            Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
        '
    End Sub

    Private Sub Zoom200_Click(sender As Object, e As EventArgs) Handles Zoom200.Click
        '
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
            ' Factor 2 doubles every baseline size, e.g. a 100 pixel column becomes 200.
            TORMEDOR_Zoom(2.0)
        Catch ex As Exception
            Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
        '
    End Sub

    ''' <summary>
    ''' Clears all grid column filters and reloads the whole table in PROGRESSIVO_PROGETTO order,
    ''' after offering to save pending edits; a False from the check stops before anything is
    ''' cleared.
    ''' </summary>
    Private Sub ViewAllToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewAllToolStripMenuItem.Click
        '
        Try
            '
            If Not Verifica_Modifiche_DataBASE() Then Exit Sub
            Application.DoEvents()
            Cursor = Cursors.WaitCursor
            '
            For i As Integer = 0 To C1TrueDBGrid1.Columns.Count - 1
                C1TrueDBGrid1.Columns(i).FilterText = ""
                C1TrueDBGrid1.Columns(i).FilterApplyText = False
            Next
            '
            Dim QRY As String = "SELECT * FROM ZALDENIX_LISTA_PROGETTO ORDER BY PROGRESSIVO_PROGETTO"
            Load_DataBASE(QRY)
            '
            Cursor = Cursors.Default
            '
        Catch ex As Exception
        End Try
        '
    End Sub

    ''' <summary>
    ''' Toggles the drop-down multi-select filter on every column together, using the menu item's
    ''' Checked state as the current mode.
    ''' </summary>
    Private Sub ColumnFilterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ColumnFilterToolStripMenuItem.Click
        '
        Try
            '
            Dim Attivo As Boolean = ColumnFilterToolStripMenuItem.Checked
            ' The state is read into Attivo before the loop because the loop flips Checked on its
            ' first pass; testing Checked inside the loop would alternate columns, and with zero
            ' columns the item keeps its old state.
            For i As Integer = 0 To C1TrueDBGrid1.Columns.Count - 1
                If Attivo = False Then
                    C1TrueDBGrid1.Columns(i).FilterDropdown = True
                    C1TrueDBGrid1.Columns(i).FilterMultiSelect = True
                    ColumnFilterToolStripMenuItem.Checked = True
                Else
                    C1TrueDBGrid1.Columns(i).FilterDropdown = False
                    C1TrueDBGrid1.Columns(i).FilterMultiSelect = False
                    ColumnFilterToolStripMenuItem.Checked = False
                End If
            Next
            '
        Catch ex As Exception
            '
            Cursor = Cursors.Default
            '
            Dim sf As New StackFrame
            Dim currentMethodName As MethodBase = sf.GetMethod
            '
            Dim msg As String = ex.Message & vbCrLf & "(" & Name & " - " & currentMethodName.Name & ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msg)
            '
        End Try
    End Sub
    '
    Private Sub ExportDataToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExportDataToolStripMenuItem.Click
        ''
        Try
            '
            C1TrueDBGrid1.ExportTo()
            '
        Catch ex As Exception
            '
            Cursor = Cursors.Default
            '
            Dim sf As New StackFrame
            Dim currentMethodName As MethodBase = sf.GetMethod
            '
            Dim msg As String = ex.Message & vbCrLf & "(" & Name & " - " & currentMethodName.Name & ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msg)
            '
        End Try
        '
    End Sub
    '
    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        '
        Try
            '
            Me.Close()
            '
        Catch ex As Exception
            '
            Cursor = Cursors.Default
            '
            Dim sf As New StackFrame
            Dim currentMethodName As MethodBase = sf.GetMethod
            '
            Dim msg As String = ex.Message & vbCrLf & "(" & Name & " - " & currentMethodName.Name & ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msg)
            '
        End Try
        '
    End Sub

    Private Sub C1TrueDBGrid1_BeforeColUpdate(sender As Object, e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles C1TrueDBGrid1.BeforeColUpdate
        '
        Try
            ' Any cell edit about to commit enables the save button; SaveDBbutton_Click disables
            ' it again after writing.
            SaveDBbutton.Enabled = True
        Catch ex As Exception
            '
            Cursor = Cursors.Default
            '
            Dim sf As New StackFrame
            Dim currentMethodName As MethodBase = sf.GetMethod
            '
            Dim msg As String = ex.Message & vbCrLf & "(" & Name & " - " & currentMethodName.Name & ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msg)
            '
        End Try
        '
    End Sub

    Private Sub C1TrueDBGrid1_Click(sender As Object, e As EventArgs) Handles C1TrueDBGrid1.Click
        '
    End Sub

    ''' <summary>
    ''' F3 searches the current column and F4 searches every column, both with a LIKE pattern typed
    ''' by the user; Alt+F3 and Alt+F4 are ignored here.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyDown(sender As Object, e As KeyEventArgs) Handles C1TrueDBGrid1.KeyDown
        '
        Try
            '
            Dim TagA As String
            Dim TagB As String
            Dim TagC As String
            Dim LeftVAR As String
            '
            If e.Alt = False And e.KeyCode = Keys.F3 Then
                '
                If Not Verifica_Modifiche_DataBASE() Then Exit Sub
                '
                LeftVAR = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).Value.ToString
                ' DataField is the bound column name, used both inside the bracketed WHERE term
                ' and in ORDER BY; the save check runs first because the reload below replaces the
                ' dataset, so an answer of No discards the pending edits.
                TagB = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).DataField.ToString
                '
                Dim Contatore As Integer = C1TrueDBGrid1.Col
                '
                TagA = InputBox("Enter text to search for in the current field." & vbCrLf & vbCrLf & "Note: the use of the character '*' is allowed for partial selections: it allows all the characters between one or two parts of a searched text string to be omitted." & vbCrLf & vbCrLf & "Digit a single asterisk to reorder the entire table according to the current field." & vbCrLf & vbCrLf, "Zaldenix Info", LeftVAR)
                ' Every asterisk becomes the OLE DB LIKE wildcard %, e.g. ROSS* becomes ROSS% and
                ' a lone * becomes %, which matches every non-null value and so just reorders the
                ' table by the current field.
                TagA = Replace(TagA, "*", "%", 1, -1)
                ' Quotes are doubled after the wildcard step so the pattern can sit inside the
                ' quoted literal below.
                TagA = Apici_SQL(TagA)
                '
                If TagA = Nothing Then
                    Exit Sub
                End If
                '
                Cursor = Cursors.WaitCursor
                '
                Dim QRY As String = "SELECT * FROM ZALDENIX_LISTA_PROGETTO WHERE [ZALDENIX_LISTA_PROGETTO." & TagB & "] Like '" & TagA & "' ORDER BY " & TagB
                Load_DataBASE(QRY)
                Update_DataBASE()
                Aggiorna_Dati_Griglia()
                '
                Cursor = Cursors.Default
                '
            End If
            '
            If e.Alt = False And e.KeyCode = Keys.F4 Then
                '
                If Not Verifica_Modifiche_DataBASE() Then Exit Sub
                '
                LeftVAR = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).Value.ToString
                TagB = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).DataField.ToString
                '
                Dim Contatore As Integer = C1TrueDBGrid1.Col
                ' Same prompt and pattern handling as F3, but the pattern is then tested against
                ' every grid column and the result is ordered by the current column.
                TagA = InputBox("Enter text to search for all in the fields of table current ." & vbCrLf & vbCrLf & "Note: the use of the character '*' is allowed for partial selections: it allows all the characters between one or two parts of a searched text string to be omitted." & vbCrLf & vbCrLf & "Digit a single asterisk to reorder the entire table according to the current field." & vbCrLf & vbCrLf, "Zaldenix Info", LeftVAR)
                TagA = Replace(TagA, "*", "%", 1, -1)
                TagA = Apici_SQL(TagA)
                '
                If TagA = Nothing Then
                    Exit Sub
                End If
                '
                TagC = "SELECT * FROM ZALDENIX_LISTA_PROGETTO "
                TagC = TagC & "WHERE "
                '
                Dim CONTA As String = Nothing
                ' Builds one LIKE term per grid column joined by OR, leaving OR off the last term,
                ' e.g. columns A, B, C and pattern X% give [..A] LIKE 'X%' OR [..B] LIKE 'X%' OR
                ' [..C] LIKE 'X%'; CONTA starts as Nothing, which concatenates as an empty string.
                For i As Integer = 0 To C1TrueDBGrid1.Columns.Count - 1
                    If i = C1TrueDBGrid1.Columns.Count - 1 Then
                        CONTA = CONTA & "[ZALDENIX_LISTA_PROGETTO." & C1TrueDBGrid1.Columns(i).DataField.ToString & "] LIKE '" & TagA & "' "
                    Else
                        CONTA = CONTA & "[ZALDENIX_LISTA_PROGETTO." & C1TrueDBGrid1.Columns(i).DataField.ToString & "] LIKE '" & TagA & "' OR "
                    End If
                Next
                ' The trailing space left after the last LIKE term separates it from ORDER BY.
                TagC = TagC & CONTA & "ORDER BY " & TagB
                '
                Load_DataBASE(TagC)
                Update_DataBASE()
                Aggiorna_Dati_Griglia()
            End If
            '
        Catch ex As Exception
            '
            Cursor = Cursors.Default
            '
            Dim sf As New StackFrame
            Dim currentMethodName As MethodBase = sf.GetMethod
            '
            Dim msg As String = ex.Message & vbCrLf & "(" & Name & " - " & currentMethodName.Name & ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msg)
            '
        End Try
    End Sub

    Private Sub C1TrueDBGrid1_KeyUp(sender As Object, e As KeyEventArgs) Handles C1TrueDBGrid1.KeyUp
        '
        Try
            ' Runs on KeyUp so the grid has already moved the current cell when the labels are
            ' refreshed; only navigation keys trigger it, so typing does not.
            If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up Or e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.PageDown Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then
                '
                Aggiorna_Dati_Griglia()
                '
            End If
            '
        Catch ex As Exception
            '
            Cursor = Cursors.Default
            '
            Dim sf As New StackFrame
            Dim currentMethodName As MethodBase = sf.GetMethod
            '
            Dim msg As String = ex.Message & vbCrLf & "(" & Name & " - " & currentMethodName.Name & ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msg)
            '
        End Try
        '
    End Sub

    ''' <summary>
    ''' A mouse click can change the current cell, so the value and row/column labels are refreshed.
    ''' </summary>
    Private Sub C1TrueDBGrid1_MouseClick(sender As Object, e As MouseEventArgs) Handles C1TrueDBGrid1.MouseClick
        '
        Try
            '
            Aggiorna_Dati_Griglia()
            '
        Catch ex As Exception
            '
            Cursor = Cursors.Default
            '
            Dim sf As New StackFrame
            Dim currentMethodName As MethodBase = sf.GetMethod
            '
            Dim msg As String = ex.Message & vbCrLf & "(" & Name & " - " & currentMethodName.Name & ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msg)
            '
        End Try
        '
    End Sub

    ''' <summary>
    ''' Copies the cell value last shown by Aggiorna_Dati_Griglia, not a fresh read of the grid.
    ''' </summary>
    Private Sub RibbonButton1_Click(sender As Object, e As EventArgs) Handles RibbonButton1.Click
        '
        Clipboard.Clear()
        Clipboard.SetText(RibbonButton1.Text)
        '
    End Sub

    Private Sub ImportFromXREFToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportFromXREFToolStripMenuItem.Click
        '
        Try
            '
            ' In caso di base dati non vuota  
            '
            If C1TrueDBGrid1.Splits(0).Rows.Count - 1 <> -1 Then
                MsgBox("Importazione possibile solo con base dati vuota ...", MsgBoxStyle.Exclamation, "Zaldenix Info")
                Exit Sub
            End If
            '
            ' Richiesta apertura database di origine   
            '
            Dim OpenFileDialog1 As New OpenFileDialog
            ' The dialog starts in the user's database folder from settings and lists .accdb files
            ' first.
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
            If OpenFileDialog1.ShowDialog(Me) = DialogResult.OK Then
                '
                Cursor = Cursors.WaitCursor
                Application.DoEvents()
                '
                ' Lettura tabella database estero   
                '
                My.Settings.TORMEDOR_PRJ_strConn_XREF = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & OpenFileDialog1.FileName
                '
                Dim Wdate = DateTime.Now
                Wdate.ToString("dd/MM/yyyy")
                ' The statement runs on the connection to the chosen source file: it reads six
                ' columns from its 2000_LISTA_PROGETTO table and inserts them into
                ' ZALDENIX_LISTA_PROGETTO of the project database, whose path is built from the
                ' ProjectNAME_FOLDER and ProjectNAME_ACCDB settings in the bracketed INSERT INTO
                ' target.
                Dim Exp1 As String = "INSERT INTO [" & My.Settings.ProjectNAME_FOLDER & "\" & My.Settings.ProjectNAME_ACCDB & ";pwd=YOUR_DB_PASSWORD].ZALDENIX_LISTA_PROGETTO ( PROGRESSIVO_PROGETTO, CODICE_AMMINISTRATIVO, SEZIONE, FOGLIO, NUMERO, ELABORATA ) SELECT [2000_LISTA_PROGETTO].PROGRESSIVO_PROGETTO, [2000_LISTA_PROGETTO].CODICE_AMMINISTRATIVO, [2000_LISTA_PROGETTO].SEZIONE, [2000_LISTA_PROGETTO].FOGLIO, [2000_LISTA_PROGETTO].NUMERO, [2000_LISTA_PROGETTO].ELABORATA FROM 2000_LISTA_PROGETTO; "
                Dim oleCon As New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn_XREF)
                oleCon.Open()
                ' The Finally closes the source connection even if the insert fails; the exception
                ' then reaches the outer catch, which resets the cursor and reports it.
                Try
                    Dim META1 As New OleDbCommand(Exp1, oleCon)
                    META1.ExecuteNonQuery()
                Finally
                    oleCon.Close()
                End Try
                '
                Dim MySQLCmd As String = "SELECT * FROM ZALDENIX_LISTA_PROGETTO ORDER BY PROGRESSIVO_PROGETTO"
                ' Reloading shows the imported rows through the normal binding so they can be
                ' edited and saved like any others.
                Load_DataBASE(MySQLCmd)
                Aggiorna_Dati_Griglia()
                '
                Cursor = Cursors.Default
                '
            End If
            '
        Catch ex As Exception
            '
            Cursor = Cursors.Default
            '
            Dim sf As New StackFrame
            Dim currentMethodName As MethodBase = sf.GetMethod
            '
            Dim msg As String = ex.Message & vbCrLf & "(" & Name & " - " & currentMethodName.Name & ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msg)
            '
        End Try
        '
    End Sub

    Private Sub SaveDBbutton_Click(sender As Object, e As EventArgs) Handles SaveDBbutton.Click
        '
        Try
            '
            Application.DoEvents()
            '
            Cursor = Cursors.WaitCursor
            '
            BindingSource1.EndEdit()
            ' Same write-back as Update_DataBASE, run directly so the button can be disabled
            ' afterwards; EndEdit first commits a cell still being edited.
            If Not IsNothing(TORMEDOR_dataset.GetChanges) Then
                TORMEDOR_dataadapter.AcceptChangesDuringUpdate = True
                TORMEDOR_dataadapter.Update(TORMEDOR_dataset, "ZALDENIX_LISTA_PROGETTO")
                TORMEDOR_dataadapter.UpdateCommand = TORMEDOR_builder.GetUpdateCommand
            End If
            '
            SaveDBbutton.Enabled = False
            ' The button is disabled only when the save did not throw; after a failure it stays
            ' enabled so the user can retry.
            Cursor = Cursors.Default
            '
        Catch ex As Exception
            '
            Cursor = Cursors.Default
            '
            Dim sf As New StackFrame
            Dim currentMethodName As MethodBase = sf.GetMethod
            '
            Dim msg As String = ex.Message & vbCrLf & "(" & Name & " - " & currentMethodName.Name & ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msg)
            '
        End Try
        '
    End Sub

    ''' <summary>
    ''' Deletes every row of the current query's result, one row and one database update at a time.
    ''' </summary>
    Private Sub DeleteFilteredDataToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteFilteredDataToolStripMenuItem.Click
        '
        Try
            '
            Application.DoEvents()
            '
            Dim myResult As DialogResult = MessageBox.Show("Do you want to delete all filtered data ?", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            '
            Dim MySQLCmd As String = TORMEDOR_dataadapter.SelectCommand.CommandText
            ' The current SELECT text is reloaded whatever the answer, so unsaved edits are
            ' dropped without a save prompt and the delete works on fresh rows from the same
            ' query.
            Load_DataBASE(MySQLCmd)
            '
            Cursor = Cursors.WaitCursor
            '
            If myResult = DialogResult.Yes Then
                ' The row count is read once, and each pass deletes the first row, e.g. three rows
                ' give three passes each removing row 0; Update_DataBASE then writes that single
                ' delete.
                For i As Integer = 0 To C1TrueDBGrid1.Splits(0).Rows.Count - 1
                    C1TrueDBGrid1.Row = 0
                    C1TrueDBGrid1.Delete()
                    Update_DataBASE()
                    ' After a successful update no changes remain; leftover changes mean
                    ' Update_DataBASE failed and already reported the error, so the loop stops
                    ' with the remaining rows untouched.
                    If Not IsNothing(TORMEDOR_dataset.Tables("ZALDENIX_LISTA_PROGETTO").GetChanges()) Then
                        Cursor = Cursors.Default
                        Exit Sub
                    End If
                Next
                Aggiorna_Dati_Griglia()
                '
                Cursor = Cursors.Default
                ' Reached only when every pass wrote its delete.
                MsgBox("All data filtered deleted ... ", MsgBoxStyle.Information, "Zaldenix Info")
            End If
            '
            Cursor = Cursors.Default
            '
        Catch ex As Exception
            '
            Cursor = Cursors.Default
            '
            Dim sf As New StackFrame
            Dim currentMethodName As MethodBase = sf.GetMethod
            '
            Dim msg As String = ex.Message & vbCrLf & "(" & Name & " - " & currentMethodName.Name & ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msg)
            '
        End Try
        '
    End Sub

    ''' <summary>
    ''' Prints a preview of the grid with a bold page header naming the table, column headers
    ''' repeated on each page and a page-number footer.
    ''' </summary>
    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripButton3.Click
        '
        Dim pi As C1.Win.C1TrueDBGrid.PrintInfo
        pi = C1TrueDBGrid1.PrintInfo
        ' A new bold Font with the same name and size replaces the header style's font.
        Dim fnt As Font = New Font(pi.PageHeaderStyle.Font.Name, pi.PageHeaderStyle.Font.Size, FontStyle.Bold)
        pi.PageHeaderStyle.Font = fnt
        'Header
        pi.PageHeader = "Zaldenix.Evo - Archivio Dati di progetto (ZALDENIX_LISTA_PROGETTO)"
        ' The \p in the footer text is the grid's page-number placeholder; UseGridColors False
        ' keeps the on-screen cell colours out of the preview.
        pi.RepeatColumnHeaders = True
        'Footer
        pi.PageFooter = "Page: \p"
        'Override cell preview colors
        pi.UseGridColors = False
        '1.) Preview
        C1TrueDBGrid1.PrintInfo.PrintPreview()

        pi = Nothing
        '
    End Sub

    ''' <summary>
    ''' Offers to save pending edits, then saves the grid layout used by the next Load.
    ''' </summary>
    Private Sub ProDATI_ListaPPCC_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            '
            Verifica_Modifiche_DataBASE()
            '
            For x As Integer = 0 To Application.OpenForms.Count - 1
                If Application.OpenForms.Item(x).Name.ToString = "MDIParent1" Then
                End If
            Next
            '
            If Zoom100.Checked = True Then
                C1TrueDBGrid1.SaveLayout(My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER & "\" & "ProDATI_ListaPPCC.xml")
            End If
            Me.Visible = False
            '
        Catch ex As Exception
            '
            Cursor = Cursors.Default
            '
            Dim sf As New StackFrame
            Dim currentMethodName As MethodBase = sf.GetMethod
            '
            Dim msg As String = ex.Message & vbCrLf & "(" & Name & " - " & currentMethodName.Name & ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msg)
            '
        End Try
    End Sub

    Private Sub ProDATI_ListaPPCC_Load(sender As Object, e As EventArgs) Handles Me.Load
        '
        Try
            '
            Application.DoEvents()
            Cursor = Cursors.WaitCursor
            '
            C1TrueDBGrid1.DataSource = BindingSource1
            ' The saved layout is loaded before the data so the column set, and hence the captured
            ' zoom widths, follow the user's saved layout.
            C1TrueDBGrid1.LoadLayout(My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER & "\" & "ProDATI_ListaPPCC.xml")
            C1TrueDBGrid1.PreviewInfo.ZoomFactor = 100
            ' The preview window is 80% of the screen in each direction, e.g. a 1920x1080 screen
            ' gives 1536x864.
            C1TrueDBGrid1.PreviewInfo.Size = New System.Drawing.Size(My.Computer.Screen.Bounds.Width / 1.25, My.Computer.Screen.Bounds.Height / 1.25)
            '
            Dim MySQLCmd As String = "SELECT * FROM ZALDENIX_LISTA_PROGETTO ORDER BY PROGRESSIVO_PROGETTO"
            Load_DataBASE(MySQLCmd)
            Aggiorna_Dati_Griglia()
            '
            Dim width_pixels = Size.Width
            Dim height_pixels = Size.Height
            Dock = DockStyle.None
            Me.Size = New Size(width_pixels, height_pixels)
            Me.Location = New Point(0, 0)
            '
            Dim d As Integer = ((SystemInformation.PrimaryMonitorSize.Width * 15 / 567) / 2.54)
            Dim cm_to_pixels = d
            '
            DimW.Visible = False
            DimH.Visible = False
            '
            C1TrueDBGrid1.VisualStyle = C1.Win.C1TrueDBGrid.VisualStyle.Custom
            '
            ' Zoom automatico basato solo su testo  
            '
            For Each Column As C1.Win.C1TrueDBGrid.C1DisplayColumn In C1TrueDBGrid1.Splits(0).DisplayColumns
                ' Baselines are captured after the layout and data are loaded, so they reflect the
                ' restored sizes; this must stay the last sizing step, because TORMEDOR_Zoom
                ' scales from these values.
                TORMEDOR_Zoom_colWidths.Add(CSng(Column.Width))
            Next
            TORMEDOR_Zoom_rowHeight = C1TrueDBGrid1.RowHeight
            TORMEDOR_Zoom_recSelWidth = C1TrueDBGrid1.RecordSelectorWidth
            TORMEDOR_Zoom_fontSize = C1TrueDBGrid1.Styles("Normal").Font.Size
            '
            Cursor = Cursors.Default
            '
        Catch ex As Exception
            '
            Cursor = Cursors.Default
            '
            Dim sf As New StackFrame
            Dim currentMethodName As MethodBase = sf.GetMethod
            '
            Dim msg As String = ex.Message & vbCrLf & "(" & Name & " - " & currentMethodName.Name & ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msg)
            '
        End Try
    End Sub

    ''' <summary>
    ''' Appends a row that copies CODICE_AMMINISTRATIVO, SEZIONE and FOGLIO from the current row and
    ''' gets the next PROGRESSIVO_PROGETTO, then reloads and opens a cell for editing.
    ''' </summary>
    Private Sub ToolStripButton4_Click(sender As Object, e As EventArgs) Handles ToolStripButton4.Click
        '
        Try
            '
            Me.Cursor = Cursors.Default
            '
            Dim TagA As String = Nothing
            Dim TagB As String = Nothing
            Dim TagC As String = Nothing
            Dim TagD As String = Nothing
            '
            If Not String.IsNullOrEmpty(C1TrueDBGrid1.Columns("PROGRESSIVO_PROGETTO").Value.ToString()) Then
                TagA = C1TrueDBGrid1.Columns("PROGRESSIVO_PROGETTO").Value.ToString()
            End If
            '
            If Not String.IsNullOrEmpty(C1TrueDBGrid1.Columns("CODICE_AMMINISTRATIVO").Value.ToString()) Then
                TagB = C1TrueDBGrid1.Columns("CODICE_AMMINISTRATIVO").Value.ToString()
            End If
            '
            If Not String.IsNullOrEmpty(C1TrueDBGrid1.Columns("SEZIONE").Value.ToString()) Then
                TagC = C1TrueDBGrid1.Columns("SEZIONE").Value.ToString()
            End If
            '
            If Not String.IsNullOrEmpty(C1TrueDBGrid1.Columns("FOGLIO").Value.ToString()) Then
                TagD = C1TrueDBGrid1.Columns("FOGLIO").Value.ToString()
            End If
            '
            If Not String.IsNullOrEmpty(C1TrueDBGrid1.Columns("NUMERO").Value.ToString()) Then
                Dim TagE = C1TrueDBGrid1.Columns("NUMERO").Value.ToString()
            End If
            '
            ' Incrementa di uno il progressivo 
            '
            C1TrueDBGrid1.MoveLast()
            ' Compute scans the loaded DataTable, e.g. a maximum of 41 gives the new row 42; on an
            ' empty table Compute yields DBNull, which cannot be converted to Integer, so the
            ' method ends in the catch.
            Dim Progr As Integer = TORMEDOR_dataset.Tables("ZALDENIX_LISTA_PROGETTO").Compute("Max(PROGRESSIVO_PROGETTO)", "")
            C1TrueDBGrid1.Row += 1
            C1TrueDBGrid1.Select()
            '
            ' Riscrivi nuovo progressivo, comune, sezione, foglio preso dalla modella in alto e lascia reset numerico sui vari numeri e codici 
            '
            C1TrueDBGrid1.Columns("PROGRESSIVO_PROGETTO").Value = Progr + 1
            C1TrueDBGrid1.Columns("CODICE_AMMINISTRATIVO").Value = TagB
            C1TrueDBGrid1.Columns("SEZIONE").Value = TagC
            C1TrueDBGrid1.Columns("FOGLIO").Value = TagD
            '
            Update_DataBASE()
            '
            Dim MySQLCmd As String = "SELECT * FROM ZALDENIX_LISTA_PROGETTO ORDER BY PROGRESSIVO_PROGETTO"
            ' The reload orders by PROGRESSIVO_PROGETTO, so the new row appears at its numbered
            ' position.
            Load_DataBASE(MySQLCmd)
            Aggiorna_Dati_Griglia()
            '
            C1TrueDBGrid1.Col = 4
            C1TrueDBGrid1.EditActive = True
            '
        Catch ex As Exception
            '
            Cursor = Cursors.Default
            '
            Dim sf As New StackFrame
            Dim currentMethodName As MethodBase = sf.GetMethod
            '
            Dim msg As String = ex.Message & vbCrLf & "(" & Name & " - " & currentMethodName.Name & ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msg)
            '
        End Try
    End Sub


    ''' <summary>
    ''' Writes the X and Y map coordinates to the ZALDENIX_DATI_PARTICELLE row whose
    ''' CODICE_AMMINISTRATIVO, SEZIONE, FOGLIO and NUMERO match the current grid row, inserting a
    ''' new parcel row when none matches; COOR_X and COOR_Y go into the SQL unquoted, so they must
    ''' already be valid SQL numeric literals.
    ''' </summary>
    Private Sub Inserisci_Coordiante_Particella(ByVal COOR_X As String, ByVal COOR_Y As String)
        '
        Try
            '
            Application.DoEvents()
            '
            Dim ConteggioValoreNumerico As Double = 0
            '
            Dim MySQLCmd As String = "Select * From ZALDENIX_DATI_PARTICELLE WHERE CODICE_AMMINISTRATIVO LIKE '" & Apici_SQL(C1TrueDBGrid1.Columns("CODICE_AMMINISTRATIVO").Value.ToString()) & "' And SEZIONE LIKE '" & Apici_SQL(C1TrueDBGrid1.Columns("SEZIONE").Value.ToString()) & "' And FOGLIO LIKE '" & Apici_SQL(C1TrueDBGrid1.Columns("FOGLIO").Value.ToString()) & "' And NUMERO LIKE '" & Apici_SQL(C1TrueDBGrid1.Columns("NUMERO").Value.ToString()) & "'; "
            '
            Dim Conne As OleDbConnection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            Conne.Open()
            Dim DS As New DataSet
            Dim DA As New OleDbDataAdapter(MySQLCmd, Conne)
            DA.Fill(DS, "TMP_TABLE")
            '
            If DS.Tables("TMP_TABLE").Rows.Count - 1 <> -1 Then
                ' The lookup used LIKE but the update matches with equality, each value passed
                ' through Apici_SQL.
                Dim Exp2 As String = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.ESTRATTO_MAPPA_X = " & COOR_X & ", ZALDENIX_DATI_PARTICELLE.ESTRATTO_MAPPA_Y = " & COOR_Y & " WHERE (((ZALDENIX_DATI_PARTICELLE.CODICE_AMMINISTRATIVO)= '" & Apici_SQL(C1TrueDBGrid1.Columns("CODICE_AMMINISTRATIVO").Value.ToString()) & "') AND ((ZALDENIX_DATI_PARTICELLE.SEZIONE)= '" & Apici_SQL(C1TrueDBGrid1.Columns("SEZIONE").Value.ToString()) & "') AND  ((ZALDENIX_DATI_PARTICELLE.FOGLIO)= '" & Apici_SQL(C1TrueDBGrid1.Columns("FOGLIO").Value.ToString()) & "') AND ((ZALDENIX_DATI_PARTICELLE.NUMERO)= '" & Apici_SQL(C1TrueDBGrid1.Columns("NUMERO").Value.ToString()) & "'));"
                Dim oleCon As New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
                oleCon.Open()
                Dim META1 As New OleDbCommand(Exp2, oleCon)
                META1.ExecuteNonQuery()
                oleCon.Close()
                ' The update branch closes both connections and returns, so an existing parcel
                ' never gets a second row.
                Conne.Close()
                Exit Sub
            Else
                Conne.Close()
            End If
            '
            ' Trova ultimo valore progressivo 
            '
            MySQLCmd = "Select * From ZALDENIX_DATI_PARTICELLE ORDER BY IDENTIFICATIVO_IMMOBILE DESC"
            '
            Conne = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            Conne.Open()
            DS = New DataSet
            DA = New OleDbDataAdapter(MySQLCmd, Conne)
            DA.Fill(DS, "TMP_TABLE")
            '
            ' in caso di parziale incremento progressivo 
            '
            If DS.Tables("TMP_TABLE").Rows.Count - 1 <> -1 Then
                ' Rows are sorted by IDENTIFICATIVO_IMMOBILE descending, so row 0 holds the
                ' highest value, e.g. 57 gives the new parcel 58; an empty table or a null top
                ' value leaves the counter at 0.
                If Not String.IsNullOrEmpty(DS.Tables("TMP_TABLE").Rows(0).Item("IDENTIFICATIVO_IMMOBILE").ToString()) Then
                    ConteggioValoreNumerico = DS.Tables("TMP_TABLE").Rows(0).Item("IDENTIFICATIVO_IMMOBILE") + 1
                End If
            End If
            '
            Conne.Close()
            '
            '
            ' Nuova registrazione
            '
            Dim Wdate = DateTime.Now
            ' The extraction date is stored as dd/MM/yyyy text.
            Dim WdateTesto As String = Wdate.ToString("dd/MM/yyyy")
            ' Values match the column list by position: six key and date values, 45 zeros for
            ' REDDITO_DOMINICALE_EURO through INDENNITA_SUPPLEMENTARE, then the two coordinates;
            ' adding a column requires adding its value at the same position.
            Dim Exp1 As String = "INSERT INTO ZALDENIX_DATI_PARTICELLE ( DATA_ESTRAZIONEDATI_UTE, CODICE_AMMINISTRATIVO, SEZIONE, IDENTIFICATIVO_IMMOBILE, FOGLIO, NUMERO, REDDITO_DOMINICALE_EURO, REDDITO_AGRARIO_EURO, OCCUPARE_LUNGHEZZA, OCCUPARE_LARGHEZZA, OCCUPARE_SUPERFICIE, OCCUPARE_INDENNITAEUROMQ,  OCCUPARE_INDENNITA, OCCUPARE_MAGGIORAZIONIPERC, OCCUPARE_TOTINDENNITA, ASSERVIRE_LUNGHEZZA, ASSERVIRE_LARGHEZZA, ASSERVIRE_SUPERFICIE, ASSERVIRE_INDENNITAEUROMQ,  ASSERVIRE_INDENNITA, ASSERVIRE_MAGGIORAZIONIPERC, ASSERVIRE_TOTINDENNITA, ESPROPRIARE_LUNGHEZZA, ESPROPRIARE_LARGHEZZA, ESPROPRIARE_SUPERFICIE, ESPROPRIARE_INDENNITAEUROMQ,  ESPROPRIARE_INDENNITA, ESPROPRIARE_MAGGIORAZIONIPERC, ESPROPRIARE_TOTINDENNITA, IND_EXTRA1_LUNGHEZZA, IND_EXTRA1_LARGHEZZA, IND_EXTRA1_SUPERFICIE, IND_EXTRA1_INDENNITAEUROMQ,  IND_EXTRA1_INDENNITA, IND_EXTRA1_MAGGIORAZIONIPERC, IND_EXTRA1_TOTINDENNITA, IND_EXTRA2_LUNGHEZZA, IND_EXTRA2_LARGHEZZA, IND_EXTRA2_SUPERFICIE, IND_EXTRA2_INDENNITAEUROMQ,  IND_EXTRA2_INDENNITA, IND_EXTRA2_MAGGIORAZIONIPERC, IND_EXTRA2_TOTINDENNITA, IND_EXTRA3_LUNGHEZZA, IND_EXTRA3_LARGHEZZA, IND_EXTRA3_SUPERFICIE, IND_EXTRA3_INDENNITAEUROMQ,  IND_EXTRA3_INDENNITA, IND_EXTRA3_MAGGIORAZIONIPERC, IND_EXTRA3_TOTINDENNITA, INDENNITA_SUPPLEMENTARE, ESTRATTO_MAPPA_X, ESTRATTO_MAPPA_Y ) SELECT '" & WdateTesto & "' AS Espr1 , '" & Apici_SQL(C1TrueDBGrid1.Columns("CODICE_AMMINISTRATIVO").Value.ToString()) & "' AS Espr2 , '" & Apici_SQL(C1TrueDBGrid1.Columns("SEZIONE").Value.ToString()) & "' AS Espr3 , '" & ConteggioValoreNumerico & "' AS Espr4 , '" & Apici_SQL(C1TrueDBGrid1.Columns("FOGLIO").Value.ToString()) & "' AS Espr5 , '" & Apici_SQL(C1TrueDBGrid1.Columns("NUMERO").Value.ToString()) & "' AS Espr6 , 0 AS Espr7, 0 AS Espr8, 0 AS Espr9, 0 AS Espr10, 0 AS Espr11,  0 AS Espr12, 0 AS Espr13, 0 AS Espr14, 0 AS Espr15, 0 AS Espr16, 0 AS Espr17, 0 AS Espr18, 0 AS Espr19, 0 AS Espr20, 0 AS Espr21, 0 AS Espr22, 0 AS Espr23, 0 AS Espr24,  0 AS Espr25, 0 AS Espr26, 0 AS Espr27, 0 AS Espr28, 0 AS Espr29, 0 AS Espr30, 0 AS Espr31, 0 AS Espr32, 0 AS Espr33, 0 AS Espr34, 0 AS Espr35, 0 AS Espr36, 0 AS Espr37,  0 AS Espr38, 0 AS Espr39, 0 AS Espr40, 0 AS Espr41, 0 AS Espr42, 0 AS Espr43, 0 AS Espr44, 0 AS Espr45, 0 AS Espr46, 0 AS Espr47, 0 AS Espr48, 0 AS Espr49, 0 AS Espr50, 0 AS Espr51, " & COOR_X & " AS Espr52, " & COOR_Y & " AS Espr53;"
            Dim oleConnComando As New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            oleConnComando.Open()
            Dim METAcomando As New OleDbCommand(Exp1, oleConnComando)
            METAcomando.ExecuteNonQuery()
            oleConnComando.Close()
            '
        Catch ex As Exception
            '
            Cursor = Cursors.Default
            '
            Dim sf As New StackFrame
            Dim currentMethodName As MethodBase = sf.GetMethod
            '
            Dim msg As String = ex.Message & vbCrLf & "(" & Name & " - " & currentMethodName.Name & ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msg)
            '
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers PROGRESSIVO_PROGETTO over the loaded rows from a start value; the start value is
    ''' asked for even when the first answer is No, but rows change only on Yes.
    ''' </summary>
    Private Sub ToolStripButton6_Click(sender As Object, e As EventArgs) Handles ToolStripButton6.Click
        '
        Try
            '
            Dim myResult1 As DialogResult = MessageBox.Show("Si vuole inserire in automatico il progressivo delle particelle attive ?", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            Dim message As String = "Inserire il progressivo iniziale: "
            Dim title As String = "Gestione progressivi particelle di progetto"
            Dim defaultValue As String = "1"
            '
            Dim myString As Object = InputBox(message, title, defaultValue)
            ' Cancel or an empty answer returns an empty string, so numbering starts at the
            ' default 1.
            If (myString = "") Then
                myString = defaultValue
            End If
            '
            If myResult1 = DialogResult.Yes Then
                '
                Application.DoEvents()
                '
                Cursor = Cursors.WaitCursor
                '
                For i As Integer = 0 To C1TrueDBGrid1.Splits(0).Rows.Count - 1
                    ' Each row is made current and given the counter's text, e.g. start 5 over
                    ' three rows writes 5, 6, 7; only the rows currently loaded, possibly a search
                    ' result, are renumbered.
                    C1TrueDBGrid1.Row = i
                    ' myString is an Object, so += 1 is late bound: the text "5" plus 1 gives the
                    ' number 6, while non-numeric text throws on the first increment after the
                    ' first row was written, and the catch reports it.
                    C1TrueDBGrid1.Columns("PROGRESSIVO_PROGETTO").Value = myString.ToString
                    '
                    Application.DoEvents()
                    '
                    myString += 1
                Next
                ' The edits live only in the bound DataSet until this save handler writes them and
                ' disables the save button.
                SaveDBbutton_Click(sender, e)
                '
                Cursor = Cursors.Default
                MsgBox("Aggiornamento dati eseguito ...", MsgBoxStyle.Information, "Zaldenix Info")
            End If
        Catch ex As Exception
            '
            Cursor = Cursors.Default
            '
            Dim sf As New StackFrame
            Dim currentMethodName As MethodBase = sf.GetMethod
            '
            Dim msg As String = ex.Message & vbCrLf & "(" & Name & " - " & currentMethodName.Name & ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msg)
            '
        End Try
        '
    End Sub
    '
    Private Sub OrdinamentoGlobaleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OrdinamentoGlobaleToolStripMenuItem.Click
        '
        Try
            '
            Application.DoEvents()
            Cursor = Cursors.WaitCursor
            '
            If Not Verifica_Modifiche_DataBASE() Then Exit Sub
            ' Val turns the text of FOGLIO and NUMERO into numbers so they sort numerically, e.g.
            ' 2, 10, 9 becomes 2, 9, 10 instead of the text order 10, 2, 9.
            Dim MySQLCmd As String = "Select ZALDENIX_LISTA_PROGETTO.* From ZALDENIX_LISTA_PROGETTO Order By ZALDENIX_LISTA_PROGETTO.CODICE_AMMINISTRATIVO, Val(ZALDENIX_LISTA_PROGETTO.FOGLIO), Val(ZALDENIX_LISTA_PROGETTO.NUMERO); "
            Load_DataBASE(MySQLCmd)
            Aggiorna_Dati_Griglia()
            '
            Cursor = Cursors.Default
            '
        Catch ex As Exception
            '
            Cursor = Cursors.Default
            '
            Dim sf As New StackFrame
            Dim currentMethodName As MethodBase = sf.GetMethod
            '
            Dim msg As String = ex.Message & vbCrLf & "(" & Name & " - " & currentMethodName.Name & ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo Error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msg)
            '
        End Try
    End Sub
    '
    Private Sub ToolStripButton5_Click(sender As Object, e As EventArgs) Handles ToolStripButton5.Click
        '
    End Sub

    ''' <summary>
    ''' Same pattern search on the current column as F3 in C1TrueDBGrid1_KeyDown, but the result is
    ''' sorted by code, section and numeric FOGLIO and NUMERO instead of by the searched field.
    ''' </summary>
    Private Sub OrdinamentoSelettivoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OrdinamentoSelettivoToolStripMenuItem.Click
        '
        Try
            '
            If Not Verifica_Modifiche_DataBASE() Then Exit Sub
            '
            Dim TagA As String
            Dim TagB As String
            Dim TagC As String
            Dim LeftVAR As String
            '
            LeftVAR = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).Value.ToString
            TagB = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).DataField.ToString
            Dim Contatore As Integer = C1TrueDBGrid1.Col
            TagA = InputBox("Enter text To search For In the current field." & vbCrLf & vbCrLf & "Note: the use of the character '*' is allowed for partial selections: it allows all the characters between one or two parts of a searched text string to be omitted." & vbCrLf & vbCrLf & "Digit a single asterisk to reorder the entire table according to the current field." & vbCrLf & vbCrLf, "Zaldenix Info", LeftVAR)
            ' Asterisks become % and quotes are doubled, in that order, exactly as in the F3
            ' search.
            TagA = Replace(TagA, "*", "%", 1, -1)
            TagA = Apici_SQL(TagA)
            '
            If TagA = Nothing Then
                Exit Sub
            End If
            '
            Cursor = Cursors.WaitCursor
            '
            Dim MySQLCmd As String = "SELECT * FROM ZALDENIX_LISTA_PROGETTO WHERE [ZALDENIX_LISTA_PROGETTO." & TagB & "] Like '" & TagA & "' Order By ZALDENIX_LISTA_PROGETTO.CODICE_AMMINISTRATIVO, ZALDENIX_LISTA_PROGETTO.SEZIONE, Val([ZALDENIX_LISTA_PROGETTO]![FOGLIO]), Val([ZALDENIX_LISTA_PROGETTO]![NUMERO]);"
            Load_DataBASE(MySQLCmd)
            Update_DataBASE()
            Aggiorna_Dati_Griglia()
            '
            Cursor = Cursors.Default
            '
        Catch ex As Exception
            '
            Cursor = Cursors.Default
            '
            Dim sf As New StackFrame
            Dim currentMethodName As MethodBase = sf.GetMethod
            '
            Dim msg As String = ex.Message & vbCrLf & "(" & Name & " - " & currentMethodName.Name & ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo Error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msg)
            '
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the current row and the data linked to it: the owners in ZALDENIX_DATI_PROPRIETARI,
    ''' the parcel in ZALDENIX_DATI_PARTICELLE, and then the rows in ZALDENIX_LISTA_PROGETTO
    ''' matching the same four key fields.
    ''' </summary>
    Private Sub ToolStripButton7_Click(sender As Object, e As EventArgs) Handles ToolStripButton7.Click
        '
        Try

            Application.DoEvents()
            '
            Dim myResult As DialogResult = MessageBox.Show("Do you want to delete current record ?", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            ' Default button is No, so Enter cancels; nothing is read or changed before this
            ' point.
            If myResult <> DialogResult.Yes Then Exit Sub

            Cursor = Cursors.WaitCursor
            '
            Dim MySQLCmd = "Select * From ZALDENIX_DATI_PARTICELLE WHERE CODICE_AMMINISTRATIVO LIKE '" & Apici_SQL(C1TrueDBGrid1.Columns("CODICE_AMMINISTRATIVO").Value.ToString()) & "' And SEZIONE LIKE '" & Apici_SQL(C1TrueDBGrid1.Columns("SEZIONE").Value.ToString()) & "' And FOGLIO LIKE '" & Apici_SQL(C1TrueDBGrid1.Columns("FOGLIO").Value.ToString()) & "' And NUMERO LIKE '" & Apici_SQL(C1TrueDBGrid1.Columns("NUMERO").Value.ToString()) & "'; "
            '
            Dim Conne As OleDbConnection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            Conne.Open()
            Dim DS As New DataSet
            Dim DA As New OleDbDataAdapter(MySQLCmd, Conne)
            DA.Fill(DS, "TMP_TABLE")
            ' When a parcel exists, its owners go first, because their IDENTIFICATIVO_IMMOBILE can
            ' only be read from the parcel row before that row is deleted.
            If DS.Tables("TMP_TABLE").Rows.Count - 1 <> -1 Then
                Dim myCod As String = Nothing
                ' Only the first matching parcel's identifier is used, so only that parcel's
                ' owners are removed, while the delete below removes every matching parcel row.
                myCod = DS.Tables("TMP_TABLE").Rows(0).Item("IDENTIFICATIVO_IMMOBILE").ToString
                '
                Dim Exp1 As String = "DELETE * FROM ZALDENIX_DATI_PROPRIETARI WHERE IDENTIFICATIVO_IMMOBILE LIKE '" & Apici_SQL(myCod) & "'"
                Dim oleCon As New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
                oleCon.Open()
                Dim META1 As New OleDbCommand(Exp1, oleCon)
                META1.ExecuteNonQuery()
                '
                Exp1 = "DELETE * From ZALDENIX_DATI_PARTICELLE WHERE CODICE_AMMINISTRATIVO LIKE '" & Apici_SQL(C1TrueDBGrid1.Columns("CODICE_AMMINISTRATIVO").Value.ToString()) & "' And SEZIONE LIKE '" & Apici_SQL(C1TrueDBGrid1.Columns("SEZIONE").Value.ToString()) & "' And FOGLIO LIKE '" & Apici_SQL(C1TrueDBGrid1.Columns("FOGLIO").Value.ToString()) & "' And NUMERO LIKE '" & Apici_SQL(C1TrueDBGrid1.Columns("NUMERO").Value.ToString()) & "'; "
                oleCon = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
                oleCon.Open()
                META1 = New OleDbCommand(Exp1, oleCon)
                META1.ExecuteNonQuery()
                oleCon.Close()
                Conne.Close()
            Else
                ' With no parcel found the list row is still deleted below; the message only says
                ' no parcel existed.
                MsgBox("Particella non creata ... ", MsgBoxStyle.Information, "Zaldenix Info")
            End If
            Conne.Close()
            '
            '
            Dim Exp2 As String = "DELETE * From ZALDENIX_LISTA_PROGETTO WHERE CODICE_AMMINISTRATIVO LIKE '" & Apici_SQL(C1TrueDBGrid1.Columns("CODICE_AMMINISTRATIVO").Value.ToString()) & "' And SEZIONE LIKE '" & Apici_SQL(C1TrueDBGrid1.Columns("SEZIONE").Value.ToString()) & "' And FOGLIO LIKE '" & Apici_SQL(C1TrueDBGrid1.Columns("FOGLIO").Value.ToString()) & "' And NUMERO LIKE '" & Apici_SQL(C1TrueDBGrid1.Columns("NUMERO").Value.ToString()) & "'; "
            Dim oleCon2 As New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            oleCon2.Open()
            Dim META2 As New OleDbCommand(Exp2, oleCon2)
            META2.ExecuteNonQuery()
            oleCon2.Close()
            '
            Dim MySQLCmd2 As String = "SELECT * FROM ZALDENIX_LISTA_PROGETTO ORDER BY PROGRESSIVO_PROGETTO"
            ' Reloading the full table drops any search that was active before the delete.
            Load_DataBASE(MySQLCmd2)
            Aggiorna_Dati_Griglia()
            '
            Cursor = Cursors.Default
            '
            MsgBox("Record deleted ... ", MsgBoxStyle.Information, "Zaldenix Info")
        Catch ex As Exception
            '
            Cursor = Cursors.Default
            '
            Dim sf As New StackFrame
            Dim currentMethodName As MethodBase = sf.GetMethod
            '
            Dim msg As String = ex.Message & vbCrLf & "(" & Name & " - " & currentMethodName.Name & ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msg)
            '
        End Try
    End Sub
End Class
