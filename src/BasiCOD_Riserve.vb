''' <summary>
''' Shows and edits the rows of the 2000_CODICI_RISERVE table in a grid. Load_DataBASE fills a
''' DataSet through an OleDb adapter and command builder, then binds it to the grid through
''' BindingSource1. Update_DataBASE, Verifica_Modifiche_DataBASE and the save button send pending
''' row changes back through the same adapter. The F3/F4 searches, View All and the import each
''' build a SELECT and reload. Before a search or View All reload, the user is asked whether to save
''' pending edits. Zoom items rescale the grid from base sizes captured at the end of Load, and
''' closing the form saves the grid layout that Load reads back next time.
''' </summary>
Public Class BasiCOD_Riserve
    ''' <summary>
    ''' Connection, adapter, dataset and builder are replaced as a set on each successful
    ''' Load_DataBASE. The save paths use the adapter and dataset from the latest load, so the four
    ''' must stay paired.
    ''' </summary>
    Dim TORMEDOR_connection As OleDb.OleDbConnection
    Dim TORMEDOR_dataadapter As OleDb.OleDbDataAdapter
    Dim TORMEDOR_dataset As DataSet
    Dim TORMEDOR_builder As OleDb.OleDbCommandBuilder

    Dim TORMEDOR_connection_db2 As OleDb.OleDbConnection
    Dim TORMEDOR_dataadapter_db2 As OleDb.OleDbDataAdapter
    Dim TORMEDOR_dataset_db2 As DataSet
    Dim TORMEDOR_builder_db2 As OleDb.OleDbCommandBuilder

    Dim QRY_STRING_Order As String = Nothing

    ''' <summary>
    ''' Runs the given SELECT and rebinds the grid to its result. The query is stored in settings
    ''' before anything else, so it is recorded even if the load then fails. Errors are shown in a
    ''' message box and copied to the clipboard but not rethrown, so callers carry on after a failed
    ''' load.
    ''' </summary>
    Public Sub Load_DataBASE(ByVal QRY_STRING As String)
        Try
            My.Settings.TORMEDOR_LastQRY = QRY_STRING
            TORMEDOR_connection = New System.Data.OleDb.OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            ' Dataset, adapter and builder are built in locals and copied to the fields only after
            ' Fill succeeds. A failing query therefore leaves the previous data and adapter in
            ' place.
            Dim new_dataset As DataSet = New DataSet
            Dim new_dataadapter As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter(QRY_STRING, TORMEDOR_connection)
            ' The builder derives INSERT, UPDATE and DELETE commands for the adapter from the
            ' SELECT, which is what lets the later Update calls write grid edits back.
            Dim new_builder As OleDb.OleDbCommandBuilder = New OleDb.OleDbCommandBuilder(new_dataadapter)
            ' The table name given here must match the one used by every Update call, by
            ' GetChanges in the delete loop and by the DataMember below.
            new_dataadapter.Fill(new_dataset, "2000_CODICI_RISERVE")
            TORMEDOR_dataset = new_dataset
            TORMEDOR_dataadapter = new_dataadapter
            TORMEDOR_builder = new_builder
            BindingSource1.DataSource = TORMEDOR_dataset
            BindingSource1.DataMember = "2000_CODICI_RISERVE"
            C1TrueDBGrid1.DataSource = BindingSource1
            ' The third argument keeps the grid's current column setup, including the one loaded
            ' from the layout file, rather than rebuilding the columns from the new table.
            C1TrueDBGrid1.SetDataBinding(BindingSource1, "2000_CODICI_RISERVE", True)
            ' The data now lives in the disconnected DataSet, so the connection can close right
            ' after the fill; the adapter opens it again for Update.
            TORMEDOR_connection.Close()
        Catch ex As Exception
            ' Closes the connection if it was created before the failure, so a failed query does
            ' not leave it open.
            If TORMEDOR_connection IsNot Nothing Then TORMEDOR_connection.Close()
            Me.Cursor = Cursors.Default
            ' StackFrame with no arguments describes the method it is created in. The message thus
            ' ends with the form name and the method, as in "(BasiCOD_Riserve - Load_DataBASE)",
            ' and the same block repeats in the handlers below.
            Dim st As New StackFrame
            Dim mb As System.Reflection.MethodBase = st.GetMethod
            Dim msg As String = ex.Message + ControlChars.CrLf + "(" + Me.Name + " - " + mb.Name + ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo  error information ...")
            ' The full message also goes on the clipboard so it can be pasted elsewhere.
            Clipboard.Clear() : Clipboard.SetText(msg)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the current cell's value on RibbonButton1 and the row and column as 1-based numbers.
    ''' Grid Row and Col are 0-based, so the first cell shows "Row 1" and "Col 1".
    ''' </summary>
    Public Sub Aggiorna_Dati_Griglia()
        Try
            RibbonButton1.Text = C1TrueDBGrid1(C1TrueDBGrid1.Row, C1TrueDBGrid1.Col).ToString
            RibbonLabel1.Text = "Row " & C1TrueDBGrid1.Row + 1
            RibbonLabel2.Text = "Col " & C1TrueDBGrid1.Col + 1
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim mb As System.Reflection.MethodBase = st.GetMethod
            Dim msg As String = ex.Message + ControlChars.CrLf + "(" + Me.Name + " - " + mb.Name + ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear() : Clipboard.SetText(msg)
        End Try
    End Sub

    ''' <summary>
    ''' Saves pending edits without asking.
    ''' </summary>
    Public Sub Update_DataBASE()
        Try
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
            ' EndEdit commits the edit still open on the current row. Without it, that row would
            ' not yet appear in GetChanges and would be left out of the save.
            BindingSource1.EndEdit()
            ' GetChanges returns Nothing when no row is added, changed or deleted, so Update runs
            ' only when there is something to write.
            If Not IsNothing(TORMEDOR_dataset.GetChanges) Then
                ' With AcceptChangesDuringUpdate each row is marked unchanged once written. A
                ' later GetChanges then returns Nothing, and the same edits are not sent twice.
                TORMEDOR_dataadapter.AcceptChangesDuringUpdate = True
                TORMEDOR_dataadapter.Update(TORMEDOR_dataset, "2000_CODICI_RISERVE")
                TORMEDOR_dataadapter.UpdateCommand = TORMEDOR_builder.GetUpdateCommand
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim mb As System.Reflection.MethodBase = st.GetMethod
            Dim msg As String = ex.Message + ControlChars.CrLf + "(" + Me.Name + " - " + mb.Name + ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear() : Clipboard.SetText(msg)
        End Try
    End Sub

    ''' <summary>
    ''' Asks before saving pending edits. It returns True when there was nothing to save, when the
    ''' user saved and when the user declined; only an exception returns False. Callers use False to
    ''' abort a reload. After a decline the edits stay pending, and the caller's reload replaces the
    ''' DataSet that holds them.
    ''' </summary>
    Public Function Verifica_Modifiche_DataBASE() As Boolean
        Try
            Application.DoEvents()
            ' Commits the open row edit first, so a change still being typed counts as modified.
            BindingSource1.EndEdit()
            If Not IsNothing(TORMEDOR_dataset.GetChanges) Then
                ' Button1, Yes, is the default, so pressing Enter saves.
                If MessageBox.Show("The database has been modified, do you want to save it ? ", "Zaldenix Info", _
                                                  MessageBoxButtons.YesNo, _
                                                  MessageBoxIcon.Question, _
                                                  MessageBoxDefaultButton.Button1) _
                                                  = Windows.Forms.DialogResult.Yes Then
                    TORMEDOR_dataadapter.AcceptChangesDuringUpdate = True
                    TORMEDOR_dataadapter.Update(TORMEDOR_dataset, "2000_CODICI_RISERVE")
                    TORMEDOR_dataadapter.UpdateCommand = TORMEDOR_builder.GetUpdateCommand
                End If
            End If
            Return True
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim mb As System.Reflection.MethodBase = st.GetMethod
            Dim msg As String = ex.Message + ControlChars.CrLf + "(" + Me.Name + " - " + mb.Name + ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear() : Clipboard.SetText(msg)
            Return False
        End Try
    End Function

    Private Sub BasiCOD_Diritti_DragOver(ByVal sender As Object, _
                                       ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragOver
    End Sub

    ''' <summary>
    ''' Sizes at 100% zoom, captured in Load; TORMEDOR_Zoom always scales from these.
    ''' </summary>
    Dim TORMEDOR_Zoom_rowHeight As Integer
    Dim TORMEDOR_Zoom_recSelWidth As Integer
    Dim TORMEDOR_Zoom_fontSize As Single
    ''' <summary>
    ''' Holds each display column's width at 100% as a Single, in split-0 column order. Load appends
    ''' to it, so it is filled once per form load.
    ''' </summary>
    Dim TORMEDOR_Zoom_colWidths As New ArrayList
    ''' <summary>
    ''' Multiplies each base size by pcnt. With pcnt 1.5, a base row height of 20 becomes 30 and a
    ''' 9-point font becomes 13.5. Because it always scales from the stored base and not from the
    ''' current size, zooms do not compound: 50% then 200% ends at 200% of the base. Integer
    ''' properties get the product rounded by the implicit conversion.
    ''' </summary>
    Private Sub TORMEDOR_Zoom(ByVal pcnt As Single)
        Try
            C1TrueDBGrid1.RowHeight = TORMEDOR_Zoom_rowHeight * pcnt
            C1TrueDBGrid1.RecordSelectorWidth = TORMEDOR_Zoom_recSelWidth * pcnt
            ' A new Font is built from the same family at the scaled size, because an existing
            ' Font's size cannot be changed in place.
            C1TrueDBGrid1.Styles("Normal").Font = _
                New Font(C1TrueDBGrid1.Styles("Normal").Font.FontFamily, TORMEDOR_Zoom_fontSize * pcnt)
            Dim i As Integer
            ' Widths are matched to columns by position, so this relies on the display columns
            ' being the same ones, in the same order, as those captured in Load.
            For i = 0 To C1TrueDBGrid1.Splits(0).DisplayColumns.Count - 1
                C1TrueDBGrid1.Splits(0).DisplayColumns(i).Width = _
                    CSng(TORMEDOR_Zoom_colWidths(i)) * pcnt
            Next i
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim mb As System.Reflection.MethodBase = st.GetMethod
            Dim msg As String = ex.Message + ControlChars.CrLf + "(" + Me.Name + " - " + mb.Name + ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear() : Clipboard.SetText(msg)
        End Try
    End Sub

    ''' <summary>
    ''' Each zoom item checks itself and unchecks the other eight, so exactly one level shows as
    ''' active. FormClosed reads Zoom100.Checked to decide whether to save the layout.
    ''' </summary>
    Private Sub Zoom50_Click(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) Handles Zoom50.Click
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
            ' 0.5 halves every base size, e.g. a 100-pixel column becomes 50.
            TORMEDOR_Zoom(0.5)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear() : Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub Zoom60_Click(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) Handles Zoom60.Click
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
            ' 0.6 turns a base 20-pixel row into 12.
            TORMEDOR_Zoom(0.6)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear() : Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub Zoom70_Click(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) Handles Zoom70.Click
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
            ' 0.7 turns a 10-point base font into 7 points.
            TORMEDOR_Zoom(0.7)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear() : Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub Zoom80_Click(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) Handles Zoom80.Click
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
            ' 0.8 turns a base 100-pixel column into 80.
            TORMEDOR_Zoom(0.8)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear() : Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub Zoom90_Click(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) Handles Zoom90.Click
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
            ' 0.9 turns a base 20-pixel row into 18.
            TORMEDOR_Zoom(0.9)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear() : Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' 100% restores the sizes captured in Load and leaves Zoom100 checked, so closing the form
    ''' saves the layout again.
    ''' </summary>
    Private Sub Zoom100_Click(ByVal sender As System.Object, _
                          ByVal e As System.EventArgs) Handles Zoom100.Click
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
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear() : Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub Zoom120_Click(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) Handles Zoom120.Click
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
            ' 1.2 turns a base 100-pixel column into 120.
            TORMEDOR_Zoom(1.2)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear() : Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub Zoom150_Click(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) Handles Zoom150.Click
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
            ' 1.5 turns a base 20-pixel row into 30.
            TORMEDOR_Zoom(1.5)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear() : Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub Zoom200_Click(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) Handles Zoom200.Click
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
            ' The Integer 2 widens to the Single parameter and doubles every base size.
            TORMEDOR_Zoom(2)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear() : Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Clears every column filter and reloads the whole table.
    ''' </summary>
    Private Sub ViewAllToolStripMenuItem_Click(ByVal sender As System.Object, _
                                          ByVal e As System.EventArgs) _
                                          Handles ViewAllToolStripMenuItem.Click
        Try
            ' Runs first so unsaved edits can be saved before the reload replaces the DataSet. It
            ' returns False only after an error, which stops the reload.
            If Not Verifica_Modifiche_DataBASE() Then Exit Sub
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
            Dim i As Integer
            ' Filter text is cleared before the reload so the grid's per-column filters do not
            ' hide rows of the fresh result.
            For i = 0 To C1TrueDBGrid1.Columns.Count - 1
                C1TrueDBGrid1.Columns(i).FilterText = ""
                C1TrueDBGrid1.Columns(i).FilterApplyText = False
            Next
            Dim qry_string As String
            qry_string = "SELECT * FROM 2000_CODICI_RISERVE "
            Load_DataBASE(qry_string)
            Me.Cursor = Cursors.Default
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Turns the grid's filter drop-downs, with multi-select, on or off for all columns, flipping
    ''' the state shown by the menu check.
    ''' </summary>
    Private Sub ColumnFilterToolStripMenuItem_Click(ByVal sender As System.Object, _
                                          ByVal e As System.EventArgs) _
                                          Handles ColumnFilterToolStripMenuItem.Click
        Try
            Dim i As Integer
            Dim Filtro As Boolean = Not ColumnFilterToolStripMenuItem.Checked ' read once: every column gets the same setting
            For i = 0 To C1TrueDBGrid1.Columns.Count - 1 Step +1
                If Filtro Then
                    C1TrueDBGrid1.Columns(i).FilterDropdown = True
                    C1TrueDBGrid1.Columns(i).FilterMultiSelect = True
                    ' Setting Checked is repeated for each column but always ends at the same
                    ' value. With no columns the loop does not run and the check stays as it was.
                    ColumnFilterToolStripMenuItem.Checked = True
                Else
                    C1TrueDBGrid1.Columns(i).FilterDropdown = False
                    C1TrueDBGrid1.Columns(i).FilterMultiSelect = False
                    ColumnFilterToolStripMenuItem.Checked = False
                End If
            Next i
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim mb As System.Reflection.MethodBase = st.GetMethod
            Dim msg As String = ex.Message + ControlChars.CrLf + "(" + Me.Name + " - " + mb.Name + ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear() : Clipboard.SetText(msg)
        End Try
    End Sub

    Private Sub ExportDataToolStripMenuItem_Click(ByVal sender As System.Object, _
                                          ByVal e As System.EventArgs) _
                                          Handles ExportDataToolStripMenuItem.Click
        Try
            ' Format and destination are left to the grid's own ExportTo.
            C1TrueDBGrid1.ExportTo()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim mb As System.Reflection.MethodBase = st.GetMethod
            Dim msg As String = ex.Message + ControlChars.CrLf + "(" + Me.Name + " - " + mb.Name + ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear() : Clipboard.SetText(msg)
        End Try
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, _
                                         ByVal e As System.EventArgs) _
                                         Handles ToolStripButton1.Click
        Try
            ' Closing raises FormClosed below, which offers to save pending edits and stores the
            ' layout.
            Me.Close()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim mb As System.Reflection.MethodBase = st.GetMethod
            Dim msg As String = ex.Message + ControlChars.CrLf + "(" + Me.Name + " - " + mb.Name + ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear() : Clipboard.SetText(msg)
        End Try
    End Sub

    ''' <summary>
    ''' Any cell edit about to be committed enables the save button; SaveDBbutton_Click disables it
    ''' again after writing.
    ''' </summary>
    Private Sub C1TrueDBGrid1_BeforeColUpdate(sender As Object, e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles C1TrueDBGrid1.BeforeColUpdate
        Try
            SaveDBbutton.Enabled = True
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim mb As System.Reflection.MethodBase = st.GetMethod
            Dim msg As String = ex.Message + ControlChars.CrLf + "(" + Me.Name + " - " + mb.Name + ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear() : Clipboard.SetText(msg)
        End Try
    End Sub

    Private Sub C1TrueDBGrid1_Click(sender As Object, e As EventArgs) Handles C1TrueDBGrid1.Click

    End Sub

    ''' <summary>
    ''' F3 searches the current column and F4 searches all columns. Each asks for a pattern,
    ''' rebuilds a LIKE query ordered by the current field and reloads. With Alt held, neither key
    ''' does anything.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyDown(sender As Object, e As KeyEventArgs) Handles C1TrueDBGrid1.KeyDown
        Try
            If e.Alt = False And e.KeyCode = Keys.F3 Then
                ' Pending edits are offered for saving before the search reload replaces the
                ' DataSet.
                If Not Verifica_Modifiche_DataBASE() Then Exit Sub
                Dim DataField_Value As String, DataField_Name As String, DataField_Num As Int32
                Dim DataField_newValue As String
                Dim qry_string As String
                ' The current cell's value becomes the default text of the input box. The column's
                ' DataField, not its caption, names the field in the query.
                DataField_Value = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).Value.ToString
                DataField_Name = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).DataField.ToString
                DataField_Num = C1TrueDBGrid1.Col
                'nessuno campo tra i visibili su griglia selzionato, comportamento di default 
                DataField_newValue = InputBox("Enter text to search for in the current field." & vbCrLf & _
                                          vbCrLf & _
                                          "Note: the use of the character '*' is allowed for partial selections: it allows all the characters between " & _
                                          "one or two parts of a searched text string to be omitted." & vbCrLf & _
                                          vbCrLf & _
                                          "Digit a single asterisk to reorder the entire table according to the current field." & vbCrLf & _
                                          vbCrLf, _
                                          "Zaldenix Info", DataField_Value)
                ' Each '*' becomes '%', the LIKE wildcard for the OLE DB provider. 'AB*' then
                ' matches values starting with AB, and a lone '*' becomes '%', which matches every
                ' row, so the whole table is reordered by this field.
                DataField_newValue = Replace(DataField_newValue, "*", "%")
                ' InputBox returns an empty string both on Cancel and on empty input, and either
                ' ends the search without reloading.
                If DataField_newValue = vbNullString Then
                    Exit Sub
                Else
                    Me.Cursor = Cursors.WaitCursor
                    ' Single quotes are doubled so the value can sit inside the quoted literal,
                    ' e.g. it's becomes it''s.
                    DataField_newValue = Replace(DataField_newValue, "'", "''")
                    ' For field CODICE and input A* the query is: SELECT * FROM
                    ' 2000_CODICI_RISERVE WHERE [2000_CODICI_RISERVE.CODICE] Like 'A%' ORDER BY
                    ' CODICE.
                    qry_string = "SELECT * FROM 2000_CODICI_RISERVE " & _
                                 "WHERE [2000_CODICI_RISERVE." & _
                                           DataField_Name & "]" & " Like '" & DataField_newValue & "' ORDER BY " & DataField_Name
                    Load_DataBASE(qry_string)
                    ' Right after a fresh load the DataSet has no changes, so this writes nothing
                    ' and mainly sets the cursor back to default.
                    Update_DataBASE()
                    ' Refreshes the ribbon readouts for the cell the grid shows after rebinding.
                    Aggiorna_Dati_Griglia()
                    Me.Cursor = Cursors.Default
                End If
            End If
            ' Both key checks run on every key press, but a key can match only one of them.
            If e.Alt = False And e.KeyCode = Keys.F4 Then
                If Not Verifica_Modifiche_DataBASE() Then Exit Sub
                Dim DataField_Value As String, DataField_Name As String, DataField_Num As Int32
                Dim DataField_newValue As String
                Dim qry_string As String
                DataField_Value = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).Value.ToString
                DataField_Name = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).DataField.ToString
                DataField_Num = C1TrueDBGrid1.Col
                'tutti i campi visibili su griglia selzionati 
                DataField_newValue = InputBox("Enter text to search for all in the fields of table current ." & vbCrLf & _
                                          vbCrLf & _
                                          "Note: the use of the character '*' is allowed for partial selections: it allows all the characters between " & _
                                          "one or two parts of a searched text string to be omitted." & vbCrLf & _
                                          vbCrLf & _
                                          "Digit a single asterisk to reorder the entire table according to the current field." & vbCrLf & _
                                          vbCrLf, _
                                          "Zaldenix Info", DataField_Value)
                DataField_newValue = Replace(DataField_newValue, "*", "%")
                If DataField_newValue = vbNullString Then
                    Exit Sub
                Else
                    DataField_newValue = Replace(DataField_newValue, "'", "''")
                    qry_string = "SELECT * FROM 2000_CODICI_RISERVE "
                    qry_string = qry_string & "WHERE "
                    Dim strAppo As String = Nothing
                    Dim i As Integer
                    ' Builds one LIKE term per grid column, joined by OR with none after the last.
                    ' With columns CODICE and RISERVA and input x*, the WHERE part reads
                    ' [2000_CODICI_RISERVE.CODICE] LIKE 'x%' OR [2000_CODICI_RISERVE.RISERVA] LIKE
                    ' 'x%'. strAppo starts as Nothing, which concatenation treats as an empty
                    ' string.
                    For i = 0 To C1TrueDBGrid1.Columns.Count - 1
                        If i = C1TrueDBGrid1.Columns.Count - 1 Then
                            strAppo = strAppo & "[2000_CODICI_RISERVE." & C1TrueDBGrid1.Columns(i).DataField.ToString & "]" & " LIKE '" & DataField_newValue & "' "
                        Else
                            strAppo = strAppo & "[2000_CODICI_RISERVE." & C1TrueDBGrid1.Columns(i).DataField.ToString & "]" & " LIKE '" & DataField_newValue & "' OR "
                        End If
                    Next
                    ' The result is ordered by the field that was current when F4 was pressed.
                    qry_string = qry_string & strAppo & "ORDER BY " & DataField_Name
                    Load_DataBASE(qry_string)
                    Update_DataBASE()
                    Aggiorna_Dati_Griglia()
                End If
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim mb As System.Reflection.MethodBase = st.GetMethod
            Dim msg As String = ex.Message + ControlChars.CrLf + "(" + Me.Name + " - " + mb.Name + ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear() : Clipboard.SetText(msg)
        End Try
    End Sub


    Private Sub C1TrueDBGrid1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyUp
        Try
            ' Only navigation keys refresh the readouts. KeyUp is used so the grid has already
            ' moved to the new cell when they are read.
            If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up Or e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.PageDown Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then
                Aggiorna_Dati_Griglia()
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim mb As System.Reflection.MethodBase = st.GetMethod
            Dim msg As String = ex.Message + ControlChars.CrLf + "(" + Me.Name + " - " + mb.Name + ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear() : Clipboard.SetText(msg)
        End Try
    End Sub

    ''' <summary>
    ''' A mouse click can move the current cell, so the readouts refresh here too.
    ''' </summary>
    Private Sub C1TrueDBGrid1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles C1TrueDBGrid1.MouseClick
        Try
            Aggiorna_Dati_Griglia()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim mb As System.Reflection.MethodBase = st.GetMethod
            Dim msg As String = ex.Message + ControlChars.CrLf + "(" + Me.Name + " - " + mb.Name + ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear() : Clipboard.SetText(msg)
        End Try
    End Sub

    ''' <summary>
    ''' Clicking the value readout copies the current cell's text to the clipboard.
    ''' </summary>
    Private Sub RibbonButton1_Click(sender As Object, e As EventArgs) Handles RibbonButton1.Click
        Clipboard.Clear()
        Clipboard.SetText(RibbonButton1.Text)
    End Sub


    ''' <summary>
    ''' Copies CODICE and RISERVA rows from a chosen database file into the project database, then
    ''' reloads the grid.
    ''' </summary>
    Private Sub ImportFromXREFToolStripMenuItem_Click(ByVal sender As System.Object, _
                                        ByVal e As System.EventArgs) _
                             Handles ImportFromXREFToolStripMenuItem.Click
        Try
            ' Rows.Count - 1 <> -1 is the same as Rows.Count <> 0, so the import is refused while
            ' the grid shows any row.
            If C1TrueDBGrid1.Splits(0).Rows.Count - 1 <> -1 Then
                MsgBox("Importazione possibile solo con base dati vuota ...", MsgBoxStyle.Exclamation, "Zaldenix Info")
                Exit Sub
            End If
            Dim Dialog As OpenFileDialog = New OpenFileDialog()
            Dialog.RestoreDirectory = True
            Dialog.AddExtension = True
            Dialog.ValidateNames = True
            Dialog.ShowHelp = True
            Dialog.DefaultExt = "accdb"
            Dialog.FileName = ""
            Dialog.Title = "Open Microsoft database"
            Dialog.Filter = "Microsoft db (*.accdb)|*.accdb|All Files (*.*)|*.*"
            Dialog.FilterIndex = 1
            Dialog.InitialDirectory = My.Settings.User_MYDOCUMENT_DATABASE_FOLDER
            If Dialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Me.Cursor = Cursors.WaitCursor
                Application.DoEvents()
                ' The chosen file is stored in settings as an ACE OLE DB connection string, and
                ' the import connection below opens that file.
                My.Settings.TORMEDOR_PRJ_strConn_XREF = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" + Dialog.FileName

                Dim qry_string As String
                ' Runs inside the chosen file. The bracketed target, a path plus password followed
                ' by the table name, is Access SQL syntax for a table in another database. Rows
                ' are read from the chosen file's table and inserted into the project file named
                ' by ProjectNAME_FOLDER and ProjectNAME_ACCDB.
                qry_string = "INSERT INTO " _
                    & "[" & My.Settings.ProjectNAME_FOLDER & "\" & My.Settings.ProjectNAME_ACCDB & ";pwd=<DB_PASSWORD>]" _
                    & ".2000_CODICI_RISERVE (CODICE, RISERVA ) " _
                    & "SELECT [2000_CODICI_RISERVE.CODICE], [2000_CODICI_RISERVE.RISERVA] " _
                    & "FROM 2000_CODICI_RISERVE; "

                Dim db_connection As OleDb.OleDbConnection
                db_connection = New System.Data.OleDb.OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn_XREF)
                db_connection.Open()
                ' Finally closes the connection even when the INSERT fails; the error then reaches
                ' the outer catch.
                Try
                    Dim db_comand As New OleDb.OleDbCommand(qry_string, db_connection)
                    db_comand.ExecuteNonQuery()
                Finally
                    db_connection.Close()
                End Try

                ' The reload reads the project table through the form's main connection string, so
                ' the imported rows appear in the grid.
                qry_string = "SELECT * FROM 2000_CODICI_RISERVE "
                Load_DataBASE(qry_string)
                Aggiorna_Dati_Griglia()
                Me.Cursor = Cursors.Default
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim mb As System.Reflection.MethodBase = st.GetMethod
            Dim msg As String = ex.Message + ControlChars.CrLf + "(" + Me.Name + " - " + mb.Name + ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear() : Clipboard.SetText(msg)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the same way as Update_DataBASE and then disables the save button. If Update throws,
    ''' the catch is reached before that line, so the button stays enabled and the user can try
    ''' again.
    ''' </summary>
    Private Sub SaveDBbutton_Click(sender As Object, e As EventArgs) Handles SaveDBbutton.Click
        Try
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
            BindingSource1.EndEdit()
            If Not IsNothing(TORMEDOR_dataset.GetChanges) Then
                TORMEDOR_dataadapter.AcceptChangesDuringUpdate = True
                TORMEDOR_dataadapter.Update(TORMEDOR_dataset, "2000_CODICI_RISERVE")
                TORMEDOR_dataadapter.UpdateCommand = TORMEDOR_builder.GetUpdateCommand
            End If
            SaveDBbutton.Enabled = False
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim mb As System.Reflection.MethodBase = st.GetMethod
            Dim msg As String = ex.Message + ControlChars.CrLf + "(" + Me.Name + " - " + mb.Name + ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear() : Clipboard.SetText(msg)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every row the grid currently shows, one at a time, saving after each deletion.
    ''' </summary>
    Private Sub DeleteFilteredDataToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteFilteredDataToolStripMenuItem.Click
        Try
            Application.DoEvents()
            Dim Reply As DialogResult
            Reply = MessageBox.Show("Do you want to delete all filtered data ?", "Zaldenix Info", _
                                                MessageBoxButtons.YesNo, _
                                                MessageBoxIcon.Question, _
                                                MessageBoxDefaultButton.Button2)
            ' The wait cursor is set before the answer is checked; the line after the Yes branch
            ' puts it back when the user says No.
            Me.Cursor = Cursors.WaitCursor
            If Reply = Windows.Forms.DialogResult.Yes Then
                Dim i As Integer
                ' Goes from the last row to the first, so deleting a row does not shift the index
                ' of any row still to be visited.
                For i = C1TrueDBGrid1.Splits(0).Rows.Count - 1 To 0 Step -1
                    C1TrueDBGrid1.Row = i
                    C1TrueDBGrid1.Delete()
                    ' Calls the save handler directly with this event's arguments, which it does
                    ' not use.
                    SaveDBbutton_Click(sender, e)
                    ' Changes still pending after the save mean the save failed, so the loop stops
                    ' there and keeps the remaining rows.
                    If Not IsNothing(TORMEDOR_dataset.Tables("2000_CODICI_RISERVE").GetChanges()) Then
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                Next i
                Aggiorna_Dati_Griglia()
                Me.Cursor = Cursors.Default
                MsgBox("All data filtered deleted ... ", MsgBoxStyle.Information, "Zaldenix Info")
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim mb As System.Reflection.MethodBase = st.GetMethod
            Dim msg As String = ex.Message + ControlChars.CrLf + "(" + Me.Name + " - " + mb.Name + ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear() : Clipboard.SetText(msg)
        End Try
    End Sub

    ''' <summary>
    ''' A navigator delete only marks the row deleted in the DataSet; enabling the save button lets
    ''' the user write that deletion.
    ''' </summary>
    Private Sub BindingNavigatorDeleteItem_Click(sender As Object, e As EventArgs) Handles BindingNavigatorDeleteItem.Click
        SaveDBbutton.Enabled = True
    End Sub

    ''' <summary>
    ''' Sets a bold page header naming the table, repeats column headers on each page and prints
    ''' without the grid's colours, then opens the print preview.
    ''' </summary>
    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripButton3.Click
        With C1TrueDBGrid1.PrintInfo
            .PageHeaderStyle.Font = New Font(.PageHeaderStyle.Font.Name, .PageHeaderStyle.Font.Size, FontStyle.Bold)
            .PageHeader = "Zaldenix.Evo - Basi dati codificate (2000_CODICI_RISERVE)"
            .RepeatColumnHeaders = True
            .PageFooter = "Page: \p"
            .UseGridColors = False
            .PrintPreview()
        End With
    End Sub

    Private Sub BasiCOD_Riserve_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Offers to save pending edits. The return value is ignored because the form is
            ' closing anyway.
            Verifica_Modifiche_DataBASE()

            Dim Icnt As Integer
            For Icnt = 0 To System.Windows.Forms.Application.OpenForms.Count - 1
                If Not (System.Windows.Forms.Application.OpenForms.Item(Icnt).Name.ToString = "MDIParent1") Then

                End If
            Next

            ' The layout is saved only at 100% zoom. Otherwise the zoomed widths, row height and
            ' font would be stored and then captured by the next Load as the base sizes.
            If Zoom100.Checked Then
                C1TrueDBGrid1.SaveLayout(My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER & "\BasiCOD_Riserve.xml")
            End If
            Me.Visible = False
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim mb As System.Reflection.MethodBase = st.GetMethod
            Dim msg As String = ex.Message + ControlChars.CrLf + "(" + Me.Name + " - " + mb.Name + ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear() : Clipboard.SetText(msg)
        End Try
    End Sub

    ''' <summary>
    ''' The order of steps matters. The layout file is loaded first, then the data is bound while
    ''' keeping that column layout, and last the base zoom sizes are read from the grid as they now
    ''' stand.
    ''' </summary>
    Private Sub BasiCOD_Riserve_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor

            C1TrueDBGrid1.DataSource = BindingSource1
            ' Reads the layout that FormClosed saves at 100% zoom.
            C1TrueDBGrid1.LoadLayout(My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER & "\BasiCOD_Riserve.xml")
            C1TrueDBGrid1.PreviewInfo.ZoomFactor = 100
            ' The preview window gets 80% of the screen's width and height, e.g. 1920×1080 gives
            ' 1536×864.
            C1TrueDBGrid1.PreviewInfo.Size = New Size(My.Computer.Screen.Bounds.Width / 1.25, My.Computer.Screen.Bounds.Height / 1.25)
            Dim qry_string As String
            qry_string = "SELECT * FROM 2000_CODICI_RISERVE "
            Load_DataBASE(qry_string)
            Aggiorna_Dati_Griglia()
            ' Records the current size, undocks the form and sets that size back explicitly, so
            ' the form keeps these dimensions while it sits at the top-left corner.
            Dim SW, SH As Integer
            SW = Me.Size.Width
            SH = Me.Size.Height
            Me.Dock = DockStyle.None
            Me.Size = New Size(SW, SH)
            Me.Location = New Point(0, 0)
            Dim Win_Proportion_Control As Integer
            Win_Proportion_Control = (SystemInformation.PrimaryMonitorSize.Width * 15 / 567) / 2.54
            DimW.Visible = False
            DimH.Visible = False
            C1TrueDBGrid1.VisualStyle = C1.Win.C1TrueDBGrid.VisualStyle.Custom
            Dim col As C1.Win.C1TrueDBGrid.C1DisplayColumn

            ' Captures each column width after the layout and data are bound, giving the 100%
            ' baseline that TORMEDOR_Zoom scales from.
            For Each col In C1TrueDBGrid1.Splits(0).DisplayColumns
                TORMEDOR_Zoom_colWidths.Add(CSng(col.Width))
            Next

            ' Row height, record selector width and font size complete the baseline. A zoom chosen
            ' before this point would scale from zero.
            TORMEDOR_Zoom_rowHeight = C1TrueDBGrid1.RowHeight
            TORMEDOR_Zoom_recSelWidth = C1TrueDBGrid1.RecordSelectorWidth
            TORMEDOR_Zoom_fontSize = C1TrueDBGrid1.Styles("Normal").Font.Size

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim mb As System.Reflection.MethodBase = st.GetMethod
            Dim msg As String = ex.Message + ControlChars.CrLf + "(" + Me.Name + " - " + mb.Name + ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear() : Clipboard.SetText(msg)
        End Try
    End Sub
End Class
