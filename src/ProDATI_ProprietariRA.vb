' A form that loads rows of ZALDENIX_DATI_PROPRIETARI through OleDb into a DataSet and shows them
' in a C1TrueDBGrid bound through BindingSource1, where the user can search, filter, edit, save,
' delete, zoom, print-preview, export and number owners with a COD_RA code. Load_DataBASE rebuilds
' the shared dataset, adapter and command-builder fields on every query, and every save path
' (Update_DataBASE, SaveDBbutton_Click, Verifica_Modifiche_DataBASE) writes pending rows back
' through whatever adapter those fields hold at that moment. Because those save paths read
' BGA_dataset directly, a query must have been loaded before any of them can work. The Load event
' restores the saved grid layout, runs the project query and then records the 100% sizes that
' BGA_Zoom scales from. FormClosed offers to save and writes the layout back only at 100% zoom.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports C1.C1Excel
Imports C1.Win.C1TrueDBGrid

Public Class ProDATI_ProprietariRA

    ''' <summary>
    ''' Connection, adapter, dataset and builder of the last successful Load_DataBASE; replaced as a
    ''' set on each reload, so any unsaved edits in the old dataset are dropped at that point.
    ''' </summary>
    Dim BGA_connection As OleDbConnection
    Dim BGA_dataadapter As OleDbDataAdapter
    Dim BGA_dataset As DataSet
    Dim BGA_builder As OleDbCommandBuilder

    Dim BGA_connection_db2 As OleDbConnection
    Dim BGA_dataadapter_db2 As OleDbDataAdapter
    Dim BGA_dataset_db2 As DataSet
    Dim BGA_builder_db2 As OleDbCommandBuilder

    Dim QRY_STRING_Order As String = Nothing
    '''''''''''''''''''''''''''''''''''''''
    '  Zoom
    '''''''''''''''''''''''''''''''''''''''
    Dim BGA_Zoom_rowHeight As Integer
    ''' <summary>
    ''' Record-selector width captured in the Load event as the 100% baseline for BGA_Zoom.
    ''' </summary>
    Dim BGA_Zoom_recSelWidth As Integer
    ''' <summary>
    ''' Font size of the grid's Normal style at 100%, captured in the Load event.
    ''' </summary>
    Dim BGA_Zoom_fontSize As Single
    ''' <summary>
    ''' One width per display column of split 0, in display order, captured in the Load event;
    ''' BGA_Zoom reads it by the same index, so it needs the display columns to match the ones
    ''' counted then.
    ''' </summary>
    Dim BGA_Zoom_colWidths As New ArrayList
    ''''''''''''''''''''''''''''''''''''''''''
    '   Esegue la Query SQL
    ''''''''''''''''''''''''''''''''''''''''''
    Public Sub Load_DataBASE(ByVal QRY_STRING As String)
        ' Any failure (bad SQL, unreachable database) is reported by the handler below, and the
        ' previous dataset stays bound because the fields are only reassigned after Fill succeeds.
        Try
            ' The query text is stored in the settings before it runs, so it is kept even if the
            ' query then fails.
            My.Settings.BGA_LastQRY = QRY_STRING

            Dim BGA_sSQL As String = QRY_STRING
            BGA_connection = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection.Open()
            Dim new_dataset As DataSet = New DataSet()
            ' The adapter gets the SELECT as its command, and the builder created on it derives
            ' the insert, update and delete commands that later Update calls use.
            Dim new_dataadapter As OleDbDataAdapter = New OleDbDataAdapter(BGA_sSQL, BGA_connection)
            Dim new_builder As OleDbCommandBuilder = New OleDbCommandBuilder(new_dataadapter)
            ' The DataTable is always named ZALDENIX_DATI_PROPRIETARI, whatever the query joins;
            ' every Update call and GetChanges lookup in this form uses that same name.
            new_dataadapter.Fill(new_dataset, "ZALDENIX_DATI_PROPRIETARI")
            ' Fields are assigned only now, after Fill has returned, so the form never holds a
            ' half-built adapter and dataset pair.
            BGA_dataset = new_dataset
            BGA_dataadapter = new_dataadapter
            BGA_builder = new_builder
            BindingSource1.DataSource = BGA_dataset
            BindingSource1.DataMember = "ZALDENIX_DATI_PROPRIETARI"
            C1TrueDBGrid1.DataSource = BindingSource1
            ' The final True asks the grid to keep its existing columns instead of regenerating
            ' them, so the layout loaded in the Load event survives each reload.
            C1TrueDBGrid1.SetDataBinding(BindingSource1, "ZALDENIX_DATI_PROPRIETARI", True)
            ' The connection is closed straight after the fill; a later adapter Update opens and
            ' closes it again on its own.
            BGA_connection.Close()

        Catch ex As Exception
            If BGA_connection IsNot Nothing Then BGA_connection.Close()
            Me.Cursor = Cursors.Default
            ' A StackFrame built here describes the current method, so the message names the form
            ' and the method where the error was caught, and the same text is also copied to the
            ' clipboard.
            Dim MySFrame As New StackFrame
            Dim MyMethod As System.Reflection.MethodBase = MySFrame.GetMethod
            Dim MessaggioErrore As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + MyMethod.Name + ")"
            MsgBox(MessaggioErrore, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "RalreNo  error information ...")
            Clipboard.Clear()
            Clipboard.SetText(MessaggioErrore)
        End Try
    End Sub
    ''''''''''''''''''''''''''''''''''''''''''
    '   Aggiorna dati griglia
    ''''''''''''''''''''''''''''''''''''''''''
    Public Sub Aggiorna_Dati_Griglia()
        Try
            ' Row and Col are zero-based; with the cursor on the first row and third column the
            ' labels read "Row 1" and "Col 3", and the button shows that cell's text.
            RibbonButton1.Text = C1TrueDBGrid1.Item(C1TrueDBGrid1.Row, C1TrueDBGrid1.Col).ToString
            RibbonLabel1.Text = "Row " & C1TrueDBGrid1.Row + 1
            RibbonLabel2.Text = "Col " & C1TrueDBGrid1.Col + 1

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim MySFrame As New StackFrame
            Dim MyMethod As System.Reflection.MethodBase = MySFrame.GetMethod
            Dim MessaggioErrore As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + MyMethod.Name + ")"
            MsgBox(MessaggioErrore, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(MessaggioErrore)
        End Try
    End Sub
    ''''''''''''''''''''''''''''''''''''''''''
    '   Aggiorna il Database
    ''''''''''''''''''''''''''''''''''''''''''
    Public Sub Update_DataBASE()
        Try
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor

            ' EndEdit pushes the edit still open in the grid into the DataSet; without it the cell
            ' being edited would not appear in GetChanges and would not be saved.
            BindingSource1.EndEdit()
            ' GetChanges returns Nothing when no row is added, modified or deleted, so a clean
            ' dataset causes no database call.
            If Not IsNothing(BGA_dataset.GetChanges) Then
                ' With AcceptChangesDuringUpdate the written rows go back to Unchanged, so the
                ' next GetChanges check sees nothing pending.
                BGA_dataadapter.AcceptChangesDuringUpdate = True
                BGA_dataadapter.Update(BGA_dataset, "ZALDENIX_DATI_PROPRIETARI")
                BGA_dataadapter.UpdateCommand = BGA_builder.GetUpdateCommand
            End If

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim MySFrame As New StackFrame
            Dim MyMethod As System.Reflection.MethodBase = MySFrame.GetMethod
            Dim MessaggioErrore As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + MyMethod.Name + ")"
            MsgBox(MessaggioErrore, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(MessaggioErrore)
        End Try
    End Sub
    ''''''''''''''''''''''''''''''''''''''''''''
    '   Veririfica modifiche al Database
    ''''''''''''''''''''''''''''''''''''''''''''
    Public Function Verifica_Modifiche_DataBASE() As Boolean
        ' Returns True whether or not the user chooses to save; False only when an exception was
        ' caught. After a No answer the edits stay in memory until the next Load_DataBASE replaces
        ' the dataset.
        Try
            Application.DoEvents()
            BindingSource1.EndEdit()
            If Not IsNothing(BGA_dataset.GetChanges) Then
                Dim DLG_ControlUpdate As New DialogResult
                ' The Yes button is the default here, so pressing Enter saves.
                DLG_ControlUpdate = MessageBox.Show("The database has been modified, do you want to save it ? ", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                If DLG_ControlUpdate = DialogResult.Yes Then
                    BGA_dataadapter.AcceptChangesDuringUpdate = True
                    BGA_dataadapter.Update(BGA_dataset, "ZALDENIX_DATI_PROPRIETARI")
                    BGA_dataadapter.UpdateCommand = BGA_builder.GetUpdateCommand
                End If
            End If
            Return True
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim MySFrame As New StackFrame
            Dim MyMethod As System.Reflection.MethodBase = MySFrame.GetMethod
            Dim MessaggioErrore As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + MyMethod.Name + ")"
            MsgBox(MessaggioErrore, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(MessaggioErrore)
            Return False
        End Try
    End Function


    Private Sub BasiCOD_Diritti_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragOver

    End Sub


    Private Sub BGA_Zoom(ByVal pcnt As Single)
        'rimposta le zoom `
        Try
            ' Each size is the captured 100% value times pcnt; with a baseline row height of 20
            ' and pcnt 1.5 the row height becomes 30, and a column captured at 100 wide becomes 50
            ' at pcnt 0.5.
            C1TrueDBGrid1.RowHeight = BGA_Zoom_rowHeight * pcnt
            C1TrueDBGrid1.RecordSelectorWidth = BGA_Zoom_recSelWidth * pcnt
            ' A new Font is built at the scaled size in the same family, since a Font's size
            ' cannot be changed in place.
            C1TrueDBGrid1.Styles("Normal").Font = New Drawing.Font(C1TrueDBGrid1.Styles("Normal").Font.FontFamily, BGA_Zoom_fontSize * pcnt)
            For i As Integer = 0 To C1TrueDBGrid1.Splits(0).DisplayColumns.Count - 1
                C1TrueDBGrid1.Splits(0).DisplayColumns(i).Width = CSng(BGA_Zoom_colWidths(i)) * pcnt
            Next
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim MySFrame As New StackFrame
            Dim MyMethod As System.Reflection.MethodBase = MySFrame.GetMethod
            Dim MessaggioErrore As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + MyMethod.Name + ")"
            MsgBox(MessaggioErrore, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(MessaggioErrore)
        End Try
    End Sub

    Private Sub Zoom50_Click(sender As Object, e As EventArgs) Handles Zoom50.Click
        Try
            ' The nine zoom items act as one choice: each handler checks its own item, clears the
            ' other eight, then scales by its factor. FormClosed reads the 100% item's state.
            Zoom50.Checked = True
            Zoom60.Checked = False
            Zoom70.Checked = False
            Zoom80.Checked = False
            Zoom90.Checked = False
            Zoom100.Checked = False
            Zoom120.Checked = False
            Zoom150.Checked = False
            Zoom200.Checked = False
            BGA_Zoom(0.5)

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation)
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
            BGA_Zoom(0.6)

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation)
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
            BGA_Zoom(0.7)

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation)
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
            BGA_Zoom(0.8)

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation)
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
            BGA_Zoom(0.9)

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation)
        End Try
    End Sub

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
            BGA_Zoom(1)

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation)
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
            BGA_Zoom(1.2)

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation)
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
            BGA_Zoom(1.5)

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation)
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
            BGA_Zoom(2)

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the whole table with no project join and no INVIO_DOC_1 condition, after clearing
    ''' every column's filter text.
    ''' </summary>
    Private Sub ViewAllToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewAllToolStripMenuItem.Click
        Try
            ' Verifica_Modifiche_DataBASE first offers to save pending edits, since the reload
            ' below replaces the dataset that holds them.
            If Not Verifica_Modifiche_DataBASE() Then Exit Sub
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
            For i As Integer = 0 To C1TrueDBGrid1.Columns.Count - 1
                ' Clearing FilterText and FilterApplyText removes the column filters so the
                ' freshly loaded rows all show.
                C1TrueDBGrid1.Columns(i).FilterText = ""
                C1TrueDBGrid1.Columns(i).FilterApplyText = False
            Next
            Dim QRY_StringOrder As String = "SELECT * FROM ZALDENIX_DATI_PROPRIETARI "
            Load_DataBASE(QRY_StringOrder)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ColumnFilterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ColumnFilterToolStripMenuItem.Click
        Try
            Dim i As Integer
            ' The new state is the opposite of the current check mark; when it is unchecked,
            ' clicking turns on the multi-select filter dropdown in every column, and when
            ' checked, turns them off.
            Dim Filtro_Attivo As Boolean = Not ColumnFilterToolStripMenuItem.Checked
            For i = 0 To C1TrueDBGrid1.Columns.Count - 1
                If Filtro_Attivo Then
                    C1TrueDBGrid1.Columns(i).FilterDropdown = True
                    C1TrueDBGrid1.Columns(i).FilterMultiSelect = True
                    ' The check mark is set inside the loop, so a grid with no columns leaves it
                    ' unchanged.
                    ColumnFilterToolStripMenuItem.Checked = True
                Else
                    C1TrueDBGrid1.Columns(i).FilterDropdown = False
                    C1TrueDBGrid1.Columns(i).FilterMultiSelect = False
                    ColumnFilterToolStripMenuItem.Checked = False
                End If
            Next

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim MySFrame As New StackFrame
            Dim MyMethod As System.Reflection.MethodBase = MySFrame.GetMethod
            Dim MessaggioErrore As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + MyMethod.Name + ")"
            MsgBox(MessaggioErrore, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(MessaggioErrore)
        End Try
    End Sub
    '''''''''''''''
    ''   Export    
    '''''''''''''''
    Private Sub ExportDataToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExportDataToolStripMenuItem.Click
        Try
            ' ExportTo with no arguments leaves the choice of format and file to the grid
            ' component.
            C1TrueDBGrid1.ExportTo()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim MySFrame As New StackFrame
            Dim MyMethod As System.Reflection.MethodBase = MySFrame.GetMethod
            Dim MessaggioErrore As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + MyMethod.Name + ")"
            MsgBox(MessaggioErrore, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(MessaggioErrore)
        End Try
    End Sub
    '''''''''''''''
    ''   Exit      
    '''''''''''''''
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Try
            Me.Close()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim MySFrame As New StackFrame
            Dim MyMethod As System.Reflection.MethodBase = MySFrame.GetMethod
            Dim MessaggioErrore As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + MyMethod.Name + ")"
            MsgBox(MessaggioErrore, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(MessaggioErrore)
        End Try
    End Sub


    Private Sub C1TrueDBGrid1_BeforeColUpdate(ByVal sender As System.Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles C1TrueDBGrid1.BeforeColUpdate
        Try
            ' Any cell change in the grid enables the Save button; SaveDBbutton_Click disables it
            ' again after saving.
            SaveDBbutton.Enabled = True
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim MySFrame As New StackFrame
            Dim MyMethod As System.Reflection.MethodBase = MySFrame.GetMethod
            Dim MessaggioErrore As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + MyMethod.Name + ")"
            MsgBox(MessaggioErrore, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(MessaggioErrore)
        End Try
    End Sub

    Private Sub C1TrueDBGrid1_Click(sender As Object, e As EventArgs) Handles C1TrueDBGrid1.Click

    End Sub
    ''''''''''''''''''''''''''''''
    '   Key Down
    ''''''''''''''''''''''''''''''
    Private Sub C1TrueDBGrid1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyDown
        Try
            ' F3 without Alt opens a search on the current column; other keys pass through
            ' untouched.
            If Not e.Alt And e.KeyCode = Keys.F3 Then
                Dim BGA_sSQL As String = Nothing
                Dim BGA_InputSearch As String = Nothing
                ' Pending edits are offered for saving first, because the search reloads the
                ' dataset.
                If Not Verifica_Modifiche_DataBASE() Then Exit Sub

                ' The current cell's text pre-fills the input box, and the column's DataField
                ' gives the database field name used in the WHERE clause.
                Dim My_Select_TEXT As String = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).Value.ToString
                Dim My_Sel_Column_name As String = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).DataField.ToString

                Dim My_Sel_Column As Integer = C1TrueDBGrid1.Col
                BGA_InputSearch = InputBox("Enter text to search for in the current field." + vbCrLf +
                                           vbCrLf +
                                           "Note: the use of the character " + "'" + "*" + "'" + " is allowed for partial selections: it allows all the characters between one or two parts of a searched text string to be omitted." + vbCrLf +
                                           vbCrLf +
                                           "Digit a single asterisk to reorder the entire table according to the current field." + vbCrLf +
                                           vbCrLf, "Zaldenix Info", My_Select_TEXT)
                ' An asterisk becomes the SQL LIKE wildcard %; for example "ROSS*" becomes "ROSS%"
                ' and matches every value beginning with ROSS, and a single "*" becomes "%",
                ' matching any value that is not null.
                BGA_InputSearch = Replace(BGA_InputSearch, "*", "%")
                ' InputBox returns an empty string on Cancel, and comparing a string with Nothing
                ' in VB is true for the empty string, so Cancel or an empty entry ends the search.
                If BGA_InputSearch = Nothing Then
                    Exit Sub
                End If
                Me.Cursor = Cursors.WaitCursor

                ' Single quotes in the search text are doubled so a value such as D'Angelo stays
                ' inside the string literal. Rows whose INVIO_DOC_1 equals -1 are excluded, and
                ' results are ordered by COGNOME_RAGIONESOCIALE then NOME whatever column was
                ' searched. This query has no project join, unlike the Load event's query.
                BGA_sSQL = "SELECT * " +
                           "FROM ZALDENIX_DATI_PROPRIETARI " +
                           "WHERE [ZALDENIX_DATI_PROPRIETARI." + My_Sel_Column_name + "] Like '" + Replace(BGA_InputSearch, "'", "''") + "' " +
                           "AND (((ZALDENIX_DATI_PROPRIETARI.INVIO_DOC_1)<>-1)) " +
                           "ORDER BY ZALDENIX_DATI_PROPRIETARI.COGNOME_RAGIONESOCIALE, ZALDENIX_DATI_PROPRIETARI.NOME; "


                Load_DataBASE(BGA_sSQL)
                Update_DataBASE()
                ' The ribbon cell display is refreshed for the new current cell after the reload.
                Aggiorna_Dati_Griglia()
                Me.Cursor = Cursors.Default
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim MySFrame As New StackFrame
            Dim MyMethod As System.Reflection.MethodBase = MySFrame.GetMethod
            Dim MessaggioErrore As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + MyMethod.Name + ")"
            MsgBox(MessaggioErrore, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(MessaggioErrore)
        End Try
    End Sub

    Private Sub C1TrueDBGrid1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyUp
        Try
            ' These key codes are the arrow keys (37 to 40), Page Up and Page Down (33, 34), End
            ' (35) and Home (36); only keys that move the current cell refresh the ribbon display.
            If e.KeyCode = 40 Or e.KeyCode = 38 Or e.KeyCode = 33 Or e.KeyCode = 34 Or e.KeyCode = 37 Or e.KeyCode = 39 Or e.KeyCode = 36 Or e.KeyCode = 35 Then
                Aggiorna_Dati_Griglia()
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim MySFrame As New StackFrame
            Dim MyMethod As System.Reflection.MethodBase = MySFrame.GetMethod
            Dim MessaggioErrore As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + MyMethod.Name + ")"
            MsgBox(MessaggioErrore, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(MessaggioErrore)
        End Try
    End Sub
    Private Sub C1TrueDBGrid1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles C1TrueDBGrid1.MouseClick
        Try
            ' Any mouse click may change the current cell, so the ribbon display is refreshed on
            ' every click.
            Aggiorna_Dati_Griglia()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim MySFrame As New StackFrame
            Dim MyMethod As System.Reflection.MethodBase = MySFrame.GetMethod
            Dim MessaggioErrore As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + MyMethod.Name + ")"
            MsgBox(MessaggioErrore, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(MessaggioErrore)
        End Try
    End Sub

    Private Sub RibbonButton1_Click(sender As Object, e As EventArgs) Handles RibbonButton1.Click
        Clipboard.Clear()
        ' Copies the cell text shown on the button, which Aggiorna_Dati_Griglia keeps in step with
        ' the current cell.
        Clipboard.SetText(RibbonButton1.Text)
    End Sub

    Private Sub SaveDBbutton_Click(sender As Object, e As EventArgs) Handles SaveDBbutton.Click
        Try
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor

            ' Same save steps as Update_DataBASE; it also disables the Save button, which runs
            ' only if the save raised no exception.
            BindingSource1.EndEdit()
            If Not IsNothing(BGA_dataset.GetChanges) Then
                BGA_dataadapter.AcceptChangesDuringUpdate = True
                BGA_dataadapter.Update(BGA_dataset, "ZALDENIX_DATI_PROPRIETARI")
                BGA_dataadapter.UpdateCommand = BGA_builder.GetUpdateCommand
            End If
            SaveDBbutton.Enabled = False
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim MySFrame As New StackFrame
            Dim MyMethod As System.Reflection.MethodBase = MySFrame.GetMethod
            Dim MessaggioErrore As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + MyMethod.Name + ")"
            MsgBox(MessaggioErrore, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(MessaggioErrore)
        End Try
    End Sub

    Private Sub DeleteFilteredDataToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteFilteredDataToolStripMenuItem.Click
        Try
            Application.DoEvents()
            Dim DLG_Resp As New DialogResult
            ' The default button is No, so pressing Enter does not delete.
            DLG_Resp = MessageBox.Show("Do you want to delete all filtered data ?", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            Me.Cursor = Cursors.WaitCursor
            If DLG_Resp = DialogResult.Yes Then
                ' Rows of split 0 are the ones currently displayed, so filtered-out rows are not
                ' touched. The loop runs from last to first so each deletion does not shift the
                ' positions of rows still to visit.
                For i As Integer = C1TrueDBGrid1.Splits(0).Rows.Count - 1 To 0 Step -1
                    ' Moving Row makes row i current, because Delete removes the current row.
                    C1TrueDBGrid1.Row = i
                    C1TrueDBGrid1.Delete()
                    ' Each deletion is saved at once through the Save button's handler, which
                    ' reports its own errors instead of throwing.
                    SaveDBbutton_Click(sender, e)
                    ' Changes still pending after that save mean the save did not go through, so
                    ' the loop stops at once and the remaining rows stay.
                    If Not IsNothing(BGA_dataset.Tables("ZALDENIX_DATI_PROPRIETARI").GetChanges()) Then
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
            Dim MySFrame As New StackFrame
            Dim MyMethod As System.Reflection.MethodBase = MySFrame.GetMethod
            Dim MessaggioErrore As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + MyMethod.Name + ")"
            MsgBox(MessaggioErrore, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(MessaggioErrore)
        End Try
    End Sub

    Private Sub BindingNavigatorDeleteItem_Click(sender As Object, e As EventArgs) Handles BindingNavigatorDeleteItem.Click
        ' Deleting through the navigator only marks the row deleted in the DataSet; enabling Save
        ' lets the user write that deletion.
        SaveDBbutton.Enabled = True
    End Sub

    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripButton3.Click
        With (C1TrueDBGrid1.PrintInfo)
            ' Setting header style
            Dim headerFont As Font = New Drawing.Font(.PageHeaderStyle.Font.Name, .PageHeaderStyle.Font.Size, FontStyle.Bold)
            .PageHeaderStyle.Font = headerFont

            ' Setting header and footer text
            .PageHeader = "Zaldenix.Evo - Archivio Dati di progetto (ZALDENIX_DATI_PROPRIETARI)"

            ' Repeat column headers in every page
            .RepeatColumnHeaders = True

            ' Text in the footer
            .PageFooter = "Page: \p"

            ' Use grid's print styles instead of preview styles
            .UseGridColors = False

            ' Start print preview
            .PrintPreview()
        End With
    End Sub

    ''' <summary>
    ''' On close the user is offered to save pending edits before the form hides.
    ''' </summary>
    Private Sub ProDATI_Proprietari_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            ' The Boolean result is not checked, so the form closes even when the check fails.
            Verifica_Modifiche_DataBASE()

            For i As Integer = 0 To Application.OpenForms.Count - 1
                If Application.OpenForms.Item(i).Name.ToString = "MDIParent1" Then
                End If
            Next
            ' The layout is written only at 100% zoom, because the Load event reads its widths
            ' back as the 100% baseline; saving at 150% would make that scaled size the new
            ' baseline.
            If Zoom100.Checked = True Then
                ' The file name is fixed, so the grid layout is shared by every open of this form
                ' for the same settings folder.
                C1TrueDBGrid1.SaveLayout(My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER + "\ProDATI_ProprietariRA.xml")
            End If
            Me.Visible = False
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim MySFrame As New StackFrame
            Dim MyMethod As System.Reflection.MethodBase = MySFrame.GetMethod
            Dim MessaggioErrore As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + MyMethod.Name + ")"
            MsgBox(MessaggioErrore, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(MessaggioErrore)
        End Try
    End Sub

    Private Sub ProDATI_Proprietari_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
            C1TrueDBGrid1.DataSource = BindingSource1
            ' The layout is loaded before the data so its columns are in place when Load_DataBASE
            ' binds with holdFields True.
            C1TrueDBGrid1.LoadLayout(My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER + "\ProDATI_ProprietariRA.xml")

            C1TrueDBGrid1.PreviewInfo.ZoomFactor = 100.0
            ' The preview window is four fifths of the screen in each direction; on a 1920 by 1080
            ' screen it is 1536 by 864.
            C1TrueDBGrid1.PreviewInfo.Size = New Size(My.Computer.Screen.Bounds.Width / 1.25, My.Computer.Screen.Bounds.Height / 1.25)
            ' Shows only owners whose IDENTIFICATIVO_IMMOBILE belongs to a parcel that matches an
            ' entry in ZALDENIX_LISTA_PROGETTO on NUMERO, FOGLIO, SEZIONE and
            ' CODICE_AMMINISTRATIVO, leaves out rows whose INVIO_DOC_1 equals -1, and orders by
            ' COGNOME_RAGIONESOCIALE then NOME.
            Dim QRY_StringOrder As String = "Select ZALDENIX_DATI_PROPRIETARI.* FROM(ZALDENIX_LISTA_PROGETTO " +
                                            "INNER JOIN ZALDENIX_DATI_PARTICELLE On (ZALDENIX_LISTA_PROGETTO.NUMERO = ZALDENIX_DATI_PARTICELLE.NUMERO) And (ZALDENIX_LISTA_PROGETTO.FOGLIO = ZALDENIX_DATI_PARTICELLE.FOGLIO) And (ZALDENIX_LISTA_PROGETTO.SEZIONE = ZALDENIX_DATI_PARTICELLE.SEZIONE) And (ZALDENIX_LISTA_PROGETTO.CODICE_AMMINISTRATIVO = ZALDENIX_DATI_PARTICELLE.CODICE_AMMINISTRATIVO)) " +
                                            "INNER JOIN ZALDENIX_DATI_PROPRIETARI On ZALDENIX_DATI_PARTICELLE.IDENTIFICATIVO_IMMOBILE = ZALDENIX_DATI_PROPRIETARI.IDENTIFICATIVO_IMMOBILE " +
                                            "WHERE(((ZALDENIX_DATI_PROPRIETARI.INVIO_DOC_1) <> -1" + ")) ORDER BY ZALDENIX_DATI_PROPRIETARI.COGNOME_RAGIONESOCIALE, ZALDENIX_DATI_PROPRIETARI.NOME; "
            Load_DataBASE(QRY_StringOrder)
            Aggiorna_Dati_Griglia()

            ' The size is read before undocking and set again afterwards, so the form keeps the
            ' size it had while docked, then moves to the top-left corner.
            Dim X As Integer = Me.Size.Width
            Dim Y As Integer = Me.Size.Height
            Me.Dock = DockStyle.None
            Me.Size = New Size(X, Y)
            Me.Location = New Point(0, 0)

            Dim nMmX As Integer = System.Windows.Forms.SystemInformation.PrimaryMonitorSize.Width
            Dim nMmPixelX As Integer = (nMmX * 15 / 567) / 2.54
            DimW.Visible = False
            DimH.Visible = False

            C1TrueDBGrid1.VisualStyle = VisualStyle.Custom

            ' save  zoom 100% characteristics
            For Each col As C1DisplayColumn In C1TrueDBGrid1.Splits(0).DisplayColumns
                BGA_Zoom_colWidths.Add(CType(col.Width, Single))
            Next
            BGA_Zoom_rowHeight = C1TrueDBGrid1.RowHeight
            BGA_Zoom_recSelWidth = C1TrueDBGrid1.RecordSelectorWidth
            BGA_Zoom_fontSize = C1TrueDBGrid1.Styles("Normal").Font.Size


            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim MySFrame As New StackFrame
            Dim MyMethod As System.Reflection.MethodBase = MySFrame.GetMethod
            Dim MessaggioErrore As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + MyMethod.Name + ")"
            MsgBox(MessaggioErrore, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(MessaggioErrore)
        End Try
    End Sub

    Private Sub ToolStripButton4_Click(sender As Object, e As EventArgs) Handles ToolStripButton4.Click
        Try
            Dim DLG_Resp As New DialogResult
            ' The default button is No. The answer is asked before the code is checked, so an
            ' empty text box ends the procedure whatever the answer.
            DLG_Resp = MessageBox.Show("Si vuole avviare la procedura di inseririmento cod. RA ?", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If String.IsNullOrEmpty(RibbonTextBox1.Text) Then
                MsgBox("Inserire codice RA ...", MsgBoxStyle.Exclamation, "Zaldenix Info")
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            ' The starting code is parsed as a Double in the current culture; text that is not a
            ' number throws and is reported by the handler below.
            Dim POSIZIONE As Double = Double.Parse(RibbonTextBox1.Text)
            If DLG_Resp = DialogResult.Yes Then
                Application.DoEvents()
                Me.Cursor = Cursors.WaitCursor
                ' Only displayed rows are numbered, in their displayed order, so filters and sort
                ' order decide which rows get codes and in what sequence.
                Dim ROW_COUNT As Integer = C1TrueDBGrid1.Splits(0).Rows.Count
                Dim I As Integer = 0
                Dim CONTROLLO As String = Nothing
                While I <> ROW_COUNT
                    C1TrueDBGrid1.Row = I
                    If Not IsNothing(CONTROLLO) Then
                        ' The key is trimmed surname, name and fiscal code run together. The code
                        ' goes up by one each time the key differs from the previous row's key, so
                        ' rows of the same owner get the same code only when they are next to each
                        ' other. Starting from 10 with rows Rossi Mario X, Rossi Mario X, Bianchi
                        ' Anna Y, the codes become 10, 10, 11.
                        If CONTROLLO <> (C1TrueDBGrid1.Columns("COGNOME_RAGIONESOCIALE").Value.ToString).Trim + (C1TrueDBGrid1.Columns("NOME").Value.ToString).Trim _
                                   + (C1TrueDBGrid1.Columns("CODICE_FISCALE").Value.ToString).Trim Then
                            POSIZIONE += 1
                            C1TrueDBGrid1.Columns("COD_RA").Value = POSIZIONE
                        Else
                            C1TrueDBGrid1.Columns("COD_RA").Value = POSIZIONE
                        End If
                    Else
                        ' The first row takes the starting code unchanged.
                        C1TrueDBGrid1.Columns("COD_RA").Value = POSIZIONE
                    End If
                    CONTROLLO = (C1TrueDBGrid1.Columns("COGNOME_RAGIONESOCIALE").Value.ToString).Trim + (C1TrueDBGrid1.Columns("NOME").Value.ToString).Trim _
                                   + (C1TrueDBGrid1.Columns("CODICE_FISCALE").Value.ToString).Trim
                    I += 1
                End While
                ' The codes written into the grid are only in the DataSet until this save sends
                ' them to the database.
                Update_DataBASE()
                Me.Cursor = Cursors.Default
                MsgBox("Aggiornamento dati eseguito ...", MsgBoxStyle.Information, "Zaldenix Info")

            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim MySFrame As New StackFrame
            Dim MyMethod As System.Reflection.MethodBase = MySFrame.GetMethod
            Dim MessaggioErrore As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + MyMethod.Name + ")"
            MsgBox(MessaggioErrore, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(MessaggioErrore)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every row in ZALDENIX_DATI_PROPRIETARI, including those hidden by the filter, the
    ''' project join or INVIO_DOC_1. The delete runs on its own connection and is not held back
    ''' until Save.
    ''' </summary>
    Private Sub DeleteAllDataToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteAllDataToolStripMenuItem.Click
        Try
            Dim DLG_Resp As New DialogResult
            DLG_Resp = MessageBox.Show("Do you want to delete all data ?", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            ' Nothing is deleted unless the user answers Yes; the default button is No.
            If DLG_Resp = DialogResult.Yes Then
                Application.DoEvents()
                Me.Cursor = Cursors.WaitCursor

                Dim BGA_sSQL As String = Nothing
                ''''''''''''''''''''''''''''''''''''''''
                '''' Delete All
                ''''''''''''''''''''''''''''''''''''''''
                BGA_sSQL = "DELETE * " +
                           "FROM ZALDENIX_DATI_PROPRIETARI "


                Dim BGA_connectionBACKUP As OleDbConnection
                BGA_connectionBACKUP = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
                BGA_connectionBACKUP.Open()
                ' The command runs on a separate connection and does not use the adapter, so the
                ' form's DataSet still holds the old rows until the reload below.
                Dim BGA_command1 As New OleDbCommand(BGA_sSQL, BGA_connectionBACKUP)
                BGA_command1.ExecuteNonQuery()
                BGA_connectionBACKUP.Close()

                ' The whole table is reloaded without the project join, so the grid shows the
                ' table as it now stands, empty unless rows were added after the delete.
                Dim QRY_StringOrder As String = "SELECT * FROM ZALDENIX_DATI_PROPRIETARI "
                Load_DataBASE(QRY_StringOrder)

                Aggiorna_Dati_Griglia()

                Me.Cursor = Cursors.Default
                MsgBox("All data deleted ... ", MsgBoxStyle.Information, "Zaldenix Info")
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim MySFrame As New StackFrame
            Dim MyMethod As System.Reflection.MethodBase = MySFrame.GetMethod
            Dim MessaggioErrore As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + MyMethod.Name + ")"
            MsgBox(MessaggioErrore, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(MessaggioErrore)
        End Try
    End Sub

End Class
