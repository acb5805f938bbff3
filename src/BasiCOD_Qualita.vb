' Shows one table of quality codes in an editable grid, writes grid edits back to the database,
' and adds search, filtering, zoom, printing, export, bulk delete and import from another database
' file. Every data view goes through Load_DataBASE, which replaces the shared dataset, adapter and
' command builder and rebinds the grid. The save paths (Update_DataBASE,
' Verifica_Modifiche_DataBASE, SaveDBbutton_Click) push pending rows back through that same
' adapter. Any handler that reloads first asks Verifica_Modifiche_DataBASE, because a reload drops
' unsaved edits. Zoom scales grid sizes from baselines captured once in the Load handler.
Imports System.Data
Imports System.Data.OleDb
Imports System
Imports System.Exception
Imports System.Math

Public Class BasiCOD_Qualita
    ''' <summary>
    ''' Connection, adapter, dataset and builder shared by every load and save. Load_DataBASE
    ''' replaces all of them together, so they always describe the query currently shown. Every save
    ''' path needs at least one successful load first; until then the dataset is Nothing and the
    ''' resulting error is caught and shown as a message.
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


    'Load_DataBASE -> per aggiornamento, uscita e chiusura del programma, passa da lui.......
    Public Sub Load_DataBASE(ByVal QRY_STRING As String)


        ' Runs the given SELECT, fills a new dataset table named 2000_CODICI_QUALITA and binds the
        ' grid to it. The query is also stored in the user settings as the last query. Every view
        ' change in this form reaches the grid through here, including the full list, searches,
        ' import and the used-codes list.
        Try
            'Salvo nel Setting --------------------------------------------
            My.Settings.BGA_LastQRY = QRY_STRING
            'Dichiaro Variabili ----------------------------------------------------
            Dim QRY_STRING_myQUERY As String = QRY_STRING
            'Inizializzo oggetti database di AdoNET --------------------------------
            BGA_connection = New System.Data.OleDb.OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection.Open()

            'Associo dataset al dataadapter per colmare tale dataset ----------------
            Dim new_dataset As DataSet = New DataSet
            Dim new_dataadapter As OleDbDataAdapter = New OleDbDataAdapter(QRY_STRING_myQUERY, BGA_connection)
            ' The builder is attached to this adapter so that a later Update can derive INSERT,
            ' UPDATE and DELETE statements from the SELECT just run.
            Dim new_builder As OleDbCommandBuilder = New OleDbCommandBuilder(new_dataadapter)
            ' The table name given here must match the name passed to Update and to DataMember, or
            ' saves and binding would use a different table.
            new_dataadapter.Fill(new_dataset, "2000_CODICI_QUALITA")
            ' These assignments run only after Fill succeeds. If the query fails, the shared
            ' fields and the grid keep the previous data.
            BGA_dataset = new_dataset
            BGA_dataadapter = new_dataadapter
            BGA_builder = new_builder
            'Agisco sul datasource -------------------------------------------------
            BindingSource1.DataSource = BGA_dataset
            BindingSource1.DataMember = "2000_CODICI_QUALITA"
            C1TrueDBGrid1.DataSource = BindingSource1
            C1TrueDBGrid1.SetDataBinding(BindingSource1, "2000_CODICI_QUALITA", True)
            'Chiudo la connessione --------------------------------------------------
            BGA_connection.Close()

        Catch ex As Exception
            ' A failed Open or Fill still closes the connection before the error message is shown.
            If BGA_connection IsNot Nothing Then BGA_connection.Close()
            Me.Cursor = Cursors.Default
            ' A new StackFrame describes the method running this line, so the message names the
            ' handler that failed and is also copied to the clipboard.
            Dim st As New StackFrame
            Dim BGA_STR_message As String = ex.Message & Chr(13) + Chr(10) & "(" & Me.Name & " - " & st.GetMethod.Name & ")"
            MsgBox(BGA_STR_message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "RalreNo  error information ...")
            Clipboard.Clear()
            Clipboard.SetText(BGA_STR_message)
        End Try

    End Sub
    'Aggiorna_Dati_Griglia -------------------------------------------------------------------------------------
    Public Sub Aggiorna_Dati_Griglia()


        ' Mirrors the current cell into the ribbon. The button shows the cell text, and the labels
        ' show 1-based row and column numbers. For example, grid Row 0 and Col 2 give "Row 1" and
        ' "Col 3".
        Try

            'Aggiorna dati ---------------------------------------
            RibbonButton1.Text = C1TrueDBGrid1.Item(C1TrueDBGrid1.Row, C1TrueDBGrid1.Col).ToString
            RibbonLabel1.Text = "Row " & C1TrueDBGrid1.Row + 1
            RibbonLabel2.Text = "Col " & C1TrueDBGrid1.Col + 1
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim BGA_STR_message As String = ex.Message & Chr(13) + Chr(10) & "(" & Me.Name & " - " & st.GetMethod.Name & ")"
            MsgBox(BGA_STR_message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(BGA_STR_message)
        End Try

    End Sub
    'Update_DataBASE -------------------------------------------------------------------------------------------
    Public Sub Update_DataBASE()

        'Richiamata da testo_cerca_RIGa , ogni unfit ....
        Try


            ' Writes pending dataset changes to the database without asking the user.
            System.Windows.Forms.Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
            ' Without EndEdit, a cell still being edited would be missing from GetChanges and
            ' would not be saved.
            BindingSource1.EndEdit()
            'Aggiorno effettivamente il database solo se vi sono state modifiche ----------------
            If Not IsNothing(BGA_dataset.GetChanges()) Then
                ' With this set, each row that is written successfully is marked unchanged, so the
                ' next save does not send it again.
                BGA_dataadapter.AcceptChangesDuringUpdate = True
                BGA_dataadapter.Update(BGA_dataset, "2000_CODICI_QUALITA")
                BGA_dataadapter.UpdateCommand = BGA_builder.GetUpdateCommand()

            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim BGA_STR_message As String = ex.Message & Chr(13) + Chr(10) & "(" & Me.Name & " - " & st.GetMethod.Name & ")"
            MsgBox(BGA_STR_message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(BGA_STR_message)
        End Try

    End Sub
    'Verifica_Modifiche_DataBASE -------------------------------------------------------------------------------
    Public Function Verifica_Modifiche_DataBASE() As Boolean


        ' Asks whether to save only when the dataset has pending changes. It returns True after
        ' Yes, after No, or when nothing changed, and False only when an error occurs. Callers
        ' stop on False. After No, the changes stay in memory until a following Load_DataBASE
        ' replaces the dataset, which drops them.
        Try


            System.Windows.Forms.Application.DoEvents()
            BindingSource1.EndEdit()
            'Aggiorno effettivamente il database solo se vi sono state modifiche ----------------
            If Not IsNothing(BGA_dataset.GetChanges()) Then
                Dim BGA_Message As DialogResult
                ' Button1 (Yes) is the default button, so pressing Enter saves.
                BGA_Message = MessageBox.Show("The database has been modified, do you want to save it ? ", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                If BGA_Message = System.Windows.Forms.DialogResult.Yes Then
                    BGA_dataadapter.AcceptChangesDuringUpdate = True
                    BGA_dataadapter.Update(BGA_dataset, "2000_CODICI_QUALITA")
                    BGA_dataadapter.UpdateCommand = BGA_builder.GetUpdateCommand()
                End If
            End If
            Return True
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim BGA_STR_message As String = ex.Message & Chr(13) + Chr(10) & "(" & Me.Name & " - " & st.GetMethod.Name & ")"
            MsgBox(BGA_STR_message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(BGA_STR_message)
            Return False
        End Try

    End Function

    'Evento di puntamento Drag and Drop -----------------------------------------------------------------------------------------------
    Private Sub BasiCOD_Diritti_DragOver(sender As Object, e As DragEventArgs) Handles Me.DragOver

    End Sub

#Region "Zoom"
    ''' <summary>
    ''' Unzoomed grid sizes captured at the end of the Load handler. Every zoom level is computed
    ''' from these, never from the current sizes, so zooming is not cumulative.
    ''' </summary>
    Dim BGA_Zoom_rowHeight As Integer
    Dim BGA_Zoom_recSelWidth As Integer
    Dim BGA_Zoom_fontSize As Single
    Dim BGA_Zoom_colWidths As New ArrayList
    'Procedura generale -----------------------------------------------
    Private Sub BGA_Zoom(ByVal pcnt As Single)
        ' Scales row height, record selector width, font size and each display column width by
        ' pcnt. For example, a baseline row height of 20 gives 30 at 1.5 and 20 again at 1.
        Try
            'Set zoomed values 
            C1TrueDBGrid1.RowHeight = BGA_Zoom_rowHeight * pcnt
            C1TrueDBGrid1.RecordSelectorWidth = BGA_Zoom_recSelWidth * pcnt
            C1TrueDBGrid1.Styles("Normal").Font = New Font(C1TrueDBGrid1.Styles("Normal").Font.FontFamily, BGA_Zoom_fontSize * pcnt)
            Dim c As Integer
            ' Column widths are matched by position, so this relies on the display columns being
            ' in the order captured at load.
            For c = 0 To C1TrueDBGrid1.Splits(0).DisplayColumns.Count - 1
                C1TrueDBGrid1.Splits(0).DisplayColumns(c).Width = CSng(BGA_Zoom_colWidths(c)) * pcnt
            Next


        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim BGA_STR_message As String = ex.Message & Chr(13) + Chr(10) & "(" & Me.Name & " - " & st.GetMethod.Name & ")"
            MsgBox(BGA_STR_message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(BGA_STR_message)
        End Try

    End Sub
    Private Sub Zoom50_Click(sender As Object, e As EventArgs) Handles Zoom50.Click

        Try
            ' Each zoom handler checks its own item and unchecks the other eight, so at most one
            ' zoom level shows as checked.
            Zoom50.Checked = True : Zoom60.Checked = False : Zoom70.Checked = False : Zoom80.Checked = False : Zoom90.Checked = False : Zoom100.Checked = False : Zoom120.Checked = False : Zoom150.Checked = False : Zoom200.Checked = False
            BGA_Zoom(0.5)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim errStr As String
            errStr = ex.Message
            Clipboard.Clear()
            Clipboard.SetText(errStr)
            MsgBox(errStr, MsgBoxStyle.Exclamation)
        End Try

    End Sub
    Private Sub Zoom60_Click(sender As Object, e As EventArgs) Handles Zoom60.Click

        Try
            Zoom50.Checked = False : Zoom60.Checked = True : Zoom70.Checked = False : Zoom80.Checked = False : Zoom90.Checked = False : Zoom100.Checked = False : Zoom120.Checked = False : Zoom150.Checked = False : Zoom200.Checked = False
            BGA_Zoom(0.6)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim errStr As String
            errStr = ex.Message
            Clipboard.Clear()
            Clipboard.SetText(errStr)
            MsgBox(errStr, MsgBoxStyle.Exclamation)
        End Try

    End Sub
    Private Sub Zoom70_Click(sender As Object, e As EventArgs) Handles Zoom70.Click

        Try
            Zoom50.Checked = False : Zoom60.Checked = False : Zoom70.Checked = True : Zoom80.Checked = False : Zoom90.Checked = False : Zoom100.Checked = False : Zoom120.Checked = False : Zoom150.Checked = False : Zoom200.Checked = False
            BGA_Zoom(0.7)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim errStr As String
            errStr = ex.Message
            Clipboard.Clear()
            Clipboard.SetText(errStr)
            MsgBox(errStr, MsgBoxStyle.Exclamation)
        End Try

    End Sub
    Private Sub Zoom80_Click(sender As Object, e As EventArgs) Handles Zoom80.Click

        Try
            Zoom50.Checked = False : Zoom60.Checked = False : Zoom70.Checked = False : Zoom80.Checked = True : Zoom90.Checked = False : Zoom100.Checked = False : Zoom120.Checked = False : Zoom150.Checked = False : Zoom200.Checked = False
            BGA_Zoom(0.8)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim errStr As String
            errStr = ex.Message
            Clipboard.Clear()
            Clipboard.SetText(errStr)
            MsgBox(errStr, MsgBoxStyle.Exclamation)
        End Try

    End Sub
    Private Sub Zoom90_Click(sender As Object, e As EventArgs) Handles Zoom90.Click

        Try
            Zoom50.Checked = False : Zoom60.Checked = False : Zoom70.Checked = False : Zoom80.Checked = False : Zoom90.Checked = True : Zoom100.Checked = False : Zoom120.Checked = False : Zoom150.Checked = False : Zoom200.Checked = False
            BGA_Zoom(0.9)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim errStr As String
            errStr = ex.Message
            Clipboard.Clear()
            Clipboard.SetText(errStr)
            MsgBox(errStr, MsgBoxStyle.Exclamation)
        End Try

    End Sub
    Private Sub Zoom100_Click(sender As Object, e As EventArgs) Handles Zoom100.Click

        Try
            Zoom50.Checked = False : Zoom60.Checked = False : Zoom70.Checked = False : Zoom80.Checked = False : Zoom90.Checked = False : Zoom100.Checked = True : Zoom120.Checked = False : Zoom150.Checked = False : Zoom200.Checked = False
            ' A factor of 1 restores the captured baselines exactly. The close handler saves the
            ' grid layout only while this item is checked.
            BGA_Zoom(1)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim errStr As String
            errStr = ex.Message
            Clipboard.Clear()
            Clipboard.SetText(errStr)
            MsgBox(errStr, MsgBoxStyle.Exclamation)
        End Try

    End Sub
    Private Sub Zoom120_Click(sender As Object, e As EventArgs) Handles Zoom120.Click

        Try
            Zoom50.Checked = False : Zoom60.Checked = False : Zoom70.Checked = False : Zoom80.Checked = False : Zoom90.Checked = False : Zoom100.Checked = False : Zoom120.Checked = True : Zoom150.Checked = False : Zoom200.Checked = False
            BGA_Zoom(1.2)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim errStr As String
            errStr = ex.Message
            Clipboard.Clear()
            Clipboard.SetText(errStr)
            MsgBox(errStr, MsgBoxStyle.Exclamation)
        End Try

    End Sub
    Private Sub Zoom150_Click(sender As Object, e As EventArgs) Handles Zoom150.Click

        Try
            Zoom50.Checked = False : Zoom60.Checked = False : Zoom70.Checked = False : Zoom80.Checked = False : Zoom90.Checked = False : Zoom100.Checked = False : Zoom120.Checked = False : Zoom150.Checked = True : Zoom200.Checked = False
            BGA_Zoom(1.5)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim errStr As String
            errStr = ex.Message
            Clipboard.Clear()
            Clipboard.SetText(errStr)
            MsgBox(errStr, MsgBoxStyle.Exclamation)
        End Try

    End Sub
    Private Sub Zoom200_Click(sender As Object, e As EventArgs) Handles Zoom200.Click

        Try
            Zoom50.Checked = False : Zoom60.Checked = False : Zoom70.Checked = False : Zoom80.Checked = False : Zoom90.Checked = False : Zoom100.Checked = False : Zoom120.Checked = False : Zoom150.Checked = False : Zoom200.Checked = True
            ' Example: a baseline font of 9 points becomes 18 points.
            BGA_Zoom(2)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim errStr As String
            errStr = ex.Message
            Clipboard.Clear()
            Clipboard.SetText(errStr)
            MsgBox(errStr, MsgBoxStyle.Exclamation)
        End Try

    End Sub
#End Region

    'Tool bar ------------------------------------------------------------------------------------------------------------------
    Private Sub ViewAllToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewAllToolStripMenuItem.Click

        ' Clears every column filter and reloads the whole table. Unsaved changes are offered for
        ' saving first, because the reload discards them.
        Try
            ' False here means the save check itself failed, so the current data is left as it is.
            If Not Verifica_Modifiche_DataBASE() Then Exit Sub
            Dim QRY_STRING As String
            Dim x As New Integer
            System.Windows.Forms.Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
            ' Both the filter text and its applied flag are reset, so no stale filter stays active
            ' on the new data.
            For x = 0 To C1TrueDBGrid1.Columns.Count - 1
                C1TrueDBGrid1.Columns(x).FilterText = ""
                C1TrueDBGrid1.Columns(x).FilterApplyText = False
            Next x
            'Aggiorno la query 
            QRY_STRING = "SELECT * FROM 2000_CODICI_QUALITA "
            Load_DataBASE(QRY_STRING)
            Me.Cursor = Cursors.Default
        Catch ex As Exception

        End Try
    End Sub
    Private Sub ColumnFilterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ColumnFilterToolStripMenuItem.Click

        ' Toggles the filter dropdowns with multi-select on or off for all grid columns, based on
        ' the current check state of the menu item.
        Try
            Dim x As New Integer
            Dim Filtro As Boolean = Not ColumnFilterToolStripMenuItem.Checked ' read once: every column gets the same setting
            ' The menu check is set inside the loop, so with zero columns the check state does not
            ' change.
            For x = 0 To C1TrueDBGrid1.Columns.Count - 1
                If Filtro Then
                    C1TrueDBGrid1.Columns(x).FilterDropdown = True
                    C1TrueDBGrid1.Columns(x).FilterMultiSelect = True
                    ColumnFilterToolStripMenuItem.Checked = True
                Else

                    C1TrueDBGrid1.Columns(x).FilterDropdown = False
                    C1TrueDBGrid1.Columns(x).FilterMultiSelect = False
                    ColumnFilterToolStripMenuItem.Checked = False
                End If
            Next x
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim BGA_STR_message As String = ex.Message & Chr(13) + Chr(10) & "(" & Me.Name & " - " & st.GetMethod.Name & ")"
            MsgBox(BGA_STR_message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(BGA_STR_message)
        End Try

    End Sub
    Private Sub ExportDataToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExportDataToolStripMenuItem.Click
        Try

            ' Export is delegated to the grid and uses the rows the grid currently holds.
            C1TrueDBGrid1.ExportTo()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim BGA_STR_message As String = ex.Message & Chr(13) + Chr(10) & "(" & Me.Name & " - " & st.GetMethod.Name & ")"
            MsgBox(BGA_STR_message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(BGA_STR_message)
        End Try

    End Sub
    Private Sub ToolStripButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click

        Try
            ' Closing raises FormClosed, which offers to save pending changes and stores the
            ' layout.
            Me.Close()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim BGA_STR_message As String = ex.Message & Chr(13) + Chr(10) & "(" & Me.Name & " - " & st.GetMethod.Name & ")"
            MsgBox(BGA_STR_message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(BGA_STR_message)
        End Try

    End Sub

    Private Sub C1TrueDBGrid1_BeforeColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles C1TrueDBGrid1.BeforeColUpdate
        'Evento che segnala variazioni rispetto DB --------------------------------------------------------------
        Try
            ' Fires before a cell edit is committed, so any cell edit enables saving until
            ' SaveDBbutton_Click succeeds.
            SaveDBbutton.Enabled = True

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim BGA_STR_message As String = ex.Message & Chr(13) + Chr(10) & "(" & Me.Name & " - " & st.GetMethod.Name & ")"
            MsgBox(BGA_STR_message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(BGA_STR_message)
        End Try

    End Sub
    Private Sub C1TrueDBGrid1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Click

    End Sub
    Private Sub C1TrueDBGrid1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyDown
        'Introduco Cerca Riga in corso --------------------------------------------------
        Dim BGA_SearchText As String
        Dim BGA_DataBaseText As String
        Dim QRY_STRING As String
        Dim BGA_contatorefunzioni As String

        Try

            'Ricerca sequenziale nella riga in corso .....
            If e.Alt = False And e.KeyCode = Keys.F3 Then
                If Not Verifica_Modifiche_DataBASE() Then Exit Sub
                ' The current cell value is the InputBox default, and the column's DataField
                ' becomes the SQL column name.
                BGA_DataBaseText = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).Value.ToString
                BGA_contatorefunzioni = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).DataField.ToString
                BGA_SearchText = InputBox("Enter text to search for in the current field." & vbCr & vbLf & _
                                           vbCr & vbLf & _
                                           "Note: the use of the character '*' is allowed for partial selections: it allows all the characters between one or two parts of a searched text string to be omitted." & vbCr & vbLf & _
                                              vbCr & vbLf & _
                                           "Digit a single asterisk to reorder the entire table according to the current field." & vbCr & vbLf & _
                                           vbCr & vbLf _
                                           , "Zaldenix Info", BGA_DataBaseText)
                ' '*' becomes the SQL LIKE wildcard '%'. For example, "AB*" becomes "AB%", and a
                ' lone "*" becomes "%", which matches every row, so the result is the whole table
                ' sorted by the current field.
                BGA_SearchText = Replace(BGA_SearchText, "*", "%")
                ' Doubling single quotes keeps a typed quote inside the SQL string literal. For
                ' example, D'AB becomes D''AB.
                BGA_SearchText = Replace(BGA_SearchText, "'", "''")
                ' When the box returns no text, the search stops before any query is built.
                If BGA_SearchText = Nothing Then Exit Sub
                Me.Cursor = Cursors.WaitCursor
                ' For example, field CODICE with text "A*" gives: SELECT * FROM
                ' 2000_CODICI_QUALITA WHERE [2000_CODICI_QUALITA.CODICE] Like 'A%' ORDER BY
                ' CODICE.
                QRY_STRING = "SELECT * FROM 2000_CODICI_QUALITA WHERE [2000_CODICI_QUALITA." & BGA_contatorefunzioni & "] Like '" & BGA_SearchText & "' ORDER BY " & BGA_contatorefunzioni
                Load_DataBASE(QRY_STRING)
                Update_DataBASE()
                Aggiorna_Dati_Griglia()
                Me.Cursor = Cursors.Default

            End If
            ' F4 without Alt applies the same pattern to every grid column joined with OR, and
            ' still sorts by the current column.
            If e.Alt = False And e.KeyCode = Keys.F4 Then
                If Not Verifica_Modifiche_DataBASE() Then Exit Sub
                BGA_DataBaseText = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).Value.ToString
                BGA_contatorefunzioni = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).DataField.ToString
                BGA_SearchText = InputBox("Enter text to search for all in the fields of table current ." & vbCr & vbLf & _
                                           vbCr & vbLf & _
                                           "Note: the use of the character '*' is allowed for partial selections: it allows all the characters between one or two parts of a searched text string to be omitted." & vbCr & vbLf & _
                                              vbCr & vbLf & _
                                           "Digit a single asterisk to reorder the entire table according to the current field." & vbCr & vbLf & _
                                           vbCr & vbLf _
                                           , "Zaldenix Info", BGA_DataBaseText)
                BGA_SearchText = Replace(BGA_SearchText, "*", "%")
                BGA_SearchText = Replace(BGA_SearchText, "'", "''")
                If BGA_SearchText = Nothing Then Exit Sub
                Dim BGA_sql As String ' Create an SQL string
                BGA_sql = "SELECT * FROM 2000_CODICI_QUALITA "
                BGA_sql = BGA_sql & "WHERE "

                Dim BGA_SQL_Servizio As String = Nothing
                Dim kk As Integer
                ' Every column except the last gets a trailing OR. With columns CODICE and QUALITA
                ' and text X, the condition is "[2000_CODICI_QUALITA.CODICE] LIKE 'X' OR
                ' [2000_CODICI_QUALITA.QUALITA] LIKE 'X' ".
                For kk = 0 To C1TrueDBGrid1.Columns.Count - 1
                    If kk = C1TrueDBGrid1.Columns.Count - 1 Then
                        BGA_SQL_Servizio = BGA_SQL_Servizio & "[2000_CODICI_QUALITA." & C1TrueDBGrid1.Columns(kk).DataField.ToString & "] " & "LIKE '" & BGA_SearchText & "' "
                    Else
                        BGA_SQL_Servizio = BGA_SQL_Servizio & "[2000_CODICI_QUALITA." & C1TrueDBGrid1.Columns(kk).DataField.ToString & "] " & "LIKE '" & BGA_SearchText & "' OR "
                    End If
                Next
                ' The WHERE text built above already ends with a space, so ORDER BY can be
                ' appended directly.
                BGA_sql = BGA_sql & BGA_SQL_Servizio & "ORDER BY " & BGA_contatorefunzioni
                Load_DataBASE(BGA_sql)
                Update_DataBASE()
                Aggiorna_Dati_Griglia()


            End If


        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim BGA_STR_message As String = ex.Message & Chr(13) + Chr(10) & "(" & Me.Name & " - " & st.GetMethod.Name & ")"
            MsgBox(BGA_STR_message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(BGA_STR_message)
        End Try

    End Sub
    Private Sub C1TrueDBGrid1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyUp


        Try


            ' Only navigation keys refresh the ribbon, because only they can move the current cell
            ' without a mouse click.
            If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up Or e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.PageDown Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then
                Aggiorna_Dati_Griglia()

            End If


        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim BGA_STR_message As String = ex.Message & Chr(13) + Chr(10) & "(" & Me.Name & " - " & st.GetMethod.Name & ")"
            MsgBox(BGA_STR_message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(BGA_STR_message)
        End Try

    End Sub
    Private Sub C1TrueDBGrid1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles C1TrueDBGrid1.MouseClick


        Try
            ' A click can move the current cell, so the ribbon is refreshed to show it.
            Aggiorna_Dati_Griglia()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim BGA_STR_message As String = ex.Message & Chr(13) + Chr(10) & "(" & Me.Name & " - " & st.GetMethod.Name & ")"
            MsgBox(BGA_STR_message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(BGA_STR_message)
        End Try

    End Sub

    Private Sub RibbonButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RibbonButton1.Click

        ' Copies the cell text that Aggiorna_Dati_Griglia placed on this button.
        Clipboard.Clear()
        Clipboard.SetText(RibbonButton1.Text)

    End Sub
    'importa base dati XREF access
    Private Sub ImportFromXREFToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportFromXREFToolStripMenuItem.Click
        ' Imports quality codes from a chosen database file into this project's table. Import is
        ' allowed only while the grid shows no rows.
        Dim res As New DialogResult
        Try

            'test sulla presenza dati... ------------------------------------------------------------
            If C1TrueDBGrid1.Splits(0).Rows.Count - 1 <> -1 Then
                MsgBox("Importazione possibile solo con base dati vuota ...", MsgBoxStyle.Exclamation, "Zaldenix Info")
                Exit Sub
            End If

            'apro open dialog -----------------------------------------------------------------------
            Dim openFileDialog1 As New System.Windows.Forms.OpenFileDialog
            openFileDialog1.RestoreDirectory = True
            openFileDialog1.AddExtension = True
            openFileDialog1.ValidateNames = True
            openFileDialog1.ShowHelp = True
            openFileDialog1.DefaultExt = "accdb"
            openFileDialog1.FileName = "" & ""
            openFileDialog1.Title = "Open Microsoft database"
            openFileDialog1.Filter = "Microsoft db (*.accdb)|*.accdb|" & "All Files (*.*)|*.*"
            openFileDialog1.FilterIndex = 1
            ' The dialog opens in the database folder stored in the user settings and returns to
            ' the previous directory afterwards.
            openFileDialog1.InitialDirectory = My.Settings.User_MYDOCUMENT_DATABASE_FOLDER
            res = openFileDialog1.ShowDialog(Me)


            If res = Windows.Forms.DialogResult.OK Then

                Me.Cursor = Cursors.WaitCursor
                System.Windows.Forms.Application.DoEvents()

                ' The connection string to the chosen file is kept in settings, and the connection
                ' below is built from it.
                My.Settings.BGA_PRJ_strConn_XREF = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & openFileDialog1.FileName
                'Esegue cancellazione precedente inserimento --------------------------------------------------------------------------------------------
                Dim SQL As String = "INSERT INTO [" & My.Settings.ProjectNAME_FOLDER & "\" & My.Settings.ProjectNAME_ACCDB & ";pwd=DB_PASSWORD_PLACEHOLDER].2000_CODICI_QUALITA (CODICE, QUALITA ) SELECT [2000_CODICI_QUALITA.CODICE], [2000_CODICI_QUALITA.QUALITA] FROM 2000_CODICI_QUALITA; "
                'Open Connection and create command ----------------------------------------------------------------------------------------------------
                Dim connection As New OleDbConnection(My.Settings.BGA_PRJ_strConn_XREF)
                connection.Open()
                Try
                    ' The statement runs on the chosen file's connection. It reads that file's
                    ' 2000_CODICI_QUALITA and inserts CODICE and QUALITA into the same table of
                    ' the project database whose folder and file name come from the settings.
                    Dim command As New OleDbCommand(SQL, connection)
                    command.ExecuteNonQuery()
                Finally
                    ' Finally closes the connection even when the insert fails. The error then
                    ' reaches the outer Catch and the reload below is skipped.
                    connection.Close()
                End Try
                ' Only CODICE and QUALITA were inserted, so the other columns of the new rows are
                ' null. The clear handler sets the six amount columns to '0' before the reload.
                ClearToolStripMenuItem_Click(sender, e)
                'Aggiorno la query 
                Dim QRY_STRING As String = "SELECT * FROM 2000_CODICI_QUALITA "
                Load_DataBASE(QRY_STRING)
                Aggiorna_Dati_Griglia()
                Me.Cursor = Cursors.Default
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim BGA_STR_message As String = ex.Message & Chr(13) + Chr(10) & "(" & Me.Name & " - " & st.GetMethod.Name & ")"
            MsgBox(BGA_STR_message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(BGA_STR_message)
        End Try
    End Sub

    'EdTable save -----------------------------------------------------------------------------------------------------
    Private Sub SaveDBbutton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveDBbutton.Click
        'Aggiorna effettivamente il database solo se vi sono state modifiche ----------------
        Try

            ' Same save sequence as Update_DataBASE, but it also disables the save button.
            System.Windows.Forms.Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
            BindingSource1.EndEdit()
            If Not IsNothing(BGA_dataset.GetChanges()) Then
                BGA_dataadapter.AcceptChangesDuringUpdate = True
                BGA_dataadapter.Update(BGA_dataset, "2000_CODICI_QUALITA")
                BGA_dataadapter.UpdateCommand = BGA_builder.GetUpdateCommand()
            End If
            ' Reached only when the save did not throw, so after a failed save the button stays
            ' enabled and the changes stay pending.
            SaveDBbutton.Enabled = False
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim BGA_STR_message As String = ex.Message & Chr(13) + Chr(10) & "(" & Me.Name & " - " & st.GetMethod.Name & ")"
            MsgBox(BGA_STR_message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(BGA_STR_message)
        End Try
    End Sub

    'DeleteFilteredDataToolStripMenuItem ----------------------------------------------------------------------------------------------------
    Private Sub DeleteFilteredDataToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteFilteredDataToolStripMenuItem.Click

        Try

            'test sulla presenza dati... ------------------------------------------------------------
            System.Windows.Forms.Application.DoEvents()
            ' Button2 (No) is the default, so pressing Enter does not delete.
            Dim BGA_PREAVVISO As DialogResult = MessageBox.Show("Do you want to delete all filtered data ?", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            Me.Cursor = Cursors.WaitCursor
            If BGA_PREAVVISO = System.Windows.Forms.DialogResult.Yes Then
                ' The loop runs Rows.Count times, from the last row up. For example, 3 rows give Row
                ' values 2, 1 and 0. Each pass deletes and saves at once, so every deletion is
                ' written before the next.
                For BGA_Delete_ROW_Cycle As Integer = C1TrueDBGrid1.Splits(0).Rows.Count - 1 To 0 Step -1
                    C1TrueDBGrid1.Row = BGA_Delete_ROW_Cycle
                    C1TrueDBGrid1.Delete()
                    SaveDBbutton_Click(sender, e)
                    ' SaveDBbutton_Click catches its own errors, so a failed write shows up here
                    ' only as changes still pending. The loop then stops so no further rows are
                    ' deleted on top of an unsaved one.
                    If Not IsNothing(BGA_dataset.Tables("2000_CODICI_QUALITA").GetChanges()) Then
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                Next
                ' Refreshes the ribbon for whatever row is current once the grid is empty.
                Aggiorna_Dati_Griglia()
                Me.Cursor = Cursors.Default
                MsgBox("All data filtered deleted ... ", MsgBoxStyle.Information, "Zaldenix Info")
            End If
            ' Also resets the cursor when the user answers No, since the wait cursor was set
            ' before the answer was checked.
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim BGA_STR_message As String = ex.Message & Chr(13) + Chr(10) & "(" & Me.Name & " - " & st.GetMethod.Name & ")"
            MsgBox(BGA_STR_message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(BGA_STR_message)
        End Try

    End Sub
    ''' <summary>
    ''' Deleting through the navigator marks the data as changed, so the save button is enabled. The
    ''' row is written only by a later save.
    ''' </summary>
    Private Sub BindingNavigatorDeleteItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BindingNavigatorDeleteItem.Click
        'Evento che segnala variazioni rispetto DB --------------------------------------------------------------
        SaveDBbutton.Enabled = True
    End Sub

    ''' <summary>
    ''' Opens a print preview of the grid with a bold page header, column headers repeated on each
    ''' page and a page footer. Grid colors are not used in print.
    ''' </summary>
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        'Evento di stampa ----------------------------------------------------------------------------------------
        With C1TrueDBGrid1.PrintInfo
            'Set a header, and bold it.
            Dim txtFont As Font = New Font(.PageHeaderStyle.Font.Name, _
                                        .PageHeaderStyle.Font.Size, _
                                        FontStyle.Bold)
            ' A new Font is built from the current header font's name and size with Bold, because
            ' a Font's style cannot be changed in place.
            .PageHeaderStyle.Font = txtFont
            .PageHeader = "Zaldenix.Evo - Basi dati codificate (2000_CODICI_QUALITA)"
            .RepeatColumnHeaders = True
            .PageFooter = "Page: \p"
            .UseGridColors = False
            .PrintPreview()

        End With
    End Sub
    ''' <summary>
    ''' On close, offers to save pending changes, stores the grid layout and hides the form.
    ''' </summary>
    Private Sub BasiCOD_Qualita_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        'richiude form diviso
        Try

            ' The result is ignored: the form closes whether the user saves or not.
            Verifica_Modifiche_DataBASE()
            Dim I As Integer
            For I = 0 To System.Windows.Forms.Application.OpenForms.Count - 1
                If System.Windows.Forms.Application.OpenForms(I).Name.ToString = "MDIParent1" Then

                End If
            Next
            If Zoom100.Checked Then
                ' Saving only at 100% zoom keeps zoomed sizes out of the layout file. Otherwise
                ' the next Load would capture zoomed values as its baselines.
                C1TrueDBGrid1.SaveLayout(My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER & "\BasiCOD_Qualita.xml")
            End If
            Me.Visible = False
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim BGA_STR_message As String = ex.Message & Chr(13) + Chr(10) & "(" & Me.Name & " - " & st.GetMethod.Name & ")"
            MsgBox(BGA_STR_message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(BGA_STR_message)
        End Try

    End Sub
    ''' <summary>
    ''' Binds the grid, restores its saved layout, loads the full table and captures the zoom
    ''' baselines. The baselines must be captured after the layout is loaded so that 100% zoom
    ''' matches the saved layout.
    ''' </summary>
    Private Sub BasiCOD_Qualita_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim QRY_STRING As String
        Dim BGA_Form_Dimension_W As Integer
        Dim BGA_Form_Dimension_H As Integer
        Dim [dim] As New Integer


        Try


            System.Windows.Forms.Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
            ' Binding comes before LoadLayout so the layout is applied to a grid that is already
            ' attached to the BindingSource.
            C1TrueDBGrid1.DataSource = BindingSource1
            ' The layout file is the same one the close handler writes.
            C1TrueDBGrid1.LoadLayout(My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER & "\BasiCOD_Qualita.xml")
            C1TrueDBGrid1.PreviewInfo.ZoomFactor = 100
            ' The print preview window is four fifths of the screen. For example, a 1920 x 1080
            ' screen gives 1536 x 864.
            C1TrueDBGrid1.PreviewInfo.Size = New Size(My.Computer.Screen.Bounds.Width / 1.25, My.Computer.Screen.Bounds.Height / 1.25)


            'aggiorna datagrid con query da stringa sql -----------------------------------------------
            QRY_STRING = "SELECT * FROM 2000_CODICI_QUALITA "
            Load_DataBASE(QRY_STRING)
            Aggiorna_Dati_Griglia()

            'visualizza form ------------------------------------------------------------------------------------------------------------
            BGA_Form_Dimension_W = Me.Size.Width
            BGA_Form_Dimension_H = Me.Size.Height
            Me.Dock = DockStyle.None
            Me.Size = New Size(BGA_Form_Dimension_W, BGA_Form_Dimension_H)
            Me.Location = New Point(0, 0)

            [dim] = SystemInformation.PrimaryMonitorSize.Width * 15 / 567 / 2.54
            DimW.Visible = False
            DimH.Visible = False

            'Zoom - -------------------------------------------------------------------------------------------------------------
            C1TrueDBGrid1.VisualStyle = C1.Win.C1TrueDBGrid.VisualStyle.Custom 'IMPOSTA STILE GRIGLIA
            ' One width per display column, in display order, because BGA_Zoom reads the list by
            ' column index.
            For Each col As C1.Win.C1TrueDBGrid.C1DisplayColumn In C1TrueDBGrid1.Splits(0).DisplayColumns
                BGA_Zoom_colWidths.Add(CType(col.Width, Single))
            Next
            ' A second Load of this form instance would append a second set of widths after the
            ' first. BGA_Zoom reads only as many entries as there are display columns.
            BGA_Zoom_rowHeight = C1TrueDBGrid1.RowHeight
            BGA_Zoom_recSelWidth = C1TrueDBGrid1.RecordSelectorWidth
            BGA_Zoom_fontSize = C1TrueDBGrid1.Styles("Normal").Font.Size

            'chiudo cursore-----------
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim BGA_STR_message As String = ex.Message & Chr(13) + Chr(10) & "(" & Me.Name & " - " & st.GetMethod.Name & ")"
            MsgBox(BGA_STR_message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(BGA_STR_message)
        End Try

    End Sub
    ''' <summary>
    ''' Replaces nulls with '0' in six amount columns of the table, using one UPDATE per column,
    ''' each on its own connection. The statements run in order, and an error skips the ones after
    ''' it. The grid is not reloaded here; the import handler reloads after calling this.
    ''' </summary>
    Private Sub ClearToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ClearToolStripMenuItem.Click
        Try

            Dim SQL As String
            'Cambio cursore ---------------------------------------------------------------
            Me.Cursor = Cursors.WaitCursor
            'Opern Connection and create command ----------------------------------------------------------------------------------------------------
            SQL = "UPDATE 2000_CODICI_QUALITA SET 2000_CODICI_QUALITA.OCCUPARE_INDENNITABASEEUROMQ = '0' WHERE ((([2000_CODICI_QUALITA].OCCUPARE_INDENNITABASEEUROMQ) Is Null));"
            ' Only rows where the column Is Null are updated, so existing values are never
            ' overwritten and running this twice changes nothing more.
            Dim connection As New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            connection.Open()
            Dim command As New OleDbCommand(SQL, connection)
            command.ExecuteNonQuery()
            connection.Close()
            SQL = "UPDATE 2000_CODICI_QUALITA SET 2000_CODICI_QUALITA.ASSERVIRE_INDENNITABASEEUROMQ = '0' WHERE ((([2000_CODICI_QUALITA].ASSERVIRE_INDENNITABASEEUROMQ) Is Null));"
            connection = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            connection.Open()
            command = New OleDbCommand(SQL, connection)
            command.ExecuteNonQuery()
            connection.Close()

            SQL = "UPDATE 2000_CODICI_QUALITA SET 2000_CODICI_QUALITA.ESPROPRIARE_INDENNITABASEEUROMQ = '0' WHERE ((([2000_CODICI_QUALITA].ESPROPRIARE_INDENNITABASEEUROMQ) Is Null));"
            connection = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            connection.Open()
            command = New OleDbCommand(SQL, connection)
            command.ExecuteNonQuery()
            connection.Close()

            SQL = "UPDATE 2000_CODICI_QUALITA SET 2000_CODICI_QUALITA.IND_EXTRA1_INDENNITABASEEUROMQ = '0' WHERE ((([2000_CODICI_QUALITA].IND_EXTRA1_INDENNITABASEEUROMQ) Is Null));"
            connection = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            connection.Open()
            command = New OleDbCommand(SQL, connection)
            command.ExecuteNonQuery()
            connection.Close()

            SQL = "UPDATE 2000_CODICI_QUALITA SET 2000_CODICI_QUALITA.IND_EXTRA2_INDENNITABASEEUROMQ = '0' WHERE ((([2000_CODICI_QUALITA].IND_EXTRA2_INDENNITABASEEUROMQ) Is Null));"
            connection = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            connection.Open()
            command = New OleDbCommand(SQL, connection)
            command.ExecuteNonQuery()
            connection.Close()

            SQL = "UPDATE 2000_CODICI_QUALITA SET 2000_CODICI_QUALITA.IND_EXTRA3_INDENNITABASEEUROMQ = '0' WHERE ((([2000_CODICI_QUALITA].IND_EXTRA3_INDENNITABASEEUROMQ) Is Null));"
            connection = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            connection.Open()
            command = New OleDbCommand(SQL, connection)
            command.ExecuteNonQuery()
            connection.Close()

            'Cambio cursore ------------------------------------------------------------------------------------------------------------------
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim BGA_STR_message As String = ex.Message & Chr(13) + Chr(10) & "(" & Me.Name & " - " & st.GetMethod.Name & ")"
            MsgBox(BGA_STR_message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(BGA_STR_message)
        End Try
    End Sub

    Private Sub ToolStripButton4_Click(sender As Object, e As EventArgs) Handles ToolStripButton4.Click
        Try
            System.Windows.Forms.Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
            ' Lists only the quality codes used by parcels. The LEFT JOIN starts from
            ' ZALDENIX_DATI_PARTICELLE, so a parcel whose QUALITA matches no CODICE gives a row whose
            ' code columns are all null. DISTINCT folds every such row, and every repeated code,
            ' into one. For example, 40 parcels that use 3 codes plus some unmatched ones show 4
            ' rows.
            Dim QRY_STRING As String = "Select DISTINCT [2000_CODICI_QUALITA].* From ZALDENIX_DATI_PARTICELLE LEFT Join 2000_CODICI_QUALITA On ZALDENIX_DATI_PARTICELLE.QUALITA = [2000_CODICI_QUALITA].CODICE;"
            ' Because this goes through Load_DataBASE, the join query also becomes the last query
            ' stored in settings and is filled into the same table name as every other view.
            Load_DataBASE(QRY_STRING)
            Aggiorna_Dati_Griglia()


            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim BGA_STR_message As String = ex.Message & Chr(13) + Chr(10) & "(" & Me.Name & " - " & st.GetMethod.Name & ")"
            MsgBox(BGA_STR_message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(BGA_STR_message)

        End Try

    End Sub
End Class
