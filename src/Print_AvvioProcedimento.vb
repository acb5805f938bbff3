' Shows the PRINT_DATI_AVVIO_PROCEDIMENTO table in an editable C1TrueDBGrid, rebuilds that table
' from the owner, parcel, address and municipality-code tables, and prints it either as a paged
' PDF drawn with PdfSharp or through a separate report window. Each grid load goes through
' Load_DataBASE, which replaces the shared dataset, adapter and command builder that the save
' paths (Update_DataBASE, Verifica_Modifiche_DataBASE, SaveDBbutton_Click) read, so a load has to
' run before any save. The F3 and F4 searches, the view-all item and closing the form first offer
' to save pending edits, because a reload throws the old dataset away. Zoom scales the grid from
' base sizes captured at form load, and the grid layout is written back on close only at 100%.
' Most handlers catch their own errors, show a message naming the form and method, and copy it to
' the clipboard.
Imports System.Data.OleDb
Imports C1.C1Excel
Imports C1.Win.C1TrueDBGrid
Imports C1.Framework
Imports PdfSharp
Imports PdfSharp.Pdf
Imports PdfSharp.Drawing

Public Class Print_AvvioProcedimento

    ''' <summary>
    ''' Load_DataBASE replaces the connection, adapter, dataset and builder of this group together,
    ''' and the save paths use the adapter, dataset and builder, so a save always writes back
    ''' through whatever query was loaded last.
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

    ''' <summary>
    ''' Fills a fresh dataset from the given SELECT and binds it to the grid through BindingSource1.
    ''' The connection is opened only for the fill and closed again. The adapter that is kept for
    ''' saving opens and closes that connection on its own when Update runs later.
    ''' </summary>
    Public Sub Load_DataBASE(ByVal QRY_STRING As String)
        Try

            ' The query is stored in the BGA_LastQRY setting before it runs, so the setting holds
            ' it even when the fill below fails.
            My.Settings.BGA_LastQRY = QRY_STRING
            Dim QRY_STRING_Order As String = QRY_STRING

            BGA_connection = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection.Open()

            Dim new_dataset As DataSet = New DataSet

            Dim new_dataadapter As OleDbDataAdapter = New OleDbDataAdapter(QRY_STRING_Order, BGA_connection)
            ' The builder attaches to this adapter and derives INSERT, UPDATE and DELETE commands
            ' from its single-table SELECT when Update needs them. The save paths depend on these
            ' generated commands.
            Dim new_builder As OleDbCommandBuilder = New OleDbCommandBuilder(new_dataadapter)

            ' The table name is fixed. BindingSource1.DataMember, SetDataBinding and every Update
            ' call look the table up by this same name.
            new_dataadapter.Fill(new_dataset, "PRINT_DATI_AVVIO_PROCEDIMENTO")
            ' The shared fields are reassigned only after Fill has succeeded. A failing query
            ' therefore leaves the previous dataset, adapter and binding in place, and the grid
            ' keeps showing the old rows.
            BGA_dataset = new_dataset
            BGA_dataadapter = new_dataadapter
            BGA_builder = new_builder

            Me.BindingSource1.DataSource = BGA_dataset
            Me.BindingSource1.DataMember = "PRINT_DATI_AVVIO_PROCEDIMENTO"

            C1TrueDBGrid1.DataSource = Me.BindingSource1
            ' The third argument, holdFields True, keeps the columns the grid already has,
            ' including those restored from the saved XML layout, instead of regenerating them
            ' from the new table's schema.
            C1TrueDBGrid1.SetDataBinding(Me.BindingSource1, "PRINT_DATI_AVVIO_PROCEDIMENTO", True)

            BGA_connection.Close()

        Catch ex As Exception
            ' This is the error pattern shared by most handlers here. The cursor is reset, then a
            ' StackFrame created inside this method yields its own method name. A message such as
            ' "<error text> (form name - Load_DataBASE)" is then shown and also placed on the
            ' clipboard. In this method the connection is also closed, because the failure may
            ' come after Open.
            If BGA_connection IsNot Nothing Then BGA_connection.Close()
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Dim st As New StackTrace(New StackFrame(True))
            Dim sf As StackFrame = st.GetFrame(0)
            Dim currentMethodName = sf.GetMethod()
            Dim DMsg As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & currentMethodName.Name & ")"
            MsgBox(DMsg, MsgBoxStyle.Critical, "RalreNo  error information ...")
            Clipboard.Clear()
            Clipboard.SetText(DMsg)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the current cell in the ribbon: RibbonButton1 shows the cell text, and the two
    ''' labels show 1-based coordinates. For example, grid Row 0 and Col 2 appear as "Row 1" and
    ''' "Col 3". Loads, mouse clicks and navigation keys call it so the ribbon follows the cursor.
    ''' </summary>
    Sub Aggiorna_Dati_Griglia()
        Try

            RibbonButton1.Text = C1TrueDBGrid1(C1TrueDBGrid1.Row, C1TrueDBGrid1.Col).ToString
            RibbonLabel1.Text = "Row " & C1TrueDBGrid1.Row + 1
            RibbonLabel2.Text = "Col " & C1TrueDBGrid1.Col + 1

        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Dim st As New StackTrace(New StackFrame(True))
            Dim sf As StackFrame = st.GetFrame(0)
            Dim currentMethodName = sf.GetMethod()
            Dim DMsg As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & currentMethodName.Name & ")"
            MsgBox(DMsg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(DMsg)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Writes grid edits back through the adapter built by the last Load_DataBASE. EndEdit first
    ''' commits the cell being edited into its DataRow, because without it GetChanges would not yet
    ''' see that edit. GetChanges returns Nothing when no row was added, changed or deleted, and
    ''' then the database is not touched.
    ''' </summary>
    Sub Update_DataBASE()
        Try
            Application.DoEvents()

            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            BindingSource1.EndEdit()
            If Not IsNothing(BGA_DataSet.GetChanges) Then
                ' AcceptChangesDuringUpdate set to True marks each row as unchanged once it has
                ' been written. A later GetChanges then reports only what is still unsaved.
                BGA_dataadapter.AcceptChangesDuringUpdate = True
                BGA_dataadapter.Update(BGA_dataset, "PRINT_DATI_AVVIO_PROCEDIMENTO")
                BGA_dataadapter.UpdateCommand = BGA_builder.GetUpdateCommand()
            End If
            Me.Cursor = System.Windows.Forms.Cursors.Default
        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Dim st As New StackTrace(New StackFrame(True))
            Dim sf As StackFrame = st.GetFrame(0)
            Dim currentMethodName = sf.GetMethod()
            Dim DMsg As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & currentMethodName.Name & ")"
            MsgBox(DMsg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(DMsg)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Runs the same save as Update_DataBASE, but only after a Yes/No prompt with Yes as the
    ''' default. It returns True when the user answers Yes and the save succeeds, and also when the
    ''' user answers No. It returns False only when something throws. The view-all item and the
    ''' F3/F4 searches stop on False before reloading, so edits that failed to save are not wiped by
    ''' a new dataset.
    ''' </summary>
    Public Function Verifica_Modifiche_DataBASE() As Boolean
        Try
            Application.DoEvents()
            BindingSource1.EndEdit()
            If Not IsNothing(BGA_DataSet.GetChanges) Then
                If MessageBox.Show("The database has been modified, do you want to save it ? ", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    BGA_dataadapter.AcceptChangesDuringUpdate = True
                    BGA_dataadapter.Update(BGA_dataset, "PRINT_DATI_AVVIO_PROCEDIMENTO")
                    BGA_dataadapter.UpdateCommand = BGA_builder.GetUpdateCommand()
                End If
            End If
            Return True
        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Dim st As New StackTrace(New StackFrame(True))
            Dim sf As StackFrame = st.GetFrame(0)
            Dim currentMethodName = sf.GetMethod()
            Dim DMsg As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & currentMethodName.Name & ")"
            MsgBox(DMsg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(DMsg)
            Return False
        End Try
    End Function

    Private Sub BasiCOD_Diritti_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragOver

    End Sub

    ''' <summary>
    ''' Base sizes for zooming, captured once in the Load handler after the saved layout and the
    ''' data are in place. BGA_Zoom always multiplies these values, never the current sizes, so zoom
    ''' levels do not compound. A column of base width 80 becomes 120 at 150% and then 40 at 50%,
    ''' not 60. BGA_Zoom_colWidths holds one Single per display column of split 0, in display order.
    ''' </summary>
    Dim BGA_Zoom_rowHeight As Integer
    Dim BGA_Zoom_recSelWidth As Integer
    Dim BGA_Zoom_fontSize As Single
    Dim BGA_Zoom_colWidths As New ArrayList

    ''' <summary>
    ''' Sets row height, record-selector width, the font size of the Normal style and each display
    ''' column width to base × pcnt. CType from Single to Integer rounds to the nearest integer,
    ''' taking the even one on a tie. A base row height of 17 at 0.5 gives 8.5, which becomes 8, and
    ''' a base font of 8.25 at 1.2 gives 9.9.
    ''' </summary>
    Private Sub BGA_Zoom(ByVal pcnt As Single)
        Dim idx As Integer

        Try


            Me.C1TrueDBGrid1.RowHeight = CType(BGA_Zoom_rowHeight * pcnt, Integer)
            Me.C1TrueDBGrid1.RecordSelectorWidth = CType(BGA_Zoom_recSelWidth * pcnt, Integer)
            Me.C1TrueDBGrid1.Styles("Normal").Font = New Font(C1TrueDBGrid1.Styles("Normal").Font.FontFamily, BGA_Zoom_fontSize * pcnt)

            ' The column loop assumes BGA_Zoom_colWidths has an entry for every display column. If
            ' the grid has more columns than were captured at load, the ArrayList index throws and
            ' the catch reports it. Columns already resized before the failing index keep their
            ' new width.
            For idx = 0 To C1TrueDBGrid1.Splits(0).DisplayColumns.Count - 1
                C1TrueDBGrid1.Splits(0).DisplayColumns(idx).Width = CType(CSng(BGA_Zoom_colWidths(idx)) * pcnt, Integer)
            Next idx
        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Dim st As New StackTrace(New StackFrame(True))
            Dim sf As StackFrame = st.GetFrame(0)
            Dim currentMethodName = sf.GetMethod()
            Dim DMsg As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & currentMethodName.Name & ")"
            MsgBox(DMsg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(DMsg)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Each of the nine zoom items clears the other eight before applying its factor, so exactly
    ''' one stays checked. The FormClosed handler reads Zoom100's check mark to decide whether the
    ''' layout may be saved.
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

            BGA_Zoom(0.5)
        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Exit Sub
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
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Exit Sub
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
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Exit Sub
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
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Exit Sub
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
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Exit Sub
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
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Exit Sub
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
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Exit Sub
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
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Exit Sub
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
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Shows the whole table again. Pending edits are offered for saving first, because the reload
    ''' replaces the dataset.
    ''' </summary>
    Private Sub ViewAllToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewAllToolStripMenuItem.Click
        Try
            If Not Verifica_Modifiche_DataBASE() Then Exit Sub
            Application.DoEvents()

            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            ' Each column's filter text is cleared and its application switched off. Without this,
            ' the grid's own column filter would still narrow the freshly loaded rows.
            For ContaCols As Integer = 0 To Me.C1TrueDBGrid1.Columns.Count - 1
                Me.C1TrueDBGrid1.Columns(ContaCols).FilterText = ""
                Me.C1TrueDBGrid1.Columns(ContaCols).FilterApplyText = False
            Next

            Dim QRY_STRING As String = "SELECT * FROM PRINT_DATI_AVVIO_PROCEDIMENTO "

            Load_DataBASE(QRY_STRING)
            Me.Cursor = System.Windows.Forms.Cursors.Default
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ColumnFilterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ColumnFilterToolStripMenuItem.Click
        Try

            ' The new state is the opposite of the menu item's current check mark. If the item is
            ' unchecked, Filter_ON is True: every column gets a multi-select filter drop-down and
            ' the item becomes checked. The next click reverses both.
            Dim Filter_ON As Boolean = Not ColumnFilterToolStripMenuItem.Checked
            For ContaCols As Integer = 0 To Me.C1TrueDBGrid1.Columns.Count - 1

                If Filter_ON Then
                    Me.C1TrueDBGrid1.Columns(ContaCols).FilterDropdown = True
                    Me.C1TrueDBGrid1.Columns(ContaCols).FilterMultiSelect = True
                Else
                    Me.C1TrueDBGrid1.Columns(ContaCols).FilterDropdown = False
                    Me.C1TrueDBGrid1.Columns(ContaCols).FilterMultiSelect = False
                End If
            Next
            ColumnFilterToolStripMenuItem.Checked = Filter_ON
        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Dim st As New StackTrace(New StackFrame(True))
            Dim sf As StackFrame = st.GetFrame(0)
            Dim currentMethodName = sf.GetMethod()
            Dim DMsg As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & currentMethodName.Name & ")"
            MsgBox(DMsg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(DMsg)
            Exit Sub
        End Try
    End Sub

    Private Sub ExportDataToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExportDataToolStripMenuItem.Click
        Try

            ' Export is left entirely to the grid's own ExportTo, which works on the grid as it is
            ' currently bound and filtered.
            C1TrueDBGrid1.ExportTo()

        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Dim st As New StackTrace(New StackFrame(True))
            Dim sf As StackFrame = st.GetFrame(0)
            Dim currentMethodName = sf.GetMethod()
            Dim DMsg As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & currentMethodName.Name & ")"
            MsgBox(DMsg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(DMsg)
            Exit Sub
        End Try
    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        Try
            ' Closing raises FormClosed, which asks whether to save pending edits and stores the
            ' layout when the zoom is at 100%.
            Me.Close()
        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Dim st As New StackTrace(New StackFrame(True))
            Dim sf As StackFrame = st.GetFrame(0)
            Dim currentMethodName = sf.GetMethod()
            Dim DMsg As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & currentMethodName.Name & ")"
            MsgBox(DMsg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(DMsg)
            Exit Sub
        End Try
    End Sub

    Private Sub C1TrueDBGrid1_BeforeColUpdate(sender As Object, e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles C1TrueDBGrid1.BeforeColUpdate
        Try
            ' Any cell edit enables the save button. SaveDBbutton_Click disables it again after a
            ' save pass completes.
            SaveDBbutton.Enabled = True
        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Dim st As New StackTrace(New StackFrame(True))
            Dim sf As StackFrame = st.GetFrame(0)
            Dim currentMethodName = sf.GetMethod()
            Dim DMsg As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & currentMethodName.Name & ")"
            MsgBox(DMsg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(DMsg)
            Exit Sub
        End Try
    End Sub

    Private Sub C1TrueDBGrid1_MouseClick(sender As Object, e As MouseEventArgs) Handles C1TrueDBGrid1.MouseClick
        Try
            ' A mouse click can move the current cell, so the ribbon coordinates and cell text are
            ' refreshed.
            Aggiorna_Dati_Griglia()
        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Dim st As New StackTrace(New StackFrame(True))
            Dim sf As StackFrame = st.GetFrame(0)
            Dim currentMethodName = sf.GetMethod()
            Dim DMsg As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & currentMethodName.Name & ")"
            MsgBox(DMsg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(DMsg)
            Exit Sub
        End Try
    End Sub

    Private Sub RibbonButton1_Click(sender As Object, e As EventArgs) Handles RibbonButton1.Click

        ' Puts the current cell text shown on RibbonButton1 onto the clipboard.
        Clipboard.Clear()
        Clipboard.SetText(RibbonButton1.Text)

    End Sub

    Private Sub ImportFromXREFToolStripMenuItem_Click(sender As Object, e As EventArgs)


    End Sub

    ''' <summary>
    ''' Performs the same commit-and-update sequence as Update_DataBASE, then disables the save
    ''' button. DeleteFilteredDataToolStripMenuItem_Click also calls this handler directly after
    ''' each row deletion.
    ''' </summary>
    Private Sub SaveDBbutton_Click(sender As Object, e As EventArgs) Handles SaveDBbutton.Click
        Try
            Application.DoEvents()

            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            BindingSource1.EndEdit()
            If Not IsNothing(BGA_DataSet.GetChanges) Then
                BGA_dataadapter.AcceptChangesDuringUpdate = True
                BGA_dataadapter.Update(BGA_dataset, "PRINT_DATI_AVVIO_PROCEDIMENTO")
                BGA_dataadapter.UpdateCommand = BGA_builder.GetUpdateCommand()
            End If
            ' The button is disabled after every pass that does not throw, including one where
            ' nothing had changed. When Update throws, the catch skips this step, so the button
            ' stays enabled for another attempt.
            SaveDBbutton.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.Default
        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Dim st As New StackTrace(New StackFrame(True))
            Dim sf As StackFrame = st.GetFrame(0)
            Dim currentMethodName = sf.GetMethod()
            Dim DMsg As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & currentMethodName.Name & ")"
            MsgBox(DMsg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(DMsg)
            Exit Sub
        End Try
    End Sub

    Private Sub DeleteFilteredDataToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteFilteredDataToolStripMenuItem.Click
        Try
            Application.DoEvents()

            ' The default button is No, so pressing Enter on the prompt does not delete anything.
            Dim result As DialogResult = MessageBox.Show("Do you want to delete all filtered data ?", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            If result = Windows.Forms.DialogResult.Yes Then

                ' Rows of the first split are visited from the last index down to 0. Deleting row
                ' a leaves rows 0 to a−1 at their indexes, so with 3 rows the loop deletes indexes
                ' 2, 1 and 0 without skipping any.
                For a As Integer = C1TrueDBGrid1.Splits(0).Rows.Count - 1 To 0 Step -1
                    ' Quindi premo il tasto delete per eliminare
                    Me.C1TrueDBGrid1.Row = a
                    ' Delete acts on the current row, which is why Row is set to the loop index
                    ' first.
                    Me.C1TrueDBGrid1.Delete()
                    ' Each deletion is written to the database at once. SaveDBbutton_Click catches
                    ' and reports its own errors rather than throwing back into this loop.
                    SaveDBbutton_Click(sender, e)
                    ' If the table still has changes after the save, the write did not go through.
                    ' The loop stops here with the cursor reset, so no further rows are deleted
                    ' and the completion message is not shown.
                    If Not IsNothing(BGA_dataset.Tables("PRINT_DATI_AVVIO_PROCEDIMENTO").GetChanges()) Then
                        Me.Cursor = System.Windows.Forms.Cursors.Default
                        Exit Sub
                    End If
                Next

                Aggiorna_Dati_Griglia()

                Me.Cursor = System.Windows.Forms.Cursors.Default

                MsgBox("All data filtered deleted ... ", MsgBoxStyle.Information, "Zaldenix Info")
            End If
            Me.Cursor = System.Windows.Forms.Cursors.Default
        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Dim st As New StackTrace(New StackFrame(True))
            Dim sf As StackFrame = st.GetFrame(0)
            Dim currentMethodName = sf.GetMethod()
            Dim DMsg As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & currentMethodName.Name & ")"
            MsgBox(DMsg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(DMsg)
            Exit Sub
        End Try
    End Sub

    Private Sub BindingNavigatorDeleteItem_Click(sender As Object, e As EventArgs) Handles BindingNavigatorDeleteItem.Click
        ' Deleting through the navigator leaves an unsaved deletion, so the save button is enabled
        ' just as a cell edit would enable it.
        SaveDBbutton.Enabled = True
    End Sub

    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripButton3.Click
        ' Prints through the grid's own print engine and shows a preview of the rows as they are
        ' currently bound and filtered.
        With C1TrueDBGrid1.PrintInfo
            ' A bold font of the same name and size replaces the page-header font. Only the style
            ' changes.
            Dim hf As Font = New Font(.PageHeaderStyle.Font.Name, .PageHeaderStyle.Font.Size, FontStyle.Bold)
            .PageHeaderStyle.Font = hf
            .PageHeader = "Zaldenix.Evo - Archivio Dati di progetto (PRINT_DATI_AVVIO_PROCEDIMENTO)"
            .RepeatColumnHeaders = True
            ' The grid's print engine replaces \p in the footer with the current page number.
            .PageFooter = "Page: \p"

            .UseGridColors = False

            .PrintPreview()
        End With
    End Sub

    ''' <summary>
    ''' Runs when the form closes. It offers to save pending edits, stores the grid layout, and
    ''' hides the form. The return value of Verifica_Modifiche_DataBASE is not checked here, so
    ''' closing goes on even if the save fails.
    ''' </summary>
    Private Sub ProDATI_Particelle_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try

            Verifica_Modifiche_DataBASE()

            For i As Integer = 0 To System.Windows.Forms.Application.OpenForms.Count - 1
                If System.Windows.Forms.Application.OpenForms(i).Name.ToString = "MDIParent1" Then
                End If
            Next i

            ' The layout is saved only at 100%. Saving at another zoom would store scaled widths,
            ' and the next Load would capture those as base sizes, so every later zoom would start
            ' from the wrong scale.
            If Zoom100.Checked Then
                C1TrueDBGrid1.SaveLayout(My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER & "\" & "Print_AvvioProcedimento.xml")
            End If

            Me.Visible = False

        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Dim st As New StackTrace(New StackFrame(True))
            Dim sf As StackFrame = st.GetFrame(0)
            Dim currentMethodName = sf.GetMethod()
            Dim DMsg As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & currentMethodName.Name & ")"
            MsgBox(DMsg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(DMsg)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Sets up the form. The grid is bound and its saved layout loaded, the full table is read, the
    ''' form is undocked at the top-left corner, the base sizes for zooming are recorded, and
    ''' birthplace codes are checked for duplicates. Base sizes must be read after the layout and
    ''' data are in place, or zoom would scale from the designer's sizes.
    ''' </summary>
    Private Sub ProDATI_Particelle_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            Application.DoEvents()
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            ' The grid is bound to BindingSource1 before LoadLayout, so the restored column layout
            ' attaches to the bound source.
            C1TrueDBGrid1.DataSource = Me.BindingSource1
            C1TrueDBGrid1.LoadLayout(My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER & "\" & "Print_AvvioProcedimento.xml")
            C1TrueDBGrid1.PreviewInfo.ZoomFactor = 100
            ' The print preview window is sized to the screen divided by 1.25. A 1920×1080 screen
            ' gives a 1536×864 preview.
            C1TrueDBGrid1.PreviewInfo.Size = New Size(My.Computer.Screen.Bounds.Width / 1.25, My.Computer.Screen.Bounds.Height / 1.25)

            Dim QRY_STRING As String = "SELECT * FROM PRINT_DATI_AVVIO_PROCEDIMENTO "
            Load_DataBASE(QRY_STRING)
            Aggiorna_Dati_Griglia()

            ' Width and height are read while the form is still docked and reapplied after Dock is
            ' set to None, so the form keeps the size it had while docked.
            Dim w As Integer = Me.Size.Width
            Dim h As Integer = Me.Size.Height

            Me.Dock = DockStyle.None
            Me.Size = New System.Drawing.Size(w, h)

            Me.Location = New Point(0, 0)

            Dim ScreenDimW As Integer

            ScreenDimW = SystemInformation.PrimaryMonitorSize.Width * 15 / 567 / 2.54

            DimW.Visible = False
            DimH.Visible = False

            C1TrueDBGrid1.VisualStyle = C1.Win.C1TrueDBGrid.VisualStyle.Custom

            ' Ciclo le colonne
            For Each column As C1DisplayColumn In C1TrueDBGrid1.Splits(0).DisplayColumns
                ' Each display column's width is stored as a Single in display order. BGA_Zoom
                ' later reads this list by the same index.
                BGA_Zoom_colWidths.Add(CSng(column.Width))
            Next column
            BGA_Zoom_rowHeight = C1TrueDBGrid1.RowHeight
            BGA_Zoom_recSelWidth = C1TrueDBGrid1.RecordSelectorWidth
            BGA_Zoom_fontSize = C1TrueDBGrid1.Styles("Normal").Font.Size


            ' Warns about birthplace codes that occur more than once in the municipality-code
            ' table before the user rebuilds the print table.
            Analisi_Comuni_Nascita()


            Me.Cursor = System.Windows.Forms.Cursors.Default
        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Dim st As New StackTrace(New StackFrame(True))
            Dim sf As StackFrame = st.GetFrame(0)
            Dim currentMethodName = sf.GetMethod()
            Dim DMsg As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & currentMethodName.Name & ")"
            MsgBox(DMsg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(DMsg)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds PRINT_DATI_AVVIO_PROCEDIMENTO from the owner data. Empty key fields are first
    ''' normalised to "-", then one pass runs per distinct owner. Each pass collects that owner's
    ''' parcels into one text and inserts the owner's details together with that text. Each
    ''' statement opens and closes its own connection.
    ''' </summary>
    Private Sub Aggiorna_Tabelle_Stampa()
        Dim DB_strConn As OleDbConnection = Nothing
        Try

            ' The six updates set CODICE_FISCALE, NOME and LUOGO_DI_NASCITA to "-" wherever the
            ' value is Null or exactly one space. The insert further on matches owners with "= ?".
            ' A Null column never equals a parameter, and DBNull.ToString gives "", so owners with
            ' a Null name or fiscal code would otherwise get no print row.
            Dim SQL_QRY As String = "UPDATE ZALDENIX_DATI_PROPRIETARI SET ZALDENIX_DATI_PROPRIETARI.CODICE_FISCALE = '-' WHERE (((ZALDENIX_DATI_PROPRIETARI.CODICE_FISCALE) Is Null));"
            DB_strConn = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            DB_strConn.Open()
            Dim MDB_cmd As OleDbCommand = Nothing
            MDB_cmd = New OleDbCommand(SQL_QRY, DB_strConn)
            MDB_cmd.ExecuteNonQuery()
            DB_strConn.Close()

            SQL_QRY = "UPDATE ZALDENIX_DATI_PROPRIETARI SET ZALDENIX_DATI_PROPRIETARI.CODICE_FISCALE = '-' WHERE (((ZALDENIX_DATI_PROPRIETARI.CODICE_FISCALE) = ' ' ));"
            DB_strConn = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            DB_strConn.Open()
            MDB_cmd = Nothing
            MDB_cmd = New OleDbCommand(SQL_QRY, DB_strConn)
            MDB_cmd.ExecuteNonQuery()
            DB_strConn.Close()

            SQL_QRY = "UPDATE ZALDENIX_DATI_PROPRIETARI SET ZALDENIX_DATI_PROPRIETARI.NOME = '-' WHERE (((ZALDENIX_DATI_PROPRIETARI.NOME) Is Null));"
            DB_strConn = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            DB_strConn.Open()
            MDB_cmd = Nothing
            MDB_cmd = New OleDbCommand(SQL_QRY, DB_strConn)
            MDB_cmd.ExecuteNonQuery()
            DB_strConn.Close()

            SQL_QRY = "UPDATE ZALDENIX_DATI_PROPRIETARI SET ZALDENIX_DATI_PROPRIETARI.NOME = '-' WHERE (((ZALDENIX_DATI_PROPRIETARI.NOME) = ' ' ));"
            DB_strConn = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            DB_strConn.Open()
            MDB_cmd = Nothing
            MDB_cmd = New OleDbCommand(SQL_QRY, DB_strConn)
            MDB_cmd.ExecuteNonQuery()
            DB_strConn.Close()

            SQL_QRY = "UPDATE ZALDENIX_DATI_PROPRIETARI SET ZALDENIX_DATI_PROPRIETARI.LUOGO_DI_NASCITA = '-' WHERE (((ZALDENIX_DATI_PROPRIETARI.LUOGO_DI_NASCITA) Is Null));"
            DB_strConn = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            DB_strConn.Open()
            MDB_cmd = Nothing
            MDB_cmd = New OleDbCommand(SQL_QRY, DB_strConn)
            MDB_cmd.ExecuteNonQuery()
            DB_strConn.Close()

            SQL_QRY = "UPDATE ZALDENIX_DATI_PROPRIETARI SET ZALDENIX_DATI_PROPRIETARI.LUOGO_DI_NASCITA = '-' WHERE (((ZALDENIX_DATI_PROPRIETARI.LUOGO_DI_NASCITA) = ' ' ));"
            DB_strConn = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            DB_strConn.Open()
            MDB_cmd = Nothing
            MDB_cmd = New OleDbCommand(SQL_QRY, DB_strConn)
            MDB_cmd.ExecuteNonQuery()
            DB_strConn.Close()

            ' The print table is emptied first, so a rebuild replaces the rows of the one before it.
            SQL_QRY = "DELETE * FROM PRINT_DATI_AVVIO_PROCEDIMENTO "
            DB_strConn = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            DB_strConn.Open()
            MDB_cmd = Nothing
            MDB_cmd = New OleDbCommand(SQL_QRY, DB_strConn)
            MDB_cmd.ExecuteNonQuery()
            DB_strConn.Close()

            ' One pass runs for each distinct (surname, name, fiscal code) triple.
            Dim CQRY_STRING As String = "SELECT DISTINCT ZALDENIX_DATI_PROPRIETARI.COGNOME_RAGIONESOCIALE, ZALDENIX_DATI_PROPRIETARI.NOME, ZALDENIX_DATI_PROPRIETARI.CODICE_FISCALE FROM ZALDENIX_DATI_PROPRIETARI;"
            ' This connection stays open for the whole loop and is closed only after the last
            ' owner.
            Dim cCONN As New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            cCONN.Open()
            Dim cDS As New DataSet
            Dim cDA As New OleDbDataAdapter(CQRY_STRING, cCONN)
            cDA.Fill(cDS, "TMP_TABLE")

            ' Count − 1 ≠ −1 simply means the owner list is not empty. With no owners, the print
            ' table is left empty after the delete.
            If cDS.Tables("TMP_TABLE").Rows.Count - 1 <> -1 Then
                For w As Integer = 0 To cDS.Tables("TMP_TABLE").Rows.Count - 1
                    Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                    ' 21/11/2014
                    Dim Val_Cognome As String = cDS.Tables("TMP_TABLE").Rows(w)("COGNOME_RAGIONESOCIALE").ToString
                    Dim Val_Nome As String = cDS.Tables("TMP_TABLE").Rows(w)("NOME").ToString
                    Dim Val_CodFisc As String = cDS.Tables("TMP_TABLE").Rows(w)("CODICE_FISCALE").ToString
                    Dim connessione_mach2 As New OleDbConnection(My.Settings.BGA_PRJ_strConn)
                    ' Selects the parcels of one owner, joined to their municipality name through
                    ' the administrative code. The three "?" placeholders are positional, so the
                    ' parameters must be added in the order surname, name, fiscal code. LIKE is
                    ' used with the plain values, without wildcards.
                    Dim query As String = "SELECT [2000_CODICI_COMUNI].COMUNE, ZALDENIX_DATI_PARTICELLE.FOGLIO, ZALDENIX_DATI_PARTICELLE.NUMERO, ZALDENIX_DATI_PROPRIETARI.COGNOME_RAGIONESOCIALE, ZALDENIX_DATI_PROPRIETARI.NOME, ZALDENIX_DATI_PROPRIETARI.CODICE_FISCALE
                                                 FROM (ZALDENIX_DATI_PROPRIETARI INNER JOIN ZALDENIX_DATI_PARTICELLE ON ZALDENIX_DATI_PROPRIETARI.IDENTIFICATIVO_IMMOBILE = ZALDENIX_DATI_PARTICELLE.IDENTIFICATIVO_IMMOBILE) INNER JOIN 2000_CODICI_COMUNI ON ZALDENIX_DATI_PARTICELLE.CODICE_AMMINISTRATIVO = [2000_CODICI_COMUNI].CODICE
                                                 WHERE (((ZALDENIX_DATI_PROPRIETARI.COGNOME_RAGIONESOCIALE) Like ?) AND ((ZALDENIX_DATI_PROPRIETARI.NOME) Like ?) AND ((ZALDENIX_DATI_PROPRIETARI.CODICE_FISCALE) Like ?));"
                    Dim adattatore_mach As New OleDbDataAdapter(query, connessione_mach2)
                    adattatore_mach.SelectCommand.Parameters.AddWithValue("?", Val_Cognome)
                    adattatore_mach.SelectCommand.Parameters.AddWithValue("?", Val_Nome)
                    adattatore_mach.SelectCommand.Parameters.AddWithValue("?", Val_CodFisc)
                    connessione_mach2.Open()
                    Dim dataset_centrale As New DataSet()
                    dataset_centrale.AcceptChanges()
                    Dim myOleDbCommandBuilder As New OleDbCommandBuilder(adattatore_mach)
                    ' The builder created just before is not used to write anything. Only this
                    ' SELECT runs, and it loads one row per parcel into PARTICELLE.
                    adattatore_mach.Fill(dataset_centrale, "PARTICELLE")

                    ' Azzeriamo la variabile
                    Dim CONCAT_PARTICELLE As String = Nothing

                    If dataset_centrale.Tables("PARTICELLE").Rows.Count - 1 <> -1 Then
                        For v As Integer = 0 To dataset_centrale.Tables("PARTICELLE").Rows.Count - 1

                            ' Each parcel adds "Comune: <name> Fg.: <sheet> Pc: <number>", and
                            ' every entry except the last is followed by " - ". Two parcels give
                            ' "Comune: A Fg.: 3 Pc: 12 - Comune: B Fg.: 4 Pc: 7". Concatenating
                            ' onto Nothing starts from an empty string. The PDF export later
                            ' splits this text on " - " to print one parcel per line.
                            CONCAT_PARTICELLE = CONCAT_PARTICELLE & "Comune: " & dataset_centrale.Tables("PARTICELLE").Rows(v)("COMUNE") & " Fg.: " & dataset_centrale.Tables("PARTICELLE").Rows(v)("FOGLIO")
                            If v = dataset_centrale.Tables("PARTICELLE").Rows.Count - 1 Then
                                CONCAT_PARTICELLE = CONCAT_PARTICELLE & " Pc: " & dataset_centrale.Tables("PARTICELLE").Rows(v)("NUMERO")
                            Else
                                CONCAT_PARTICELLE = CONCAT_PARTICELLE & " Pc: " & dataset_centrale.Tables("PARTICELLE").Rows(v)("NUMERO") & " - "
                            End If

                        Next v
                    End If

                    ' Inserts the owner's print row with a SELECT DISTINCT from the owners table,
                    ' left-joined to addresses on fiscal code and to the municipality-code table
                    ' on birthplace. Owners with no address or no known birthplace code are still
                    ' inserted, with those columns empty. An owner with two different address rows
                    ' gets two print rows, each carrying the same parcel text.
                    Dim SQL_QRY2 As String = "INSERT INTO PRINT_DATI_AVVIO_PROCEDIMENTO ( PROP_TIPO_SOGGETTO, PROP_COGNOME_RAGIONESOCIALE, PROP_NOME, PROP_DATA_DI_NASCITA, PROP_LUOGO_DI_NASCITA, PROP_COMUNE_DI_NASCITA, PROP_SEDE, PROP_CODICE_FISCALE, PROP_COMUNE_DI_RESIDENZA, PROP_LOCALITA_DI_RESIDENZA, PROP_PROVINCIA_DI_RESIDENZA, PROP_INDIRIZZO_DI_RESIDENZA, PROP_CIVICO_DI_RESIDENZA, PROP_CAP_RESIDENZA, PROP_PARTICELLE )
                                                    SELECT DISTINCT ZALDENIX_DATI_PROPRIETARI.TIPO_SOGGETTO, ZALDENIX_DATI_PROPRIETARI.COGNOME_RAGIONESOCIALE, ZALDENIX_DATI_PROPRIETARI.NOME, ZALDENIX_DATI_PROPRIETARI.DATA_DI_NASCITA, ZALDENIX_DATI_PROPRIETARI.LUOGO_DI_NASCITA, [2000_CODICI_COMUNI].COMUNE, ZALDENIX_DATI_PROPRIETARI.SEDE, ZALDENIX_DATI_PROPRIETARI.CODICE_FISCALE, ZALDENIX_DATI_INDIRIZZI.COMUNE_DI_RESIDENZA, ZALDENIX_DATI_INDIRIZZI.LOCALITA_DI_RESIDENZA, ZALDENIX_DATI_INDIRIZZI.PROVINCIA_DI_RESIDENZA, ZALDENIX_DATI_INDIRIZZI.INDIRIZZO_DI_RESIDENZA, ZALDENIX_DATI_INDIRIZZI.CIVICO_DI_RESIDENZA, ZALDENIX_DATI_INDIRIZZI.CAP_RESIDENZA, ? AS Espr1
                                                    FROM (ZALDENIX_DATI_PROPRIETARI LEFT JOIN ZALDENIX_DATI_INDIRIZZI ON ZALDENIX_DATI_PROPRIETARI.CODICE_FISCALE = ZALDENIX_DATI_INDIRIZZI.CODICE_FISCALE) LEFT JOIN 2000_CODICI_COMUNI ON ZALDENIX_DATI_PROPRIETARI.LUOGO_DI_NASCITA = [2000_CODICI_COMUNI].CODICE
                                                    WHERE (((ZALDENIX_DATI_PROPRIETARI.COGNOME_RAGIONESOCIALE)= ?) AND 
                                                    ((ZALDENIX_DATI_PROPRIETARI.NOME)= ? ) AND 
                                                    ((ZALDENIX_DATI_PROPRIETARI.CODICE_FISCALE)= ?));"

                    Dim DB_strConn2 As New OleDbConnection(My.Settings.BGA_PRJ_strConn)
                    DB_strConn2.Open()
                    Dim MDB_cmd2 As OleDbCommand = Nothing

                    MDB_cmd2 = New OleDbCommand(SQL_QRY2, DB_strConn2)
                    ' Positional parameters follow their order in the SQL text. The parcel text
                    ' goes first because its "?" sits in the SELECT list, before the three in
                    ' WHERE. If(..., "") sends an empty string when the owner has no parcels,
                    ' because CONCAT_PARTICELLE is then still Nothing.
                    MDB_cmd2.Parameters.AddWithValue("?", If(CONCAT_PARTICELLE, ""))
                    MDB_cmd2.Parameters.AddWithValue("?", Val_Cognome)
                    MDB_cmd2.Parameters.AddWithValue("?", Val_Nome)
                    MDB_cmd2.Parameters.AddWithValue("?", Val_CodFisc)
                    MDB_cmd2.ExecuteNonQuery()

                    DB_strConn2.Close()

                    Me.Cursor = System.Windows.Forms.Cursors.Arrow


                    ' The parcel connection is closed only here, after the insert has run on its
                    ' own separate connection.
                    connessione_mach2.Close()
                Next

            End If

            cCONN.Close()
            Me.Cursor = System.Windows.Forms.Cursors.Default
        Catch ex As Exception
            If DB_strConn IsNot Nothing Then DB_strConn.Close()
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Dim st As New StackTrace(New StackFrame(True))
            Dim sf As StackFrame = st.GetFrame(0)
            Dim currentMethodName = sf.GetMethod()
            Dim DMsg As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & currentMethodName.Name & ")"
            MsgBox(DMsg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(DMsg)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the print table, reloads it into the grid and refreshes the ribbon. Unsaved grid
    ''' edits are not offered for saving first, and the reload replaces them.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            ' Aggiorna Tabelle
            Application.DoEvents()

            Aggiorna_Tabelle_Stampa()

            Dim QRY_STRING As String = "SELECT * FROM PRINT_DATI_AVVIO_PROCEDIMENTO "
            Load_DataBASE(QRY_STRING)
            Aggiorna_Dati_Griglia()
            Me.Cursor = System.Windows.Forms.Cursors.Default
        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Dim st As New StackTrace(New StackFrame(True))
            Dim sf As StackFrame = st.GetFrame(0)
            Dim currentMethodName = sf.GetMethod()
            Dim DMsg As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & currentMethodName.Name & ")"
            MsgBox(DMsg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(DMsg)
            Exit Sub
        End Try
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Try
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            ' Without a report chosen in ComboBox1, the cursor is reset and a message is shown
            ' before returning.
            If ComboBox1.Text = "" Then Me.Cursor = System.Windows.Forms.Cursors.Default : MsgBox("Selezionare il report di stampa ...", MsgBoxStyle.Information, "Zaldenix Info") : Exit Sub

            ' The full path of the chosen report file is built from the report folder setting plus
            ' the combo text, and stored in the ProjectREPORT setting before the report window
            ' opens.
            My.Settings.ProjectREPORT = My.Settings.User_MYDOCUMENT_XMLREPORT_FOLDER & "\" & ComboBox1.Text

            ' Pending grid edits are written to the database before the report window is shown.
            Me.Update_DataBASE()

            ' A report window left open is closed, so the new one loads the chosen report over the current rows.
            Print_AvvioProcedimento_RPT.Close()
            Print_AvvioProcedimento_RPT.Show()

            Me.Cursor = System.Windows.Forms.Cursors.Default

        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Dim st As New StackTrace(New StackFrame(True))
            Dim sf As StackFrame = st.GetFrame(0)
            Dim currentMethodName = sf.GetMethod()
            Dim DMsg As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & currentMethodName.Name & ")"
            MsgBox(DMsg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(DMsg)
            Exit Sub
        End Try
    End Sub

    Private Sub DeleteAllDataToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteAllDataToolStripMenuItem.Click
        Try


            ' The default button is No. The delete runs only on Yes.
            Dim result As DialogResult = MessageBox.Show("Do you want to delete all data ?", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)


            If result = Windows.Forms.DialogResult.Yes Then

                Application.DoEvents()
                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

                ' The delete runs directly in SQL, outside the dataset. The reload that follows
                ' shows the now-empty table, and any unsaved grid edits are replaced without a
                ' prompt.
                Dim SQL_QRY As String = "DELETE * FROM PRINT_DATI_AVVIO_PROCEDIMENTO "
                Dim DB_strConn As New OleDbConnection(My.Settings.BGA_PRJ_strConn)
                DB_strConn.Open()
                Dim MDB_cmd As OleDbCommand = Nothing
                MDB_cmd = New OleDbCommand(SQL_QRY, DB_strConn)
                MDB_cmd.ExecuteNonQuery()
                DB_strConn.Close()

                Dim QRY_STRING As String = "SELECT * FROM PRINT_DATI_AVVIO_PROCEDIMENTO "
                Load_DataBASE(QRY_STRING)
                Aggiorna_Dati_Griglia()

                Me.Cursor = System.Windows.Forms.Cursors.Default

                MsgBox("All data deleted ... ", MsgBoxStyle.Information, "Zaldenix Info")
            End If
        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Dim st As New StackTrace(New StackFrame(True))
            Dim sf As StackFrame = st.GetFrame(0)
            Dim currentMethodName = sf.GetMethod()
            Dim DMsg As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & currentMethodName.Name & ")"
            MsgBox(DMsg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(DMsg)
            Exit Sub
        End Try
    End Sub

    Private Sub C1TrueDBGrid1_KeyDown(sender As Object, e As KeyEventArgs) Handles C1TrueDBGrid1.KeyDown
        Try

            ' F3 without Alt filters the table on the current column. F4 without Alt searches
            ' every column. Either one first offers to save edits, because both reload the
            ' dataset.
            If e.Alt = False And e.KeyCode = Keys.F3 Then
                If Not Verifica_Modifiche_DataBASE() Then Exit Sub

                Dim Valore_Ricerca As String
                ' The input box is prefilled with the current cell's value, so pressing OK at once
                ' finds rows equal to that value.
                Dim RicercaCampo As String = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).Value.ToString
                Dim RicercaColonna As String = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).DataField.ToString
                Dim RicercaColonnaNuM As Integer = C1TrueDBGrid1.Col
                Valore_Ricerca = InputBox("Enter text to search for in the current field." & vbNewLine & vbNewLine & "Note: the use of the character '*' is allowed for partial selections: it allows all the characters between one or two parts of a searched text string to be omitted." & vbNewLine & vbNewLine & "Digit a single asterisk to reorder the entire table according to the current field." & vbNewLine & vbNewLine, "Zaldenix Info", RicercaCampo)
                ' Each typed "*" becomes "%", the wildcard the LIKE comparison uses. For example,
                ' "ros*" matches values that start with "ros". A lone "*" matches every row whose
                ' value in that column is not Null, which reorders the whole table by that column.
                Valore_Ricerca = Replace(Valore_Ricerca, "*", "%")

                ' Cancel and an empty answer both return "", which equals vbNullString, so the
                ' search stops without reloading.
                If Valore_Ricerca = vbNullString Then Exit Sub

                ' Each apostrophe is doubled so it stays inside the quoted SQL literal. For
                ' example, D'Amico becomes D''Amico.
                Valore_Ricerca = Replace(Valore_Ricerca, "'", "''")

                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

                ' For column PROP_NOME and input "ros*", this produces: SELECT * FROM
                ' PRINT_DATI_AVVIO_PROCEDIMENTO WHERE [PRINT_DATI_AVVIO_PROCEDIMENTO.PROP_NOME]
                ' Like 'ros%' ORDER BY PROP_NOME.
                Dim QRY_STRING As String = "SELECT * FROM PRINT_DATI_AVVIO_PROCEDIMENTO WHERE [PRINT_DATI_AVVIO_PROCEDIMENTO." & RicercaColonna & "] Like '" & Valore_Ricerca & "' ORDER BY " & RicercaColonna
                Load_DataBASE(QRY_STRING)
                Update_DataBASE()
                Aggiorna_Dati_Griglia()

                Me.Cursor = System.Windows.Forms.Cursors.Default
            End If

            If e.Alt = False And e.KeyCode = Keys.F4 Then
                If Not Verifica_Modifiche_DataBASE() Then Exit Sub

                Dim Valore_Ricerca As String
                Dim RicercaCampo As String = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).Value.ToString
                Dim RicercaColonna As String = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).DataField.ToString
                Dim RicercaColonnaNuM As Integer = C1TrueDBGrid1.Col
                Valore_Ricerca = InputBox("Enter text to search for all in the fields of table current ." & vbNewLine & vbNewLine & "Note: the use of the character '*' is allowed for partial selections: it allows all the characters between one or two parts of a searched text string to be omitted." & vbNewLine & vbNewLine & "Digit a single asterisk to reorder the entire table according to the current field." & vbNewLine & vbNewLine, "Zaldenix Info", RicercaCampo)
                Valore_Ricerca = Replace(Valore_Ricerca, "*", "%")

                If Valore_Ricerca = vbNullString Then Exit Sub

                Valore_Ricerca = Replace(Valore_Ricerca, "'", "''")

                Dim QRY_STRING2 As String = "SELECT * FROM PRINT_DATI_AVVIO_PROCEDIMENTO "
                QRY_STRING2 = QRY_STRING2 & "WHERE "
                Dim Qry_Concat As String = Nothing
                ' Builds one LIKE test per grid column, joined with OR, and omits the OR after the
                ' last one. With columns A, B and C and input x it yields "[...A] LIKE 'x' OR
                ' [...B] LIKE 'x' OR [...C] LIKE 'x' ", so a row matches when any of its columns
                ' matches.
                For a As Integer = 0 To Me.C1TrueDBGrid1.Columns.Count - 1
                    If a = Me.C1TrueDBGrid1.Columns.Count - 1 Then
                        Qry_Concat = Qry_Concat & "[PRINT_DATI_AVVIO_PROCEDIMENTO." & C1TrueDBGrid1.Columns(a).DataField.ToString & "] LIKE '" & Valore_Ricerca & "' "
                    Else
                        Qry_Concat = Qry_Concat & "[PRINT_DATI_AVVIO_PROCEDIMENTO." & C1TrueDBGrid1.Columns(a).DataField.ToString & "] LIKE '" & Valore_Ricerca & "' OR "
                    End If

                Next
                ' The result is ordered by the column that held the cursor when F4 was pressed.
                QRY_STRING2 = QRY_STRING2 & Qry_Concat & "ORDER BY " & RicercaColonna

                Load_DataBASE(QRY_STRING2)
                Aggiorna_Dati_Griglia()

            End If

        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Dim st As New StackTrace(New StackFrame(True))
            Dim sf As StackFrame = st.GetFrame(0)
            Dim currentMethodName = sf.GetMethod()
            Dim DMsg As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & currentMethodName.Name & ")"
            MsgBox(DMsg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(DMsg)
            Exit Sub
        End Try
    End Sub

    Private Sub C1TrueDBGrid1_KeyUp(sender As Object, e As KeyEventArgs) Handles C1TrueDBGrid1.KeyUp
        Try
            ' Only keys that can move the current cell refresh the ribbon. Typing inside a cell
            ' does not.
            If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up Or e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.PageDown Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then
                Aggiorna_Dati_Griglia()
            End If
        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Dim st As New StackTrace(New StackFrame(True))
            Dim sf As StackFrame = st.GetFrame(0)
            Dim currentMethodName = sf.GetMethod()
            Dim DMsg As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & currentMethodName.Name & ")"
            MsgBox(DMsg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(DMsg)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Writes the grid's rows into an A4 landscape PDF and opens it. Each owner gets one line of
    ''' fields, a "Particelle Catastali:" label and one line per parcel. Values are read from the
    ''' grid's current row while BindingSource1 is stepped forward, so the grid must stay bound to
    ''' BindingSource1 and keep columns named after the print table's fields.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Try
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor


            ' i is the page number printed in each page header. It starts at 1 and goes up with
            ' each added page.
            Dim i As Integer = 1

            Dim pdfDocument As New PdfSharp.Pdf.PdfDocument

            pdfDocument.Info.Title = "RalreNo - " & String.Format("Version {0}", My.Application.Info.Version.ToString) & " - www.software-house.example"

            ' Setting an owner password makes PdfSharp encrypt the file and apply the permission
            ' flags that follow. Printing, full-quality printing and form filling stay allowed,
            ' while content extraction, annotations, assembly and modification are denied.
            pdfDocument.SecuritySettings.OwnerPassword = "OWNER_PASSWORD_PLACEHOLDER"
            pdfDocument.SecuritySettings.PermitAccessibilityExtractContent = False
            pdfDocument.SecuritySettings.PermitAnnotations = False
            pdfDocument.SecuritySettings.PermitAssembleDocument = False
            pdfDocument.SecuritySettings.PermitExtractContent = False
            pdfDocument.SecuritySettings.PermitFormsFill = True
            pdfDocument.SecuritySettings.PermitFullQualityPrint = True
            pdfDocument.SecuritySettings.PermitModifyDocument = False
            pdfDocument.SecuritySettings.PermitPrint = True

            Dim pdfPage As PdfSharp.Pdf.PdfPage = pdfDocument.AddPage()
            pdfPage.Size = PdfSharp.PageSize.A4
            ' A4 in landscape is 842 by 595 points. The header rule therefore runs from x 30 to
            ' 812, and the page-break test fires once y goes past 545.
            pdfPage.Orientation = PdfSharp.PageOrientation.Landscape

            Dim XGrOrizz As PdfSharp.Drawing.XGraphics
            XGrOrizz = PdfSharp.Drawing.XGraphics.FromPdfPage(pdfPage)

            Dim rectPen1 As New Pen(Color.Yellow, 1)
            Dim rectPen2 As New Pen(Color.Blue, 2)
            Dim rectPen3 As New Pen(Color.Blue, 1)

            Dim rosso = New PdfSharp.Drawing.XPen(PdfSharp.Drawing.XColor.FromArgb(255, 0, 0), 1)
            Dim verde = New PdfSharp.Drawing.XPen(PdfSharp.Drawing.XColor.FromArgb(Color.Green.ToArgb), 1)
            Dim nero = New PdfSharp.Drawing.XPen(PdfSharp.Drawing.XColor.FromArgb(0, 0, 0), 1)

            Dim XFont As New PdfSharp.Drawing.XFont("Arial Narrow", 7, PdfSharp.Drawing.XFontStyle.Regular)
            Dim XFontB As New PdfSharp.Drawing.XFont("Arial Narrow", 7, PdfSharp.Drawing.XFontStyle.Bold)
            Dim XFontR As New PdfSharp.Drawing.XFont("Arial Narrow", 8, PdfSharp.Drawing.XFontStyle.Regular)
            Dim XFont7 As New PdfSharp.Drawing.XFont("Arial", 8, PdfSharp.Drawing.XFontStyle.Regular)
            Dim XFont7b As New PdfSharp.Drawing.XFont("Arial", 8, PdfSharp.Drawing.XFontStyle.Bold)
            Dim XFont8 As New PdfSharp.Drawing.XFont("Arial", 9, PdfSharp.Drawing.XFontStyle.Regular)
            Dim XFont8b As New PdfSharp.Drawing.XFont("Arial", 9, PdfSharp.Drawing.XFontStyle.Bold)
            Dim XFont9 As New PdfSharp.Drawing.XFont("Arial", 10, PdfSharp.Drawing.XFontStyle.Regular)
            Dim XFont9b As New PdfSharp.Drawing.XFont("Arial", 10, PdfSharp.Drawing.XFontStyle.Bold)
            Dim XFont10b As New PdfSharp.Drawing.XFont("Arial", 12, PdfSharp.Drawing.XFontStyle.Bold)
            Dim XFont12b As New PdfSharp.Drawing.XFont("Arial", 14, PdfSharp.Drawing.XFontStyle.Bold)
            Dim XFont20b As New PdfSharp.Drawing.XFont("Arial", 20, PdfSharp.Drawing.XFontStyle.Bold)
            Dim XFont20bi As New PdfSharp.Drawing.XFont("Arial", 20, PdfSharp.Drawing.XFontStyle.BoldItalic)
            Dim XFont30b As New PdfSharp.Drawing.XFont("Arial", 30, PdfSharp.Drawing.XFontStyle.Bold)
            Dim XFont40b As New PdfSharp.Drawing.XFont("Arial", 40, PdfSharp.Drawing.XFontStyle.Bold)

            Dim Oggi As DateTime = DateTime.Now()
            ' Intestazione generica della tabella
            ' Nome progetto e Titolo Report
            XGrOrizz.DrawString("" & UCase(Trim(My.Settings.ProjectNAME)) & "  -  Avvio del Procedimento - Lista Proprietari", XFont9b, PdfSharp.Drawing.XBrushes.Black, 30, 50, PdfSharp.Drawing.XStringFormats.Default)
            ' Riga anno e pagina
            XGrOrizz.DrawString("© " & Oggi.Year.ToString & " RalreNo - Page: " & i.ToString, XFontB, PdfSharp.Drawing.XBrushes.Black, 700, 50, PdfSharp.Drawing.XStringFormats.Default)
            XGrOrizz.DrawLine(nero, 30, 60, pdfPage.Width.Point - 30, 60)

            Dim RigaTesto As Integer

            ' The column headings sit at y 80, and the first owner line is drawn 20 points lower,
            ' at y 100.
            RigaTesto = 80

            XGrOrizz.DrawString("Sogg.", XFontB, PdfSharp.Drawing.XBrushes.Black, 30, RigaTesto, PdfSharp.Drawing.XStringFormats.Default)
            XGrOrizz.DrawString("Cognome / Ragione Sociale", XFontB, PdfSharp.Drawing.XBrushes.Black, 50, RigaTesto, PdfSharp.Drawing.XStringFormats.Default)
            XGrOrizz.DrawString("Nome", XFontB, PdfSharp.Drawing.XBrushes.Black, 150, RigaTesto, PdfSharp.Drawing.XStringFormats.Default)
            XGrOrizz.DrawString("Data di nascita", XFontB, PdfSharp.Drawing.XBrushes.Black, 250, RigaTesto, PdfSharp.Drawing.XStringFormats.Default)
            XGrOrizz.DrawString("Luogo", XFontB, PdfSharp.Drawing.XBrushes.Black, 300, RigaTesto, PdfSharp.Drawing.XStringFormats.Default)
            XGrOrizz.DrawString("Comune", XFontB, PdfSharp.Drawing.XBrushes.Black, 330, RigaTesto, PdfSharp.Drawing.XStringFormats.Default)
            XGrOrizz.DrawString("Sede", XFontB, PdfSharp.Drawing.XBrushes.Black, 380, RigaTesto, PdfSharp.Drawing.XStringFormats.Default)
            XGrOrizz.DrawString("Cod.Fisc.", XFontB, PdfSharp.Drawing.XBrushes.Black, 410, RigaTesto, PdfSharp.Drawing.XStringFormats.Default)
            XGrOrizz.DrawString("Comune di Residenza", XFontB, PdfSharp.Drawing.XBrushes.Black, 480, RigaTesto, PdfSharp.Drawing.XStringFormats.Default)
            XGrOrizz.DrawString("Località", XFontB, PdfSharp.Drawing.XBrushes.Black, 550, RigaTesto, PdfSharp.Drawing.XStringFormats.Default)
            XGrOrizz.DrawString("Prov.", XFontB, PdfSharp.Drawing.XBrushes.Black, 610, RigaTesto, PdfSharp.Drawing.XStringFormats.Default)
            XGrOrizz.DrawString("Indirizzo", XFontB, PdfSharp.Drawing.XBrushes.Black, 630, RigaTesto, PdfSharp.Drawing.XStringFormats.Default)
            XGrOrizz.DrawString("Civico", XFontB, PdfSharp.Drawing.XBrushes.Black, 750, RigaTesto, PdfSharp.Drawing.XStringFormats.Default)
            XGrOrizz.DrawString("CAP", XFontB, PdfSharp.Drawing.XBrushes.Black, 780, RigaTesto, PdfSharp.Drawing.XStringFormats.Default)

            RigaTesto = RigaTesto + 20

            ' CeleBlack is the brush used for every data line. It starts black and is switched at
            ' the end of each owner.
            Dim CeleBlack As PdfSharp.Drawing.XSolidBrush = PdfSharp.Drawing.XBrushes.Black

            ' Ciclo DataBASE
            If BindingSource1.Count - 1 <> -1 Then
                ' MoveFirst puts the grid on the first row, and each MoveNext advances it, so the
                ' Columns(...).Value reads return the owner of the current pass.
                BindingSource1.MoveFirst()
                For Cont As Integer = 0 To BindingSource1.Count - 1
                    ' Stampa
                    XGrOrizz.DrawString(C1TrueDBGrid1.Columns("PROP_TIPO_SOGGETTO").Value.ToString, XFont, CeleBlack, 30, RigaTesto, PdfSharp.Drawing.XStringFormats.Default)
                    XGrOrizz.DrawString(C1TrueDBGrid1.Columns("PROP_COGNOME_RAGIONESOCIALE").Value.ToString, XFont, CeleBlack, 50, RigaTesto, PdfSharp.Drawing.XStringFormats.Default)
                    XGrOrizz.DrawString(C1TrueDBGrid1.Columns("PROP_NOME").Value.ToString, XFont, CeleBlack, 150, RigaTesto, PdfSharp.Drawing.XStringFormats.Default)
                    XGrOrizz.DrawString(C1TrueDBGrid1.Columns("PROP_DATA_DI_NASCITA").Value.ToString, XFont, CeleBlack, 250, RigaTesto, PdfSharp.Drawing.XStringFormats.Default)
                    XGrOrizz.DrawString(C1TrueDBGrid1.Columns("PROP_LUOGO_DI_NASCITA").Value.ToString, XFont, CeleBlack, 300, RigaTesto, PdfSharp.Drawing.XStringFormats.Default)
                    XGrOrizz.DrawString(C1TrueDBGrid1.Columns("PROP_COMUNE_DI_NASCITA").Value.ToString, XFont, CeleBlack, 330, RigaTesto, PdfSharp.Drawing.XStringFormats.Default)
                    XGrOrizz.DrawString(C1TrueDBGrid1.Columns("PROP_SEDE").Value.ToString, XFont, CeleBlack, 380, RigaTesto, PdfSharp.Drawing.XStringFormats.Default)
                    XGrOrizz.DrawString(C1TrueDBGrid1.Columns("PROP_CODICE_FISCALE").Value.ToString, XFont, CeleBlack, 410, RigaTesto, PdfSharp.Drawing.XStringFormats.Default)
                    XGrOrizz.DrawString(C1TrueDBGrid1.Columns("PROP_COMUNE_DI_RESIDENZA").Value.ToString, XFont, CeleBlack, 480, RigaTesto, PdfSharp.Drawing.XStringFormats.Default)
                    XGrOrizz.DrawString(C1TrueDBGrid1.Columns("PROP_LOCALITA_DI_RESIDENZA").Value.ToString, XFont, CeleBlack, 550, RigaTesto, PdfSharp.Drawing.XStringFormats.Default)
                    XGrOrizz.DrawString(C1TrueDBGrid1.Columns("PROP_PROVINCIA_DI_RESIDENZA").Value.ToString, XFont, CeleBlack, 610, RigaTesto, PdfSharp.Drawing.XStringFormats.Default)
                    XGrOrizz.DrawString(C1TrueDBGrid1.Columns("PROP_INDIRIZZO_DI_RESIDENZA").Value.ToString, XFont, CeleBlack, 630, RigaTesto, PdfSharp.Drawing.XStringFormats.Default)
                    XGrOrizz.DrawString(C1TrueDBGrid1.Columns("PROP_CIVICO_DI_RESIDENZA").Value.ToString, XFont, CeleBlack, 750, RigaTesto, PdfSharp.Drawing.XStringFormats.Default)
                    XGrOrizz.DrawString(C1TrueDBGrid1.Columns("PROP_CAP_RESIDENZA").Value.ToString, XFont, CeleBlack, 780, RigaTesto, PdfSharp.Drawing.XStringFormats.Default)

                    ' Spacing per owner is 10 points for the data line, 10 for the parcel label,
                    ' 10 per parcel and 10 of gap. An owner with two parcels, starting at y 100,
                    ' uses 100, 110, 120 and 130, and the next owner starts at 150.
                    RigaTesto = RigaTesto + 10

                    XGrOrizz.DrawString("Particelle Catastali: ", XFont, CeleBlack, 30, RigaTesto, PdfSharp.Drawing.XStringFormats.Default)

                    RigaTesto = RigaTesto + 10

                    ' Splitting on " - " undoes the separator added when the print table was
                    ' built. An empty parcel text gives a single empty element, so nothing is
                    ' printed under the label.
                    Dim ParticelleArray() As String = Split(C1TrueDBGrid1.Columns("PROP_PARTICELLE").Value.ToString, " - ")

                    ' ArrPlus counts the non-empty entries and moves each one down to the front of
                    ' the array as it is printed. It starts at −1, so it ends as the index of the
                    ' last kept entry.
                    Dim ArrPlus As Integer = -1

                    For ContparticelleArray As Integer = 0 To ParticelleArray.Length - 1

                        ' Elimina il dato vuoto senza svuotare la riga
                        If ParticelleArray(ContparticelleArray) <> "" Then
                            ArrPlus = ArrPlus + 1
                            ParticelleArray(ArrPlus) = ParticelleArray(ContparticelleArray)

                            XGrOrizz.DrawString(ParticelleArray(ArrPlus), XFont, CeleBlack, 30, RigaTesto, PdfSharp.Drawing.XStringFormats.Default)
                            RigaTesto = RigaTesto + 10
                        End If

                        ' Gestione creazione nuova pagina
                        If RigaTesto > pdfPage.Height.Point - 50 Then
                            ' A new page starts once the next line would fall below 545 points
                            ' (595 - 50). It repeats the title, the page number and the column
                            ' headers, and data resumes at y 90. This check runs after each
                            ' parcel line, and once for an owner without parcels.
                            i = i + 1
                            pdfPage = pdfDocument.AddPage()
                            pdfPage.Size = PdfSharp.PageSize.A4
                            pdfPage.Orientation = PdfSharp.PageOrientation.Landscape

                            XGrOrizz = PdfSharp.Drawing.XGraphics.FromPdfPage(pdfPage)

                            XGrOrizz.DrawString("" & UCase(Trim(My.Settings.ProjectNAME)) & "  -  Avvio del Procedimento - Lista Proprietari", XFont9b, PdfSharp.Drawing.XBrushes.Black, 30, 50, PdfSharp.Drawing.XStringFormats.Default)
                            XGrOrizz.DrawString("© " & Oggi.Year.ToString & " RalreNo - Page: " & i.ToString, XFontB, PdfSharp.Drawing.XBrushes.Black, 700, 50, PdfSharp.Drawing.XStringFormats.Default)
                            XGrOrizz.DrawLine(nero, 30, 60, pdfPage.Width.Point - 30, 60)

                            RigaTesto = 80
                            XGrOrizz.DrawString("Sogg.", XFontB, PdfSharp.Drawing.XBrushes.Black, 30, RigaTesto, PdfSharp.Drawing.XStringFormats.Default)
                            XGrOrizz.DrawString("Cognome / Ragione Sociale", XFontB, PdfSharp.Drawing.XBrushes.Black, 50, RigaTesto, PdfSharp.Drawing.XStringFormats.Default)
                            XGrOrizz.DrawString("Nome", XFontB, PdfSharp.Drawing.XBrushes.Black, 150, RigaTesto, PdfSharp.Drawing.XStringFormats.Default)
                            XGrOrizz.DrawString("Data di nascita", XFontB, PdfSharp.Drawing.XBrushes.Black, 250, RigaTesto, PdfSharp.Drawing.XStringFormats.Default)
                            XGrOrizz.DrawString("Luogo", XFontB, PdfSharp.Drawing.XBrushes.Black, 300, RigaTesto, PdfSharp.Drawing.XStringFormats.Default)
                            XGrOrizz.DrawString("Comune", XFontB, PdfSharp.Drawing.XBrushes.Black, 330, RigaTesto, PdfSharp.Drawing.XStringFormats.Default)
                            XGrOrizz.DrawString("Sede", XFontB, PdfSharp.Drawing.XBrushes.Black, 380, RigaTesto, PdfSharp.Drawing.XStringFormats.Default)
                            XGrOrizz.DrawString("Cod.Fisc.", XFontB, PdfSharp.Drawing.XBrushes.Black, 410, RigaTesto, PdfSharp.Drawing.XStringFormats.Default)
                            XGrOrizz.DrawString("Comune di Residenza", XFontB, PdfSharp.Drawing.XBrushes.Black, 480, RigaTesto, PdfSharp.Drawing.XStringFormats.Default)
                            XGrOrizz.DrawString("Località", XFontB, PdfSharp.Drawing.XBrushes.Black, 550, RigaTesto, PdfSharp.Drawing.XStringFormats.Default)
                            XGrOrizz.DrawString("Prov.", XFontB, PdfSharp.Drawing.XBrushes.Black, 610, RigaTesto, PdfSharp.Drawing.XStringFormats.Default)
                            XGrOrizz.DrawString("Indirizzo", XFontB, PdfSharp.Drawing.XBrushes.Black, 630, RigaTesto, PdfSharp.Drawing.XStringFormats.Default)
                            XGrOrizz.DrawString("Civico", XFontB, PdfSharp.Drawing.XBrushes.Black, 750, RigaTesto, PdfSharp.Drawing.XStringFormats.Default)
                            XGrOrizz.DrawString("CAP", XFontB, PdfSharp.Drawing.XBrushes.Black, 780, RigaTesto, PdfSharp.Drawing.XStringFormats.Default)

                            RigaTesto = RigaTesto + 10

                        End If

                    Next

                    ReDim Preserve ParticelleArray(ArrPlus)

                    ' A 10-point gap separates this owner's last parcel line from the next owner's
                    ' data line.
                    RigaTesto = RigaTesto + 10

                    ' Colore riga
                    If Cont Mod 2 = 0 Then
                        ' The brush chosen here applies to the next owner. Owner 0 is drawn black
                        ' and sets magenta, owner 1 is drawn magenta and sets black, so owners at
                        ' even positions print black and those at odd positions print magenta.
                        CeleBlack = PdfSharp.Drawing.XBrushes.Magenta
                    Else
                        CeleBlack = PdfSharp.Drawing.XBrushes.Black
                    End If

                    BindingSource1.MoveNext()
                Next
            End If


            ' The file name is fixed per project, so each export overwrites the previous PDF in
            ' the project folder.
            pdfDocument.Save(My.Settings.ProjectNAME_FOLDER & "\" & My.Settings.ProjectNAME & " - Avvio del Proc. (Proprietari).pdf")

            ' The saved file is opened with the application associated with PDF files.
            System.Diagnostics.Process.Start(My.Settings.ProjectNAME_FOLDER & "\" & My.Settings.ProjectNAME & " - Avvio del Proc. (Proprietari).pdf")


            Me.Cursor = System.Windows.Forms.Cursors.Default

        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Warns when a birthplace code used by any owner appears more than once in the
    ''' municipality-code table. The print-table insert left-joins on that code, so a repeated code
    ''' would give the owner one print row per matching municipality. One message is shown for each
    ''' such code, and codes no owner uses are not checked.
    ''' </summary>
    Private Sub Analisi_Comuni_Nascita()

        Try

            Dim CQRY_STRING As String = "SELECT DISTINCT ZALDENIX_DATI_PROPRIETARI.LUOGO_DI_NASCITA FROM ZALDENIX_DATI_PROPRIETARI;"
            Dim cCONN As New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            cCONN.Open()
            Dim cDS As New DataSet
            Dim cDA As New OleDbDataAdapter(CQRY_STRING, cCONN)
            Dim cCB As New OleDbCommandBuilder(cDA)
            cDA.Fill(cDS, "TMP_TABLE")

            If cDS.Tables("TMP_TABLE").Rows.Count - 1 <> -1 Then
                For w As Integer = 0 To cDS.Tables("TMP_TABLE").Rows.Count - 1
                    ' 21/11/2014

                    Dim CQRY_STRING2 As String = "SELECT First([2000_CODICI_COMUNI].CODICE) AS CODICECampo, Count([2000_CODICI_COMUNI].CODICE) AS NumDuplicati FROM 2000_CODICI_COMUNI GROUP BY [2000_CODICI_COMUNI].CODICE 
                                                 HAVING (((First([2000_CODICI_COMUNI].CODICE))=?) AND ((Count([2000_CODICI_COMUNI].CODICE))>1));"
                    ' The query groups the municipality-code table by code and keeps only the
                    ' group whose code equals the parameter and that has more than one row. For a
                    ' code listed twice, it returns one row with CODICECampo set to the code and
                    ' NumDuplicati equal to 2. An unduplicated code returns no rows.
                    Dim cCONN2 As New OleDbConnection(My.Settings.BGA_PRJ_strConn)
                    cCONN2.Open()
                    Dim cDS2 As New DataSet
                    Dim cDA2 As New OleDbDataAdapter(CQRY_STRING2, cCONN2)
                    ' The owner's birthplace is passed as text through the single positional
                    ' parameter. A Null birthplace becomes "", which matches no code.
                    cDA2.SelectCommand.Parameters.AddWithValue("?", cDS.Tables("TMP_TABLE").Rows(w)("LUOGO_DI_NASCITA").ToString)
                    Dim cCB2 As New OleDbCommandBuilder(cDA2)
                    cDA2.Fill(cDS2, "TMP_TABLE2")
                    cCONN2.Close()

                    ' Any returned row means the code is duplicated. The message names the code,
                    ' and the loop goes on to check the remaining birthplaces.
                    If cDS2.Tables("TMP_TABLE2").Rows.Count - 1 <> -1 Then
                        MsgBox("Attenzione verificare Luogo di Nascita per Comune: " & cDS2.Tables("TMP_TABLE2").Rows(0)("CODICECampo").ToString & " dato duplicato in anagrafica Comuni !", vbCritical, "Zaldenix Info")
                    End If

                Next
            End If

            cCONN.Close()

        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Dim st As New StackTrace(New StackFrame(True))
            Dim sf As StackFrame = st.GetFrame(0)
            Dim currentMethodName = sf.GetMethod()
            Dim DMsg As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & currentMethodName.Name & ")"
            MsgBox(DMsg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(DMsg)
            Exit Sub
        End Try
    End Sub

End Class
