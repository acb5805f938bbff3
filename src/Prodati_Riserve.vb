' Shows the ZALDENIX_DATI_PARTICELLE_RISERVE table in a C1TrueDBGrid that can be queried, edited,
' saved, filtered, searched, printed, imported into and zoomed. Load_DataBASE is the one reading
' path: form Load, View All, the F3/F4 searches and the import each build a SELECT and pass it in.
' It replaces the shared connection, dataset, adapter and command builder, and the save paths
' later use these to write edits back. View All and the searches call Verifica_Modifiche_DataBASE
' first, so pending edits can be written before the reload. The zoom handlers rescale the grid
' from base sizes captured at the end of form Load, and the grid layout is saved on close only at
' 100%.
Imports System.Windows.Forms
Imports System.Data.OleDb
Imports C1.Win.C1TrueDBGrid

''' <summary>
''' Grid window over ZALDENIX_DATI_PARTICELLE_RISERVE. It loads rows through a SELECT into a bound
''' dataset, writes edits back through a command builder, and scales the grid by zoom factors
''' applied to sizes captured at load.
''' </summary>
Public Class ProDATI_Riserve
 ''' <summary>
 ''' Connection, adapter, dataset and builder for the loaded table. Load_DataBASE replaces them on
 ''' each load, and Update_DataBASE, Verifica_Modifiche_DataBASE and SaveDBbutton_Click read the
 ''' adapter, dataset and builder to write changes.
 ''' </summary>
 Private TORMEDOR_connection As System.Data.OleDb.OleDbConnection
 Private TORMEDOR_dataadapter As System.Data.OleDb.OleDbDataAdapter
 Private TORMEDOR_dataset As System.Data.DataSet
 Private TORMEDOR_builder As System.Data.OleDb.OleDbCommandBuilder
 Private TORMEDOR_connection_db2 As System.Data.OleDb.OleDbConnection
 Private TORMEDOR_dataadapter_db2 As System.Data.OleDb.OleDbDataAdapter
 Private TORMEDOR_dataset_db2 As System.Data.DataSet
 Private TORMEDOR_builder_db2 As System.Data.OleDb.OleDbCommandBuilder
 Private QRY_STRING_Order As String = Nothing
 ''' <summary>
 ''' Base grid sizes, captured once at the end of form Load. TORMEDOR_Zoom multiplies these, not the
 ''' current sizes, so zooms do not compound: 150% then 50% gives half the base size, not 75% of it.
 ''' </summary>
 Private TORMEDOR_Zoom_rowHeight As Integer
 Private TORMEDOR_Zoom_recSelWidth As Integer
 Private TORMEDOR_Zoom_fontSize As Single
 Private TORMEDOR_Zoom_colWidths As ArrayList = New ArrayList
#Region "Subroutine DataBASE"
''' <summary>
''' Runs QRY_STRING against the project database and binds the result to the grid. The query must
''' return rows of ZALDENIX_DATI_PARTICELLE_RISERVE, because the command builder derives the write
''' commands for later saves from this SELECT. A failure is shown in a message box and copied to the
''' clipboard rather than thrown to the caller.
''' </summary>
Public Sub Load_DataBASE(ByVal QRY_STRING As String)
 Try
  ' Stores the query in the application settings, so the last query run is kept there.
  My.Settings.TORMEDOR_LastQRY = QRY_STRING
  Dim QRY_SEL As String = QRY_STRING

  TORMEDOR_connection = New System.Data.OleDb.OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
  TORMEDOR_connection.Open()
  Dim new_dataset As System.Data.DataSet = New System.Data.DataSet
  Dim new_dataadapter As System.Data.OleDb.OleDbDataAdapter = New System.Data.OleDb.OleDbDataAdapter(QRY_SEL, TORMEDOR_connection)
  ' The builder attaches to the adapter here and generates the INSERT, UPDATE and DELETE commands
  ' from the SELECT when the adapter first needs them.
  Dim new_builder As System.Data.OleDb.OleDbCommandBuilder = New System.Data.OleDb.OleDbCommandBuilder(new_dataadapter)

  ' populate the dataset by running the query
  new_dataadapter.Fill(new_dataset, "ZALDENIX_DATI_PARTICELLE_RISERVE")
  ' The fields are swapped only after Fill succeeds. A failing query therefore leaves the previous
  ' dataset and adapter bound and still usable for saving.
  TORMEDOR_dataset = new_dataset
  TORMEDOR_dataadapter = new_dataadapter
  TORMEDOR_builder = new_builder
  ' specify which datasource the grid should bind to
  ' with the DataMember property set
  BindingSource1.DataSource = TORMEDOR_dataset
  BindingSource1.DataMember = "ZALDENIX_DATI_PARTICELLE_RISERVE"
  C1TrueDBGrid1.DataSource = BindingSource1
  ' The True argument keeps the grid's existing columns, so the layout loaded from the XML file
  ' survives each reload.
  C1TrueDBGrid1.SetDataBinding(BindingSource1, "ZALDENIX_DATI_PARTICELLE_RISERVE", True)
  ' The adapter keeps this connection. DataAdapter.Update opens and closes a closed connection by
  ' itself when saving, so the connection can stay closed between calls.
  TORMEDOR_connection.Close()
 Catch ex As Exception
  If TORMEDOR_connection IsNot Nothing Then TORMEDOR_connection.Close()
  Me.Cursor = Cursors.Default
  ' A StackFrame built with no arguments describes the method it is created in. objMethodBase.Name
  ' is therefore the handling method's own name, e.g. 'Load_DataBASE', and it is appended to the
  ' message. The same block recurs in the other handlers.
  Dim objStackTrace As New System.Diagnostics.StackFrame
  Dim objMethodBase As System.Reflection.MethodBase = objStackTrace.GetMethod
  Dim strMsg As String = ex.Message & Chr(13) & Chr(10) & "(" & Me.Name & " - " & objMethodBase.Name & ")"
  MsgBox(strMsg, MsgBoxStyle.Critical, "RalreNo  error information ...")
  System.Windows.Forms.Clipboard.Clear()
  System.Windows.Forms.Clipboard.SetText(strMsg)
 End Try
End Sub
''' <summary>
''' Puts the current cell's text on RibbonButton1 and the 1-based row and column in the labels. For
''' example, Row 0 and Col 2 show 'Row 1' and 'Col 3'. It is called after loads, mouse clicks and
''' navigation keys.
''' </summary>
Public Sub Aggiorna_Dati_Griglia()
 Try
  RibbonButton1.Text = C1TrueDBGrid1(C1TrueDBGrid1.Row, C1TrueDBGrid1.Col).ToString
  RibbonLabel1.Text = "Row " & C1TrueDBGrid1.Row + 1
  RibbonLabel2.Text = "Col " & C1TrueDBGrid1.Col + 1
 Catch ex As Exception
  Me.Cursor = Cursors.Default
  Dim objStackTrace As New System.Diagnostics.StackFrame
  Dim objMethodBase As System.Reflection.MethodBase = objStackTrace.GetMethod
  Dim strMsg As String = ex.Message & Chr(13) & Chr(10) & "(" & Me.Name & " - " & objMethodBase.Name & ")"
  MsgBox(strMsg, MsgBoxStyle.Critical, "RalreNo error information ...")
  System.Windows.Forms.Clipboard.Clear()
  System.Windows.Forms.Clipboard.SetText(strMsg)
 End Try
End Sub
''' <summary>
''' Writes pending grid edits back to the database without asking.
''' </summary>
Public Sub Update_DataBASE()
 Try
  Application.DoEvents()
  Me.Cursor = Cursors.WaitCursor
  ' EndEdit commits the row being edited into the DataTable. Without it, a cell still in edit
  ' would be missing from GetChanges and would not be written.
  BindingSource1.EndEdit()
  ' GetChanges returns Nothing when no row has been added, modified or deleted, and the write is
  ' skipped in that case.
  If Not IsNothing(TORMEDOR_dataset.GetChanges()) Then
   ' With AcceptChangesDuringUpdate, each written row is marked unchanged, so a later save does
   ' not send it again.
   TORMEDOR_dataadapter.AcceptChangesDuringUpdate = True
   TORMEDOR_dataadapter.Update(TORMEDOR_dataset, "ZALDENIX_DATI_PARTICELLE_RISERVE")
   TORMEDOR_dataadapter.UpdateCommand = TORMEDOR_builder.GetUpdateCommand()
  End If
  Me.Cursor = Cursors.Default
 Catch ex As Exception
  Me.Cursor = Cursors.Default
  Dim objStackTrace As New System.Diagnostics.StackFrame
  Dim objMethodBase As System.Reflection.MethodBase = objStackTrace.GetMethod
  Dim strMsg As String = ex.Message & Chr(13) & Chr(10) & "(" & Me.Name & " - " & objMethodBase.Name & ")"
  MsgBox(strMsg, MsgBoxStyle.Critical, "RalreNo error information ...")
  System.Windows.Forms.Clipboard.Clear()
  System.Windows.Forms.Clipboard.SetText(strMsg)
 End Try
End Sub
''' <summary>
''' Asks whether to save when the dataset holds unsaved changes, and writes them on Yes. It returns
''' True both after a save and after No. Only an exception returns False, which makes callers drop
''' their reload. On No, the edits stay in the dataset until a later reload replaces it.
''' </summary>
Public Function Verifica_Modifiche_DataBASE() As Boolean
 Try
  Application.DoEvents()
  BindingSource1.EndEdit()
  If Not IsNothing(TORMEDOR_dataset.GetChanges()) Then  ' se si sono fatte delle Updates al database
   If MessageBox.Show("The database has been modified, do you want to save it ? ", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
    TORMEDOR_dataadapter.AcceptChangesDuringUpdate = True
    TORMEDOR_dataadapter.Update(TORMEDOR_dataset, "ZALDENIX_DATI_PARTICELLE_RISERVE")
    TORMEDOR_dataadapter.UpdateCommand = TORMEDOR_builder.GetUpdateCommand()
   End If
  End If
  Return True
 Catch ex As Exception
  Me.Cursor = Cursors.Default
  Dim objStackTrace As New System.Diagnostics.StackFrame
  Dim objMethodBase As System.Reflection.MethodBase = objStackTrace.GetMethod
  Dim strMsg As String = ex.Message & Chr(13) & Chr(10) & "(" & Me.Name & " - " & objMethodBase.Name & ")"
  MsgBox(strMsg, MsgBoxStyle.Critical, "RalreNo error information ...")
  System.Windows.Forms.Clipboard.Clear()
  System.Windows.Forms.Clipboard.SetText(strMsg)
  Return False
 End Try
End Function
#End Region
#Region "Subroutine STANDARD"
Private Sub BasiCOD_Diritti_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragOver
End Sub
''' <summary>
''' Scales the grid by pcnt against the base sizes. With pcnt 1.2, base row height 20, font 9 and a
''' column width of 100 become 24, 10.8 and 120. The Single product is converted on assignment to
''' the integer properties with VB's round-half-to-even rule, so 17 * 0.5 = 8.5 becomes 8.
''' </summary>
Private Sub TORMEDOR_Zoom(ByVal pcnt As Single)
 Try
  '' pcnt tra 0 e 1; se maggiore di 1 fa uno ZOOM-IN; se minore di 1 fa uno ZOOM-OUT ...
  C1TrueDBGrid1.RowHeight = (TORMEDOR_Zoom_rowHeight * pcnt)
  C1TrueDBGrid1.RecordSelectorWidth = TORMEDOR_Zoom_recSelWidth * pcnt
  C1TrueDBGrid1.Styles("Normal").Font = New Font(C1TrueDBGrid1.Styles("Normal").Font.FontFamily, TORMEDOR_Zoom_fontSize * pcnt)
  ' Widths are read from TORMEDOR_Zoom_colWidths by position. Display column i must be the same
  ' column whose width was stored at index i in form Load.
  For i As Integer = 0 To C1TrueDBGrid1.Splits(0).DisplayColumns.Count - 1
   C1TrueDBGrid1.Splits(0).DisplayColumns(i).Width = CSng(TORMEDOR_Zoom_colWidths(i)) * pcnt
  Next i
 Catch ex As Exception
  Me.Cursor = Cursors.Default
  Dim objStackTrace As New System.Diagnostics.StackFrame
  Dim objMethodBase As System.Reflection.MethodBase = objStackTrace.GetMethod
  Dim strMsg As String = ex.Message & Chr(13) & Chr(10) & "(" & Me.Name & " - " & objMethodBase.Name & ")"
  MsgBox(strMsg, MsgBoxStyle.Critical, "RalreNo error information ...")
  System.Windows.Forms.Clipboard.Clear()
  System.Windows.Forms.Clipboard.SetText(strMsg)
 End Try
End Sub
''' <summary>
''' Each zoom item checks itself and unchecks the other eight, so exactly one stays checked.
''' FormClosed uses Zoom100.Checked to decide whether the layout is saved. The other zoom handlers
''' follow this pattern with their own factor.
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
  TORMEDOR_Zoom(0.5)
 Catch ex As Exception
  Me.Cursor = Cursors.Default
  System.Windows.Forms.Clipboard.Clear()
  System.Windows.Forms.Clipboard.SetText(ex.Message)
  MsgBox(ex.Message, MsgBoxStyle.Exclamation)
 End Try
End Sub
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
 Catch ex As Exception
  Me.Cursor = Cursors.Default
  System.Windows.Forms.Clipboard.Clear()
  System.Windows.Forms.Clipboard.SetText(ex.Message)
  MsgBox(ex.Message, MsgBoxStyle.Exclamation)
 End Try
End Sub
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
 Catch ex As Exception
  Me.Cursor = Cursors.Default
  System.Windows.Forms.Clipboard.Clear()
  System.Windows.Forms.Clipboard.SetText(ex.Message)
  MsgBox(ex.Message, MsgBoxStyle.Exclamation)
 End Try
End Sub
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
 Catch ex As Exception
  Me.Cursor = Cursors.Default
  System.Windows.Forms.Clipboard.Clear()
  System.Windows.Forms.Clipboard.SetText(ex.Message)
  MsgBox(ex.Message, MsgBoxStyle.Exclamation)
 End Try
End Sub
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
 Catch ex As Exception
  Me.Cursor = Cursors.Default
  System.Windows.Forms.Clipboard.Clear()
  System.Windows.Forms.Clipboard.SetText(ex.Message)
  MsgBox(ex.Message, MsgBoxStyle.Exclamation)
 End Try
End Sub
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
  TORMEDOR_Zoom(1)
 Catch ex As Exception
  Me.Cursor = Cursors.Default
  System.Windows.Forms.Clipboard.Clear()
  System.Windows.Forms.Clipboard.SetText(ex.Message)
  MsgBox(ex.Message, MsgBoxStyle.Exclamation)
 End Try
End Sub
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
 Catch ex As Exception
  Me.Cursor = Cursors.Default
  System.Windows.Forms.Clipboard.Clear()
  System.Windows.Forms.Clipboard.SetText(ex.Message)
  MsgBox(ex.Message, MsgBoxStyle.Exclamation)
 End Try
End Sub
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
 Catch ex As Exception
  Me.Cursor = Cursors.Default
  System.Windows.Forms.Clipboard.Clear()
  System.Windows.Forms.Clipboard.SetText(ex.Message)
  MsgBox(ex.Message, MsgBoxStyle.Exclamation)
 End Try
End Sub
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
  TORMEDOR_Zoom(2)
 Catch ex As Exception
  Me.Cursor = Cursors.Default
  System.Windows.Forms.Clipboard.Clear()
  System.Windows.Forms.Clipboard.SetText(ex.Message)
  MsgBox(ex.Message, MsgBoxStyle.Exclamation)
 End Try
End Sub
#End Region
Private Sub ViewAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewAllToolStripMenuItem.Click
 Try
  ' A False return means the save check failed, so the reload is skipped and the unsaved rows stay
  ' in the grid.
  If Not Verifica_Modifiche_DataBASE() Then Exit Sub
  Application.DoEvents()
  Me.Cursor = Cursors.WaitCursor
  ' Clears every column's filter text before the reload, so the full table appears unfiltered.
  For i As Integer = 0 To C1TrueDBGrid1.Columns.Count - 1
   C1TrueDBGrid1.Columns(i).FilterText = ""
   C1TrueDBGrid1.Columns(i).FilterApplyText = False
  Next
  Dim QRY As String = "SELECT * FROM ZALDENIX_DATI_PARTICELLE_RISERVE "
  Load_DataBASE(QRY)
  Me.Cursor = Cursors.Default
 Catch ex As Exception
 End Try
End Sub
Private Sub ColumnFilterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ColumnFilterToolStripMenuItem.Click
 Try
  ' The new state is the inverse of the current check mark. A checked item turns the per-column
  ' filter drop-downs off, and an unchecked one turns them on. The check mark is set inside the
  ' loop, so with no columns it does not change.
  Dim Filtro_Attivo As Boolean = Not ColumnFilterToolStripMenuItem.Checked
  For i As Integer = 0 To C1TrueDBGrid1.Columns.Count - 1
   If Filtro_Attivo Then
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
  Me.Cursor = Cursors.Default
  Dim objStackTrace As New System.Diagnostics.StackFrame
  Dim objMethodBase As System.Reflection.MethodBase = objStackTrace.GetMethod
  Dim strMsg As String = ex.Message & Chr(13) & Chr(10) & "(" & Me.Name & " - " & objMethodBase.Name & ")"
  MsgBox(strMsg, MsgBoxStyle.Critical, "RalreNo error information ...")
  System.Windows.Forms.Clipboard.Clear()
  System.Windows.Forms.Clipboard.SetText(strMsg)
 End Try
End Sub
Private Sub ExportDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportDataToolStripMenuItem.Click
 Try
  C1TrueDBGrid1.ExportTo()
 Catch ex As Exception
  Me.Cursor = Cursors.Default
  Dim objStackTrace As New System.Diagnostics.StackFrame
  Dim objMethodBase As System.Reflection.MethodBase = objStackTrace.GetMethod
  Dim strMsg As String = ex.Message & Chr(13) & Chr(10) & "(" & Me.Name & " - " & objMethodBase.Name & ")"
  MsgBox(strMsg, MsgBoxStyle.Critical, "RalreNo error information ...")
  System.Windows.Forms.Clipboard.Clear()
  System.Windows.Forms.Clipboard.SetText(strMsg)
 End Try
End Sub
Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
 Try
  Me.Close()
 Catch ex As Exception
  Me.Cursor = Cursors.Default
  Dim objStackTrace As New System.Diagnostics.StackFrame
  Dim objMethodBase As System.Reflection.MethodBase = objStackTrace.GetMethod
  Dim strMsg As String = ex.Message & Chr(13) & Chr(10) & "(" & Me.Name & " - " & objMethodBase.Name & ")"
  MsgBox(strMsg, MsgBoxStyle.Critical, "RalreNo error information ...")
  System.Windows.Forms.Clipboard.Clear()
  System.Windows.Forms.Clipboard.SetText(strMsg)
 End Try
End Sub
Private Sub C1TrueDBGrid1_BeforeColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles C1TrueDBGrid1.BeforeColUpdate
 Try
  ' Any cell edit about to be committed enables the Save button. SaveDBbutton_Click disables it
  ' again after a successful write.
  SaveDBbutton.Enabled = True
 Catch ex As Exception
  Me.Cursor = Cursors.Default
  Dim objStackTrace As New System.Diagnostics.StackFrame
  Dim objMethodBase As System.Reflection.MethodBase = objStackTrace.GetMethod
  Dim strMsg As String = ex.Message & Chr(13) & Chr(10) & "(" & Me.Name & " - " & objMethodBase.Name & ")"
  MsgBox(strMsg, MsgBoxStyle.Critical, "RalreNo error information ...")
  System.Windows.Forms.Clipboard.Clear()
  System.Windows.Forms.Clipboard.SetText(strMsg)
 End Try
End Sub
Private Sub C1TrueDBGrid1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Click
End Sub
''' <summary>
''' F3 searches the current column and F4 searches every column, both with a LIKE pattern the user
''' types, defaulting to the current cell's text. The result is loaded as a new query sorted by the
''' current column.
''' </summary>
Private Sub C1TrueDBGrid1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyDown
 Dim QRY As String
 Dim Ricerca_Testo As String
 Dim Ricerca_Campo As String
 Dim ColInd As Integer
 Try
  ' Not binds tighter than And, so this reads (not Alt) and F3, and Alt+F3 is ignored.
  If Not e.Alt And e.KeyCode = Keys.F3 Then ' solo F3
   If Not Verifica_Modifiche_DataBASE() Then Exit Sub
   Ricerca_Testo = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).Value.ToString
   Ricerca_Campo = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).DataField.ToString
   ColInd = C1TrueDBGrid1.Col
   Dim strInput As String = InputBox("Enter text to search for in the current field." & Chr(13) & Chr(10) & _
  Chr(13) & Chr(10) & "Note: the use of the character '*' is allowed for partial selections: it allows all the characters between one or two parts of a searched text string to be omitted." & Chr(13) & Chr(10) & _
  Chr(13) & Chr(10) & "Digit a single asterisk to reorder the entire table according to the current field." & Chr(13) & Chr(10) & _
  Chr(13) & Chr(10), "Zaldenix Info", Ricerca_Testo)
   ' '*' becomes the OLE DB wildcard '%', so 'ROS*' matches values starting with ROS. A lone '*'
   ' becomes '%', which matches every non-null value, so the table is only re-sorted.
   strInput = Replace(strInput, "*", "%")
   ' InputBox returns an empty string on Cancel, and VB compares Nothing as equal to an empty
   ' string. Cancel or an empty reply therefore ends the search here.
   If strInput = Nothing Then Exit Sub
   ' Doubling single quotes keeps a quote inside the SQL literal: O'BRIEN becomes O''BRIEN.
   strInput = Replace(strInput, "'", "''")
   Me.Cursor = Cursors.WaitCursor
   ' With field CODICE_RISERVA and input A%, this gives: SELECT * FROM
   ' ZALDENIX_DATI_PARTICELLE_RISERVE WHERE [ZALDENIX_DATI_PARTICELLE_RISERVE.CODICE_RISERVA] Like
   ' 'A%' ORDER BY CODICE_RISERVA.
   QRY = "SELECT * FROM ZALDENIX_DATI_PARTICELLE_RISERVE WHERE [ZALDENIX_DATI_PARTICELLE_RISERVE." & Ricerca_Campo & "] Like '" & strInput & "' ORDER BY " & Ricerca_Campo
   Load_DataBASE(QRY)
   ' The reload has just replaced the dataset, so Update_DataBASE finds no changes and writes
   ' nothing here.
   Update_DataBASE()
   Aggiorna_Dati_Griglia()
   Me.Cursor = Cursors.Default
  End If
  If Not e.Alt And e.KeyCode = Keys.F4 Then ' solo F4
   If Not Verifica_Modifiche_DataBASE() Then Exit Sub
   Ricerca_Testo = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).Value.ToString
   Ricerca_Campo = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).DataField.ToString
   ColInd = C1TrueDBGrid1.Col
   Dim strInput As String = InputBox("Enter text to search for all in the fields of table current ." & Chr(13) & Chr(10) & _
  Chr(13) & Chr(10) & "Note: the use of the character '*' is allowed for partial selections: it allows all the characters between one or two parts of a searched text string to be omitted." & Chr(13) & Chr(10) & _
  Chr(13) & Chr(10) & "Digit a single asterisk to reorder the entire table according to the current field." & Chr(13) & Chr(10) & _
  Chr(13) & Chr(10), "Zaldenix Info", Ricerca_Testo)
   strInput = Replace(strInput, "*", "%")
   If strInput = Nothing Then Exit Sub
   strInput = Replace(strInput, "'", "''")
   QRY = "SELECT * FROM ZALDENIX_DATI_PARTICELLE_RISERVE "
   QRY = QRY & "WHERE "
   ' SDL starts as Nothing, and concatenating Nothing with & yields just the other text.
   Dim SDL As String = Nothing
   ' Builds one LIKE clause per grid column, joined by OR. Only the last clause ends in a space
   ' instead of ' OR ', so ORDER BY can follow. With columns A and B and input X%, it gives [..A]
   ' LIKE 'X%' OR [..B] LIKE 'X%' .
   For i As Integer = 0 To C1TrueDBGrid1.Columns.Count - 1
    If i = C1TrueDBGrid1.Columns.Count - 1 Then
     SDL = SDL & "[ZALDENIX_DATI_PARTICELLE_RISERVE." & C1TrueDBGrid1.Columns(i).DataField.ToString & "] LIKE '" & strInput & "' "
    Else
     SDL = SDL & "[ZALDENIX_DATI_PARTICELLE_RISERVE." & C1TrueDBGrid1.Columns(i).DataField.ToString & "] LIKE '" & strInput & "' OR "
    End If
   Next
   QRY = QRY & SDL
   QRY = QRY & "ORDER BY " & Ricerca_Campo
   Load_DataBASE(QRY)
   Update_DataBASE()
   Aggiorna_Dati_Griglia()
  End If
 Catch ex As Exception
  Me.Cursor = Cursors.Default
  Dim objStackTrace As New System.Diagnostics.StackFrame
  Dim objMethodBase As System.Reflection.MethodBase = objStackTrace.GetMethod
  Dim strMsg As String = ex.Message & Chr(13) & Chr(10) & "(" & Me.Name & " - " & objMethodBase.Name & ")"
  MsgBox(strMsg, MsgBoxStyle.Critical, "RalreNo error information ...")
  System.Windows.Forms.Clipboard.Clear()
  System.Windows.Forms.Clipboard.SetText(strMsg)
 End Try
End Sub
Private Sub C1TrueDBGrid1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyUp
 Try
  ' Only navigation keys refresh the cell display; other keys leave it unchanged.
  If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up Or e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.PageDown _
   Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then
   Aggiorna_Dati_Griglia()
  End If
 Catch ex As Exception
  Me.Cursor = Cursors.Default
  Dim objStackTrace As New System.Diagnostics.StackFrame
  Dim objMethodBase As System.Reflection.MethodBase = objStackTrace.GetMethod
  Dim strMsg As String = ex.Message & Chr(13) & Chr(10) & "(" & Me.Name & " - " & objMethodBase.Name & ")"
  MsgBox(strMsg, MsgBoxStyle.Critical, "RalreNo error information ...")
  System.Windows.Forms.Clipboard.Clear()
  System.Windows.Forms.Clipboard.SetText(strMsg)
 End Try
End Sub
Private Sub C1TrueDBGrid1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles C1TrueDBGrid1.MouseClick
 Try
  Aggiorna_Dati_Griglia()
 Catch ex As Exception
  Me.Cursor = Cursors.Default
  Dim objStackTrace As New System.Diagnostics.StackFrame
  Dim objMethodBase As System.Reflection.MethodBase = objStackTrace.GetMethod
  Dim strMsg As String = ex.Message & Chr(13) & Chr(10) & "(" & Me.Name & " - " & objMethodBase.Name & ")"
  MsgBox(strMsg, MsgBoxStyle.Critical, "RalreNo error information ...")
  System.Windows.Forms.Clipboard.Clear()
  System.Windows.Forms.Clipboard.SetText(strMsg)
 End Try
End Sub
''' <summary>
''' Copies the cell text shown on the button to the clipboard.
''' </summary>
Private Sub RibbonButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RibbonButton1.Click
 System.Windows.Forms.Clipboard.Clear()
 System.Windows.Forms.Clipboard.SetText(RibbonButton1.Text)
End Sub
''' <summary>
''' Copies rows from the 2000_DATI_PARTICELLE_RISERVE table of a chosen Access file into the project
''' table, then reloads the grid.
''' </summary>
Private Sub ImportFromXREFToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportFromXREFToolStripMenuItem.Click
 Try
  ' Rows.Count - 1 <> -1 is the same as Rows.Count <> 0, so any displayed row blocks the import.
  If C1TrueDBGrid1.Splits(0).Rows.Count - 1 <> -1 Then
   MsgBox("Importazione possibile solo con base dati vuota ...", MsgBoxStyle.Exclamation, "Zaldenix Info")
   Exit Sub
  End If
  Dim objDlg As New OpenFileDialog
  With objDlg
   .RestoreDirectory = True
   .AddExtension = True
   .ValidateNames = True
   .ShowHelp = True
   .DefaultExt = "accdb"
   .FileName = ""
   .Title = "Open Microsoft database"
   .Filter = "Microsoft db (*.accdb)|*.accdb|All Files (*.*)|*.*"
   .FilterIndex = 1
   .InitialDirectory = My.Settings.User_MYDOCUMENT_DATABASE_FOLDER
  End With
  If objDlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
   Me.Cursor = Cursors.WaitCursor
   Application.DoEvents()
   ' The chosen file becomes the data source through the ACE OLE DB provider, and the connection
   ' string is also kept in the settings.
   My.Settings.TORMEDOR_PRJ_strConn_XREF = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & objDlg.FileName
   Dim TORMEDOR_adesso As DateTime = DateTime.Now()
   ' Each imported row gets today's date as text, with a two-digit day, a two-digit month and a
   ' four-digit year separated by slashes.
   Dim TORMEDOR_data_estrazioni_in_data_unificata_char As String = TORMEDOR_adesso.ToString("dd/MM/yyyy")
   ' The statement runs on the chosen file's connection. FROM reads that file's table, while the
   ' bracketed prefix on INSERT INTO names the project database file built from the settings
   ' folder and file name, so the rows move across in one command. The SELECT columns follow the
   ' INSERT list in order, with the date literal first for DATA_ESTRAZIONEDATI_UTE.
   Dim QRY As String = "INSERT INTO [" & My.Settings.ProjectNAME_FOLDER & "\" & My.Settings.ProjectNAME_ACCDB & ";pwd=DB_PASSWORD_PLACEHOLDER].ZALDENIX_DATI_PARTICELLE_RISERVE " _
                     & "(DATA_ESTRAZIONEDATI_UTE, CODICE_AMMINISTRATIVO, SEZIONE, IDENTIFICATIVO_IMMOBILE, TIPO_IMMOBILE, PROGRESSIVO, TIPO_RECORD, CODICE_RISERVA, PARTITA_ISCRIZIONE_RISERVA ) " _
                     & "SELECT '" & TORMEDOR_data_estrazioni_in_data_unificata_char & "', [2000_DATI_PARTICELLE_RISERVE.CODICE_AMMINISTRATIVO], [2000_DATI_PARTICELLE_RISERVE.SEZIONE], [2000_DATI_PARTICELLE_RISERVE.IDENTIFICATIVO_IMMOBILE], " _
                     & "[2000_DATI_PARTICELLE_RISERVE.TIPO_IMMOBILE], [2000_DATI_PARTICELLE_RISERVE.PROGRESSIVO], [2000_DATI_PARTICELLE_RISERVE.TIPO_RECORD], [2000_DATI_PARTICELLE_RISERVE.CODICE_RISERVA], [2000_DATI_PARTICELLE_RISERVE.PARTITA_ISCRIZIONE_RISERVA] " _
                     & " FROM 2000_DATI_PARTICELLE_RISERVE; "
   Dim connection_XREF As New System.Data.OleDb.OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn_XREF)
   connection_XREF.Open()
   ' Finally closes the import connection even when the INSERT fails. The exception then reaches
   ' the outer handler, and the reload is skipped.
   Try
    Dim CMD As System.Data.OleDb.OleDbCommand
    CMD = New System.Data.OleDb.OleDbCommand(QRY, connection_XREF)
    CMD.ExecuteNonQuery()
   Finally
    connection_XREF.Close()
   End Try
   ' Reloads the full table so the imported rows appear.
   Dim QRY_SEL As String = "SELECT * FROM ZALDENIX_DATI_PARTICELLE_RISERVE "
   Load_DataBASE(QRY_SEL)
   Aggiorna_Dati_Griglia()
   Me.Cursor = Cursors.Default
  End If
 Catch ex As Exception
  Me.Cursor = Cursors.Default
  Dim objStackTrace As New System.Diagnostics.StackFrame
  Dim objMethodBase As System.Reflection.MethodBase = objStackTrace.GetMethod
  Dim strMsg As String = ex.Message & Chr(13) & Chr(10) & "(" & Me.Name & " - " & objMethodBase.Name & ")"
  MsgBox(strMsg, MsgBoxStyle.Critical, "RalreNo error information ...")
  System.Windows.Forms.Clipboard.Clear()
  System.Windows.Forms.Clipboard.SetText(strMsg)
 End Try
End Sub
''' <summary>
''' Performs the same write as Update_DataBASE, then disables the button. If the update throws, the
''' handler shows the error and the button stays enabled with the changes still pending.
''' </summary>
Private Sub SaveDBbutton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveDBbutton.Click
 Try
  Application.DoEvents()
  Me.Cursor = Cursors.WaitCursor
  BindingSource1.EndEdit()
  If Not IsNothing(TORMEDOR_dataset.GetChanges()) Then
   TORMEDOR_dataadapter.AcceptChangesDuringUpdate = True
   TORMEDOR_dataadapter.Update(TORMEDOR_dataset, "ZALDENIX_DATI_PARTICELLE_RISERVE")
   TORMEDOR_dataadapter.UpdateCommand = TORMEDOR_builder.GetUpdateCommand()
  End If
  SaveDBbutton.Enabled = False
  Me.Cursor = Cursors.Default
 Catch ex As Exception
  Me.Cursor = Cursors.Default
  Dim objStackTrace As New System.Diagnostics.StackFrame
  Dim objMethodBase As System.Reflection.MethodBase = objStackTrace.GetMethod
  Dim strMsg As String = ex.Message & Chr(13) & Chr(10) & "(" & Me.Name & " - " & objMethodBase.Name & ")"
  MsgBox(strMsg, MsgBoxStyle.Critical, "RalreNo error information ...")
  System.Windows.Forms.Clipboard.Clear()
  System.Windows.Forms.Clipboard.SetText(strMsg)
 End Try
End Sub
''' <summary>
''' Deletes every row currently shown in the grid, one at a time, saving after each deletion.
''' </summary>
Private Sub DeleteFilteredDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteFilteredDataToolStripMenuItem.Click
 Try
  Application.DoEvents()
  Dim retval As DialogResult = MessageBox.Show("Do you want to delete all filtered data ?", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
  Me.Cursor = Cursors.WaitCursor
  If retval = Windows.Forms.DialogResult.Yes Then
   ' Runs from the last displayed row to the first, so the positions of rows not yet deleted do
   ' not shift. With 3 rows, it deletes row 2, then row 1, then row 0.
   For i As Integer = C1TrueDBGrid1.Splits(0).Rows.Count To 1 Step -1
    C1TrueDBGrid1.Row = i - 1
    C1TrueDBGrid1.Delete()
    ' Saves each deletion at once. SaveDBbutton_Click handles its own errors, so a failed save
    ' shows up only as changes that remain pending, which the next line checks.
    SaveDBbutton_Click(sender, e)
    ' Pending changes after the save mean the write failed, so the loop stops and the remaining
    ' rows are kept.
    If Not IsNothing(TORMEDOR_dataset.Tables("ZALDENIX_DATI_PARTICELLE_RISERVE").GetChanges()) Then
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
  Dim objStackTrace As New System.Diagnostics.StackFrame
  Dim objMethodBase As System.Reflection.MethodBase = objStackTrace.GetMethod
  Dim strMsg As String = ex.Message & Chr(13) & Chr(10) & "(" & Me.Name & " - " & objMethodBase.Name & ")"
  MsgBox(strMsg, MsgBoxStyle.Critical, "RalreNo error information ...")
  System.Windows.Forms.Clipboard.Clear()
  System.Windows.Forms.Clipboard.SetText(strMsg)
 End Try
End Sub
Private Sub BindingNavigatorDeleteItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BindingNavigatorDeleteItem.Click
 SaveDBbutton.Enabled = True
End Sub
Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
 With C1TrueDBGrid1.PrintInfo
  ' The header font is rebuilt from the current font's name and size with Bold added, because a
  ' Font's style cannot be changed in place.
  Dim f As Font = New Font(.PageHeaderStyle.Font.Name, .PageHeaderStyle.Font.Size, FontStyle.Bold)
  .PageHeaderStyle.Font = f
  .PageHeader = "Zaldenix.Evo - Archivio Dati di progetto (ZALDENIX_DATI_PARTICELLE_RISERVE)"
  .RepeatColumnHeaders = True
  .PageFooter = "Page: \p"
  .UseGridColors = False
  .PrintPreview()
 End With
End Sub
''' <summary>
''' On close, offers to save pending edits, saves the grid layout to the XML file read by form Load,
''' and hides the form.
''' </summary>
Private Sub ProDATI_Riserve_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
 Try
  Verifica_Modifiche_DataBASE()
  For i As Integer = 0 To Application.OpenForms.Count - 1
   If Application.OpenForms.Item(i).Name.ToString = "MDIParent1" Then
   End If
  Next
  ' The layout is saved only at 100% zoom. At other zooms the grid holds scaled widths and fonts,
  ' which would become the new base sizes at the next load.
  If Zoom100.Checked Then
   Call C1TrueDBGrid1.SaveLayout(My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER & "\ProDATI_Riserve.xml")
  End If
  Me.Visible = False
 Catch ex As Exception
  Me.Cursor = Cursors.Default
  Dim objStackTrace As New System.Diagnostics.StackFrame
  Dim objMethodBase As System.Reflection.MethodBase = objStackTrace.GetMethod
  Dim strMsg As String = ex.Message & Chr(13) & Chr(10) & "(" & Me.Name & " - " & objMethodBase.Name & ")"
  MsgBox(strMsg, MsgBoxStyle.Critical, "RalreNo error information ...")
  System.Windows.Forms.Clipboard.Clear()
  System.Windows.Forms.Clipboard.SetText(strMsg)
 End Try
End Sub
''' <summary>
''' Loads the saved layout, runs the initial query, sizes the form, then captures the base sizes for
''' zooming. Any error skips the remaining steps, including the data load and the size capture.
''' </summary>
Private Sub ProDATI_Riserve_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
 Dim Widthsingolapagina As Integer
 Dim Wc1t As Integer
 Dim Hc1t As Integer
 Dim QRY As String
 Try
  Application.DoEvents()
  Me.Cursor = Cursors.WaitCursor
  C1TrueDBGrid1.DataSource = BindingSource1
  ' The layout is loaded before the data so that the binding in Load_DataBASE keeps these columns.
  C1TrueDBGrid1.LoadLayout(My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER & "\ProDATI_Riserve.xml")
  C1TrueDBGrid1.PreviewInfo.ZoomFactor = 100
  ' The preview window takes 1/1.25 of the screen: a 1920x1080 screen gives 1536x864.
  C1TrueDBGrid1.PreviewInfo.Size = New System.Drawing.Size(My.Computer.Screen.Bounds.Width / 1.25, My.Computer.Screen.Bounds.Height / 1.25)
  QRY = "SELECT * FROM ZALDENIX_DATI_PARTICELLE_RISERVE "
  Load_DataBASE(QRY)
  Aggiorna_Dati_Griglia()
  ' The size is read before undocking and set again afterwards, so leaving Dock mode does not
  ' change the form's size. The form is then placed at point 0,0.
  Wc1t = Me.Size.Width
  Hc1t = Me.Size.Height
  Me.Dock = DockStyle.None
  Me.Size = New System.Drawing.Size(Wc1t, Hc1t)
  Me.Location = New System.Drawing.Point(0, 0)
  Widthsingolapagina = SystemInformation.PrimaryMonitorSize.Width * 15 / 567 / 2.54
  DimW.Visible = False
  DimH.Visible = False
  C1TrueDBGrid1.VisualStyle = VisualStyle.Custom
  '' Zoom Data
  For Each ColumnMS As C1.Win.C1TrueDBGrid.C1DisplayColumn In C1TrueDBGrid1.Splits(0).DisplayColumns
   ' Base widths are captured once, after the saved layout and the data are loaded, in
   ' DisplayColumns order. TORMEDOR_Zoom reads this list by the same position, so the column set
   ' must not change after this point.
   TORMEDOR_Zoom_colWidths.Add(CSng(ColumnMS.Width))
  Next
  ' Base sizes are read after the layout and data are in place, so zoom factors apply to the saved
  ' layout's sizes. For example, a saved font of 8.25 becomes 12.375 at 150%.
  TORMEDOR_Zoom_rowHeight = C1TrueDBGrid1.RowHeight
  TORMEDOR_Zoom_recSelWidth = C1TrueDBGrid1.RecordSelectorWidth
  TORMEDOR_Zoom_fontSize = C1TrueDBGrid1.Styles("Normal").Font.Size
  Me.Cursor = Cursors.Default
 Catch ex As Exception
  Me.Cursor = Cursors.Default
  Dim objStackTrace As New System.Diagnostics.StackFrame
  Dim objMethodBase As System.Reflection.MethodBase = objStackTrace.GetMethod
  Dim strMsg As String = ex.Message & Chr(13) & Chr(10) & "(" & Me.Name & " - " & objMethodBase.Name & ")"
  MsgBox(strMsg, MsgBoxStyle.Critical, "RalreNo error information ...")
  System.Windows.Forms.Clipboard.Clear()
  System.Windows.Forms.Clipboard.SetText(strMsg)
 End Try
End Sub
End Class
