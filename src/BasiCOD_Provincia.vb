' Edits one database table, 2000_CODICI_PROVINCIA, in a form whose grid is bound through
' BindingSource1 to a DataSet filled over OLE DB. Load_DataBASE runs a SELECT and rebinds the
' grid. The adapter, command builder and dataset it leaves in the form's fields are what
' Update_DataBASE, Verifica_Modifiche_DataBASE and the Save button later use to write edits back,
' so a load must come before any save. The F3 and F4 searches, View All and the import each build
' a SELECT and call Load_DataBASE again; searches and View All first offer to save pending edits,
' because the reload replaces the dataset. Zoom, filter, export, print and status-bar handlers
' work only on the grid's display, and most handlers show exceptions in a message box and copy the
' text to the clipboard.
Imports System.Data.OleDb

Public Class BasiCOD_Provincia

    ''' <summary>
    ''' BGA_connection, BGA_dataadapter, BGA_dataset and BGA_builder are replaced together on each
    ''' successful Load_DataBASE and read by every save path. They are Nothing until the first load,
    ''' so a save before that raises an exception, which the saving method's own handler reports.
    ''' </summary>
    Private BGA_connection As OleDbConnection
    Private BGA_dataadapter As OleDbDataAdapter
    Private BGA_dataset As DataSet
    Private BGA_builder As OleDbCommandBuilder
    Private BGA_connection_db2 As OleDbConnection
    Private BGA_dataadapter_db2 As OleDbDataAdapter
    Private BGA_dataset_db2 As DataSet
    Private BGA_builder_db2 As OleDbCommandBuilder

    Private QRY_STRING_Order As String = Nothing

#Region "Funzioni"

    ''' <summary>
    ''' Runs QRY_STRING, a full SELECT, and binds its rows to the grid under the table name
    ''' 2000_CODICI_PROVINCIA. The query text is stored in My.Settings.BGA_LastQRY before it runs,
    ''' so it is recorded even when it then fails. The connection is open only around the Fill; the
    ''' adapter opens and closes it by itself when a later Update runs.
    ''' </summary>
    Public Sub Load_DataBASE(QRY_STRING As String)
        Dim cmd As String = Nothing

        Try

            My.Settings.BGA_LastQRY = QRY_STRING

            cmd = QRY_STRING

            ' Open connection to JetEngine
            BGA_connection = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection.Open()
            Dim new_dataset As DataSet = New DataSet
            Dim new_dataadapter As OleDbDataAdapter = New OleDbDataAdapter(cmd, BGA_connection)
            ' The command builder derives the INSERT, UPDATE and DELETE commands that the adapter
            ' uses on Update from this SELECT, so saves work only when the query passed in selects
            ' from the single table 2000_CODICI_PROVINCIA.
            Dim new_builder As OleDbCommandBuilder = New OleDbCommandBuilder(new_dataadapter)

            ' The fill goes into a new dataset, and the fields are swapped only after it succeeds.
            ' A failing query therefore leaves the previous dataset, adapter and builder, with
            ' their pending changes, still bound and in place.
            new_dataadapter.Fill(new_dataset, "2000_CODICI_PROVINCIA")
            BGA_dataset = new_dataset
            BGA_dataadapter = new_dataadapter
            BGA_builder = new_builder

            ' Set grid datasource
            Me.BindingSource1.DataSource = BGA_dataset
            Me.BindingSource1.DataMember = "2000_CODICI_PROVINCIA"
            Me.C1TrueDBGrid1.DataSource = Me.BindingSource1
            Me.C1TrueDBGrid1.SetDataBinding(Me.BindingSource1, "2000_CODICI_PROVINCIA", True)


            BGA_connection.Close()

        Catch ex As Exception
            ' The StackFrame built here describes this method, so the message ends with the form
            ' name and the method name, as in "(form name - Load_DataBASE)". The text is shown and
            ' also left on the clipboard, a pattern repeated in the other handlers.
            If BGA_connection IsNot Nothing Then BGA_connection.Close()
            Dim st As New StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod
            Me.Cursor = Cursors.Default

            Dim msg As String = ex.Message & vbCr & vbLf & "(" & Me.Name & " - " & sf.Name & ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo  error information ...")

            Clipboard.Clear()
            Clipboard.SetText(msg)

        End Try

    End Sub

    ''' <summary>
    ''' Writes the current cell's text to RibbonButton1 and its 1-based position to the two labels.
    ''' Row and Col are 0-based, so the cell at Row 0, Col 2 shows "Row 1" and "Col 3". It is called
    ''' after each load and after grid navigation keys or mouse clicks.
    ''' </summary>
    Public Sub Aggiorna_Dati_Griglia()

        Try

            Me.RibbonButton1.Text = C1TrueDBGrid1.Item(Me.C1TrueDBGrid1.Row, Me.C1TrueDBGrid1.Col).ToString
            Me.RibbonLabel1.Text = "Row " & Me.C1TrueDBGrid1.Row + 1
            Me.RibbonLabel2.Text = "Col " & Me.C1TrueDBGrid1.Col + 1

        Catch ex As Exception
            Dim st As New StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod
            Me.Cursor = Cursors.Default

            Dim msg As String = ex.Message & vbCr & vbLf & "(" & Me.Name & " - " & sf.Name & ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")

            Clipboard.Clear()
            Clipboard.SetText(msg)

        End Try

    End Sub

    ''' <summary>
    ''' Saves pending edits of the loaded table without asking. EndEdit runs first so that a cell
    ''' still being edited is committed to its row; otherwise GetChanges would not see it.
    ''' GetChanges returns Nothing when there is nothing to write, and then no command runs.
    ''' </summary>
    Public Sub Update_DataBASE()

        Try

            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor

            BindingSource1.EndEdit()

            If Not IsNothing(BGA_dataset.GetChanges) Then
                ' With AcceptChangesDuringUpdate True, each row that is written is marked
                ' unchanged. A later GetChanges check therefore returns Nothing for it, which
                ' DeleteFilteredData relies on.
                BGA_dataadapter.AcceptChangesDuringUpdate = True
                ' Update sends each added, modified or deleted row through the builder's commands.
                ' A row that fails raises an exception, which is reported below, and the rows not
                ' yet written stay marked as changed.
                BGA_dataadapter.Update(BGA_dataset, "2000_CODICI_PROVINCIA")
                BGA_dataadapter.UpdateCommand = BGA_builder.GetUpdateCommand
            End If

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            Dim st As New StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod
            Me.Cursor = Cursors.Default

            Dim msg As String = ex.Message & vbCr & vbLf & "(" & Me.Name & " - " & sf.Name & ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")

            Clipboard.Clear()
            Clipboard.SetText(msg)

        End Try

    End Sub

    ''' <summary>
    ''' Asks whether to save when the dataset holds unsaved changes, and saves on Yes. It returns
    ''' True whenever no exception occurs, including when the user answers No, and False only after
    ''' an error; the callers that reload abort on False. After a No the edits stay in the dataset
    ''' until the next Load_DataBASE replaces it.
    ''' </summary>
    Public Function Verifica_Modifiche_DataBASE() As Boolean

        Dim R1 As DialogResult

        Try

            Application.DoEvents()

            BindingSource1.EndEdit()

            If Not IsNothing(BGA_dataset.GetChanges) Then
                ' Yes is the default button, so pressing Enter saves.
                R1 = MessageBox.Show("The database has been modified, do you want to save it ? ", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                If R1 = System.Windows.Forms.DialogResult.Yes Then
                    BGA_dataadapter.AcceptChangesDuringUpdate = True
                    BGA_dataadapter.Update(BGA_dataset, "2000_CODICI_PROVINCIA")
                    BGA_dataadapter.UpdateCommand = BGA_builder.GetUpdateCommand
                End If
            End If
            Return True

        Catch ex As Exception
            Dim st As New StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod
            Me.Cursor = Cursors.Default

            Dim msg As String = ex.Message & vbCr & vbLf & "(" & Me.Name & " - " & sf.Name & ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")

            Clipboard.Clear()
            Clipboard.SetText(msg)
            Return False

        End Try

    End Function

#End Region

#Region "DragDrop"

    Private Sub BasiCOD_Diritti_DragOver(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles MyBase.DragOver

    End Sub

#End Region

#Region "Zoom"

    ''' <summary>
    ''' These fields hold the unscaled grid sizes. They are filled once, at the end of the Load
    ''' handler, after the saved layout and the data are in place.
    ''' </summary>
    Dim BGA_Zoom_rowHeight As Integer
    Dim BGA_Zoom_recSelWidth As Integer
    Dim BGA_Zoom_fontSize As Single
    Dim BGA_Zoom_colWidths As New ArrayList

    ''' <summary>
    ''' Scales the grid from the baseline sizes captured in Load, never from the current sizes, so
    ''' zooming to 150% and then to 80% gives 80% of the baseline. Integer properties take the
    ''' rounded product: a row height of 17 at 0.5 gives 8.5, which Visual Basic rounds to the even
    ''' value 8. BGA_Zoom_colWidths is indexed by display-column position, so it needs one width per
    ''' display column; if it is shorter, the loop raises an exception that is reported below.
    ''' </summary>
    Private Sub BGA_Zoom(ByVal pcnt As Single)

        Dim i As Integer

        Try

            C1TrueDBGrid1.RowHeight = BGA_Zoom_rowHeight * pcnt
            C1TrueDBGrid1.RecordSelectorWidth = BGA_Zoom_recSelWidth * pcnt
            ' A new Font is built from the same family at the scaled size; 9 pt at 1.2 becomes
            ' 10.8 pt.
            C1TrueDBGrid1.Styles("Normal").Font = New Font(C1TrueDBGrid1.Styles("Normal").Font.FontFamily, BGA_Zoom_fontSize * pcnt)
            For i = 0 To C1TrueDBGrid1.Splits(0).DisplayColumns.Count - 1
                C1TrueDBGrid1.Splits(0).DisplayColumns(i).Width = CSng(BGA_Zoom_colWidths(i)) * pcnt
            Next

        Catch ex As Exception
            Dim st As New StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod
            Me.Cursor = Cursors.Default

            Dim msg As String = ex.Message & vbCr & vbLf & "(" & Me.Name & " - " & sf.Name & ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")

            Clipboard.Clear()
            Clipboard.SetText(msg)

        End Try

    End Sub

    ''' <summary>
    ''' Each zoom item checks itself and unchecks the other eight, so the menu shows only the active
    ''' factor. FormClosed reads Zoom100.Checked to decide whether the layout is saved.
    ''' </summary>
    Private Sub Zoom50_Click(sender As System.Object, e As System.EventArgs) Handles Zoom50.Click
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
            Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub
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
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub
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
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub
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
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub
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
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub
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
            BGA_Zoom(1.0)
        Catch ex As Exception
            Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub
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
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub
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
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub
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
            BGA_Zoom(2.0)
        Catch ex As Exception
            Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try

    End Sub

#End Region

#Region "ViewAll"

    ''' <summary>
    ''' Clears every column's filter text and filter state in the grid, then reloads the whole
    ''' table. Pending edits are offered for saving first, and if that step fails nothing is cleared
    ''' or reloaded.
    ''' </summary>
    Private Sub ViewAllToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ViewAllToolStripMenuItem.Click

        Dim SQL_String As String

        Try

            If Not Verifica_Modifiche_DataBASE() Then Exit Sub
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor

            For N = 0 To C1TrueDBGrid1.Columns.Count - 1
                C1TrueDBGrid1.Columns(N).FilterText = ""
                C1TrueDBGrid1.Columns(N).FilterApplyText = False
            Next

            SQL_String = "SELECT * FROM 2000_CODICI_PROVINCIA "
            Call Load_DataBASE(SQL_String)

            Me.Cursor = Cursors.Default

        Catch ex As Exception
        End Try

    End Sub

#End Region

#Region "Column filter"

    ''' <summary>
    ''' Switches the grid's drop-down, multi-select column filters on or off for all columns
    ''' together, and mirrors the state in the menu check mark. The check mark is set inside the
    ''' loop, so with no columns it stays as it was.
    ''' </summary>
    Private Sub ColumnFilterToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ColumnFilterToolStripMenuItem.Click

        Try

            Dim Filtro As Boolean = Not ColumnFilterToolStripMenuItem.Checked ' read once: every column gets the same setting
            For N = 0 To C1TrueDBGrid1.Columns.Count - 1
                If Filtro Then
                    C1TrueDBGrid1.Columns(N).FilterDropdown = True
                    C1TrueDBGrid1.Columns(N).FilterMultiSelect = True
                    ColumnFilterToolStripMenuItem.Checked = True
                Else
                    C1TrueDBGrid1.Columns(N).FilterDropdown = False
                    C1TrueDBGrid1.Columns(N).FilterMultiSelect = False
                    ColumnFilterToolStripMenuItem.Checked = False
                End If
            Next

        Catch ex As Exception
            Dim st As New StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod
            Me.Cursor = Cursors.Default

            Dim msg As String = ex.Message & vbCr & vbLf & "(" & Me.Name & " - " & sf.Name & ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")

            Clipboard.Clear()
            Clipboard.SetText(msg)

        End Try

    End Sub

#End Region

#Region "ExportData"

    Private Sub ExportDataToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ExportDataToolStripMenuItem.Click
        Try
            C1TrueDBGrid1.ExportTo()

        Catch ex As Exception
            Dim st As New StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod
            Me.Cursor = Cursors.Default

            Dim msg As String = ex.Message & vbCr & vbLf & "(" & Me.Name & " - " & sf.Name & ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")

            Clipboard.Clear()
            Clipboard.SetText(msg)

        End Try
    End Sub

#End Region

#Region "Exit"

    ''' <summary>
    ''' Closing the form runs the FormClosed handler, which holds the save prompt and the layout
    ''' save.
    ''' </summary>
    Private Sub ToolStripButton1_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton1.Click
        Try
            Me.Close()
        Catch ex As Exception
            Dim st As New StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod
            Me.Cursor = Cursors.Default

            Dim msg As String = ex.Message & vbCr & vbLf & "(" & Me.Name & " - " & sf.Name & ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")

            Clipboard.Clear()
            Clipboard.SetText(msg)

        End Try
    End Sub

#End Region

#Region "C1TrueDBGrid"

    ''' <summary>
    ''' Any cell edit enables the Save button. Only a Save click that completes without an exception
    ''' disables it again.
    ''' </summary>
    Private Sub C1TrueDBGrid1_BeforeColUpdate(sender As System.Object, e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles C1TrueDBGrid1.BeforeColUpdate
        Try
            SaveDBbutton.Enabled = True
        Catch ex As Exception
            Dim st As New StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod
            Me.Cursor = Cursors.Default

            Dim msg As String = ex.Message & vbCr & vbLf & "(" & Me.Name & " - " & sf.Name & ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")

            Clipboard.Clear()
            Clipboard.SetText(msg)

        End Try
    End Sub

    Private Sub C1TrueDBGrid1_Click(sender As Object, e As System.EventArgs) Handles C1TrueDBGrid1.Click

    End Sub

    ''' <summary>
    ''' F3 searches the current column and F4 searches every column. Both use the current cell's
    ''' text as the default answer, turn '*' into the SQL wildcard '%', double single quotes so the
    ''' text stays inside the quoted literal, and sort the result by the current column. Both offer
    ''' to save pending edits first, because the reload replaces the dataset.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyDown
        Dim Param, ColName, SearchString As String

        Try

            ' *****************
            ' Serach String
            ' *****************
            If e.Alt = False And e.KeyCode = Keys.F3 Then

                If Not Verifica_Modifiche_DataBASE() Then Exit Sub

                SearchString = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).Value.ToString
                ColName = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).DataField.ToString

                Param = InputBox("Enter text to search for in the current field." & vbCr & vbLf & _
                                 vbCr & vbLf & _
                                "Note: the use of the character '*' is allowed for partial selections: it allows all the characters between one or two parts of a searched text string to be omitted." & vbCr & vbLf & _
                                vbCr & vbLf & _
                                "Digit a single asterisk to reorder the entire table according to the current field." & vbCr & vbLf & _
                                vbCr & vbLf, _
                                "Zaldenix Info", SearchString, -1, -1)

                ' The '*' is replaced before the empty check, so a lone '*' becomes '%', which
                ' matches every non-null value and gives the whole table sorted by the current
                ' column, as the prompt says. An answer of "Ro*" becomes LIKE 'Ro%'.
                Param = Replace(Param, "*", "%")

                ' InputBox returns an empty string on Cancel, and = treats Nothing as an empty
                ' string when comparing with a String. So Cancel or an empty answer ends the
                ' search without a reload.
                If Param = Nothing Then Exit Sub

                ' An answer such as l'A becomes l''A, which the SQL literal reads back as l'A.
                Param = Replace(Param, "'", "''")

                Me.Cursor = Cursors.WaitCursor

                ' For ColName COMUNE and the answer "Ro*", this gives SELECT * FROM
                ' 2000_CODICI_PROVINCIA WHERE [2000_CODICI_PROVINCIA.COMUNE] Like 'Ro%' ORDER BY
                ' COMUNE. ColName is the column's DataField, inserted as it stands.
                Param = "SELECT * FROM 2000_CODICI_PROVINCIA WHERE [2000_CODICI_PROVINCIA." & ColName & "] Like '" & Param & "' ORDER BY " & ColName

                Call Load_DataBASE(Param)
                ' Update_DataBASE writes only if the new dataset holds changes.
                ' Aggiorna_Dati_Griglia then shows the cell that is current after the reload.
                Call Update_DataBASE()
                Call Aggiorna_Dati_Griglia()

                Cursor = Cursors.Default

            End If

            ' *****************
            ' Serach all
            ' *****************
            If e.Alt = False And e.KeyCode = Keys.F4 Then

                If Not Verifica_Modifiche_DataBASE() Then Exit Sub

                ' For F4 the current column supplies only the default answer and the ORDER BY
                ' column.
                SearchString = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).Value.ToString
                ColName = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).DataField.ToString

                Param = InputBox("Enter text to search for all in the fields of table current ." & vbCr & vbLf & _
                                 vbCr & vbLf & _
                                "Note: the use of the character '*' is allowed for partial selections: it allows all the characters between one or two parts of a searched text string to be omitted." & vbCr & vbLf & _
                                vbCr & vbLf & _
                                "Digit a single asterisk to reorder the entire table according to the current field." & vbCr & vbLf & _
                                vbCr & vbLf, _
                                "Zaldenix Info", SearchString, -1, -1)

                Param = Replace(Param, "*", "%")

                If Param = Nothing Then Exit Sub

                Param = Replace(Param, "'", "''")

                Dim SQLString As String

                SQLString = "SELECT * FROM 2000_CODICI_PROVINCIA "
                SQLString = SQLString & "WHERE "

                ' SQLMiddle starts as Nothing, which the & operator treats as an empty string.
                Dim SQLMiddle As String = Nothing

                ' Builds one LIKE test per grid column, joined with OR and with no OR after the
                ' last one. With columns COMUNE, PROVINCIA and CODICE and the answer "Ro*", the
                ' condition is [..COMUNE] LIKE 'Ro%' OR [..PROVINCIA] LIKE 'Ro%' OR [..CODICE]
                ' LIKE 'Ro%'.
                For I = 0 To C1TrueDBGrid1.Columns.Count - 1
                    If I = C1TrueDBGrid1.Columns.Count - 1 Then
                        SQLMiddle = SQLMiddle & "[2000_CODICI_PROVINCIA." & C1TrueDBGrid1.Columns(I).DataField.ToString & "] LIKE '" & Param & "' "
                    Else
                        SQLMiddle = SQLMiddle & "[2000_CODICI_PROVINCIA." & C1TrueDBGrid1.Columns(I).DataField.ToString & "] LIKE '" & Param & "' OR "
                    End If
                Next

                SQLString = SQLString & SQLMiddle & "ORDER BY " & ColName

                Call Load_DataBASE(SQLString)
                Call Update_DataBASE()
                Call Aggiorna_Dati_Griglia()

            End If

        Catch ex As Exception
            Dim st As New StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod
            Me.Cursor = Cursors.Default

            Dim msg As String = ex.Message & vbCr & vbLf & "(" & Me.Name & " - " & sf.Name & ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")

            Clipboard.Clear()
            Clipboard.SetText(msg)

        End Try

    End Sub

    ''' <summary>
    ''' Only navigation keys refresh the status bar; typing into a cell does not. Handling key-up
    ''' rather than key-down lets the grid move to the new cell first, so the labels show the new
    ''' position.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyUp

        Try

            If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up Or e.KeyCode = Keys.PageUp Or _
               e.KeyCode = Keys.PageDown Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or _
               e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then
                Call Aggiorna_Dati_Griglia()
            End If

        Catch ex As Exception
            Dim st As New StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod
            Me.Cursor = Cursors.Default

            Dim msg As String = ex.Message & vbCr & vbLf & "(" & Me.Name & " - " & sf.Name & ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")

            Clipboard.Clear()
            Clipboard.SetText(msg)

        End Try

    End Sub

    Private Sub C1TrueDBGrid1_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles C1TrueDBGrid1.MouseClick
        Try

            Call Aggiorna_Dati_Griglia()

        Catch ex As Exception
            Dim st As New StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod
            Me.Cursor = Cursors.Default

            Dim msg As String = ex.Message & vbCr & vbLf & "(" & Me.Name & " - " & sf.Name & ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")

            Clipboard.Clear()
            Clipboard.SetText(msg)

        End Try
    End Sub

#End Region

#Region "Ribbon status bar"

    ''' <summary>
    ''' Copies the current cell's text, which Aggiorna_Dati_Griglia placed on RibbonButton1, to the
    ''' clipboard.
    ''' </summary>
    Private Sub RibbonButton1_Click(sender As System.Object, e As System.EventArgs) Handles RibbonButton1.Click
        Clipboard.Clear()
        Clipboard.SetText(RibbonButton1.Text)
    End Sub

#End Region

#Region "Importa Da Preesistente"

    ''' <summary>
    ''' Copies COMUNE, PROVINCIA and CODICE from the same-named table of a chosen .accdb file into
    ''' the project's table, then reloads the grid.
    ''' </summary>
    Private Sub ImportFromXREFToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ImportFromXREFToolStripMenuItem.Click
        Dim SQL_String, STR1 As String

        Try

            ' Rows.Count - 1 is -1 exactly when the grid's first split shows no rows, so the
            ' import runs only on an empty view.
            If Me.C1TrueDBGrid1.Splits(0).Rows.Count - 1 <> -1 Then
                MsgBox("Importazione possibile solo con base dati vuota ...", MsgBoxStyle.Exclamation, "Zaldenix Info")
                Exit Sub
            End If

            Dim openFileDialog1 As New OpenFileDialog
            With openFileDialog1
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

            If openFileDialog1.ShowDialog(Me) = DialogResult.OK Then
                Me.Cursor = Cursors.WaitCursor

                Application.DoEvents()

                ' The chosen file's connection string is stored in
                ' My.Settings.BGA_PRJ_strConn_XREF and used for the connection the INSERT runs on,
                ' so the statement executes inside the source file.
                My.Settings.BGA_PRJ_strConn_XREF = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & openFileDialog1.FileName

                ' The target is written as an external database in brackets before the table name,
                ' built from My.Settings.ProjectNAME_FOLDER and ProjectNAME_ACCDB. Rows flow from
                ' the opened file into that file in one statement.
                SQL_String = "INSERT INTO [" & My.Settings.ProjectNAME_FOLDER & "\" & My.Settings.ProjectNAME_ACCDB & ";pwd=<DB_PASSWORD>]."
                SQL_String = SQL_String & "2000_CODICI_PROVINCIA (COMUNE, PROVINCIA, CODICE ) "
                SQL_String = SQL_String & "SELECT "
                SQL_String = SQL_String & "[2000_CODICI_PROVINCIA.COMUNE], "
                SQL_String = SQL_String & "[2000_CODICI_PROVINCIA.PROVINCIA], "
                SQL_String = SQL_String & "[2000_CODICI_PROVINCIA.CODICE] "
                SQL_String = SQL_String & "FROM 2000_CODICI_PROVINCIA; "

                ' Open connection to JetEngine
                Dim BGA_connection_db As OleDbConnection = New OleDbConnection(My.Settings.BGA_PRJ_strConn_XREF)
                BGA_connection_db.Open()

                ' The Finally closes the source connection even when the INSERT fails. The
                ' exception then reaches the outer handler, and the reload below is skipped.
                Try
                    ' Do Work
                    Dim com As OleDbCommand = New OleDbCommand(SQL_String, BGA_connection_db)
                    com.ExecuteNonQuery()
                Finally
                    ' Close connection to JetEngine
                    BGA_connection_db.Close()
                End Try

                ' Reloads through the project connection string in Load_DataBASE, so the grid
                ' shows the table as it now stands. No separate save is needed, because the INSERT
                ' wrote the rows directly.
                STR1 = "SELECT * FROM 2000_CODICI_PROVINCIA "
                Call Load_DataBASE(STR1)
                Call Aggiorna_Dati_Griglia()

                Me.Cursor = Cursors.Default

            End If

        Catch ex As Exception
            Dim st As New StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod
            Me.Cursor = Cursors.Default

            Dim msg As String = ex.Message & vbCr & vbLf & "(" & Me.Name & " - " & sf.Name & ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")

            Clipboard.Clear()
            Clipboard.SetText(msg)

        End Try

    End Sub

#End Region

#Region "Modifiche"

    ''' <summary>
    ''' Runs the same save as Update_DataBASE and then disables this button. If Update throws,
    ''' control jumps past the disable line, so the button stays enabled for another try.
    ''' </summary>
    Private Sub SaveDBbutton_Click(sender As System.Object, e As System.EventArgs) Handles SaveDBbutton.Click

        Try

            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor

            BindingSource1.EndEdit()

            If Not IsNothing(BGA_dataset.GetChanges) Then
                BGA_dataadapter.AcceptChangesDuringUpdate = True
                BGA_dataadapter.Update(BGA_dataset, "2000_CODICI_PROVINCIA")
                BGA_dataadapter.UpdateCommand = BGA_builder.GetUpdateCommand
            End If

            SaveDBbutton.Enabled = False
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            Dim st As New StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod
            Me.Cursor = Cursors.Default

            Dim msg As String = ex.Message & vbCr & vbLf & "(" & Me.Name & " - " & sf.Name & ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")

            Clipboard.Clear()
            Clipboard.SetText(msg)

        End Try

    End Sub

#End Region

#Region "DeleteFilteredData"

    ''' <summary>
    ''' Deletes every row the grid's first split currently shows, saving after each deletion. Rows
    ''' are deleted from the last to the first so the remaining indexes stay valid: with 3 rows, Row
    ''' is set to 2, then 1, then 0. No is the default button in the prompt.
    ''' </summary>
    Private Sub DeleteFilteredDataToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DeleteFilteredDataToolStripMenuItem.Click
        Dim R2 As DialogResult

        Try

            Application.DoEvents()

            R2 = MessageBox.Show("Do you want to delete all filtered data ?", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            Me.Cursor = Cursors.WaitCursor

            If R2 = System.Windows.Forms.DialogResult.Yes Then

                For n = Me.C1TrueDBGrid1.Splits(0).Rows.Count To 1 Step -1
                    Me.C1TrueDBGrid1.Row = n - 1
                    Me.C1TrueDBGrid1.Delete()
                    Call SaveDBbutton_Click(sender, e)
                    ' After a successful save, AcceptChangesDuringUpdate leaves no changes behind.
                    ' Remaining changes mean the save failed and was already reported by its
                    ' handler, so the loop stops without the completion message.
                    If Not IsNothing(BGA_dataset.Tables("2000_CODICI_PROVINCIA").GetChanges()) Then
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                Next

                Call Aggiorna_Dati_Griglia()

                Me.Cursor = Cursors.Default
                MsgBox("All data filtered deleted ... ", MsgBoxStyle.Information, "Zaldenix Info")

            End If

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            Dim st As New StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod
            Me.Cursor = Cursors.Default

            Dim msg As String = ex.Message & vbCr & vbLf & "(" & Me.Name & " - " & sf.Name & ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")

            Clipboard.Clear()
            Clipboard.SetText(msg)

        End Try

    End Sub

    ''' <summary>
    ''' A delete from the binding navigator changes only the dataset; enabling Save lets the user
    ''' write the deletion to the database.
    ''' </summary>
    Private Sub BindingNavigatorDeleteItem_Click(sender As System.Object, e As System.EventArgs) Handles BindingNavigatorDeleteItem.Click

        SaveDBbutton.Enabled = True

    End Sub

#End Region

#Region "Print"

    ''' <summary>
    ''' Opens a print preview of the grid. It uses a bold page header naming the table, repeats the
    ''' column headers on each page, adds a page footer and does not use the grid's screen colours.
    ''' </summary>
    Private Sub ToolStripButton3_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton3.Click

        With Me.C1TrueDBGrid1.PrintInfo

            .PageHeaderStyle.Font = New Font(.PageHeaderStyle.Font.Name, .PageHeaderStyle.Font.Size, FontStyle.Bold)
            .PageHeader = "Zaldenix.Evo - Basi dati codificate (2000_CODICI_PROVINCIA)"
            .RepeatColumnHeaders = True
            .PageFooter = "Page: \p"
            .UseGridColors = False

            .PrintPreview()

        End With

    End Sub

#End Region

#Region "Form Events"

    ''' <summary>
    ''' On close, offers to save pending edits and then saves the grid layout to
    ''' BasiCOD_Provincia.xml in My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER. The layout is saved
    ''' only while the 100% zoom item is checked, because Load takes whatever layout it restores as
    ''' the zoom baseline. The prompt's result is not checked; the form is already closing.
    ''' </summary>
    Private Sub BasiCOD_Provincia_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        Dim FormName As String

        Try

            ' Verifica se ci sono modifiche nella base dati non salvate
            Verifica_Modifiche_DataBASE()

            For N = 0 To Application.OpenForms.Count - 1
                FormName = Application.OpenForms.Item(N).Name.ToString
                If FormName = "MDIParent1" Then
                End If
            Next

            If Zoom100.Checked = True Then
                Call C1TrueDBGrid1.SaveLayout(My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER & "\BasiCOD_Provincia.xml")
            End If

            Visible = False

        Catch ex As Exception
            Dim st As New StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod
            Me.Cursor = Cursors.Default

            Dim msg As String = ex.Message & vbCr & vbLf & "(" & Me.Name & " - " & sf.Name & ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")

            Clipboard.Clear()
            Clipboard.SetText(msg)

        End Try

    End Sub

    ''' <summary>
    ''' Order matters here: the saved layout is applied before the data is loaded, and the zoom
    ''' baselines are captured last, so they reflect the restored column widths, row height and
    ''' font.
    ''' </summary>
    Private Sub BasiCOD_Provincia_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Dim SQL_String As String
        Dim x, y As Integer

        Try

            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor

            Me.C1TrueDBGrid1.DataSource = Me.BindingSource1
            Me.C1TrueDBGrid1.LoadLayout(My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER & "\BasiCOD_Provincia.xml")
            C1TrueDBGrid1.PreviewInfo.ZoomFactor = 100.0
            ' Sizes the preview window to 80% of the screen by dividing by 1.25; a 1920 × 1080
            ' screen gives 1536 × 864.
            C1TrueDBGrid1.PreviewInfo.Size = New System.Drawing.Size(My.Computer.Screen.Bounds.Width / 1.25, My.Computer.Screen.Bounds.Height / 1.25)

            SQL_String = "SELECT * FROM 2000_CODICI_PROVINCIA "
            Call Load_DataBASE(SQL_String)

            Call Aggiorna_Dati_Griglia()

            ' The size is read before Dock is set to None and written back afterwards, so the form
            ' keeps the size it had while docked. It is then placed at point 0,0.
            x = Me.Size.Width
            y = Me.Size.Height

            Me.Dock = System.Windows.Forms.DockStyle.None
            Me.Size = New System.Drawing.Size(x, y)
            Me.Location = New System.Drawing.Point(0, 0)
            Dim scalefactor As Integer = (System.Windows.Forms.SystemInformation.PrimaryMonitorSize.Width * 15 / 567) / 2.54
            DimW.Visible = False
            DimH.Visible = False

            Me.C1TrueDBGrid1.VisualStyle = C1.Win.C1TrueDBGrid.VisualStyle.Custom

            Dim col As C1.Win.C1TrueDBGrid.C1DisplayColumn
            ' Stores one width per display column, in display order, to match the index that
            ' BGA_Zoom uses.
            For Each col In C1TrueDBGrid1.Splits(0).DisplayColumns
                BGA_Zoom_colWidths.Add(CSng(col.Width))
            Next
            BGA_Zoom_rowHeight = C1TrueDBGrid1.RowHeight
            BGA_Zoom_recSelWidth = C1TrueDBGrid1.RecordSelectorWidth
            BGA_Zoom_fontSize = C1TrueDBGrid1.Styles("Normal").Font.Size

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            Dim st As New StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod
            Me.Cursor = Cursors.Default

            Dim msg As String = ex.Message & vbCr & vbLf & "(" & Me.Name & " - " & sf.Name & ")"
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")

            Clipboard.Clear()
            Clipboard.SetText(msg)

        End Try

    End Sub

#End Region

End Class
