' Presents the ZALDENIX_DATI_PARTICELLE table in an editable grid with search, column filters,
' zoom, print preview, export, two imports and several bulk clean-up tools. Load_DataBASE is the
' one place that fills the DataSet and binds the grid: the Load handler runs it first, F3, F4 and
' View All run it with a new SELECT, and most bulk tools run it at their end. Update_DataBASE,
' SaveDBbutton_Click and Verifica_Modifiche_DataBASE save the same way, committing the open edit
' and writing only when GetChanges is not Nothing. Zoom levels scale baselines that the Load
' handler records last, and Aggiorna_Dati_Griglia refreshes the ribbon read-out of the current
' cell.
Imports System.Data.OleDb
Imports BGA_db.BGA_Managment_DB

''' <summary>
''' Editor for ZALDENIX_DATI_PARTICELLE. Grid edits go through BindingSource1 into BGA_dataset and reach
''' the database only through BGA_dataadapter.Update. The menu tools instead run SQL directly on new
''' connections and then reload the grid.
''' </summary>
Public Class ProDATI_Particelle

    ''' <summary>
    ''' Opened in Load_DataBASE only for the Fill and closed right after, so it stays closed between
    ''' calls. The adapter built on it opens and closes it by itself when Update runs later.
    ''' </summary>
    Private BGA_connection As OleDbConnection
    ''' <summary>
    ''' Adapter from the most recent Load_DataBASE call. Its SELECT text is whatever query was last
    ''' passed, so after an F3 search it is the search query, and saves write through commands
    ''' derived from that text.
    ''' </summary>
    Private BGA_dataadapter As OleDbDataAdapter
    ''' <summary>
    ''' Holds one table named ZALDENIX_DATI_PARTICELLE. The same name is used by Fill, by the
    ''' BindingSource DataMember, by the grid binding and by every Update call. GetChanges on it is
    ''' the test each save path uses.
    ''' </summary>
    Private BGA_dataset As DataSet
    ''' <summary>
    ''' Attached to BGA_dataadapter when it is built. It derives the INSERT, UPDATE and DELETE
    ''' commands from the adapter's SELECT when Update first needs them. For updates and deletes,
    ''' the selected table must return a primary key or unique column.
    ''' </summary>
    Private BGA_builder As OleDbCommandBuilder

    Private BGA_connection_db2 As OleDbConnection
    Private BGA_dataadapter_db2 As OleDbDataAdapter
    Private BGA_dataset_db2 As DataSet
    Private BGA_builder_db2 As OleDbCommandBuilder

    Private QRY_STRING_Order As String = Nothing

    ''' <summary>
    ''' Baselines for BGA_Zoom, set once at the end of the Load handler. Each zoom level multiplies
    ''' these and never the current sizes, so choosing 150% and then 50% gives half the baseline,
    ''' not three quarters of it.
    ''' </summary>
    Private BGA_Zoom_rowHeight As Integer
    Private BGA_Zoom_recSelWidth As Integer
    Private BGA_Zoom_fontSize As Single
    ''' <summary>
    ''' One Single per display column of split 0, added in display order by the Load handler.
    ''' BGA_Zoom reads entry i for display column i, so it relies on the column count not growing
    ''' after Load.
    ''' </summary>
    Private BGA_Zoom_colWidths As New ArrayList


    ''' <summary>
    ''' Every call replaces the connection, adapter, builder and DataSet and rebinds the grid, so
    ''' edits not yet saved are dropped. F3, F4, View All and form closing first offer to save
    ''' through Verifica_Modifiche_DataBASE; the other menu tools that reload do not. Saving always
    ''' writes back through the adapter built for the query last passed here.
    ''' </summary>
    Public Sub Load_DataBASE(QRY_STRING As String)
        Try

            ' The query is stored in the settings before it runs, so BGA_LastQRY holds it even
            ' when the Fill below fails.
            My.Settings.BGA_LastQRY = QRY_STRING

            Dim stringaSQL As String = QRY_STRING
            ' A new connection object is created from the project connection string on every call,
            ' and the field is overwritten. The previous one was already closed, either at the end
            ' of the earlier call or in its catch.
            BGA_connection = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection.Open()
            Dim new_dataset As DataSet = New DataSet
            ' The adapter, builder and DataSet are built in locals so that nothing shared changes
            ' until Fill succeeds.
            Dim new_dataadapter As OleDbDataAdapter = New OleDbDataAdapter(stringaSQL, BGA_connection)
            Dim new_builder As OleDbCommandBuilder = New OleDbCommandBuilder(new_dataadapter)
            ' Fill creates the table under this name. If it throws, control jumps to the catch
            ' while BGA_dataset, BGA_dataadapter and BGA_builder still hold the previous query's
            ' objects and the grid is still bound to the previous rows.
            new_dataadapter.Fill(new_dataset, "ZALDENIX_DATI_PARTICELLE")
            ' Only now are the shared fields swapped. A later save therefore always uses the
            ' adapter and builder that match the rows in the grid.
            BGA_dataset = new_dataset
            BGA_dataadapter = new_dataadapter
            BGA_builder = new_builder

            BindingSource1.DataSource = BGA_dataset
            BindingSource1.DataMember = "ZALDENIX_DATI_PARTICELLE"

            C1TrueDBGrid1.DataSource = BindingSource1

            ' With True as its last argument, SetDataBinding keeps the grid's existing column set
            ' instead of rebuilding it. The layout read from XML in the Load handler therefore
            ' survives each reload.
            C1TrueDBGrid1.SetDataBinding(BindingSource1, "ZALDENIX_DATI_PARTICELLE", True)

            ' Fill leaves a connection that it found open still open, so it is closed here.
            BGA_connection.Close()

        Catch ex As Exception
            ' Closes whatever connection the field holds. Close on a connection that is already
            ' closed does nothing.
            If BGA_connection IsNot Nothing Then BGA_connection.Close()

            ' Load_DataBASE handles its own errors and does not rethrow. Callers carry on after
            ' this box as if the load had run, and the grid still shows the previous rows.
            Me.Cursor = Cursors.Default
            ' A StackFrame made with no arguments describes the method that creates it, so sf.Name
            ' is the name of this method. The message reads the exception text, a new line, then
            ' the form name and the method name in parentheses, for example (form name -
            ' Load_DataBASE). The other handlers repeat this pattern.
            Dim st As New StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod()
            Dim msgerrore As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & sf.Name & ")"
            MsgBox(msgerrore, MsgBoxStyle.Critical, "RalreNo  error information ...")
            Clipboard.Clear()
            ' The same text is put on the clipboard once the modal box is closed, replacing
            ' whatever the clipboard held before.
            Clipboard.SetText(msgerrore)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the value of the current cell on RibbonButton1 and the current row and column on the
    ''' two labels. It reads the grid's live position, so callers run it after the position or the
    ''' data has changed.
    ''' </summary>
    Public Sub Aggiorna_Dati_Griglia()
        Try
            Me.RibbonButton1.Text = C1TrueDBGrid1(C1TrueDBGrid1.Row, C1TrueDBGrid1.Col).ToString
            ' Row and Col are zero-based. The first cell shows Row 1 and Col 1, and the cell at
            ' index 4, 2 shows Row 5 and Col 3.
            Me.RibbonLabel1.Text = "Row " & (C1TrueDBGrid1.Row + 1)
            Me.RibbonLabel2.Text = "Col " & (C1TrueDBGrid1.Col + 1)
        Catch ex As Exception
            Me.Cursor = Cursors.Default 'cursore mouse default
            Dim st As New StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod()
            Dim msgerrore As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & sf.Name & ")"
            MsgBox(msgerrore, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msgerrore)
        End Try
    End Sub

    ''' <summary>
    ''' Saves pending edits without asking. F3 and F4 call it right after Load_DataBASE, when the
    ''' freshly filled DataSet has no changes, so in those calls it writes nothing.
    ''' </summary>
    Public Sub Update_DataBASE()
        Try
            ' Lets queued window messages run first, so the grid can finish painting and pending
            ' events can fire before the wait cursor is set.
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
            ' Commits the row currently being edited from the BindingSource into the DataTable.
            ' Without it, the last edited row would be missing from GetChanges and would not be
            ' saved.
            BindingSource1.EndEdit()

            ' GetChanges returns Nothing when no row is added, modified or deleted, and then
            ' nothing is sent to the database.
            If IsNothing(BGA_dataset.GetChanges) Then
            Else

                ' With this set to True, each row the adapter writes successfully is marked
                ' unchanged at once. A repeat save then sends nothing, and GetChanges returns
                ' Nothing when every row got through.
                BGA_dataadapter.AcceptChangesDuringUpdate = True
                ' Sends each changed row with the builder's commands, one statement per row. If a
                ' row fails, the call throws. Rows written before it stay written and accepted,
                ' while the failed row and those after it stay pending.
                BGA_dataadapter.Update(BGA_dataset, "ZALDENIX_DATI_PARTICELLE")

                ' Stores the builder's generated UPDATE command on the adapter, so later Update
                ' calls on this adapter use it as an explicit command.
                BGA_dataadapter.UpdateCommand = BGA_builder.GetUpdateCommand()

            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default 'cursore mouse default
            Dim st As New StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod()
            Dim msgerrore As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & sf.Name & ")"
            MsgBox(msgerrore, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msgerrore)
        End Try
    End Sub

    ''' <summary>
    ''' Asks whether to save pending edits and saves on Yes. It returns True when nothing changed,
    ''' when the user answers No, and when the save succeeds. It returns False only when an
    ''' exception was caught, such as a failing Update. F3, F4 and View All stop on False, while the
    ''' FormClosed handler ignores the result.
    ''' </summary>
    Public Function Verifica_Modifiche_DataBASE() As Boolean
        Try
            Application.DoEvents()
            ' The open cell or row edit must be committed before GetChanges is called, or an edit
            ' still open in the grid would not count as a change.
            BindingSource1.EndEdit()
            If IsNothing(BGA_dataset.GetChanges) Then
            Else
                ' Yes is the default button, so pressing Enter saves.
                If MessageBox.Show("The database has been modified, do you want to save it ? ", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    BGA_dataadapter.AcceptChangesDuringUpdate = True
                    BGA_dataadapter.Update(BGA_dataset, "ZALDENIX_DATI_PARTICELLE")
                    BGA_dataadapter.UpdateCommand = BGA_builder.GetUpdateCommand()
                End If
            End If
            Return True
        Catch ex As Exception
            Me.Cursor = Cursors.Default 'cursore mouse default
            Dim st As New StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod()
            Dim msgerrore As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & sf.Name & ")"
            MsgBox(msgerrore, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msgerrore)
            ' Reached after the error box. Rows that were not written stay pending in the DataSet.
            Return False
        End Try
    End Function

    Private Sub BasiCOD_Diritti_DragOver(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles Me.DragOver

    End Sub

    ''' <summary>
    ''' Multiplies the baselines captured by the Load handler by the factor pcnt: row height, record
    ''' selector width, Normal style font size and each display column width. A factor of 1.0
    ''' restores the baselines exactly.
    ''' </summary>
    Private Sub BGA_Zoom(ByVal pcnt As Single)
        Try
            ' The Integer baseline times the Single factor gives a Single, which is converted back
            ' to Integer with ties rounded to the nearest even number. A row height of 17 at 0.5
            ' gives 8.5, stored as 8, while 19 at 0.5 gives 9.5, stored as 10.
            C1TrueDBGrid1.RowHeight = BGA_Zoom_rowHeight * pcnt
            C1TrueDBGrid1.RecordSelectorWidth = BGA_Zoom_recSelWidth * pcnt

            ' The new Font takes only the family and the scaled size, so it has regular style and
            ' is sized in points. A baseline of 8.25 at 2.0 gives 16.5.
            C1TrueDBGrid1.Styles("Normal").Font = New Font(C1TrueDBGrid1.Styles("Normal").Font.FontFamily, BGA_Zoom_fontSize * pcnt)

            ' Walks the display columns the grid has now. If there are more columns than stored
            ' widths, reading the list fails past its end and the catch shows the error. The
            ' columns already resized keep their new widths.
            For i As Integer = 0 To C1TrueDBGrid1.Splits(0).DisplayColumns.Count - 1
                ' Each stored width is a Single. A column of 80 at 1.5 becomes 120.
                C1TrueDBGrid1.Splits(0).DisplayColumns(i).Width = CSng(BGA_Zoom_colWidths(i)) * pcnt
            Next
        Catch ex As Exception
            Me.Cursor = Cursors.Default 'cursore mouse default
            Dim st As New StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod()
            Dim msgerrore As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & sf.Name & ")"
            MsgBox(msgerrore, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msgerrore)
        End Try

    End Sub

    ''' <summary>
    ''' The nine Zoom items act as one group by hand: each handler checks its own item, clears the
    ''' other eight, then calls BGA_Zoom with its factor. BGA_Zoom handles its own errors, so this
    ''' catch sees only errors from the Checked assignments.
    ''' </summary>
    Private Sub Zoom50_Click(sender As System.Object, e As System.EventArgs) Handles Zoom50.Click
        Try
            Me.Zoom50.Checked = True
            Me.Zoom60.Checked = False
            Me.Zoom70.Checked = False
            Me.Zoom80.Checked = False
            Me.Zoom90.Checked = False
            Me.Zoom100.Checked = False
            Me.Zoom120.Checked = False
            Me.Zoom150.Checked = False
            Me.Zoom200.Checked = False

            ' A factor of 0.5 halves every baseline, so a column of 120 becomes 60.
            BGA_Zoom(0.5)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as Zoom50_Click, with factor 0.6.
    ''' </summary>
    Private Sub Zoom60_Click(sender As System.Object, e As System.EventArgs) Handles Zoom60.Click
        Try
            Me.Zoom50.Checked = False
            Me.Zoom60.Checked = True
            Me.Zoom70.Checked = False
            Me.Zoom80.Checked = False
            Me.Zoom90.Checked = False
            Me.Zoom100.Checked = False
            Me.Zoom120.Checked = False
            Me.Zoom150.Checked = False
            Me.Zoom200.Checked = False
            ' A column of baseline width 100 becomes 60.
            BGA_Zoom(0.6)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern with factor 0.7. A row height of 20 becomes 14.
    ''' </summary>
    Private Sub Zoom70_Click(sender As System.Object, e As System.EventArgs) Handles Zoom70.Click
        Try
            Me.Zoom50.Checked = False
            Me.Zoom60.Checked = False
            Me.Zoom70.Checked = True
            Me.Zoom80.Checked = False
            Me.Zoom90.Checked = False
            Me.Zoom100.Checked = False
            Me.Zoom120.Checked = False
            Me.Zoom150.Checked = False
            Me.Zoom200.Checked = False
            BGA_Zoom(0.7)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern with factor 0.8. A font size of 10 becomes 8.
    ''' </summary>
    Private Sub Zoom80_Click(sender As System.Object, e As System.EventArgs) Handles Zoom80.Click
        Try
            Me.Zoom50.Checked = False
            Me.Zoom60.Checked = False
            Me.Zoom70.Checked = False
            Me.Zoom80.Checked = True
            Me.Zoom90.Checked = False
            Me.Zoom100.Checked = False
            Me.Zoom120.Checked = False
            Me.Zoom150.Checked = False
            Me.Zoom200.Checked = False
            BGA_Zoom(0.8)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern with factor 0.9. A column of 150 becomes 135.
    ''' </summary>
    Private Sub Zoom90_Click(sender As System.Object, e As System.EventArgs) Handles Zoom90.Click
        Try
            Me.Zoom50.Checked = False
            Me.Zoom60.Checked = False
            Me.Zoom70.Checked = False
            Me.Zoom80.Checked = False
            Me.Zoom90.Checked = True
            Me.Zoom100.Checked = False
            Me.Zoom120.Checked = False
            Me.Zoom150.Checked = False
            Me.Zoom200.Checked = False
            BGA_Zoom(0.9)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern with factor 1.0, which puts back the baselines. The FormClosed handler saves
    ''' the layout only while this item is checked.
    ''' </summary>
    Private Sub Zoom100_Click(sender As System.Object, e As System.EventArgs) Handles Zoom100.Click
        Try
            Me.Zoom50.Checked = False
            Me.Zoom60.Checked = False
            Me.Zoom70.Checked = False
            Me.Zoom80.Checked = False
            Me.Zoom90.Checked = False
            Me.Zoom100.Checked = True
            Me.Zoom120.Checked = False
            Me.Zoom150.Checked = False
            Me.Zoom200.Checked = False
            BGA_Zoom(1.0)

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern with factor 1.2. A column of 100 becomes 120.
    ''' </summary>
    Private Sub Zoom120_Click(sender As System.Object, e As System.EventArgs) Handles Zoom120.Click
        Try
            Me.Zoom50.Checked = False
            Me.Zoom60.Checked = False
            Me.Zoom70.Checked = False
            Me.Zoom80.Checked = False
            Me.Zoom90.Checked = False
            Me.Zoom100.Checked = False
            Me.Zoom120.Checked = True
            Me.Zoom150.Checked = False
            Me.Zoom200.Checked = False
            BGA_Zoom(1.2)

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern with factor 1.5. A row height of 17 becomes 25.5, which is stored as 26.
    ''' </summary>
    Private Sub Zoom150_Click(sender As System.Object, e As System.EventArgs) Handles Zoom150.Click
        Try
            Me.Zoom50.Checked = False
            Me.Zoom60.Checked = False
            Me.Zoom70.Checked = False
            Me.Zoom80.Checked = False
            Me.Zoom90.Checked = False
            Me.Zoom100.Checked = False
            Me.Zoom120.Checked = False
            Me.Zoom150.Checked = True
            Me.Zoom200.Checked = False
            BGA_Zoom(1.5)

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern with factor 2.0, the largest level, so every baseline doubles.
    ''' </summary>
    Private Sub Zoom200_Click(sender As System.Object, e As System.EventArgs) Handles Zoom200.Click
        Try
            Me.Zoom50.Checked = False
            Me.Zoom60.Checked = False
            Me.Zoom70.Checked = False
            Me.Zoom80.Checked = False
            Me.Zoom90.Checked = False
            Me.Zoom100.Checked = False
            Me.Zoom120.Checked = False
            Me.Zoom150.Checked = False
            Me.Zoom200.Checked = True
            BGA_Zoom(2.0)

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Clears every column filter and reloads the whole table.
    ''' </summary>
    Private Sub ViewAllToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewAllToolStripMenuItem.Click
        Try
            ' A False result means saving failed. The pending edits are kept and nothing is
            ' reloaded.
            If Not Verifica_Modifiche_DataBASE() Then Exit Sub
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
            ' Empties the filter text and turns off FilterApplyText on every column, so no filter
            ' stays applied to the reloaded rows.
            For cnt As Integer = 0 To Me.C1TrueDBGrid1.Columns.Count - 1
                Me.C1TrueDBGrid1.Columns(cnt).FilterText = ""
                Me.C1TrueDBGrid1.Columns(cnt).FilterApplyText = False
            Next
            Dim stringaSQL As String
            ' Uses the same unfiltered SELECT as the Load handler, which also replaces a narrower
            ' F3 or F4 result.
            stringaSQL = "SELECT * FROM ZALDENIX_DATI_PARTICELLE "
            Load_DataBASE(stringaSQL)
            Me.Cursor = Cursors.Default
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Turns the drop-down multi-select filters on for every column when the item was unchecked, or
    ''' off when it was checked, and flips the item's check mark.
    ''' </summary>
    Private Sub ColumnFilterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ColumnFilterToolStripMenuItem.Click
        Try
            Dim i As Integer
            ' The state is read once, before the loop. The loop sets Checked on every pass, and
            ' without this saved value the second column would see the flipped state and undo the
            ' first. With no columns, the check mark does not change.
            Dim Attivo As Boolean = Me.ColumnFilterToolStripMenuItem.Checked
            For i = 0 To Me.C1TrueDBGrid1.Columns.Count - 1
                If Attivo = False Then
                    Me.C1TrueDBGrid1.Columns(i).FilterDropdown = True
                    Me.C1TrueDBGrid1.Columns(i).FilterMultiSelect = True
                    Me.ColumnFilterToolStripMenuItem.Checked = True
                Else
                    Me.C1TrueDBGrid1.Columns(i).FilterDropdown = False
                    Me.C1TrueDBGrid1.Columns(i).FilterMultiSelect = False
                    Me.ColumnFilterToolStripMenuItem.Checked = False
                End If
            Next
        Catch ex As Exception
            Me.Cursor = Cursors.Default 'cursore mouse default
            Dim st As New StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod()
            Dim msgerrore As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & sf.Name & ")"
            MsgBox(msgerrore, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msgerrore)
        End Try
    End Sub

    ''' <summary>
    ''' The whole export is left to the grid's parameterless ExportTo; this handler only reports its
    ''' errors.
    ''' </summary>
    Private Sub ExportDataToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExportDataToolStripMenuItem.Click
        Try
            Me.C1TrueDBGrid1.ExportTo()
        Catch ex As Exception
            Me.Cursor = Cursors.Default 'cursore mouse default
            Dim st As New StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod()
            Dim msgerrore As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & sf.Name & ")"
            MsgBox(msgerrore, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msgerrore)
        End Try
    End Sub

    ''' <summary>
    ''' Closing fires the FormClosed handler, which offers to save pending edits and may store the
    ''' layout.
    ''' </summary>
    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        Try
            Me.Close()
        Catch ex As Exception
            Me.Cursor = Cursors.Default 'cursore mouse default
            Dim st As New StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod()
            Dim msgerrore As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & sf.Name & ")"
            MsgBox(msgerrore, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msgerrore)
        End Try

    End Sub

    ''' <summary>
    ''' Fires before a cell edit is committed to the column, and enables Save whether or not the
    ''' value actually differs. SaveDBbutton_Click disables it again after a save.
    ''' </summary>
    Private Sub C1TrueDBGrid1_BeforeColUpdate(sender As Object, e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles C1TrueDBGrid1.BeforeColUpdate
        Try
            Me.SaveDBbutton.Enabled = True
        Catch ex As Exception
            Me.Cursor = Cursors.Default 'cursore mouse default
            Dim st As New StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod()
            Dim msgerrore As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & sf.Name & ")"
            MsgBox(msgerrore, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msgerrore)
        End Try
    End Sub

    Private Sub C1TrueDBGrid1_Click(sender As Object, e As EventArgs) Handles C1TrueDBGrid1.Click

    End Sub

    ''' <summary>
    ''' F3 searches the current column and F4 searches every column. Both offer to save, prompt for
    ''' a pattern, reload through Load_DataBASE with a LIKE query ordered by the current column,
    ''' then refresh the read-out.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyDown(sender As Object, e As KeyEventArgs) Handles C1TrueDBGrid1.KeyDown
        Try
            ' Alt excludes the key. Ctrl or Shift with F3 still match, because only Alt is tested.
            If e.Alt = False And e.KeyCode = Keys.F3 Then
                ' If saving fails, the search is abandoned and the edits stay pending.
                If Not Verifica_Modifiche_DataBASE() Then Exit Sub
                ' The current cell's value becomes the default answer. The column's DataField
                ' becomes the field name both in the condition and in ORDER BY.
                Dim DATO_DA_CERCARE_VALUE As String = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).Value.ToString
                Dim DATO_DA_CERCARE_DATAFIELD As String = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).DataField.ToString
                Dim COLONNAACTIVE As Integer = C1TrueDBGrid1.Col
                ' InputBox returns an empty string when the user cancels or clears the box.
                Dim DATO_DA_CERCARE As String = InputBox("Enter text to search for in the current field." & vbNewLine & _
                                             vbNewLine & _
                                             "Note: the use of the character '*' is allowed for partial selections: it allows all the characters between one or two parts of a searched text string to be omitted." & vbNewLine & _
                                             vbNewLine & _
                                             "Digit a single asterisk to reorder the entire table according to the current field." & vbNewLine & _
                                             vbNewLine, "Zaldenix Info", DATO_DA_CERCARE_VALUE)
                ' The user's * becomes %, the wildcard of OLE DB queries against Access. For
                ' example, 12* becomes 12%, which matches 12, 120 and 12A, and a*b matches text
                ' that starts with a and ends with b.
                DATO_DA_CERCARE = Replace(DATO_DA_CERCARE, "*", "%")
                ' Each single quote is doubled so the text stays inside its quoted literal:
                ' D'Angelo becomes D''Angelo.
                DATO_DA_CERCARE = Replace(DATO_DA_CERCARE, "'", "''")
                ' Comparing a String with Nothing in Visual Basic treats Nothing as an empty
                ' string. A cancelled or empty prompt therefore skips the search and leaves the
                ' grid as it is.
                If DATO_DA_CERCARE = Nothing Then

                Else
                    Me.Cursor = Cursors.WaitCursor

                    ' A single * becomes %, which matches every row whose field is not Null, so
                    ' the table is reordered by the current column as the prompt says. Rows with
                    ' Null in that field are left out, because LIKE on Null does not match. If
                    ' nothing matches, the grid is empty.
                    Dim stringaSQL As String = "SELECT * FROM ZALDENIX_DATI_PARTICELLE WHERE [ZALDENIX_DATI_PARTICELLE." & DATO_DA_CERCARE_DATAFIELD & "] Like '" & DATO_DA_CERCARE & "' ORDER BY " & DATO_DA_CERCARE_DATAFIELD
                    ' After this, both BGA_LastQRY and the adapter hold the search query.
                    Load_DataBASE(stringaSQL)
                    ' The DataSet was just refilled, so GetChanges is Nothing and this call writes
                    ' nothing.
                    Update_DataBASE()
                    ' Refreshes the read-out for whatever cell is current in the new rows.
                    Aggiorna_Dati_Griglia()
                    Me.Cursor = Cursors.Default
                End If
            End If


            ' Same flow as F3, but the pattern is tested against every grid column.
            If e.Alt = False And e.KeyCode = Keys.F4 Then

                If Not Verifica_Modifiche_DataBASE() Then Exit Sub

                ' The default text and the ORDER BY column still come from the current column,
                ' even though the search covers all columns.
                Dim DATO_DA_CERCARE_VALUE As String = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).Value.ToString
                Dim DATO_DA_CERCARE_DATAFIELD As String = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).DataField.ToString
                Dim COLONNAACTIVE As Integer = C1TrueDBGrid1.Col
                Dim DATO_DA_CERCARE As String = InputBox("Enter text to search for all in the fields of table current ." & vbNewLine & _
                                             vbNewLine & _
                                             "Note: the use of the character '*' is allowed for partial selections: it allows all the characters between one or two parts of a searched text string to be omitted." & vbNewLine & _
                                             vbNewLine & _
                                             "Digit a single asterisk to reorder the entire table according to the current field." & vbNewLine & _
                                             vbNewLine, "Zaldenix Info", DATO_DA_CERCARE_VALUE)
                ' Same conversions as F3: each * becomes % and each ' becomes ''.
                DATO_DA_CERCARE = Replace(DATO_DA_CERCARE, "*", "%")
                DATO_DA_CERCARE = Replace(DATO_DA_CERCARE, "'", "''")
                ' An empty or cancelled answer skips the search.
                If DATO_DA_CERCARE = Nothing Then

                Else
                    Dim stringaSQL As String = "SELECT * FROM ZALDENIX_DATI_PARTICELLE "

                    stringaSQL &= "WHERE "
                    Dim stringaWHERE As String = Nothing
                    ' Adds one LIKE per grid column, joined with OR; the last term has no trailing
                    ' OR. For columns FOGLIO and NUMERO and the input 12*, the clause is
                    ' [ZALDENIX_DATI_PARTICELLE.FOGLIO] LIKE '12%' OR [ZALDENIX_DATI_PARTICELLE.NUMERO]
                    ' LIKE '12%'. Rows are still ordered by the column that was current.
                    For i As Integer = 0 To Me.C1TrueDBGrid1.Columns.Count - 1
                        If (i = Me.C1TrueDBGrid1.Columns.Count - 1) Then
                            stringaWHERE &= "[ZALDENIX_DATI_PARTICELLE." & C1TrueDBGrid1.Columns(i).DataField.ToString & "] LIKE '" & DATO_DA_CERCARE & "' "
                        Else
                            stringaWHERE &= "[ZALDENIX_DATI_PARTICELLE." & C1TrueDBGrid1.Columns(i).DataField.ToString & "] LIKE '" & DATO_DA_CERCARE & "' OR "
                        End If
                    Next
                    ' The ORDER BY field follows the last LIKE term, which carries its own
                    ' trailing space.
                    stringaSQL &= stringaWHERE & "ORDER BY " & DATO_DA_CERCARE_DATAFIELD
                    ' Reloads, then runs the same no-op save and read-out refresh as F3.
                    Load_DataBASE(stringaSQL)
                    Update_DataBASE()
                    Aggiorna_Dati_Griglia()
                End If
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default 'cursore mouse default
            Dim st As New StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod()
            Dim msgerrore As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & sf.Name & ")"
            MsgBox(msgerrore, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msgerrore)
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes the read-out when any of the eight navigation keys is released, by which time the
    ''' grid has already moved to the new cell. Other keys, including typing, leave the read-out as
    ''' it was.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyUp(sender As Object, e As KeyEventArgs) Handles C1TrueDBGrid1.KeyUp
        Try
            If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up Or e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.PageDown Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then
                Aggiorna_Dati_Griglia()
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default 'cursore mouse default
            Dim st As New StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod()
            Dim msgerrore As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & sf.Name & ")"
            MsgBox(msgerrore, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msgerrore)
        End Try
    End Sub

    ''' <summary>
    ''' A click can change the current cell, so the read-out is refreshed. Clicks that do not move
    ''' keep the same values.
    ''' </summary>
    Private Sub C1TrueDBGrid1_MouseClick(sender As Object, e As MouseEventArgs) Handles C1TrueDBGrid1.MouseClick
        Try
            Aggiorna_Dati_Griglia()
        Catch ex As Exception
            Me.Cursor = Cursors.Default 'cursore mouse default
            Dim st As New StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod()
            Dim msgerrore As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & sf.Name & ")"
            MsgBox(msgerrore, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msgerrore)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the cell text that Aggiorna_Dati_Griglia put on the button to the clipboard,
    ''' replacing its contents.
    ''' </summary>
    Private Sub RibbonButton1_Click(sender As Object, e As EventArgs) Handles RibbonButton1.Click
        Clipboard.Clear()
        Clipboard.SetText(RibbonButton1.Text)
    End Sub

    ''' <summary>
    ''' Copies rows from the 2000_DATI_PARTICELLE table of a chosen database into the project table,
    ''' then fills Null amounts with zero and reloads. It runs only when the grid shows no rows.
    ''' </summary>
    Private Sub ImportFromXREFToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportFromXREFToolStripMenuItem.Click
        Try
            ' Count - 1 <> -1 is the same as Count <> 0. The count is of the rows the grid shows
            ' in split 0, which after a search or filter can differ from the rows stored in the
            ' table.
            If Me.C1TrueDBGrid1.Splits(0).Rows.Count - 1 <> -1 Then
                MsgBox("Importazione possibile solo con base dati vuota ...", MsgBoxStyle.Exclamation, "Zaldenix Info")
                Exit Sub
            End If

            ' The dialog starts in the user's database folder and lists .accdb files first, with
            ' an All Files option.
            Dim dlg As New OpenFileDialog
            With dlg
                .RestoreDirectory = True
                .AddExtension = True
                .ValidateNames = True
                .ShowHelp = True
                .DefaultExt = "accdb"
                .FileName = "" 'genera il Warning "Filename requires a valid filename."
                .Title = "Open Microsoft database"
                .Filter = "Microsoft db (*.accdb)|*.accdb|All Files (*.*)|*.*"
                .FilterIndex = 1

                .InitialDirectory = My.Settings.User_MYDOCUMENT_DATABASE_FOLDER

            End With

            ' Cancel leaves everything unchanged.
            If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Me.Cursor = Cursors.WaitCursor
                Application.DoEvents()

                ' The chosen path is stored in the settings as the cross-reference connection
                ' string, using the ACE OLE DB provider. The INSERT below runs on this connection.
                My.Settings.BGA_PRJ_strConn_XREF = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & dlg.FileName

                ' Today's date, formatted as day, month and four-digit year, is written as a
                ' literal into DATA_ESTRAZIONEDATI_UTE of every imported row. The / in a custom
                ' format is replaced by the current culture's date separator.
                Dim DATA_ESTRAZIONEDATI_UTE As Date = Date.Now
                Dim DATA_ESTRAZIONE_A As String
                DATA_ESTRAZIONE_A = DATA_ESTRAZIONEDATI_UTE.ToString("dd/MM/yyyy")


                'Attenzione: con la condizione senza il campo (nomi di select devono corrispondere alla insert), l insert si deve
                    'fare entro la stessa connessione db init e db XREF altrimenti si duplica sulla prima connessione.
                Dim stringaSQL As String = "INSERT INTO [" & My.Settings.ProjectNAME_FOLDER & "\" & My.Settings.ProjectNAME_ACCDB & ";pwd=DB_PASSWORD_PLACEHOLDER].ZALDENIX_DATI_PARTICELLE ( DATA_ESTRAZIONEDATI_UTE, CODICE_AMMINISTRATIVO, SEZIONE, IDENTIFICATIVO_IMMOBILE, TIPO_IMMOBILE, PROGRESSIVO, " & _
                "TIPO_RECORD, FOGLIO, NUMERO, DENOMINATORE, SUBALTERNO, EDIFICIALITA, QUALITA, CLASSE, SUP_ETTARI, SUP_ARE, SUP_CENTIARE, FLAG_REDDITO, FLAG_PORZIONE, FLAG_DEDUZIONI, " & _
                "REDDITO_DOMINICALE_EURO, REDDITO_AGRARIO_EURO, PARTITA, ANNOTAZIONE ) " & _
                "SELECT '" & DATA_ESTRAZIONE_A & "', [2000_DATI_PARTICELLE].CODICE_AMMINISTRATIVO, [2000_DATI_PARTICELLE].SEZIONE, [2000_DATI_PARTICELLE].IDENTIFICATIVO_IMMOBILE, [2000_DATI_PARTICELLE].TIPO_IMMOBILE, [2000_DATI_PARTICELLE].PROGRESSIVO, " & _
                "[2000_DATI_PARTICELLE].TIPO_RECORD, [2000_DATI_PARTICELLE].FOGLIO, [2000_DATI_PARTICELLE].NUMERO, [2000_DATI_PARTICELLE].DENOMINATORE, [2000_DATI_PARTICELLE].SUBALTERNO, [2000_DATI_PARTICELLE].EDIFICIALITA, [2000_DATI_PARTICELLE].QUALITA, [2000_DATI_PARTICELLE].CLASSE, [2000_DATI_PARTICELLE].SUP_ETTARI, [2000_DATI_PARTICELLE].SUP_ARE, [2000_DATI_PARTICELLE].SUP_CENTIARE, [2000_DATI_PARTICELLE].FLAG_REDDITO, [2000_DATI_PARTICELLE].FLAG_PORZIONE, [2000_DATI_PARTICELLE].FLAG_DEDUZIONI, " & _
                "[2000_DATI_PARTICELLE].REDDITO_DOMINICALE_EURO, [2000_DATI_PARTICELLE].REDDITO_AGRARIO_EURO, [2000_DATI_PARTICELLE].PARTITA, [2000_DATI_PARTICELLE].ANNOTAZIONE " & _
                "FROM 2000_DATI_PARTICELLE; "


                ' The statement runs on a connection to the chosen file. The SELECT reads
                ' 2000_DATI_PARTICELLE there, and the INSERT writes to the project database named
                ' by folder and file in brackets. Values go to the INSERT columns by position,
                ' with the date text first.
                Dim BGA_connection_update_DB As New OleDbConnection(My.Settings.BGA_PRJ_strConn_XREF)
                BGA_connection_update_DB.Open()
                ' The Finally closes the connection even when the INSERT fails. The exception then
                ' reaches the outer catch, and the Null clean-up and reload do not run.
                Try
                    Dim scriviDBCommand As New OleDbCommand(stringaSQL, BGA_connection_update_DB)
                    scriviDBCommand.ExecuteNonQuery()
                Finally
                    BGA_connection_update_DB.Close()
                End Try

                ' Sets Null amount columns in the project table to 0, including those of the rows
                ' just added. It resets the cursor to the default when it ends.
                ClearNullCellValueToolStripMenuItem_Click(sender, e)

                Dim stringaSQL2 As String = "SELECT * FROM ZALDENIX_DATI_PARTICELLE "
                ' Reloads the full table so the imported rows appear.
                Load_DataBASE(stringaSQL2)
                Aggiorna_Dati_Griglia()
                Me.Cursor = Cursors.Default

            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default 'cursore mouse default
            Dim st As New StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod()
            Dim msgerrore As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & sf.Name & ")"
            MsgBox(msgerrore, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msgerrore)
        End Try
    End Sub

    ''' <summary>
    ''' Same save as Update_DataBASE, followed by disabling the button. If saving throws, the catch
    ''' runs before the disable, so the button stays enabled and the unsaved rows stay pending.
    ''' </summary>
    Private Sub SaveDBbutton_Click(sender As Object, e As EventArgs) Handles SaveDBbutton.Click
        Try

            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
            BindingSource1.EndEdit()


            ' Same test as Update_DataBASE. When GetChanges is Nothing nothing is sent, yet the
            ' button is still disabled below.
            If IsNothing(BGA_dataset.GetChanges) Then
            Else

                BGA_dataadapter.AcceptChangesDuringUpdate = True
                BGA_dataadapter.Update(BGA_dataset, "ZALDENIX_DATI_PARTICELLE")

                BGA_dataadapter.UpdateCommand = BGA_builder.GetUpdateCommand()

            End If
            Me.SaveDBbutton.Enabled = False
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default 'cursore mouse default
            Dim st As New StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod()
            Dim msgerrore As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & sf.Name & ")"
            MsgBox(msgerrore, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msgerrore)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every row the grid shows, one at a time with a save after each, and stops at the
    ''' first row whose save fails.
    ''' </summary>
    Private Sub DeleteFilteredDataToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteFilteredDataToolStripMenuItem.Click
        Try
            Application.DoEvents()
            Dim RispostaMSG As DialogResult
            ' No is the default button.
            RispostaMSG = MessageBox.Show("Do you want to delete all filtered data ?", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

            ' The wait cursor is set even when the answer is No; it is reset below in both cases.
            Me.Cursor = Cursors.WaitCursor

            If RispostaMSG = Windows.Forms.DialogResult.Yes Then
                ' The upper bound is read once when the loop starts, so a grid showing 3 rows
                ' gives exactly 3 passes. Each pass moves to row 0 and deletes it, and the row
                ' below moves up for the next pass.
                For i As Integer = 0 To Me.C1TrueDBGrid1.Splits(0).Rows.Count - 1
                    Me.C1TrueDBGrid1.Row = 0
                    ' Removes the current row through the grid's binding, marking its row deleted
                    ' in the DataSet until the save below.
                    Me.C1TrueDBGrid1.Delete()
                    ' Each deleted row is written at once through the save handler, which also
                    ' disables the Save button.
                    SaveDBbutton_Click(sender, e)
                    ' After a successful save, the accepted table has no changes. Any changes left
                    ' over mean the save failed and its catch has already shown the error, so the
                    ' loop stops with the rest of the rows still shown.
                    If Not IsNothing(BGA_dataset.Tables("ZALDENIX_DATI_PARTICELLE").GetChanges()) Then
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
            Dim sf As System.Reflection.MethodBase = st.GetMethod()
            Dim msgerrore As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & sf.Name & ")"
            MsgBox(msgerrore, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msgerrore)
        End Try
    End Sub

    ''' <summary>
    ''' Deleting through the navigator only marks the row deleted in the DataSet. Enabling Save lets
    ''' the user write that deletion to the database.
    ''' </summary>
    Private Sub BindingNavigatorDeleteItem_Click(sender As Object, e As EventArgs) Handles BindingNavigatorDeleteItem.Click

        Me.SaveDBbutton.Enabled = True

    End Sub

    ''' <summary>
    ''' Sets up the print layout and opens the grid's print preview. It uses a bold page header with
    ''' the table name, column headers on every page, a page footer, and the grid's colors turned
    ''' off.
    ''' </summary>
    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripButton3.Click

        With Me.C1TrueDBGrid1.PrintInfo
            'Bold page header caption
            Dim font As System.Drawing.Font
            ' The new font keeps the header's name and size and only adds bold.
            font = New System.Drawing.Font(.PageHeaderStyle.Font.Name, .PageHeaderStyle.Font.Size, FontStyle.Bold)
            .PageHeaderStyle.Font = font

            .PageHeader = "Zaldenix.Evo - Archivio Dati di progetto (ZALDENIX_DATI_PARTICELLE)"
            .RepeatColumnHeaders = True
            .PageFooter = "Page: \p"
            .UseGridColors = False
            'Preview
            .PrintPreview()
        End With
    End Sub

    ''' <summary>
    ''' Offers to save, stores the grid layout when zoom is at 100%, then hides the form.
    ''' </summary>
    Private Sub ProDATI_Particelle_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' The result is ignored. A No answer drops the edits along with the form, and a failed
            ' save shows its error while the close still goes on.
            Verifica_Modifiche_DataBASE()
            Dim i As Integer

            For i = 0 To Application.OpenForms.Count - 1
                If Application.OpenForms.Item(i).Name.ToString = "MDIParent1" Then
                End If
            Next i
            ' The layout is saved only at 100%, so the file never holds zoomed sizes. Closing at
            ' another level leaves the existing file unchanged.
            If Me.Zoom100.Checked = True Then
                ' The file name is fixed, so this form always reads and writes the same layout
                ' file in the user's grid folder.
                Me.C1TrueDBGrid1.SaveLayout(My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER & "\ProDATI_Particelle.xml")
            End If
            Me.Visible = False
        Catch ex As Exception
            Me.Cursor = Cursors.Default 'cursore mouse default
            Dim st As New StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod()
            Dim msgerrore As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & sf.Name & ")"
            MsgBox(msgerrore, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msgerrore)
        End Try

    End Sub


    ''' <summary>
    ''' Binds the grid, loads the saved layout and all rows, sizes the print preview, resets docking
    ''' and position, and records the zoom baselines. Any exception skips every later step,
    ''' including the baselines.
    ''' </summary>
    Private Sub ProDATI_Particelle_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Application.DoEvents()  'serve per compilare comunque la coda dei messaggi di Windows
            Dim stringaSQL As String
            Me.Cursor = Cursors.WaitCursor

            ' The grid gets its data source before the layout is loaded, so the layout applies to
            ' a bound grid.
            Me.C1TrueDBGrid1.DataSource = BindingSource1


            ' Reads the column layout that the FormClosed handler saves to the user's grid folder.
            Me.C1TrueDBGrid1.LoadLayout(My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER & "\ProDATI_Particelle.xml")

            ' The preview opens at 100% and at four fifths of the screen size. A 1920 by 1080
            ' screen gives 1536 by 864.
            Me.C1TrueDBGrid1.PreviewInfo.ZoomFactor = 100
            Me.C1TrueDBGrid1.PreviewInfo.Size = New Size(My.Computer.Screen.Bounds.Width / 1.25, My.Computer.Screen.Bounds.Height / 1.25)

            stringaSQL = "SELECT * FROM ZALDENIX_DATI_PARTICELLE "
            ' First load of the full table. This is also the query the adapter will save through
            ' until another load.
            Load_DataBASE(stringaSQL)

            ' Fills the read-out for the cell that is current after the first load.
            Aggiorna_Dati_Griglia()

            Dim DimensioneIniziale As Size
            Dim W_Originale, H_Originale As Integer
            ' The size is read before Dock is cleared and set again afterwards, so undocking
            ' leaves the form at the size it had, now placed at the top left corner.
            DimensioneIniziale = Me.Size
            W_Originale = DimensioneIniziale.Width
            H_Originale = DimensioneIniziale.Height
            'imposta proprietà form originali 
            Me.Dock = DockStyle.None
            Me.Size = New Size(W_Originale, H_Originale)
            Me.Location = New Point(0, 0)
            Dim RisoluzioneVideoTwips As Integer = SystemInformation.PrimaryMonitorSize.Width * 15 / 567 / 2.54
            Me.DimW.Visible = False
            Me.DimH.Visible = False

            Me.C1TrueDBGrid1.VisualStyle = C1.Win.C1TrueDBGrid.VisualStyle.Custom

            ' LOAD original column widths 
            Dim col As C1.Win.C1TrueDBGrid.C1DisplayColumn
            ' Widths are read after the layout and data are loaded, so the baselines are the
            ' layout's widths. BGA_Zoom_colWidths is only added to here, once per form instance.
            For Each col In Me.C1TrueDBGrid1.Splits(0).DisplayColumns
                BGA_Zoom_colWidths.Add(CSng(col.Width))
            Next

            ' Baseline row height, record selector width and Normal font size for BGA_Zoom. Until
            ' this runs, they are zero.
            BGA_Zoom_rowHeight = Me.C1TrueDBGrid1.RowHeight
            BGA_Zoom_recSelWidth = Me.C1TrueDBGrid1.RecordSelectorWidth
            BGA_Zoom_fontSize = Me.C1TrueDBGrid1.Styles("Normal").Font.Size

            Me.RibbonProgressBar1.Visible = False

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default 'cursore mouse default
            Dim st As New StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod()
            Dim msgerrore As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & sf.Name & ")"
            MsgBox(msgerrore, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msgerrore)
        End Try

    End Sub


    ''' <summary>
    ''' After confirmation, strips leading zeros from NUMERO in the project table with direct
    ''' UPDATEs, then reloads.
    ''' </summary>
    Private Sub ToolStripButton4_Click(sender As Object, e As EventArgs) Handles ToolStripButton4.Click
        Try
            Dim RispostaMSG As DialogResult
            RispostaMSG = MessageBox.Show("Si vuole avviare la funzione di Ver. e modifica nome particelle ?", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            ' Any answer other than Yes, including closing the box, ends here. No is the default.
            If RispostaMSG <> Windows.Forms.DialogResult.Yes Then Exit Sub
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor

            'Modifiche nome disegni con 05 davanti per rimuovere lo zero
            For i = 0 To 5

                ' Six passes, each removing one leading 0 from every NUMERO that starts with 0.
                ' For example, 000123 becomes 0123 after two passes and 123 after three, and the
                ' remaining passes match nothing. Mid from position 2 keeps at most 10 characters,
                ' so a 12-character value starting with 0 also loses its last character, and a
                ' lone 0 becomes an empty string.
                Dim stringaSQL As String = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.NUMERO = MID([ZALDENIX_DATI_PARTICELLE]![NUMERO],2,10) WHERE ZALDENIX_DATI_PARTICELLE.NUMERO LIKE '0%'; "
                ' Each pass opens and closes its own connection, so the passes are committed one
                ' by one. An error in one pass leaves the earlier passes applied.
                Dim BGA_connection_update_DB As New OleDbConnection(My.Settings.BGA_PRJ_strConn)
                BGA_connection_update_DB.Open()
                Dim scriviDBCommand As New OleDbCommand(stringaSQL, BGA_connection_update_DB)
                scriviDBCommand.ExecuteNonQuery()
                BGA_connection_update_DB.Close()
            Next
            Dim stringaSQL1 As String = "SELECT * FROM ZALDENIX_DATI_PARTICELLE "
            ' The reload shows the renamed values.
            Load_DataBASE(stringaSQL1)
            Aggiorna_Dati_Griglia()
            Me.Cursor = Cursors.Default
            MsgBox("Aggiornamento dati eseguito ...", MsgBoxStyle.Information, "Zaldenix Info")
        Catch ex As Exception
            Me.Cursor = Cursors.Default 'cursore mouse default
            Dim st As New StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod()
            Dim msgerrore As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & sf.Name & ")"
            MsgBox(msgerrore, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msgerrore)
        End Try
    End Sub

    ''' <summary>
    ''' Sets every Null in 47 columns of the project table to '0', one UPDATE per column in a fixed
    ''' order, each on its own connection. It does not reload the grid. The import handlers that
    ''' call it reload afterwards; when it is run from the menu, the grid shows the new zeros only
    ''' after the next load.
    ''' </summary>
    Private Sub ClearNullCellValueToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ClearNullCellValueToolStripMenuItem.Click
        ' Declared outside the Try so the catch can close whichever connection is open when a
        ' statement fails.
        Dim BGA_connection_update_DB As OleDbConnection = Nothing
        Try
            Me.Cursor = Cursors.WaitCursor

            ' Only rows where the column is Null change. Rows with any value, zero included, are
            ' untouched.
            Dim stringaSQL As String = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.REDDITO_DOMINICALE_EURO = '0' WHERE (((ZALDENIX_DATI_PARTICELLE.REDDITO_DOMINICALE_EURO) Is Null));"
            BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection_update_DB.Open()
            Dim scriviDBCommand As New OleDbCommand(stringaSQL, BGA_connection_update_DB)
            scriviDBCommand.ExecuteNonQuery()
            BGA_connection_update_DB.Close()

            ' Each block below repeats the same steps for the next column: new connection, open,
            ' run, close. If one fails, for example because the column does not exist, the catch
            ' closes that connection. The earlier columns stay updated and the later ones are not
            ' touched.
            stringaSQL = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.REDDITO_AGRARIO_EURO = '0' WHERE (((ZALDENIX_DATI_PARTICELLE.REDDITO_AGRARIO_EURO) Is Null));"
            BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection_update_DB.Open()
            scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
            scriviDBCommand.ExecuteNonQuery()
            BGA_connection_update_DB.Close()

            ' The next seven statements cover the OCCUPARE_ columns, from LUNGHEZZA to
            ' TOTINDENNITA.
            stringaSQL = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.OCCUPARE_LUNGHEZZA = '0' WHERE (((ZALDENIX_DATI_PARTICELLE.OCCUPARE_LUNGHEZZA) Is Null));"
            BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection_update_DB.Open()
            scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
            scriviDBCommand.ExecuteNonQuery()
            BGA_connection_update_DB.Close()

            stringaSQL = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.OCCUPARE_LARGHEZZA = '0' WHERE (((ZALDENIX_DATI_PARTICELLE.OCCUPARE_LARGHEZZA) Is Null));"
            BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection_update_DB.Open()
            scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
            scriviDBCommand.ExecuteNonQuery()
            BGA_connection_update_DB.Close()

            stringaSQL = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.OCCUPARE_SUPERFICIE = '0' WHERE (((ZALDENIX_DATI_PARTICELLE.OCCUPARE_SUPERFICIE) Is Null));"
            BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection_update_DB.Open()
            scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
            scriviDBCommand.ExecuteNonQuery()
            BGA_connection_update_DB.Close()

            stringaSQL = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.OCCUPARE_INDENNITAEUROMQ = '0' WHERE (((ZALDENIX_DATI_PARTICELLE.OCCUPARE_INDENNITAEUROMQ) Is Null));"
            BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection_update_DB.Open()
            scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
            scriviDBCommand.ExecuteNonQuery()
            BGA_connection_update_DB.Close()

            stringaSQL = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.OCCUPARE_INDENNITA = '0' WHERE (((ZALDENIX_DATI_PARTICELLE.OCCUPARE_INDENNITA) Is Null));"
            BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection_update_DB.Open()
            scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
            scriviDBCommand.ExecuteNonQuery()
            BGA_connection_update_DB.Close()

            stringaSQL = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.OCCUPARE_MAGGIORAZIONIPERC = '0' WHERE (((ZALDENIX_DATI_PARTICELLE.OCCUPARE_MAGGIORAZIONIPERC) Is Null));"
            BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection_update_DB.Open()
            scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
            scriviDBCommand.ExecuteNonQuery()
            BGA_connection_update_DB.Close()

            stringaSQL = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.OCCUPARE_TOTINDENNITA = '0' WHERE (((ZALDENIX_DATI_PARTICELLE.OCCUPARE_TOTINDENNITA) Is Null));"
            BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection_update_DB.Open()
            scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
            scriviDBCommand.ExecuteNonQuery()
            BGA_connection_update_DB.Close()

            ' Seven statements for the ASSERVIRE_ columns, with the same suffixes in the same
            ' order as the OCCUPARE_ group.
            stringaSQL = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.ASSERVIRE_LUNGHEZZA = '0' WHERE (((ZALDENIX_DATI_PARTICELLE.ASSERVIRE_LUNGHEZZA) Is Null));"
            BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection_update_DB.Open()
            scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
            scriviDBCommand.ExecuteNonQuery()
            BGA_connection_update_DB.Close()

            stringaSQL = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.ASSERVIRE_LARGHEZZA = '0' WHERE (((ZALDENIX_DATI_PARTICELLE.ASSERVIRE_LARGHEZZA) Is Null));"
            BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection_update_DB.Open()
            scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
            scriviDBCommand.ExecuteNonQuery()
            BGA_connection_update_DB.Close()

            stringaSQL = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.ASSERVIRE_SUPERFICIE = '0' WHERE (((ZALDENIX_DATI_PARTICELLE.ASSERVIRE_SUPERFICIE) Is Null));"
            BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection_update_DB.Open()
            scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
            scriviDBCommand.ExecuteNonQuery()
            BGA_connection_update_DB.Close()

            stringaSQL = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.ASSERVIRE_INDENNITAEUROMQ = '0' WHERE (((ZALDENIX_DATI_PARTICELLE.ASSERVIRE_INDENNITAEUROMQ) Is Null));"
            BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection_update_DB.Open()
            scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
            scriviDBCommand.ExecuteNonQuery()
            BGA_connection_update_DB.Close()

            stringaSQL = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.ASSERVIRE_INDENNITA = '0' WHERE (((ZALDENIX_DATI_PARTICELLE.ASSERVIRE_INDENNITA) Is Null));"
            BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection_update_DB.Open()
            scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
            scriviDBCommand.ExecuteNonQuery()
            BGA_connection_update_DB.Close()

            stringaSQL = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.ASSERVIRE_MAGGIORAZIONIPERC = '0' WHERE (((ZALDENIX_DATI_PARTICELLE.ASSERVIRE_MAGGIORAZIONIPERC) Is Null));"
            BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection_update_DB.Open()
            scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
            scriviDBCommand.ExecuteNonQuery()
            BGA_connection_update_DB.Close()

            stringaSQL = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.ASSERVIRE_TOTINDENNITA = '0' WHERE (((ZALDENIX_DATI_PARTICELLE.ASSERVIRE_TOTINDENNITA) Is Null));"
            BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection_update_DB.Open()
            scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
            scriviDBCommand.ExecuteNonQuery()
            BGA_connection_update_DB.Close()


            ' Seven statements for the ESPROPRIARE_ columns, with the same suffixes in the same
            ' order.
            stringaSQL = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_LUNGHEZZA = '0' WHERE (((ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_LUNGHEZZA) Is Null));"
            BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection_update_DB.Open()
            scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
            scriviDBCommand.ExecuteNonQuery()
            BGA_connection_update_DB.Close()

            stringaSQL = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_LARGHEZZA = '0' WHERE (((ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_LARGHEZZA) Is Null));"
            BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection_update_DB.Open()
            scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
            scriviDBCommand.ExecuteNonQuery()
            BGA_connection_update_DB.Close()

            stringaSQL = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_SUPERFICIE = '0' WHERE (((ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_SUPERFICIE) Is Null));"
            BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection_update_DB.Open()
            scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
            scriviDBCommand.ExecuteNonQuery()
            BGA_connection_update_DB.Close()

            stringaSQL = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_INDENNITAEUROMQ = '0' WHERE (((ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_INDENNITAEUROMQ) Is Null));"
            BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection_update_DB.Open()
            scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
            scriviDBCommand.ExecuteNonQuery()
            BGA_connection_update_DB.Close()

            stringaSQL = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_INDENNITA = '0' WHERE (((ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_INDENNITA) Is Null));"
            BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection_update_DB.Open()
            scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
            scriviDBCommand.ExecuteNonQuery()
            BGA_connection_update_DB.Close()

            stringaSQL = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_MAGGIORAZIONIPERC = '0' WHERE (((ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_MAGGIORAZIONIPERC) Is Null));"
            BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection_update_DB.Open()
            scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
            scriviDBCommand.ExecuteNonQuery()
            BGA_connection_update_DB.Close()

            stringaSQL = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_TOTINDENNITA = '0' WHERE (((ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_TOTINDENNITA) Is Null));"
            BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection_update_DB.Open()
            scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
            scriviDBCommand.ExecuteNonQuery()
            BGA_connection_update_DB.Close()

            ' Seven statements for the IND_EXTRA1_ columns, with the same suffixes in the same
            ' order.
            stringaSQL = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_LUNGHEZZA = '0' WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_LUNGHEZZA) Is Null));"
            BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection_update_DB.Open()
            scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
            scriviDBCommand.ExecuteNonQuery()
            BGA_connection_update_DB.Close()

            stringaSQL = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_LARGHEZZA = '0' WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_LARGHEZZA) Is Null));"
            BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection_update_DB.Open()
            scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
            scriviDBCommand.ExecuteNonQuery()
            BGA_connection_update_DB.Close()


            stringaSQL = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_SUPERFICIE = '0' WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_SUPERFICIE) Is Null));"
            BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection_update_DB.Open()
            scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
            scriviDBCommand.ExecuteNonQuery()
            BGA_connection_update_DB.Close()


            stringaSQL = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_INDENNITAEUROMQ = '0' WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_INDENNITAEUROMQ) Is Null));"
            BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection_update_DB.Open()
            scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
            scriviDBCommand.ExecuteNonQuery()
            BGA_connection_update_DB.Close()

            stringaSQL = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_INDENNITA = '0' WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_INDENNITA) Is Null));"
            BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection_update_DB.Open()
            scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
            scriviDBCommand.ExecuteNonQuery()
            BGA_connection_update_DB.Close()

            stringaSQL = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_MAGGIORAZIONIPERC = '0' WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_MAGGIORAZIONIPERC) Is Null));"
            BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection_update_DB.Open()
            scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
            scriviDBCommand.ExecuteNonQuery()
            BGA_connection_update_DB.Close()

            stringaSQL = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_TOTINDENNITA = '0' WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_TOTINDENNITA) Is Null));"
            BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection_update_DB.Open()
            scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
            scriviDBCommand.ExecuteNonQuery()
            BGA_connection_update_DB.Close()

            ' Seven statements for the IND_EXTRA2_ columns, with the same suffixes in the same
            ' order.
            stringaSQL = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_LUNGHEZZA = '0' WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_LUNGHEZZA) Is Null));"
            BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection_update_DB.Open()
            scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
            scriviDBCommand.ExecuteNonQuery()
            BGA_connection_update_DB.Close()

            stringaSQL = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_LARGHEZZA = '0' WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_LARGHEZZA) Is Null));"
            BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection_update_DB.Open()
            scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
            scriviDBCommand.ExecuteNonQuery()
            BGA_connection_update_DB.Close()


            stringaSQL = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_SUPERFICIE = '0' WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_SUPERFICIE) Is Null));"
            BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection_update_DB.Open()
            scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
            scriviDBCommand.ExecuteNonQuery()
            BGA_connection_update_DB.Close()


            stringaSQL = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_INDENNITAEUROMQ = '0' WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_INDENNITAEUROMQ) Is Null));"
            BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection_update_DB.Open()
            scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
            scriviDBCommand.ExecuteNonQuery()
            BGA_connection_update_DB.Close()

            stringaSQL = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_INDENNITA = '0' WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_INDENNITA) Is Null));"
            BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection_update_DB.Open()
            scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
            scriviDBCommand.ExecuteNonQuery()
            BGA_connection_update_DB.Close()

            stringaSQL = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_MAGGIORAZIONIPERC = '0' WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_MAGGIORAZIONIPERC) Is Null));"
            BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection_update_DB.Open()
            scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
            scriviDBCommand.ExecuteNonQuery()
            BGA_connection_update_DB.Close()

            stringaSQL = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_TOTINDENNITA = '0' WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_TOTINDENNITA) Is Null));"
            BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection_update_DB.Open()
            scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
            scriviDBCommand.ExecuteNonQuery()
            BGA_connection_update_DB.Close()

            ' Seven statements for the IND_EXTRA3_ columns. IND_EXTRA3_TOTINDENNITA among them is
            ' also the marker column of DepurazioneDbToolStripMenuItem_Click, which resets it to 0
            ' for every row.
            stringaSQL = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_LUNGHEZZA = '0' WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_LUNGHEZZA) Is Null));"
            BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection_update_DB.Open()
            scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
            scriviDBCommand.ExecuteNonQuery()
            BGA_connection_update_DB.Close()


            stringaSQL = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_LARGHEZZA = '0' WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_LARGHEZZA) Is Null));"
            BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection_update_DB.Open()
            scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
            scriviDBCommand.ExecuteNonQuery()
            BGA_connection_update_DB.Close()


            stringaSQL = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_SUPERFICIE = '0' WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_SUPERFICIE) Is Null));"
            BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection_update_DB.Open()
            scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
            scriviDBCommand.ExecuteNonQuery()
            BGA_connection_update_DB.Close()


            stringaSQL = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_INDENNITAEUROMQ = '0' WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_INDENNITAEUROMQ) Is Null));"
            BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection_update_DB.Open()
            scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
            scriviDBCommand.ExecuteNonQuery()
            BGA_connection_update_DB.Close()

            stringaSQL = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_INDENNITA = '0' WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_INDENNITA) Is Null));"
            BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection_update_DB.Open()
            scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
            scriviDBCommand.ExecuteNonQuery()
            BGA_connection_update_DB.Close()

            stringaSQL = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_MAGGIORAZIONIPERC = '0' WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_MAGGIORAZIONIPERC) Is Null));"
            BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection_update_DB.Open()
            scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
            scriviDBCommand.ExecuteNonQuery()
            BGA_connection_update_DB.Close()

            stringaSQL = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_TOTINDENNITA = '0' WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_TOTINDENNITA) Is Null));"
            BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection_update_DB.Open()
            scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
            scriviDBCommand.ExecuteNonQuery()
            BGA_connection_update_DB.Close()

            ' The last three statements cover INDENNITA_SUPPLEMENTARE and the two ESTRATTO_MAPPA_
            ' columns.
            stringaSQL = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.INDENNITA_SUPPLEMENTARE = '0' WHERE (((ZALDENIX_DATI_PARTICELLE.INDENNITA_SUPPLEMENTARE) Is Null));"
            BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection_update_DB.Open()
            scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
            scriviDBCommand.ExecuteNonQuery()
            BGA_connection_update_DB.Close()

            stringaSQL = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.ESTRATTO_MAPPA_X = '0' WHERE (((ZALDENIX_DATI_PARTICELLE.ESTRATTO_MAPPA_X) Is Null));"
            BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection_update_DB.Open()
            scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
            scriviDBCommand.ExecuteNonQuery()
            BGA_connection_update_DB.Close()

            stringaSQL = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.ESTRATTO_MAPPA_Y = '0' WHERE (((ZALDENIX_DATI_PARTICELLE.ESTRATTO_MAPPA_Y) Is Null));"
            BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection_update_DB.Open()
            scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
            scriviDBCommand.ExecuteNonQuery()
            BGA_connection_update_DB.Close()

            ' Reached only when all 47 statements ran.
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ' The field may still hold a connection that its block already closed; closing it
            ' again does nothing.
            If BGA_connection_update_DB IsNot Nothing Then BGA_connection_update_DB.Close()
            Me.Cursor = Cursors.Default 'cursore mouse default
            Dim st As New StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod()
            Dim msgerrore As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & sf.Name & ")"
            MsgBox(msgerrore, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msgerrore)
        End Try
    End Sub

    ''' <summary>
    ''' After confirmation, removes parcel rows not listed in ZALDENIX_LISTA_PROGETTO and owner rows
    ''' whose IDENTIFICATIVO_IMMOBILE matches no remaining parcel. It then compacts the database and
    ''' reloads.
    ''' </summary>
    Private Sub DepurazioneDbToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DepurazioneDbToolStripMenuItem.Click
        Try
            Application.DoEvents()
            Dim RispostaMSG As DialogResult
            RispostaMSG = MessageBox.Show("Si vuole depurare il db dai dati superflui di particelle e proprietari ?", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

            ' No is the default, and any answer other than Yes skips everything.
            If RispostaMSG = Windows.Forms.DialogResult.Yes Then
                Me.Cursor = Cursors.WaitCursor

                Dim stringaSQL As String = "UPDATE ZALDENIX_LISTA_PROGETTO LEFT JOIN ZALDENIX_DATI_PARTICELLE ON (ZALDENIX_LISTA_PROGETTO.NUMERO = ZALDENIX_DATI_PARTICELLE.NUMERO) AND (ZALDENIX_LISTA_PROGETTO.FOGLIO = ZALDENIX_DATI_PARTICELLE.FOGLIO) AND " & _
                                        "(ZALDENIX_LISTA_PROGETTO.SEZIONE = ZALDENIX_DATI_PARTICELLE.SEZIONE)  AND (ZALDENIX_LISTA_PROGETTO.CODICE_AMMINISTRATIVO = ZALDENIX_DATI_PARTICELLE.CODICE_AMMINISTRATIVO) " & _
                                        "SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_TOTINDENNITA = 9999.99; "
                'Monto tutti i codici di campioni descritti nella lista particelle DATI_PARTICELLE
                Dim BGA_connection_update_DB As New OleDbConnection(My.Settings.BGA_PRJ_strConn)
                ' This is the first of three steps: mark, delete, reset. Every parcel that joins
                ' ZALDENIX_LISTA_PROGETTO on NUMERO, FOGLIO, SEZIONE and CODICE_AMMINISTRATIVO gets
                ' 9999.99 in IND_EXTRA3_TOTINDENNITA, which serves here only as a marker. A Null
                ' in any of the four keys gives no match, so that parcel stays unmarked. Each step
                ' commits on its own connection with no transaction. If a later step fails, the
                ' earlier ones stay applied, including markers left at 9999.99.
                BGA_connection_update_DB.Open()
                Dim scriviDBCommand As New OleDbCommand(stringaSQL, BGA_connection_update_DB)
                scriviDBCommand.ExecuteNonQuery()
                BGA_connection_update_DB.Close()

                ' Step two. In Access, DELETE with a field list removes whole rows, here every
                ' parcel whose marker is not 9999.99. A parcel whose IND_EXTRA3_TOTINDENNITA is
                ' Null is kept, since comparing Null gives Null. An unlisted parcel that already
                ' held 9999.99 is kept too.
                stringaSQL = "DELETE ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_TOTINDENNITA FROM ZALDENIX_DATI_PARTICELLE " & _
                             "WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_TOTINDENNITA)<>9999.99)); "
                'ELIMINO tutti i codici di campioni diversi dai record corrispondenti ai dati della particella
                BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
                BGA_connection_update_DB.Open()
                scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
                scriviDBCommand.ExecuteNonQuery()
                BGA_connection_update_DB.Close()

                ' Step three sets the marker column to 0 in every remaining row. The previous
                ' values of IND_EXTRA3_TOTINDENNITA are lost for all parcels, Null ones included.
                stringaSQL = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_TOTINDENNITA = 0; "
                'azzero tutti i codici di campioni diversi dai record corrispondenti ai dati della particella
                BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
                BGA_connection_update_DB.Open()
                scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
                scriviDBCommand.ExecuteNonQuery()
                BGA_connection_update_DB.Close()

                ' Steps four to six repeat mark, delete and reset for owners, using
                ' IND_EXTRA3_MAGGIORAZIONIPERC of ZALDENIX_DATI_PROPRIETARI as the marker. An
                ' owner is marked when its IDENTIFICATIVO_IMMOBILE equals that of a parcel left
                ' after step two, so this step must follow the parcel deletion.
                stringaSQL = "UPDATE ZALDENIX_DATI_PARTICELLE LEFT JOIN ZALDENIX_DATI_PROPRIETARI ON ZALDENIX_DATI_PARTICELLE.IDENTIFICATIVO_IMMOBILE = ZALDENIX_DATI_PROPRIETARI.IDENTIFICATIVO_IMMOBILE " & _
                                  "SET ZALDENIX_DATI_PROPRIETARI.IND_EXTRA3_MAGGIORAZIONIPERC = 9999.99;"
                'Monto tutti i codici di campioni descritti nella lista particelle DATI_PROPRIETARI
                BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
                BGA_connection_update_DB.Open()
                scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
                scriviDBCommand.ExecuteNonQuery()
                BGA_connection_update_DB.Close()

                ' Deletes owners whose marker is not 9999.99. As with parcels, a Null marker keeps
                ' the row.
                stringaSQL = "DELETE ZALDENIX_DATI_PROPRIETARI.IND_EXTRA3_MAGGIORAZIONIPERC FROM ZALDENIX_DATI_PROPRIETARI " & _
                             "WHERE (((ZALDENIX_DATI_PROPRIETARI.IND_EXTRA3_MAGGIORAZIONIPERC)<>9999.99));"
                'ELIMINO tutti i codici di campioni diversi dai record corrispondenti ai dati della particella
                BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
                BGA_connection_update_DB.Open()
                scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
                scriviDBCommand.ExecuteNonQuery()
                BGA_connection_update_DB.Close()

                ' Resets the owner marker to 0 in every remaining owner row.
                stringaSQL = "UPDATE ZALDENIX_DATI_PROPRIETARI SET ZALDENIX_DATI_PROPRIETARI.IND_EXTRA3_MAGGIORAZIONIPERC = 0;"
                'azzero tutti i codici di campioni diversi dai record corrispondenti ai dati della particella
                BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
                BGA_connection_update_DB.Open()
                scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
                scriviDBCommand.ExecuteNonQuery()
                BGA_connection_update_DB.Close()


                '20101122 Adde Compattamento db automatico (chiusura e rwl ...)
                If CompattaDB_Zaldenix(My.Settings.ProjectNAME, My.Settings.ProjectNAME_FOLDER, My.Settings.ProjectNAME_ACCDB, My.Settings.ProjectNAME_ACCDB_PASS) = True Then
                    ' Shown only when CompattaDB_Zaldenix returns True; a False result adds no
                    ' message.
                    MsgBox("Compattamento db riuscito ...", MsgBoxStyle.Information, "Zaldenix Info")
                End If

                ' Unsaved grid edits are not offered for saving before this reload.
                Dim stringaSQL1 As String = "SELECT * FROM ZALDENIX_DATI_PARTICELLE "
                ' The reload shows only the parcels that survived.
                Load_DataBASE(stringaSQL1)
                Aggiorna_Dati_Griglia()
                Me.Cursor = Cursors.Default
                MsgBox("Aggiornamento dati eseguito ...", MsgBoxStyle.Information, "Zaldenix Info")
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod()
            Dim msgerrore As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & sf.Name & ")"
            MsgBox(msgerrore, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msgerrore)
        End Try
    End Sub

    ''' <summary>
    ''' After confirmation, deletes every row of the project table with one statement, then reloads
    ''' the empty table.
    ''' </summary>
    Private Sub DeleteAllDataToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteAllDataToolStripMenuItem.Click
        Try
            Dim RispostaMSG As DialogResult
            RispostaMSG = MessageBox.Show("Do you want to delete all data ?", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

            If RispostaMSG = Windows.Forms.DialogResult.Yes Then
                ' Lets the screen repaint behind the closed message box before the delete starts.
                Application.DoEvents()

                Me.Cursor = Cursors.WaitCursor
                ' DELETE * with no WHERE removes all rows, whatever filter or search the grid
                ' shows.
                Dim stringaSQL As String = "DELETE * FROM ZALDENIX_DATI_PARTICELLE "
                Dim BGA_connection_update_DB As New OleDbConnection(My.Settings.BGA_PRJ_strConn)
                BGA_connection_update_DB.Open()
                Dim scriviDBCommand As New OleDbCommand(stringaSQL, BGA_connection_update_DB)
                scriviDBCommand.ExecuteNonQuery()
                BGA_connection_update_DB.Close()

                Dim stringaSQL1 As String = "SELECT * FROM ZALDENIX_DATI_PARTICELLE "
                Load_DataBASE(stringaSQL1)

                Aggiorna_Dati_Griglia()

                Me.Cursor = Cursors.Default
                MsgBox("All data deleted ... ", MsgBoxStyle.Information, "Zaldenix Info")
            End If

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod()
            Dim msgerrore As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & sf.Name & ")"
            MsgBox(msgerrore, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msgerrore)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the BD_TERRENI table of a chosen database into the project table, mapping letter
    ''' values of NUMERO to numbers and back. It then fills Null amounts with zero and reloads. It
    ''' runs only when the grid shows no rows.
    ''' </summary>
    Private Sub ImportFromAGRIDbToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportFromAGRIDbToolStripMenuItem.Click
        Try
            ' Same empty-grid test as the XREF import: the count of rows shown in split 0 must be
            ' zero.
            If Me.C1TrueDBGrid1.Splits(0).Rows.Count - 1 <> -1 Then
                MsgBox("Importazione possibile solo con base dati vuota ...", MsgBoxStyle.Exclamation, "Zaldenix Info")
                Exit Sub
            End If

            Dim dlg As New OpenFileDialog
            With dlg
                .RestoreDirectory = True
                .AddExtension = True
                .ValidateNames = True
                .ShowHelp = True
                .DefaultExt = "accdb"
                .FileName = "" 'genera il Warning "Filename requires a valid filename."
                .Title = "Open Microsoft database"
                ' The filter lists .mdb files first, with an All Files option.
                .Filter = "Microsoft db (*.mdb)|*.mdb|All Files (*.*)|*.*"
                .FilterIndex = 1

                .InitialDirectory = My.Settings.User_MYDOCUMENT_DATABASE_FOLDER

            End With

            ' Cancel leaves everything unchanged.
            If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Me.Cursor = Cursors.WaitCursor
                Application.DoEvents()

                ' Stores the chosen file as the cross-reference connection string. The letter
                ' swaps and the INSERT run on it, while the swaps back later run on the project
                ' connection.
                My.Settings.BGA_PRJ_strConn_XREF = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & dlg.FileName

                Dim DATA_ESTRAZIONEDATI_UTE As Date = Date.Now
                Dim DATA_ESTRAZIONE_A As String
                DATA_ESTRAZIONE_A = DATA_ESTRAZIONEDATI_UTE.ToString("dd/MM/yyyy")

                'Modifiche nomi disegni in db AGRI :
                Dim stringaSQL As String = "UPDATE BD_TERRENI SET BD_TERRENI.NUMERO = '99901' WHERE (((BD_TERRENI.NUMERO)='A'));"
                ' Before the copy, NUMERO values A to E in BD_TERRENI of the chosen file become
                ' 99901 to 99905, so that Int([NUMERO]) in the INSERT gets a number. These changes
                ' are written to the chosen file and are not undone there.
                Dim BGA_connection_update_DB As New OleDbConnection(My.Settings.BGA_PRJ_strConn_XREF)
                BGA_connection_update_DB.Open()
                Dim scriviDBCommand As New OleDbCommand(stringaSQL, BGA_connection_update_DB)
                scriviDBCommand.ExecuteNonQuery()
                BGA_connection_update_DB.Close()
                ' Same swap for B, C, D and E, each on its own connection. Only these five letters
                ' are mapped.
                stringaSQL = "UPDATE BD_TERRENI SET BD_TERRENI.NUMERO = '99902' WHERE (((BD_TERRENI.NUMERO)='B'));"
                BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn_XREF)
                BGA_connection_update_DB.Open()
                scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
                scriviDBCommand.ExecuteNonQuery()
                BGA_connection_update_DB.Close()
                stringaSQL = "UPDATE BD_TERRENI SET BD_TERRENI.NUMERO = '99903' WHERE (((BD_TERRENI.NUMERO)='C'));"
                BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn_XREF)
                BGA_connection_update_DB.Open()
                scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
                scriviDBCommand.ExecuteNonQuery()
                BGA_connection_update_DB.Close()
                stringaSQL = "UPDATE BD_TERRENI SET BD_TERRENI.NUMERO = '99904' WHERE (((BD_TERRENI.NUMERO)='D'));"
                BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn_XREF)
                BGA_connection_update_DB.Open()
                scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
                scriviDBCommand.ExecuteNonQuery()
                BGA_connection_update_DB.Close()
                stringaSQL = "UPDATE BD_TERRENI SET BD_TERRENI.NUMERO = '99905' WHERE (((BD_TERRENI.NUMERO)='E'));"
                BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn_XREF)
                BGA_connection_update_DB.Open()
                scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
                scriviDBCommand.ExecuteNonQuery()
                BGA_connection_update_DB.Close()

                'Attenzione: con la condizione senza il campo (nomi di select devono corrispondere alla insert), l insert si deve
                    'fare entro la stessa connessione db init e db XREF altrimenti si duplica sulla prima connessione.
                stringaSQL = "INSERT INTO [" & My.Settings.ProjectNAME_FOLDER & "\" & My.Settings.ProjectNAME_ACCDB & ";pwd=DB_PASSWORD_PLACEHOLDER].ZALDENIX_DATI_PARTICELLE " & _
                            "( IDENTIFICATIVO_IMMOBILE, CODICE_AMMINISTRATIVO, SEZIONE, FOGLIO, NUMERO, DENOMINATORE, SUBALTERNO, FLAG_PORZIONE, QUALITA, " & _
                            "CLASSE, SUP_ETTARI, SUP_ARE, SUP_CENTIARE, REDDITO_DOMINICALE_EURO, REDDITO_AGRARIO_EURO, ANNOTAZIONE ) " & _
                            " SELECT " & _
                            "Int(Mid$([BD_TERRENI]![COMUNE],2,10))*1000000000+([FOGLIO]*100000)+Int([BD_TERRENI]![NUMERO]) AS Espr6, BD_TERRENI.COMUNE, BD_TERRENI.SEZIONECENSUARIA, BD_TERRENI.FOGLIO, BD_TERRENI.NUMERO,  " & _
                            "BD_TERRENI.DENOMINATORE, BD_TERRENI.SUBALTERNO, Right([BD_TERRENI]![PORZIONE],1) AS Espr5, BD_TERRENI.QUALITA, BD_TERRENI.CLASSE, " & _
                            "Int([BD_TERRENI].[SUPERFICIE]/10000) AS Espr1,  " & _
                            "Int([BD_TERRENI].[SUPERFICIE]/100)-((Int([BD_TERRENI].[SUPERFICIE]/10000))*100) AS Espr2, " & _
                            "[BD_TERRENI].[SUPERFICIE]-((Int([BD_TERRENI].[SUPERFICIE]/100))*100) AS Espr3,  BD_TERRENI.REDDITO_DOMINICALE, " & _
                            "BD_TERRENI.REDDITO_AGRARIO, " & _
                            "Left([DESCRIZIONE_ATTO]+' - ('+[DATA_ATTO]+')',195) AS Espr4 " & _
                            " FROM BD_TERRENI ORDER BY BD_TERRENI.COMUNE, BD_TERRENI.SEZIONECENSUARIA, " & _
                            "BD_TERRENI.FOGLIO, BD_TERRENI.NUMERO, BD_TERRENI.DENOMINATORE, BD_TERRENI.SUBALTERNO, Right([BD_TERRENI]![PORZIONE],1), Left([DESCRIZIONE_ATTO]+' - ('+[DATA_ATTO]+')',195) DESC;"
                ' Runs on a connection to the chosen file, while the INSERT target is the project
                ' database named in brackets. The values are paired with the INSERT columns by
                ' position in the SELECT. IDENTIFICATIVO_IMMOBILE is the number after the first
                ' character of COMUNE times 1000000000, plus FOGLIO times 100000, plus NUMERO (up to
                ' 99905), as the owners' import builds it: COMUNE X100, FOGLIO 5 and NUMERO 42 give
                ' 100000500042. SUPERFICIE is split into
                ' parts of base 100: 12345 gives SUP_ETTARI 1, SUP_ARE 23 and SUP_CENTIARE 45.
                ' FLAG_PORZIONE takes the last character of PORZIONE. ANNOTAZIONE is
                ' DESCRIZIONE_ATTO, " - (", DATA_ATTO and ")" cut to 195 characters. In Access,
                ' '+' gives Null when either part is Null, so one missing part leaves ANNOTAZIONE
                ' Null.
                BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn_XREF)
                ' If the INSERT fails, the catch shows the error and the chosen file keeps the
                ' numeric codes from the swaps above. The swaps back and the clean-up below do not
                ' run.
                BGA_connection_update_DB.Open()
                scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
                scriviDBCommand.ExecuteNonQuery()
                BGA_connection_update_DB.Close()

                'Modifiche nomi disegni nel db zaldenix :
                stringaSQL = "UPDATE ZALDENIX_DATI_PARTICELLE SET [ZALDENIX_DATI_PARTICELLE].[NUMERO] = 'A' WHERE ((([ZALDENIX_DATI_PARTICELLE].[NUMERO])='99901'));"
                ' After the copy, the project table gets the letters back: 99901 to 99905 become A
                ' to E. A row whose NUMERO really was 99901 in the source also becomes A, since
                ' the two cannot be told apart.
                BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
                BGA_connection_update_DB.Open()
                scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
                scriviDBCommand.ExecuteNonQuery()
                BGA_connection_update_DB.Close()
                stringaSQL = "UPDATE ZALDENIX_DATI_PARTICELLE SET [ZALDENIX_DATI_PARTICELLE].[NUMERO] = 'B' WHERE ((([ZALDENIX_DATI_PARTICELLE].[NUMERO])='99902'));"
                BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
                BGA_connection_update_DB.Open()
                scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
                scriviDBCommand.ExecuteNonQuery()
                BGA_connection_update_DB.Close()
                stringaSQL = "UPDATE ZALDENIX_DATI_PARTICELLE SET [ZALDENIX_DATI_PARTICELLE].[NUMERO] = 'C' WHERE ((([ZALDENIX_DATI_PARTICELLE].[NUMERO])='99903'));"
                BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
                BGA_connection_update_DB.Open()
                scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
                scriviDBCommand.ExecuteNonQuery()
                BGA_connection_update_DB.Close()
                stringaSQL = "UPDATE ZALDENIX_DATI_PARTICELLE SET [ZALDENIX_DATI_PARTICELLE].[NUMERO] = 'D' WHERE ((([ZALDENIX_DATI_PARTICELLE].[NUMERO])='99904'));"
                BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
                BGA_connection_update_DB.Open()
                scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
                scriviDBCommand.ExecuteNonQuery()
                BGA_connection_update_DB.Close()
                stringaSQL = "UPDATE ZALDENIX_DATI_PARTICELLE SET [ZALDENIX_DATI_PARTICELLE].[NUMERO] = 'E' WHERE ((([ZALDENIX_DATI_PARTICELLE].[NUMERO])='99905'));"
                BGA_connection_update_DB = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
                BGA_connection_update_DB.Open()
                scriviDBCommand = New OleDbCommand(stringaSQL, BGA_connection_update_DB)
                scriviDBCommand.ExecuteNonQuery()
                BGA_connection_update_DB.Close()

                ' Sets Null amount columns of the project table to 0, the imported rows included.
                ClearNullCellValueToolStripMenuItem_Click(sender, e)

                Dim stringaSQL2 As String = "SELECT * FROM ZALDENIX_DATI_PARTICELLE "
                ' The reload shows the imported rows.
                Load_DataBASE(stringaSQL2)
                Aggiorna_Dati_Griglia()
                Me.Cursor = Cursors.Default

            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default 'cursore mouse default
            Dim st As New StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod()
            Dim msgerrore As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & sf.Name & ")"
            MsgBox(msgerrore, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msgerrore)
        End Try
    End Sub

End Class
