' Loads rows of the ZALDENIX_TECNICI table through an OLE DB adapter into a DataSet, shows them in
' a C1TrueDBGrid through BindingSource1, and writes edits back with the adapter's Update, which
' uses the commands generated by the OleDbCommandBuilder. The Load handler, the View All menu and
' the F3/F4 search keys each build a SELECT and pass it to Load_DataBASE, which replaces the
' dataset, adapter and builder fields together. Before a new query replaces the current rows,
' Verifica_Modifiche_DataBASE offers to save pending edits. The Load handler records the grid's
' starting sizes and BGA_Zoom scales those stored values, so switching between zoom levels never
' compounds. On close the grid layout is written to an XML file only at 100% zoom, and the Load
' handler reads that file back the next time the form opens.
Imports C1.Win.C1TrueDBGrid
Imports System.Data.OleDb
Imports System.Drawing.Image
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports System.IO.Ports
Imports Microsoft.Win32
Imports C1.C1Excel

''' <summary>
''' Shows the ZALDENIX_TECNICI table in a grid. Edits stay in an in-memory DataSet until an adapter
''' Update writes them back.
''' </summary>
Public Class ProDATI_Tecnici

#Region "Dichiarazione_Variabili"

    'Dichiarazione dell'oggetto per accedere al DATABASE
    Private BGA_connection As OleDbConnection
    ''' <summary>
    ''' Replaced by Load_DataBASE on every successful query, together with the dataset and builder,
    ''' so all three describe the same SELECT; each save path calls Update on this adapter.
    ''' </summary>
    Private BGA_dataadapter As OleDbDataAdapter
    Private BGA_dataset As DataSet
    Private BGA_builder As OleDbCommandBuilder

    'Dichiarazione dell'oggetto per accedere all'altro DATABASE
    Private BGA_connection_db2 As OleDbConnection
    Private BGA_dataadapter_db2 As OleDbDataAdapter
    Private BGA_dataset_db2 As DataSet
    Private BGA_builder_db2 As OleDbCommandBuilder

    'Dichiarazione dell'oggetto per la stampa e i Parametri per lo Zoom
    Private QRY_STRING_Order As String = Nothing

    ''' <summary>
    ''' Base sizes captured once by the Load handler after the saved layout is applied; BGA_Zoom
    ''' multiplies these, never the grid's current sizes, so going 150% and then 50% gives half the
    ''' base size, not three quarters.
    ''' </summary>
    Private BGA_Zoom_rowHeight As Integer
    Private BGA_Zoom_recSelWidth As Integer
    Private BGA_Zoom_fontSize As Single
    ''' <summary>
    ''' Holds one Single per display column of split 0, in the same index order that BGA_Zoom reads
    ''' them back.
    ''' </summary>
    Private BGA_Zoom_colWidths As New ArrayList

#End Region

#Region "Dichiarazione_Funzioni"

    ''' <summary>
    ''' Runs the given SELECT, keeps it in the settings as the last query, and rebinds the grid to
    ''' the new rows; the connection is opened only for the Fill and closed again before returning.
    ''' </summary>
    Public Sub Load_DataBASE(ByVal QRY_STRING As String)
        'Carica in memoria il contenuto del DATABASE utilizzando una stringa QRY_STRING
        Try
            My.Settings.BGA_LastQRY = QRY_STRING

            'Connessione al DATABASE
            Dim BGA_sql As String = QRY_STRING
            ' The connection string comes from the application settings, so the target database is
            ' set outside this form.
            BGA_connection = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection.Open()
            ' The new dataset, adapter and builder are built in locals and copied to the fields
            ' only after Fill succeeds, so a failing query leaves the previous rows and the
            ' objects used for saving them unchanged.
            Dim new_dataset As DataSet = New DataSet()
            Dim new_dataadapter As OleDbDataAdapter = New OleDbDataAdapter(BGA_sql, BGA_connection)
            ' The builder attached to the adapter generates the INSERT, UPDATE and DELETE commands
            ' from the SELECT, which for OLE DB needs the query to return a primary key or unique
            ' column of a single table.
            Dim new_builder As OleDbCommandBuilder = New OleDbCommandBuilder(new_dataadapter)
            ' The table name "ZALDENIX_TECNICI" must stay the same here, in DataMember and in every
            ' Update call, or the binding and the save will not find the table.
            new_dataadapter.Fill(new_dataset, "ZALDENIX_TECNICI")
            BGA_dataset = new_dataset
            BGA_dataadapter = new_dataadapter
            BGA_builder = new_builder

            ' Carica da memoria il contenuto del Database nella C1TrueDBGrid
            With Me
                ' Rebinding the BindingSource to the new dataset replaces the rows the grid shows;
                ' DataMember selects the table that Fill created.
                BindingSource1.DataSource = BGA_dataset
                BindingSource1.DataMember = "ZALDENIX_TECNICI"
                C1TrueDBGrid1.DataSource = BindingSource1
                C1TrueDBGrid1.SetDataBinding(BindingSource1, "ZALDENIX_TECNICI", True)
            End With

            'Chiude il database fisico per evitare blocchi del database stesso
            BGA_connection.Close()

        Catch ex As Exception
            ' Closing here keeps a failed open or fill from leaving the connection open.
            If BGA_connection IsNot Nothing Then BGA_connection.Close()
            Me.Cursor = Cursors.Default
            ' A StackFrame taken here reports the method it was created in, so the message names
            ' this method; every handler in the form builds its error text the same way, shows it,
            ' and copies it to the clipboard.
            Dim mb As System.Reflection.MethodBase = New StackFrame().GetMethod()
            Dim ls_msg As String = ex.Message + vbCrLf + "(" & Me.Name & " - " & mb.Name & ")"
            MsgBox(ls_msg, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "RalreNo  error information ...")
            Clipboard.Clear()
            Clipboard.SetText(ls_msg)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the current cell's text into RibbonButton1 and shows the cell position in the two
    ''' ribbon labels; the key, mouse and search handlers call it after the current cell may have
    ''' moved.
    ''' </summary>
    Public Sub Aggiorna_Dati_Griglia()
        'Aggiorna i dati della griglia C1TrueDBGrid1
        Try

            RibbonButton1.Text = C1TrueDBGrid1.Item(C1TrueDBGrid1.Row, C1TrueDBGrid1.Col).ToString
            ' Row and Col are zero-based, so the first cell shows as Row 1 and Col 1.
            RibbonLabel1.Text = "Row " & C1TrueDBGrid1.Row + 1
            RibbonLabel2.Text = "Col " & C1TrueDBGrid1.Col + 1

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim mb As System.Reflection.MethodBase = New StackFrame().GetMethod()
            Dim ls_msg As String = ex.Message + vbCrLf + "(" & Me.Name & " - " & mb.Name & ")"
            MsgBox(ls_msg, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(ls_msg)
        End Try
    End Sub

    ''' <summary>
    ''' Saves pending edits with the adapter; unlike SaveDBbutton_Click it leaves the save button's
    ''' state alone.
    ''' </summary>
    Public Sub Update_DataBASE()
        'Aggiorna il DATABASE
        Try
            Application.DoEvents()
            Cursor = Cursors.WaitCursor
            ' EndEdit commits a row still being edited into the DataTable; without it GetChanges
            ' would not see the last change.
            BindingSource1.EndEdit()
            ' GetChanges returns Nothing when no row was added, modified or deleted, so the
            ' database is not touched in that case.
            If Not IsNothing(BGA_dataset.GetChanges) Then
                ' With this set, each row is marked unchanged as soon as it is written, so a later
                ' GetChanges no longer reports it.
                BGA_dataadapter.AcceptChangesDuringUpdate = True
                BGA_dataadapter.Update(BGA_dataset, "ZALDENIX_TECNICI")
                BGA_dataadapter.UpdateCommand = BGA_builder.GetUpdateCommand
            End If
            Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim mb As System.Reflection.MethodBase = New StackFrame().GetMethod()
            Dim ls_msg As String = ex.Message + vbCrLf + "(" & Me.Name & " - " & mb.Name & ")"
            MsgBox(ls_msg, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(ls_msg)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when there was nothing to save, when the user declined, or when the save
    ''' succeeded; it returns False only when an exception was caught, and callers then stop so a
    ''' failed save is not followed by a reload that would drop the edits.
    ''' </summary>
    Public Function Verifica_Modifiche_DataBASE() As Boolean
        'Aggiorna il DATABASE
        Try
            Application.DoEvents()
            BindingSource1.EndEdit()
            If Not IsNothing(BGA_dataset.GetChanges) Then
                ' The default button is Yes, so pressing Enter saves.
                Dim result As DialogResult = MessageBox.Show("The database has been modified, do you want to save it ? ", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                If result = DialogResult.Yes Then
                    BGA_dataadapter.AcceptChangesDuringUpdate = True
                    BGA_dataadapter.Update(BGA_dataset, "ZALDENIX_TECNICI")
                    BGA_dataadapter.UpdateCommand = BGA_builder.GetUpdateCommand
                End If
            End If
            Return True
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim mb As System.Reflection.MethodBase = New StackFrame().GetMethod()
            Dim ls_msg As String = ex.Message + vbCrLf + "(" & Me.Name & " - " & mb.Name & ")"
            MsgBox(ls_msg, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(ls_msg)
            Return False
        End Try
    End Function

#End Region

#Region "Dichiarazione_Procedure"

    Private Sub BasiCOD_Diritti_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragOver

    End Sub

#Region "GESTIONE_PAGINA_ZOOM"

    ''' <summary>
    ''' pcnt is a scale factor such as 0.5 or 1.5, applied to the base sizes recorded at load; with
    ''' a base row height of 20, pcnt 1.5 gives 30.
    ''' </summary>
    Private Sub BGA_Zoom(ByVal pcnt As Single)
        ' Ridimensiona la Tabella per consentire lo ZOOM
        Try
            ' Set the sizes
            C1TrueDBGrid1.RowHeight = BGA_Zoom_rowHeight * pcnt
            C1TrueDBGrid1.RecordSelectorWidth = BGA_Zoom_recSelWidth * pcnt

            ' A new Font is built with the same family and the scaled size, because a Font's size
            ' cannot be changed in place; a base size of 10 at pcnt 0.8 gives 8.
            C1TrueDBGrid1.Styles("Normal").Font = New Font( _
                C1TrueDBGrid1.Styles("Normal").Font.FontFamily, _
                BGA_Zoom_fontSize * pcnt)

            ' Widths are read by display column index, so the list must have one entry per display
            ' column; if the Load handler failed before filling it, Item raises an exception that
            ' the catch below reports.
            For ii As Integer = 0 To C1TrueDBGrid1.Splits(0).DisplayColumns.Count - 1
                C1TrueDBGrid1.Splits(0).DisplayColumns(ii).Width = CSng(BGA_Zoom_colWidths.Item(ii)) * pcnt
            Next
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim mb As System.Reflection.MethodBase = New StackFrame().GetMethod()
            Dim ls_msg As String = ex.Message + vbCrLf + "(" & Me.Name & " - " & mb.Name & ")"
            MsgBox(ls_msg, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(ls_msg)
        End Try
    End Sub

    ''' <summary>
    ''' Each zoom item clears the check on all the others so exactly one level shows as checked;
    ''' FormClosed reads Zoom100.Checked to decide whether to save the layout.
    ''' </summary>
    Private Sub Zoom50_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Zoom50.Click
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
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub Zoom60_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Zoom60.Click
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
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub Zoom70_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Zoom70.Click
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
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub Zoom80_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Zoom80.Click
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
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub Zoom90_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Zoom90.Click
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
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub Zoom100_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Zoom100.Click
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
            ' A factor of 1 restores the sizes recorded when the form was loaded.
            BGA_Zoom(1)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub Zoom120_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Zoom120.Click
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
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub Zoom150_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Zoom150.Click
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
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub Zoom200_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Zoom200.Click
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
            Me.Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

#End Region

#Region "GESTIONE_TOOLs"

    ''' <summary>
    ''' Clears every column's filter text and reloads the whole table after offering to save pending
    ''' edits.
    ''' </summary>
    Private Sub ViewAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewAllToolStripMenuItem.Click
        Try
            ' A False result means the save failed, so the edits are kept and nothing is reloaded.
            If Not Verifica_Modifiche_DataBASE() Then Exit Sub
            'con questa istruzione imposto il cursore come un orologio per
            'fare capire che il programma sta lavorando per eseguire qualcosa
            Application.DoEvents()
            Me.Cursor = Windows.Forms.Cursors.WaitCursor

            'Imposta tutti i campi del GRID visibili
            Dim i As Integer
            For i = 0 To C1TrueDBGrid1.Columns.Count - 1
                C1TrueDBGrid1.Columns(i).FilterText = ""
                C1TrueDBGrid1.Columns(i).FilterApplyText = CStr(False)
            Next i

            Dim BGA_sql As String
            BGA_sql = "SELECT * FROM ZALDENIX_TECNICI "
            Load_DataBASE(BGA_sql)

            'con questa istruzione reimposto/ritorno alla condizione di default la cursore del Mouse.. 
            Me.Cursor = Windows.Forms.Cursors.Default

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Turns the grid's per-column filter drop-downs on or off for every column, flipping the menu
    ''' item's check so the next click does the opposite.
    ''' </summary>
    Private Sub ColumnFilterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ColumnFilterToolStripMenuItem.Click
        'Controllo i dati della griglia C1TrueDBGrid1
        Try
            Dim bAttiva As Boolean = Not ColumnFilterToolStripMenuItem.Checked
            Dim i As Integer
            For i = 0 To C1TrueDBGrid1.Columns.Count - 1
                If bAttiva = True Then
                    C1TrueDBGrid1.Columns(i).FilterDropdown = True
                    C1TrueDBGrid1.Columns(i).FilterMultiSelect = True
                Else
                    C1TrueDBGrid1.Columns(i).FilterDropdown = False
                    C1TrueDBGrid1.Columns(i).FilterMultiSelect = False
                End If
            Next i
            ColumnFilterToolStripMenuItem.Checked = bAttiva
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim mb As System.Reflection.MethodBase = New StackFrame().GetMethod()
            Dim ls_msg As String = ex.Message + vbCrLf + "(" & Me.Name & " - " & mb.Name & ")"
            MsgBox(ls_msg, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(ls_msg)
        End Try

    End Sub

    Private Sub ExportDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportDataToolStripMenuItem.Click
        Try
            C1TrueDBGrid1.ExportTo()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim mb As System.Reflection.MethodBase = New StackFrame().GetMethod()
            Dim ls_msg As String = ex.Message + vbCrLf + "(" & Me.Name & " - " & mb.Name & ")"
            MsgBox(ls_msg, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(ls_msg)
        End Try

    End Sub

    ''' <summary>
    ''' Closing the form raises FormClosed, which offers to save changes and stores the grid layout.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Try
            Me.Close()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim mb As System.Reflection.MethodBase = New StackFrame().GetMethod()
            Dim ls_msg As String = ex.Message + vbCrLf + "(" & Me.Name & " - " & mb.Name & ")"
            MsgBox(ls_msg, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(ls_msg)
        End Try
    End Sub

#End Region

#Region "GESTIONE_EVENTI_GRIGLIA"

    ''' <summary>
    ''' Any cell edit about to be committed enables the save button; SaveDBbutton_Click disables it
    ''' again after writing.
    ''' </summary>
    Private Sub C1TrueDBGrid1_BeforeColUpdate(sender As Object, e As BeforeColUpdateEventArgs) Handles C1TrueDBGrid1.BeforeColUpdate
        'Abilita il Save quando si fa un cambiamento sulla C1TrueDBGrid1
        Try

            SaveDBbutton.Enabled = True

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim mb As System.Reflection.MethodBase = New StackFrame().GetMethod()
            Dim ls_msg As String = ex.Message + vbCrLf + "(" & Me.Name & " - " & mb.Name & ")"
            MsgBox(ls_msg, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(ls_msg)
        End Try
    End Sub

    Private Sub C1TrueDBGrid1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Click

    End Sub

    ''' <summary>
    ''' F3 searches the current column and F4 searches all columns, each replacing the grid's rows
    ''' with a new query; the Alt check keeps Alt+F4 out of both branches.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyDown
        'Gestione della ricerca rapida sulla C1TrueDBGrid1
        Try
            If e.Alt = False And e.KeyCode = Keys.F3 Then
                ' - filtra i record che contengono un testo nel campo corrente
                If Not Verifica_Modifiche_DataBASE() Then Exit Sub
                Dim ls_testo As String
                ' The current cell's value is offered as the default search text.
                ls_testo = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).Value.ToString
                Dim ls_campo As String = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).DataField.ToString
                Dim iIndexColumn As Integer = C1TrueDBGrid1.Col

                Dim ls_return As String
                ls_return = InputBox("Enter text to search for in the current field." & vbCrLf &
                                  vbCrLf & "Note: the use of the character '*' is allowed for partial selections: it allows all the characters between one or two parts of a searched text string to be omitted." & vbCrLf &
                                  vbCrLf & "Digit a single asterisk to reorder the entire table according to the current field." & vbCrLf &
                                  vbCrLf, "Zaldenix Info", ls_testo)
                ' The asterisk becomes the SQL LIKE wildcard, so "ab*" becomes "ab%" and matches
                ' values starting with ab; a lone "*" becomes "%", which matches every non-null
                ' value, so the table is just reordered by the current field.
                ls_return = Replace(ls_return, "*", "%")
                ' InputBox returns an empty string on Cancel, and in Visual Basic an empty string
                ' compares equal to Nothing, so Cancel or empty input leaves without querying.
                If ls_return = Nothing Then Exit Sub
                ' Doubling single quotes keeps a quote typed by the user inside the SQL string
                ' literal, so O'Neil becomes O''Neil.
                ls_return = Replace(ls_return, "'", "''")
                Me.Cursor = Cursors.WaitCursor
                Dim BGA_sql As String
                ' With field NAME and text "Ro%" this gives SELECT * FROM ZALDENIX_TECNICI WHERE
                ' [ZALDENIX_TECNICI.NAME] Like 'Ro%' ORDER BY NAME.
                BGA_sql = "SELECT * FROM ZALDENIX_TECNICI WHERE [ZALDENIX_TECNICI." + ls_campo + "] Like '" + ls_return + "' ORDER BY " + ls_campo
                Load_DataBASE(BGA_sql)
                Update_DataBASE()
                ' Refreshes the ribbon's cell value and position, since the reload moved the grid
                ' to new rows.
                Aggiorna_Dati_Griglia()
                Me.Cursor = Cursors.Default
            End If
            If e.Alt = False And e.KeyCode = Keys.F4 Then
                ' - filtra i record che contengono un testo in tutti i campi
                If Not Verifica_Modifiche_DataBASE() Then Exit Sub
                Dim ls_testo As String
                ls_testo = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).Value.ToString
                Dim ls_campo As String = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).DataField.ToString
                Dim iIndexColumn As Integer = C1TrueDBGrid1.Col

                Dim ls_return As String
                ls_return = InputBox("Enter text to search for all in the fields of table current ." & vbCrLf &
                                  vbCrLf & "Note: the use of the character '*' is allowed for partial selections: it allows all the characters between one or two parts of a searched text string to be omitted." & vbCrLf &
                                  vbCrLf & "Digit a single asterisk to reorder the entire table according to the current field." & vbCrLf &
                                  vbCrLf, "Zaldenix Info", ls_testo)
                ' Same wildcard and quoting rules as the F3 branch, with the search text applied
                ' to every column.
                ls_return = Replace(ls_return, "*", "%")
                If ls_return = Nothing Then Exit Sub
                ls_return = Replace(ls_return, "'", "''")

                Dim BGA_sql As String
                BGA_sql = "SELECT * FROM ZALDENIX_TECNICI "
                BGA_sql = BGA_sql + "WHERE "
                Dim ls_query_sql As String = Nothing
                Dim ii As Integer
                For ii = 0 To C1TrueDBGrid1.Columns.Count - 1
                    ' The last column gets no trailing OR. With three columns A, B and C and text
                    ' x the clause is [ZALDENIX_TECNICI.A] LIKE 'x' OR [ZALDENIX_TECNICI.B] LIKE 'x' OR
                    ' [ZALDENIX_TECNICI.C] LIKE 'x'.
                    If ii = C1TrueDBGrid1.Columns.Count - 1 Then
                        ls_query_sql = ls_query_sql + "[ZALDENIX_TECNICI." + C1TrueDBGrid1.Columns(ii).DataField.ToString + "] LIKE '" + ls_return + "' "
                    Else
                        ls_query_sql = ls_query_sql + "[ZALDENIX_TECNICI." + C1TrueDBGrid1.Columns(ii).DataField.ToString + "] LIKE '" + ls_return + "' OR "
                    End If
                Next
                ' The rows are ordered by the column that was current when F4 was pressed.
                BGA_sql = BGA_sql + ls_query_sql + "ORDER BY " + ls_campo
                Load_DataBASE(BGA_sql)
                Update_DataBASE()
                Aggiorna_Dati_Griglia()
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim mb As System.Reflection.MethodBase = New StackFrame().GetMethod()
            Dim ls_msg As String = ex.Message + vbCrLf + "(" & Me.Name & " - " & mb.Name & ")"
            MsgBox(ls_msg, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(ls_msg)
        End Try
    End Sub

    ''' <summary>
    ''' Handled on KeyUp rather than KeyDown because by then the grid has already moved to the new
    ''' cell, so the ribbon shows the cell reached, not the one left.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyUp
        'Gestione del cursore sulla C1TrueDBGrid1
        Try
            If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up Or e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.PageDown _
              Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then
                'Leggo i dati della griglia
                Aggiorna_Dati_Griglia()
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim mb As System.Reflection.MethodBase = New StackFrame().GetMethod()
            Dim ls_msg As String = ex.Message + vbCrLf + "(" & Me.Name & " - " & mb.Name & ")"
            MsgBox(ls_msg, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(ls_msg)
        End Try
    End Sub

    Private Sub C1TrueDBGrid1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles C1TrueDBGrid1.MouseClick
        'Gestione del cursore sulla C1TrueDBGrid1
        Try
            Aggiorna_Dati_Griglia()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim mb As System.Reflection.MethodBase = New StackFrame().GetMethod()
            Dim ls_msg As String = ex.Message + vbCrLf + "(" & Me.Name & " - " & mb.Name & ")"
            MsgBox(ls_msg, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(ls_msg)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the cell text shown on the button to the clipboard.
    ''' </summary>
    Private Sub RibbonButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RibbonButton1.Click
        Clipboard.Clear()
        Clipboard.SetText(RibbonButton1.Text)
    End Sub

    ''' <summary>
    ''' Same save sequence as Update_DataBASE, then disables the save button.
    ''' </summary>
    Private Sub SaveDBbutton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveDBbutton.Click
        'Salva i dati nel database
        Try
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
            BindingSource1.EndEdit()
            If Not IsNothing(BGA_dataset.GetChanges) Then
                BGA_dataadapter.AcceptChangesDuringUpdate = True
                BGA_dataadapter.Update(BGA_dataset, "ZALDENIX_TECNICI")
                BGA_dataadapter.UpdateCommand = BGA_builder.GetUpdateCommand
            End If
            ' The button is disabled even when there was nothing to save, since the dataset now
            ' has no pending changes.
            SaveDBbutton.Enabled = False
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim mb As System.Reflection.MethodBase = New StackFrame().GetMethod()
            Dim ls_msg As String = ex.Message + vbCrLf + "(" & Me.Name & " - " & mb.Name & ")"
            MsgBox(ls_msg, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(ls_msg)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Deletes every row the grid currently shows, which after a search or filter is just the
    ''' matching rows, saving after each single deletion.
    ''' </summary>
    Private Sub DeleteFilteredDataToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DeleteFilteredDataToolStripMenuItem.Click
        Try
            Application.DoEvents()
            ' The default button is No, so pressing Enter by mistake deletes nothing.
            Dim result As DialogResult = MessageBox.Show("Do you want to delete all filtered data ?", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            Me.Cursor = Cursors.WaitCursor
            If result = DialogResult.Yes Then
                Dim ii As Integer
                ' Going from the last row back to the first keeps the index of each row still to
                ' be visited unchanged as rows are removed; with rows 0 to 2 the order is 2, 1, 0.
                For ii = C1TrueDBGrid1.Splits(0).Rows.Count - 1 To 0 Step -1
                    C1TrueDBGrid1.Row = ii
                    C1TrueDBGrid1.Delete()
                    ' Each deletion is written at once; SaveDBbutton_Click reports its own errors
                    ' instead of raising them here.
                    SaveDBbutton_Click(sender, e)
                    ' Pending changes left after the save mean the write failed, so the loop stops
                    ' before deleting more rows that could not be saved.
                    If Not IsNothing(BGA_dataset.Tables("ZALDENIX_TECNICI").GetChanges()) Then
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
            Dim mb As System.Reflection.MethodBase = New StackFrame().GetMethod()
            Dim ls_msg As String = ex.Message + vbCrLf + "(" & Me.Name & " - " & mb.Name & ")"
            MsgBox(ls_msg, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(ls_msg)
        End Try
    End Sub


    ''' <summary>
    ''' A deletion through the navigator does not pass through BeforeColUpdate, so the save button
    ''' is enabled here.
    ''' </summary>
    Private Sub BindingNavigatorDeleteItem_Click(sender As System.Object, e As System.EventArgs) Handles BindingNavigatorDeleteItem.Click
        'Abilita il Save quando si elimina un record con il BindingNavigator
        SaveDBbutton.Enabled = True
    End Sub

    ''' <summary>
    ''' Sets up a bold page header, repeated column headers on every page and a page-number footer,
    ''' then opens the grid's print preview.
    ''' </summary>
    Private Sub ToolStripButton3_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton3.Click
        'Introduzione stampa con layout della Griglia
        With C1TrueDBGrid1.PrintInfo
            ' The header font keeps its current name and size and only becomes bold.
            Dim newFont As Font = New Font(.PageHeaderStyle.Font.Name, .PageHeaderStyle.Font.Size, _
            FontStyle.Bold)
            .PageHeaderStyle.Font = newFont
            .PageHeader = "Zaldenix.Evo - Archivio Dati di progetto (ZALDENIX_TECNICI)"
            .RepeatColumnHeaders = True
            .PageFooter = "Page: \p"
            .UseGridColors = False
            .PrintPreview()
        End With
    End Sub

    ''' <summary>
    ''' Offers to save pending edits and stores the grid layout when the form closes; the result of
    ''' the save prompt is ignored here because the form is closing anyway.
    ''' </summary>
    Private Sub ProDATI_Deduzioni_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try

            Verifica_Modifiche_DataBASE()

            For ii As Integer = 0 To Application.OpenForms.Count - 1
                If Application.OpenForms.Item(ii).Name.ToString = "MDIParent1" Then
                End If
            Next

            ' The layout is saved only at 100% zoom so the stored widths and sizes stay unscaled;
            ' saving at 50% would make the next load record halved values as its base sizes.
            If Zoom100.Checked = True Then
                C1TrueDBGrid1.SaveLayout(My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER & "\ProDATI_Tecnici.xml")
            End If

            Me.Visible = False

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim mb As System.Reflection.MethodBase = New StackFrame().GetMethod()
            Dim ls_msg As String = ex.Message + vbCrLf + "(" & Me.Name & " - " & mb.Name & ")"
            MsgBox(ls_msg, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(ls_msg)
        End Try

    End Sub

    ''' <summary>
    ''' Binds the grid, applies the saved layout, loads the whole table, then records the grid's
    ''' sizes as the base for zooming.
    ''' </summary>
    Private Sub BasiCOD_Toponimi_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'Gestione delle funzioni sulla C1TrueDBGrid1
        Try
            'con questa istruzione imposto il cursore come un orologio per
            'fare capire che il programma sta lavorando per eseguire qualcosa
            Application.DoEvents()
            Me.Cursor = Windows.Forms.Cursors.WaitCursor
            'Carica la griglia C1TrueDBGrid1
            C1TrueDBGrid1.DataSource = BindingSource1
            ' The layout file is the one FormClosed writes, so column widths and styles carry over
            ' between sessions.
            C1TrueDBGrid1.LoadLayout(My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER & "\ProDATI_Tecnici.xml")
            C1TrueDBGrid1.PreviewInfo.ZoomFactor = 100.0#
            ' The preview window takes 80% of the screen in each direction; on a 1920 by 1080
            ' screen that is 1536 by 864.
            C1TrueDBGrid1.PreviewInfo.Size = New Size(My.Computer.Screen.Bounds.Width / 1.25, My.Computer.Screen.Bounds.Height / 1.25)
            Dim BGA_sql As String
            BGA_sql = "SELECT * FROM ZALDENIX_TECNICI "
            Load_DataBASE(BGA_sql)

            Aggiorna_Dati_Griglia()

            'Mantiene la dimensione corrente della Form
            Dim iFormWidth As Integer = Me.Size.Width
            ' The current size is read before undocking and then reapplied, so changing Dock does
            ' not alter the form's size.
            Dim iFormHeight As Integer = Me.Size.Height

            'Se voglio lasciare l'MDI ON
            Me.Dock = DockStyle.None
            Me.Size = New Size(iFormWidth, iFormHeight)
            ' The form is placed at the top-left corner of its container.
            Me.Location = New Point(0, 0)

            Dim formatWidth As Integer = CInt(SystemInformation.PrimaryMonitorSize.Width * 15 / 567 / 2.54)
            DimW.Visible = False
            DimH.Visible = False

            'Imposta lo stile della Griglia
            Me.C1TrueDBGrid1.VisualStyle = C1.Win.C1TrueDBGrid.VisualStyle.Custom

            'Memorizza le larghezze delle colonne per lo Zoom
            For Each dc As C1DisplayColumn In C1TrueDBGrid1.Splits(0).DisplayColumns
                ' Captured after LoadLayout, so the base widths are those from the saved layout
                ' rather than the designer defaults.
                BGA_Zoom_colWidths.Add(CSng(dc.Width))
            Next
            BGA_Zoom_rowHeight = C1TrueDBGrid1.RowHeight
            BGA_Zoom_recSelWidth = C1TrueDBGrid1.RecordSelectorWidth
            ' The base font size is read from the Normal style, the same style BGA_Zoom rescales.
            BGA_Zoom_fontSize = C1TrueDBGrid1.Styles("Normal").Font.Size

            'con questa istruzione reimposto/ritorno alla condizione di default la cursore del Mouse.. 
            Me.Cursor = Windows.Forms.Cursors.Default

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim mb As System.Reflection.MethodBase = New StackFrame().GetMethod()
            Dim ls_msg As String = ex.Message + vbCrLf + "(" & Me.Name & " - " & mb.Name & ")"
            MsgBox(ls_msg, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(ls_msg)
        End Try
    End Sub

#End Region

End Class
