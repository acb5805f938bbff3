' Shows the 2000_CODICI_NOTE_TERRENI table of the project database in a C1TrueDBGrid and lets the
' user edit, search, filter, zoom, print, export, bulk-delete and import rows from another Access
' file. Load_DataBASE is the single entry for reading: it runs a SELECT over OleDb and replaces
' the shared dataset, adapter and command builder fields that every save path later uses to write
' changes back. Saving follows the same EndEdit, GetChanges, Update sequence in Update_DataBASE,
' Verifica_Modifiche_DataBASE and SaveDBbutton_Click. The searches and the View All reload first
' offer to save, because a reload discards unsaved rows. At Load the saved grid layout is applied
' before the data, and only then are the zoom baselines captured; TORMEDOR_Zoom scales these
' baselines, FormClosed persists the layout only at 100%, and Aggiorna_Dati_Griglia mirrors the
' current cell onto the ribbon after clicks, navigation keys and reloads.
Imports System.IO.Directory
Imports System.IO.Path
Imports System.Data.OleDb
Imports C1.Win.C1TrueDBGrid

Public Class BasiCOD_NoteTerreni
    ''' <summary>
    ''' Replaced by a new connection on every Load_DataBASE call and open only while the adapter
    ''' fills; the import handler uses its own local connection instead.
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
    ''' Zoom baselines are captured once in Load. TORMEDOR_Zoom always multiplies these values,
    ''' never the current size, so zooms do not compound. With a baseline row height of 17, choosing
    ''' 150% gives 25.5, which becomes a whole-pixel row height. Going back to 100% gives 17 again.
    ''' </summary>
    Private TORMEDOR_Zoom_rowHeight As Integer
    ''' <summary>
    ''' Captured from the grid at the end of the Load handler, along with the row height and font
    ''' size. Until then all three are zero, so a zoom applied before that point would scale from
    ''' zero.
    ''' </summary>
    Private TORMEDOR_Zoom_recSelWidth As Integer
    Private TORMEDOR_Zoom_fontSize As Single
    ''' <summary>
    ''' Holds one boxed Single per display column of split 0, in display order; entries are only
    ''' ever added, and only in the Load handler.
    ''' </summary>
    Private TORMEDOR_Zoom_colWidths As New ArrayList   ' used to store column widths across zooms

    '------------------------------------------------------------
    ' Funzione di caricamento dati con Query e pertire da una stringa SQL
    '------------------------------------------------------------
    Public Sub Load_DataBASE(ByVal QRY_STRING As String)
        ' Each call builds a fresh dataset, adapter and command builder from the given SELECT and
        ' swaps them into the form fields only after Fill succeeds, so a query that fails leaves
        ' the grid bound to the previous data. Edits not yet saved in the old dataset are dropped
        ' by the swap, which is why callers check for changes first.
        Try
            ' Recorded in the settings before any database work, so it holds the requested query
            ' even when the load below fails.
            My.Settings.TORMEDOR_LastQRY = QRY_STRING
            ' Get SQL string
            Dim strSQL As String = QRY_STRING
            ' Open PRJ db connection
            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            ' Load PRJ db data into dataset
            Dim new_dataset As DataSet = New DataSet
            ' The command builder derives its INSERT, UPDATE and DELETE commands from this
            ' adapter's SELECT, so the queries passed in stay on the single table
            ' 2000_CODICI_NOTE_TERRENI. OleDbCommandBuilder cannot build update or delete commands
            ' unless the result includes a key column.
            Dim new_dataadapter As OleDbDataAdapter = New OleDbDataAdapter(strSQL, TORMEDOR_connection)
            ' Creo i comandi di default sulla base della select caricata
            Dim new_builder As OleDbCommandBuilder = New OleDbCommandBuilder(new_dataadapter)
            ' Fill the dataset
            new_dataadapter.Fill(new_dataset, "2000_CODICI_NOTE_TERRENI")
            TORMEDOR_dataset = new_dataset
            TORMEDOR_dataadapter = new_dataadapter
            TORMEDOR_builder = new_builder
            ' Connect grid to data source
            Me.BindingSource1.DataSource = TORMEDOR_dataset
            ' The DataMember must match the table name given to Fill above, or the binding source
            ' finds no table.
            Me.BindingSource1.DataMember = "2000_CODICI_NOTE_TERRENI"
            Me.C1TrueDBGrid1.DataSource = Me.BindingSource1
            ' The third argument keeps the grid's existing columns, such as those set by the
            ' layout file read in the Load handler, rather than regenerating them from the new
            ' table.
            Me.C1TrueDBGrid1.SetDataBinding(Me.BindingSource1, "2000_CODICI_NOTE_TERRENI", True)
            ' Close db connection
            TORMEDOR_connection.Close()

        Catch ex As System.Exception
            ' The connection may still be open if Fill threw, so it is closed here; the cursor is
            ' reset because most callers set the wait cursor before loading.
            If TORMEDOR_connection IsNot Nothing Then TORMEDOR_connection.Close()
            Me.Cursor = Cursors.Default
            ' StackFrame(0) is the frame of this method, so the message ends with the form name
            ' and the method name; a failing SQL, for example, gives the provider's text followed
            ' by (form name - Load_DataBASE). The same text is shown and copied to the clipboard
            ' so the user can paste it, and this pattern recurs in most handlers below.
            Dim ErrDetails As StackFrame = New StackFrame(0)
            Dim ErrMethod As Reflection.MethodBase = ErrDetails.GetMethod()
            Dim ErrDescription As String = ex.Message + Chr(13) + Chr(10) + "(" + Me.Name + " - " + ErrMethod.Name + ")"
            MsgBox(ErrDescription, MsgBoxStyle.Critical, "RalreNo  error information ...")
            Clipboard.Clear()
            Clipboard.SetText(ErrDescription)
        End Try
    End Sub

    '------------------------------------------------------------
    ' Aggiorna i dati nella ribbon grid di gri co
    '------------------------------------------------------------
    Public Sub Aggiorna_Dati_Griglia()
        ' Shows the current cell's value on RibbonButton1 and its 1-based position on the two
        ' labels: with Row 0 and Col 2 selected the labels read Row 1 and Col 3. It reads only the
        ' grid's current position, so callers run it after anything that moves the cursor or
        ' reloads data.
        Try
            ' Scrivo i dati nella ribbon grid
            RibbonButton1.Text = C1TrueDBGrid1.Item(C1TrueDBGrid1.Row, C1TrueDBGrid1.Col).ToString
            RibbonLabel1.Text = "Row " + CStr(C1TrueDBGrid1.Row + 1)
            RibbonLabel2.Text = "Col " + CStr(C1TrueDBGrid1.Col + 1)
        Catch ex As System.Exception
            Me.Cursor = Cursors.Default
            Dim ErrDetails As StackFrame = New StackFrame(0)
            Dim ErrMethod As Reflection.MethodBase = ErrDetails.GetMethod()
            Dim ErrDescription As String = ex.Message + Chr(13) + Chr(10) + "(" + Me.Name + " - " + ErrMethod.Name + ")"
            MsgBox(ErrDescription, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(ErrDescription)
        End Try
    End Sub

    '------------------------------------------------------------
    ' Aggiorna il database
    '------------------------------------------------------------
    Public Sub Update_DataBASE()
        ' Writes every added, changed or deleted row back through the adapter of the last
        ' Load_DataBASE call without asking; Verifica_Modifiche_DataBASE runs the same steps
        ' behind a prompt.
        Try
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
            ' EndEdit pushes a cell edit still in progress into the DataTable; without it
            ' GetChanges below would not see the row the user is typing in.
            BindingSource1.EndEdit()

            ' Reconcile db updates
            If Not IsNothing(TORMEDOR_dataset.GetChanges()) Then
                ' With AcceptChangesDuringUpdate on, each row the database accepts is marked
                ' unchanged, so a later GetChanges returns Nothing until new edits are made and no
                ' row is sent twice.
                TORMEDOR_dataadapter.AcceptChangesDuringUpdate = True
                ' Update runs the builder-generated commands row by row. If one row fails, the
                ' exception stops the update and the handler below reports it, while rows already
                ' sent stay written in the database.
                TORMEDOR_dataadapter.Update(TORMEDOR_dataset, "2000_CODICI_NOTE_TERRENI")

                ' Generate db commands automatically (otherwise the next update statement doesn't work !!)
                TORMEDOR_dataadapter.UpdateCommand = TORMEDOR_builder.GetUpdateCommand
            End If
            Me.Cursor = Cursors.Default
        Catch ex As System.Exception
            Me.Cursor = Cursors.Default
            Dim ErrDetails As StackFrame = New StackFrame(0)
            Dim ErrMethod As Reflection.MethodBase = ErrDetails.GetMethod()
            Dim ErrDescription As String = ex.Message + Chr(13) + Chr(10) + "(" + Me.Name + " - " + ErrMethod.Name + ")"
            MsgBox(ErrDescription, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(ErrDescription)
        End Try
    End Sub

    '------------------------------------------------------------
    ' Verifica salvataggio modifiche permanenti al Database
    '------------------------------------------------------------
    Public Function Verifica_Modifiche_DataBASE() As Boolean
        ' Asks whether to save only when the dataset holds changes. The result is True when there
        ' are none, when the user answers No, or when the save succeeds, and False only when an
        ' exception was reported; callers treat False as a reason to abort. Answering No leaves
        ' the changes in the dataset, where the next Load_DataBASE discards them.
        Dim NewRowDlgResult As DialogResult
        Try
            Application.DoEvents()
            BindingSource1.EndEdit()
            ' Reconcile db updates
            If Not IsNothing(TORMEDOR_dataset.GetChanges()) Then
                ' Yes is the default button, so pressing Enter saves.
                NewRowDlgResult = MessageBox.Show("The database has been modified, do you want to save it ? ", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                If NewRowDlgResult = DialogResult.Yes Then
                    TORMEDOR_dataadapter.AcceptChangesDuringUpdate = True
                    TORMEDOR_dataadapter.Update(TORMEDOR_dataset, "2000_CODICI_NOTE_TERRENI")
                    ' Generate db commands automatically (otherwise the next update statement doesn't work !!)
                    TORMEDOR_dataadapter.UpdateCommand = TORMEDOR_builder.GetUpdateCommand
                End If
            End If
            Return True

        Catch ex As System.Exception
            Me.Cursor = Cursors.Default
            Dim ErrDetails As StackFrame = New StackFrame(0)
            Dim ErrMethod As Reflection.MethodBase = ErrDetails.GetMethod()
            Dim ErrDescription As String = ex.Message + Chr(13) + Chr(10) + "(" + Me.Name + " - " + ErrMethod.Name + ")"
            MsgBox(ErrDescription, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(ErrDescription)
            Return False
        End Try
    End Function

    ' Dichiaro l'evento DragOver: al suo interno non farò niente, ossia non avvengono i disegni della Grid quando viene fatto il Drag
    Private Sub BasiCOD_Diritti_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragOver

    End Sub

    ' Stabilisce lo Zoom della Griglia a seconda del pcnt
    Private Sub TORMEDOR_Zoom(ByVal pcnt As Single)
        ' Scales row height, record selector width, font size and each column width by pcnt from
        ' the baselines captured in the Load handler. The new font keeps only the family and size
        ' of the Normal style, so a bold or italic style there becomes regular. A baseline font
        ' size of 8 at 0.5, for example, gives 4 points.
        Try
            ' The product is a Single that VB rounds when it is stored in the whole-number
            ' property; halves round to the even number, so 25.5 becomes 26 and 8.5 becomes 8.
            Me.C1TrueDBGrid1.RowHeight = TORMEDOR_Zoom_rowHeight * pcnt
            Me.C1TrueDBGrid1.RecordSelectorWidth = TORMEDOR_Zoom_recSelWidth * pcnt
            Me.C1TrueDBGrid1.Styles("Normal").Font = New Font(Me.C1TrueDBGrid1.Styles("Normal").Font.FontFamily, TORMEDOR_Zoom_fontSize * pcnt)
            Dim i As Integer
            ' This needs one stored width per display column, in load order. If the grid has more
            ' display columns than TORMEDOR_Zoom_colWidths has entries, the index fails and the
            ' handler below reports it.
            For i = 0 To Me.C1TrueDBGrid1.Splits(0).DisplayColumns.Count - 1
                ' The ArrayList returns each width as Object, so CType unboxes it to Single before
                ' scaling; a 100-pixel baseline at 1.2 gives 120.
                Me.C1TrueDBGrid1.Splits(0).DisplayColumns(i).Width = CType(TORMEDOR_Zoom_colWidths(i), Single) * pcnt
            Next i
        Catch ex As System.Exception
            Me.Cursor = Cursors.Default
            Dim ErrDetails As StackFrame = New StackFrame(0)
            Dim ErrMethod As Reflection.MethodBase = ErrDetails.GetMethod()
            Dim ErrDescription As String = ex.Message + Chr(13) + Chr(10) + "(" + Me.Name + " - " + ErrMethod.Name + ")"
            MsgBox(ErrDescription, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(ErrDescription)
        End Try
    End Sub

    ''' <summary>
    ''' Each of the nine zoom handlers clears every other zoom item, checks its own and applies its
    ''' factor, so exactly one item is left checked. Errors in these handlers show only the message,
    ''' as a warning rather than the critical box used elsewhere.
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

            ' Half of every baseline: a 17-pixel row becomes 8.5, which rounds to 8.
            TORMEDOR_Zoom(0.5)
        Catch ex As Exception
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

            TORMEDOR_Zoom(0.6)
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

            TORMEDOR_Zoom(0.7)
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

            TORMEDOR_Zoom(0.8)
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

            TORMEDOR_Zoom(0.9)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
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

            ' A factor of 1.0 gives back the baseline sizes exactly, and a checked Zoom100 is what
            ' lets the FormClosed handler save the layout.
            TORMEDOR_Zoom(1.0)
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

            TORMEDOR_Zoom(1.2)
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

            TORMEDOR_Zoom(1.5)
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

            ' Double size: a 100-pixel baseline column becomes 200 pixels and a 17-pixel row
            ' becomes 34.
            TORMEDOR_Zoom(2.0)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub ViewAllToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewAllToolStripMenuItem.Click
        Try

            ' Offers to save first because the reload below replaces the dataset; the call returns
            ' False only after an error, which cancels the reload.
            If Not Verifica_Modifiche_DataBASE() Then Exit Sub
            Dim QRY As String

            Application.DoEvents()
            Cursor = System.Windows.Forms.Cursors.WaitCursor

            Dim i As Integer = 0
            ' Remove Filter settings for all columns
            For i = 0 To Me.C1TrueDBGrid1.Columns.Count - 1
                Me.C1TrueDBGrid1.Columns(i).FilterText = ""
                Me.C1TrueDBGrid1.Columns(i).FilterApplyText = False
            Next i

            ' Get SQL string
            QRY = "SELECT * FROM 2000_CODICI_NOTE_TERRENI "
            ' Carica il database
            Load_DataBASE(QRY)
            Me.Cursor = Cursors.Default

        Catch ex As Exception

        End Try

    End Sub

    Private Sub ColumnFilterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ColumnFilterToolStripMenuItem.Click
        Try
            Dim i As Integer

            Dim Filtro As Boolean = Not ColumnFilterToolStripMenuItem.Checked ' read once: every column gets the same setting
            ' With the menu item unchecked, Filtro is True and every column gets a multi-select
            ' filter dropdown, leaving the item checked; clicking again reverses it. With no
            ' columns the loop body never runs and the check mark stays as it was.
            For i = 0 To Me.C1TrueDBGrid1.Columns.Count - 1
                If Filtro Then
                    Me.C1TrueDBGrid1.Columns(i).FilterDropdown = True
                    Me.C1TrueDBGrid1.Columns(i).FilterMultiSelect = True
                    ColumnFilterToolStripMenuItem.Checked = True
                Else
                    Me.C1TrueDBGrid1.Columns(i).FilterDropdown = False
                    Me.C1TrueDBGrid1.Columns(i).FilterMultiSelect = False
                    ColumnFilterToolStripMenuItem.Checked = False
                End If
            Next i

        Catch ex As System.Exception
            Me.Cursor = Cursors.Default
            Dim ErrDetails As StackFrame = New StackFrame(0)
            Dim ErrMethod As Reflection.MethodBase = ErrDetails.GetMethod()
            Dim ErrDescription As String = ex.Message + Chr(13) + Chr(10) + "(" + Me.Name + " - " + ErrMethod.Name + ")"
            MsgBox(ErrDescription, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(ErrDescription)
        End Try
    End Sub

    Private Sub ExportDataToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExportDataToolStripMenuItem.Click
        Try

            ' Hands the whole export to the grid component's own routine, called without
            ' arguments; any failure is reported like other errors.
            Me.C1TrueDBGrid1.ExportTo()
        Catch ex As System.Exception
            Me.Cursor = Cursors.Default
            Dim ErrDetails As StackFrame = New StackFrame(0)
            Dim ErrMethod As Reflection.MethodBase = ErrDetails.GetMethod()
            Dim ErrDescription As String = ex.Message + Chr(13) + Chr(10) + "(" + Me.Name + " - " + ErrMethod.Name + ")"
            MsgBox(ErrDescription, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(ErrDescription)
        End Try

    End Sub

    '*******************************************************************************************
    ' Procedure chiusura form
    '*******************************************************************************************


    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        Try
            ' Close raises FormClosed, where pending changes are offered for saving and the layout
            ' may be written.
            Me.Close()

        Catch ex As System.Exception
            Me.Cursor = Cursors.Default
            Dim ErrDetails As StackFrame = New StackFrame(0)
            Dim ErrMethod As Reflection.MethodBase = ErrDetails.GetMethod()
            Dim ErrDescription As String = ex.Message + Chr(13) + Chr(10) + "(" + Me.Name + " - " + ErrMethod.Name + ")"
            MsgBox(ErrDescription, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(ErrDescription)
        End Try
    End Sub

    Private Sub C1TrueDBGrid1_BeforeColUpdate(sender As Object, e As BeforeColUpdateEventArgs) Handles C1TrueDBGrid1.BeforeColUpdate
        Try
            ' Fires before a cell edit is committed, so the Save button becomes available as soon
            ' as the user changes a value; SaveDBbutton_Click disables it again after a successful
            ' save.
            SaveDBbutton.Enabled = True

        Catch ex As System.Exception
            Me.Cursor = Cursors.Default
            Dim ErrDetails As StackFrame = New StackFrame(0)
            Dim ErrMethod As Reflection.MethodBase = ErrDetails.GetMethod()
            Dim ErrDescription As String = ex.Message + Chr(13) + Chr(10) + "(" + Me.Name + " - " + ErrMethod.Name + ")"
            MsgBox(ErrDescription, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(ErrDescription)
        End Try
    End Sub

    Private Sub C1TrueDBGrid1_Click(sender As Object, e As EventArgs) Handles C1TrueDBGrid1.Click

    End Sub

    '------------------------------------------------------------
    ' Gestisce gli eventi da tastiera sulla griglia multicella (dichiarata con WithEvents)
    '------------------------------------------------------------
    Private Sub C1TrueDBGrid1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyDown
        ' F3 (KeyCode 114, Keys.F3) filters on the current column and F4 (115, Keys.F4) filters on
        ' all columns, and neither runs with Alt held. Both offer to save first, because the
        ' reload replaces the dataset, and then prompt for a pattern prefilled with the current
        ' cell value.
        Try
            ' Note: only the abbreviation key are accepted: alt, majusc, ctrl, fx and NO dynamic and Windows key such as esc, backspace, delete, arrows etc...

            Dim strVALUE As String
            Dim strFIELD_VALUE As String
            Dim strFIELD_NAME As String
            Dim intFIELD_INDEX As Int32
            Dim FilterTextShort As String
            Dim FilterTextLong As String
            Dim QRY As String
            Dim i As Integer

            ' Abbreviazione tasto Function 3 : search for single column
            If e.Alt = False And e.KeyCode = 114 Then
                ' Verifico se il database è stato aggiornato
                If Not Verifica_Modifiche_DataBASE() Then Exit Sub
                ' Cell value to search for (cast to string)
                strFIELD_VALUE = Me.C1TrueDBGrid1.Columns(Me.C1TrueDBGrid1.Col).Value.ToString
                ' DataField is the database column name behind the grid column, used below both in
                ' the WHERE clause and in ORDER BY.
                strFIELD_NAME = Me.C1TrueDBGrid1.Columns(Me.C1TrueDBGrid1.Col).DataField.ToString
                intFIELD_INDEX = Me.C1TrueDBGrid1.Col
                ' InputBox returns an empty string when the user cancels or clears the box.
                FilterTextShort = InputBox("Enter text to search for in the current field." + Chr(13) + Chr(10) + _
                                           Chr(13) + Chr(10) + _
                                   "Note: the use of the character '*' is allowed for partial selections: it allows all the characters between one or two parts of a searched text string to be omitted." + Chr(13) + Chr(10) + _
                                                Chr(13) + Chr(10) + _
                                   "Digit a single asterisk to reorder the entire table according to the current field." + Chr(13) + Chr(10) + _
                                                Chr(13) + Chr(10), "Zaldenix Info", strFIELD_VALUE)
                ' A '*' typed by the user becomes the OleDb LIKE wildcard '%': AB* becomes AB%,
                ' and a lone * becomes %, which matches every non-null value and so just reorders
                ' the table by this column.
                FilterTextShort = Replace(FilterTextShort, "*", "%")
                ' Each apostrophe is doubled so it stays inside the quoted literal: A'B becomes
                ' A''B.
                FilterTextShort = Replace(FilterTextShort, "'", "''")

                ' VB compares a String with Nothing as with an empty string, so a cancelled or
                ' empty entry ends here; the replacements above leave an empty input empty.
                If FilterTextShort = Nothing Then Exit Sub
                Cursor = Cursors.WaitCursor

                ' With column NOTA and input AB*, this gives SELECT * FROM
                ' 2000_CODICI_NOTE_TERRENI WHERE [2000_CODICI_NOTE_TERRENI.NOTA] Like 'AB%' ORDER
                ' BY NOTA. The Update_DataBASE call after the load finds no changes in the new
                ' dataset, so it writes nothing, and Aggiorna_Dati_Griglia then refreshes the
                ' ribbon for the new current cell.
                Dim strSQL As String = "SELECT * FROM 2000_CODICI_NOTE_TERRENI WHERE [2000_CODICI_NOTE_TERRENI." + strFIELD_NAME + "] Like '" + FilterTextShort + "' ORDER BY " + strFIELD_NAME

                ' Load database
                Load_DataBASE(strSQL)
                ' Update Database
                Update_DataBASE()
                ' Aggiorna dati nella ribbon grid
                Aggiorna_Dati_Griglia()
                Cursor = Cursors.Default

            End If
            ' Abbreviazione tasto Function 4 : search for all columns
            If e.Alt = False And e.KeyCode = 115 Then
                ' Verifico se il database è stato aggiornato
                If Not Verifica_Modifiche_DataBASE() Then Exit Sub
                ' Cell value to search for (cast to string)
                strFIELD_VALUE = Me.C1TrueDBGrid1.Columns(Me.C1TrueDBGrid1.Col).Value.ToString
                strFIELD_NAME = Me.C1TrueDBGrid1.Columns(Me.C1TrueDBGrid1.Col).DataField.ToString
                intFIELD_INDEX = Me.C1TrueDBGrid1.Col
                ' Same prompt and substitutions as F3, but the pattern is tested against every
                ' column.
                FilterTextLong = InputBox("Enter text to search for all in the fields of table current ." + Chr(13) + Chr(10) + _
                            Chr(13) + Chr(10) + _
                          "Note: the use of the character '*' is allowed for partial selections: it allows all the characters between one or two parts of a searched text string to be omitted." + Chr(13) + Chr(10) + _
                            Chr(13) + Chr(10) + _
                          "Digit a single asterisk to reorder the entire table according to the current field." + Chr(13) + Chr(10) + _
                            Chr(13) + Chr(10), "Zaldenix Info", strFIELD_VALUE)
                FilterTextLong = Replace(FilterTextLong, "*", "%")
                FilterTextLong = Replace(FilterTextLong, "'", "''")

                If FilterTextLong = Nothing Then Exit Sub

                ' Get SQL string
                QRY = "SELECT * FROM 2000_CODICI_NOTE_TERRENI "
                QRY = QRY & "WHERE "

                ' Add Filter Search for all columns
                With Me.C1TrueDBGrid1
                    ' Starts as Nothing; VB's & operator treats Nothing as an empty string, so the
                    ' first term is appended without special handling.
                    Dim STR_WHERE_SEARCH As String = Nothing
                    For i = 0 To Me.C1TrueDBGrid1.Columns.Count - 1
                        ' Only the last column omits the trailing OR. With columns NOTA and
                        ' DESCRIZIONE and pattern X%, the clause becomes
                        ' [2000_CODICI_NOTE_TERRENI.NOTA] LIKE 'X%' OR
                        ' [2000_CODICI_NOTE_TERRENI.DESCRIZIONE] LIKE 'X%' followed by a space.
                        If i = Me.C1TrueDBGrid1.Columns.Count - 1 Then
                            STR_WHERE_SEARCH = STR_WHERE_SEARCH & "[2000_CODICI_NOTE_TERRENI." & Me.C1TrueDBGrid1.Columns(i).DataField.ToString & "] LIKE '" & FilterTextLong & "' "
                        Else
                            STR_WHERE_SEARCH = STR_WHERE_SEARCH & "[2000_CODICI_NOTE_TERRENI." & Me.C1TrueDBGrid1.Columns(i).DataField.ToString & "] LIKE '" & FilterTextLong & "' OR "
                        End If
                    Next i
                    ' Rows are ordered by the column that was current when F4 was pressed;
                    ' Update_DataBASE then finds no changes in the fresh dataset.
                    QRY = QRY & STR_WHERE_SEARCH + "ORDER BY " + strFIELD_NAME
                    Load_DataBASE(QRY)
                    ' Update Database
                    Update_DataBASE()
                    ' Aggiorna dati nella ribbon grid
                    Aggiorna_Dati_Griglia()
                End With
            End If

        Catch ex As System.Exception
            Me.Cursor = Cursors.Default
            Dim ErrDetails As StackFrame = New StackFrame(0)
            Dim ErrMethod As Reflection.MethodBase = ErrDetails.GetMethod()
            Dim ErrDescription As String = ex.Message + Chr(13) + Chr(10) + "(" + Me.Name + " - " + ErrMethod.Name + ")"
            MsgBox(ErrDescription, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(ErrDescription)
        End Try
    End Sub

    '------------------------------------------------------------
    ' Gestisce gli eventi da tastiera sulla griglia
    '------------------------------------------------------------
    Private Sub C1TrueDBGrid1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyUp
        Try
            ' Handled on KeyUp so the grid has already moved its current cell when the ribbon is
            ' refreshed; only these navigation keys, which move the current cell, trigger the
            ' refresh.
            If e.KeyCode = System.Windows.Forms.Keys.Down Or e.KeyCode = System.Windows.Forms.Keys.Up _
                        Or e.KeyCode = System.Windows.Forms.Keys.PageUp Or e.KeyCode = System.Windows.Forms.Keys.PageDown _
                        Or e.KeyCode = System.Windows.Forms.Keys.Left Or e.KeyCode = System.Windows.Forms.Keys.Right _
                        Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then
                Aggiorna_Dati_Griglia()
            End If
        Catch ex As System.Exception
            Me.Cursor = Cursors.Default
            Dim ErrDetails As StackFrame = New StackFrame(0)
            Dim ErrMethod As Reflection.MethodBase = ErrDetails.GetMethod()
            Dim ErrDescription As String = ex.Message + Chr(13) + Chr(10) + "(" + Me.Name + " - " + ErrMethod.Name + ")"
            MsgBox(ErrDescription, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(ErrDescription)
        End Try
    End Sub

    Private Sub C1TrueDBGrid1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles C1TrueDBGrid1.MouseClick
        Try
            ' Refreshes the ribbon after a click, which may have moved the current cell.
            Aggiorna_Dati_Griglia()
        Catch ex As System.Exception
            Me.Cursor = Cursors.Default
            Dim ErrDetails As StackFrame = New StackFrame(0)
            Dim ErrMethod As Reflection.MethodBase = ErrDetails.GetMethod()
            Dim ErrDescription As String = ex.Message + Chr(13) + Chr(10) + "(" + Me.Name + " - " + ErrMethod.Name + ")"
            MsgBox(ErrDescription, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(ErrDescription)
        End Try
    End Sub

    Private Sub RibbonButton1_Click(sender As Object, e As EventArgs) Handles RibbonButton1.Click
        ' Copies the text that Aggiorna_Dati_Griglia last placed on the button, which is the value
        ' of the cell selected at the last refresh.
        Clipboard.Clear()
        Clipboard.SetText(RibbonButton1.Text)
    End Sub

    ''' <summary>
    ''' Copies NOTA and DESCRIZIONE rows from a user-chosen Access file into the project table with
    ''' one INSERT ... SELECT, then reloads the full table. It runs only when the grid shows no
    ''' rows.
    ''' </summary>
    Private Sub ImportFromXREFToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportFromXREFToolStripMenuItem.Click
        '-------------------------------------------------------------------------------------
        ' Procedura che consente di importare da db esterno una tabella dati
        '-------------------------------------------------------------------------------------
        Try
            Dim strCONN_STRING As String
            Dim strQUERY As String
            Dim strFIELDS_TO_COPY_FROM As String
            Dim strFIELDS_TO_COPY_TO As String

            ' Rows.Count - 1 equals -1 only when the count is 0, so any row in the grid stops the
            ' import.
            If Me.C1TrueDBGrid1.Splits(0).Rows.Count - 1 <> -1 Then
                MsgBox("Importazione possibile solo con base dati vuota ...", MsgBoxStyle.Exclamation, "Zaldenix Info")
                Exit Sub
            End If

            Dim oFile As New OpenFileDialog
            oFile.RestoreDirectory = True
            oFile.AddExtension = True
            oFile.ValidateNames = True
            oFile.ShowHelp = True
            oFile.DefaultExt = "accdb"
            oFile.FileName = ""
            oFile.Title = "Open Microsoft database"
            oFile.Filter = "Microsoft db (*.accdb)|*.accdb|All Files (*.*)|*.*"
            oFile.FilterIndex = 1
            ' The dialog starts in the database folder from the user settings, and
            ' RestoreDirectory puts the process's current directory back after the dialog closes.
            oFile.InitialDirectory = My.Settings.User_MYDOCUMENT_DATABASE_FOLDER()

            If oFile.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Me.Cursor = Cursors.WaitCursor
                Application.DoEvents()

                ' Impostazione del db di libero utilizzo X import dati
                My.Settings.TORMEDOR_PRJ_strConn_XREF = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" + oFile.FileName()
                ' Source columns are qualified with the table name because the SELECT runs in the
                ' chosen file. The target list names the same two columns in the same order, which
                ' is how INSERT ... SELECT pairs them.
                strFIELDS_TO_COPY_FROM = "[2000_CODICI_NOTE_TERRENI.NOTA], [2000_CODICI_NOTE_TERRENI.DESCRIZIONE]"
                strFIELDS_TO_COPY_TO = "NOTA, DESCRIZIONE "
                ' The statement runs on the chosen file's connection: the SELECT reads that file's
                ' 2000_CODICI_NOTE_TERRENI, while the bracketed prefix on INSERT INTO names the
                ' project database file built from the folder and file name settings, so rows move
                ' between the two files in one statement. Columns not listed are left to the
                ' target table's defaults.
                strQUERY = "INSERT INTO [" + My.Settings.ProjectNAME_FOLDER() + "\" + My.Settings.ProjectNAME_ACCDB() + ";pwd=<DB_PASSWORD>].2000_CODICI_NOTE_TERRENI (" + strFIELDS_TO_COPY_TO + " ) SELECT " + strFIELDS_TO_COPY_FROM + " FROM 2000_CODICI_NOTE_TERRENI; "
                '----------------------------------------------------------------------
                Dim TORMEDOR_cmd As OleDbCommand
                ' Uses the connection string just stored in the settings, which points at the
                ' chosen file through the ACE provider.
                Dim strCONN As String = My.Settings.TORMEDOR_PRJ_strConn_XREF
                ' This local variable hides the form's TORMEDOR_connection field, so the project
                ' connection field is not touched by the import.
                Dim TORMEDOR_connection As OleDbConnection = New OleDbConnection(strCONN)
                TORMEDOR_connection.Open()
                ' The Finally closes the connection whether or not the insert succeeds; a failure
                ' then reaches the outer handler and the reload below is skipped.
                Try
                    TORMEDOR_cmd = New OleDbCommand(strQUERY, TORMEDOR_connection)
                    TORMEDOR_cmd.ExecuteNonQuery()
                Finally
                    TORMEDOR_connection.Close()
                End Try
                '----------------------------------------------------------------------
                Dim QRY As String = "SELECT * FROM 2000_CODICI_NOTE_TERRENI "
                ' Reloads the whole project table so the imported rows appear; this goes through
                ' Load_DataBASE's own connection, not the one above.
                Load_DataBASE(QRY)
                Aggiorna_Dati_Griglia()
                Me.Cursor = Cursors.Default
            End If

        Catch ex As System.Exception
            Me.Cursor = Cursors.Default
            Dim ErrDetails As StackFrame = New StackFrame(0)
            Dim ErrMethod As Reflection.MethodBase = ErrDetails.GetMethod()
            Dim ErrDescription As String = ex.Message + Chr(13) + Chr(10) + "(" + Me.Name + " - " + ErrMethod.Name + ")"
            MsgBox(ErrDescription, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(ErrDescription)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the same save sequence as Update_DataBASE and then disables the button. Its own handler
    ''' reports any error, so callers such as the bulk delete can detect a failure only through
    ''' GetChanges.
    ''' </summary>
    Private Sub SaveDBbutton_Click(sender As Object, e As EventArgs) Handles SaveDBbutton.Click
        '-------------------------------------------------------------
        ' Aggiorna il database
        '-------------------------------------------------------------
        Try
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
            BindingSource1.EndEdit()

            ' Reconcile db updates
            If Not IsNothing(TORMEDOR_dataset.GetChanges()) Then
                TORMEDOR_dataadapter.AcceptChangesDuringUpdate = True
                TORMEDOR_dataadapter.Update(TORMEDOR_dataset, "2000_CODICI_NOTE_TERRENI")

                ' Generate db commands automatically (otherwise the next update statement doesn't work !!)
                TORMEDOR_dataadapter.UpdateCommand = TORMEDOR_builder.GetUpdateCommand
            End If
            ' Reached only when the save did not throw, so after a failure the button stays
            ' enabled and the changes stay pending.
            SaveDBbutton.Enabled = False
            Me.Cursor = Cursors.Default
        Catch ex As System.Exception
            Me.Cursor = Cursors.Default
            Dim ErrDetails As StackFrame = New StackFrame(0)
            Dim ErrMethod As Reflection.MethodBase = ErrDetails.GetMethod()
            Dim ErrDescription As String = ex.Message + Chr(13) + Chr(10) + "(" + Me.Name + " - " + ErrMethod.Name + ")"
            MsgBox(ErrDescription, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(ErrDescription)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every row currently in the grid, which after an F3, F4 or filtered load is only the
    ''' matching set, saving after each deletion.
    ''' </summary>
    Private Sub DeleteFilteredDataToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteFilteredDataToolStripMenuItem.Click
        Try

            ' Verifica possibilità modifiche utente
            Application.DoEvents()
            ' No is the default button, so pressing Enter does not delete.
            Dim NewRowDlgResult As DialogResult = MessageBox.Show("Do you want to delete all filtered data ?", "Zaldenix Info", _
                                                                  MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

            Me.Cursor = Cursors.WaitCursor
            If NewRowDlgResult = DialogResult.Yes Then

                Dim i As Integer
                ' Walks from the last row down to row 0 so that removing a row does not shift the
                ' rows still to visit; with three rows, i takes 2, 1, 0.
                For i = Me.C1TrueDBGrid1.Splits(0).Rows.Count - 1 To 0 Step -1
                    Me.C1TrueDBGrid1.Row = i
                    Me.C1TrueDBGrid1.Delete()
                    ' Each deletion is written immediately; SaveDBbutton_Click shows its own error
                    ' and does not rethrow.
                    SaveDBbutton_Click(sender, e)
                    ' Changes still pending mean that save failed, so the loop stops there without
                    ' the success message, leaving that deletion unsaved in the dataset.
                    If Not IsNothing(TORMEDOR_dataset.Tables("2000_CODICI_NOTE_TERRENI").GetChanges()) Then
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                Next i
                Aggiorna_Dati_Griglia()
                Me.Cursor = Cursors.Default
                MsgBox("All data filtered deleted ... ", MsgBoxStyle.Information, "Zaldenix Info")
            End If

            Me.Cursor = Cursors.Default

        Catch ex As System.Exception
            Me.Cursor = Cursors.Default
            Dim ErrDetails As StackFrame = New StackFrame(0)
            Dim ErrMethod As Reflection.MethodBase = ErrDetails.GetMethod()
            Dim ErrDescription As String = ex.Message + Chr(13) + Chr(10) + "(" + Me.Name + " - " + ErrMethod.Name + ")"
            MsgBox(ErrDescription, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(ErrDescription)
        End Try
    End Sub

    Private Sub BindingNavigatorDeleteItem_Click(sender As Object, e As EventArgs) Handles BindingNavigatorDeleteItem.Click
        ' Deleting through the navigator does not raise BeforeColUpdate, so the Save button is
        ' enabled here.
        Me.SaveDBbutton.Enabled = True
    End Sub

    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripButton3.Click
        ' The header font keeps the current name and size but is made bold; \p in the footer
        ' stands for the page number, and column headers repeat on each page.
        With Me.C1TrueDBGrid1.PrintInfo
            Dim font As New Font(.PageHeaderStyle.Font.Name, .PageHeaderStyle.Font.Size, FontStyle.Bold)
            .PageHeaderStyle.Font = font
            .PageHeader = "Zaldenix.Evo - Basi dati codificate (2000_CODICI_NOTE_TERRENI)"
            .RepeatColumnHeaders = True
            .PageFooter = "Page: \p"
            .UseGridColors = False
            ' Shows the preview whose zoom and window size were set in the Load handler.
            .PrintPreview()
        End With
    End Sub

    Private Sub BasiCOD_NoteTerreni_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Runs after the form has closed, so it cannot cancel the close: the user is still asked
        ' to save pending changes, and answering No loses them.
        Try

            ' Verifica se ci sono case da salvare e le salva
            Verifica_Modifiche_DataBASE()
            Dim i As Integer
            For i = 0 To Application.OpenForms.Count - 1
                If Application.OpenForms.Item(i).Name.ToString = "MDIParent1" Then
                End If
            Next i
            ' Save grid layout
            If Zoom100.Checked = True Then
                ' Saved only at 100% so that the file holds unzoomed sizes. The Load handler reads
                ' this layout back and takes its sizes as the zoom baselines, so saving a zoomed
                ' layout would make it the new 100%.
                Me.C1TrueDBGrid1.SaveLayout(My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER + "\BasiCOD_NoteTerreni.xml") ' (not for custom-serialized properties)
            End If
            ' Nasconde il form corrente
            Me.Visible = False

        Catch ex As System.Exception
            Me.Cursor = Cursors.Default
            Dim ErrDetails As StackFrame = New StackFrame(0)
            Dim ErrMethod As Reflection.MethodBase = ErrDetails.GetMethod()
            Dim ErrDescription As String = ex.Message + Chr(13) + Chr(10) + "(" + Me.Name + " - " + ErrMethod.Name + ")"
            MsgBox(ErrDescription, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(ErrDescription)
        End Try
    End Sub


    ''' <summary>
    ''' Order matters here: the layout file is applied before the data so that SetDataBinding keeps
    ''' its columns, and the zoom baselines are read last, after both, so that they reflect the
    ''' saved layout.
    ''' </summary>
    Private Sub BasiCOD_NoteTerreni_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try

            Dim QRY As String

            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor

            Me.C1TrueDBGrid1.DataSource = Me.BindingSource1

            ' Load grid layout
            Me.C1TrueDBGrid1.LoadLayout(My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER + "\BasiCOD_NoteTerreni.xml") ' (not for custom-serialized properties)

            ' The print preview opens at 100% in a window 1/1.25 of the screen size, that is 80%:
            ' on a 1920 by 1080 screen it is 1536 by 864.
            Me.C1TrueDBGrid1.PreviewInfo.ZoomFactor = 100
            Me.C1TrueDBGrid1.PreviewInfo.Size = New Size(My.Computer.Screen.Bounds.Width / 1.25, My.Computer.Screen.Bounds.Height / 1.25)

            ' Get SQL string
            QRY = "SELECT * FROM 2000_CODICI_NOTE_TERRENI "
            ' Carica il database
            Load_DataBASE(QRY)
            ' Aggiorna dati nella ribbon grid
            Aggiorna_Dati_Griglia()

            ' Form size
            Dim FormWidth As Integer
            Dim FormHeight As Integer
            FormWidth = Me.Size.Width
            FormHeight = Me.Size.Height
            ' The form is undocked but keeps the size it had, then placed at location 0,0.
            Me.Dock = DockStyle.None
            Me.Size = New Size(FormWidth, FormHeight)
            Me.Location = New Point(0, 0)
            ' Screen size in inches !!!
            Dim Dwidth As Integer
            ' Pixels times 15 gives twips at 96 DPI, which are divided by 567 twips per centimetre
            ' and then by 2.54 centimetres per inch; a 1920-pixel-wide monitor gives 19.997, which
            ' rounds to 20 inches.
            Dwidth = Math.Round(SystemInformation.PrimaryMonitorSize.Width * 15 / 567 / 2.54)
            DimW.Visible = False
            DimH.Visible = False

            ' Visualizzazione grafica standard
            Me.C1TrueDBGrid1.VisualStyle = VisualStyle.Custom

            ' Added column widths to ArrayList
            ' used later to restore column widths after zooms
            Dim dc As C1DisplayColumn
            ' This runs after LoadLayout and Load_DataBASE, so the stored widths are the saved
            ' layout's widths. The order of entries follows Splits(0).DisplayColumns, and
            ' TORMEDOR_Zoom reads them back by that same index.
            For Each dc In Me.C1TrueDBGrid1.Splits(0).DisplayColumns
                TORMEDOR_Zoom_colWidths.Add(CType(dc.Width, Single))
            Next

            ' Get zoom values (coming from the grid layout !)
            TORMEDOR_Zoom_rowHeight = Me.C1TrueDBGrid1.RowHeight
            TORMEDOR_Zoom_recSelWidth = Me.C1TrueDBGrid1.RecordSelectorWidth
            TORMEDOR_Zoom_fontSize = Me.C1TrueDBGrid1.Styles("Normal").Font.Size
            Me.Cursor = Cursors.Default

        Catch ex As System.Exception
            Me.Cursor = Cursors.Default
            Dim ErrDetails As StackFrame = New StackFrame(0)
            Dim ErrMethod As Reflection.MethodBase = ErrDetails.GetMethod()
            Dim ErrDescription As String = ex.Message + Chr(13) + Chr(10) + "(" + Me.Name + " - " + ErrMethod.Name + ")"
            MsgBox(ErrDescription, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(ErrDescription)
        End Try
    End Sub
End Class
