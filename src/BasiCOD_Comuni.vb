' Shows the rows of one table of the project database in an editable grid and lets the user save,
' search, filter, zoom, print, export, bulk-delete and import rows from another .accdb file.
' Load_DataBASE fills a new DataSet through a new adapter and command builder, then swaps them
' into the form fields and binds them to the grid. Every later save reads those same fields:
' Update_DataBASE, Verifica_Modifiche_DataBASE and SaveDBbutton_Click. So a load must come first,
' and any reload throws away edits still pending in the old DataSet. For this reason the search
' keys, View All and closing the form first call Verifica_Modifiche_DataBASE, which offers to
' save. Zooming scales the grid from base sizes recorded once at form load, never from the current
' sizes.
Imports System.IO
Imports System.Xml

Imports C1.Win.C1Ribbon
Imports C1.C1Excel
Imports C1.Win.C1TrueDBGrid

Imports BGA_db
Imports BGA_cry
Imports System.Data
Imports System.Data.OleDb
Imports System.Windows

''' <summary>
''' Form for the table 2000_CODICI_COMUNI of the project database. Rows are read into a DataSet
''' through an OleDbDataAdapter and shown in C1TrueDBGrid1 through BindingSource1. They are written
''' back only when Save is pressed, when a search, View All or close prompt is answered Yes, or
''' after each row removed by Delete filtered data.
''' </summary>
Public Class BasiCOD_Comuni

    ''' <summary>
    ''' Current connection, adapter, DataSet and command builder for the grid. Load_DataBASE
    ''' replaces all four together on each successful fill, and every save path uses them as a set.
    ''' </summary>
    Dim BGA_connection As OleDb.OleDbConnection
    Dim BGA_dataadapter As OleDb.OleDbDataAdapter
    Dim BGA_dataset As DataSet
    Dim BGA_builder As OleDbCommandBuilder

    Dim BGA_connection_db2 As OleDb.OleDbConnection
    Dim BGA_dataadapter_db2 As OleDb.OleDbDataAdapter
    Dim BGA_dataset_db2 As DataSet
    Dim BGA_builder_db2 As OleDbCommandBuilder


    Dim QRY_STRING_Order As String = Nothing

    ''' <summary>
    ''' Base grid metrics recorded at the end of form load, after the saved layout and the data are
    ''' in place. BGA_Zoom always multiplies these base values and never the current ones, so zoom
    ''' steps do not compound.
    ''' </summary>
    Dim BGA_Zoom_rowHeight As Integer
    Dim BGA_Zoom_recSelWidth As Integer
    Dim BGA_Zoom_fontSize As Single
    ''' <summary>
    ''' One Single width per display column of split 0, stored in column order. BGA_Zoom reads them
    ''' back by the same index, so the column count must match the count at load time.
    ''' </summary>
    Dim BGA_Zoom_colWidths As New ArrayList()

    '---------------------------------------------------------------------------------------
    Public Sub Load_DataBASE(QRY_STRING As String)
        '---------------------------------------------------------------------------------------
        Try
            '--- salva ultima query utilizza in project file
            My.Settings.BGA_LastQRY = QRY_STRING

            ' Fills a new DataSet from the given SELECT, rebinds the grid to it and stores the
            ' query text in settings as the last one used. The fill happens on local objects
            ' first, so a failing query leaves the previous DataSet, adapter and binding in place.
            Dim Str_QRY As String = QRY_STRING
            '---------------------------------------------------------------------------------------
            BGA_connection = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection.Open()
            'carica il dataset
            Dim new_dataset As DataSet = New DataSet
            ' The command builder is tied to this adapter and will generate INSERT, UPDATE and
            ' DELETE commands from the SELECT when Update runs. For that, the query must read a
            ' single table that has a key.
            Dim new_dataadapter As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter(Str_QRY, BGA_connection)
            Dim new_builder As OleDb.OleDbCommandBuilder = New OleDb.OleDbCommandBuilder(new_dataadapter)

            ' The DataTable is named "2000_CODICI_COMUNI" no matter which WHERE or ORDER BY the
            ' query carries, because the binding and the Update calls look the table up by that
            ' name.
            new_dataadapter.Fill(new_dataset, "2000_CODICI_COMUNI")
            ' The form fields change only after Fill has returned without error, which keeps the
            ' rule that the adapter and the builder always belong to the DataSet now shown.
            BGA_dataset = new_dataset
            BGA_dataadapter = new_dataadapter
            BGA_builder = new_builder

            ' BindingSource1 sits between the DataSet and the grid. Calling BindingSource1.EndEdit
            ' in the save paths is what pushes a pending grid edit into the DataTable.
            BindingSource1.DataSource = BGA_dataset
            BindingSource1.DataMember = "2000_CODICI_COMUNI"
            C1TrueDBGrid1.DataSource = BindingSource1
            C1TrueDBGrid1.SetDataBinding(BindingSource1, "2000_CODICI_COMUNI", True)
            ' The connection is closed here because the data now lives in the DataSet. The adapter
            ' opens the connection again on its own when Update is called later.
            BGA_connection.Close()
        Catch ex As System.Exception
            ' The connection is closed on failure as well, so a failed query does not leave it
            ' open until the next load.
            If BGA_connection IsNot Nothing Then BGA_connection.Close()
            '---------------------------------------------------------------------------------------
            Me.Cursor = Cursors.Default
            ' A StackFrame created without arguments describes the method that creates it. sf.Name
            ' is therefore this method's name, and it is added to the message after the form name,
            ' as in "Some error (FormName - MethodName)". The same text goes to a message box and
            ' to the clipboard so the user can paste it.
            Dim st As New System.Diagnostics.StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod
            Dim msg As String
            msg = ex.Message + vbCr + vbLf + "(" + Me.Name + " - " + sf.Name + ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo  error information ...")
            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetText(msg)
        End Try
    End Sub
    '---------------------------------------------------------------------------------------
    Public Sub Aggiorna_Dati_Griglia()
        '---------------------------------------------------------------------------------------
        Try
            '---------------------------------------------------------------------------------------
            RibbonButton1.Text = C1TrueDBGrid1(C1TrueDBGrid1.Row, C1TrueDBGrid1.col).ToString
            ' Shows the value of the current cell on RibbonButton1 and the position as 1-based
            ' labels. For example, Row 0 and col 2 show as "Row 1" and "Col 3". The handlers for
            ' navigation keys, mouse clicks, load, search and delete call this to keep the ribbon
            ' in step with the grid.
            RibbonLabel1.Text = "Row " & C1TrueDBGrid1.Row + 1
            RibbonLabel2.Text = "Col " & C1TrueDBGrid1.col + 1
            '---------------------------------------------------------------------------------------
        Catch ex As System.Exception
            '---------------------------------------------------------------------------------------
            Me.Cursor = Cursors.Default
            Dim st As New System.Diagnostics.StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod
            Dim msg As String
            msg = ex.Message + vbCr + vbLf + "(" + Me.Name + " - " + sf.Name + ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetText(msg)
            '---------------------------------------------------------------------------------------
        End Try
    End Sub
    '---------------------------------------------------------------------------------------
    Public Sub Update_DataBASE()
        '---------------------------------------------------------------------------------------
        Try
            '---------------------------------------------------------------------------------------
            Application.DoEvents()
            ' Writes pending DataSet changes to the database without asking. EndEdit runs first so
            ' that an edit still open in the current grid row counts in GetChanges.
            Me.Cursor = Cursors.WaitCursor
            '-- Aggiorna Database
            BindingSource1.EndEdit()
            ' GetChanges returns Nothing when no row is added, modified or deleted. In that case
            ' no command is sent at all.
            If Not IsNothing(BGA_dataset.GetChanges()) Then
                ' With AcceptChangesDuringUpdate set, each row written is marked Unchanged. A
                ' later GetChanges then returns Nothing, and
                ' DeleteFilteredDataToolStripMenuItem_Click relies on that to detect a failed
                ' save.
                BGA_dataadapter.AcceptChangesDuringUpdate = True
                BGA_dataadapter.Update(BGA_dataset, "2000_CODICI_COMUNI")
                ' After the first Update, the update command generated by the builder is stored on
                ' the adapter itself, so later Update calls use that command object directly.
                BGA_dataadapter.UpdateCommand = BGA_builder.GetUpdateCommand()
            End If
            Me.Cursor = Cursors.Default
            '---------------------------------------------------------------------------------------
        Catch ex As System.Exception
            '---------------------------------------------------------------------------------------
            Me.Cursor = Cursors.Default
            Dim st As New System.Diagnostics.StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod
            Dim msg As String
            msg = ex.Message + vbCr + vbLf + "(" + Me.Name + " - " + sf.Name + ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetText(msg)
            '---------------------------------------------------------------------------------------
        End Try
        '---------------------------------------------------------------------------------------
    End Sub
    '---------------------------------------------------------------------------------------
    Public Function Verifica_Modifiche_DataBASE() As Boolean
        '---------------------------------------------------------------------------------------
        Try
            '---------------------------------------------------------------------------------------
            Application.DoEvents()
            '-- Aggiorna dataBase ?
            BindingSource1.EndEdit()
            ' Asks whether to save only when the DataSet has pending changes, and saves only on
            ' Yes. It returns True after Yes, after No and when nothing changed. It returns False
            ' only when an exception was caught, so callers stop before a reload only when saving
            ' or checking failed.
            If Not IsNothing(BGA_dataset.GetChanges()) Then
                ' Yes is the default button, so pressing Enter saves.
                If MessageBox.Show("The database has been modified, do you want to save it ? ", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.Yes Then
                    BGA_dataadapter.AcceptChangesDuringUpdate = True
                    BGA_dataadapter.Update(BGA_dataset, "2000_CODICI_COMUNI")
                    BGA_dataadapter.UpdateCommand = BGA_builder.GetUpdateCommand()
                End If
            End If
            ' Reached after both Yes and No. Choosing No does not stop the caller, and the unsaved
            ' edits are lost when the caller reloads.
            Return True
            '---------------------------------------------------------------------------------------
        Catch ex As System.Exception
            '---------------------------------------------------------------------------------------
            Me.Cursor = Cursors.Default
            Dim st As New System.Diagnostics.StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod
            Dim msg As String
            msg = ex.Message + vbCr + vbLf + "(" + Me.Name + " - " + sf.Name + ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetText(msg)
            '---------------------------------------------------------------------------------------
            Return False
        End Try
        '---------------------------------------------------------------------------------------
    End Function

    '---------------------------------------------------------------------------------------
    Private Sub BasiCOD_Comuni_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        '---------------------------------------------------------------------------------------
        Dim i As Integer
        '---------------------------------------------------------------------------------------
        Try
            '---------------------------------------------------------------------------------------
            Call Verifica_Modifiche_DataBASE()
            '---------------------------------------------------------------------------------------
            '--- Cerca MainForm ...
            For i = 0 To System.Windows.Forms.Application.OpenForms.Count - 1
                If System.Windows.Forms.Application.OpenForms.Item(i).Name.ToString = "MDIParent1" Then
                End If
            Next
            '---------------------------------------------------------------------------------------
            If Zoom100.Checked = True Then
                ' The layout is saved only while the 100% zoom item is checked. This keeps a
                ' scaled grid from being written as the layout that the next form load reads back
                ' and records as its zoom base.
                C1TrueDBGrid1.SaveLayout(My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER & "\" & "BasiCOD_Comuni.xml")
            End If
            ' The form is hidden rather than disposed here because this runs after closing has
            ' already happened.
            Me.Visible = False
            '---------------------------------------------------------------------------------------
        Catch ex As System.Exception
            '---------------------------------------------------------------------------------------
            Me.Cursor = Cursors.Default
            Dim st As New System.Diagnostics.StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod
            Dim msg As String
            msg = ex.Message + vbCr + vbLf + "(" + Me.Name + " - " + sf.Name + ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetText(msg)
            '---------------------------------------------------------------------------------------
        End Try
        '---------------------------------------------------------------------------------------
    End Sub

    '---------------------------------------------------------------------------------------
    Private Sub BasiCOD_Comuni_Load(sender As Object, e As EventArgs) Handles Me.Load
        '---------------------------------------------------------------------------------------
        Dim Str_QRY As String
        ' Form load: restores the saved grid layout, loads every row of the table, sets the form
        ' size and position, and records the zoom base values. The order matters, because the base
        ' values must be read after the layout and the data have set the column widths.
        Dim lWidth As Integer
        Dim lHeigth As Integer
        '---------------------------------------------------------------------------------------
        Try
            '---------------------------------------------------------------------------------------
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
            '---------------------------------------------------------------------------------------
            C1TrueDBGrid1.DataSource = BindingSource1
            ' The layout file is read from the folder set in settings. If the file is missing or
            ' unreadable, the exception goes to the catch below, and the rest of the load,
            ' including the data fill, is skipped.
            C1TrueDBGrid1.LoadLayout(My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER & "\" & "BasiCOD_Comuni.xml")
            '---------------------------------------------------------------------------------------
            C1TrueDBGrid1.VisualStyle = VisualStyle.Office2007Silver
            C1TrueDBGrid1.PreviewInfo.ZoomFactor = 100
            ' The print preview window is sized to the screen divided by 1.25. For example, a 1920
            ' × 1080 screen gives a 1536 × 864 preview.
            C1TrueDBGrid1.PreviewInfo.Size = New System.Drawing.Size(My.Computer.Screen.Bounds.Width / 1.25, My.Computer.Screen.Bounds.Height / 1.25)
            '---------------------------------------------------------------------------------------
            '---------------------------------------------------------------------------------------
            Str_QRY = "SELECT * FROM 2000_CODICI_COMUNI "
            '---------------------------------------------------------------------------------------
            '------------------------------------------------------------------------
            Call Load_DataBASE(Str_QRY)
            '------------------------------------------------------------------------
            '------------------------------------------------------------------------
            Call Aggiorna_Dati_Griglia()
            '------------------------------------------------------------------------
            '---------------------------------------------------------------------------------------
            lWidth = Me.Size.Width
            ' The size is read before Dock is set to None and written back afterwards. The form
            ' therefore keeps its current size while being undocked and moved to the top-left
            ' corner.
            lHeigth = Me.Size.Height
            Me.Dock = System.Windows.Forms.DockStyle.None
            Me.Size = New System.Drawing.Size(lWidth, lHeigth)
            Me.Location = New Drawing.Point(0, 0)
            '---------------------------------------------------------------------------------------
            Dim DimToMargin As Integer
            DimToMargin = (System.Windows.Forms.SystemInformation.PrimaryMonitorSize.Width * 15 / 567) / 2.54
            '---------------------------------------------------------------------------------------
            DimW.Visible = False
            DimH.Visible = False
            ' The visual style is set to Custom before the base values are read. Font, row height
            ' and widths recorded below are then the ones BGA_Zoom will scale.
            C1TrueDBGrid1.VisualStyle = VisualStyle.Custom
            '---------------------------------------------------------------------------------------
            For Each dc As C1.Win.C1TrueDBGrid.C1DisplayColumn In (C1TrueDBGrid1.Splits(0).DisplayColumns)
                ' Each width is stored as Single in display-column order, matching the index that
                ' BGA_Zoom uses to read it back.
                BGA_Zoom_colWidths.Add(CSng(dc.Width))
            Next
            BGA_Zoom_rowHeight = C1TrueDBGrid1.RowHeight
            BGA_Zoom_recSelWidth = C1TrueDBGrid1.RecordSelectorWidth
            ' Only the font size is recorded. BGA_Zoom builds a new font from the current family
            ' and the scaled size, so other font attributes are not carried over.
            BGA_Zoom_fontSize = C1TrueDBGrid1.Styles("Normal").Font.Size
            '---------------------------------------------------------------------------------------
            Me.Cursor = Cursors.Default
            '---------------------------------------------------------------------------------------
        Catch ex As System.Exception
            '---------------------------------------------------------------------------------------
            Me.Cursor = Cursors.Default
            Dim st As New System.Diagnostics.StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod
            Dim msg As String
            msg = ex.Message + vbCr + vbLf + "(" + Me.Name + " - " + sf.Name + ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetText(msg)
        End Try
    End Sub

    '---------------------------------------------------------------------------------------
    Private Sub BGA_Zoom(pcnt As Single)
        '---------------------------------------------------------------------------------------
        Try
            '---------------------------------------------------------------------------------------
            C1TrueDBGrid1.RowHeight = BGA_Zoom_rowHeight * pcnt
            ' Scales row height, record-selector width, font size and every column width by pcnt,
            ' always starting from the base values recorded at load. For example, a base row
            ' height of 20 gives 10 at 0.5 and 40 at 2.0. Calling 2.0 and then 0.5 gives 10, not
            ' 20.
            C1TrueDBGrid1.RecordSelectorWidth = BGA_Zoom_recSelWidth * pcnt
            ' A new Font object is needed because a font's size cannot be changed in place. For
            ' example, a base size of 8.25 at 1.2 gives 9.9.
            C1TrueDBGrid1.Styles("Normal").Font = New Drawing.Font(C1TrueDBGrid1.Styles("Normal").Font.FontFamily, (BGA_Zoom_fontSize * pcnt))

            '---------------------------------------------------------------------------------------
            For i As Integer = 0 To C1TrueDBGrid1.Splits(0).DisplayColumns.count - 1
                ' This reads the base width at the same index as the display column. If the grid
                ' has more display columns than were recorded at load, the index goes out of range
                ' and the catch reports the error.
                C1TrueDBGrid1.Splits(0).DisplayColumns(i).Width = CSng(BGA_Zoom_colWidths(i)) * pcnt
            Next
            '---------------------------------------------------------------------------------------
        Catch ex As System.Exception
            '---------------------------------------------------------------------------------------
            Me.Cursor = Cursors.Default
            Dim st As New System.Diagnostics.StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod
            Dim msg As String
            msg = ex.Message + vbCr + vbLf + "(" + Me.Name + " - " + sf.Name + ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetText(msg)
        End Try
    End Sub

    '---------------------------------------------------------------------------------------
    Private Sub Zoom50_Click(sender As Object, e As EventArgs) Handles Zoom50.Click
        '---------------------------------------------------------------------------------------
        Try
            '---------------------------------------------------------------------------------------
            Zoom50.Checked = True
            ' Each zoom item unchecks all the others, so exactly one of the nine is checked
            ' afterwards. FormClosed reads the 100% item to decide whether the layout may be
            ' saved. This item applies half the base sizes, for example a column 120 wide becomes
            ' 60.
            Zoom60.Checked = False
            Zoom70.Checked = False
            Zoom80.Checked = False
            Zoom90.Checked = False
            Zoom100.Checked = False
            Zoom120.Checked = False
            Zoom150.Checked = False
            Zoom200.Checked = False
            '---------------------------------------------------------------------------------------
            Call BGA_Zoom(0.5)
            '---------------------------------------------------------------------------------------
        Catch ex As Exception
            '---------------------------------------------------------------------------------------
            Me.Cursor = Cursors.Default
            ' The zoom handlers report errors more simply than the other methods: only the
            ' exception text, without the form and method names, goes to the clipboard and to the
            ' message box.
            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            '---------------------------------------------------------------------------------------
        End Try
        '---------------------------------------------------------------------------------------
    End Sub
    '---------------------------------------------------------------------------------------
    Private Sub Zoom60_Click(sender As Object, e As EventArgs) Handles Zoom60.Click
        '---------------------------------------------------------------------------------------
        Try
            '---------------------------------------------------------------------------------------
            Zoom50.Checked = False
            ' Sets 60% of the base sizes. For example, a base font of 10 becomes 6 and a row
            ' height of 20 becomes 12.
            Zoom60.Checked = True
            Zoom70.Checked = False
            Zoom80.Checked = False
            Zoom90.Checked = False
            Zoom100.Checked = False
            Zoom120.Checked = False
            Zoom150.Checked = False
            Zoom200.Checked = False
            '---------------------------------------------------------------------------------------
            Call BGA_Zoom(0.6)
            '---------------------------------------------------------------------------------------
        Catch ex As Exception
            '---------------------------------------------------------------------------------------
            Me.Cursor = Cursors.Default
            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            '---------------------------------------------------------------------------------------
        End Try
        '---------------------------------------------------------------------------------------
    End Sub
    '---------------------------------------------------------------------------------------
    Private Sub Zoom70_Click(sender As Object, e As EventArgs) Handles Zoom70.Click
        '---------------------------------------------------------------------------------------
        Try
            '---------------------------------------------------------------------------------------
            Zoom50.Checked = False
            ' Sets 70% of the base sizes. For example, a column 100 wide becomes 70.
            Zoom60.Checked = False
            Zoom70.Checked = True
            Zoom80.Checked = False
            Zoom90.Checked = False
            Zoom100.Checked = False
            Zoom120.Checked = False
            Zoom150.Checked = False
            Zoom200.Checked = False
            '---------------------------------------------------------------------------------------
            Call BGA_Zoom(0.7)
            '---------------------------------------------------------------------------------------
        Catch ex As Exception
            '---------------------------------------------------------------------------------------
            Me.Cursor = Cursors.Default
            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            '---------------------------------------------------------------------------------------
        End Try
        '---------------------------------------------------------------------------------------
    End Sub
    '---------------------------------------------------------------------------------------
    Private Sub Zoom80_Click(sender As Object, e As EventArgs) Handles Zoom80.Click
        '---------------------------------------------------------------------------------------
        Try
            '---------------------------------------------------------------------------------------
            Zoom50.Checked = False
            ' Sets 80% of the base sizes. For example, a record selector 15 wide becomes 12.
            Zoom60.Checked = False
            Zoom70.Checked = False
            Zoom80.Checked = True
            Zoom90.Checked = False
            Zoom100.Checked = False
            Zoom120.Checked = False
            Zoom150.Checked = False
            Zoom200.Checked = False
            '---------------------------------------------------------------------------------------
            Call BGA_Zoom(0.8)
            '---------------------------------------------------------------------------------------
        Catch ex As Exception
            '---------------------------------------------------------------------------------------
            Me.Cursor = Cursors.Default
            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            '---------------------------------------------------------------------------------------
        End Try
        '---------------------------------------------------------------------------------------
    End Sub
    '---------------------------------------------------------------------------------------
    Private Sub Zoom90_Click(sender As Object, e As EventArgs) Handles Zoom90.Click
        '---------------------------------------------------------------------------------------
        Try
            '---------------------------------------------------------------------------------------
            Zoom50.Checked = False
            ' Sets 90% of the base sizes. For example, a row height of 20 becomes 18.
            Zoom60.Checked = False
            Zoom70.Checked = False
            Zoom80.Checked = False
            Zoom90.Checked = True
            Zoom100.Checked = False
            Zoom120.Checked = False
            Zoom150.Checked = False
            Zoom200.Checked = False
            '---------------------------------------------------------------------------------------
            Call BGA_Zoom(0.9)
            '---------------------------------------------------------------------------------------
        Catch ex As Exception
            '---------------------------------------------------------------------------------------
            Me.Cursor = Cursors.Default
            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            '---------------------------------------------------------------------------------------
        End Try
        '---------------------------------------------------------------------------------------
    End Sub
    '---------------------------------------------------------------------------------------
    Private Sub Zoom100_Click(sender As Object, e As EventArgs) Handles Zoom100.Click
        '---------------------------------------------------------------------------------------
        Try
            '---------------------------------------------------------------------------------------
            Zoom50.Checked = False
            ' Puts the grid back to exactly the base sizes recorded at load. This is the only zoom
            ' state in which closing the form saves the grid layout.
            Zoom60.Checked = False
            Zoom70.Checked = False
            Zoom80.Checked = False
            Zoom90.Checked = False
            Zoom100.Checked = True
            Zoom120.Checked = False
            Zoom150.Checked = False
            Zoom200.Checked = False
            '---------------------------------------------------------------------------------------
            Call BGA_Zoom(1.0)
            '---------------------------------------------------------------------------------------
        Catch ex As Exception
            '---------------------------------------------------------------------------------------
            Me.Cursor = Cursors.Default
            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            '---------------------------------------------------------------------------------------
        End Try
        '---------------------------------------------------------------------------------------
    End Sub
    '---------------------------------------------------------------------------------------
    Private Sub Zoom120_Click(sender As Object, e As EventArgs) Handles Zoom120.Click
        '---------------------------------------------------------------------------------------
        Try
            '---------------------------------------------------------------------------------------
            Zoom50.Checked = False
            ' Sets 120% of the base sizes. For example, a column 100 wide becomes 120.
            Zoom60.Checked = False
            Zoom70.Checked = False
            Zoom80.Checked = False
            Zoom90.Checked = False
            Zoom100.Checked = False
            Zoom120.Checked = True
            Zoom150.Checked = False
            Zoom200.Checked = False
            '---------------------------------------------------------------------------------------
            Call BGA_Zoom(1.2)
            '---------------------------------------------------------------------------------------
        Catch ex As Exception
            '---------------------------------------------------------------------------------------
            Me.Cursor = Cursors.Default
            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            '---------------------------------------------------------------------------------------
        End Try
        '---------------------------------------------------------------------------------------
    End Sub
    '---------------------------------------------------------------------------------------
    Private Sub Zoom150_Click(sender As Object, e As EventArgs) Handles Zoom150.Click
        '---------------------------------------------------------------------------------------
        Try
            '---------------------------------------------------------------------------------------
            Zoom50.Checked = False
            ' Sets 150% of the base sizes. For example, a row height of 20 becomes 30 and a font
            ' of 8 becomes 12.
            Zoom60.Checked = False
            Zoom70.Checked = False
            Zoom80.Checked = False
            Zoom90.Checked = False
            Zoom100.Checked = False
            Zoom120.Checked = False
            Zoom150.Checked = True
            Zoom200.Checked = False
            '---------------------------------------------------------------------------------------
            Call BGA_Zoom(1.5)
            '---------------------------------------------------------------------------------------
        Catch ex As Exception
            '---------------------------------------------------------------------------------------
            Me.Cursor = Cursors.Default
            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            '---------------------------------------------------------------------------------------
        End Try
        '---------------------------------------------------------------------------------------
    End Sub
    '---------------------------------------------------------------------------------------
    Private Sub Zoom200_Click(sender As Object, e As EventArgs) Handles Zoom200.Click
        '---------------------------------------------------------------------------------------
        Try
            '---------------------------------------------------------------------------------------
            Zoom50.Checked = False
            ' Sets double the base sizes. For example, a column 90 wide becomes 180.
            Zoom60.Checked = False
            Zoom70.Checked = False
            Zoom80.Checked = False
            Zoom90.Checked = False
            Zoom100.Checked = False
            Zoom120.Checked = False
            Zoom150.Checked = False
            Zoom200.Checked = True
            '---------------------------------------------------------------------------------------
            Call BGA_Zoom(2.0)
            '---------------------------------------------------------------------------------------
        Catch ex As Exception
            '---------------------------------------------------------------------------------------
            Me.Cursor = Cursors.Default
            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            '---------------------------------------------------------------------------------------
        End Try
        '---------------------------------------------------------------------------------------
    End Sub
    '---------------------------------------------------------------------------------------
    Private Sub ViewAllToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewAllToolStripMenuItem.Click
        '---------------------------------------------------------------------------------------
        Try
            '---------------------------------------------------------------------------------------
            If Not Verifica_Modifiche_DataBASE() Then Exit Sub
            ' View All offers to save pending edits, clears the filter of every grid column, then
            ' reloads every row with the plain SELECT. If Verifica_Modifiche_DataBASE returns
            ' False, the reload is skipped so the edits are not thrown away.
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
            '------------------------------------------------------------------------
            For i As Integer = 0 To C1TrueDBGrid1.Columns.Count - 1
                ' Both the filter text and the apply flag are reset on each column. Otherwise the
                ' grid could keep hiding rows of the freshly loaded DataSet.
                C1TrueDBGrid1.Columns(i).FilterText = ""
                ' CStr(False) gives the string "False".
                C1TrueDBGrid1.Columns(i).FilterApplyText = CStr(False)
            Next
            '------------------------------------------------------------------------
            Dim Str_QRY As String
            Str_QRY = "SELECT * FROM 2000_CODICI_COMUNI "
            ' The empty handler at the end of this method drops any exception without a message.
            Call Load_DataBASE(Str_QRY)
            '------------------------------------------------------------------------
            Me.Cursor = Cursors.Default
            '---------------------------------------------------------------------------------------
        Catch ex As Exception
            '---------------------------------------------------------------------------------------
        End Try
        '---------------------------------------------------------------------------------------
    End Sub

    '---------------------------------------------------------------------------------------
    Private Sub ColumnFilterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ColumnFilterToolStripMenuItem.Click
        '---------------------------------------------------------------------------------------
        Try
            '---------------------------------------------------------------------------------------
            Dim Filter_ON As Boolean = Not ColumnFilterToolStripMenuItem.Checked
            ' Switches the filter drop-down and multi-select on or off for every column together.
            ' The new state is the opposite of the menu item's check mark.
            For i As Integer = 0 To C1TrueDBGrid1.Columns.Count - 1
                If Filter_ON Then
                    C1TrueDBGrid1.Columns(i).FilterDropdown = True
                    C1TrueDBGrid1.Columns(i).FilterMultiSelect = True
                Else
                    C1TrueDBGrid1.Columns(i).FilterDropdown = False
                    C1TrueDBGrid1.Columns(i).FilterMultiSelect = False
                End If
            Next
            ' The check mark changes only after the loop has finished, so an exception part way
            ' through leaves the menu showing the old state.
            ColumnFilterToolStripMenuItem.Checked = Filter_ON
            '---------------------------------------------------------------------------------------
        Catch ex As System.Exception
            '---------------------------------------------------------------------------------------
            Me.Cursor = Cursors.Default
            Dim st As New System.Diagnostics.StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod
            Dim msg As String
            msg = ex.Message + vbCr + vbLf + "(" + Me.Name + " - " + sf.Name + ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetText(msg)
            '---------------------------------------------------------------------------------------
        End Try
        '---------------------------------------------------------------------------------------

    End Sub

    '---------------------------------------------------------------------------------------
    Private Sub ExportDataToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExportDataToolStripMenuItem.Click
        '---------------------------------------------------------------------------------------
        Try
            '---------------------------------------------------------------------------------------
            C1TrueDBGrid1.ExportTo()
            '---------------------------------------------------------------------------------------
        Catch ex As System.Exception
            '---------------------------------------------------------------------------------------
            Me.Cursor = Cursors.Default
            Dim st As New System.Diagnostics.StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod
            Dim msg As String
            msg = ex.Message + vbCr + vbLf + "(" + Me.Name + " - " + sf.Name + ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetText(msg)
            '---------------------------------------------------------------------------------------
        End Try
        '---------------------------------------------------------------------------------------
    End Sub
    '---------------------------------------------------------------------------------------
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        '---------------------------------------------------------------------------------------
        Try
            '---------------------------------------------------------------------------------------
            Me.Close()
            '---------------------------------------------------------------------------------------
        Catch ex As System.Exception
            '---------------------------------------------------------------------------------------
            Me.Cursor = Cursors.Default
            Dim st As New System.Diagnostics.StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod
            Dim msg As String
            msg = ex.Message + vbCr + vbLf + "(" + Me.Name + " - " + sf.Name + ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetText(msg)
            '---------------------------------------------------------------------------------------
        End Try
        '---------------------------------------------------------------------------------------
    End Sub

    '---------------------------------------------------------------------------------------
    Private Sub C1TrueDBGrid1_BeforeColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles C1TrueDBGrid1.BeforeColUpdate
        '-----------------------------------------------------------------------------------------------
        '-----------------------------------------------------------------------------------------------
        Try
            '-----------------------------------------------------------------------------------------------
            SaveDBbutton.Enabled = True
            '-----------------------------------------------------------------------------------------------
        Catch ex As System.Exception
            '-----------------------------------------------------------------------------------------------
            Me.Cursor = Cursors.Default
            Dim st As New System.Diagnostics.StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod
            Dim msg As String
            msg = ex.Message + vbCr + vbLf + "(" + Me.Name + " - " + sf.Name + ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetText(msg)
            '-----------------------------------------------------------------------------------------------
        End Try
        '-----------------------------------------------------------------------------------------------
    End Sub

    '---------------------------------------------------------------------------------------
    Private Sub C1TrueDBGrid1_Click(sender As Object, e As EventArgs) Handles C1TrueDBGrid1.Click
        '---------------------------------------------------------------------------------------
    End Sub

    '---------------------------------------------------------------------------------------
    Private Sub C1TrueDBGrid1_KeyDown(sender As Object, e As KeyEventArgs) Handles C1TrueDBGrid1.KeyDown
        '---------------------------------------------------------------------------------------
        Dim UserInput As String
        ' F3 searches only the current column. F4 searches every column with OR. Both pass the
        ' user's text into a LIKE clause, order the result by the current column and reload the
        ' grid through Load_DataBASE. Pending edits are offered for saving first, because the
        ' reload replaces the DataSet.
        Dim Curr_cell As String
        Dim Data_Field As String
        Dim COL_Index As Integer
        '---------------------------------------------------------------------------------------
        Try
            '---------------------------------------------------------------------------------------
            If e.Alt = False And e.KeyCode = Keys.F3 Then
                '---------------------------------------------------------------------------------------
                If Not Verifica_Modifiche_DataBASE() Then Exit Sub

                ' The value of the current cell becomes the default answer of the input box, so
                ' pressing Enter searches for exactly that value.
                Curr_cell = C1TrueDBGrid1.Columns(C1TrueDBGrid1.col).Value.ToString
                Data_Field = C1TrueDBGrid1.Columns(C1TrueDBGrid1.col).DataField.ToString
                COL_Index = C1TrueDBGrid1.col
                UserInput = InputBox("Enter text to search for in the current field." & vbCrLf & vbCrLf &
                                     "Note: the use of the character '*' is allowed for partial selections: it allows all the characters between one or two parts of a searched text string to be omitted." & vbCrLf & vbCrLf &
                                     "Digit a single asterisk to reorder the entire table according to the current field." & vbCrLf & vbCrLf,
                                     "Zaldenix Info",
                                     Curr_cell)

                ' Each '*' becomes '%', the wildcard of the LIKE clause. For example, "ROM*"
                ' becomes "ROM%", and a single "*" becomes "%", which matches every row, so the
                ' search then only reorders the table by the current column.
                UserInput = Replace(UserInput, "*", "%")
                ' InputBox returns an empty string on Cancel or on an empty answer, and in VB an
                ' empty string equals Nothing, so either case ends the search without a reload.
                If UserInput = Nothing Then Exit Sub
                ' Each single quote is doubled to fit inside the quoted SQL literal. For example,
                ' "D'ORO" becomes "D''ORO".
                UserInput = Replace(UserInput, "'", "''")

                Me.Cursor = Cursors.WaitCursor
                Dim Str_QRY As String
                ' For the field COMUNE and the input "ROM%", this builds: SELECT * FROM
                ' 2000_CODICI_COMUNI WHERE [2000_CODICI_COMUNI.COMUNE] Like 'ROM%' ORDER BY
                ' COMUNE.
                Str_QRY = "SELECT * FROM 2000_CODICI_COMUNI WHERE [" & "2000_CODICI_COMUNI." & Data_Field & "] Like '" & UserInput & "' ORDER BY " & Data_Field
                Call Load_DataBASE(Str_QRY)
                ' The DataSet has just been filled, so its rows are Unchanged and Update_DataBASE
                ' finds nothing to write unless changes appeared after the fill.
                Call Update_DataBASE()
                Call Aggiorna_Dati_Griglia()
                Me.Cursor = Cursors.Default
                '---------------------------------------------------------------------------------------
            End If
            '---------------------------------------------------------------------------------------
            If e.Alt = False And e.KeyCode = Keys.F4 Then
                '---------------------------------------------------------------------------------------
                If Not Verifica_Modifiche_DataBASE() Then Exit Sub

                ' F4 uses the same prompt handling as F3, but the text is then matched against
                ' every column of the grid, not only the current one.
                Curr_cell = C1TrueDBGrid1.Columns(C1TrueDBGrid1.col).Value.ToString
                Data_Field = C1TrueDBGrid1.Columns(C1TrueDBGrid1.col).DataField.ToString
                COL_Index = C1TrueDBGrid1.col
                UserInput = InputBox("Enter text to search for all in the fields of table current ." & vbCrLf & vbCrLf &
                                     "Note: the use of the character '*' is allowed for partial selections: it allows all the characters between one or two parts of a searched text string to be omitted." & vbCrLf & vbCrLf &
                                     "Digit a single asterisk to reorder the entire table according to the current field." & vbCrLf & vbCrLf,
                                     "Zaldenix Info",
                                     Curr_cell)

                ' The same conversions as for F3: '*' becomes '%', an empty or cancelled answer
                ' exits, and single quotes are doubled.
                UserInput = Replace(UserInput, "*", "%")
                If UserInput = Nothing Then Exit Sub
                UserInput = Replace(UserInput, "'", "''")

                Dim Str_QRY As String
                Str_QRY = "SELECT * FROM 2000_CODICI_COMUNI "
                Str_QRY &= "WHERE "
                ' Str_COL starts as Nothing, and VB string concatenation treats Nothing as an
                ' empty string, so the first &= simply starts the text.
                Dim Str_COL As String = Nothing
                For i As Integer = 0 To C1TrueDBGrid1.Columns.Count - 1
                    ' Every column except the last gets a trailing OR. With the columns CODICE and
                    ' COMUNE and the input "A%", the text is: [2000_CODICI_COMUNI.CODICE] LIKE
                    ' 'A%' OR [2000_CODICI_COMUNI.COMUNE] LIKE 'A%'.
                    If i = C1TrueDBGrid1.Columns.Count - 1 Then
                        Str_COL &= "[" & "2000_CODICI_COMUNI." & C1TrueDBGrid1.Columns(i).DataField.ToString & "] LIKE " & "'" & UserInput & "' "
                    Else
                        Str_COL &= "[" & "2000_CODICI_COMUNI." & C1TrueDBGrid1.Columns(i).DataField.ToString & "] LIKE " & "'" & UserInput & "' OR "
                    End If
                Next
                Str_QRY &= Str_COL
                ' The result is still ordered by the column that was current when F4 was pressed,
                ' even though every column is searched.
                Str_QRY &= "ORDER BY " & Data_Field
                '---------------------------------------------------------------------------------------
                Call Load_DataBASE(Str_QRY)
                Call Update_DataBASE()
                Call Aggiorna_Dati_Griglia()
            End If
            '---------------------------------------------------------------------------------------
        Catch ex As System.Exception
            '---------------------------------------------------------------------------------------
            Me.Cursor = Cursors.Default
            Dim st As New System.Diagnostics.StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod
            Dim msg As String
            msg = ex.Message + vbCr + vbLf + "(" + Me.Name + " - " + sf.Name + ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetText(msg)
            '---------------------------------------------------------------------------------------
        End Try
        '---------------------------------------------------------------------------------------
    End Sub

    '---------------------------------------------------------------------------------------
    Private Sub C1TrueDBGrid1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyUp
        '---------------------------------------------------------------------------------------
        Try
            '---------------------------------------------------------------------------------------
            If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up Or e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.PageDown Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then
                ' This runs on KeyUp, when the grid has already moved to the new cell, so the
                ' ribbon shows the cell and position after the move. Only the listed navigation
                ' keys trigger it, so typing does not refresh the ribbon.
                Call Aggiorna_Dati_Griglia()
            End If
            '---------------------------------------------------------------------------------------
        Catch ex As System.Exception
            '---------------------------------------------------------------------------------------
            Me.Cursor = Cursors.Default
            Dim st As New System.Diagnostics.StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod
            Dim msg As String
            msg = ex.Message + vbCr + vbLf + "(" + Me.Name + " - " + sf.Name + ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetText(msg)
            '---------------------------------------------------------------------------------------
        End Try
    End Sub

    '---------------------------------------------------------------------------------------
    Private Sub C1TrueDBGrid1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles C1TrueDBGrid1.MouseClick
        '---------------------------------------------------------------------------------------
        Try
            '---------------------------------------------------------------------------------------
            Call Aggiorna_Dati_Griglia()
            '---------------------------------------------------------------------------------------
        Catch ex As System.Exception
            '---------------------------------------------------------------------------------------
            Me.Cursor = Cursors.Default
            Dim st As New System.Diagnostics.StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod
            Dim msg As String
            msg = ex.Message + vbCr + vbLf + "(" + Me.Name + " - " + sf.Name + ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetText(msg)
            '---------------------------------------------------------------------------------------
        End Try
    End Sub

    '---------------------------------------------------------------------------------------
    Private Sub RibbonButton1_Click(sender As Object, e As EventArgs) Handles RibbonButton1.Click
        ' Copies the cell text shown on RibbonButton1, set by Aggiorna_Dati_Griglia, to the
        ' clipboard, replacing what was there.
        My.Computer.Clipboard.Clear()
        My.Computer.Clipboard.SetText(RibbonButton1.Text)
    End Sub

    '---------------------------------------------------------------------------------------
    Private Sub ImportFromXREFToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportFromXREFToolStripMenuItem.Click
        '---------------------------------------------------------------------------------------
        Try
            '---------------------------------------------------------------------------------------
            If C1TrueDBGrid1.Splits(0).Rows.Count - 1 <> -1 Then
                ' Import is allowed only when the grid has no rows. For example, zero rows gives 0
                ' - 1 = -1 and the import goes on, while one row gives 0 and the import is
                ' refused.
                MsgBox("Importazione possibile solo con base dati vuota ...", MsgBoxStyle.Exclamation, "Zaldenix Info")
                Exit Sub
            End If
            '---------------------------------------------------------------------------------------
            Dim FD As New OpenFileDialog
            '------------------------------------------------------------------------
            ' Define attributes and settings
            '------------------------------------------------------------------------
            With FD
                ' The dialog opens in the database folder from settings, lists .accdb files first,
                ' and appends the .accdb extension when the typed name has none.
                .RestoreDirectory = True
                .AddExtension = True
                .ValidateNames = True
                .ShowHelp = True
                .DefaultExt = "accdb"
                .FileName = ""
                '--- Titolo della dialog
                .Title = "Open Microsoft database"
                '--- estensioni da visualizzare
                .Filter = "Microsoft db (*.accdb)|*.accdb|All Files (*.*)|*.*"
                .FilterIndex = 1
                '--- setta folder iniziale
                .InitialDirectory = My.Settings.User_MYDOCUMENT_DATABASE_FOLDER
            End With
            '------------------------------------------------------------------------
            If FD.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                '------------------------------------------------------------------------
                Me.Cursor = Cursors.WaitCursor
                '------------------------------------------------------------------------
                Application.DoEvents()
                '------------------------------------------------------------------------
                My.Settings.BGA_PRJ_strConn_XREF = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & FD.FileName
                '------------------------------------------------------------------------
                Dim Str_QRY As String
                ' The statement runs on a connection to the chosen file. It reads that file's
                ' 2000_CODICI_COMUNI table and inserts into the same-named table of the project
                ' database, whose folder and file name come from settings. The source column
                ' CODICE_SIGMA is written into the target column CODICE_CONSORTILE, and the other
                ' four columns are copied to columns of the same name.
                Str_QRY = "INSERT INTO " &
                      "[" & My.Settings.ProjectNAME_FOLDER & "\" & My.Settings.ProjectNAME_ACCDB & ";pwd=YOUR_DB_PASSWORD].2000_CODICI_COMUNI " &
                      "(CODICE, SEZIONE, CODICE_CATASTALE, CODICE_CONSORTILE, COMUNE ) " &
                      "SELECT [2000_CODICI_COMUNI.CODICE], " &
                             "[2000_CODICI_COMUNI.SEZIONE], " &
                             "[2000_CODICI_COMUNI.CODICE_CATASTALE], " &
                             "[2000_CODICI_COMUNI.CODICE_SIGMA], " &
                             "[2000_CODICI_COMUNI.COMUNE] " &
                      "FROM 2000_CODICI_COMUNI; "
                '------------------------------------------------------------------------
                Dim CNN As New OleDb.OleDbConnection(My.Settings.BGA_PRJ_strConn_XREF)
                ' The connection string built from the chosen file has already been stored in
                ' settings, before the connection is opened.
                CNN.Open()
                Try
                    Dim cmd1 As New OleDb.OleDbCommand(Str_QRY, CNN)
                    Dim rec As Integer
                    ' The insert runs as a single command, so the rows are copied by the database
                    ' without passing through the grid's DataSet.
                    rec = cmd1.ExecuteNonQuery
                Finally
                    ' The connection to the chosen file is closed on success and on failure alike.
                    ' A failure then goes on to the outer catch, and the grid is not reloaded.
                    CNN.Close()
                End Try
                '------------------------------------------------------------------------
                Str_QRY = "SELECT * FROM 2000_CODICI_COMUNI "
                ' After the insert, the grid is reloaded from the project database so that the
                ' rows just copied appear.
                Call Load_DataBASE(Str_QRY)
                '------------------------------------------------------------------------
                Call Aggiorna_Dati_Griglia()
                '------------------------------------------------------------------------
                Me.Cursor = Cursors.Default
                '------------------------------------------------------------------------
            End If
            '---------------------------------------------------------------------------------------
        Catch ex As System.Exception
            '---------------------------------------------------------------------------------------
            Me.Cursor = Cursors.Default
            Dim st As New System.Diagnostics.StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod
            Dim msg As String
            msg = ex.Message + vbCr + vbLf + "(" + Me.Name + " - " + sf.Name + ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetText(msg)
            '---------------------------------------------------------------------------------------
        End Try
        '---------------------------------------------------------------------------------------
    End Sub
    '-----------------------------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------------------
    Private Sub SaveDBbutton_Click(sender As Object, e As EventArgs) Handles SaveDBbutton.Click
        '-----------------------------------------------------------------------------------------------
        Try
            '-----------------------------------------------------------------------------------------------
            '------------------------------------------------------------------------
            Application.DoEvents()
            '------------------------------------------------------------------------
            Me.Cursor = Cursors.WaitCursor
            '------------------------------------------------------------------------
            '-- Aggiorna Database
            BindingSource1.EndEdit()
            ' Same steps as Update_DataBASE, and the Save button is then disabled. If the write
            ' throws, the disabling step is skipped, so the button stays enabled and the changes
            ' stay pending.
            If Not IsNothing(BGA_dataset.GetChanges()) Then
                BGA_dataadapter.AcceptChangesDuringUpdate = True
                BGA_dataadapter.Update(BGA_dataset, "2000_CODICI_COMUNI")
                BGA_dataadapter.UpdateCommand = BGA_builder.GetUpdateCommand()
            End If
            ' Save is enabled again by BeforeColUpdate when a cell edit is committed, and by the
            ' navigator's Delete button.
            SaveDBbutton.Enabled = False
            '------------------------------------------------------------------------
            Me.Cursor = Cursors.Default
            '------------------------------------------------------------------------
            '-----------------------------------------------------------------------------------------------
        Catch ex As System.Exception
            '-----------------------------------------------------------------------------------------------
            Me.Cursor = Cursors.Default
            Dim st As New System.Diagnostics.StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod
            Dim msg As String
            msg = ex.Message + vbCr + vbLf + "(" + Me.Name + " - " + sf.Name + ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetText(msg)
            '-----------------------------------------------------------------------------------------------
        End Try
        '-----------------------------------------------------------------------------------------------
    End Sub
    '-----------------------------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------------------
    Private Sub DeleteFilteredDataToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteFilteredDataToolStripMenuItem.Click
        '-----------------------------------------------------------------------------------------------
        Try
            '-----------------------------------------------------------------------------------------------
            Dim response As DialogResult
            ' Deletes every row that the grid currently shows in split 0, so with a filter or
            ' search active only the visible rows are removed. Each deletion is saved immediately
            ' through SaveDBbutton_Click.
            Application.DoEvents()
            ' No is the default button, so pressing Enter cancels the mass delete.
            response = MessageBox.Show("Do you want to delete all filtered data ?", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            Me.Cursor = Cursors.WaitCursor
            If response = DialogResult.Yes Then
                '-----------------------------------------------------------------------------------------------
                For I As Integer = C1TrueDBGrid1.Splits(0).Rows.Count - 1 To 0 Step -1
                    C1TrueDBGrid1.Row = I
                    C1TrueDBGrid1.Delete()
                    ' SaveDBbutton_Click catches its own errors. A row that fails to save shows a
                    ' message box and the loop stops there. Each delete that saves is
                    ' written to the database immediately.
                    Call SaveDBbutton_Click(sender, e)
                    ' A successful save leaves no pending change in the table, because of
                    ' AcceptChangesDuringUpdate. A remaining change therefore means the save of
                    ' this row failed, and the loop stops before deleting more rows.
                    If Not IsNothing(BGA_dataset.Tables("2000_CODICI_COMUNI").GetChanges()) Then
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                Next
                ' This is reached only after every row was deleted and saved. The ribbon is then
                ' refreshed and the user is told the job is done.
                Call Aggiorna_Dati_Griglia()
                Me.Cursor = Cursors.Default
                MsgBox("All data filtered deleted ... ", vbInformation, "Zaldenix Info")
                '-----------------------------------------------------------------------------------------------
            End If
            Me.Cursor = Cursors.Default
            '-----------------------------------------------------------------------------------------------
        Catch ex As System.Exception
            '-----------------------------------------------------------------------------------------------
            Me.Cursor = Cursors.Default
            Dim st As New System.Diagnostics.StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod
            Dim msg As String
            msg = ex.Message + vbCr + vbLf + "(" + Me.Name + " - " + sf.Name + ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetText(msg)
            '-----------------------------------------------------------------------------------------------
        End Try
        '-----------------------------------------------------------------------------------------------
    End Sub
    '-----------------------------------------------------------------------------------------------
    Private Sub BindingNavigatorDeleteItem_Click(sender As Object, e As EventArgs) Handles BindingNavigatorDeleteItem.Click
        ' The navigator's Delete removes the row only from the binding source and dataset. Nothing
        ' reaches the database until Save, or until the prompt on close or before a search or
        ' View All is answered Yes.
        SaveDBbutton.Enabled = True
    End Sub

    ''' <summary>
    ''' Prints the grid through its own PrintInfo with a bold page header, column headers repeated
    ''' on every page, a page-number footer and print colors that do not follow the grid's screen
    ''' colors, then shows the preview. The bold font keeps the header's current font name and size.
    ''' </summary>
    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripButton3.Click
        '-----------------------------------------------------------------------------------------------
        Dim _PrintInfo As C1.Win.C1TrueDBGrid.PrintInfo
        _PrintInfo = C1TrueDBGrid1.PrintInfo
        Dim NewFont As New Drawing.Font(_PrintInfo.PageHeaderStyle.Font.Name, _PrintInfo.PageHeaderStyle.Font.Size, Drawing.FontStyle.Bold)
        _PrintInfo.PageHeaderStyle.Font = NewFont

        _PrintInfo.PageHeader = "Zaldenix.Evo - Basi dati codificate (2000_CODICI_COMUNI)"
        _PrintInfo.RepeatColumnHeaders = True
        ' In the grid's page header and footer text, \p is replaced by the page number when the
        ' pages are produced.
        _PrintInfo.PageFooter = "Page: \p"
        _PrintInfo.UseGridColors = False
        _PrintInfo.PrintPreview()
        ' Only this local reference is cleared. The grid's PrintInfo keeps the header, footer and
        ' font settings made here for later prints.
        _PrintInfo = Nothing

    End Sub
End Class
