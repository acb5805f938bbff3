' Edits the table 2000_CODICI_DIRITTI of the project database in a grid form. Load_DataBASE runs a
' SELECT through OleDb, fills a fresh DataSet and binds it through BindingSource1 to
' C1TrueDBGrid1. The save paths later push edits back through the same data adapter and its
' command builder. The search keys, the view-all item and the import each build a SELECT and
' reload through Load_DataBASE; the search keys and view-all first offer to save pending edits
' through Verifica_Modifiche_DataBASE, while the import runs only when the grid shows no rows. The
' zoom items rescale the grid from reference sizes captured at the end of form load. The grid
' layout is reloaded at start and saved on close only at 100% zoom.
Imports System.Data.OleDb

Public Class BasiCOD_Diritti
    ''' <summary>
    ''' Connection, adapter, dataset and builder are replaced together by Load_DataBASE. The save
    ''' paths assume that the adapter and builder belong to the dataset now bound, because Update
    ''' writes that dataset's 2000_CODICI_DIRITTI table through commands generated from the same
    ''' SELECT.
    ''' </summary>
    Private TORMEDOR_connection As OleDb.OleDbConnection
    Private TORMEDOR_dataadapter As OleDb.OleDbDataAdapter
    Private TORMEDOR_dataset As DataSet
    Private TORMEDOR_builder As OleDb.OleDbCommandBuilder
    Private TORMEDOR_connection_db2 As OleDb.OleDbConnection
    Private TORMEDOR_dataadapter_db2 As OleDb.OleDbDataAdapter
    Private TORMEDOR_dataset_db2 As DataSet
    Private TORMEDOR_builder_db2 As OleDb.OleDbCommandBuilder

    'Costruzione della risorsa Q.Querry per formulazione di un ordinamento alternativo
    Private QRY_STRING_Order As String = Nothing
    'Routine iniziale di aggiornamento dati
    Public Sub Load_DataBASE(ByVal QRY_STRING As String)
        Try
            ' The last requested query is kept in user settings. Callers in this form pass the
            ' SELECT text complete, with any WHERE and ORDER BY already included.
            My.Settings.TORMEDOR_LastQRY = QRY_STRING
            Dim TORMEDOR_QRY_required As String = QRY_STRING
            TORMEDOR_connection = New OleDb.OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            Dim new_dataset As DataSet = New DataSet
            ' Dataset, adapter and builder are created as locals and copied to the fields only
            ' after Fill succeeds. If the query fails, the previous dataset, adapter and builder
            ' stay bound and can still save.
            Dim new_dataadapter As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter(TORMEDOR_QRY_required, TORMEDOR_connection)
            ' The command builder derives the INSERT, UPDATE and DELETE commands from the SELECT
            ' text. Every query in this form selects * from the single table 2000_CODICI_DIRITTI,
            ' which gives it one table to work from.
            Dim new_builder As OleDb.OleDbCommandBuilder = New OleDb.OleDbCommandBuilder(new_dataadapter)
            ' The DataTable is named after the database table. BindingSource1, SetDataBinding and
            ' every Update call refer to it by that same name, so all of them must change
            ' together.
            new_dataadapter.Fill(new_dataset, "2000_CODICI_DIRITTI")
            TORMEDOR_dataset = new_dataset
            TORMEDOR_dataadapter = new_dataadapter
            TORMEDOR_builder = new_builder
            Me.BindingSource1.DataSource = TORMEDOR_dataset
            Me.BindingSource1.DataMember = "2000_CODICI_DIRITTI"
            Me.C1TrueDBGrid1.DataSource = Me.BindingSource1
            ' True as the last argument keeps the grid's existing columns on rebind, so the layout
            ' loaded from XML in the Load handler survives each reload.
            Me.C1TrueDBGrid1.SetDataBinding(Me.BindingSource1, "2000_CODICI_DIRITTI", True)
            ' The connection is closed right after filling. A later DataAdapter.Update opens and
            ' closes a closed connection on its own.
            TORMEDOR_connection.Close()
        Catch ex As Exception
            ' Closing on failure releases a connection that was opened above when Fill or the
            ' binding then threw.
            If TORMEDOR_connection IsNot Nothing Then TORMEDOR_connection.Close()
            Me.Cursor = Cursors.Default
            ' New StackFrame without arguments describes the method that creates it, so GetMethod
            ' yields this method's name. The report joins the message, the form name and the
            ' method name, shows it and puts the same text on the clipboard; this pattern recurs
            ' through the form.
            Dim st As New StackFrame
            Dim currentMethod As System.Reflection.MethodBase = st.GetMethod()
            Dim Msg As String = ex.Message & vbCrLf & "(" & Me.Name & " - " & currentMethod.Name & ")"
            MsgBox(Msg, MsgBoxStyle.Critical, "RalreNo  error information ...")
            Clipboard.Clear()
            Clipboard.SetText(Msg)
            Exit Sub
        Finally
        End Try
    End Sub
    'Controllo del record corrente
    Public Sub Aggiorna_Dati_Griglia()
        Try
            ' The current cell's value is shown on RibbonButton1, and clicking that button copies
            ' the value to the clipboard. Row and Col are zero-based, so row 0, column 2 appears
            ' as Row 1, Col 3.
            RibbonButton1.Text = Me.C1TrueDBGrid1(Me.C1TrueDBGrid1.Row, Me.C1TrueDBGrid1.Col).ToString
            RibbonLabel1.Text = "Row " & Me.C1TrueDBGrid1.Row + 1
            RibbonLabel2.Text = "Col " & Me.C1TrueDBGrid1.Col + 1
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim currentMethod As System.Reflection.MethodBase = st.GetMethod()
            Dim Msg As String = ex.Message & vbCrLf & "(" & Me.Name & " - " & currentMethod.Name & ")"
            MsgBox(Msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(Msg)
            Exit Sub
        Finally
        End Try
    End Sub
    'Routine di aggiornamento della database
    Public Sub Update_DataBASE()
        Try
            System.Windows.Forms.Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
            ' EndEdit first commits the row being edited into the DataTable. Without it, an
            ' unfinished cell change would not appear in GetChanges and would not be saved.
            Me.BindingSource1.EndEdit()
            ' GetChanges returns Nothing when no row was added, modified or deleted, and then the
            ' call to the database is skipped.
            If Not IsNothing(TORMEDOR_dataset.GetChanges) Then
                ' With AcceptChangesDuringUpdate set, each row written successfully is accepted,
                ' so a later GetChanges no longer reports it. The delete-filtered loop uses
                ' exactly this to detect a save that did not go through.
                TORMEDOR_dataadapter.AcceptChangesDuringUpdate = True
                TORMEDOR_dataadapter.Update(Me.TORMEDOR_dataset, "2000_CODICI_DIRITTI")
                ' Assigning the builder's generated UPDATE command after Update only affects later
                ' Update calls.
                TORMEDOR_dataadapter.UpdateCommand = TORMEDOR_builder.GetUpdateCommand
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim currentMethod As System.Reflection.MethodBase = st.GetMethod()
            Dim Msg As String = ex.Message & vbCrLf & "(" & Me.Name & " - " & currentMethod.Name & ")"
            MsgBox(Msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(Msg)
            Exit Sub
        Finally
        End Try
    End Sub
    'Verifica se la database è stata modificata e se è il caso salva
    Public Function Verifica_Modifiche_DataBASE() As Boolean
        Try
            System.Windows.Forms.Application.DoEvents()
            Me.BindingSource1.EndEdit()
            If Not IsNothing(TORMEDOR_dataset.GetChanges) Then
                Dim N As MsgBoxResult
                ' MessageBox returns a DialogResult while N is a MsgBoxResult. The comparison
                ' still holds because both enumerations give Yes the value 6.
                N = MessageBox.Show("The database has been modified, do you want to save it ? ", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                If N = MsgBoxResult.Yes Then
                    TORMEDOR_dataadapter.AcceptChangesDuringUpdate = True
                    TORMEDOR_dataadapter.Update(Me.TORMEDOR_dataset, "2000_CODICI_DIRITTI")
                    TORMEDOR_dataadapter.UpdateCommand = TORMEDOR_builder.GetUpdateCommand
                End If
            End If
            ' True is returned whether the user saved or declined; declined edits stay in the
            ' dataset until a reload replaces it. Only an exception yields False, and callers that
            ' check it then abort their reload.
            Return True
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim currentMethod As System.Reflection.MethodBase = st.GetMethod()
            Dim Msg As String = ex.Message & vbCrLf & "(" & Me.Name & " - " & currentMethod.Name & ")"
            MsgBox(Msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(Msg)
            Return False
        Finally
        End Try
    End Function

    Private Sub BasiCOD_Diritti_DragOver(sender As Object, e As DragEventArgs) Handles Me.DragOver
    End Sub

    'Funzione di ridimensionamento dinamica del grid con selezione del fattore per lo zoom (pcnt)
    Dim TORMEDOR_Zoom_colWidths As New ArrayList
    ''' <summary>
    ''' These are the grid's reference sizes at 100%, captured at the end of the Load handler once
    ''' layout and data are in place. colWidths holds one Single per display column of the first
    ''' split, in display order.
    ''' </summary>
    Dim TORMEDOR_Zoom_rowHeight As Integer
    Dim TORMEDOR_Zoom_recSelWidth As Integer
    Dim TORMEDOR_Zoom_fontSize As Single
    Private Sub TORMEDOR_Zoom(ByVal pcnt As Single)
        Try
            ' Every size is computed from the reference values, not the current ones, so zooms
            ' never compound. A reference row height of 20 becomes 30 at 1.5, then 10 at 0.5, not
            ' 15. Integer targets receive the rounded product with halves going to even, so 17 at
            ' 0.5 gives 8.
            Me.C1TrueDBGrid1.RowHeight = TORMEDOR_Zoom_rowHeight * pcnt
            Me.C1TrueDBGrid1.RecordSelectorWidth = TORMEDOR_Zoom_recSelWidth * pcnt
            ' Only the size of the Normal style font changes; its family is kept. If the reference
            ' size was never captured it is 0, the Font constructor rejects a non-positive size,
            ' and the handler below reports the error.
            Me.C1TrueDBGrid1.Styles("Normal").Font = New Font(Me.C1TrueDBGrid1.Styles("Normal").Font.FontFamily, TORMEDOR_Zoom_fontSize * pcnt)
            Dim I As Integer = 0
            For I = 0 To Me.C1TrueDBGrid1.Splits(0).DisplayColumns.Count - 1
                ' Widths are matched to the reference list by position. If the first split now has
                ' more display columns than were captured, the index runs past the list and the
                ' handler reports the error.
                Me.C1TrueDBGrid1.Splits(0).DisplayColumns(I).Width = CSng(TORMEDOR_Zoom_colWidths(I)) * pcnt
            Next
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim currentMethod As System.Reflection.MethodBase = st.GetMethod()
            Dim Msg As String = ex.Message & vbCrLf & "(" & Me.Name & " - " & currentMethod.Name & ")"
            MsgBox(Msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(Msg)
            Exit Sub
        Finally
        End Try
    End Sub

    Private Sub Zoom50_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom50.Click
        Try
            ' Each zoom item checks itself and unchecks the other eight, so the nine items behave
            ' as a single choice. FormClosed reads Zoom100.Checked to decide whether the layout is
            ' saved.
            Me.Zoom50.Checked = True
            Me.Zoom60.Checked = False
            Me.Zoom70.Checked = False
            Me.Zoom80.Checked = False
            Me.Zoom90.Checked = False
            Me.Zoom100.Checked = False
            Me.Zoom120.Checked = False
            Me.Zoom150.Checked = False
            Me.Zoom200.Checked = False
            ' These zoom handlers report errors with a short exclamation box carrying only the
            ' exception message, which is also copied to the clipboard.
            TORMEDOR_Zoom(0.5)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear() : Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        Finally
        End Try
    End Sub
    Private Sub Zoom60_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom60.Click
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
            TORMEDOR_Zoom(0.6)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear() : Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        Finally
        End Try
    End Sub
    Private Sub Zoom70_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom70.Click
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
            TORMEDOR_Zoom(0.7)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear() : Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        Finally
        End Try
    End Sub
    Private Sub Zoom80_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom80.Click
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
            TORMEDOR_Zoom(0.8)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear() : Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        Finally
        End Try
    End Sub
    Private Sub Zoom90_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom90.Click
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
            TORMEDOR_Zoom(0.9)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear() : Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        Finally
        End Try
    End Sub
    Private Sub Zoom100_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom100.Click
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
            ' A factor of 1 restores the captured reference sizes exactly.
            TORMEDOR_Zoom(1)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear() : Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        Finally
        End Try
    End Sub
    Private Sub Zoom120_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom120.Click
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
            TORMEDOR_Zoom(1.2)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear() : Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        Finally
        End Try
    End Sub
    Private Sub Zoom150_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom150.Click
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
            TORMEDOR_Zoom(1.5)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear() : Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        Finally
        End Try
    End Sub
    Private Sub Zoom200_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom200.Click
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
            TORMEDOR_Zoom(2)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear() : Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        Finally
        End Try
    End Sub
    'Routine di visualizzazione totale dei dati di tabella
    Private Sub ViewAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewAllToolStripMenuItem.Click
        Try
            ' A False result means the save attempt threw. The reload is then skipped, so the
            ' unsaved rows stay in the grid.
            If Not Verifica_Modifiche_DataBASE() Then Exit Sub
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
            Dim I As Integer
            'Azzera tutti i filtri utente
            For I = 0 To Me.C1TrueDBGrid1.Columns.Count - 1
                ' Clearing both the filter text and the apply flag on every column removes the
                ' filter bar's restrictions, so the full reload is shown unfiltered.
                Me.C1TrueDBGrid1.Columns(I).FilterText = ""
                Me.C1TrueDBGrid1.Columns(I).FilterApplyText = False
            Next
            Dim TORMEDOR_QRY_required As String = "SELECT * FROM 2000_CODICI_DIRITTI "
            ' Pending edits were offered for saving above; edits declined there are dropped along
            ' with the old dataset.
            Load_DataBASE(TORMEDOR_QRY_required)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
        End Try
    End Sub
    'Routine di uso e disuso della barra dei filtri
    Private Sub ColumnFilterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ColumnFilterToolStripMenuItem.Click
        Try
            Dim I As Integer
            ' The wanted state is the opposite of the menu check mark. For example, an unchecked
            ' item means switch on: each column gets a multi-select filter dropdown and the item
            ' becomes checked. With no columns the loop never runs and the check mark stays as it
            ' was.
            Dim TORMEDOR_filter_on As Boolean = Not ColumnFilterToolStripMenuItem.Checked
            For I = 0 To Me.C1TrueDBGrid1.Columns.Count - 1 Step 1
                If TORMEDOR_filter_on = True Then
                    Me.C1TrueDBGrid1.Columns(I).FilterDropdown = True
                    Me.C1TrueDBGrid1.Columns(I).FilterMultiSelect = True
                    Me.ColumnFilterToolStripMenuItem.Checked = True
                Else
                    Me.C1TrueDBGrid1.Columns(I).FilterDropdown = False
                    Me.C1TrueDBGrid1.Columns(I).FilterMultiSelect = False
                    Me.ColumnFilterToolStripMenuItem.Checked = False
                End If
            Next
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim currentMethod As System.Reflection.MethodBase = st.GetMethod()
            Dim Msg As String = ex.Message & vbCrLf & "(" & Me.Name & " - " & currentMethod.Name & ")"
            MsgBox(Msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(Msg)
            Exit Sub
        Finally
        End Try
    End Sub

    Private Sub ExportDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportDataToolStripMenuItem.Click
        Try
            ' Export is handed to the grid's own ExportTo with no arguments, leaving format and
            ' destination to the grid.
            Me.C1TrueDBGrid1.ExportTo()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim currentMethod As System.Reflection.MethodBase = st.GetMethod()
            Dim Msg As String = ex.Message & vbCrLf & "(" & Me.Name & " - " & currentMethod.Name & ")"
            MsgBox(Msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(Msg)
            Exit Sub
        Finally
        End Try
    End Sub
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Try
            ' Closing raises FormClosed, which offers to save pending edits and may store the grid
            ' layout.
            Me.Close()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim currentMethod As System.Reflection.MethodBase = st.GetMethod()
            Dim Msg As String = ex.Message & vbCrLf & "(" & Me.Name & " - " & currentMethod.Name & ")"
            MsgBox(Msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(Msg)
            Exit Sub
        Finally
        End Try
    End Sub

    Private Sub C1TrueDBGrid1_BeforeColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles C1TrueDBGrid1.BeforeColUpdate
        Try
            ' Any cell edit about to be committed enables the save button. SaveDBbutton_Click
            ' disables it again once the save sequence completes.
            SaveDBbutton.Enabled = True
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim currentMethod As System.Reflection.MethodBase = st.GetMethod()
            Dim Msg As String = ex.Message & vbCrLf & "(" & Me.Name & " - " & currentMethod.Name & ")"
            MsgBox(Msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(Msg)
            Exit Sub
        Finally
        End Try
    End Sub

    Private Sub C1TrueDBGrid1_Click(sender As Object, e As EventArgs) Handles C1TrueDBGrid1.Click
    End Sub

    Private Sub C1TrueDBGrid1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyDown
        Try
            ' Not binds only to e.Alt, so the test reads as F3 pressed without Alt. VB's And on
            ' two Booleans acts as a plain logical AND here.
            If Not e.Alt And e.KeyCode = Keys.F3 Then
                ' Pending edits are settled before the query changes, because Load_DataBASE
                ' replaces the dataset that holds them.
                If Not Verifica_Modifiche_DataBASE() Then Exit Sub
                ' The current cell's value becomes the default search text, and its DataField is
                ' the column searched and sorted on.
                Dim TORMEDOR_record As String = Me.C1TrueDBGrid1.Columns(Me.C1TrueDBGrid1.Col).Value.ToString
                Dim TORMEDOR_fields As String = Me.C1TrueDBGrid1.Columns(Me.C1TrueDBGrid1.Col).DataField.ToString
                Dim TORMEDOR_fields_N As Integer = Me.C1TrueDBGrid1.Col
                'Finestra di ricerca alfabetica con la possibilità di reorder totale della tabella inserendo solo "*"
                Dim TORMEDOR_txt_find As String = InputBox("Enter text to search for in the current field." & vbCrLf _
                                                      & vbCrLf _
                                                      & "Note: the use of the character '*' is allowed for partial selections: it allows all the characters between one or two parts of a searched text string to be omitted." & vbCrLf _
                                                      & vbCrLf _
                                                      & "Digit a single asterisk to reorder the entire table according to the current field." & vbCrLf _
                                                      & vbCrLf, "Zaldenix Info", TORMEDOR_record)
                ' The asterisk becomes the LIKE wildcard before the empty check, so a single '*'
                ' turns into '%'. That matches every row and, with the ORDER BY below, simply
                ' re-sorts the table. Likewise 'AB*' becomes 'AB%'.
                TORMEDOR_txt_find = Replace(TORMEDOR_txt_find, "*", "%")
                ' Cancel makes InputBox return an empty string, and VB compares a string with
                ' Nothing as if Nothing were empty. A cancelled or empty entry therefore leaves
                ' the table unchanged.
                If TORMEDOR_txt_find = Nothing Then
                    Exit Sub
                End If
                ' Single quotes are doubled so the text stays inside the quoted literal: it's
                ' becomes it''s.
                TORMEDOR_txt_find = Replace(TORMEDOR_txt_find, "'", "''")

                Me.Cursor = Cursors.WaitCursor
                ' For column CODICE and text A% this gives SELECT * FROM 2000_CODICI_DIRITTI WHERE
                ' [2000_CODICI_DIRITTI.CODICE] Like 'A%' ORDER BY CODICE.
                Dim TORMEDOR_QRY_required As String = "SELECT * FROM 2000_CODICI_DIRITTI WHERE [2000_CODICI_DIRITTI." & TORMEDOR_fields & "] Like '" & TORMEDOR_txt_find & "' ORDER BY " & TORMEDOR_fields & ""
                Load_DataBASE(TORMEDOR_QRY_required)
                ' The freshly loaded dataset holds no changes, so Update_DataBASE only commits the
                ' binding source and resets the cursor. Aggiorna_Dati_Griglia then shows the cell
                ' at the new current position.
                Update_DataBASE()
                Aggiorna_Dati_Griglia()
                Me.Cursor = Cursors.Default
            End If
            'Campo di ricerca per qualsiasi colonna
            If Not e.Alt And e.KeyCode = Keys.F4 Then
                ' F4 repeats the F3 steps but matches the text against every grid column at once,
                ' still sorting by the column that is current.
                If Not Verifica_Modifiche_DataBASE() Then Exit Sub
                Dim TORMEDOR_record As String = Me.C1TrueDBGrid1.Columns(Me.C1TrueDBGrid1.Col).Value.ToString
                Dim TORMEDOR_fields As String = Me.C1TrueDBGrid1.Columns(Me.C1TrueDBGrid1.Col).DataField.ToString
                Dim TORMEDOR_fields_N As Integer = Me.C1TrueDBGrid1.Col
                Dim TORMEDOR_txt_find As String = InputBox("Enter text to search for all in the fields of table current ." & vbCrLf _
                                                      & vbCrLf _
                                                      & "Note: the use of the character '*' is allowed for partial selections: it allows all the characters between one or two parts of a searched text string to be omitted." & vbCrLf _
                                                      & vbCrLf _
                                                      & "Digit a single asterisk to reorder the entire table according to the current field." & vbCrLf _
                                                      & vbCrLf, "Zaldenix Info", TORMEDOR_record)

                ' Wildcard, cancel and quote handling work exactly as in the F3 branch.
                TORMEDOR_txt_find = Replace(TORMEDOR_txt_find, "*", "%")
                If TORMEDOR_txt_find = Nothing Then
                    Exit Sub
                End If
                TORMEDOR_txt_find = Replace(TORMEDOR_txt_find, "'", "''")

                Dim TORMEDOR_QRY_required As String = "SELECT * FROM 2000_CODICI_DIRITTI "
                TORMEDOR_QRY_required = TORMEDOR_QRY_required & "WHERE "
                ' The string starts as Nothing. VB concatenation treats Nothing as empty, so the
                ' first condition is appended without a leading fragment.
                Dim TORMEDOR_QRY_table As String = Nothing
                'Costruzione della richiesta complessiva con tutti i campi della tabella
                Dim I As Integer
                For I = 0 To Me.C1TrueDBGrid1.Columns.Count - 1
                    ' Only the last column omits the trailing OR. Three columns A, B and C with
                    ' text x% give [2000_CODICI_DIRITTI.A] LIKE 'x%' OR [2000_CODICI_DIRITTI.B]
                    ' LIKE 'x%' OR [2000_CODICI_DIRITTI.C] LIKE 'x%' followed by a space.
                    If I = Me.C1TrueDBGrid1.Columns.Count - 1 Then
                        TORMEDOR_QRY_table = TORMEDOR_QRY_table & "[2000_CODICI_DIRITTI." & Me.C1TrueDBGrid1.Columns(I).DataField.ToString & "] LIKE '" & TORMEDOR_txt_find & "' "
                    Else
                        TORMEDOR_QRY_table = TORMEDOR_QRY_table & "[2000_CODICI_DIRITTI." & Me.C1TrueDBGrid1.Columns(I).DataField.ToString & "] LIKE '" & TORMEDOR_txt_find & "' OR "
                    End If
                Next I

                ' The space left after the last condition separates it from ORDER BY. The sort
                ' uses the column that was current when F4 was pressed.
                TORMEDOR_QRY_required = TORMEDOR_QRY_required & TORMEDOR_QRY_table & "ORDER BY " & TORMEDOR_fields & ""
                Load_DataBASE(TORMEDOR_QRY_required)
                Update_DataBASE()
                Aggiorna_Dati_Griglia()

            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim currentMethod As System.Reflection.MethodBase = st.GetMethod()
            Dim Msg As String = ex.Message & vbCrLf & "(" & Me.Name & " - " & currentMethod.Name & ")"
            MsgBox(Msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(Msg)
            Exit Sub
        Finally
        End Try
    End Sub

    Private Sub C1TrueDBGrid1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyUp
        Try
            ' Only navigation keys refresh the status display, because they are the keys that move
            ' the current cell.
            If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up _
                Or e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.PageDown _
                Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right _
                Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then
                Aggiorna_Dati_Griglia()
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim currentMethod As System.Reflection.MethodBase = st.GetMethod()
            Dim Msg As String = ex.Message & vbCrLf & "(" & Me.Name & " - " & currentMethod.Name & ")"
            MsgBox(Msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(Msg)
            Exit Sub
        Finally
        End Try

    End Sub

    Private Sub C1TrueDBGrid1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles C1TrueDBGrid1.MouseClick
        Try
            ' A mouse click can select another cell, so the status display is refreshed from the
            ' grid's current position.
            Aggiorna_Dati_Griglia()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim currentMethod As System.Reflection.MethodBase = st.GetMethod()
            Dim Msg As String = ex.Message & vbCrLf & "(" & Me.Name & " - " & currentMethod.Name & ")"
            MsgBox(Msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(Msg)
            Exit Sub
        Finally
        End Try
    End Sub

    Private Sub RibbonButton1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RibbonButton1.Click
        ' Copies the cell value last shown by Aggiorna_Dati_Griglia.
        Clipboard.Clear()
        Clipboard.SetText(RibbonButton1.Text)
    End Sub


    Private Sub ImportFromXREFToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportFromXREFToolStripMenuItem.Click
        Try
            ' Rows.Count - 1 equals -1 only when the first split shows no rows. With 0 rows the
            ' import goes ahead; with 3 rows the value is 2, which differs from -1, so the import
            ' is refused.
            If Me.C1TrueDBGrid1.Splits(0).Rows.Count - 1 <> -1 Then
                MsgBox("Importazione possibile solo con base dati vuota ...", MsgBoxStyle.Exclamation, "Zaldenix Info")
                Exit Sub
            End If
            Dim openFileDialog1 As New OpenFileDialog()
            openFileDialog1.RestoreDirectory = True
            openFileDialog1.AddExtension = True
            openFileDialog1.ValidateNames = True
            openFileDialog1.ShowHelp = True
            openFileDialog1.DefaultExt = "accdb"
            openFileDialog1.FileName = ""
            openFileDialog1.Title = "Open Microsoft database"
            openFileDialog1.Filter = "Microsoft db (*.accdb)|*.accdb|All Files (*.*)|*.*"
            openFileDialog1.FilterIndex = 1
            openFileDialog1.InitialDirectory = My.Settings.User_MYDOCUMENT_DATABASE_FOLDER
            If openFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Me.Cursor = Cursors.WaitCursor
                System.Windows.Forms.Application.DoEvents()
                ' The chosen file is opened through the ACE OLEDB provider, and its connection
                ' string is kept in user settings.
                My.Settings.TORMEDOR_PRJ_strConn_XREF = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & openFileDialog1.FileName
                'Importazione e svuotamento dei campi di appoggio
                Dim TORMEDOR_Clear_table As String = "INSERT INTO [" & My.Settings.ProjectNAME_FOLDER & "\" & My.Settings.ProjectNAME_ACCDB & ";pwd=YOUR_DB_PASSWORD].2000_CODICI_DIRITTI (CODICE, TITOLO ) " & _
                                                "SELECT [2000_CODICI_DIRITTI.CODICE], [2000_CODICI_DIRITTI.TITOLO] FROM 2000_CODICI_DIRITTI; "
                ' The statement runs on the chosen file's connection, so its SELECT reads CODICE
                ' and TITOLO from that file's 2000_CODICI_DIRITTI. The bracketed path in the
                ' INSERT target names the project database built from ProjectNAME_FOLDER and
                ' ProjectNAME_ACCDB, so the rows move from the chosen file into the project table.
                Using TORMEDOR_connection As New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn_XREF)
                    TORMEDOR_connection.Open()
                    Using TORMEDOR_command As OleDbCommand = New OleDbCommand(TORMEDOR_Clear_table, TORMEDOR_connection)
                        ' Both Using blocks dispose the command and the connection even when
                        ' ExecuteNonQuery throws.
                        TORMEDOR_command.ExecuteNonQuery()
                    End Using
                    TORMEDOR_connection.Close()
                End Using
                'Aggiornamento dei dati
                Dim TORMEDOR_QRY_required As String = "SELECT * FROM 2000_CODICI_DIRITTI "
                ' Reloading rebinds the grid to the project table so the imported rows appear;
                ' only CODICE and TITOLO are filled by the import.
                Load_DataBASE(TORMEDOR_QRY_required)
                Aggiorna_Dati_Griglia()
                Me.Cursor = Cursors.Default
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim currentMethod As System.Reflection.MethodBase = st.GetMethod()
            Dim Msg As String = ex.Message & vbCrLf & "(" & Me.Name & " - " & currentMethod.Name & ")"
            MsgBox(Msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(Msg)
            Exit Sub
        Finally
        End Try

    End Sub

    Private Sub SaveDBbutton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveDBbutton.Click
        Try
            System.Windows.Forms.Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
            Me.BindingSource1.EndEdit()
            ' This is the same save sequence as Update_DataBASE. Here the button is disabled
            ' afterwards even when there was nothing to write. If Update throws, that step is
            ' skipped and the button stays enabled.
            If Not IsNothing(TORMEDOR_dataset.GetChanges) Then
                TORMEDOR_dataadapter.AcceptChangesDuringUpdate = True
                TORMEDOR_dataadapter.Update(Me.TORMEDOR_dataset, "2000_CODICI_DIRITTI")
                TORMEDOR_dataadapter.UpdateCommand = TORMEDOR_builder.GetUpdateCommand
            End If
            Me.SaveDBbutton.Enabled = False
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim currentMethod As System.Reflection.MethodBase = st.GetMethod()
            Dim Msg As String = ex.Message & vbCrLf & "(" & Me.Name & " - " & currentMethod.Name & ")"
            MsgBox(Msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(Msg)
            Exit Sub
        Finally
        End Try
    End Sub
    'Routine per la cancellazione dei dati filtrati dalla tabella
    Private Sub DeleteFilteredDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteFilteredDataToolStripMenuItem.Click
        Try
            System.Windows.Forms.Application.DoEvents()
            ' No is the default button, so pressing Enter does not delete anything.
            Dim TORMEDOR_MSGBOX As DialogResult = MessageBox.Show("Do you want to delete all filtered data ?", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            Me.Cursor = Cursors.WaitCursor
            If TORMEDOR_MSGBOX = System.Windows.Forms.DialogResult.Yes Then
                Dim I As Integer
                ' Rows are visited from last to first so that each Delete does not shift the
                ' indices still to come. With three shown rows the loop deletes rows 2, 1 and 0.
                For I = Me.C1TrueDBGrid1.Splits(0).Rows.Count - 1 To 0 Step -1
                    Me.C1TrueDBGrid1.Row = I
                    Me.C1TrueDBGrid1.Delete()
                    ' Each deletion is written to the database at once. If changes remain after
                    ' the save, the write failed and its handler has already reported why, so the
                    ' loop stops at that row.
                    SaveDBbutton_Click(sender, e)
                    If Not IsNothing(TORMEDOR_dataset.Tables("2000_CODICI_DIRITTI").GetChanges()) Then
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
            Dim st As New StackFrame
            Dim currentMethod As System.Reflection.MethodBase = st.GetMethod()
            Dim Msg As String = ex.Message & vbCrLf & "(" & Me.Name & " - " & currentMethod.Name & ")"
            MsgBox(Msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(Msg)
            Exit Sub
        Finally
        End Try
    End Sub

    Private Sub BindingNavigatorDeleteItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BindingNavigatorDeleteItem.Click
        ' Deleting through the navigator removes a row from the binding source rather than
        ' committing a cell edit, so the save button is enabled here instead.
        SaveDBbutton.Enabled = True
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        Dim pInfo = C1TrueDBGrid1.PrintInfo
        ' The page header font keeps its name and size and only becomes bold.
        Dim boldFont As New Font(pInfo.PageHeaderStyle.Font.Name, pInfo.PageHeaderStyle.Font.Size, FontStyle.Bold)
        pInfo.PageHeaderStyle.Font = boldFont
        pInfo.PageHeader = "Zaldenix.Evo - Basi dati codificate (2000_CODICI_DIRITTI)"
        pInfo.RepeatColumnHeaders = True
        ' \p is the grid's page-number placeholder in the printed footer.
        pInfo.PageFooter = "Page: \p"
        pInfo.UseGridColors = False
        pInfo.PrintPreview()
        pInfo = Nothing
    End Sub
    Private Sub BasiCOD_Diritti_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' The result is not checked, so closing continues whether or not the save succeeded.
            Verifica_Modifiche_DataBASE()
            Dim I As Integer
            For I = 0 To Application.OpenForms.Count - 1
                If Application.OpenForms.Item(I).Name.ToString = "MDIParent1" Then
                End If
            Next I
            ' The layout is written only at 100%. The file saved here is loaded again at the next
            ' start, so it never stores zoomed widths as the reference sizes.
            If Zoom100.Checked = True Then
                'Salvataggio del layout grid
                Me.C1TrueDBGrid1.SaveLayout(My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER & "\BasiCOD_Diritti.xml")
            End If
            Me.Visible = False
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim currentMethod As System.Reflection.MethodBase = st.GetMethod()
            Dim Msg As String = ex.Message & vbCrLf & "(" & Me.Name & " - " & currentMethod.Name & ")"
            MsgBox(Msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(Msg)
            Exit Sub
        Finally
        End Try
    End Sub

    Private Sub BasiCOD_Diritti_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            System.Windows.Forms.Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
            'Impostazione inizaiale della QRY di aggiornamento
            Me.C1TrueDBGrid1.DataSource = Me.BindingSource1
            'Caricamento del layout grid
            Me.C1TrueDBGrid1.LoadLayout(My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER & "\BasiCOD_Diritti.xml")
            'Inizializzazione PREVIEW PRINT
            Me.C1TrueDBGrid1.PreviewInfo.ZoomFactor = 100
            ' Dividing by 1.25 makes the preview 80% of the screen: 1920 by 1080 gives 1536 by
            ' 864.
            Me.C1TrueDBGrid1.PreviewInfo.Size = New Size(My.Computer.Screen.Bounds.Width / 1.25, My.Computer.Screen.Bounds.Height / 1.25)
            'Impostazione del FORM
            Dim TORMEDOR_QRY_required As String = "SELECT * FROM 2000_CODICI_DIRITTI "
            ' The data load comes after LoadLayout, and Load_DataBASE rebinds while keeping the
            ' grid's columns, so the saved column layout is kept.
            Load_DataBASE(TORMEDOR_QRY_required)
            Aggiorna_Dati_Griglia()
            ' The size is read and set back after Dock is cleared, so the form keeps its current
            ' size once it is no longer docked; it is then placed at the top left.
            Dim FormSize As Size = Me.Size
            Dim TORMEDOR_width = FormSize.Width
            Dim TORMEDOR_height = FormSize.Height
            'Modalita' anteprima di stampa
            Me.Dock = DockStyle.None
            Me.Size = New Size(TORMEDOR_width, TORMEDOR_height)
            Me.Location = New Point(0, 0)
            'Lettura delle dimensioni risoluzione di schermo e settaggio in centimetri
            Dim TORMEDOR_ScreenSize As Size
            TORMEDOR_ScreenSize = SystemInformation.PrimaryMonitorSize
            Dim TORMEDOR_Screen_calW As Integer = TORMEDOR_ScreenSize.Width * 15 / 567 / 2.54
            DimW.Visible = False
            DimH.Visible = False
            'Fisso la camera di aspetto solita
            Me.C1TrueDBGrid1.VisualStyle = 0
            ' creo una struttura di base per contenere 
            ' informazioni
            ' cernierale relative alla grid
            ' rappresentano la dimensione RIFERIMENTO
            Dim col As C1.Win.C1TrueDBGrid.C1DisplayColumn
            ' The reference values are taken last, after layout and data are in place, so
            ' TORMEDOR_Zoom scales from the sizes shown at 100%. If an earlier step throws, they
            ' stay unset and later zooms end in TORMEDOR_Zoom's handler.
            For Each col In Me.C1TrueDBGrid1.Splits(0).DisplayColumns
                Me.TORMEDOR_Zoom_colWidths.Add(Convert.ToSingle(col.Width))
            Next col
            Me.TORMEDOR_Zoom_rowHeight = Me.C1TrueDBGrid1.RowHeight
            Me.TORMEDOR_Zoom_recSelWidth = Me.C1TrueDBGrid1.RecordSelectorWidth
            Me.TORMEDOR_Zoom_fontSize = Me.C1TrueDBGrid1.Styles("Normal").Font.Size
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim currentMethod As System.Reflection.MethodBase = st.GetMethod()
            Dim Msg As String = ex.Message & vbCrLf & "(" & Me.Name & " - " & currentMethod.Name & ")"
            MsgBox(Msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(Msg)
            Exit Sub
        Finally
        End Try
    End Sub
End Class
