' Lets the user browse, search, edit, delete, import, zoom, print and export rows of one Access
' table in a C1TrueDBGrid through an OLE DB data adapter. Load_DataBASE is the one read path: it
' runs a SELECT, builds a new dataset, adapter and command builder, and rebinds the grid, so form
' load, View All, the F3 and F4 searches and import all end there. Writes go through the adapter
' kept from the latest load, so a save targets the query that filled the current dataset.
' Verifica_Modifiche_DataBASE runs before each user-driven reload, because a reload drops unsaved
' rows. Zoom works from baseline sizes captured once during form load.
Imports C1.Win.C1TrueDBGrid

''' <summary>
''' Shows ZALDENIX_DATI_PARTICELLE_PORZIONI in the grid through BindingSource1. Edits are held in an
''' in-memory dataset and are written only by Save, or after the prompts on F3, F4, View All and
''' close. Every reload replaces that dataset.
''' </summary>
Public Class ProDATI_Porzioni

    ''' <summary>
    ''' Objects from the latest Load_DataBASE call. The connection is replaced at the start of each
    ''' load, while the dataset, adapter and builder are replaced together only after Fill succeeds.
    ''' Update_DataBASE, Verifica_Modifiche_DataBASE and SaveDBbutton_Click all write through this
    ''' adapter and dataset, so the two must always come from the same load.
    ''' </summary>
    Private TORMEDOR_connection As System.Data.OleDb.OleDbConnection
    Private TORMEDOR_dataadapter As System.Data.OleDb.OleDbDataAdapter
    Private TORMEDOR_dataset As DataSet
    Private TORMEDOR_builder As System.Data.OleDb.OleDbCommandBuilder

    Private TORMEDOR_connection_db2 As System.Data.OleDb.OleDbConnection
    Private TORMEDOR_dataadapter_db2 As System.Data.OleDb.OleDbDataAdapter
    Private TORMEDOR_dataset_db2 As DataSet
    Private TORMEDOR_builder_db2 As System.Data.OleDb.OleDbCommandBuilder

    '### QRY
    Private QRY_STRING_Order As String = Nothing

    '###ZOOM
    Private TORMEDOR_Zoom_rowHeight As Int32
    ''' <summary>
    ''' Baseline sizes, read in ProDATI_Porzioni_Load after the saved layout is applied.
    ''' TORMEDOR_Zoom always multiplies these baselines and never the current sizes, so zooms don't
    ''' compound: a 120-wide column zoomed to 0.5 and then to 2.0 ends at 240, not 120.
    ''' </summary>
    Private TORMEDOR_Zoom_recSelWidth As Int32
    Private TORMEDOR_Zoom_fontSize As Single
    ''' <summary>
    ''' One boxed Single per display column of split 0, in DisplayColumns order. TORMEDOR_Zoom reads
    ''' entry r for display column r.
    ''' </summary>
    Private TORMEDOR_Zoom_colWidths As New ArrayList()

    ''' <summary>
    ''' The query must select from ZALDENIX_DATI_PARTICELLE_PORZIONI, because the fill stores rows
    ''' under that table name and the BindingSource and grid bind to that member. The command
    ''' builder derives the INSERT, UPDATE and DELETE commands from this SELECT, and later saves use
    ''' those commands.
    ''' </summary>
    Public Sub Load_DataBASE(ByVal QRY_STRING As String)
        Try
            ' The query is stored in settings before it runs, so a query that then fails is still
            ' recorded as the last one.
            My.Settings.TORMEDOR_LastQRY = QRY_STRING

            Dim TORMEDOR_Sql_String As String = QRY_STRING

            TORMEDOR_connection = New OleDb.OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()

            ' The fill goes into local objects, and the fields are swapped only after Fill
            ' returns. A failing query, such as a search on a bad column, therefore leaves the
            ' previous dataset bound and still saveable.
            Dim new_dataset As DataSet = New DataSet
            Dim new_dataadapter As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter(TORMEDOR_Sql_String, TORMEDOR_connection)
            Dim new_builder As OleDb.OleDbCommandBuilder = New OleDb.OleDbCommandBuilder(new_dataadapter)
            new_dataadapter.Fill(new_dataset, "ZALDENIX_DATI_PARTICELLE_PORZIONI")
            TORMEDOR_dataset = new_dataset
            TORMEDOR_dataadapter = new_dataadapter
            TORMEDOR_builder = new_builder
            BindingSource1.DataSource = TORMEDOR_dataset
            BindingSource1.DataMember = "ZALDENIX_DATI_PARTICELLE_PORZIONI"

            C1TrueDBGrid1.DataSource = BindingSource1
            C1TrueDBGrid1.SetDataBinding(BindingSource1, "ZALDENIX_DATI_PARTICELLE_PORZIONI", True)

            ' The connection is closed once the rows are in memory. A DataAdapter opens a closed
            ' connection for the length of an Update call and closes it again, so saves work
            ' without keeping it open.
            TORMEDOR_connection.Close()

        Catch ex As Exception
            ' This closes the connection that was opened for this load when Fill or the binding
            ' throws.
            If TORMEDOR_connection IsNot Nothing Then TORMEDOR_connection.Close()
            Me.Cursor = Cursors.Default
            ' A StackFrame built with no arguments describes the method that creates it, so
            ' GetMethod returns this method's name. The message is the exception text followed by
            ' "(form name - method name)". It is shown in a box and also copied to the clipboard.
            ' The other handlers with the same block report their own names in the same way.
            Dim TORMEDOR_st As New StackFrame
            Dim TORMEDOR_sr As System.Reflection.MethodBase = TORMEDOR_st.GetMethod()
            Dim TORMEDOR_Error_Message As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + TORMEDOR_sr.Name + ")"
            MsgBox(TORMEDOR_Error_Message, vbCritical + vbOKOnly, "RalreNo  error information ...")
            Clipboard.Clear()
            Clipboard.SetText(TORMEDOR_Error_Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the current cell through the grid's (row, column) indexer and shows its text on
    ''' RibbonButton1. The row and column labels are 1-based: grid Row 0 and Col 2 display as "Row
    ''' 1" and "Col 3". This runs after loads, mouse clicks and navigation keys so the readout
    ''' follows the cursor.
    ''' </summary>
    Public Sub Aggiorna_Dati_Griglia()
        Try
            RibbonButton1.Text = C1TrueDBGrid1(C1TrueDBGrid1.Row, C1TrueDBGrid1.Col).ToString
            RibbonLabel1.Text = "Row " + CStr(C1TrueDBGrid1.Row + 1)
            RibbonLabel2.Text = "Col " + CStr(C1TrueDBGrid1.Col + 1)

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim TORMEDOR_st As New StackFrame
            Dim TORMEDOR_sr As System.Reflection.MethodBase = TORMEDOR_st.GetMethod()
            Dim TORMEDOR_Error_Message As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + TORMEDOR_sr.Name + ")"
            MsgBox(TORMEDOR_Error_Message, vbCritical + vbOKOnly, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(TORMEDOR_Error_Message)
        End Try
    End Sub

    ''' <summary>
    ''' EndEdit first commits the row being edited in the BindingSource, so that row counts in
    ''' GetChanges. GetChanges returns Nothing when no row is added, modified or deleted, and then
    ''' nothing is written. With AcceptChangesDuringUpdate set, the rows that are written are marked
    ''' unchanged, so an immediate second call finds nothing to do.
    ''' </summary>
    Public Sub Update_DataBASE()
        Try
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor

            BindingSource1.EndEdit()
            If IsNothing(TORMEDOR_dataset.GetChanges) = False Then
                TORMEDOR_dataadapter.AcceptChangesDuringUpdate = True
                TORMEDOR_dataadapter.Update(TORMEDOR_dataset, "ZALDENIX_DATI_PARTICELLE_PORZIONI")
                TORMEDOR_dataadapter.UpdateCommand = TORMEDOR_builder.GetUpdateCommand()
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim TORMEDOR_st As New StackFrame
            Dim TORMEDOR_sr As System.Reflection.MethodBase = TORMEDOR_st.GetMethod()
            Dim TORMEDOR_Error_Message As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + TORMEDOR_sr.Name + ")"
            MsgBox(TORMEDOR_Error_Message, vbCritical + vbOKOnly, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(TORMEDOR_Error_Message)
        End Try
    End Sub

    ''' <summary>
    ''' Prompts only when pending changes exist. Yes writes them. No leaves them in the dataset,
    ''' where the caller's next reload discards them. The result is True in both cases and False
    ''' only when something throws, for example a failed Update. Callers use False to cancel the
    ''' reload, so rows that failed to write stay on screen.
    ''' </summary>
    Public Function Verifica_Modifiche_DataBASE() As Boolean
        Try
            Application.DoEvents()
            BindingSource1.EndEdit()
            If IsNothing(TORMEDOR_dataset.GetChanges) = False Then
                If MessageBox.Show("The database has been modified, do you want to save it ? ", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                    TORMEDOR_dataadapter.AcceptChangesDuringUpdate = True
                    TORMEDOR_dataadapter.Update(TORMEDOR_dataset, "ZALDENIX_DATI_PARTICELLE_PORZIONI")
                    TORMEDOR_dataadapter.UpdateCommand = TORMEDOR_builder.GetUpdateCommand()
                End If
            End If
            Return True
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim TORMEDOR_st As New StackFrame
            Dim TORMEDOR_sr As System.Reflection.MethodBase = TORMEDOR_st.GetMethod()
            Dim TORMEDOR_Error_Message As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + TORMEDOR_sr.Name + ")"
            MsgBox(TORMEDOR_Error_Message, vbCritical + vbOKOnly, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(TORMEDOR_Error_Message)
            Return False
        End Try
    End Function

    Private Sub BasiCOD_Diritti_DragOver(sender As Object, e As DragEventArgs) Handles Me.DragOver

    End Sub

    '############################# ZOOM ###############################
    Private Sub TORMEDOR_Zoom(ByVal pcnt As Single)
        ' Each size is its baseline times pcnt. For example, a 120-wide column at 0.7 becomes 84,
        ' and a 9-point Normal font at 1.5 becomes 13.5 points. A pcnt of 1 restores the load-time
        ' sizes. If split 0 has more display columns than entries in TORMEDOR_Zoom_colWidths, the
        ' ArrayList index throws and the catch below reports it.
        Try
            'set headers and rows to some percent of their normal sizes
            C1TrueDBGrid1.RowHeight = TORMEDOR_Zoom_rowHeight * pcnt
            C1TrueDBGrid1.RecordSelectorWidth = TORMEDOR_Zoom_recSelWidth * pcnt

            'set fonts in styles bound to column objects to some percent of normal size
            C1TrueDBGrid1.Styles("Normal").Font = New Font _
                (C1TrueDBGrid1.Styles("Normal").Font.FontFamily, TORMEDOR_Zoom_fontSize * pcnt)

            'set column widths to some percent of their original width
            'doesn't use optimal fit
            Dim r As Integer
            For r = 0 To C1TrueDBGrid1.Splits(0).DisplayColumns.Count - 1
                C1TrueDBGrid1.Splits(0).DisplayColumns(r).Width = CSng(TORMEDOR_Zoom_colWidths(r)) * pcnt
            Next
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim TORMEDOR_st As New StackFrame
            Dim TORMEDOR_sr As System.Reflection.MethodBase = TORMEDOR_st.GetMethod()
            Dim TORMEDOR_Error_Message As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + TORMEDOR_sr.Name + ")"
            MsgBox(TORMEDOR_Error_Message, vbCritical + vbOKOnly, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(TORMEDOR_Error_Message)
        End Try
    End Sub

    'Zoom50 Click
    Private Sub Zoom50_Click(sender As Object, e As EventArgs) Handles Zoom50.Click
        Try
            ' Each zoom handler ticks its own item and clears the other eight, so exactly one zoom
            ' level is ticked. ProDATI_Porzioni_FormClosed reads Zoom100.Checked to decide whether
            ' to save the layout.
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
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Nothing)
        End Try
    End Sub

    'Zoom60 Click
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
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Nothing)
        End Try
    End Sub

    'Zoom70 Click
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
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Nothing)
        End Try
    End Sub

    'Zoom80 Click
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
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Nothing)
        End Try
    End Sub

    'Zoom90 Click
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
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Nothing)
        End Try
    End Sub

    'Zoom100 Click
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
            ' A factor of 1 puts every size back to the value captured at load, which is the only
            ' state in which closing the form saves the layout.
            TORMEDOR_Zoom(1)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Nothing)
        End Try
    End Sub

    'Zoom120 Click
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
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Nothing)
        End Try
    End Sub

    'Zoom150 Click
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
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Nothing)
        End Try
    End Sub

    'Zoom200 Click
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
            ' A factor of 2.0 doubles every baseline: a 100-wide column becomes 200, and a 9-point
            ' font becomes 18 points.
            TORMEDOR_Zoom(2.0)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Nothing)
        End Try
    End Sub

    Private Sub ViewAllToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewAllToolStripMenuItem.Click
        Try

            ' Verifica_Modifiche_DataBASE returns False only when writing pending changes threw.
            ' Leaving here then keeps those rows instead of replacing them with a fresh load.
            If Not Verifica_Modifiche_DataBASE() Then Exit Sub
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor

            ' Clears the text in each column's grid filter so the reloaded full table isn't still
            ' narrowed by the grid's own filter bar.
            For TORMEDOR_Col = 0 To C1TrueDBGrid1.Columns.Count - 1
                C1TrueDBGrid1.Columns(TORMEDOR_Col).FilterText = ""
                C1TrueDBGrid1.Columns(TORMEDOR_Col).FilterApplyText = CStr(False)
            Next TORMEDOR_Col

            Dim TORMEDOR_Comando As String = "SELECT * FROM ZALDENIX_DATI_PARTICELLE_PORZIONI "

            Load_DataBASE(TORMEDOR_Comando)

            Me.Cursor = Cursors.Default

        Catch ex As Exception

        End Try
    End Sub

    Private Sub ColumnFilterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ColumnFilterToolStripMenuItem.Click
        Try
            ' The upper bound is Count - 1, so a grid with 0 columns gives bound -1 and the loop
            ' body never runs.
            Dim TORMEDOR_COLUMNS_Count As Int32 = C1TrueDBGrid1.Columns.Count - 1
            ' The new state is the opposite of the menu item's current tick. The tick is set
            ' inside the loop, so with no columns it stays unchanged.
            Dim Filtro_Attivo As Boolean = Not ColumnFilterToolStripMenuItem.Checked
            For TORMEDOR_Col = 0 To TORMEDOR_COLUMNS_Count
                If Filtro_Attivo Then
                    C1TrueDBGrid1.Columns(TORMEDOR_Col).FilterDropdown = True
                    C1TrueDBGrid1.Columns(TORMEDOR_Col).FilterMultiSelect = True
                    ColumnFilterToolStripMenuItem.Checked = True
                Else
                    C1TrueDBGrid1.Columns(TORMEDOR_Col).FilterDropdown = False
                    C1TrueDBGrid1.Columns(TORMEDOR_Col).FilterMultiSelect = False
                    ColumnFilterToolStripMenuItem.Checked = False
                End If
            Next
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim TORMEDOR_st As New StackFrame
            Dim TORMEDOR_sr As System.Reflection.MethodBase = TORMEDOR_st.GetMethod()
            Dim TORMEDOR_Error_Message As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + TORMEDOR_sr.Name + ")"
            MsgBox(TORMEDOR_Error_Message, vbCritical + vbOKOnly, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(TORMEDOR_Error_Message)
        End Try
    End Sub

    Private Sub ExportDataToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExportDataToolStripMenuItem.Click
        Try
            C1TrueDBGrid1.ExportTo()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim TORMEDOR_st As New StackFrame
            Dim TORMEDOR_sr As System.Reflection.MethodBase = TORMEDOR_st.GetMethod()
            Dim TORMEDOR_Error_Message As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + TORMEDOR_sr.Name + ")"
            MsgBox(TORMEDOR_Error_Message, vbCritical + vbOKOnly, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(TORMEDOR_Error_Message)
        End Try
    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        Try
            ' Closing raises ProDATI_Porzioni_FormClosed, which runs the save prompt and the
            ' layout save.
            Me.Close()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim TORMEDOR_st As New StackFrame
            Dim TORMEDOR_sr As System.Reflection.MethodBase = TORMEDOR_st.GetMethod()
            Dim TORMEDOR_Error_Message As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + TORMEDOR_sr.Name + ")"
            MsgBox(TORMEDOR_Error_Message, vbCritical + vbOKOnly, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(TORMEDOR_Error_Message)
        End Try
    End Sub

    Private Sub C1TrueDBGrid1_BeforeColUpdate(sender As Object, e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles C1TrueDBGrid1.BeforeColUpdate
        Try
            ' Any cell edit about to be committed enables Save. Only a successful
            ' SaveDBbutton_Click disables it again.
            SaveDBbutton.Enabled = True
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim TORMEDOR_st As New StackFrame
            Dim TORMEDOR_sr As System.Reflection.MethodBase = TORMEDOR_st.GetMethod()
            Dim TORMEDOR_Error_Message As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + TORMEDOR_sr.Name + ")"
            MsgBox(TORMEDOR_Error_Message, vbCritical + vbOKOnly, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(TORMEDOR_Error_Message)
        End Try
    End Sub

    Private Sub C1TrueDBGrid1_Click(sender As Object, e As EventArgs) Handles C1TrueDBGrid1.Click

    End Sub

    Private Sub C1TrueDBGrid1_KeyDown(sender As Object, e As KeyEventArgs) Handles C1TrueDBGrid1.KeyDown
        Try
            Dim TORMEDOR_Filtro As String
            Dim TORMEDOR_Col_Value As String
            Dim TORMEDOR_Col_name As String
            Dim TORMEDOR_Col_Number As Int32
            ' F3 searches the current column only, and F4 searches every column. The two tests are
            ' independent, but one key press can match only one of them.
            If e.Alt = False And e.KeyCode = Keys.F3 Then
                ' Pending edits are offered for saving before the reload replaces the dataset. The
                ' search stops if writing them failed.
                If Not Verifica_Modifiche_DataBASE() Then Exit Sub
                'Ricerca
                TORMEDOR_Col_Value = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).Value.ToString
                TORMEDOR_Col_name = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).DataField.ToString
                TORMEDOR_Col_Number = C1TrueDBGrid1.Col
                TORMEDOR_Filtro = InputBox("Enter text to search for in the current field." + vbCrLf +
                                      vbCrLf + "Note: the use of the character '*' is allowed for partial selections: it allows all the characters between one or two parts of a searched text string to be omitted." + vbCrLf +
                                      vbCrLf + "Digit a single asterisk to reorder the entire table according to the current field." + vbCrLf + vbCrLf,
                                      "Zaldenix Info",
                                      TORMEDOR_Col_Value)
                ' Asterisks become the Access LIKE wildcard %: "ro*a" turns into "ro%a". A single
                ' "*" becomes "%", which matches every non-null value, so the whole table returns
                ' ordered by the current field. Rows where that field is Null still drop out,
                ' because a Null never satisfies LIKE.
                TORMEDOR_Filtro = Microsoft.VisualBasic.Replace(TORMEDOR_Filtro, "*", "%")
                ' VB's string = treats Nothing and "" as equal, so both Cancel and an empty answer
                ' leave here before any query runs.
                If TORMEDOR_Filtro = Nothing Then
                    Exit Sub
                End If
                'RICERCA
                Me.Cursor = Cursors.WaitCursor
                'refresh db
                Dim TORMEDOR_Comando As String = "SELECT * FROM ZALDENIX_DATI_PARTICELLE_PORZIONI " +
                "WHERE [ZALDENIX_DATI_PARTICELLE_PORZIONI." + TORMEDOR_Col_name + "] Like '" + Microsoft.VisualBasic.Replace(TORMEDOR_Filtro, "'", "''") + "' " +
                "ORDER BY " + TORMEDOR_Col_name

                ' The search text has each single quote doubled, so D'ARCO is sent as 'D''ARCO'
                ' and stays one literal. The column name goes inside brackets as table.column, and
                ' the result is ordered by that column.
                Load_DataBASE(TORMEDOR_Comando)
                Update_DataBASE()
                ' The reload moves the current cell, so the ribbon readout is refreshed to match
                ' it.
                Aggiorna_Dati_Griglia()

                Me.Cursor = Cursors.Default
            End If
            If e.Alt = False And e.KeyCode = Keys.F4 Then
                If Not Verifica_Modifiche_DataBASE() Then Exit Sub
                'Ricerca
                TORMEDOR_Col_Value = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).Value.ToString
                TORMEDOR_Col_name = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).DataField.ToString
                TORMEDOR_Col_Number = C1TrueDBGrid1.Col
                ' Same steps as F3, except the pattern is tested against every grid column. The
                ' results are still ordered by the column the cursor was on.
                TORMEDOR_Filtro = InputBox("Enter text to search for all in the fields of table current ." + vbCrLf +
                                      vbCrLf + "Note: the use of the character '*' is allowed for partial selections: it allows all the characters between one or two parts of a searched text string to be omitted." + vbCrLf +
                                      vbCrLf + "Digit a single asterisk to reorder the entire table according to the current field." + vbCrLf + vbCrLf,
                                      "Zaldenix Info",
                                      TORMEDOR_Col_Value)
                TORMEDOR_Filtro = Microsoft.VisualBasic.Replace(TORMEDOR_Filtro, "*", "%")
                If TORMEDOR_Filtro = Nothing Then
                    Exit Sub
                End If
                'RICERCA
                'refresh db
                Dim TORMEDOR_Comando As String = "SELECT * FROM ZALDENIX_DATI_PARTICELLE_PORZIONI "
                TORMEDOR_Comando = TORMEDOR_Comando + "WHERE "
                Dim TORMEDOR_String_Colum_AND As String = Nothing
                ' Builds an OR chain over all grid columns, with no trailing OR after the last
                ' one. With columns A, B and C and pattern x%, the result is [T.A] LIKE 'x%' OR
                ' [T.B] LIKE 'x%' OR [T.C] LIKE 'x%', so a row matches when any one field matches.
                ' The accumulator starts as Nothing, which + treats as an empty string.
                For TORMEDOR_Col = 0 To C1TrueDBGrid1.Columns.Count - 1
                    If TORMEDOR_Col = C1TrueDBGrid1.Columns.Count - 1 Then
                        TORMEDOR_String_Colum_AND = TORMEDOR_String_Colum_AND + "[ZALDENIX_DATI_PARTICELLE_PORZIONI." + C1TrueDBGrid1.Columns(TORMEDOR_Col).DataField.ToString + "] LIKE '" + Microsoft.VisualBasic.Replace(TORMEDOR_Filtro, "'", "''") + "' "
                    Else
                        TORMEDOR_String_Colum_AND = TORMEDOR_String_Colum_AND + "[ZALDENIX_DATI_PARTICELLE_PORZIONI." + C1TrueDBGrid1.Columns(TORMEDOR_Col).DataField.ToString + "] LIKE '" + Microsoft.VisualBasic.Replace(TORMEDOR_Filtro, "'", "''") + "' OR "
                    End If
                Next TORMEDOR_Col
                TORMEDOR_Comando = TORMEDOR_Comando + TORMEDOR_String_Colum_AND + "ORDER BY " + TORMEDOR_Col_name

                Load_DataBASE(TORMEDOR_Comando)
                Update_DataBASE()
                Aggiorna_Dati_Griglia()
            End If

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim TORMEDOR_st As New StackFrame
            Dim TORMEDOR_sr As System.Reflection.MethodBase = TORMEDOR_st.GetMethod()
            Dim TORMEDOR_Error_Message As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + TORMEDOR_sr.Name + ")"
            MsgBox(TORMEDOR_Error_Message, vbCritical + vbOKOnly, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(TORMEDOR_Error_Message)
        End Try
    End Sub

    Private Sub C1TrueDBGrid1_KeyUp(sender As Object, e As KeyEventArgs) Handles C1TrueDBGrid1.KeyUp
        Try
            ' By KeyUp the grid has already processed the key's move, so the readout shows the
            ' cell the cursor landed on.
            If e.KeyCode = Keys.Down Or
               e.KeyCode = Keys.Up Or
               e.KeyCode = Keys.PageUp Or
               e.KeyCode = Keys.PageDown Or
               e.KeyCode = Keys.Left Or
               e.KeyCode = Keys.Right Or
               e.KeyCode = Keys.Home Or
               e.KeyCode = Keys.End Then
                Aggiorna_Dati_Griglia()
            End If

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim TORMEDOR_st As New StackFrame
            Dim TORMEDOR_sr As System.Reflection.MethodBase = TORMEDOR_st.GetMethod()
            Dim TORMEDOR_Error_Message As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + TORMEDOR_sr.Name + ")"
            MsgBox(TORMEDOR_Error_Message, vbCritical + vbOKOnly, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(TORMEDOR_Error_Message)
        End Try
    End Sub

    Private Sub C1TrueDBGrid1_MouseClick(sender As Object, e As MouseEventArgs) Handles C1TrueDBGrid1.MouseClick
        Try
            ' A mouse click can change the current cell, so the row, column and value readout is
            ' refreshed.
            Aggiorna_Dati_Griglia()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim TORMEDOR_st As New StackFrame
            Dim TORMEDOR_sr As System.Reflection.MethodBase = TORMEDOR_st.GetMethod()
            Dim TORMEDOR_Error_Message As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + TORMEDOR_sr.Name + ")"
            MsgBox(TORMEDOR_Error_Message, vbCritical + vbOKOnly, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(TORMEDOR_Error_Message)
        End Try
    End Sub

    Private Sub RibbonButton1_Click(sender As Object, e As EventArgs) Handles RibbonButton1.Click
        ' Copies the displayed cell text. Clipboard.SetText rejects an empty string, so this call
        ' throws when the current cell's text is empty.
        Clipboard.Clear()
        Clipboard.SetText(RibbonButton1.Text)
    End Sub

    Private Sub ImportFromXREFToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportFromXREFToolStripMenuItem.Click
        Try
            ' Rows.Count - 1 <> -1 is the same test as Rows.Count <> 0. The count comes from the
            ' rows the grid shows, so a search that returned no rows also passes this test.
            If C1TrueDBGrid1.Splits(0).Rows.Count - 1 <> -1 Then
                MsgBox("Importazione possibile solo con base dati vuota ...", vbExclamation + vbOKOnly, "Zaldenix Info")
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
            openFileDialog1.Filter = "Microsoft db (*.accdb)|*.accdb|" + "All Files (*.*)|*.*"
            openFileDialog1.FilterIndex = 1
            openFileDialog1.InitialDirectory = My.Settings.User_MYDOCUMENT_DATABASE_FOLDER
            If (openFileDialog1.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK) Then
                Me.Cursor = Cursors.WaitCursor
                Application.DoEvents()

                ' The chosen file's connection string is kept in settings. The INSERT runs on that
                ' file's connection: it reads 2000_DATI_PARTICELLE_PORZIONI locally and writes
                ' into the project database, which is named through Access's bracketed
                ' external-database syntax.
                My.Settings.TORMEDOR_PRJ_strConn_XREF = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" + openFileDialog1.FileName

                ' Every imported row gets the same extraction value: the current day as
                ' day/month/year text.
                Dim Oggi As DateTime = DateTime.Now
                Dim Data As String = Oggi.ToString("dd/MM/yyyy")
                ' Targets and sources pair up by position, 13 of each. Two source names differ
                ' from their targets: SUP_CLASSE feeds CLASSE, and CENTIARE feeds SUP_CENTIARE.
                Dim TORMEDOR_Comand As String = "INSERT INTO [" + My.Settings.ProjectNAME_FOLDER + "\" + My.Settings.ProjectNAME_ACCDB + ";pwd=YOUR_DB_PASSWORD].ZALDENIX_DATI_PARTICELLE_PORZIONI " +
                                    "(DATA_ESTRAZIONEDATI_UTE, CODICE_AMMINISTRATIVO, SEZIONE, IDENTIFICATIVO_IMMOBILE, TIPO_IMMOBILE, PROGRESSIVO, TIPO_RECORD, IDENTIFICATIVO_PORZIONE, QUALITA, CLASSE, SUP_ETTARI, SUP_ARE, SUP_CENTIARE) " +
                                    "SELECT '" + Data + "', " +
                                    "[2000_DATI_PARTICELLE_PORZIONI.CODICE_AMMINISTRATIVO], " +
                                    "[2000_DATI_PARTICELLE_PORZIONI.SEZIONE], " +
                                    "[2000_DATI_PARTICELLE_PORZIONI.IDENTIFICATIVO_IMMOBILE], " +
                                    "[2000_DATI_PARTICELLE_PORZIONI.TIPO_IMMOBILE], " +
                                    "[2000_DATI_PARTICELLE_PORZIONI.PROGRESSIVO], " +
                                    "[2000_DATI_PARTICELLE_PORZIONI.TIPO_RECORD], " +
                                    "[2000_DATI_PARTICELLE_PORZIONI.IDENTIFICATIVO_PORZIONE], " +
                                    "[2000_DATI_PARTICELLE_PORZIONI.QUALITA], " +
                                    " [2000_DATI_PARTICELLE_PORZIONI.SUP_CLASSE], " +
                                    "[2000_DATI_PARTICELLE_PORZIONI.SUP_ETTARI], " +
                                    "[2000_DATI_PARTICELLE_PORZIONI.SUP_ARE], " +
                                    "[2000_DATI_PARTICELLE_PORZIONI.CENTIARE]" +
                                    "FROM 2000_DATI_PARTICELLE_PORZIONI; "

                Dim TORMEDOR_connectionStringDB = New System.Data.OleDb.OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn_XREF)
                TORMEDOR_connectionStringDB.Open()
                ' Finally closes the file connection even when the INSERT throws. The outer Catch
                ' then reports the error.
                Try
                    Dim TORMEDOR_command_update_command As System.Data.OleDb.OleDbCommand
                    TORMEDOR_command_update_command = New System.Data.OleDb.OleDbCommand(TORMEDOR_Comand, TORMEDOR_connectionStringDB)
                    TORMEDOR_command_update_command.ExecuteNonQuery()
                Finally
                    TORMEDOR_connectionStringDB.Close()
                End Try

                Dim TORMEDOR_Comando As String = "SELECT * FROM ZALDENIX_DATI_PARTICELLE_PORZIONI "

                ' The whole table is reloaded so the imported rows appear in the grid. The readout
                ' is refreshed afterwards.
                Load_DataBASE(TORMEDOR_Comando)
                Aggiorna_Dati_Griglia()
                Me.Cursor = Cursors.Default
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim TORMEDOR_st As New StackFrame
            Dim TORMEDOR_sr As System.Reflection.MethodBase = TORMEDOR_st.GetMethod()
            Dim TORMEDOR_Error_Message As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + TORMEDOR_sr.Name + ")"
            MsgBox(TORMEDOR_Error_Message, vbCritical + vbOKOnly, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(TORMEDOR_Error_Message)
        End Try
    End Sub

    '#################################
    Private Sub SaveDBbutton_Click(sender As Object, e As EventArgs) Handles SaveDBbutton.Click
        ' Same write as Update_DataBASE, but the Save button is disabled afterwards. If Update
        ' throws, control jumps past that line, so the button stays enabled and the changes stay
        ' pending.
        Try
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor

            BindingSource1.EndEdit()
            If IsNothing(TORMEDOR_dataset.GetChanges) = False Then
                TORMEDOR_dataadapter.AcceptChangesDuringUpdate = True
                TORMEDOR_dataadapter.Update(TORMEDOR_dataset, "ZALDENIX_DATI_PARTICELLE_PORZIONI")
                TORMEDOR_dataadapter.UpdateCommand = TORMEDOR_builder.GetUpdateCommand()
            End If

            SaveDBbutton.Enabled = False
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim TORMEDOR_st As New StackFrame
            Dim TORMEDOR_sr As System.Reflection.MethodBase = TORMEDOR_st.GetMethod()
            Dim TORMEDOR_Error_Message As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + TORMEDOR_sr.Name + ")"
            MsgBox(TORMEDOR_Error_Message, vbCritical + vbOKOnly, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(TORMEDOR_Error_Message)
        End Try
    End Sub

    Private Sub DeleteFilteredDataToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteFilteredDataToolStripMenuItem.Click
        Try
            Application.DoEvents()
            Dim TORMEDOR_Rispondi As DialogResult = MessageBox.Show("Do you want to delete all filtered data ?",
                              "Zaldenix Info",
                              MessageBoxButtons.YesNo,
                              MessageBoxIcon.Question,
                              MessageBoxDefaultButton.Button2)

            Me.Cursor = Cursors.WaitCursor
            If TORMEDOR_Rispondi = Windows.Forms.DialogResult.Yes Then
                ' Walks the visible rows from last to first, so each deletion doesn't shift rows
                ' not yet visited. The bounds are fixed when the loop starts. With three visible
                ' rows, the indexes run 2, 1, 0.
                For TORMEDOR_Row_numer = C1TrueDBGrid1.Splits(0).Rows.Count - 1 To 0 Step -1
                    C1TrueDBGrid1.Row = TORMEDOR_Row_numer
                    C1TrueDBGrid1.Delete()
                    ' Each deletion is written at once. SaveDBbutton_Click handles its own errors,
                    ' so a failed write shows up here only as changes still pending, and the loop
                    ' stops there. If row 1 fails, row 0 is left untouched.
                    Call SaveDBbutton_Click(sender, e)
                    If Not IsNothing(TORMEDOR_dataset.Tables("ZALDENIX_DATI_PARTICELLE_PORZIONI").GetChanges()) Then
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
            Dim TORMEDOR_st As New StackFrame
            Dim TORMEDOR_sr As System.Reflection.MethodBase = TORMEDOR_st.GetMethod()
            Dim TORMEDOR_Error_Message As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + TORMEDOR_sr.Name + ")"
            MsgBox(TORMEDOR_Error_Message, vbCritical + vbOKOnly, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(TORMEDOR_Error_Message)
        End Try
    End Sub

    Private Sub BindingNavigatorDeleteItem_Click(sender As Object, e As EventArgs) Handles BindingNavigatorDeleteItem.Click
        ' A delete from the navigator changes the dataset without raising BeforeColUpdate, so Save
        ' is enabled here.
        SaveDBbutton.Enabled = True
    End Sub

    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripButton3.Click
        With C1TrueDBGrid1.PrintInfo
            ' Make the page header bold
            Dim fnt As System.Drawing.Font
            ' Font objects are immutable, so the header font is rebuilt with the same name and
            ' size but in bold.
            fnt = New Font(.PageHeaderStyle.Font.Name,
                           .PageHeaderStyle.Font.Size,
                           FontStyle.Bold)
            .PageHeaderStyle.Font = fnt

            .PageHeader = "Zaldenix.Evo - Archivio Dati di progetto (ZALDENIX_DATI_PARTICELLE_PORZIONI)"

            ' Repeat column headers on each page of a long table
            .RepeatColumnHeaders = True

            ' Set the page footer to "Page: \p",
            ' which shows the current page number
            .PageFooter = "Page: \p"

            .UseGridColors = False 'Background Gray Color

            ' The preview opens in the window size set on PreviewInfo during form load.
            .PrintPreview()
        End With
    End Sub

    Private Sub ProDATI_Porzioni_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' The result is ignored because the form closes either way. Answering No at the prompt
            ' discards the edits.
            Verifica_Modifiche_DataBASE()
            For TORMEDOR_COUNT_FORM = 0 To Application.OpenForms.Count - 1
                If Application.OpenForms(TORMEDOR_COUNT_FORM).Name.ToString = "MDIParent1" Then
                End If
            Next TORMEDOR_COUNT_FORM
            ' The layout is saved only at 100%, so the XML holds unscaled sizes. Load reads them
            ' back as the zoom baseline. A save at 50% would store a 120-wide column as 60, and
            ' 100% would then mean 60.
            If Zoom100.Checked = True Then
                C1TrueDBGrid1.SaveLayout(My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER + "\" + "ProDATI_Porzioni.xml")
            End If
            Me.Visible = False
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim TORMEDOR_st As New StackFrame
            Dim TORMEDOR_sr As System.Reflection.MethodBase = TORMEDOR_st.GetMethod()
            Dim TORMEDOR_Error_Message As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + TORMEDOR_sr.Name + ")"
            MsgBox(TORMEDOR_Error_Message, vbCritical + vbOKOnly, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(TORMEDOR_Error_Message)
        End Try
    End Sub

    Private Sub ProDATI_Porzioni_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
            '#### Grid start
            C1TrueDBGrid1.DataSource = BindingSource1
            ' The saved layout is applied before the data is bound and before the zoom baseline is
            ' captured.
            C1TrueDBGrid1.LoadLayout(My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER + "\" + "ProDATI_Porzioni.xml")
            C1TrueDBGrid1.PreviewInfo.ZoomFactor = 100 'Set ZOOM
            ' The preview is sized to the screen divided by 1.25, so 2560 x 1440 becomes 2048 x
            ' 1152. The Double results are narrowed to Int32 by the Size constructor.
            C1TrueDBGrid1.PreviewInfo.Size = New System.Drawing.Size(My.Computer.Screen.Bounds.Width / 1.25, My.Computer.Screen.Bounds.Height / 1.25) '####  PrintPreview / (2560 x 1440) 16/9
            '################### DB Start ####################
            Dim TORMEDOR_Comando As String = "SELECT * FROM ZALDENIX_DATI_PARTICELLE_PORZIONI "
            Load_DataBASE(TORMEDOR_Comando)

            Aggiorna_Dati_Griglia()
            '################### Form Start ####################
            'INIT ALWAYS A WINDOWS TOOLWINDOW
            Dim TORMEDOR_Dimensioni As Size
            Dim TORMEDOR_Larghezza As Int32
            Dim TORMEDOR_Altezza As Int32
            ' Reads the designer size, undocks the form, restores that same size and places the
            ' form at (0, 0). This way the form keeps its size instead of taking the docked
            ' bounds.
            TORMEDOR_Dimensioni = Me.Size
            TORMEDOR_Larghezza = TORMEDOR_Dimensioni.Width
            TORMEDOR_Dimensioni = Me.Size
            TORMEDOR_Altezza = TORMEDOR_Dimensioni.Height
            Me.Dock = DockStyle.None
            Me.Size = New System.Drawing.Size(TORMEDOR_Larghezza, TORMEDOR_Altezza)
            Me.Location = New Point(0, 0)
            Dim TORMEDOR_Form_Width As Int32 = SystemInformation.PrimaryMonitorSize.Width
            '####
            Dim TORMEDOR_Larghezza_Form_Documenti As Int32 = (TORMEDOR_Form_Width * 15 / 567) / 2.54

            DimW.Visible = False
            DimH.Visible = False

            C1TrueDBGrid1.VisualStyle = VisualStyle.Custom     '<<<<<<---- ### VERY IMPORTANT

            '###ZOOM
            ' enumerate columns collection and save default widths 
            Dim tdc As C1DisplayColumn
            ' The baseline is captured after the layout and the data binding. Zoom levels
            ' therefore scale the user's saved widths, row height and Normal font size.
            For Each tdc In C1TrueDBGrid1.Splits(0).DisplayColumns
                TORMEDOR_Zoom_colWidths.Add(CType(tdc.Width, Single))
            Next
            TORMEDOR_Zoom_rowHeight = C1TrueDBGrid1.RowHeight
            TORMEDOR_Zoom_recSelWidth = C1TrueDBGrid1.RecordSelectorWidth
            TORMEDOR_Zoom_fontSize = C1TrueDBGrid1.Styles("Normal").Font.Size
            '###ZOOM
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim TORMEDOR_st As New StackFrame
            Dim TORMEDOR_sr As System.Reflection.MethodBase = TORMEDOR_st.GetMethod()
            Dim TORMEDOR_Error_Message As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + TORMEDOR_sr.Name + ")"
            MsgBox(TORMEDOR_Error_Message, vbCritical + vbOKOnly, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(TORMEDOR_Error_Message)
        End Try
    End Sub

End Class
