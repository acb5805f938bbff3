' Lets a user browse, search, edit, import and delete address records of the
' ZALDENIX_DATI_INDIRIZZI table through a grid bound to a DataSet over an OLE DB connection.
' Load_DataBASE is the single loading path: form load, View All, the F3/F4 searches and the import
' each build a SELECT and pass it in, which replaces the DataSet, adapter and command builder held
' in fields. Edits stay in the DataSet until Update_DataBASE, the Save button or
' Verifica_Modifiche_DataBASE send them back through the builder's generated commands. The last of
' these runs before every reload and on close, so pending changes are offered for saving before
' they are replaced. Zoom handlers rescale the grid from baseline sizes recorded at load, and the
' layout is saved on close only at 100% so those baselines stay unscaled.
Imports System.Data.OleDb

Public Class ProDATI_Indirizzi

    '*********************************************************************************************************
    'DICHIARAZIONE VARIABILI DI CONNESSIONE alle Base dati XFER
    '*********************************************************************************************************
    ' DICHIARAZIONE VARIABILI DI CONNESSIONE
    Private BGA_connection As OleDbConnection ' connessione ai dati del sottoprogramma corrente
    Private BGA_dataadapter As OleDbDataAdapter ' adattatore dei dati per il sottoprogramma corrente
    Private BGA_dataset As DataSet
    Private BGA_builder As OleDbCommandBuilder ' OleDbCommandBuilder per il sottoprogramma corrente
    ' DICHIARAZIONE VARIABILI DI CONNESSIONE
    Private BGA_connection_db2 As OleDbConnection ' connessione ai dati del sottoprogramma corrente
    Private BGA_dataadapter_db2 As OleDbDataAdapter ' adattatore dei dati per il sottoprogramma corrente
    Private BGA_dataset_db2 As DataSet
    Private BGA_builder_db2 As OleDbCommandBuilder ' OleDbCommandBuilder per il sottoprogramma corrente
    ' VARIABILE DI USO GENERALIZZATA

    Private QRY_STRING_Order As String = Nothing

    ' ********************** da copiare per lo Zoom delle griglie ***********************
    Private BGA_Zoom_rowHeight As Integer
    ''' <summary>
    ''' Baseline grid metrics captured once in ProDATI_Indirizzi_Load after the saved layout is
    ''' applied. BGA_Zoom always multiplies these values, never the grid's current ones, so
    ''' successive zoom choices do not compound.
    ''' </summary>
    Private BGA_Zoom_recSelWidth As Integer
    Private BGA_Zoom_fontSize As Single
    ''' <summary>
    ''' One Single width per display column of split 0, in display order. BGA_Zoom reads it by the
    ''' same index, so it must hold at least as many entries as the grid has display columns.
    ''' </summary>
    Private BGA_Zoom_colWidths As New ArrayList()
    ' **********************************************************************************

    Public Sub Load_DataBASE(ByVal QRY_STRING As String)

        ' Reloads the grid from the given SELECT. The query must read only
        ' ZALDENIX_DATI_INDIRIZZI, because the result is filled into and bound to a DataTable of
        ' that name.
        Try

            '*********************************************************************************************************
            ' DICHIARAZIONE VARIABILI ed OGGETTI per la gestione dei Database
            '*********************************************************************************************************
            ' Stringa nel caso di SELECT di gruppo

            My.Settings.BGA_LastQRY = QRY_STRING

            ' The query is stored in settings before anything runs, so it is recorded even when it
            ' then fails. selectSQL is the exact text the adapter executes and from which the
            ' builder derives its commands.
            Dim selectSQL As String = QRY_STRING

            '*********************************************************************************************************
            ' Creazione della connessione al database XFER per il sottoprogramma corrente
            '*********************************************************************************************************
            BGA_connection = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            ' The connection is opened explicitly, so Fill uses it as is and leaves it open; it is
            ' closed below on both the success and the error path.
            BGA_connection.Open()

            ' Every call builds a new connection, DataSet, adapter and command builder. The
            ' previous DataSet, and any unsaved edits in it, are discarded. The builder derives
            ' INSERT, UPDATE and DELETE from this SELECT. That works only while the query reads
            ' the single table ZALDENIX_DATI_INDIRIZZI and the table has a primary key or unique
            ' column.
            Dim new_dataset As DataSet = New DataSet

            ' Creazione della OleDbDataAdapter per il sottoprogramma corrente
            Dim new_dataadapter As OleDbDataAdapter = New OleDbDataAdapter(selectSQL, BGA_connection)
            ' Creazione o OleDbCommandBuilder che serve a creare comandi di aggiornamento dei dati per il sottoprogramma corrente
            Dim new_builder As OleDbCommandBuilder = New OleDbCommandBuilder(new_dataadapter)

            ' Esegue la procedura di riempimento dello oggetto DataSet per il sottoprogramma corrente
            new_dataadapter.Fill(new_dataset, "ZALDENIX_DATI_INDIRIZZI")
            ' The fields are replaced only after Fill succeeds. If the query throws, the previous
            ' DataSet, adapter and builder remain in place, and the grid keeps showing and saving
            ' the earlier data.
            BGA_dataset = new_dataset
            BGA_dataadapter = new_dataadapter
            BGA_builder = new_builder

            '*********************************************************************************************************
            ' Collegamento della sorgente di dati al form personalizzato ed alla griglia BGA di gestione per il sottoprogramma corrente
            '*********************************************************************************************************
            BindingSource1.DataSource = BGA_dataset
            BindingSource1.DataMember = "ZALDENIX_DATI_INDIRIZZI"
            C1TrueDBGrid1.DataSource = BindingSource1
            ' True as the third argument keeps the grid's existing column layout instead of
            ' regenerating columns. The layout loaded from the XML file at form load therefore
            ' survives every reload.
            C1TrueDBGrid1.SetDataBinding(BindingSource1, "ZALDENIX_DATI_INDIRIZZI", True)

            '*********************************************************************************************************
            ' Chiusura della connessione al dataset per il sottoprogramma corrente
            '*********************************************************************************************************
            BGA_connection.Close()
            Exit Sub

        Catch ex As Exception
            ' BGA_connection is closed whether or not the failure happened before Open. Callers
            ' that set the wait cursor get it reset here, because after this handler they continue
            ' without an exception.
            If BGA_connection IsNot Nothing Then BGA_connection.Close()

            Cursor = Cursors.Default
            ' Mostra finestra di errore
            Dim sf As StackFrame = New StackFrame()
            ' StackFrame() with no arguments describes the current method. The message therefore
            ' names this form and the method that failed, for example "(ProDATI_Indirizzi -
            ' Load_DataBASE)".
            Dim errorMSG = ex.Message + ControlChars.NewLine + "(" + Me.Name + " - " + sf.GetMethod.Name + ")"
            MsgBox(errorMSG, MsgBoxStyle.Critical, "RalreNo  error information ...")
            ' The same text is put on the clipboard so the user can paste it elsewhere. This error
            ' block is repeated in most handlers below.
            Clipboard.Clear()
            Clipboard.SetText(errorMSG)

        End Try

    End Sub

    ''' <summary>
    ''' Mirrors the current grid cell on the ribbon: its value on RibbonButton1, and its position as
    ''' 1-based numbers. For example, Row 0 and Col 2 are shown as "Row 1" and "Col 3". It is called
    ''' after loads, clicks and navigation keys.
    ''' </summary>
    Public Sub Aggiorna_Dati_Griglia()

        Try

            RibbonButton1.Text = C1TrueDBGrid1(C1TrueDBGrid1.Row, C1TrueDBGrid1.Col).ToString
            RibbonLabel1.Text = "Row " & C1TrueDBGrid1.Row + 1
            RibbonLabel2.Text = "Col " & C1TrueDBGrid1.Col + 1

        Catch ex As Exception

            Cursor = Cursors.Default
            Dim sf As StackFrame = New StackFrame()
            Dim errorMSG = ex.Message + ControlChars.NewLine + "(" + Me.Name + " - " + sf.GetMethod.Name + ")"
            MsgBox(errorMSG, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(errorMSG)

        End Try

    End Sub

    ''' <summary>
    ''' Writes pending DataSet changes back to the database without asking. F3 and F4 call it right
    ''' after a reload, when the fresh DataSet holds no changes, so in that case it only switches
    ''' the cursor.
    ''' </summary>
    Public Sub Update_DataBASE()

        Try

            Application.DoEvents()
            ' Imposto il puntatore del mouse in uso di ESCLUSIVITA'
            Cursor = Cursors.WaitCursor

            ' EndEdit commits the cell or row still being edited into its DataRow. Without it,
            ' GetChanges would not see the last edit and that edit would not be saved.
            BindingSource1.EndEdit()

            ' GetChanges returns Nothing when no row is added, modified or deleted, so Update runs
            ' only when there is something to write.
            If Not IsNothing(BGA_dataset.GetChanges()) Then
                ' With AcceptChangesDuringUpdate, each row the adapter writes is marked Unchanged.
                ' A second save then finds nothing pending, and callers that test GetChanges
                ' afterwards see only the rows that failed.
                BGA_dataadapter.AcceptChangesDuringUpdate = True
                BGA_dataadapter.Update(BGA_dataset, "ZALDENIX_DATI_INDIRIZZI")
                ' The assignment comes after Update, so the explicit UPDATE command only affects
                ' later Update calls on this adapter. The call above already gets its commands
                ' from the builder.
                BGA_dataadapter.UpdateCommand = BGA_builder.GetUpdateCommand
            End If

            ' Rimposto il puntatore del mouse in uso Normale
            Cursor = Cursors.Default

        Catch ex As Exception

            Cursor = Cursors.Default
            ' Mostra finestra di errore
            Dim sf As StackFrame = New StackFrame()
            Dim errorMSG = ex.Message + ControlChars.NewLine + "(" + Me.Name + " - " + sf.GetMethod.Name + ")"
            MsgBox(errorMSG, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(errorMSG)

        End Try

    End Sub

    ''' <summary>
    ''' Returns True when nothing changed, when the user answers No, or when the save succeeds. It
    ''' returns False only if something throws, for example a failed Update. ViewAll, F3 and F4 stop
    ''' on False, so rows whose save failed are not wiped by a reload. When the user answers No, the
    ''' changes stay in the DataSet, and the caller's reload then discards them.
    ''' </summary>
    Public Function Verifica_Modifiche_DataBASE() As Boolean

        Try

            Application.DoEvents()
            BindingSource1.EndEdit()
            If Not IsNothing(BGA_dataset.GetChanges()) Then
                ' Button1, Yes, is the default, so pressing Enter saves.
                If MessageBox.Show("The database has been modified, do you want to save it ? ", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.Yes Then
                    BGA_dataadapter.AcceptChangesDuringUpdate = True
                    BGA_dataadapter.Update(BGA_dataset, "ZALDENIX_DATI_INDIRIZZI")
                    BGA_dataadapter.UpdateCommand = BGA_builder.GetUpdateCommand
                End If
            End If
            Return True

        Catch ex As Exception

            Cursor = Cursors.Default
            ' Mostra finestra di errore
            Dim sf As StackFrame = New StackFrame()
            Dim errorMSG = ex.Message + ControlChars.NewLine + "(" + Me.Name + " - " + sf.GetMethod.Name + ")"
            MsgBox(errorMSG, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(errorMSG)
Return False

        End Try

    End Function

    Private Sub BasiCOD_Diritti_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragOver


    End Sub

    ''' <summary>
    ''' Scales the grid to pcnt times its baseline. For example, a baseline row height of 20 gives
    ''' 30 at 1.5 and 10 at 0.5, whatever zoom was active before. A 9-point font becomes 7.2 points
    ''' at 0.8.
    ''' </summary>
    Private Sub BGA_Zoom(ByVal pcnt As Single)

        Try

            ' RowHeight and RecordSelectorWidth are Integer, so the Single product is rounded back
            ' to whole pixels.
            C1TrueDBGrid1.RowHeight = BGA_Zoom_rowHeight * pcnt
            C1TrueDBGrid1.RecordSelectorWidth = BGA_Zoom_recSelWidth * pcnt
            C1TrueDBGrid1.Styles("Normal").Font = New System.Drawing.Font(C1TrueDBGrid1.Styles("Normal").Font.FontFamily, BGA_Zoom_fontSize * pcnt)

            Dim ci As Integer
            ' If the grid has more display columns than were recorded at load,
            ' BGA_Zoom_colWidths(ci) throws, and the catch below shows the message. Columns
            ' already resized keep their new widths.
            For ci = 0 To C1TrueDBGrid1.Splits(0).DisplayColumns.Count - 1
                C1TrueDBGrid1.Splits(0).DisplayColumns(ci).Width = CType(BGA_Zoom_colWidths(ci), Single) * pcnt
            Next

        Catch ex As Exception

            Cursor = Cursors.Default
            Dim sf As StackFrame = New StackFrame()
            Dim errorMSG = ex.Message + ControlChars.NewLine + "(" + Me.Name + " - " + sf.GetMethod.Name + ")"
            MsgBox(errorMSG, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(errorMSG)

        End Try

    End Sub

    ''' <summary>
    ''' The nine Zoom items behave as one exclusive choice. Each handler checks its own item,
    ''' unchecks the other eight and calls BGA_Zoom with its factor, so adding a level means editing
    ''' every handler.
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

            ' The zoom handlers use a shorter error path: only the raw message, as a warning,
            ' without the form and method names.
            Cursor = Cursors.Default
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

            Cursor = Cursors.Default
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

            Cursor = Cursors.Default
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

            Cursor = Cursors.Default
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

            Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)

        End Try

    End Sub

    ''' <summary>
    ''' A factor of 1 restores the baseline exactly. This item's Checked state is also what the
    ''' FormClosed handler tests before saving the grid layout.
    ''' </summary>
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
            BGA_Zoom(1)

        Catch ex As Exception

            Cursor = Cursors.Default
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

            Cursor = Cursors.Default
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

            Cursor = Cursors.Default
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

            Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)

        End Try

    End Sub

    ''' <summary>
    ''' Reloads the whole table. The user is first offered to save, and the method stops if that
    ''' save throws.
    ''' </summary>
    Private Sub ViewAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewAllToolStripMenuItem.Click

        Try

            If Not Verifica_Modifiche_DataBASE() Then Exit Sub
            Application.DoEvents()
            Cursor = Cursors.WaitCursor

            ' Rimuova eventuali filtri
            For Numero_Colonne As Integer = 0 To C1TrueDBGrid1.Columns.Count - 1

                C1TrueDBGrid1.Columns(Numero_Colonne).FilterText = ""
                C1TrueDBGrid1.Columns(Numero_Colonne).FilterApplyText = False

            Next

            ' Ricostruisco la query
            Dim selectSQL_ALL As String = "SELECT * FROM ZALDENIX_DATI_INDIRIZZI "
            ' Pending edits were offered for saving above; edits declined there are dropped by
            ' the reload.
            Call Load_DataBASE(selectSQL_ALL)

            ' Load_DataBASE reports its own errors. Anything else raised in this handler reaches
            ' the empty catch below and is discarded without a message.
            Cursor = Cursors.Default

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Toggles the filter drop-down on every grid column together with the menu check mark.
    ''' </summary>
    Private Sub ColumnFilterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ColumnFilterToolStripMenuItem.Click

        Try

            ' Aggiungo o rimuovo FILTER DropDOWN BUTTON da tutte le colonne
            Dim Filtro_Attivo As Boolean = Not ColumnFilterToolStripMenuItem.Checked
            For Numero_Colonne As Integer = 0 To C1TrueDBGrid1.Columns.Count - 1

                If Filtro_Attivo Then
                    ' aggiungo FILTER DropDOWN BUTTON
                    C1TrueDBGrid1.Columns(Numero_Colonne).FilterDropdown = True
                    C1TrueDBGrid1.Columns(Numero_Colonne).FilterMultiSelect = True
                    ColumnFilterToolStripMenuItem.Checked = True
                Else
                    ' Rimuovo FILTER DropDOWN BUTTON
                    C1TrueDBGrid1.Columns(Numero_Colonne).FilterDropdown = False
                    C1TrueDBGrid1.Columns(Numero_Colonne).FilterMultiSelect = False
                    ColumnFilterToolStripMenuItem.Checked = False
                End If

            Next

        Catch ex As Exception

            Cursor = Cursors.Default
            ' Mostra finestra di errore
            Dim sf As StackFrame = New StackFrame()
            Dim errorMSG = ex.Message + ControlChars.NewLine + "(" + Me.Name + " - " + sf.GetMethod.Name + ")"
            MsgBox(errorMSG, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(errorMSG)

        End Try

    End Sub

    Private Sub ExportDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportDataToolStripMenuItem.Click

        Try

            ' Hands the whole export to the grid's own ExportTo, including the choice of format
            ' and file.
            C1TrueDBGrid1.ExportTo()

        Catch ex As Exception

            Cursor = Cursors.Default
            ' Mostra finestra di errore
            Dim sf As StackFrame = New StackFrame()
            Dim errorMSG = ex.Message + ControlChars.NewLine + "(" + Me.Name + " - " + sf.GetMethod.Name + ")"
            MsgBox(errorMSG, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(errorMSG)

        End Try

    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click

        Try

            ' Closing raises the FormClosed handler, which offers to save pending changes and
            ' saves the grid layout.
            Me.Close()

        Catch ex As Exception

            Cursor = Cursors.Default
            ' Mostra finestra di errore
            Dim sf As StackFrame = New StackFrame()
            Dim errorMSG = ex.Message + ControlChars.NewLine + "(" + Me.Name + " - " + sf.GetMethod.Name + ")"
            MsgBox(errorMSG, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(errorMSG)

        End Try

    End Sub

    ''' <summary>
    ''' Any committed cell edit enables the Save button. SaveDBbutton_Click disables it again only
    ''' after a save that does not throw.
    ''' </summary>
    Private Sub C1TrueDBGrid1_BeforeColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles C1TrueDBGrid1.BeforeColUpdate

        Try

            SaveDBbutton.Enabled = True

        Catch ex As Exception

            Cursor = Cursors.Default
            ' Mostra finestra di errore
            Dim sf As StackFrame = New StackFrame()
            Dim errorMSG = ex.Message + ControlChars.NewLine + "(" + Me.Name + " - " + sf.GetMethod.Name + ")"
            MsgBox(errorMSG, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(errorMSG)

        End Try

    End Sub

    Private Sub C1TrueDBGrid1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Click

    End Sub

    ''' <summary>
    ''' F3 searches the current column and F4 searches all columns. Each first offers to save
    ''' pending edits, then reloads the grid with only the matching rows, sorted by the current
    ''' column. Alt+F3 and Alt+F4 are ignored here.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyDown

        Try

            If e.Alt = False And e.KeyCode = Keys.F3 Then

                If Not Verifica_Modifiche_DataBASE() Then Exit Sub

                ' SERVE PER VERIFICARE IL CONTENUTO DI UNA SPECIFICA CELLA nella datatable
                Dim ColonnaConTESTO As String = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).Value.ToString
                Dim ColonnaConDATAFIELD As String = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).DataField.ToString

                Dim searchTEXT As String = InputBox("Enter text to search for in the current field." + vbCrLf + vbCrLf + "Note: the use of the character '*' is allowed for partial selections: it allows all the characters between one or two parts of a searched text string to be omitted." + vbCrLf + vbCrLf + "Digit a single asterisk to reorder the entire table according to the current field." + vbCrLf + vbCrLf, "Zaldenix Info", ColonnaConTESTO)
                ' Asterisks become the SQL LIKE wildcard. For example, "ROS*" becomes "ROS%" and
                ' matches values that start with ROS. A lone "*" becomes "%", which reloads every
                ' row with a value in that column, sorted by it.
                searchTEXT = Replace(searchTEXT, "*", "%")
                ' InputBox returns an empty string on Cancel, and VB compares an empty string as
                ' equal to Nothing. Cancel and empty input therefore both end the search without
                ' reloading.
                If searchTEXT = Nothing Then Exit Sub
                ' Single quotes are doubled so they stay inside the SQL literal. For example,
                ' D'ANGELO is sent as 'D''ANGELO'.
                searchTEXT = Replace(searchTEXT, "'", "''")

                Cursor = Cursors.WaitCursor

                ' For the column CODICE_FISCALE and the input "AB*", this builds: SELECT * FROM
                ' ZALDENIX_DATI_INDIRIZZI WHERE [ZALDENIX_DATI_INDIRIZZI.CODICE_FISCALE] Like
                ' 'AB%' ORDER BY CODICE_FISCALE.
                Dim selectQuery_F3 As String = "SELECT * FROM ZALDENIX_DATI_INDIRIZZI WHERE [ZALDENIX_DATI_INDIRIZZI." & ColonnaConDATAFIELD & "] Like '" & searchTEXT & "' ORDER BY " & ColonnaConDATAFIELD
                Call Load_DataBASE(selectQuery_F3)
                Call Update_DataBASE()
                Call Aggiorna_Dati_Griglia()

                Cursor = Cursors.Default

            ElseIf e.Alt = False And e.KeyCode = Keys.F4 Then

                ' Same prompt, wildcard and quote handling as F3. The current column is still used
                ' for the default text and for ORDER BY.
                If Not Verifica_Modifiche_DataBASE() Then Exit Sub

                Dim ColonnaConTESTO As String = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).Value.ToString
                Dim ColonnaConDATAFIELD As String = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).DataField.ToString

                Dim searchTEXT As String = InputBox("Enter text to search for all in the fields of table current ." & vbCrLf & vbCrLf &
                                                    "Note: the use of the character '*' is allowed for partial selections: it allows all the characters between one or two parts of a searched text string to be omitted." & vbCrLf & vbCrLf &
                                                    "Digit a single asterisk to reorder the entire table according to the current field." & vbCrLf & vbCrLf, "Zaldenix Info", ColonnaConTESTO)
                searchTEXT = Replace(searchTEXT, "*", "%")
                If searchTEXT = Nothing Then Exit Sub
                searchTEXT = Replace(searchTEXT, "'", "''")

                Dim selectQuery_F4 As String = "SELECT * FROM ZALDENIX_DATI_INDIRIZZI "

                ' If the grid has no columns, sFilter stays Nothing and the clause becomes "WHERE
                ' ORDER BY ...". Load_DataBASE then shows the provider's error.
                selectQuery_F4 += "WHERE "
                Dim sFilter As String = Nothing
                ' One LIKE test per grid column, joined by OR, with no OR after the last. For
                ' columns A and B the clause is "[ZALDENIX_DATI_INDIRIZZI.A] LIKE 'x' OR
                ' [ZALDENIX_DATI_INDIRIZZI.B] LIKE 'x' ". A row matches when any of its columns
                ' matches.
                For z As Integer = 0 To C1TrueDBGrid1.Columns.Count - 1
                    If z = C1TrueDBGrid1.Columns.Count - 1 Then
                        sFilter += "[ZALDENIX_DATI_INDIRIZZI." & C1TrueDBGrid1.Columns(z).DataField.ToString & "] LIKE '" & searchTEXT & "' "
                    Else
                        sFilter += "[ZALDENIX_DATI_INDIRIZZI." & C1TrueDBGrid1.Columns(z).DataField.ToString & "] LIKE '" & searchTEXT & "' OR "
                    End If
                Next

                ' The trailing space after the last LIKE term is what separates it from ORDER BY.
                selectQuery_F4 += sFilter & "ORDER BY " & ColonnaConDATAFIELD

                Call Load_DataBASE(selectQuery_F4)
                Call Update_DataBASE()
                Call Aggiorna_Dati_Griglia()

            End If

        Catch ex As Exception

            Cursor = Cursors.Default
            ' Mostra finestra di errore
            Dim sf As StackFrame = New StackFrame()
            Dim errorMSG = ex.Message + ControlChars.NewLine + "(" + Me.Name + " - " + sf.GetMethod.Name + ")"
            MsgBox(errorMSG, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(errorMSG)

        End Try

    End Sub

    ''' <summary>
    ''' Refreshes the ribbon cell display on navigation keys. It runs on KeyUp, after the grid has
    ''' moved, so Row and Col already point at the new cell.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyUp

        Try

            If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up Or e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.PageDown Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then
                Call Aggiorna_Dati_Griglia()
            End If


        Catch ex As Exception
            Cursor = Cursors.Default
            ' Mostra finestra di errore
            Dim sf As StackFrame = New StackFrame()
            Dim errorMSG = ex.Message + ControlChars.NewLine + "(" + Me.Name + " - " + sf.GetMethod.Name + ")"
            MsgBox(errorMSG, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(errorMSG)
        End Try

    End Sub

    Private Sub C1TrueDBGrid1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles C1TrueDBGrid1.MouseClick

        Try

            ' Keeps the ribbon display in step when the user selects a cell with the mouse.
            Call Aggiorna_Dati_Griglia()

        Catch ex As Exception

            Cursor = Cursors.Default
            ' Mostra finestra di errore
            Dim sf As StackFrame = New StackFrame()
            Dim errorMSG = ex.Message + ControlChars.NewLine + "(" + Me.Name + " - " + sf.GetMethod.Name + ")"
            MsgBox(errorMSG, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(errorMSG)

        End Try

    End Sub

    ''' <summary>
    ''' Copies the cell value last shown on RibbonButton1 by Aggiorna_Dati_Griglia.
    ''' </summary>
    Private Sub RibbonButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RibbonButton1.Click

        Clipboard.Clear()
        Clipboard.SetText(RibbonButton1.Text)

    End Sub

    ''' <summary>
    ''' Bulk-copies address rows from the table 2000_DATI_INDIRIZZI in a user-chosen database file
    ''' into the project table, then reloads the grid.
    ''' </summary>
    Private Sub ImportFromXREFToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportFromXREFToolStripMenuItem.Click

        Try

            ' Solo se base dati vuota poiché usa il comando di INSERT 
            If C1TrueDBGrid1.Splits(0).Rows.Count - 1 <> -1 Then
                MsgBox("Importazione possibile solo con base dati vuota ...", MsgBoxStyle.Exclamation, "Zaldenix Info")
                Exit Sub
            End If

            Dim openFileDialog1 As New OpenFileDialog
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

            If openFileDialog1.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then

                Cursor = Cursors.WaitCursor
                Application.DoEvents()

                ' The chosen file becomes the connection target. The INSERT below runs on that
                ' connection, so 2000_DATI_INDIRIZZI is read from the chosen file.
                My.Settings.BGA_PRJ_strConn_XREF = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & openFileDialog1.FileName

                Dim dateNOW As Date = Date.Now
                ' Every imported row gets the same extraction date, formatted day/month/year. The
                ' 5th of March becomes 05/03 followed by the four-digit year. The "/" takes the
                ' current culture's date separator.
                Dim DataODIERNA As String = dateNOW.ToString("dd/MM/yyyy")
                ' The target is the project database, addressed by the bracketed external-database
                ' prefix built from the folder and file in settings. The SELECT list is matched to
                ' the INSERT column list by position: the date, then the eleven address fields in
                ' the same order.
                Dim importSQL As String = "INSERT INTO [" & My.Settings.ProjectNAME_FOLDER & "\" & My.Settings.ProjectNAME_ACCDB & ";pwd=YOUR_DB_PASSWORD].ZALDENIX_DATI_INDIRIZZI (DATA_ESTRAZIONEDATI, CODICE_FISCALE, COGNOMENOME_RAGIONESOCIALE, DATA_DI_NASCITA, LUOGO_DI_NASCITA, PROVINCIA_DI_NASCITA, COMUNE_DI_RESIDENZA, LOCALITA_DI_RESIDENZA, PROVINCIA_DI_RESIDENZA, INDIRIZZO_DI_RESIDENZA, CIVICO_DI_RESIDENZA, CAP_RESIDENZA ) SELECT '" & DataODIERNA & "', [2000_DATI_INDIRIZZI.CODICE_FISCALE], [2000_DATI_INDIRIZZI.COGNOMENOME_RAGIONESOCIALE], [2000_DATI_INDIRIZZI.DATA_DI_NASCITA], [2000_DATI_INDIRIZZI.LUOGO_DI_NASCITA], [2000_DATI_INDIRIZZI.PROVINCIA_DI_NASCITA], [2000_DATI_INDIRIZZI.COMUNE_DI_RESIDENZA], [2000_DATI_INDIRIZZI.LOCALITA_DI_RESIDENZA], [2000_DATI_INDIRIZZI.PROVINCIA_DI_RESIDENZA],  [2000_DATI_INDIRIZZI.INDIRIZZO_DI_RESIDENZA], [2000_DATI_INDIRIZZI.CIVICO_DI_RESIDENZA], [2000_DATI_INDIRIZZI.CAP_RESIDENZA] FROM 2000_DATI_INDIRIZZI; "
                Dim importConnection As OleDbConnection = New OleDbConnection(My.Settings.BGA_PRJ_strConn_XREF)
                importConnection.Open()
                ' Finally closes the import connection even when the INSERT fails. The exception
                ' then reaches the outer catch, and the grid is not reloaded.
                Try
                    Dim import As OleDbCommand = New OleDbCommand(importSQL, importConnection)
                    import.ExecuteNonQuery()
                Finally
                    importConnection.Close()
                End Try

                ' The reload reads through the project connection, so the grid shows the rows just
                ' inserted.
                Dim selectSQL As String = "SELECT * FROM ZALDENIX_DATI_INDIRIZZI "
                Call Load_DataBASE(selectSQL)
                Call Aggiorna_Dati_Griglia()
                Cursor = Cursors.Default

            End If

        Catch ex As Exception

            Cursor = Cursors.Default
            ' Mostra finestra di errore
            Dim sf As StackFrame = New StackFrame()
            Dim errorMSG = ex.Message + ControlChars.NewLine + "(" + Me.Name + " - " + sf.GetMethod.Name + ")"
            MsgBox(errorMSG, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(errorMSG)

        End Try

    End Sub

    ''' <summary>
    ''' Same save sequence as Update_DataBASE. The Save button is disabled only when no exception
    ''' occurs, so after a failed save it stays enabled.
    ''' </summary>
    Private Sub SaveDBbutton_Click(sender As System.Object, e As System.EventArgs) Handles SaveDBbutton.Click

        Try

            Application.DoEvents()
            Cursor = Cursors.WaitCursor

            BindingSource1.EndEdit()
            If Not IsNothing(BGA_dataset.GetChanges()) Then
                BGA_dataadapter.AcceptChangesDuringUpdate = True
                BGA_dataadapter.Update(BGA_dataset, "ZALDENIX_DATI_INDIRIZZI")
                BGA_dataadapter.UpdateCommand = BGA_builder.GetUpdateCommand
            End If

            SaveDBbutton.Enabled = False
            Cursor = Cursors.Default

        Catch ex As Exception

            Cursor = Cursors.Default
            Dim sf As StackFrame = New StackFrame()
            Dim errorMSG = ex.Message + ControlChars.NewLine + "(" + Me.Name + " - " + sf.GetMethod.Name + ")"
            MsgBox(errorMSG, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(errorMSG)

        End Try

    End Sub

    Private Sub DeleteFilteredDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteFilteredDataToolStripMenuItem.Click

        Try

            Application.DoEvents()
            ' Button2, No, is the default, so pressing Enter cancels the deletion.
            Dim DIALOG_result As System.Windows.Forms.DialogResult = MessageBox.Show("Do you want to delete all filtered data ?", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            Cursor = Cursors.WaitCursor

            If DIALOG_result = System.Windows.Forms.DialogResult.Yes Then
                ' Walks the displayed rows from last to first. With 3 rows, it deletes index 2,
                ' then 1, then 0. Going backwards keeps the indexes of the rows not yet deleted
                ' unchanged.
                For n As Integer = C1TrueDBGrid1.Splits(0).Rows.Count To 1 Step -1

                    C1TrueDBGrid1.Row = n - 1
                    C1TrueDBGrid1.Delete()

                    ' Each deletion is saved at once. SaveDBbutton_Click shows its own errors, so
                    ' a failed save is detected only by changes left in the table. In that case
                    ' the loop stops, and the remaining rows stay in place.
                    SaveDBbutton_Click(sender, e)
                    If Not IsNothing(BGA_dataset.Tables("ZALDENIX_DATI_INDIRIZZI").GetChanges()) Then
                        Cursor = Cursors.Default
                        Exit Sub
                    End If

                Next

                Call Aggiorna_Dati_Griglia()
                Cursor = Cursors.Default
                MsgBox("All data filtered deleted ... ", MsgBoxStyle.Information, "Zaldenix Info")

            End If

            ' Also resets the wait cursor set before the answer was checked, when the user answers
            ' No.
            Cursor = Cursors.Default

        Catch ex As Exception

            Cursor = Cursors.Default
            Dim sf As StackFrame = New StackFrame()
            Dim errorMSG = ex.Message + ControlChars.NewLine + "(" + Me.Name + " - " + sf.GetMethod.Name + ")"
            MsgBox(errorMSG, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(errorMSG)

        End Try

    End Sub

    ''' <summary>
    ''' Deleting through the navigator changes the DataSet without a cell edit, so the Save button
    ''' is enabled here instead.
    ''' </summary>
    Private Sub BindingNavigatorDeleteItem_Click(sender As System.Object, e As System.EventArgs) Handles BindingNavigatorDeleteItem.Click
        SaveDBbutton.Enabled = True
    End Sub

    Private Sub ToolStripButton3_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton3.Click

        Dim pinfo As C1.Win.C1TrueDBGrid.PrintInfo = C1TrueDBGrid1.PrintInfo
        ' A bold copy of the page header font, with the same name and size.
        Dim fnt As New Font(pinfo.PageHeaderStyle.Font.Name, pinfo.PageHeaderStyle.Font.Size, FontStyle.Bold)

        pinfo.PageHeaderStyle.Font = fnt
        pinfo.PageHeader = "Zaldenix.Evo - Archivio Dati di progetto (ZALDENIX_DATI_INDIRIZZI)"
        pinfo.RepeatColumnHeaders = True
        ' \p is the grid's placeholder for the current page number in printed headers and footers.
        pinfo.PageFooter = "Page: \p"
        pinfo.UseGridColors = False
        pinfo.PrintPreview()

    End Sub

    ''' <summary>
    ''' On close, the user is offered to save pending changes. The Boolean result is ignored because
    ''' the form closes either way.
    ''' </summary>
    Private Sub ProDATI_Indirizzi_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

            Call Verifica_Modifiche_DataBASE()

            ' The layout is saved only at 100% zoom, so the XML keeps unscaled sizes. Saving a
            ' scaled layout would make the next load record scaled sizes as its baseline.
            If Zoom100.Checked = True Then
                C1TrueDBGrid1.SaveLayout(My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER & "\ProDATI_Indirizzi.xml")
            End If

            Me.Visible = False

        Catch ex As Exception

            Cursor = Cursors.Default
            ' Mostra finestra di errore
            Dim sf As StackFrame = New StackFrame()
            Dim errorMSG = ex.Message + ControlChars.NewLine + "(" + Me.Name + " - " + sf.GetMethod.Name + ")"
            MsgBox(errorMSG, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(errorMSG)

        End Try

    End Sub

    ''' <summary>
    ''' Applies the saved layout, loads the whole table, fixes the form's size and position, and
    ''' then records the zoom baselines. The baselines come from the loaded layout and are taken
    ''' only after it is applied.
    ''' </summary>
    Private Sub ProDATI_Indirizzi_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

        Try

            Application.DoEvents()
            Cursor = Cursors.WaitCursor

            Me.C1TrueDBGrid1.DataSource = Me.BindingSource1
            C1TrueDBGrid1.LoadLayout(My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER & "\ProDATI_Indirizzi.xml")
            C1TrueDBGrid1.PreviewInfo.ZoomFactor = 100
            ' The preview window is 80% of the screen in each direction: dividing by 1.25 turns
            ' 1920x1080 into 1536x864.
            C1TrueDBGrid1.PreviewInfo.Size = New System.Drawing.Size(My.Computer.Screen.Bounds.Width / 1.25, My.Computer.Screen.Bounds.Height / 1.25)

            Dim SelectQuery As String = "SELECT * FROM ZALDENIX_DATI_INDIRIZZI "
            Call Load_DataBASE(SelectQuery)
            Call Aggiorna_Dati_Griglia()

            ' The current size is read before Dock is cleared and applied again afterwards, so the
            ' form keeps these dimensions and is placed at the top-left corner.
            Dim x As Integer = Me.Size.Width
            Dim y As Integer = Me.Size.Height

            Me.Dock = DockStyle.None
            Me.Size = New System.Drawing.Size(x, y)
            Me.Location = New System.Drawing.Point(0, 0)

            DimW.Visible = False
            DimH.Visible = False

            C1TrueDBGrid1.VisualStyle = C1.Win.C1TrueDBGrid.VisualStyle.Custom

            ' ********************** da copiare per lo Zoom delle griglie ***********************
            For Each col As C1.Win.C1TrueDBGrid.C1DisplayColumn In C1TrueDBGrid1.Splits(0).DisplayColumns
                ' Widths are stored in display-column order, the same order BGA_Zoom uses when it
                ' indexes this list.
                BGA_Zoom_colWidths.Add(CType(col.Width, Single))
            Next
            BGA_Zoom_rowHeight = C1TrueDBGrid1.RowHeight
            BGA_Zoom_recSelWidth = C1TrueDBGrid1.RecordSelectorWidth
            BGA_Zoom_fontSize = C1TrueDBGrid1.Styles("Normal").Font.Size
            ' **********************************************************************************

            Cursor = Cursors.Default

        Catch ex As Exception

            Cursor = Cursors.Default
            Dim sf As StackFrame = New StackFrame()
            Dim errorMSG = ex.Message + ControlChars.NewLine + "(" + Me.Name + " - " + sf.GetMethod.Name + ")"
            MsgBox(errorMSG, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(errorMSG)

        End Try

    End Sub

End Class
