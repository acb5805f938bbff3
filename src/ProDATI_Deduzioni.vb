' Windows Forms form that shows the OleDb table ZALDENIX_DATI_PARTICELLE_DEDUZIONI in a True
' DBGrid bound through BindingSource1, and lets the user browse, search, filter, zoom, print,
' export, delete, save and bulk-import its rows. Every SELECT goes through Load_DataBASE, which
' builds a new connection, adapter, command builder and dataset and stores them in the class
' fields. The save paths (Update_DataBASE, Verifica_Modifiche_DataBASE, SaveDBbutton_Click) then
' write changes back through that stored adapter. Handlers that replace the loaded rows first call
' Verifica_Modifiche_DataBASE so pending edits can be saved, and they call Aggiorna_Dati_Griglia
' afterwards to show the current cell. Zoom scales from baseline sizes captured once at form load,
' and the grid layout is saved on close only at 100%.
Imports System.Data.OleDb
Imports C1.Win.C1TrueDBGrid
Imports System.Windows.Forms
Imports System.IO.Path
Imports System.Xml
Imports BGA_cry.Cripto
Imports BGA_db.MDB

Public Class ProDATI_Deduzioni

    ''' <summary>
    ''' Connection, adapter, dataset and builder of the currently loaded query. Load_DataBASE
    ''' replaces all four on each call, and the save paths use the stored adapter and builder to
    ''' write changes from the stored dataset.
    ''' </summary>
    Dim BGA_connection As OleDbConnection
    Dim BGA_dataadapter As OleDbDataAdapter
    Dim BGA_dataset As DataSet
    Dim BGA_builder As OleDbCommandBuilder

    Dim BGA_connection_db2 As OleDbConnection
    Dim BGA_dataadapter_db2 As OleDbDataAdapter
    Dim BGA_dataset_db2 As DataSet
    Dim BGA_builder_db2 As OleDbCommandBuilder

    Private QRY_STRING_Order As String = Nothing

    ''' <summary>
    ''' Runs QRY_STRING against the project database and rebinds the grid to the result. The query
    ''' is also stored in My.Settings.BGA_LastQRY. The command builder derives insert, update and
    ''' delete commands from this SELECT, so later saves only work for queries on this single table.
    ''' </summary>
    Public Sub Load_DataBASE(ByVal QRY_STRING As String)
        Try
            My.Settings.BGA_LastQRY = QRY_STRING

            Dim Qry_String_temp As String = QRY_STRING
            ' modified connection and data adapter
            BGA_connection = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection.Open()
            ' Istanzio il DataSet
            Dim new_dataset As DataSet = New DataSet
            '  Istanzio il DataAdapter 
            Dim new_dataadapter As OleDbDataAdapter = New OleDbDataAdapter(Qry_String_temp, BGA_connection)
            Dim new_builder As OleDbCommandBuilder = New OleDbCommandBuilder(new_dataadapter)

            ' Popolo il dataset
            new_dataadapter.Fill(new_dataset, "ZALDENIX_DATI_PARTICELLE_DEDUZIONI")
            ' The fields are assigned only after Fill has succeeded, so a failing query leaves the
            ' previously loaded dataset and adapter in place and still bound to the grid.
            BGA_dataset = new_dataset
            BGA_dataadapter = new_dataadapter
            BGA_builder = new_builder

            ' Definisco la sorgente dati e popolo la tabella
            BindingSource1.DataSource = BGA_dataset
            ' The DataMember must match the table name passed to Fill, or the BindingSource finds
            ' no rows.
            BindingSource1.DataMember = "ZALDENIX_DATI_PARTICELLE_DEDUZIONI"

            ' Definisco lsorgente dati della griglia
            C1TrueDBGrid1.DataSource = BindingSource1
            '  Collego i dati alla datagrid
            C1TrueDBGrid1.SetDataBinding(BindingSource1, "ZALDENIX_DATI_PARTICELLE_DEDUZIONI", True)

            ' The connection is closed once the rows are in memory; when a later Update call runs,
            ' the adapter opens and closes it again on its own.
            BGA_connection.Close()

        Catch ex As Exception

            Cursor = Cursors.Default
            ' The connection is closed here too, so a failed Fill does not leave it open.
            If BGA_connection IsNot Nothing Then BGA_connection.Close()

            ' A StackFrame created inside the method reports that same method. Its name and the
            ' form Name are added to the message, which is shown in a dialog and copied to the
            ' clipboard; other handlers in the form use the same pattern.
            Dim st As New System.Diagnostics.StackFrame
            Dim mb As System.Reflection.MethodBase = st.GetMethod
            Dim strMessage As String = ex.Message + ControlChars.CrLf + "(" + Name + " - " + mb.Name + ")"
            MsgBox(strMessage, MsgBoxStyle.Critical, "RalreNo  error information ...")
            Clipboard.Clear()
            Clipboard.SetText(strMessage)

        End Try
    End Sub

    ''' <summary>
    ''' Shows the value of the current cell on RibbonButton1 and the position on two labels,
    ''' converted from the grid's zero-based indexes to one-based numbers. For example, Row 0 and
    ''' Col 2 display "Row 1" and "Col 3".
    ''' </summary>
    Public Sub Aggiorna_Dati_Griglia()
        Try
            RibbonButton1.Text = C1TrueDBGrid1.Item(C1TrueDBGrid1.Row, C1TrueDBGrid1.Col).ToString()
            RibbonLabel1.Text = "Row " & C1TrueDBGrid1.Row + 1
            RibbonLabel2.Text = "Col " & C1TrueDBGrid1.Col + 1

        Catch ex As Exception
            Cursor = Cursors.Default

            Dim st As New System.Diagnostics.StackFrame
            Dim mb As System.Reflection.MethodBase = st.GetMethod
            Dim strMessage As String = ex.Message + ControlChars.CrLf + "(" + Name + " - " + mb.Name + ")"
            MsgBox(strMessage, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(strMessage)
        End Try
    End Sub

    ''' <summary>
    ''' Saves pending edits without asking. EndEdit first commits the row being edited into the
    ''' dataset; without it, GetChanges would not see that row yet, and its edit would be left out
    ''' of the save.
    ''' </summary>
    Public Sub Update_DataBASE()
        Try
            Application.DoEvents()
            Cursor = Cursors.WaitCursor
            BindingSource1.EndEdit()
            ' The adapter is called only when something changed. With AcceptChangesDuringUpdate
            ' set, the rows that were written are marked unchanged, so a following GetChanges
            ' returns Nothing.
            If Not (IsNothing(BGA_dataset.GetChanges())) Then
                BGA_dataadapter.AcceptChangesDuringUpdate = True
                BGA_dataadapter.Update(BGA_dataset, "ZALDENIX_DATI_PARTICELLE_DEDUZIONI")
                BGA_dataadapter.UpdateCommand = BGA_builder.GetUpdateCommand
            End If
            Cursor = Cursors.Default

        Catch ex As Exception

            Cursor = Cursors.Default
            Dim st As New System.Diagnostics.StackFrame
            Dim mb As System.Reflection.MethodBase = st.GetMethod
            Dim strMessage As String = ex.Message + ControlChars.CrLf + "(" + Name + " - " + mb.Name + ")"
            MsgBox(strMessage, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(strMessage)
        End Try
    End Sub
    ''' <summary>
    ''' Asks whether to save when the dataset holds unsaved changes, with Yes as the default button.
    ''' It returns True whether the user saves, declines or there is nothing to save. It returns
    ''' False only when an exception is caught, and callers then stop before reloading the data.
    ''' </summary>
    Public Function Verifica_Modifiche_DataBASE() As Boolean
        Try
            Dim MSGB_Result As DialogResult
            Application.DoEvents()
            BindingSource1.EndEdit()
            If Not (IsNothing(BGA_dataset.GetChanges())) Then
                MSGB_Result = MessageBox.Show("The database has been modified, do you want to save it ? ", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                If MSGB_Result = DialogResult.Yes Then
                    BGA_dataadapter.AcceptChangesDuringUpdate = True
                    BGA_dataadapter.Update(BGA_dataset, "ZALDENIX_DATI_PARTICELLE_DEDUZIONI")
                    BGA_dataadapter.UpdateCommand = BGA_builder.GetUpdateCommand
                End If
            End If
            Return True

        Catch ex As Exception

            Cursor = Cursors.Default

            Dim st As New System.Diagnostics.StackFrame
            Dim mb As System.Reflection.MethodBase = st.GetMethod
            Dim strMessage As String = ex.Message + ControlChars.CrLf + "(" + Name + " - " + mb.Name + ")"
            MsgBox(strMessage, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(strMessage)
Return False
        End Try
    End Function
    Private Sub BasiCOD_Diritti_DragOver(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles Me.DragOver

    End Sub

    ''' <summary>
    ''' Baseline sizes for zoom, captured once in the Load handler after the saved layout and the
    ''' data are applied. BGA_Zoom_colWidths holds one width per display column of split 0, in
    ''' display order.
    ''' </summary>
    Private BGA_Zoom_rowHeight As Integer
    Private BGA_Zoom_recSelWidth As Integer
    Private BGA_Zoom_fontSize As Single
    Private BGA_Zoom_colWidths As New ArrayList

    ''' <summary>
    ''' Scales row height, record selector width, font size and every column width from the
    ''' baselines rather than from the current values, so zoom levels do not compound. For example,
    ''' a baseline row height of 20 becomes 30 at 1.5, then 10 at 0.5, not 15. Integer properties
    ''' receive the Single products through implicit conversion.
    ''' </summary>
    Private Sub BGA_Zoom(ByVal pcnt As Single)
        ' start Zoom code
        Try
            C1TrueDBGrid1.RowHeight = BGA_Zoom_rowHeight * pcnt
            C1TrueDBGrid1.RecordSelectorWidth = BGA_Zoom_recSelWidth * pcnt
            C1TrueDBGrid1.Styles("Normal").Font = New Font(C1TrueDBGrid1.Styles("Normal").Font.FontFamily, BGA_Zoom_fontSize * pcnt)
            ' Column i is paired with entry i of the baseline list, so the display columns must be
            ' in the same order and count as when the baselines were captured.
            For i As Integer = 0 To C1TrueDBGrid1.Splits(0).DisplayColumns.Count - 1
                C1TrueDBGrid1.Splits(0).DisplayColumns(i).Width = CSng(BGA_Zoom_colWidths(i)) * pcnt
            Next
            ' end zoom code
        Catch ex As Exception
            Cursor = Cursors.Default
            Dim st As New System.Diagnostics.StackFrame
            Dim mb As System.Reflection.MethodBase = st.GetMethod
            Dim strMessage As String = ex.Message + ControlChars.CrLf + "(" + Name + " - " + mb.Name + ")"
            MsgBox(strMessage, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(strMessage)
        End Try
    End Sub
    ' 50% 
    Private Sub Zoom50_Click(sender As System.Object, e As System.EventArgs) Handles Zoom50.Click
        Try
            ' The nine zoom menu items act as one radio group: each handler checks its own item,
            ' clears the other eight and then applies its factor.
            Zoom50.Checked = True
            Zoom60.Checked = False
            Zoom70.Checked = False
            Zoom80.Checked = False
            Zoom90.Checked = False
            Zoom100.Checked = False
            Zoom120.Checked = False
            Zoom150.Checked = False
            Zoom200.Checked = False
            ' At 0.5 a baseline font of 10 points becomes 5 points and a column 120 wide becomes
            ' 60.
            BGA_Zoom(0.5)
        Catch ex As Exception

            Cursor = Cursors.Default

            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, vbExclamation)
        End Try
    End Sub
    ' 60% 
    Private Sub Zoom60_Click(sender As System.Object, e As System.EventArgs) Handles Zoom60.Click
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

            Cursor = Cursors.Default

            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, vbExclamation)
        End Try
    End Sub

    ' 70% 
    Private Sub Zoom70_Click(sender As System.Object, e As System.EventArgs) Handles Zoom70.Click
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

            Cursor = Cursors.Default

            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, vbExclamation)
        End Try
    End Sub

    ' 80% 
    Private Sub Zoom80_Click(sender As System.Object, e As System.EventArgs) Handles Zoom80.Click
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

            Cursor = Cursors.Default

            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, vbExclamation)
        End Try
    End Sub

    ' 90% 
    Private Sub Zoom90_Click(sender As System.Object, e As System.EventArgs) Handles Zoom90.Click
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

            Cursor = Cursors.Default

            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, vbExclamation)
        End Try
    End Sub

    ' 100% 
    Private Sub Zoom100_Click(sender As System.Object, e As System.EventArgs) Handles Zoom100.Click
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
            ' A factor of 1.0 restores the captured baseline values exactly. This is the only
            ' state in which the close handler saves the grid layout.
            BGA_Zoom(1.0)
        Catch ex As Exception

            Cursor = Cursors.Default

            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, vbExclamation)
        End Try
    End Sub
    ' 120% 
    Private Sub Zoom120_Click(sender As System.Object, e As System.EventArgs) Handles Zoom120.Click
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

            Cursor = Cursors.Default

            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, vbExclamation)
        End Try
    End Sub
    ' 150% 
    Private Sub Zoom150_Click(sender As System.Object, e As System.EventArgs) Handles Zoom150.Click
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

            Cursor = Cursors.Default

            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, vbExclamation)
        End Try
    End Sub
    ' 200% 
    Private Sub Zoom200_Click(sender As System.Object, e As System.EventArgs) Handles Zoom200.Click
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
            ' At 2.0 every baseline size is doubled; a column 120 wide becomes 240.
            BGA_Zoom(2.0)
        Catch ex As Exception

            Cursor = Cursors.Default

            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, vbExclamation)
        End Try
    End Sub


    ''' <summary>
    ''' Removes all column filters and reloads the whole table. Pending edits are offered for saving
    ''' first, because Load_DataBASE replaces the dataset that holds them.
    ''' </summary>
    Private Sub ViewAllToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ViewAllToolStripMenuItem.Click
        Try
            If Not Verifica_Modifiche_DataBASE() Then Exit Sub
            Dim BGA_FILTER_DATA As String
            Application.DoEvents()
            Cursor = Cursors.WaitCursor
            ' Both the filter text and its applied flag are cleared on each column, so no
            ' grid-side filter remains on top of the new rows.
            For I As Integer = 0 To C1TrueDBGrid1.Columns.Count - 1

                C1TrueDBGrid1.Columns(I).FilterText = ""
                C1TrueDBGrid1.Columns(I).FilterApplyText = False
            Next

            BGA_FILTER_DATA = "SELECT * FROM ZALDENIX_DATI_PARTICELLE_DEDUZIONI "
            Load_DataBASE(BGA_FILTER_DATA)
            Cursor = Cursors.Default

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The checked state is read once, before the loop. When the item was unchecked, the filter
    ''' dropdowns are turned on and the item becomes checked, and the reverse happens otherwise.
    ''' With no columns, nothing changes.
    ''' </summary>
    Private Sub ColumnFilterToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ColumnFilterToolStripMenuItem.Click
        Try
            Dim Filtro_Attivo As Boolean = Not ColumnFilterToolStripMenuItem.Checked
            For I As Integer = 0 To C1TrueDBGrid1.Columns.Count - 1
                If (Filtro_Attivo) Then
                    C1TrueDBGrid1.Columns(I).FilterDropdown = True
                    C1TrueDBGrid1.Columns(I).FilterMultiSelect = True
                    ColumnFilterToolStripMenuItem.Checked = True
                Else
                    C1TrueDBGrid1.Columns(I).FilterDropdown = False
                    C1TrueDBGrid1.Columns(I).FilterMultiSelect = False
                    ColumnFilterToolStripMenuItem.Checked = False
                End If
            Next

        Catch ex As Exception

            Cursor = Cursors.Default

            Dim st As New System.Diagnostics.StackFrame
            Dim mb As System.Reflection.MethodBase = st.GetMethod
            Dim strMessage As String = ex.Message + ControlChars.CrLf + "(" + Name + " - " + mb.Name + ")"
            MsgBox(strMessage, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(strMessage)
        End Try
    End Sub

    ''' <summary>
    ''' Hands the export entirely to the grid's built-in ExportTo.
    ''' </summary>
    Private Sub ExportDataToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ExportDataToolStripMenuItem.Click
        Try
            C1TrueDBGrid1.ExportTo()
        Catch ex As Exception

            Cursor = Cursors.Default

            Dim st As New System.Diagnostics.StackFrame
            Dim mb As System.Reflection.MethodBase = st.GetMethod
            Dim strMessage As String = ex.Message + ControlChars.CrLf + "(" + Name + " - " + mb.Name + ")"
            MsgBox(strMessage, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(strMessage)
        End Try
    End Sub


    ''' <summary>
    ''' Closing the form raises FormClosed, whose handler offers to save pending changes and may
    ''' save the layout.
    ''' </summary>
    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        Try
            Me.Close()
        Catch ex As Exception

            Cursor = Cursors.Default

            Dim st As New System.Diagnostics.StackFrame
            Dim mb As System.Reflection.MethodBase = st.GetMethod
            Dim strMessage As String = ex.Message + ControlChars.CrLf + "(" + Name + " - " + mb.Name + ")"
            MsgBox(strMessage, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(strMessage)
        End Try
    End Sub

    ''' <summary>
    ''' Any cell edit about to be committed enables the save button; SaveDBbutton_Click disables it
    ''' again after saving.
    ''' </summary>
    Private Sub C1TrueDBGrid1_BeforeColUpdate(sender As Object, e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles C1TrueDBGrid1.BeforeColUpdate
        Try
            SaveDBbutton.Enabled = True

        Catch ex As Exception
            Cursor = Cursors.Default
            Dim st As New System.Diagnostics.StackFrame
            Dim mb As System.Reflection.MethodBase = st.GetMethod
            Dim strMessage As String = ex.Message + ControlChars.CrLf + "(" + Name + " - " + mb.Name + ")"
            MsgBox(strMessage, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(strMessage)
        End Try
    End Sub


    Private Sub C1TrueDBGrid1_Click(sender As Object, e As EventArgs) Handles C1TrueDBGrid1.Click

    End Sub

    ''' <summary>
    ''' Keys.F3 (code 114) filters on the current column and Keys.F4 (code 115) searches every
    ''' column. The current cell value is the default text of the input box, and the result is
    ''' always ordered by the current column's data field. With Alt held, neither key does anything.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyDown(sender As Object, e As KeyEventArgs) Handles C1TrueDBGrid1.KeyDown
        Try
            Dim Criterio, Campo_a_Cercare, Campo_a_Ordinare As String
            Dim NumColonne As Short

            If e.Alt = False Then
                If e.KeyCode = 114 Then
                    ' The table is reloaded below, so unsaved edits are offered for saving before
                    ' they would be discarded.
                    If Not Verifica_Modifiche_DataBASE() Then Exit Sub
                    Campo_a_Cercare = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).Value.ToString
                    Campo_a_Ordinare = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).DataField.ToString
                    NumColonne = C1TrueDBGrid1.Col
                    Criterio = InputBox("Enter text to search for in the current field." & vbCrLf & _
                       vbCrLf & "Note: the use of the character '*' is allowed for partial selections: it allows all the characters between one or two parts of a searched text string to be omitted." & vbCrLf & _
                       vbCrLf & "Digit a single asterisk to reorder the entire table according to the current field." & vbCrLf & vbCrLf, "Zaldenix Info", Campo_a_Cercare)
                    ' The asterisk becomes the SQL LIKE wildcard and single quotes are doubled so
                    ' they stay inside the quoted literal. For example, AB* becomes AB% and O'K
                    ' becomes O''K. A single * becomes %, which matches every non-null value, so
                    ' the whole table comes back reordered.
                    Criterio = Replace(Criterio, "*", "%")
                    Criterio = Replace(Criterio, "'", "''")
                    ' When the box is cancelled or left blank, the method exits without querying.
                    If Criterio = Nothing Then Exit Sub
                    Cursor = Cursors.WaitCursor
                    Dim fFilterExpr As String

                    ' Example: for current field SEZIONE and criterion A%, this yields SELECT *
                    ' FROM ZALDENIX_DATI_PARTICELLE_DEDUZIONI WHERE
                    ' [ZALDENIX_DATI_PARTICELLE_DEDUZIONI.SEZIONE] Like 'A%' ORDER BY SEZIONE.
                    fFilterExpr = "SELECT * FROM ZALDENIX_DATI_PARTICELLE_DEDUZIONI WHERE [ZALDENIX_DATI_PARTICELLE_DEDUZIONI." & _
                        Campo_a_Ordinare & "] Like '" & Criterio & "' ORDER BY " & Campo_a_Ordinare

                    Load_DataBASE(fFilterExpr)
                    Update_DataBASE()
                    ' The grid has new rows, so the ribbon is refreshed to show the new current
                    ' cell.
                    Aggiorna_Dati_Griglia()
                    Cursor = Cursors.Default

                End If
                If e.KeyCode = 115 Then
                    If Not Verifica_Modifiche_DataBASE() Then Exit Sub
                    Campo_a_Cercare = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).Value.ToString
                    Campo_a_Ordinare = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).DataField.ToString
                    NumColonne = C1TrueDBGrid1.Col
                    Criterio = InputBox("Enter text to search for all in the fields of table current ." & vbCrLf & _
                       vbCrLf & "Note: the use of the character '*' is allowed for partial selections: it allows all the characters between one or two parts of a searched text string to be omitted." & vbCrLf & _
                       vbCrLf & "Digit a single asterisk to reorder the entire table according to the current field." & vbCrLf & vbCrLf, "Zaldenix Info", Campo_a_Cercare)
                    Criterio = Replace(Criterio, "*", "%")
                    Criterio = Replace(Criterio, "'", "''")
                    If Criterio = Nothing Then Exit Sub
                    Dim fFilterExpr As String


                    fFilterExpr = "SELECT * FROM ZALDENIX_DATI_PARTICELLE_DEDUZIONI "
                    fFilterExpr = fFilterExpr + "WHERE "
                    Dim fFilterExpr_Col_Expr As String = Nothing
                    ' Joins one LIKE test per grid column with OR, and leaves the OR off after the
                    ' last one. For three columns A, B and C and the criterion x%, the clause
                    ' reads [..A] LIKE 'x%' OR [..B] LIKE 'x%' OR [..C] LIKE 'x%', followed by
                    ' ORDER BY and the current field.
                    For I As Integer = 0 To C1TrueDBGrid1.Columns.Count - 1
                        If I = C1TrueDBGrid1.Columns.Count - 1 Then
                            fFilterExpr_Col_Expr &= "[ZALDENIX_DATI_PARTICELLE_DEDUZIONI." & C1TrueDBGrid1.Columns(I).DataField.ToString & "] LIKE '" & Criterio & "' "
                        Else
                            fFilterExpr_Col_Expr &= "[ZALDENIX_DATI_PARTICELLE_DEDUZIONI." & C1TrueDBGrid1.Columns(I).DataField.ToString & "] LIKE '" & Criterio & "' OR "
                        End If
                    Next
                    fFilterExpr = fFilterExpr & fFilterExpr_Col_Expr & "ORDER BY " & Campo_a_Ordinare

                    Load_DataBASE(fFilterExpr)
                    Update_DataBASE()
                    Aggiorna_Dati_Griglia()

                End If

            End If

        Catch ex As Exception
            Cursor = Cursors.Default
            Dim st As New System.Diagnostics.StackFrame
            Dim mb As System.Reflection.MethodBase = st.GetMethod
            Dim strMessage As String = ex.Message + ControlChars.CrLf + "(" + Name + " - " + mb.Name + ")"
            MsgBox(strMessage, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(strMessage)
        End Try
    End Sub

    ''' <summary>
    ''' KeyUp fires after the grid has moved, so Row and Col already point to the new cell. The
    ''' listed codes are the Keys values for the arrow keys, Page Up/Down, Home and End.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyUp(sender As Object, e As KeyEventArgs) Handles C1TrueDBGrid1.KeyUp
        Try
            If e.KeyCode = 40 Or e.KeyCode = 38 Or e.KeyCode = 33 Or e.KeyCode = 34 Or e.KeyCode = 39 Or e.KeyCode = 37 Or e.KeyCode = 35 Or e.KeyCode = 36 Then
                Aggiorna_Dati_Griglia()
            End If

        Catch ex As Exception
            Cursor = Cursors.Default
            Dim st As New System.Diagnostics.StackFrame
            Dim mb As System.Reflection.MethodBase = st.GetMethod
            Dim strMessage As String = ex.Message + ControlChars.CrLf + "(" + Name + " - " + mb.Name + ")"
            MsgBox(strMessage, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(strMessage)
        End Try
    End Sub

    Private Sub C1TrueDBGrid1_MouseClick(sender As Object, e As MouseEventArgs) Handles C1TrueDBGrid1.MouseClick
        Try
            Aggiorna_Dati_Griglia()
        Catch ex As Exception
            Cursor = Cursors.Default
            Dim st As New System.Diagnostics.StackFrame
            Dim mb As System.Reflection.MethodBase = st.GetMethod
            Dim strMessage As String = ex.Message + ControlChars.CrLf + "(" + Name + " - " + mb.Name + ")"
            MsgBox(strMessage, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(strMessage)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the cell value that Aggiorna_Dati_Griglia last put on the button.
    ''' </summary>
    Private Sub RibbonButton1_Click(sender As Object, e As EventArgs) Handles RibbonButton1.Click
        Clipboard.Clear()
        Clipboard.SetText(RibbonButton1.Text)
    End Sub

    ''' <summary>
    ''' Copies every row of table 2000_DATI_PARTICELLE_DEDUZIONI from a chosen .accdb file into the
    ''' project table, stamping each row with today's date as text, then reloads the grid.
    ''' </summary>
    Private Sub ImportFromXREFToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportFromXREFToolStripMenuItem.Click
        Try
            ' Rows.Count - 1 equals -1 only when there are no rows, so the import runs only when
            ' the grid holds no rows.
            If C1TrueDBGrid1.Splits(0).Rows.Count - 1 <> -1 Then
                MsgBox("Importazione possibile solo con base dati vuota ...", MsgBoxStyle.Exclamation, "Zaldenix Info")
                Exit Sub
            End If
            Dim fileopendlg As New OpenFileDialog
            fileopendlg.RestoreDirectory = True
            fileopendlg.AddExtension = True
            fileopendlg.ValidateNames = True
            fileopendlg.ShowHelp = True
            fileopendlg.DefaultExt = "accdb"
            fileopendlg.FileName = ""
            fileopendlg.Title = "Open Microsoft database"
            fileopendlg.Filter = "Microsoft db (*.accdb)|*.accdb|All Files (*.*)|*.*"
            fileopendlg.FilterIndex = 1
            fileopendlg.InitialDirectory = My.Settings.User_MYDOCUMENT_DATABASE_FOLDER

            Dim dlgresult As DialogResult = fileopendlg.ShowDialog(Me)
            ' The value 1 is DialogResult.OK; a cancelled dialog skips the import.
            If (dlgresult = 1) Then
                Cursor = Cursors.WaitCursor
                Application.DoEvents()
                My.Settings.BGA_PRJ_strConn_XREF = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & fileopendlg.FileName
                Dim todayDate As DateTime = DateTime.Now()
                ' The date is stored as dd/MM/yyyy text, so the 5th of March is written with 05/03
                ' as its leading part.
                Dim DATA_ESTRAZIONEDATI_UTE As String = todayDate.ToString("dd/MM/yyyy")
                ' The statement runs on the connection to the chosen source file. The target table
                ' is qualified with a bracketed path to the project database, so one INSERT ...
                ' SELECT copies the rows from one file into the other.
                Dim BGA_INSERT_DATA = "INSERT INTO " & _
                    "[" & My.Settings.ProjectNAME_FOLDER & "\" & My.Settings.ProjectNAME_ACCDB & ";pwd=DB_PASSWORD_PLACEHOLDER].ZALDENIX_DATI_PARTICELLE_DEDUZIONI " & _
                    "(DATA_ESTRAZIONEDATI_UTE, CODICE_AMMINISTRATIVO, SEZIONE, IDENTIFICATIVO_IMMOBILE, TIPO_IMMOBILE, PROGRESSIVO, TIPO_RECORD, SIMBOLO_DEDUZIONE ) " & _
                    "SELECT " & "'" & DATA_ESTRAZIONEDATI_UTE & "', " & _
                    "[2000_DATI_PARTICELLE_DEDUZIONI.CODICE_AMMINISTRATIVO], " & _
                    "[2000_DATI_PARTICELLE_DEDUZIONI.SEZIONE], " & _
                    "[2000_DATI_PARTICELLE_DEDUZIONI.IDENTIFICATIVO_IMMOBILE], " & _
                    "[2000_DATI_PARTICELLE_DEDUZIONI.TIPO_IMMOBILE], " & _
                    "[2000_DATI_PARTICELLE_DEDUZIONI.PROGRESSIVO], " & _
                    "[2000_DATI_PARTICELLE_DEDUZIONI.TIPO_RECORD], " & _
                    "[2000_DATI_PARTICELLE_DEDUZIONI.SIMBOLO_DEDUZIONE] " & _
                    "FROM 2000_DATI_PARTICELLE_DEDUZIONI; "

                Dim BGA_connection_db = New OleDb.OleDbConnection(My.Settings.BGA_PRJ_strConn_XREF)
                Try
                    BGA_connection_db.Open()
                    Dim command = New OleDb.OleDbCommand(BGA_INSERT_DATA, BGA_connection_db)
                    command.ExecuteNonQuery()
                Finally
                    BGA_connection_db.Close()
                End Try


                Dim BGA_QRY_STRING As String
                Dim BGA_FILTER_DATA As String

                ' The grid is reloaded because the rows were inserted outside the bound dataset,
                ' so the dataset does not contain them yet.
                BGA_QRY_STRING = "SELECT * FROM ZALDENIX_DATI_PARTICELLE_DEDUZIONI "
                Load_DataBASE(BGA_QRY_STRING)
                Aggiorna_Dati_Griglia()
                Cursor = Cursors.Default
            End If
        Catch ex As Exception
            Cursor = Cursors.Default
            Dim st As New System.Diagnostics.StackFrame
            Dim mb As System.Reflection.MethodBase = st.GetMethod
            Dim strMessage As String = ex.Message + ControlChars.CrLf + "(" + Name + " - " + mb.Name + ")"
            MsgBox(strMessage, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(strMessage)
        End Try

    End Sub

    ''' <summary>
    ''' Same save sequence as Update_DataBASE, then disables the button. The button is disabled even
    ''' when there was nothing to save.
    ''' </summary>
    Private Sub SaveDBbutton_Click(sender As Object, e As EventArgs) Handles SaveDBbutton.Click
        Try
            Application.DoEvents()
            Cursor = Cursors.WaitCursor

            BindingSource1.EndEdit()
            If Not (IsNothing(BGA_dataset.GetChanges())) Then
                BGA_dataadapter.AcceptChangesDuringUpdate = True
                BGA_dataadapter.Update(BGA_dataset, "ZALDENIX_DATI_PARTICELLE_DEDUZIONI")
                BGA_dataadapter.UpdateCommand = BGA_builder.GetUpdateCommand
            End If
            SaveDBbutton.Enabled = False
            Cursor = Cursors.Default


        Catch ex As Exception
            Cursor = Cursors.Default
            Dim st As New System.Diagnostics.StackFrame
            Dim mb As System.Reflection.MethodBase = st.GetMethod
            Dim strMessage As String = ex.Message + ControlChars.CrLf + "(" + Name + " - " + mb.Name + ")"
            MsgBox(strMessage, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(strMessage)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every row currently shown, which is the result of the last query or filter. No is
    ''' the default answer. Each row is saved as soon as it is deleted.
    ''' </summary>
    Private Sub DeleteFilteredDataToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteFilteredDataToolStripMenuItem.Click
        Try
            Application.DoEvents()
            Dim MSGB_Result As DialogResult
            MSGB_Result = MessageBox.Show("Do you want to delete all filtered data ?", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            Cursor = Cursors.WaitCursor
            If MSGB_Result = vbYes Then
                ' Walking from the last index down to 0 keeps the indexes still to visit valid,
                ' because a removed row only shifts the rows after it. For 3 rows the order is 2,
                ' 1, 0.
                For I As Integer = C1TrueDBGrid1.Splits(0).Rows.Count - 1 To 0 Step -1
                    C1TrueDBGrid1.Row = I
                    C1TrueDBGrid1.Delete()
                    SaveDBbutton_Click(sender, e)
                    ' If changes remain after the save, the save failed and SaveDBbutton_Click has
                    ' already reported why. The loop stops so that no further rows are deleted
                    ' without being saved.
                    If Not IsNothing(BGA_dataset.Tables("ZALDENIX_DATI_PARTICELLE_DEDUZIONI").GetChanges()) Then
                        Cursor = Cursors.Default
                        Exit Sub
                    End If
                Next
                Aggiorna_Dati_Griglia()
                Cursor = Cursors.Default
                MsgBox("All data filtered deleted ... ", vbInformation, "Zaldenix Info")
            End If
            Cursor = Cursors.Default

        Catch ex As Exception

            Cursor = Cursors.Default
            Dim st As New System.Diagnostics.StackFrame
            Dim mb As System.Reflection.MethodBase = st.GetMethod
            Dim strMessage As String = ex.Message + ControlChars.CrLf + "(" + Name + " - " + mb.Name + ")"
            MsgBox(strMessage, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(strMessage)
        End Try
    End Sub

    ''' <summary>
    ''' The navigator's delete only removes the row from the dataset; enabling Save lets the user
    ''' write that deletion to the database.
    ''' </summary>
    Private Sub BindingNavigatorDeleteItem_Click(sender As Object, e As EventArgs) Handles BindingNavigatorDeleteItem.Click
        SaveDBbutton.Enabled = True
    End Sub

    ''' <summary>
    ''' Opens a print preview of the grid. The page header uses a bold copy of its current font, and
    ''' column headers repeat on every page.
    ''' </summary>
    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripButton3.Click

        Dim pi As PrintInfo = C1TrueDBGrid1.PrintInfo
        Dim ft As Font = New Font(pi.PageHeaderStyle.Font.Name, pi.PageHeaderStyle.Font.Size, FontStyle.Bold)
        pi.PageHeaderStyle.Font = ft
        pi.PageHeader = "Zaldenix.Evo - Archivio Dati di progetto (ZALDENIX_DATI_PARTICELLE_DEDUZIONI)"
        pi.RepeatColumnHeaders = True
        pi.PageFooter = "Page: \p"
        pi.UseGridColors = False
        pi.PrintPreview()

        pi = Nothing

    End Sub

    ''' <summary>
    ''' Offers to save pending changes, then saves the grid layout to the per-user XML file that the
    ''' Load handler reads back.
    ''' </summary>
    Private Sub ProDATI_Deduzioni_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            Verifica_Modifiche_DataBASE()
            For ii As Integer = 0 To Application.OpenForms.Count - 1
                If Application.OpenForms(ii).Name.ToString = "MDIParent1" Then

                End If
            Next

            ' The layout is saved only at 100% zoom. At any other level, the zoomed widths and
            ' font would be saved, and the next Load would treat them as the baseline.
            If (Zoom100.Checked = True) Then
                C1TrueDBGrid1.SaveLayout(My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER + "\ProDATI_Deduzioni.xml")
            End If
            Me.Visible = False
        Catch ex As Exception

            Cursor = Cursors.Default
            Dim st As New System.Diagnostics.StackFrame
            Dim mb As System.Reflection.MethodBase = st.GetMethod
            Dim strMessage As String = ex.Message + ControlChars.CrLf + "(" + Name + " - " + mb.Name + ")"
            MsgBox(strMessage, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(strMessage)
        End Try
    End Sub

    ''' <summary>
    ''' Startup order matters: the saved layout is applied and the full table loaded before the zoom
    ''' baselines are read. As a result, 100% zoom reproduces the saved layout and the baseline list
    ''' has one entry per display column.
    ''' </summary>
    Private Sub BasiCOD_Toponimi_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Dim QRY_STRING As String

            Application.DoEvents()
            Cursor = Cursors.WaitCursor

            C1TrueDBGrid1.DataSource = BindingSource1
            C1TrueDBGrid1.LoadLayout(My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER + "\ProDATI_Deduzioni.xml")
            C1TrueDBGrid1.PreviewInfo.ZoomFactor = 100
            ' The preview window is set to 80% of the screen in each direction; a 1920 by 1080
            ' screen gives 1536 by 864.
            C1TrueDBGrid1.PreviewInfo.Size = New System.Drawing.Size(My.Computer.Screen.Bounds.Width / 1.25, My.Computer.Screen.Bounds.Height / 1.25)
            QRY_STRING = "SELECT * FROM ZALDENIX_DATI_PARTICELLE_DEDUZIONI "
            Load_DataBASE(QRY_STRING)
            Aggiorna_Dati_Griglia()
            Dim SCHERMOW As Integer = Me.Size.Width
            Dim SCHERMOH As Integer = Me.Size.Height
            ' The form is undocked but keeps the size it had, and is placed at the top-left corner
            ' of its container.
            Me.Dock = Windows.Forms.DockStyle.None
            Me.Size = New System.Drawing.Size(SCHERMOW, SCHERMOH)
            Me.Location = New System.Drawing.Point(0, 0)
            Dim d As Integer = CInt(SystemInformation.PrimaryMonitorSize.Width * 15 / 567 / 2.54)
            DimW.Visible = False
            DimH.Visible = False

            C1TrueDBGrid1.VisualStyle = VisualStyle.Custom
            ' start Zoom code
            For Each c1 As C1DisplayColumn In C1TrueDBGrid1.Splits(0).DisplayColumns
                BGA_Zoom_colWidths.Add(CSng(c1.Width))
            Next
            BGA_Zoom_rowHeight = C1TrueDBGrid1.RowHeight
            BGA_Zoom_recSelWidth = C1TrueDBGrid1.RecordSelectorWidth
            BGA_Zoom_fontSize = C1TrueDBGrid1.Styles("Normal").Font.Size
            ' end zoom code
            Cursor = Cursors.Default


        Catch ex As Exception

            Cursor = Cursors.Default
            Dim st As New System.Diagnostics.StackFrame
            Dim mb As System.Reflection.MethodBase = st.GetMethod
            Dim strMessage As String = ex.Message + ControlChars.CrLf + "(" + Name + " - " + mb.Name + ")"
            MsgBox(strMessage, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(strMessage)
        End Try

    End Sub

End Class
