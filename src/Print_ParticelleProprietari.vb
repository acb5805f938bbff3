''' <summary>
''' Builds a flat parcel-and-owner print table in the project database, shows it in an editable
''' grid, and opens a report window over its rows. To rebuild, Aggiorna_Tabelle_Stampa normalises
''' the source tables and refills two staging tables and the combined
''' PRINT_DATI_PARTICELLE_PROPRIETARI table; Load_DataBASE then refills the grid, and the two list
''' boxes are refilled from the combined table. Load_DataBASE sets the shared dataset, adapter and
''' command builder that every save path uses (Update_DataBASE, Verifica_Modifiche_DataBASE and the
''' Save button), so it must run before any of them. Searches, clears and deletes all end by
''' reloading through Load_DataBASE, while the zoom handlers scale the grid from baseline sizes
''' captured once at load.
''' </summary>
Public Class Print_ParticelleProprietari

    'CREARE DATI PER STAMPE 
    '------------------------------
    Dim BGA_connection As OleDb.OleDbConnection
    ''' <summary>
    ''' Load_DataBASE sets the adapter, dataset and builder below together, after a successful fill,
    ''' and every save path reads them. They always belong to the query that currently feeds the
    ''' grid.
    ''' </summary>
    Dim BGA_dataadapter As OleDb.OleDbDataAdapter
    Dim BGA_dataset As DataSet
    Dim BGA_builder As OleDb.OleDbCommandBuilder

    Dim BGA_connection_db2 As OleDb.OleDbConnection
    Dim BGA_dataadapter_db2 As OleDb.OleDbDataAdapter
    Dim BGA_dataset_db2 As DataSet
    Dim BGA_builder_db2 As OleDb.OleDbCommandBuilder

    Private QRY_STRING_Order As String = Nothing

    ''' <summary>
    ''' Runs a SELECT on the combined print table and rebinds the grid to its result. The query
    ''' string is recorded in the BGA_LastQRY setting. A fresh DataSet is filled under the table
    ''' name PRINT_DATI_PARTICELLE_PROPRIETARI, and only then are the shared fields replaced, so a
    ''' query that fails leaves the previous dataset, adapter and builder bound. A successful reload
    ''' drops any unsaved edits held by the old dataset. For that reason View All and the F3/F4
    ''' searches offer a save before calling here.
    ''' </summary>
    Public Sub Load_DataBASE(ByVal QRY_STRING As String)
        Try
            ' Purtroppo se non si hanno campi valorizzati su tutti i records non si riesce ad aggiornare la Griglia 
            ' se non filtrando per chiave primaria ??? (in questo caso tipo e numero contratto )

            My.Settings.BGA_LastQRY = QRY_STRING

            Dim QRY_STRING_db As String = QRY_STRING

            ' Each load opens its own connection from the project connection string held in user
            ' settings.
            BGA_connection = New OleDb.OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection.Open()

            Dim new_dataset As DataSet = New DataSet

            Dim new_dataadapter As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter(QRY_STRING_db, BGA_connection)
            ' The builder attaches itself to the adapter, so that Update can generate INSERT,
            ' UPDATE and DELETE commands from this SELECT. That generation needs key columns in
            ' the selected table.
            Dim new_builder As OleDb.OleDbCommandBuilder = New OleDb.OleDbCommandBuilder(new_dataadapter)
            ' The table name used here must match the DataMember set below and the table name
            ' passed to every Update call. Otherwise the binding and the saves look for a table
            ' that is not in the dataset.
            new_dataadapter.Fill(new_dataset, "PRINT_DATI_PARTICELLE_PROPRIETARI")
            ' These assignments come after Fill. If Fill throws, control jumps to the handler and
            ' the old objects are still in place.
            BGA_dataset = new_dataset
            BGA_dataadapter = new_dataadapter
            BGA_builder = new_builder

            ' The grid is bound through BindingSource1, so the save paths can call EndEdit on it
            ' to push a cell still being edited into the DataSet before they read its changes.
            BindingSource1.DataSource = BGA_dataset
            BindingSource1.DataMember = "PRINT_DATI_PARTICELLE_PROPRIETARI"
            C1TrueDBGrid1.DataSource = BindingSource1
            ' The last argument asks the grid to keep its current column layout. This way the
            ' layout loaded from the XML file at form load survives each rebind.
            C1TrueDBGrid1.SetDataBinding(BindingSource1, "PRINT_DATI_PARTICELLE_PROPRIETARI", True)

            ' Closing here is fine: during Update a DataAdapter opens a closed connection by
            ' itself and closes it again afterwards.
            BGA_connection.Close()
        Catch ex As Exception
            ' The field may still hold the connection of an earlier load, which is already closed.
            ' Calling Close on a closed connection does nothing.
            If BGA_connection IsNot Nothing Then BGA_connection.Close()
            Me.Cursor = Cursors.Default
            ' A StackFrame built with no arguments describes the method that creates it, so the
            ' message names this method. Every handler in the form builds its error text this way
            ' and also copies it to the clipboard.
            Dim StackFrame As New System.Diagnostics.StackFrame
            Dim Error_MSG As String = ex.Message & vbCrLf & _
                                             "(" & Me.Name & " - " & StackFrame.GetMethod().Name & ")"
            MsgBox(Error_MSG, MsgBoxStyle.Critical, "RalreNo  error information ...")
            Clipboard.Clear()
            Clipboard.SetText(Error_MSG)
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes the ribbon read-outs for the current grid cell. The cell text goes on
    ''' RibbonButton1, whose click copies it to the clipboard. The labels show 1-based positions, so
    ''' grid Row 0 and Col 2 appear as "Row 1" and "Col 3". It runs after reloads, on mouse clicks
    ''' and when navigation keys are released.
    ''' </summary>
    Public Sub Aggiorna_Dati_Griglia()
        Try
            ' The grid's (row, column) indexer returns that cell's value, and ToString turns it
            ' into the button caption.
            RibbonButton1.Text = C1TrueDBGrid1(C1TrueDBGrid1.Row, C1TrueDBGrid1.Col).ToString
            RibbonLabel1.Text = "Row " & C1TrueDBGrid1.Row + 1
            RibbonLabel2.Text = "Col " & C1TrueDBGrid1.Col + 1
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim StackFrame As New System.Diagnostics.StackFrame
            Dim Error_MSG As String = ex.Message & vbCrLf & _
                                             "(" & Me.Name & " - " & StackFrame.GetMethod().Name & ")"
            MsgBox(Error_MSG, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(Error_MSG)
        End Try
    End Sub

    ''' <summary>
    ''' Writes pending grid edits to the database without asking. EndEdit first commits the cell
    ''' being edited. GetChanges returns Nothing when no row has been added, modified or deleted, so
    ''' Update runs only when there is something to write. AcceptChangesDuringUpdate is True, so
    ''' each row is marked unchanged as it is written, and after a full success GetChanges is empty.
    ''' Errors are shown but not passed back, so callers such as the report and DITTA buttons carry
    ''' on after a failed save.
    ''' </summary>
    Public Sub Update_DataBASE()
        Try
            ' DoEvents lets queued window messages, such as repaints, run before the wait cursor
            ' is set.
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor

            BindingSource1.EndEdit()

            If IsNothing(BGA_dataset.GetChanges()) = False Then
                BGA_dataadapter.AcceptChangesDuringUpdate = True
                BGA_dataadapter.Update(BGA_dataset, "PRINT_DATI_PARTICELLE_PROPRIETARI")
                BGA_dataadapter.UpdateCommand = BGA_builder.GetUpdateCommand()
            End If

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim StackFrame As New System.Diagnostics.StackFrame
            Dim Error_MSG As String = ex.Message & vbCrLf & _
                                             "(" & Me.Name & " - " & StackFrame.GetMethod().Name & ")"
            MsgBox(Error_MSG, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(Error_MSG)
        End Try
    End Sub

    ''' <summary>
    ''' Offers to save pending edits and reports whether the caller may go on. It returns True both
    ''' when the user saves and when the user answers No; with No, the edits stay in the dataset
    ''' until the next reload drops them. It returns False only when an exception occurs, for
    ''' example a failed Update, and the callers then stop instead of reloading over the unsaved
    ''' rows.
    ''' </summary>
    Public Function Verifica_Modifiche_DataBASE() As Boolean
        Try
            Application.DoEvents()

            BindingSource1.EndEdit()

            If IsNothing(BGA_dataset.GetChanges()) = False Then
                ' Button1 is the default, so pressing Enter accepts the save.
                If MessageBox.Show("The database has been modified, do you want to save it ? ", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    BGA_dataadapter.AcceptChangesDuringUpdate = True
                    BGA_dataadapter.Update(BGA_dataset, "PRINT_DATI_PARTICELLE_PROPRIETARI")
                    BGA_dataadapter.UpdateCommand = BGA_builder.GetUpdateCommand()
                End If
            End If
            Return True
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim StackFrame As New System.Diagnostics.StackFrame
            Dim Error_MSG As String = ex.Message & vbCrLf & _
                                             "(" & Me.Name & " - " & StackFrame.GetMethod().Name & ")"
            MsgBox(Error_MSG, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(Error_MSG)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fills ListBox1 with the distinct non-null convocation dates of the combined table, in the
    ''' order the query returns them, each shown as dd/MM/yyyy. Button2 later reads the selected
    ''' entry back to delete the rows with that date. When the query returns no rows, the list keeps
    ''' whatever it held before, because the Clear call sits inside the row check.
    ''' </summary>
    Private Sub Estrazione_Date_Convocazioni()
        Try
            ' ATTENZIONE datasets @ nel sql ==> " & vbCr and vbLf & _ [parametro]
            Dim SQL_STRING As String = "SELECT DISTINCT PRINT_DATI_PARTICELLE_PROPRIETARI.DATA_CONVOCAZIONE " & _
                                       "FROM PRINT_DATI_PARTICELLE_PROPRIETARI " & _
                                       "WHERE((Not (PRINT_DATI_PARTICELLE_PROPRIETARI.DATA_CONVOCAZIONE) Is Null))  " & _
                                       "ORDER BY PRINT_DATI_PARTICELLE_PROPRIETARI.DATA_CONVOCAZIONE; "

            ' These locals hide the form fields of the same names. This lookup therefore does not
            ' replace the adapter and dataset used by the grid and the save paths.
            Dim BGA_connection As OleDb.OleDbConnection
            Dim BGA_dataadapter As OleDb.OleDbDataAdapter
            Dim BGA_dataset As DataSet

            BGA_connection = New OleDb.OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection.Open()
            BGA_dataset = New DataSet
            BGA_dataadapter = New OleDb.OleDbDataAdapter(SQL_STRING, BGA_connection)
            BGA_dataadapter.Fill(BGA_dataset, "TMP_TABLE")

            ' Count - 1 <> -1 is true when at least one row came back. With 3 rows, 2 <> -1 is
            ' True; with 0 rows, -1 <> -1 is False.
            If BGA_dataset.Tables("TMP_TABLE").Rows.Count - 1 <> -1 Then
                ListBox1.Items.Clear()
                For Select_row = 0 To BGA_dataset.Tables("TMP_TABLE").Rows.Count - 1
                    ' The value (kept as day-first text) is read as a date, then is shown as
                    ' dd/MM/yyyy. The date-clearing button parses this same text.
                    Dim DataREC As DateTime = Date.Parse(BGA_dataset.Tables("TMP_TABLE").Rows(Select_row).Item(0).ToString, Globalization.CultureInfo.GetCultureInfo("it-IT"))
                    ' dd/MM/yyyy puts the day first and pads day and month to two digits, so the
                    ' third of April shows as 03/04/ followed by the year.
                    Dim DataREC_FORMAT = DataREC.ToString("dd/MM/yyyy")
                    ' Items are added in query order, so the list follows the ORDER BY on
                    ' DATA_CONVOCAZIONE.
                    Me.ListBox1.Items.Add(DataREC_FORMAT)
                Next
            End If

            BGA_connection.Close()


        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim StackFrame As New System.Diagnostics.StackFrame
            Dim Error_MSG As String = ex.Message & vbCrLf & _
                                             "(" & Me.Name & " - " & StackFrame.GetMethod().Name & ")"
            MsgBox(Error_MSG, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(Error_MSG)
        End Try
    End Sub

    ''' <summary>
    ''' Fills ListBox2 with the distinct non-null technician values of the combined table, in query
    ''' order, added as plain text. Button3 deletes rows by the selected entry. As with the dates,
    ''' an empty result leaves the old list in place.
    ''' </summary>
    Private Sub Estrazione_Tecnici_Convocazioni()
        Try
            ' ATTENZIONE datasets @ nel sql ==> " & vbCr and vbLf & _ [parametro]
            Dim SQL_STRING As String = "SELECT DISTINCT PRINT_DATI_PARTICELLE_PROPRIETARI.TECNICO_CONVOCAZIONE " & _
                                       "FROM PRINT_DATI_PARTICELLE_PROPRIETARI " & _
                                       "WHERE((Not (PRINT_DATI_PARTICELLE_PROPRIETARI.TECNICO_CONVOCAZIONE) Is Null)) " & _
                                       "ORDER BY PRINT_DATI_PARTICELLE_PROPRIETARI.TECNICO_CONVOCAZIONE; "

            ' The locals shadow the form fields here as well, so the grid's adapter and dataset
            ' are left untouched.
            Dim BGA_connection As OleDb.OleDbConnection
            Dim BGA_dataadapter As OleDb.OleDbDataAdapter
            Dim BGA_dataset As DataSet

            BGA_connection = New OleDb.OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection.Open()
            BGA_dataset = New DataSet
            BGA_dataadapter = New OleDb.OleDbDataAdapter(SQL_STRING, BGA_connection)
            BGA_dataadapter.Fill(BGA_dataset, "TMP_TABLE")

            If BGA_dataset.Tables("TMP_TABLE").Rows.Count - 1 <> -1 Then
                ListBox2.Items.Clear()
                For Select_row = 0 To BGA_dataset.Tables("TMP_TABLE").Rows.Count - 1
                    ' Item(0) is the only selected column, TECNICO_CONVOCAZIONE.
                    Me.ListBox2.Items.Add(BGA_dataset.Tables("TMP_TABLE").Rows(Select_row).Item(0).ToString)
                Next
            End If

            BGA_connection.Close()


        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim StackFrame As New System.Diagnostics.StackFrame
            Dim Error_MSG As String = ex.Message & vbCrLf & _
                                             "(" & Me.Name & " - " & StackFrame.GetMethod().Name & ")"
            MsgBox(Error_MSG, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(Error_MSG)
        End Try
    End Sub

#Region "Gestione Drag & Drop"

    Private Sub BasiCOD_Diritti_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragOver
    End Sub

#End Region

#Region "Gestione ZOOM %"

    ''' <summary>
    ''' Baseline row height, captured at form load. BGA_Zoom always multiplies this original value,
    ''' never the current height, so zoom steps do not compound. A baseline of 20 gives 30 at 150%,
    ''' and then 10 at 50%, not 15.
    ''' </summary>
    Dim BGA_Zoom_rowHeight As Integer
    ''' <summary>
    ''' Baseline record selector width, captured at load and scaled the same way as the row height.
    ''' </summary>
    Dim BGA_Zoom_recSelWidth As Integer
    ''' <summary>
    ''' Baseline font size of the grid's Normal style, taken at load.
    ''' </summary>
    Dim BGA_Zoom_fontSize As Single
    ''' <summary>
    ''' Holds one baseline width for each display column of split 0, in column order. BGA_Zoom reads
    ''' entry c for display column c, so the list must be filled before any zoom is applied and must
    ''' have an entry for every display column.
    ''' </summary>
    Dim BGA_Zoom_colWidths As New ArrayList

    ''' <summary>
    ''' Scales the grid from the load-time baselines by pcnt, where 1 means 100%. Row height and
    ''' selector width are Integer properties, so the Single product is converted with Visual
    ''' Basic's round-half-to-even rule. A baseline of 17 at 0.5 gives 8.5, stored as 8, while 19
    ''' gives 9.5, stored as 10.
    ''' </summary>
    Private Sub BGA_Zoom(ByVal pcnt As Single)
        Try
            C1TrueDBGrid1.RowHeight = BGA_Zoom_rowHeight * pcnt
            C1TrueDBGrid1.RecordSelectorWidth = BGA_Zoom_recSelWidth * pcnt
            ' The Font constructor that takes a family and a size builds a Regular font. Any bold
            ' or italic setting of the Normal style is therefore not carried into the scaled font.
            C1TrueDBGrid1.Styles("Normal").Font = New Font(C1TrueDBGrid1.Styles("Normal").Font.FontFamily, BGA_Zoom_fontSize * pcnt)

            ' Only Splits(0) is scaled. Widths are Single, so they keep fractions; for example, 75
            ' at 1.2 becomes 90.
            For c As Integer = 0 To C1TrueDBGrid1.Splits(0).DisplayColumns.Count - 1
                C1TrueDBGrid1.Splits(0).DisplayColumns(c).Width = CSng(BGA_Zoom_colWidths(c)) * pcnt
            Next
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim StackFrame As New System.Diagnostics.StackFrame
            Dim Error_MSG As String = ex.Message & vbCrLf & _
                                             "(" & Me.Name & " - " & StackFrame.GetMethod().Name & ")"
            MsgBox(Error_MSG, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(Error_MSG)
        End Try
    End Sub

    ''' <summary>
    ''' Each zoom menu item clears the checks of the other eight and checks itself, so exactly one
    ''' item shows the current zoom. FormClosed saves the grid layout only while Zoom100 is checked,
    ''' which keeps scaled sizes out of the saved file. At 50%, every baseline is halved: a column
    ''' of 120 becomes 60.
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
            BGA_Zoom(0.5)
        Catch ex As Exception
            ' The zoom handlers report only the bare exception text with an exclamation icon. The
            ' other handlers add the form and method names.
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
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
            ' At 0.6, a baseline font size of 10 becomes 6.
            BGA_Zoom(0.6)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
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
            ' At 0.7, a baseline column width of 100 becomes 70.
            BGA_Zoom(0.7)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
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
            ' At 0.8, a baseline row height of 20 becomes 16.
            BGA_Zoom(0.8)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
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
            ' At 0.9, a baseline font size of 10 becomes 9.
            BGA_Zoom(0.9)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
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
            ' A factor of 1 writes the baselines back unchanged and undoes any earlier zoom. It is
            ' also the only state in which closing the form saves the layout.
            BGA_Zoom(1)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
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
            ' At 1.2, a baseline row height of 20 becomes 24.
            BGA_Zoom(1.2)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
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
            ' At 1.5, a baseline font size of 8 becomes 12.
            BGA_Zoom(1.5)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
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
            ' At 2, every baseline doubles; a selector width of 17 becomes 34.
            BGA_Zoom(2)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Reloads the whole combined table after offering to save edits, and stops if that save fails.
    ''' Column filters typed in the grid are cleared first; otherwise they would keep hiding rows of
    ''' the freshly loaded data.
    ''' </summary>
    Private Sub ViewAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewAllToolStripMenuItem.Click
        Try
            If Not Verifica_Modifiche_DataBASE() Then Exit Sub
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor

            ' ROUTINE DI RESET DEI FILTRI APPLICATI 
            For i As Integer = 0 To C1TrueDBGrid1.Columns.Count - 1
                C1TrueDBGrid1.Columns(i).FilterText = ""
                C1TrueDBGrid1.Columns(i).FilterApplyText = False
            Next

            Dim SELECT_STR As String = Nothing

            SELECT_STR = "SELECT * FROM PRINT_DATI_PARTICELLE_PROPRIETARI "
            Load_DataBASE(SELECT_STR)

            Me.Cursor = Cursors.Default
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ColumnFilterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ColumnFilterToolStripMenuItem.Click
        Try
            ' The new state is the inverse of the menu check. An unchecked item turns drop-down
            ' filters and multi-select on for every grid column and then becomes checked. The
            ' check mark is set only after the loop, so it reflects the state the loop applied.
            Dim Filter_ON As Boolean = Not ColumnFilterToolStripMenuItem.Checked
            For d = 0 To C1TrueDBGrid1.Columns.Count - 1
                If Filter_ON Then
                    C1TrueDBGrid1.Columns(d).FilterDropdown = True
                    C1TrueDBGrid1.Columns(d).FilterMultiSelect = True
                Else
                    C1TrueDBGrid1.Columns(d).FilterDropdown = False
                    C1TrueDBGrid1.Columns(d).FilterMultiSelect = False
                End If
            Next
            ColumnFilterToolStripMenuItem.Checked = Filter_ON
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim StackFrame As New System.Diagnostics.StackFrame
            Dim Error_MSG As String = ex.Message & vbCrLf & _
                                             "(" & Me.Name & " - " & StackFrame.GetMethod().Name & ")"
            MsgBox(Error_MSG, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(Error_MSG)
        End Try
    End Sub

    Private Sub ExportDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportDataToolStripMenuItem.Click
        Try
            ' Export is left entirely to the grid's own ExportTo method.
            C1TrueDBGrid1.ExportTo()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim StackFrame As New System.Diagnostics.StackFrame
            Dim Error_MSG As String = ex.Message & vbCrLf & _
                                             "(" & Me.Name & " - " & StackFrame.GetMethod().Name & ")"
            MsgBox(Error_MSG, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(Error_MSG)
        End Try
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Try
            ' Closing the form raises FormClosed, which offers to save pending edits and may save
            ' the grid layout.
            Me.Close()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim StackFrame As New System.Diagnostics.StackFrame
            Dim Error_MSG As String = ex.Message & vbCrLf & _
                                             "(" & Me.Name & " - " & StackFrame.GetMethod().Name & ")"
            MsgBox(Error_MSG, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(Error_MSG)
        End Try
    End Sub

    Private Sub C1TrueDBGrid1_BeforeColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles C1TrueDBGrid1.BeforeColUpdate
        Try
            ' Any cell edit in the grid enables the Save button, and SaveDBbutton_Click disables
            ' it again after writing.
            SaveDBbutton.Enabled = True
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim StackFrame As New System.Diagnostics.StackFrame
            Dim Error_MSG As String = ex.Message & vbCrLf & _
                                             "(" & Me.Name & " - " & StackFrame.GetMethod().Name & ")"
            MsgBox(Error_MSG, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(Error_MSG)
        End Try
    End Sub

    Private Sub C1TrueDBGrid1_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles C1TrueDBGrid1.MouseClick

        Try
            ' Refreshes the read-outs after a click has moved the current cell.
            Aggiorna_Dati_Griglia()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim StackFrame As New System.Diagnostics.StackFrame
            Dim Error_MSG As String = ex.Message & vbCrLf & _
                                             "(" & Me.Name & " - " & StackFrame.GetMethod().Name & ")"
            MsgBox(Error_MSG, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(Error_MSG)
        End Try
    End Sub

    Private Sub RibbonButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RibbonButton1.Click
        ' Copies the caption set by Aggiorna_Dati_Griglia, which is the current cell's text.
        Clipboard.Clear()
        Clipboard.SetText(RibbonButton1.Text)
    End Sub

    Private Sub ImportFromXREFToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Saves pending edits the same way as Update_DataBASE, then disables the button. If Update
    ''' throws, the disabling line is skipped and the button stays enabled.
    ''' DeleteFilteredDataToolStripMenuItem_Click also calls this handler directly after each single
    ''' row deletion.
    ''' </summary>
    Private Sub SaveDBbutton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveDBbutton.Click
        Try
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor

            BindingSource1.EndEdit()

            If IsNothing(BGA_dataset.GetChanges()) = False Then
                BGA_dataadapter.AcceptChangesDuringUpdate = True
                BGA_dataadapter.Update(BGA_dataset, "PRINT_DATI_PARTICELLE_PROPRIETARI")
                BGA_dataadapter.UpdateCommand = BGA_builder.GetUpdateCommand()
            End If

            SaveDBbutton.Enabled = False
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim StackFrame As New System.Diagnostics.StackFrame
            Dim Error_MSG As String = ex.Message & vbCrLf & _
                                             "(" & Me.Name & " - " & StackFrame.GetMethod().Name & ")"
            MsgBox(Error_MSG, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(Error_MSG)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every row currently shown by split 0 of the grid, so with a column filter active
    ''' only the rows that pass the filter are removed. The confirmation defaults to No. Rows are
    ''' visited from the last index down to 0, so removing a row never shifts the index of a row
    ''' still to be visited. With 3 rows, the loop deletes row 2, then 1, then 0.
    ''' </summary>
    Private Sub DeleteFilteredDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteFilteredDataToolStripMenuItem.Click
        Try
            Application.DoEvents()

            Dim VerificaVis As Windows.Forms.DialogResult
            VerificaVis = MessageBox.Show("Do you want to delete all filtered data ?", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

            ' The wait cursor is set before the answer is checked. The line after the If resets it
            ' in the No case too.
            Me.Cursor = Cursors.WaitCursor

            If VerificaVis = Windows.Forms.DialogResult.Yes Then


                ' ELIMINAZIONE RECORDS 
                For newrow = C1TrueDBGrid1.Splits(0).Rows.Count - 1 To 0 Step -1
                    ' The row must be made current because Delete acts on the current row.
                    C1TrueDBGrid1.Row = newrow
                    C1TrueDBGrid1.Delete()
                    ' Each deletion is written to the database at once through the Save handler.
                    SaveDBbutton_Click(sender, e)
                    ' A successful save leaves no pending changes, because the adapter accepts
                    ' each row as it writes it. If changes are still pending here, the save did
                    ' not go through: the loop stops and the remaining rows are kept.
                    If Not IsNothing(BGA_dataset.Tables("PRINT_DATI_PARTICELLE_PROPRIETARI").GetChanges()) Then
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                Next

                ' UPDATE DATAGRID BINDING 
                Aggiorna_Dati_Griglia()


                Me.Cursor = Cursors.Default
                MsgBox("All data filtered deleted ... ", MsgBoxStyle.Information, "Zaldenix Info")
            End If

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim StackFrame As New System.Diagnostics.StackFrame
            Dim Error_MSG As String = ex.Message & vbCrLf & _
                                             "(" & Me.Name & " - " & StackFrame.GetMethod().Name & ")"
            MsgBox(Error_MSG, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(Error_MSG)
        End Try

    End Sub

    Private Sub BindingNavigatorDeleteItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BindingNavigatorDeleteItem.Click
        ' The navigator's delete only marks the row as deleted in the dataset. Enabling Save lets
        ' the user write that deletion to the database.
        SaveDBbutton.Enabled = True
    End Sub

    ''' <summary>
    ''' Opens a print preview of the grid's current rows. The page header font is made bold, keeping
    ''' its name and size. Column headers repeat on each page, and the footer shows the page number
    ''' through the grid's \p placeholder. UseGridColors False prints without the grid's on-screen
    ''' colours.
    ''' </summary>
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        With Me.C1TrueDBGrid1.PrintInfo
            Dim it As New Font(.PageHeaderStyle.Font.Name, .PageHeaderStyle.Font.Size, FontStyle.Bold)
            .PageHeaderStyle.Font = it
            .PageHeader = "Zaldenix.Evo - Archivio Dati di progetto (PRINT_DATI_PARTICELLE_PROPRIETARI)"
            .RepeatColumnHeaders = True
            .PageFooter = "Page: \p"
            .UseGridColors = False
            .PrintPreview()
        End With

    End Sub

    Private Sub ProDATI_Particelle_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            ' On close, the user is offered a save, and its result is not checked.
            Verifica_Modifiche_DataBASE()

            Dim i As Integer

            For i = 0 To Application.OpenForms.Count - 1
                If Application.OpenForms.Item(i).Name.ToString = "MDIParent1" Then
                End If
            Next i

            ' The layout is saved only while Zoom100 is checked. Saving at 200% would store
            ' doubled sizes, and the next load would take them as its baselines.
            If Zoom100.Checked = True Then
                ' The path joins the user's layout folder setting and a fixed file name with a
                ' backslash; Load reads the same file.
                C1TrueDBGrid1.SaveLayout(My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER & "\Print_ParticelleProprietari.xml")
            End If

            Me.Visible = False
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim StackFrame As New System.Diagnostics.StackFrame
            Dim Error_MSG As String = ex.Message & vbCrLf & _
                                             "(" & Me.Name & " - " & StackFrame.GetMethod().Name & ")"
            MsgBox(Error_MSG, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(Error_MSG)
        End Try
    End Sub

    ''' <summary>
    ''' Sets up the form in a fixed order. The saved column layout is loaded before the data, so the
    ''' rebind keeps it, and the preview window is sized to 80% of the screen. The full table is
    ''' then loaded, and only after that are the zoom baselines read, so they describe the loaded
    ''' layout at 100%. The date and technician lists are filled last, followed by the check for
    ''' duplicated birthplace codes.
    ''' </summary>
    Private Sub ProDATI_Particelle_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor

            C1TrueDBGrid1.DataSource = BindingSource1

            C1TrueDBGrid1.LoadLayout(My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER & "\Print_ParticelleProprietari.xml")
            C1TrueDBGrid1.PreviewInfo.ZoomFactor = 100.0R
            ' Dividing by 1.25 gives 80% of the screen; a 1920 by 1080 screen yields a 1536 by 864
            ' preview.
            C1TrueDBGrid1.PreviewInfo.Size = New Size(My.Computer.Screen.Bounds.Width / 1.25, My.Computer.Screen.Bounds.Height / 1.25)

            Dim SELECT_STR As String = "SELECT * FROM PRINT_DATI_PARTICELLE_PROPRIETARI "
            Load_DataBASE(SELECT_STR)

            Aggiorna_Dati_Griglia()

            Dim Screen_with = Me.Size.Width
            Dim Screen_Higth = Me.Size.Height
            ' Docking is turned off first, so it does not override the size and position set next.
            ' The form keeps its current size and moves to location 0,0.
            Me.Dock = DockStyle.None : Me.Size = New Size(Screen_with, Screen_Higth) : Me.Location = New Point(0, 0)

            Dim DimW_f As Integer = (System.Windows.Forms.SystemInformation.PrimaryMonitorSize.Width * 15) / 567 / 2.54
            DimW.Visible = False
            DimH.Visible = False

            ' Vista per la stampa
            C1TrueDBGrid1.VisualStyle = C1.Win.C1TrueDBGrid.VisualStyle.Custom

            ' CREAZIONE ARRAY DI ZOOM ELEMENTI 
            For Each col As C1.Win.C1TrueDBGrid.C1DisplayColumn In C1TrueDBGrid1.Splits(0).DisplayColumns
                ' Widths are copied into the list as Single values, so later zooming of the
                ' columns does not change the baselines.
                BGA_Zoom_colWidths.Add(CType(col.Width, Single))
            Next

            ' These three baselines are read after the layout and data are in place, so they match
            ' what the user sees at 100%.
            BGA_Zoom_rowHeight = C1TrueDBGrid1.RowHeight
            BGA_Zoom_recSelWidth = C1TrueDBGrid1.RecordSelectorWidth
            BGA_Zoom_fontSize = C1TrueDBGrid1.Styles("Normal").Font.Size

            ' Refills the date list from the freshly loaded combined table.
            Estrazione_Date_Convocazioni()

            Estrazione_Tecnici_Convocazioni()

            ' Can show one warning box per duplicated birthplace code before the form is ready.
            Analisi_Comuni_Nascita()

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim StackFrame As New System.Diagnostics.StackFrame
            Dim Error_MSG As String = ex.Message & vbCrLf & _
                                             "(" & Me.Name & " - " & StackFrame.GetMethod().Name & ")"
            MsgBox(Error_MSG, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(Error_MSG)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the three print tables from the project source tables as a series of separate
    ''' statements. Each statement gets its own connection, opened and closed around one
    ''' ExecuteNonQuery. The order matters: first the placeholder and section values are normalised
    ''' and the old print rows are deleted. Then the parcel staging table is filled, then the owner
    ''' staging table, then the combined table that joins the two, and finally birthplace names are
    ''' looked up in it. There is no transaction: when a statement throws, the steps before it stay
    ''' applied and the later ones do not run.
    ''' </summary>
    Private Sub Aggiorna_Tabelle_Stampa()
        Dim BGA_Connection As OleDb.OleDbConnection = Nothing
        Try

            ' CERCA "-" dati codice fiscale NON DEFINITI 
            '------------------------------------------------------------------- 
            Dim QRY_STRING As String = "UPDATE ZALDENIX_DATI_PROPRIETARI " & _
                                        "SET ZALDENIX_DATI_PROPRIETARI.CODICE_FISCALE = '-' " & _
                                        "WHERE (((ZALDENIX_DATI_PROPRIETARI.CODICE_FISCALE) Is Null));"
            ' The '-' placeholder replaces both a Null and a single-space fiscal code in the
            ' source owner table. The same pair of updates follows for the name and the
            ' birthplace, so these fields reach the print tables as '-' rather than empty.
            BGA_Connection = New OleDb.OleDbConnection(My.Settings.BGA_PRJ_strConn)
            Dim AGG_Command As New OleDb.OleDbCommand(QRY_STRING, BGA_Connection)
            BGA_Connection.Open()
            AGG_Command.ExecuteNonQuery()
            BGA_Connection.Close()

            ' This statement catches a value of exactly one space, which the Is Null test above
            ' does not match.
            QRY_STRING = "UPDATE ZALDENIX_DATI_PROPRIETARI " & _
                         "SET ZALDENIX_DATI_PROPRIETARI.CODICE_FISCALE = '-' " & _
                         "WHERE (((ZALDENIX_DATI_PROPRIETARI.CODICE_FISCALE) = ' ' ));"
            BGA_Connection = New OleDb.OleDbConnection(My.Settings.BGA_PRJ_strConn)
            AGG_Command = New OleDb.OleDbCommand(QRY_STRING, BGA_Connection)
            BGA_Connection.Open()
            AGG_Command.ExecuteNonQuery()
            BGA_Connection.Close()

            ' CERCA "-" dati nome NON DEFINITI 
            '------------------------------------------------------------------- 
            QRY_STRING = "UPDATE ZALDENIX_DATI_PROPRIETARI " & _
                           "SET ZALDENIX_DATI_PROPRIETARI.NOME = '-' " & _
                            "WHERE (((ZALDENIX_DATI_PROPRIETARI.NOME) Is Null));"
            BGA_Connection = New OleDb.OleDbConnection(My.Settings.BGA_PRJ_strConn)
            AGG_Command = New OleDb.OleDbCommand(QRY_STRING, BGA_Connection)
            BGA_Connection.Open()
            AGG_Command.ExecuteNonQuery()
            BGA_Connection.Close()

            QRY_STRING = "UPDATE ZALDENIX_DATI_PROPRIETARI " & _
                   "SET ZALDENIX_DATI_PROPRIETARI.NOME = '-' " & _
                   "WHERE (((ZALDENIX_DATI_PROPRIETARI.NOME) = ' ' ));"
            BGA_Connection = New OleDb.OleDbConnection(My.Settings.BGA_PRJ_strConn)
            AGG_Command = New OleDb.OleDbCommand(QRY_STRING, BGA_Connection)
            BGA_Connection.Open()
            AGG_Command.ExecuteNonQuery()
            BGA_Connection.Close()

            ' CERCA "-" dati luogo di nascita NON DEFINITI 
            '------------------------------------------------------------------- 
            QRY_STRING = "UPDATE ZALDENIX_DATI_PROPRIETARI " & _
                  "SET ZALDENIX_DATI_PROPRIETARI.LUOGO_DI_NASCITA = '-' " & _
                   "WHERE (((ZALDENIX_DATI_PROPRIETARI.LUOGO_DI_NASCITA) Is Null));"
            BGA_Connection = New OleDb.OleDbConnection(My.Settings.BGA_PRJ_strConn)
            AGG_Command = New OleDb.OleDbCommand(QRY_STRING, BGA_Connection)
            BGA_Connection.Open()
            AGG_Command.ExecuteNonQuery()
            BGA_Connection.Close()

            QRY_STRING = "UPDATE ZALDENIX_DATI_PROPRIETARI " & _
                   "SET ZALDENIX_DATI_PROPRIETARI.LUOGO_DI_NASCITA = '-' " & _
                   "WHERE (((ZALDENIX_DATI_PROPRIETARI.LUOGO_DI_NASCITA) = ' ' ));"
            BGA_Connection = New OleDb.OleDbConnection(My.Settings.BGA_PRJ_strConn)
            AGG_Command = New OleDb.OleDbCommand(QRY_STRING, BGA_Connection)
            BGA_Connection.Open()
            AGG_Command.ExecuteNonQuery()
            BGA_Connection.Close()

            ' PULISCE LA TABELLA DEL PRINT
            '------------------------------------------------------------------- 
            QRY_STRING = "DELETE PRINT_DATI_PARTICELLE.* " & _
                         "FROM PRINT_DATI_PARTICELLE;"
            ' The two staging tables and the combined table are emptied here, so a rebuild
            ' replaces the rows of the one before it.
            BGA_Connection = New OleDb.OleDbConnection(My.Settings.BGA_PRJ_strConn)
            AGG_Command = New OleDb.OleDbCommand(QRY_STRING, BGA_Connection)
            BGA_Connection.Open()
            AGG_Command.ExecuteNonQuery()
            BGA_Connection.Close()

            QRY_STRING = "DELETE PRINT_DATI_PROPRIETARI.* " & _
                                      "FROM PRINT_DATI_PROPRIETARI;"
            BGA_Connection = New OleDb.OleDbConnection(My.Settings.BGA_PRJ_strConn)
            AGG_Command = New OleDb.OleDbCommand(QRY_STRING, BGA_Connection)
            BGA_Connection.Open()
            AGG_Command.ExecuteNonQuery()
            BGA_Connection.Close()

            QRY_STRING = "DELETE PRINT_DATI_PARTICELLE_PROPRIETARI.* " & _
                                      "FROM PRINT_DATI_PARTICELLE_PROPRIETARI;"
            BGA_Connection = New OleDb.OleDbConnection(My.Settings.BGA_PRJ_strConn)
            AGG_Command = New OleDb.OleDbCommand(QRY_STRING, BGA_Connection)
            BGA_Connection.Open()
            AGG_Command.ExecuteNonQuery()
            BGA_Connection.Close()

            ' CERCA SEZIONE vuota [null] 
            '------------------------------------------------------------------- 
            QRY_STRING = "UPDATE ZALDENIX_LISTA_PROGETTO " & _
                                      "SET ZALDENIX_LISTA_PROGETTO.SEZIONE = '' " & _
                                      "WHERE (((ZALDENIX_LISTA_PROGETTO.SEZIONE) Is Null));"
            BGA_Connection = New OleDb.OleDbConnection(My.Settings.BGA_PRJ_strConn)
            AGG_Command = New OleDb.OleDbCommand(QRY_STRING, BGA_Connection)
            BGA_Connection.Open()
            AGG_Command.ExecuteNonQuery()
            BGA_Connection.Close()

            QRY_STRING = "UPDATE ZALDENIX_DATI_PARTICELLE " & _
                                                 "SET ZALDENIX_DATI_PARTICELLE.SEZIONE = '' " & _
                                                 "WHERE (((ZALDENIX_DATI_PARTICELLE.SEZIONE) Is Null));"
            BGA_Connection = New OleDb.OleDbConnection(My.Settings.BGA_PRJ_strConn)
            AGG_Command = New OleDb.OleDbCommand(QRY_STRING, BGA_Connection)
            BGA_Connection.Open()
            AGG_Command.ExecuteNonQuery()
            BGA_Connection.Close()


            ' IMPORTA LE PARTICELLE 
            '------------------------------------------------------------------- 
            QRY_STRING = "INSERT INTO PRINT_DATI_PARTICELLE ( PROGRESSIVO_PROGETTO, CODICE_AMMINISTRATIVO, CODICE_CATASTALE, CODICE_CONSORTILE, COMUNE, PROVINCIA, " & _
                            "SEZIONE, FOGLIO, NUMERO, IDENTIFICATIVO_IMMOBILE, TIPO_IMMOBILE, PROGRESSIVO, TIPO_RECORD, DENOMINATORE, SUBALTERNO, EDIFICIALITA, " & _
                            " QUALITA, QUALITA_DESCRIZIONE, CLASSE, SUP_ETTARI, SUP_ARE, SUP_CENTIARE, FLAG_REDDITO, FLAG_PORZIONE, FLAG_DEDUZIONI, REDDITO_DOMINICALE_EURO, " & _
                            " REDDITO_AGRARIO_EURO, PARTITA, ANNOTAZIONE, OCCUPARE_LUNGHEZZA, OCCUPARE_LARGHEZZA, OCCUPARE_SUPERFICIE, OCCUPARE_INDENNITAEUROMQ, OCCUPARE_INDENNITA, " & _
                            " OCCUPARE_MAGGIORAZIONIPERC, OCCUPARE_TOTINDENNITA, OCCUPARE_ACCETTAZIONE, ASSERVIRE_LUNGHEZZA, ASSERVIRE_LARGHEZZA, ASSERVIRE_SUPERFICIE, " & _
                            " ASSERVIRE_INDENNITAEUROMQ, ASSERVIRE_INDENNITA, ASSERVIRE_MAGGIORAZIONIPERC, ASSERVIRE_TOTINDENNITA, ASSERVIRE_ACCETTAZIONE, ESPROPRIARE_LUNGHEZZA, " & _
                            " ESPROPRIARE_LARGHEZZA, ESPROPRIARE_SUPERFICIE, ESPROPRIARE_INDENNITAEUROMQ, ESPROPRIARE_INDENNITA, ESPROPRIARE_MAGGIORAZIONIPERC, ESPROPRIARE_TOTINDENNITA, " & _
                            " ESPROPRIARE_ACCETTAZIONE, IND_EXTRA1_LUNGHEZZA, IND_EXTRA1_LARGHEZZA, IND_EXTRA1_SUPERFICIE, IND_EXTRA1_INDENNITAEUROMQ, IND_EXTRA1_INDENNITA, " & _
                            " IND_EXTRA1_MAGGIORAZIONIPERC, IND_EXTRA1_TOTINDENNITA, IND_EXTRA1_ACCETTAZIONE, IND_EXTRA2_LUNGHEZZA, IND_EXTRA2_LARGHEZZA, IND_EXTRA2_SUPERFICIE, " & _
                            " IND_EXTRA2_INDENNITAEUROMQ, IND_EXTRA2_INDENNITA, IND_EXTRA2_MAGGIORAZIONIPERC, IND_EXTRA2_TOTINDENNITA, IND_EXTRA2_ACCETTAZIONE, IND_EXTRA3_LUNGHEZZA, " & _
                            " IND_EXTRA3_LARGHEZZA, IND_EXTRA3_SUPERFICIE, IND_EXTRA3_INDENNITAEUROMQ, IND_EXTRA3_INDENNITA, IND_EXTRA3_MAGGIORAZIONIPERC, IND_EXTRA3_TOTINDENNITA, " & _
                            " IND_EXTRA3_ACCETTAZIONE, INDENNITA_SUPPLEMENTARE, NOTE_GENERICHE_CON, DATA_CONVOCAZIONE, ORA_CONVOCAZIONE, TECNICO_CONVOCAZIONE, DESCRIZIONE, " & _
                            " ESTRATTO_MAPPA_X, ESTRATTO_MAPPA_Y, ACCETTAZIONE_IND_GLOBALE, DITTA_IN_VARIAZIONE ) " & _
                            " SELECT ZALDENIX_LISTA_PROGETTO.PROGRESSIVO_PROGETTO, ZALDENIX_LISTA_PROGETTO.CODICE_AMMINISTRATIVO, [2000_CODICI_COMUNI].CODICE_CATASTALE, [2000_CODICI_COMUNI].CODICE_CONSORTILE, " & _
                            " [2000_CODICI_COMUNI].COMUNE, [2000_CODICI_PROVINCIA].PROVINCIA, ZALDENIX_LISTA_PROGETTO.SEZIONE, ZALDENIX_LISTA_PROGETTO.FOGLIO, ZALDENIX_LISTA_PROGETTO.NUMERO, ZALDENIX_DATI_PARTICELLE.IDENTIFICATIVO_IMMOBILE, " & _
                            " ZALDENIX_DATI_PARTICELLE.TIPO_IMMOBILE, ZALDENIX_DATI_PARTICELLE.PROGRESSIVO, ZALDENIX_DATI_PARTICELLE.TIPO_RECORD, ZALDENIX_DATI_PARTICELLE.DENOMINATORE, ZALDENIX_DATI_PARTICELLE.SUBALTERNO, " & _
                            " ZALDENIX_DATI_PARTICELLE.EDIFICIALITA, ZALDENIX_DATI_PARTICELLE.QUALITA, [2000_CODICI_QUALITA].QUALITA, ZALDENIX_DATI_PARTICELLE.CLASSE, ZALDENIX_DATI_PARTICELLE.SUP_ETTARI, " & _
                            " ZALDENIX_DATI_PARTICELLE.SUP_ARE, ZALDENIX_DATI_PARTICELLE.SUP_CENTIARE, ZALDENIX_DATI_PARTICELLE.FLAG_REDDITO, ZALDENIX_DATI_PARTICELLE.FLAG_PORZIONE, ZALDENIX_DATI_PARTICELLE.FLAG_DEDUZIONI, " & _
                            " ZALDENIX_DATI_PARTICELLE.REDDITO_DOMINICALE_EURO, ZALDENIX_DATI_PARTICELLE.REDDITO_AGRARIO_EURO, ZALDENIX_DATI_PARTICELLE.PARTITA, ZALDENIX_DATI_PARTICELLE.ANNOTAZIONE, " & _
                            " ZALDENIX_DATI_PARTICELLE.OCCUPARE_LUNGHEZZA, ZALDENIX_DATI_PARTICELLE.OCCUPARE_LARGHEZZA, ZALDENIX_DATI_PARTICELLE.OCCUPARE_SUPERFICIE, ZALDENIX_DATI_PARTICELLE.OCCUPARE_INDENNITAEUROMQ, " & _
                            " ZALDENIX_DATI_PARTICELLE.OCCUPARE_INDENNITA, ZALDENIX_DATI_PARTICELLE.OCCUPARE_MAGGIORAZIONIPERC, ZALDENIX_DATI_PARTICELLE.OCCUPARE_TOTINDENNITA, ZALDENIX_DATI_PARTICELLE.OCCUPARE_ACCETTAZIONE, " & _
                            " ZALDENIX_DATI_PARTICELLE.ASSERVIRE_LUNGHEZZA, ZALDENIX_DATI_PARTICELLE.ASSERVIRE_LARGHEZZA, ZALDENIX_DATI_PARTICELLE.ASSERVIRE_SUPERFICIE, ZALDENIX_DATI_PARTICELLE.ASSERVIRE_INDENNITAEUROMQ, " & _
                            " ZALDENIX_DATI_PARTICELLE.ASSERVIRE_INDENNITA, ZALDENIX_DATI_PARTICELLE.ASSERVIRE_MAGGIORAZIONIPERC, ZALDENIX_DATI_PARTICELLE.ASSERVIRE_TOTINDENNITA, ZALDENIX_DATI_PARTICELLE.ASSERVIRE_ACCETTAZIONE, " & _
                            " ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_LUNGHEZZA, ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_LARGHEZZA, ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_SUPERFICIE, ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_INDENNITAEUROMQ, " & _
                            " ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_INDENNITA, ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_MAGGIORAZIONIPERC, ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_TOTINDENNITA, ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_ACCETTAZIONE, " & _
                            " ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_LUNGHEZZA, ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_LARGHEZZA, ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_SUPERFICIE, ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_INDENNITAEUROMQ, " & _
                            " ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_INDENNITA, ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_MAGGIORAZIONIPERC, ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_TOTINDENNITA, ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_ACCETTAZIONE, " & _
                            " ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_LUNGHEZZA, ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_LARGHEZZA, ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_SUPERFICIE, ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_INDENNITAEUROMQ, " & _
                            " ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_INDENNITA, ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_MAGGIORAZIONIPERC, ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_TOTINDENNITA, ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_ACCETTAZIONE, " & _
                            " ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_LUNGHEZZA, ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_LARGHEZZA, ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_SUPERFICIE, ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_INDENNITAEUROMQ, " & _
                            " ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_INDENNITA, ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_MAGGIORAZIONIPERC, ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_TOTINDENNITA, ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_ACCETTAZIONE, " & _
                            " ZALDENIX_DATI_PARTICELLE.INDENNITA_SUPPLEMENTARE, ZALDENIX_DATI_PARTICELLE.NOTE_GENERICHE_CON, ZALDENIX_DATI_PARTICELLE.DATA_CONVOCAZIONE, ZALDENIX_DATI_PARTICELLE.ORA_CONVOCAZIONE, " & _
                            " ZALDENIX_DATI_PARTICELLE.TECNICO_CONVOCAZIONE, ZALDENIX_DATI_PARTICELLE.DESCRIZIONE, ZALDENIX_DATI_PARTICELLE.ESTRATTO_MAPPA_X, ZALDENIX_DATI_PARTICELLE.ESTRATTO_MAPPA_Y, ZALDENIX_DATI_PARTICELLE.ACCETTAZIONE_IND_GLOBALE, " & _
                            " ZALDENIX_DATI_PARTICELLE.DITTA_IN_VARIAZIONE " & _
                            "FROM (((ZALDENIX_LISTA_PROGETTO LEFT JOIN ZALDENIX_DATI_PARTICELLE ON (ZALDENIX_LISTA_PROGETTO.SEZIONE = ZALDENIX_DATI_PARTICELLE.SEZIONE) AND " & _
                            " (ZALDENIX_LISTA_PROGETTO.FOGLIO = ZALDENIX_DATI_PARTICELLE.FOGLIO) AND (ZALDENIX_LISTA_PROGETTO.NUMERO = ZALDENIX_DATI_PARTICELLE.NUMERO) AND (ZALDENIX_LISTA_PROGETTO.CODICE_AMMINISTRATIVO = ZALDENIX_DATI_PARTICELLE.CODICE_AMMINISTRATIVO)) " & _
                            " LEFT JOIN 2000_CODICI_COMUNI ON ZALDENIX_DATI_PARTICELLE.CODICE_AMMINISTRATIVO = [2000_CODICI_COMUNI].CODICE) LEFT JOIN 2000_CODICI_PROVINCIA ON [2000_CODICI_COMUNI].COMUNE = [2000_CODICI_PROVINCIA].COMUNE) " & _
                            " LEFT JOIN 2000_CODICI_QUALITA ON ZALDENIX_DATI_PARTICELLE.QUALITA = [2000_CODICI_QUALITA].CODICE; "

            ' The insert above writes one row per ZALDENIX_LISTA_PROGETTO row, matched to
            ' ZALDENIX_DATI_PARTICELLE on section, sheet, number and administrative code. The LEFT
            ' JOINs keep project rows with no matching parcel; their parcel, municipality,
            ' province and quality fields are left null.
            BGA_Connection = New OleDb.OleDbConnection(My.Settings.BGA_PRJ_strConn)
            ' QUALITA_DESCRIZIONE comes from the quality lookup, using the parcel's quality code.
            ' COMUNE comes from the municipality lookup by the parcel's administrative code, and
            ' PROVINCIA from the province lookup by that municipality name.
            AGG_Command = New OleDb.OleDbCommand(QRY_STRING, BGA_Connection)
            BGA_Connection.Open()
            AGG_Command.ExecuteNonQuery()
            BGA_Connection.Close()


            ' IMPORTA I PROPRIETARI
            '------------------------------------------------------------------- 
            QRY_STRING = "INSERT INTO PRINT_DATI_PROPRIETARI ( IDENTIFICATIVO_IMMOBILE, TIPO_IMMOBILE, CODICE_DIRITTO, TITOLO_DIRITTO, CODICE_COLTIVATORI, " & _
                    "TITOLO_COLTIVATORI, TITOLO_NON_CODIFICATO, QUOTA_NUMERATORE, QUOTA_DENOMINATORE, REGIME, SOGGETTO_DI_RIFERIMENTO, " & _
                    "PARTITA, DATA_ESTRAZIONEDATI_UTE, CODICE_AMMINISTRATIVO, SEZIONE, IDENTIFICATIVO_SOGGETTO, TIPO_SOGGETTO, " & _
                    "COGNOME_RAGIONESOCIALE, NOME, SESSO, DATA_DI_NASCITA, LUOGO_DI_NASCITA, SEDE, CODICE_FISCALE, INDICAZIONI_SUPPLEMENTARI, " & _
                    "OCCUPARE_MAGGIORAZIONIPERC, OCCUPARE_ACCETTAZIONE, ASSERVIRE_MAGGIORAZIONIPERC, ASSERVIRE_ACCETTAZIONE, ESPROPRIARE_MAGGIORAZIONIPERC, " & _
                    "ESPROPRIARE_ACCETTAZIONE, IND_EXTRA1_MAGGIORAZIONIPERC, IND_EXTRA1_ACCETTAZIONE, IND_EXTRA2_MAGGIORAZIONIPERC, IND_EXTRA2_ACCETTAZIONE, " & _
                    "IND_EXTRA3_MAGGIORAZIONIPERC, IND_EXTRA3_ACCETTAZIONE, NOTE_GENERICHE_CON, COD_RA, PROG_MOD69_AGENZIAENTRATE, INVIO_DOC_1, ACCETTAZIONE_IND_GLOBALE, ID_DITTA, " & _
                    "COMUNE_DI_RESIDENZA, LOCALITA_DI_RESIDENZA, PROVINCIA_DI_RESIDENZA, INDIRIZZO_DI_RESIDENZA, CIVICO_DI_RESIDENZA, CAP_RESIDENZA, INDIRIZZO_NOTE, " & _
                    "TELEFONO, CELLULARE, EMAIL, PEC, BANCA, IBAN ) " & _
                              "SELECT ZALDENIX_DATI_PROPRIETARI.IDENTIFICATIVO_IMMOBILE, ZALDENIX_DATI_PROPRIETARI.TIPO_IMMOBILE, ZALDENIX_DATI_PROPRIETARI.CODICE_DIRITTO, [2000_CODICI_DIRITTI].TITOLO, " & _
                              "ZALDENIX_DATI_PROPRIETARI.CODICE_COLTIVATORI, ZALDENIX_CATEGORIE_COLTIVATORI.TITOLO, ZALDENIX_DATI_PROPRIETARI.TITOLO_NON_CODIFICATO, ZALDENIX_DATI_PROPRIETARI.QUOTA_NUMERATORE, " & _
                              "ZALDENIX_DATI_PROPRIETARI.QUOTA_DENOMINATORE, ZALDENIX_DATI_PROPRIETARI.REGIME, ZALDENIX_DATI_PROPRIETARI.SOGGETTO_DI_RIFERIMENTO, ZALDENIX_DATI_PROPRIETARI.PARTITA, " & _
                              "ZALDENIX_DATI_PROPRIETARI.DATA_ESTRAZIONEDATI_UTE, ZALDENIX_DATI_PROPRIETARI.CODICE_AMMINISTRATIVO, ZALDENIX_DATI_PROPRIETARI.SEZIONE, ZALDENIX_DATI_PROPRIETARI.IDENTIFICATIVO_SOGGETTO, " & _
                              "ZALDENIX_DATI_PROPRIETARI.TIPO_SOGGETTO, ZALDENIX_DATI_PROPRIETARI.COGNOME_RAGIONESOCIALE, ZALDENIX_DATI_PROPRIETARI.NOME, ZALDENIX_DATI_PROPRIETARI.SESSO, ZALDENIX_DATI_PROPRIETARI.DATA_DI_NASCITA, " & _
                              "ZALDENIX_DATI_PROPRIETARI.LUOGO_DI_NASCITA, [2000_CODICI_COMUNI].COMUNE, ZALDENIX_DATI_PROPRIETARI.CODICE_FISCALE, ZALDENIX_DATI_PROPRIETARI.INDICAZIONI_SUPPLEMENTARI, " & _
                              "ZALDENIX_DATI_PROPRIETARI.OCCUPARE_MAGGIORAZIONIPERC, ZALDENIX_DATI_PROPRIETARI.OCCUPARE_ACCETTAZIONE, ZALDENIX_DATI_PROPRIETARI.ASSERVIRE_MAGGIORAZIONIPERC, " & _
                              "ZALDENIX_DATI_PROPRIETARI.ASSERVIRE_ACCETTAZIONE, ZALDENIX_DATI_PROPRIETARI.ESPROPRIARE_MAGGIORAZIONIPERC, ZALDENIX_DATI_PROPRIETARI.ESPROPRIARE_ACCETTAZIONE, " & _
                              "ZALDENIX_DATI_PROPRIETARI.IND_EXTRA1_MAGGIORAZIONIPERC, ZALDENIX_DATI_PROPRIETARI.IND_EXTRA1_ACCETTAZIONE, ZALDENIX_DATI_PROPRIETARI.IND_EXTRA2_MAGGIORAZIONIPERC, " & _
                              "ZALDENIX_DATI_PROPRIETARI.IND_EXTRA2_ACCETTAZIONE, ZALDENIX_DATI_PROPRIETARI.IND_EXTRA3_MAGGIORAZIONIPERC, ZALDENIX_DATI_PROPRIETARI.IND_EXTRA3_ACCETTAZIONE, " & _
                              "ZALDENIX_DATI_PROPRIETARI.NOTE_GENERICHE_CON, ZALDENIX_DATI_PROPRIETARI.COD_RA, ZALDENIX_DATI_PROPRIETARI.PROG_MOD69_AGENZIAENTRATE, ZALDENIX_DATI_PROPRIETARI.INVIO_DOC_1, ZALDENIX_DATI_PROPRIETARI.ACCETTAZIONE_IND_GLOBALE, ZALDENIX_DATI_PROPRIETARI.ID_DITTA, " & _
                              "ZALDENIX_DATI_INDIRIZZI.COMUNE_DI_RESIDENZA, ZALDENIX_DATI_INDIRIZZI.LOCALITA_DI_RESIDENZA, ZALDENIX_DATI_INDIRIZZI.PROVINCIA_DI_RESIDENZA, ZALDENIX_DATI_INDIRIZZI.INDIRIZZO_DI_RESIDENZA, " & _
                              "ZALDENIX_DATI_INDIRIZZI.CIVICO_DI_RESIDENZA, ZALDENIX_DATI_INDIRIZZI.CAP_RESIDENZA, ZALDENIX_DATI_INDIRIZZI.INDIRIZZO_NOTE, ZALDENIX_DATI_INDIRIZZI.TELEFONO, " & _
                              "ZALDENIX_DATI_INDIRIZZI.CELLULARE, ZALDENIX_DATI_INDIRIZZI.EMAIL, ZALDENIX_DATI_INDIRIZZI.PEC, ZALDENIX_DATI_INDIRIZZI.BANCA, ZALDENIX_DATI_INDIRIZZI.IBAN " & _
                              "FROM (((((ZALDENIX_LISTA_PROGETTO LEFT JOIN ZALDENIX_DATI_PARTICELLE ON (ZALDENIX_LISTA_PROGETTO.CODICE_AMMINISTRATIVO = ZALDENIX_DATI_PARTICELLE.CODICE_AMMINISTRATIVO) AND " & _
                              "(ZALDENIX_LISTA_PROGETTO.NUMERO = ZALDENIX_DATI_PARTICELLE.NUMERO) AND (ZALDENIX_LISTA_PROGETTO.FOGLIO = ZALDENIX_DATI_PARTICELLE.FOGLIO) AND (ZALDENIX_LISTA_PROGETTO.SEZIONE = ZALDENIX_DATI_PARTICELLE.SEZIONE)) " & _
                              "LEFT JOIN ZALDENIX_DATI_PROPRIETARI ON ZALDENIX_DATI_PARTICELLE.IDENTIFICATIVO_IMMOBILE = ZALDENIX_DATI_PROPRIETARI.IDENTIFICATIVO_IMMOBILE) LEFT JOIN 2000_CODICI_DIRITTI ON " & _
                              "ZALDENIX_DATI_PROPRIETARI.CODICE_DIRITTO = [2000_CODICI_DIRITTI].CODICE) LEFT JOIN ZALDENIX_CATEGORIE_COLTIVATORI ON ZALDENIX_DATI_PROPRIETARI.CODICE_COLTIVATORI = " & _
                              "ZALDENIX_CATEGORIE_COLTIVATORI.CODICE) LEFT JOIN 2000_CODICI_COMUNI ON ZALDENIX_DATI_PROPRIETARI.SEDE = [2000_CODICI_COMUNI].CODICE) LEFT JOIN ZALDENIX_DATI_INDIRIZZI ON " & _
                              "ZALDENIX_DATI_PROPRIETARI.CODICE_FISCALE = ZALDENIX_DATI_INDIRIZZI.CODICE_FISCALE " & _
                              "ORDER BY ZALDENIX_DATI_PARTICELLE.IDENTIFICATIVO_IMMOBILE, ZALDENIX_DATI_PROPRIETARI.COGNOME_RAGIONESOCIALE, ZALDENIX_DATI_PROPRIETARI.NOME; "


            ' Fills the owner staging table with one row for each owner of each parcel in the
            ' project list. It adds the right title, the farmer category title, the municipality
            ' name for the owner's SEDE code (stored in the SEDE column), and the residence
            ' details found by fiscal code. A project row whose parcel has no owners still yields
            ' a row with null owner fields. When the address table holds several rows for one
            ' fiscal code, the owner row is repeated once for each of them.
            BGA_Connection = New OleDb.OleDbConnection(My.Settings.BGA_PRJ_strConn)
            AGG_Command = New OleDb.OleDbCommand(QRY_STRING, BGA_Connection)
            BGA_Connection.Open()
            AGG_Command.ExecuteNonQuery()
            BGA_Connection.Close()


            ' IMPORTA DATI_PROPRIETARI_PARTICELLE
            '------------------------------------------------------------------- 
            QRY_STRING = "INSERT INTO PRINT_DATI_PARTICELLE_PROPRIETARI ( PROGRESSIVO_PROGETTO, CODICE_AMMINISTRATIVO, COMUNE, SEZIONE, IDENTIFICATIVO_IMMOBILE, " & _
                        "FOGLIO, NUMERO, QUALITA, QUALITA_DESCRIZIONE, CLASSE, SUP_ETTARI, SUP_ARE, SUP_CENTIARE, REDDITO_DOMINICALE_EURO, " & _
                        "REDDITO_AGRARIO_EURO, OCCUPARE_SUPERFICIE, OCCUPARE_INDENNITAEUROMQ, OCCUPARE_INDENNITA, OCCUPARE_MAGGIORAZIONIPERC, " & _
                        "OCCUPARE_TOTINDENNITA, ASSERVIRE_SUPERFICIE, ASSERVIRE_INDENNITAEUROMQ, ASSERVIRE_INDENNITA, ASSERVIRE_MAGGIORAZIONIPERC, " & _
                        "ASSERVIRE_TOTINDENNITA, ESPROPRIARE_SUPERFICIE, ESPROPRIARE_INDENNITAEUROMQ, ESPROPRIARE_INDENNITA, ESPROPRIARE_MAGGIORAZIONIPERC, " & _
                        "ESPROPRIARE_TOTINDENNITA, IND_EXTRA1_SUPERFICIE, IND_EXTRA1_INDENNITAEUROMQ, IND_EXTRA1_INDENNITA, IND_EXTRA1_MAGGIORAZIONIPERC, " & _
                        "IND_EXTRA1_TOTINDENNITA, IND_EXTRA2_SUPERFICIE, IND_EXTRA2_INDENNITAEUROMQ, IND_EXTRA2_INDENNITA, IND_EXTRA2_MAGGIORAZIONIPERC, " & _
                        "IND_EXTRA2_TOTINDENNITA, IND_EXTRA3_SUPERFICIE, IND_EXTRA3_INDENNITAEUROMQ, IND_EXTRA3_INDENNITA, IND_EXTRA3_MAGGIORAZIONIPERC, " & _
                        "IND_EXTRA3_TOTINDENNITA, DATA_CONVOCAZIONE, ORA_CONVOCAZIONE, TECNICO_CONVOCAZIONE, DESCRIZIONE, ESTRATTO_MAPPA_X, ESTRATTO_MAPPA_Y, " & _
                        "PROP_CODICE_DIRITTO, PROP_TITOLO_DIRITTO, PROP_CODICE_COLTIVATORI, PROP_TITOLO_COLTIVATORI, PROP_PROP_QUOTA_NUMERATORE, " & _
                        "PROP_PROP_QUOTA_DENOMINATORE, PROP_REGIME, PROP_SOGGETTO_DI_RIFERIMENTO, PROP_IDENTIFICATIVO_SOGGETTO, PROP_TIPO_SOGGETTO, " & _
                        "PROP_COGNOME_RAGIONESOCIALE, PROP_NOME, PROP_DATA_DI_NASCITA, PROP_LUOGO_DI_NASCITA, PROP_SEDE, PROP_CODICE_FISCALE, " & _
                        "PROP_OCCUPARE_MAGGIORAZIONIPERC, PROP_ASSERVIRE_MAGGIORAZIONIPERC, PROP_ESPROPRIARE_MAGGIORAZIONIPERC, PROP_IND_EXTRA1_MAGGIORAZIONIPERC, " & _
                        "PROP_IND_EXTRA2_MAGGIORAZIONIPERC, PROP_IND_EXTRA3_MAGGIORAZIONIPERC, PROP_COD_RA, PROP_INVIO_DOC_1, PROP_ID_DITTA, " & _
                        "PROP_COMUNE_DI_RESIDENZA, PROP_LOCALITA_DI_RESIDENZA, PROP_PROVINCIA_DI_RESIDENZA, PROP_INDIRIZZO_DI_RESIDENZA, PROP_CIVICO_DI_RESIDENZA, " & _
                        "PROP_CAP_RESIDENZA, TELEFONO, CELLULARE, EMAIL, PEC, BANCA, IBAN ) " & _
                        "SELECT PRINT_DATI_PARTICELLE.PROGRESSIVO_PROGETTO, PRINT_DATI_PARTICELLE.CODICE_AMMINISTRATIVO, PRINT_DATI_PARTICELLE.COMUNE, " & _
                        "PRINT_DATI_PARTICELLE.SEZIONE, PRINT_DATI_PARTICELLE.IDENTIFICATIVO_IMMOBILE, PRINT_DATI_PARTICELLE.FOGLIO, " & _
                        "PRINT_DATI_PARTICELLE.NUMERO, PRINT_DATI_PARTICELLE.QUALITA, PRINT_DATI_PARTICELLE.QUALITA_DESCRIZIONE, PRINT_DATI_PARTICELLE.CLASSE, " & _
                        "PRINT_DATI_PARTICELLE.SUP_ETTARI, PRINT_DATI_PARTICELLE.SUP_ARE, PRINT_DATI_PARTICELLE.SUP_CENTIARE, PRINT_DATI_PARTICELLE.REDDITO_DOMINICALE_EURO, " & _
                        "PRINT_DATI_PARTICELLE.REDDITO_AGRARIO_EURO, PRINT_DATI_PARTICELLE.OCCUPARE_SUPERFICIE, PRINT_DATI_PARTICELLE.OCCUPARE_INDENNITAEUROMQ, " & _
                        "PRINT_DATI_PARTICELLE.OCCUPARE_INDENNITA, PRINT_DATI_PARTICELLE.OCCUPARE_MAGGIORAZIONIPERC, PRINT_DATI_PARTICELLE.OCCUPARE_TOTINDENNITA, " & _
                        "PRINT_DATI_PARTICELLE.ASSERVIRE_SUPERFICIE, PRINT_DATI_PARTICELLE.ASSERVIRE_INDENNITAEUROMQ, PRINT_DATI_PARTICELLE.ASSERVIRE_INDENNITA, " & _
                        "PRINT_DATI_PARTICELLE.ASSERVIRE_MAGGIORAZIONIPERC, PRINT_DATI_PARTICELLE.ASSERVIRE_TOTINDENNITA, PRINT_DATI_PARTICELLE.ESPROPRIARE_SUPERFICIE, " & _
                        "PRINT_DATI_PARTICELLE.ESPROPRIARE_INDENNITAEUROMQ, PRINT_DATI_PARTICELLE.ESPROPRIARE_INDENNITA, PRINT_DATI_PARTICELLE.ESPROPRIARE_MAGGIORAZIONIPERC, " & _
                        "PRINT_DATI_PARTICELLE.ESPROPRIARE_TOTINDENNITA, PRINT_DATI_PARTICELLE.IND_EXTRA1_SUPERFICIE, PRINT_DATI_PARTICELLE.IND_EXTRA1_INDENNITAEUROMQ, " & _
                        "PRINT_DATI_PARTICELLE.IND_EXTRA1_INDENNITA, PRINT_DATI_PARTICELLE.IND_EXTRA1_MAGGIORAZIONIPERC, PRINT_DATI_PARTICELLE.IND_EXTRA1_TOTINDENNITA, " & _
                        "PRINT_DATI_PARTICELLE.IND_EXTRA2_SUPERFICIE, PRINT_DATI_PARTICELLE.IND_EXTRA2_INDENNITAEUROMQ, PRINT_DATI_PARTICELLE.IND_EXTRA2_INDENNITA, " & _
                        "PRINT_DATI_PARTICELLE.IND_EXTRA2_MAGGIORAZIONIPERC, PRINT_DATI_PARTICELLE.IND_EXTRA2_TOTINDENNITA, PRINT_DATI_PARTICELLE.IND_EXTRA3_SUPERFICIE, " & _
                        "PRINT_DATI_PARTICELLE.IND_EXTRA3_INDENNITAEUROMQ, PRINT_DATI_PARTICELLE.IND_EXTRA3_INDENNITA, PRINT_DATI_PARTICELLE.IND_EXTRA3_MAGGIORAZIONIPERC, " & _
                        "PRINT_DATI_PARTICELLE.IND_EXTRA3_TOTINDENNITA, PRINT_DATI_PARTICELLE.DATA_CONVOCAZIONE, PRINT_DATI_PARTICELLE.ORA_CONVOCAZIONE, " & _
                        "PRINT_DATI_PARTICELLE.TECNICO_CONVOCAZIONE, PRINT_DATI_PARTICELLE.DESCRIZIONE, PRINT_DATI_PARTICELLE.ESTRATTO_MAPPA_X, PRINT_DATI_PARTICELLE.ESTRATTO_MAPPA_Y, " & _
                        "PRINT_DATI_PROPRIETARI.CODICE_DIRITTO, PRINT_DATI_PROPRIETARI.TITOLO_DIRITTO, PRINT_DATI_PROPRIETARI.CODICE_COLTIVATORI, PRINT_DATI_PROPRIETARI.TITOLO_COLTIVATORI, " & _
                        "PRINT_DATI_PROPRIETARI.QUOTA_NUMERATORE, PRINT_DATI_PROPRIETARI.QUOTA_DENOMINATORE, PRINT_DATI_PROPRIETARI.REGIME, PRINT_DATI_PROPRIETARI.SOGGETTO_DI_RIFERIMENTO, " & _
                        "PRINT_DATI_PROPRIETARI.IDENTIFICATIVO_SOGGETTO, PRINT_DATI_PROPRIETARI.TIPO_SOGGETTO, PRINT_DATI_PROPRIETARI.COGNOME_RAGIONESOCIALE, " & _
                        "PRINT_DATI_PROPRIETARI.NOME, PRINT_DATI_PROPRIETARI.DATA_DI_NASCITA, PRINT_DATI_PROPRIETARI.LUOGO_DI_NASCITA, PRINT_DATI_PROPRIETARI.SEDE, " & _
                        "PRINT_DATI_PROPRIETARI.CODICE_FISCALE, PRINT_DATI_PROPRIETARI.OCCUPARE_MAGGIORAZIONIPERC, PRINT_DATI_PROPRIETARI.ASSERVIRE_MAGGIORAZIONIPERC, " & _
                        "PRINT_DATI_PROPRIETARI.ESPROPRIARE_MAGGIORAZIONIPERC, PRINT_DATI_PROPRIETARI.IND_EXTRA1_MAGGIORAZIONIPERC, PRINT_DATI_PROPRIETARI.IND_EXTRA2_MAGGIORAZIONIPERC, " & _
                        "PRINT_DATI_PROPRIETARI.IND_EXTRA3_MAGGIORAZIONIPERC, PRINT_DATI_PROPRIETARI.COD_RA, PRINT_DATI_PROPRIETARI.INVIO_DOC_1, PRINT_DATI_PROPRIETARI.ID_DITTA, " & _
                        "PRINT_DATI_PROPRIETARI.COMUNE_DI_RESIDENZA, PRINT_DATI_PROPRIETARI.LOCALITA_DI_RESIDENZA, PRINT_DATI_PROPRIETARI.PROVINCIA_DI_RESIDENZA, " & _
                        "PRINT_DATI_PROPRIETARI.INDIRIZZO_DI_RESIDENZA, PRINT_DATI_PROPRIETARI.CIVICO_DI_RESIDENZA, PRINT_DATI_PROPRIETARI.CAP_RESIDENZA, " & _
                        "PRINT_DATI_PROPRIETARI.TELEFONO, PRINT_DATI_PROPRIETARI.CELLULARE, PRINT_DATI_PROPRIETARI.EMAIL, PRINT_DATI_PROPRIETARI.PEC, PRINT_DATI_PROPRIETARI.BANCA, PRINT_DATI_PROPRIETARI.IBAN " & _
                        "FROM PRINT_DATI_PARTICELLE LEFT JOIN PRINT_DATI_PROPRIETARI " & _
                        "ON PRINT_DATI_PARTICELLE.IDENTIFICATIVO_IMMOBILE = PRINT_DATI_PROPRIETARI.IDENTIFICATIVO_IMMOBILE;"

            ' Joins the two staging tables on the property identifier. A parcel with 3 owner rows
            ' gives 3 combined rows; a parcel with none gives one row whose PROP_ fields are null.
            ' Owner columns are copied into PROP_-prefixed columns. This insert fills neither
            ' PROP_COMUNE_DI_NASCITA, which the next step fills, nor PROP_DITTA, which Button5
            ' fills.
            BGA_Connection = New OleDb.OleDbConnection(My.Settings.BGA_PRJ_strConn)
            AGG_Command = New OleDb.OleDbCommand(QRY_STRING, BGA_Connection)
            BGA_Connection.Open()
            AGG_Command.ExecuteNonQuery()
            BGA_Connection.Close()

            ' UPDATE LUOGHI DI NASCITA 
            '------------------------------------------------------------------- 
            QRY_STRING = "UPDATE PRINT_DATI_PARTICELLE_PROPRIETARI INNER JOIN 2000_CODICI_COMUNI On " & _
                         "PRINT_DATI_PARTICELLE_PROPRIETARI.PROP_LUOGO_DI_NASCITA =  [2000_CODICI_COMUNI].CODICE " & _
                         "Set PRINT_DATI_PARTICELLE_PROPRIETARI.PROP_COMUNE_DI_NASCITA = [2000_CODICI_COMUNI].[COMUNE]; "

            ' Turns the birthplace code kept in PROP_LUOGO_DI_NASCITA into a municipality name in
            ' PROP_COMUNE_DI_NASCITA. It is an inner join, so rows whose code has no match in the
            ' municipality table leave that column as the insert left it. Analisi_Comuni_Nascita
            ' warns at load about codes that appear more than once in that table, which is when
            ' this join finds several names for one code.
            BGA_Connection = New OleDb.OleDbConnection(My.Settings.BGA_PRJ_strConn)
            AGG_Command = New OleDb.OleDbCommand(QRY_STRING, BGA_Connection)
            BGA_Connection.Open()
            AGG_Command.ExecuteNonQuery()
            BGA_Connection.Close()

            ' Aggiornamento Indennita' su TABELLA PARTICELLE
            '------------------------------------------------------------------- 
            QRY_STRING = "UPDATE PRINT_DATI_PARTICELLE Set PRINT_DATI_PARTICELLE.OCCUPARE_INDENNITA = '0' WHERE (((PRINT_DATI_PARTICELLE.OCCUPARE_INDENNITA) Is Null));"

            ' The null-to-'0' updates run after the combined table has been built, so they change
            ' only the parcel staging table. The combined table shown in the grid keeps its nulls.
            BGA_Connection = New OleDb.OleDbConnection(My.Settings.BGA_PRJ_strConn)
            AGG_Command = New OleDb.OleDbCommand(QRY_STRING, BGA_Connection)
            BGA_Connection.Open()
            AGG_Command.ExecuteNonQuery()
            BGA_Connection.Close()

            QRY_STRING = "UPDATE PRINT_DATI_PARTICELLE SET PRINT_DATI_PARTICELLE.OCCUPARE_TOTINDENNITA = '0' WHERE (((PRINT_DATI_PARTICELLE.OCCUPARE_TOTINDENNITA) Is Null));"

            BGA_Connection = New OleDb.OleDbConnection(My.Settings.BGA_PRJ_strConn)
            AGG_Command = New OleDb.OleDbCommand(QRY_STRING, BGA_Connection)
            BGA_Connection.Open()
            AGG_Command.ExecuteNonQuery()
            BGA_Connection.Close()


            ' The ASSERVIRE pair follows the same pattern as the OCCUPARE pair above: indemnity
            ' first, then total indemnity.
            QRY_STRING = "UPDATE PRINT_DATI_PARTICELLE SET PRINT_DATI_PARTICELLE.ASSERVIRE_INDENNITA = '0' WHERE (((PRINT_DATI_PARTICELLE.ASSERVIRE_INDENNITA) Is Null));"

            BGA_Connection = New OleDb.OleDbConnection(My.Settings.BGA_PRJ_strConn)
            AGG_Command = New OleDb.OleDbCommand(QRY_STRING, BGA_Connection)
            BGA_Connection.Open()
            AGG_Command.ExecuteNonQuery()
            BGA_Connection.Close()

            QRY_STRING = "UPDATE PRINT_DATI_PARTICELLE SET PRINT_DATI_PARTICELLE.ASSERVIRE_TOTINDENNITA = '0' WHERE (((PRINT_DATI_PARTICELLE.ASSERVIRE_TOTINDENNITA) Is Null));"

            BGA_Connection = New OleDb.OleDbConnection(My.Settings.BGA_PRJ_strConn)
            AGG_Command = New OleDb.OleDbCommand(QRY_STRING, BGA_Connection)
            BGA_Connection.Open()
            AGG_Command.ExecuteNonQuery()
            BGA_Connection.Close()

            QRY_STRING = "UPDATE PRINT_DATI_PARTICELLE SET PRINT_DATI_PARTICELLE.ESPROPRIARE_INDENNITA = '0' WHERE (((PRINT_DATI_PARTICELLE.ESPROPRIARE_INDENNITA) Is Null));"

            BGA_Connection = New OleDb.OleDbConnection(My.Settings.BGA_PRJ_strConn)
            AGG_Command = New OleDb.OleDbCommand(QRY_STRING, BGA_Connection)
            BGA_Connection.Open()
            AGG_Command.ExecuteNonQuery()
            BGA_Connection.Close()

            QRY_STRING = "UPDATE PRINT_DATI_PARTICELLE SET PRINT_DATI_PARTICELLE.ESPROPRIARE_TOTINDENNITA = '0' WHERE (((PRINT_DATI_PARTICELLE.ESPROPRIARE_TOTINDENNITA) Is Null));"

            BGA_Connection = New OleDb.OleDbConnection(My.Settings.BGA_PRJ_strConn)
            AGG_Command = New OleDb.OleDbCommand(QRY_STRING, BGA_Connection)
            BGA_Connection.Open()
            AGG_Command.ExecuteNonQuery()
            BGA_Connection.Close()


            ' The three IND_EXTRA groups are treated like the three main groups, with two columns
            ' each.
            QRY_STRING = "UPDATE PRINT_DATI_PARTICELLE SET PRINT_DATI_PARTICELLE.IND_EXTRA1_INDENNITA = '0' WHERE (((PRINT_DATI_PARTICELLE.IND_EXTRA1_INDENNITA) Is Null));"

            BGA_Connection = New OleDb.OleDbConnection(My.Settings.BGA_PRJ_strConn)
            AGG_Command = New OleDb.OleDbCommand(QRY_STRING, BGA_Connection)
            BGA_Connection.Open()
            AGG_Command.ExecuteNonQuery()
            BGA_Connection.Close()

            QRY_STRING = "UPDATE PRINT_DATI_PARTICELLE SET PRINT_DATI_PARTICELLE.IND_EXTRA1_TOTINDENNITA = '0' WHERE (((PRINT_DATI_PARTICELLE.IND_EXTRA1_TOTINDENNITA) Is Null));"

            BGA_Connection = New OleDb.OleDbConnection(My.Settings.BGA_PRJ_strConn)
            AGG_Command = New OleDb.OleDbCommand(QRY_STRING, BGA_Connection)
            BGA_Connection.Open()
            AGG_Command.ExecuteNonQuery()
            BGA_Connection.Close()


            QRY_STRING = "UPDATE PRINT_DATI_PARTICELLE SET PRINT_DATI_PARTICELLE.IND_EXTRA2_INDENNITA = '0' WHERE (((PRINT_DATI_PARTICELLE.IND_EXTRA2_INDENNITA) Is Null));"

            BGA_Connection = New OleDb.OleDbConnection(My.Settings.BGA_PRJ_strConn)
            AGG_Command = New OleDb.OleDbCommand(QRY_STRING, BGA_Connection)
            BGA_Connection.Open()
            AGG_Command.ExecuteNonQuery()
            BGA_Connection.Close()

            QRY_STRING = "UPDATE PRINT_DATI_PARTICELLE SET PRINT_DATI_PARTICELLE.IND_EXTRA2_TOTINDENNITA = '0' WHERE (((PRINT_DATI_PARTICELLE.IND_EXTRA2_TOTINDENNITA) Is Null));"

            BGA_Connection = New OleDb.OleDbConnection(My.Settings.BGA_PRJ_strConn)
            AGG_Command = New OleDb.OleDbCommand(QRY_STRING, BGA_Connection)
            BGA_Connection.Open()
            AGG_Command.ExecuteNonQuery()
            BGA_Connection.Close()


            QRY_STRING = "UPDATE PRINT_DATI_PARTICELLE SET PRINT_DATI_PARTICELLE.IND_EXTRA3_INDENNITA = '0' WHERE (((PRINT_DATI_PARTICELLE.IND_EXTRA3_INDENNITA) Is Null));"

            BGA_Connection = New OleDb.OleDbConnection(My.Settings.BGA_PRJ_strConn)
            AGG_Command = New OleDb.OleDbCommand(QRY_STRING, BGA_Connection)
            BGA_Connection.Open()
            AGG_Command.ExecuteNonQuery()
            BGA_Connection.Close()

            ' This is the last step of the rebuild. Button1 reloads the grid as soon as this
            ' method returns.
            QRY_STRING = "UPDATE PRINT_DATI_PARTICELLE SET PRINT_DATI_PARTICELLE.IND_EXTRA3_TOTINDENNITA = '0' WHERE (((PRINT_DATI_PARTICELLE.IND_EXTRA3_TOTINDENNITA) Is Null));"

            BGA_Connection = New OleDb.OleDbConnection(My.Settings.BGA_PRJ_strConn)
            AGG_Command = New OleDb.OleDbCommand(QRY_STRING, BGA_Connection)
            BGA_Connection.Open()
            AGG_Command.ExecuteNonQuery()
            BGA_Connection.Close()


        Catch ex As Exception
            ' Only the connection of the failing step can still be open here, since every earlier
            ' step closed its own.
            If BGA_Connection IsNot Nothing Then BGA_Connection.Close()
            Me.Cursor = Cursors.Default
            Dim StackFrame As New System.Diagnostics.StackFrame
            Dim Error_MSG As String = ex.Message & vbCrLf & _
                                             "(" & Me.Name & " - " & StackFrame.GetMethod().Name & ")"
            MsgBox(Error_MSG, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(Error_MSG)
        End Try
    End Sub


    Private Sub C1TrueDBGrid1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Click

    End Sub

    ''' <summary>
    ''' Rebuilds the print tables and then reloads everything that depends on them: the grid, both
    ''' list boxes and the read-outs. Pending grid edits are not offered for saving first, and the
    ''' reload replaces the dataset that held them. Aggiorna_Tabelle_Stampa reports its own errors
    ''' without rethrowing, so after a failed rebuild the grid still reloads whatever the tables
    ''' contain.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Try
            Me.Cursor = Cursors.WaitCursor
            Application.DoEvents()

            Aggiorna_Tabelle_Stampa()

            Dim SELECT_STR As String = Nothing

            SELECT_STR = "SELECT * FROM PRINT_DATI_PARTICELLE_PROPRIETARI "
            Load_DataBASE(SELECT_STR)

            Estrazione_Date_Convocazioni()

            Estrazione_Tecnici_Convocazioni()

            Aggiorna_Dati_Griglia()

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim StackFrame As New System.Diagnostics.StackFrame
            Dim Error_MSG As String = ex.Message & vbCrLf & _
                                             "(" & Me.Name & " - " & StackFrame.GetMethod().Name & ")"
            MsgBox(Error_MSG, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(Error_MSG)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the report window for the report chosen in ComboBox1. An empty choice stops with a
    ''' message before anything is saved. The ProjectREPORT setting receives the report folder and
    ''' the file name joined by a backslash, so folder Reports and name A.xml give Reports\A.xml.
    ''' Pending edits are saved first through Update_DataBASE, which shows its own errors, so the
    ''' window opens even after a failed save.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Try
            Me.Cursor = Cursors.WaitCursor

            If ComboBox1.Text = "" Then
                Me.Cursor = Cursors.Default
                MsgBox("Selezionare il report di stampa ...", MsgBoxStyle.Information, "Zaldenix Info")
                Exit Sub
            End If

            My.Settings.ProjectREPORT = My.Settings.User_MYDOCUMENT_XMLREPORT_FOLDER & "\" & ComboBox1.Text

            ' SALVA MODIFICHE TABELLA [DB ACCESS]
            Update_DataBASE()

            ' APRE MODULO STAMPA
            ' A report window left open is closed, so the new one loads the chosen report over the current rows.
            Print_ParticelleProprietari_RPT.Close()
            ' Closing the default form instance disposes it, and this reference then creates a new
            ' instance to show.
            Print_ParticelleProprietari_RPT.Show()

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim StackFrame As New System.Diagnostics.StackFrame
            Dim Error_MSG As String = ex.Message & vbCrLf & _
                                             "(" & Me.Name & " - " & StackFrame.GetMethod().Name & ")"
            MsgBox(Error_MSG, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(Error_MSG)
        End Try
    End Sub


    ''' <summary>
    ''' Deletes every row of the combined print table, not only the filtered ones, after a
    ''' confirmation that defaults to No. The staging tables are left as they are. The grid is then
    ''' reloaded, which also discards pending edits. The date and technician lists are not refilled
    ''' and keep their entries.
    ''' </summary>
    Private Sub DeleteAllDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteAllDataToolStripMenuItem.Click
        Try

            If MessageBox.Show("Do you want to delete all data ?", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If

            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor

            ' CANCELLA TABELLA 
            Dim QRY_STRING As String
            ' In Access SQL, DELETE always removes whole rows, and the asterisk selects no
            ' particular fields.
            QRY_STRING = "DELETE * " & _
                        "FROM PRINT_DATI_PARTICELLE_PROPRIETARI "
            Dim BGA_Connection = New OleDb.OleDbConnection(My.Settings.BGA_PRJ_strConn)
            Dim BGA_Command = New OleDb.OleDbCommand(QRY_STRING, BGA_Connection)
            BGA_Connection.Open()
            BGA_Command.ExecuteNonQuery()
            BGA_Connection.Close()


            Dim SELECT_STR As String = "SELECT * FROM PRINT_DATI_PARTICELLE_PROPRIETARI "
            ' The reload shows the now empty table and gives the save paths a fresh dataset.
            Load_DataBASE(SELECT_STR)


            Aggiorna_Dati_Griglia()

            Me.Cursor = Cursors.Default
            MsgBox("All data deleted ... ", MsgBoxStyle.Information, "Zaldenix Info")
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim StackFrame As New System.Diagnostics.StackFrame
            Dim Error_MSG As String = ex.Message & vbCrLf & _
                                             "(" & Me.Name & " - " & StackFrame.GetMethod().Name & ")"
            MsgBox(Error_MSG, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(Error_MSG)
        End Try
    End Sub

    ''' <summary>
    ''' Removes every combined-table row whose convocation date equals the selected list entry. The
    ''' entry is parsed day first and rewritten month first, because a #...# date literal in Access
    ''' SQL is read month first. The list text 03/04/ (third of April) therefore becomes 04/03/ in
    ''' the query. Access deletes whole rows even when a field is named after DELETE. With nothing
    ''' selected, parsing the empty text throws and the message is shown.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim BGA_Connection As OleDb.OleDbConnection = Nothing
        Try
            ' The list shows dates day first (dd/MM/yyyy), and they are read back day first.
            Dim date_value = Date.Parse(Me.ListBox1.Text, Globalization.CultureInfo.GetCultureInfo("it-IT"))
            Dim DataRecord As String
            ' In a custom format string, '/' stands for the current culture's date separator, so
            ' the literal contains slashes only when that separator is '/'.
            DataRecord = date_value.ToString("MM/dd/yyyy")

            Dim Qry_String As String
            Qry_String = "DELETE PRINT_DATI_PARTICELLE_PROPRIETARI.DATA_CONVOCAZIONE " & _
                          "FROM PRINT_DATI_PARTICELLE_PROPRIETARI " & _
                          "WHERE (((PRINT_DATI_PARTICELLE_PROPRIETARI.DATA_CONVOCAZIONE)= #" & DataRecord & "#)); "
            BGA_Connection = New OleDb.OleDbConnection(My.Settings.BGA_PRJ_strConn)
            Dim BGA_Command = New OleDb.OleDbCommand(Qry_String, BGA_Connection)
            BGA_Connection.Open()
            BGA_Command.ExecuteNonQuery()
            BGA_Connection.Close()
            ' The entry is removed from the list only after the delete has run.
            ListBox1.Items.Remove(ListBox1.SelectedItem)


            Dim SELECT_STR As String = "SELECT * FROM PRINT_DATI_PARTICELLE_PROPRIETARI "
            ' The reload replaces the grid's dataset, so the deleted rows disappear from view.
            Load_DataBASE(SELECT_STR)
            Aggiorna_Dati_Griglia()

        Catch ex As Exception
            If BGA_Connection IsNot Nothing Then BGA_Connection.Close()
            Me.Cursor = Cursors.Default
            Dim StackFrame As New System.Diagnostics.StackFrame
            Dim Error_MSG As String = ex.Message & vbCrLf & _
                                             "(" & Me.Name & " - " & StackFrame.GetMethod().Name & ")"
            MsgBox(Error_MSG, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(Error_MSG)
        End Try
    End Sub

    ''' <summary>
    ''' Removes every combined-table row whose technician equals the selected list entry, passing
    ''' the value as an OleDb parameter. OleDb binds '?' placeholders by position, so the parameter
    ''' name is only a label. As with the date button, Access deletes whole rows, not only the named
    ''' field.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim BGA_Connection As OleDb.OleDbConnection = Nothing
        Try
            Dim Qry_String As String
            Qry_String = "DELETE PRINT_DATI_PARTICELLE_PROPRIETARI.TECNICO_CONVOCAZIONE " & _
                          "FROM PRINT_DATI_PARTICELLE_PROPRIETARI " & _
                          "WHERE (((PRINT_DATI_PARTICELLE_PROPRIETARI.TECNICO_CONVOCAZIONE)= ?)); "
            BGA_Connection = New OleDb.OleDbConnection(My.Settings.BGA_PRJ_strConn)
            Dim BGA_Command = New OleDb.OleDbCommand(Qry_String, BGA_Connection)
            BGA_Command.Parameters.AddWithValue("@TECNICO_CONVOCAZIONE", ListBox2.Text)
            BGA_Connection.Open()
            BGA_Command.ExecuteNonQuery()
            BGA_Connection.Close()
            ' The list entry is removed only after the delete succeeded, since an exception skips
            ' this line.
            ListBox2.Items.Remove(ListBox2.SelectedItem)

            Dim SELECT_STR As String = "SELECT * FROM PRINT_DATI_PARTICELLE_PROPRIETARI "
            Load_DataBASE(SELECT_STR)
            Aggiorna_Dati_Griglia()
        Catch ex As Exception
            If BGA_Connection IsNot Nothing Then BGA_Connection.Close()
            Me.Cursor = Cursors.Default
            Dim StackFrame As New System.Diagnostics.StackFrame
            Dim Error_MSG As String = ex.Message & vbCrLf & _
                                             "(" & Me.Name & " - " & StackFrame.GetMethod().Name & ")"
            MsgBox(Error_MSG, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(Error_MSG)
        End Try
    End Sub

    Private Sub C1TrueDBGrid1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyDown
        Try
            ' F3 (without Alt) searches the current column and F4 searches every grid column; both
            ' first offer to save edits and stop if that save fails. The input box is pre-filled
            ' with the current cell value, so accepting it unchanged finds rows with exactly that
            ' value. A '*' becomes the '%' wildcard of LIKE, so "ros*" becomes "ros%". A lone '*'
            ' matches every non-null value, which reorders the table by the current field as the
            ' prompt says.
            If e.Alt = False And e.KeyCode = Windows.Forms.Keys.F3 Then

                ' SALVA DATI SE MODIFICATO 
                If Not Verifica_Modifiche_DataBASE() Then Exit Sub

                Dim ricerca, dovecerca, ordine As String
                Dim dovecerca_campo As String

                dovecerca = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).Value.ToString
                dovecerca_campo = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).DataField.ToString

                ordine = C1TrueDBGrid1.Col

                ' ricerco
                ricerca = InputBox("Enter text to search for in the current field." & vbCrLf & _
                "" & vbCrLf & _
                "Note: the use of the character '*' is allowed for partial selections: it allows all the characters between one or two parts of a searched text string to be omitted." & vbCrLf & _
                "" & vbCrLf & _
                "Digit a single asterisk to reorder the entire table according to the current field." & vbCrLf & _
                "" & vbCrLf & _
                "", "Zaldenix Info", dovecerca, -1, -1)

                ' The replacement runs before the empty check, so a lone '*' becomes "%" and
                ' passes that check.
                ricerca = Replace(ricerca, "*", "%")

                ' InputBox returns an empty string on Cancel, and Visual Basic treats Nothing as
                ' equal to an empty string, so both Cancel and blank input end the search.
                If ricerca = Nothing Then
                    Exit Sub
                End If

                ' Each single quote is doubled so that it stays inside the quoted LIKE pattern.
                ricerca = Replace(ricerca, "'", "''")

                Me.Cursor = Cursors.WaitCursor

                Dim Qry_String As String

                ' The field is the DataField of the current grid column, bracketed together with
                ' the table name, and the results are sorted on that same field. Load_DataBASE
                ' records this query as the latest one.
                Qry_String = "SELECT * FROM PRINT_DATI_PARTICELLE_PROPRIETARI WHERE [PRINT_DATI_PARTICELLE_PROPRIETARI." & dovecerca_campo & "] Like '" & ricerca & "' ORDER BY " & dovecerca_campo
                Load_DataBASE(Qry_String)

                Update_DataBASE()

                Aggiorna_Dati_Griglia()

                Me.Cursor = Cursors.Default

            End If

            If e.Alt = False And e.KeyCode = Windows.Forms.Keys.F4 Then

                ' SALVA DATI SE MODIFICATO 
                If Not Verifica_Modifiche_DataBASE() Then Exit Sub

                Dim ricerca, dovecerca, ordine As String
                Dim dovecerca_campo As String

                dovecerca = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).Value.ToString
                dovecerca_campo = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).DataField.ToString

                ordine = C1TrueDBGrid1.Col

                ' ricerco
                ricerca = InputBox("Enter text to search for all in the fields of table current ." & vbCrLf & _
                "" & vbCrLf & _
                "Note: the use of the character '*' is allowed for partial selections: it allows all the characters between one or two parts of a searched text string to be omitted." & vbCrLf & _
                "" & vbCrLf & _
                "Digit a single asterisk to reorder the entire table according to the current field." & vbCrLf & _
                "" & vbCrLf & _
                "", "Zaldenix Info", dovecerca, -1, -1)

                ' Same wildcard conversion as for F3, done again before the empty check.
                ricerca = Replace(ricerca, "*", "%")

                If ricerca = Nothing Then
                    Exit Sub
                End If

                ricerca = Replace(ricerca, "'", "''")

                Dim Qry_String As String

                Qry_String = "SELECT * FROM PRINT_DATI_PARTICELLE_PROPRIETARI "
                Qry_String = Qry_String + "WHERE "

                Dim Qry_String_Middle As String = Nothing

                ' Builds one LIKE test per grid column, joined by OR, with no OR after the last
                ' one. For columns A, B and C and pattern x%, the middle part reads [T.A] LIKE
                ' 'x%' OR [T.B] LIKE 'x%' OR [T.C] LIKE 'x%', where T is the table name.
                ' Qry_String_Middle starts as Nothing, which string concatenation treats as empty.
                For step1 = 0 To C1TrueDBGrid1.Columns.Count - 1

                    If step1 = C1TrueDBGrid1.Columns.Count - 1 Then
                        Qry_String_Middle = Qry_String_Middle + "[PRINT_DATI_PARTICELLE_PROPRIETARI." & C1TrueDBGrid1.Columns(step1).DataField.ToString & "] LIKE " & "'" & ricerca & "'" & " "
                    Else
                        Qry_String_Middle = Qry_String_Middle + "[PRINT_DATI_PARTICELLE_PROPRIETARI." & C1TrueDBGrid1.Columns(step1).DataField.ToString & "] LIKE " & "'" & ricerca & "'" & " OR "
                    End If

                Next

                ' The space after the last LIKE test separates it from ORDER BY, which sorts on
                ' the current column's field.
                Qry_String = Qry_String & Qry_String_Middle & "ORDER BY " & dovecerca_campo

                Load_DataBASE(Qry_String)

                Aggiorna_Dati_Griglia()

            End If


        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim StackFrame As New System.Diagnostics.StackFrame
            Dim Error_MSG As String = ex.Message & vbCrLf & _
                                             "(" & Me.Name & " - " & StackFrame.GetMethod().Name & ")"
            MsgBox(Error_MSG, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(Error_MSG)
        End Try
    End Sub

    Private Sub C1TrueDBGrid1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyUp
        Try
            ' Navigation keys are handled on key release, after the grid has moved, so the
            ' read-outs show the cell that was reached.
            If (e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up Or e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.PageDown Or e.KeyCode = Keys.Left _
                Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.End) Then
                Aggiorna_Dati_Griglia()
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim StackFrame As New System.Diagnostics.StackFrame
            Dim Error_MSG As String = ex.Message & vbCrLf & _
                                             "(" & Me.Name & " - " & StackFrame.GetMethod().Name & ")"
            MsgBox(Error_MSG, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(Error_MSG)
        End Try
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' For each row shown by split 0 that has a PROP_ID_DITTA, composes a text describing every
    ''' owner with that identifier and writes it into the row's PROP_DITTA cell. All changes are
    ''' saved once at the end through Update_DataBASE. Each owner contributes surname, name,
    ''' birthplace municipality, birth date, fiscal code, right title and share as
    ''' numerator/denominator, and the owner entries are joined with " - ". The confirmation
    ''' defaults to No.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Try
            Dim Selected_RECS As Integer


            If MessageBox.Show("Si vuole avviare la procedura per creare i dati estesi della DITTA ?", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If

            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor

            ' CICLO ESECUZIONE MODIFICA SULLE RIGHE 
            For Selected_RECS = 0 To C1TrueDBGrid1.Splits(0).Rows.Count - 1
                ' Making the row current lets Columns(name).Value read and write that row's cells.
                C1TrueDBGrid1.Row = Selected_RECS

                ' modifiche record proprietario 
                If Not String.IsNullOrEmpty(C1TrueDBGrid1.Columns("PROP_ID_DITTA").Value.ToString) Then

                    Dim Qry_String As String

                    ' These locals shadow the form fields, so the grid's dataset, which receives
                    ' the edits, and its adapter stay in place for the final save.
                    Dim BGA_connection As OleDb.OleDbConnection
                    Dim BGA_dataadapter As OleDb.OleDbDataAdapter
                    Dim BGA_dataset As DataSet
                    Dim BGA_builder As OleDb.OleDbCommandBuilder

                    Dim ID_DITTA As String = C1TrueDBGrid1.Columns("PROP_ID_DITTA").Value.ToString

                    ' DISTINCT drops identical owner lines. The birthplace uses a LEFT join, so an
                    ' unknown code gives an empty municipality. The right code uses an INNER join,
                    ' so an owner whose right code is missing from the rights table is left out of
                    ' the text.
                    Qry_String = "SELECT DISTINCT ZALDENIX_DATI_PROPRIETARI.ID_DITTA, ZALDENIX_DATI_PROPRIETARI.COGNOME_RAGIONESOCIALE, ZALDENIX_DATI_PROPRIETARI.NOME, [2000_CODICI_COMUNI].COMUNE, " & _
                                  "ZALDENIX_DATI_PROPRIETARI.DATA_DI_NASCITA, ZALDENIX_DATI_PROPRIETARI.CODICE_FISCALE, [2000_CODICI_DIRITTI].TITOLO, ZALDENIX_DATI_PROPRIETARI.QUOTA_NUMERATORE, " & _
                                  "ZALDENIX_DATI_PROPRIETARI.QUOTA_DENOMINATORE " & _
                                  "FROM (ZALDENIX_DATI_PROPRIETARI LEFT JOIN 2000_CODICI_COMUNI ON ZALDENIX_DATI_PROPRIETARI.LUOGO_DI_NASCITA = [2000_CODICI_COMUNI].CODICE) INNER JOIN 2000_CODICI_DIRITTI ON " & _
                                  "ZALDENIX_DATI_PROPRIETARI.CODICE_DIRITTO = [2000_CODICI_DIRITTI].CODICE " & _
                                  "WHERE (((ZALDENIX_DATI_PROPRIETARI.ID_DITTA)=?));"

                    Dim DITTA_NOME As String = Nothing

                    BGA_connection = New OleDb.OleDbConnection(My.Settings.BGA_PRJ_strConn)
                    BGA_connection.Open()
                    BGA_dataset = New DataSet
                    BGA_dataadapter = New OleDb.OleDbDataAdapter(Qry_String, BGA_connection)
                    ' The '?' placeholder is bound by position, so the name given here is only a
                    ' label.
                    BGA_dataadapter.SelectCommand.Parameters.AddWithValue("@ID_DITTA", ID_DITTA)
                    BGA_builder = New OleDb.OleDbCommandBuilder(BGA_dataadapter)
                    BGA_dataadapter.Fill(BGA_dataset, "TMP_TABLE")

                    If BGA_dataset.Tables("TMP_TABLE").Rows.Count - 1 <> -1 Then
                        For Select_row = 0 To BGA_dataset.Tables("TMP_TABLE").Rows.Count - 1

                            ' Each owner adds one segment of the form surname name n. a
                            ' municipality il birth date c.f.: fiscal code title
                            ' numerator/denominator; a half share shows as 1/2.
                            DITTA_NOME = DITTA_NOME & BGA_dataset.Tables("TMP_TABLE").Rows(Select_row).Item("COGNOME_RAGIONESOCIALE").ToString & " " & _
                                        BGA_dataset.Tables("TMP_TABLE").Rows(Select_row).Item("NOME").ToString & " n. a " & _
                                        BGA_dataset.Tables("TMP_TABLE").Rows(Select_row).Item("COMUNE").ToString & " il " & _
                                        BGA_dataset.Tables("TMP_TABLE").Rows(Select_row).Item("DATA_DI_NASCITA").ToString & " c.f.: " & _
                                        BGA_dataset.Tables("TMP_TABLE").Rows(Select_row).Item("CODICE_FISCALE").ToString & " " & _
                                        BGA_dataset.Tables("TMP_TABLE").Rows(Select_row).Item("TITOLO").ToString & " " & _
                                        BGA_dataset.Tables("TMP_TABLE").Rows(Select_row).Item("QUOTA_NUMERATORE").ToString & "/" & _
                                        BGA_dataset.Tables("TMP_TABLE").Rows(Select_row).Item("QUOTA_DENOMINATORE").ToString
                            ' The separator goes only between entries. With 3 owners, rows 0 and 1
                            ' add " - " and row 2 does not.
                            If Select_row <> BGA_dataset.Tables("TMP_TABLE").Rows.Count - 1 Then DITTA_NOME = DITTA_NOME & " - "
                        Next
                    End If
                    BGA_connection.Close()

                    ' Assigning the cell edits the current row in the dataset; nothing reaches the
                    ' database until Update_DataBASE runs after the loop. When no owner matched,
                    ' DITTA_NOME is still Nothing.
                    C1TrueDBGrid1.Columns("PROP_DITTA").Value = DITTA_NOME


                End If


            Next

            ' SALVA LE MODIFICHE
            Update_DataBASE()

            Me.Cursor = Cursors.Default
            MsgBox("Aggiornamento dati eseguito ...", MsgBoxStyle.Information, "Zaldenix Info")
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim StackFrame As New System.Diagnostics.StackFrame
            Dim Error_MSG As String = ex.Message & vbCrLf & _
                                             "(" & Me.Name & " - " & StackFrame.GetMethod().Name & ")"
            MsgBox(Error_MSG, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(Error_MSG)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the birthplace codes used by the source owner table against the municipality code
    ''' table, and shows one warning for each code that appears there more than once. It runs one
    ''' grouped query per distinct birthplace code, each on its own connection.
    ''' </summary>
    Private Sub Analisi_Comuni_Nascita()
        Try
            Dim BGA_connection As OleDb.OleDbConnection
            Dim BGA_dataadapter As OleDb.OleDbDataAdapter
            Dim BGA_dataset As DataSet
            Dim BGA_builder As OleDb.OleDbCommandBuilder
            ' ATTENZIONE datasets @ nel sql ==> " & vbCr and vbLf & _ [parametro]
            Dim SQL_STRING As String = "SELECT DISTINCT ZALDENIX_DATI_PROPRIETARI.LUOGO_DI_NASCITA " & _
                                       "FROM ZALDENIX_DATI_PROPRIETARI;"
            BGA_connection = New OleDb.OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection.Open()
            BGA_dataset = New DataSet
            BGA_dataadapter = New OleDb.OleDbDataAdapter(SQL_STRING, BGA_connection)
            BGA_builder = New OleDb.OleDbCommandBuilder(BGA_dataadapter)
            BGA_dataadapter.Fill(BGA_dataset, "TMP_TABLE")


            If BGA_dataset.Tables("TMP_TABLE").Rows.Count - 1 <> -1 Then

                For Select_row = 0 To BGA_dataset.Tables("TMP_TABLE").Rows.Count - 1
                    Dim BGA_connection_2 As OleDb.OleDbConnection
                    Dim BGA_dataadapter_2 As OleDb.OleDbDataAdapter
                    Dim BGA_dataset_2 As DataSet
                    Dim BGA_builder_2 As OleDb.OleDbCommandBuilder
                    ' ATTENZIONE datasets @ nel sql ==> " & vbCr and vbLf & _ [parametro]
                    Dim SQL_STRING_2 As String = "SELECT First([2000_CODICI_COMUNI].CODICE) AS CODICECampo, Count([2000_CODICI_COMUNI].CODICE) AS NumDuplicati " & _
                                     "FROM 2000_CODICI_COMUNI " & _
                                     "GROUP BY [2000_CODICI_COMUNI].CODICE " & vbCr & vbLf & _
                                     "HAVING (((First([2000_CODICI_COMUNI].CODICE))=?) AND ((Count([2000_CODICI_COMUNI].CODICE))>1));"
                    ' The grouped query counts municipality rows per code and keeps only a group
                    ' whose code equals the parameter and whose count is above 1. A code listed
                    ' twice gives one row with NumDuplicati 2; a code listed once gives no row.
                    ' First() of the grouped column is the group's own code.
                    BGA_connection_2 = New OleDb.OleDbConnection(My.Settings.BGA_PRJ_strConn)
                    BGA_connection_2.Open()

                    BGA_dataset_2 = New DataSet
                    BGA_dataadapter_2 = New OleDb.OleDbDataAdapter(SQL_STRING_2, BGA_connection_2)
                    ' A null birthplace becomes an empty string through ToString and is compared
                    ' as such.
                    BGA_dataadapter_2.SelectCommand.Parameters.AddWithValue("@LUOGO_DI_NASCITA", BGA_dataset.Tables("TMP_TABLE").Rows(Select_row).Item("LUOGO_DI_NASCITA").ToString)
                    BGA_builder_2 = New OleDb.OleDbCommandBuilder(BGA_dataadapter_2)
                    BGA_dataadapter_2.Fill(BGA_dataset_2, "TMP_TABLE2")

                    ' Any returned row means a duplicate, and CODICECampo holds the code shown in
                    ' the warning.
                    If BGA_dataset_2.Tables("TMP_TABLE2").Rows.Count - 1 <> -1 Then
                        MsgBox("Attenzione verificare Luogo di Nascita per Comune: " & BGA_dataset_2.Tables("TMP_TABLE2").Rows(0).Item("CODICECampo").ToString & " dato duplicato in anagrafica Comuni !", MsgBoxStyle.Critical, "Zaldenix Info")
                    End If

                    BGA_connection_2.Close()
                Next
            End If

            ' The outer connection stays open during all per-code lookups and is closed only after
            ' the loop.
            BGA_connection.Close()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim StackFrame As New System.Diagnostics.StackFrame
            Dim Error_MSG As String = ex.Message & vbCrLf & _
                                             "(" & Me.Name & " - " & StackFrame.GetMethod().Name & ")"
            MsgBox(Error_MSG, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(Error_MSG)
        End Try
    End Sub

End Class
