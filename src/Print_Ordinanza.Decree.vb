' Shows PRINT_DATI_ORDINANZA in a grid through BindingSource1 and BGA_dataset, and lets the user
' save edits, delete the filtered rows or all rows, run Aggiorna_Tabelle_Stampa, copy convocation
' data from ZALDENIX_DATI_PARTICELLE and preview the grid for printing. Edits travel from the grid
' to the dataset and back to the database through BGA_dataadapter. The bulk delete and the
' convocation copy instead run SQL on a fresh OleDb connection and then reload with Load_DataBASE
' followed by Aggiorna_Dati_Griglia. Decree documents are typed into Word from the dataset rows,
' with the owners looked up per parcel. The grid layout is read from an XML file at load and
' written back at close.
Imports System.IO

Partial Public Class Print_Ordinanza
    Inherits System.Windows.Forms.Form

    Private Sub SaveDBbutton_Click(sender As Object, e As EventArgs) Handles SaveDBbutton.Click

        Try
            Application.DoEvents()
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            ' EndEdit pushes any edit still pending in the binding source into the dataset;
            ' without it GetChanges would miss the row being edited.
            Me.BindingSource1.EndEdit()
            ' GetChanges returns Nothing when no row is added, modified or deleted, so the adapter
            ' is not called at all in that case.
            If Not IsNothing(BGA_dataset.GetChanges()) Then
                ' With AcceptChangesDuringUpdate on, every row the adapter writes is marked
                ' Unchanged. A later GetChanges is therefore Nothing only if every write
                ' succeeded, which the filtered delete relies on.
                BGA_dataadapter.AcceptChangesDuringUpdate = True
                BGA_dataadapter.Update(BGA_dataset, "PRINT_DATI_ORDINANZA") ' salva modifiche su base dati 
                BGA_dataadapter.UpdateCommand = BGA_builder.GetUpdateCommand()
            End If
            ' The button stays disabled until the navigator's delete button turns it on again.
            SaveDBbutton.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.Default
        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            ' A new StackFrame here is the frame of this handler, so the message names the method
            ' that failed. The text is also put on the clipboard so the user can paste it.
            Dim sf As New StackFrame()
            Dim errmsg As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & sf.GetMethod.Name & ")"
            MsgBox(errmsg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(errmsg)
        End Try
    End Sub
    '
    '   FILTERED DELETED DATA
    '
    Private Sub DeleteFilteredDataToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteFilteredDataToolStripMenuItem.Click

        Try
            Application.DoEvents()

            '
            '   ask for confirmation ..
            '
            Dim MsgBox_Result As DialogResult
            ' Button2 (No) is the default, so pressing Enter does not delete anything.
            MsgBox_Result = MessageBox.Show("Do you want to delete all filtered data ?", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor


            ' The wait cursor is already set before this test, so the cursor is reset after the If
            ' whatever the answer was.
            If MsgBox_Result = DialogResult.Yes Then
                '
                ' DELETE ALL FILTERED DATA
                '
                For ij = Me.C1TrueDBGrid1.Splits(0).Rows.Count - 1 To 0 Step -1
                    ' Rows are walked from the last to the first so that deleting one does not
                    ' shift the indexes still to be visited; with 3 filtered rows the order is 2,
                    ' 1, 0. Setting Row makes that row current before Delete.
                    Me.C1TrueDBGrid1.Row = ij
                    ' delete data..
                    Me.C1TrueDBGrid1.Delete()
                    ' save data ... 
                    SaveDBbutton_Click(sender, e)
                    ' Each deletion is saved at once. If changes are still pending after the save,
                    ' the save did not complete (its own handler has already shown the error), so
                    ' the loop stops and leaves the rest of the rows.
                    If Not IsNothing(BGA_dataset.Tables("PRINT_DATI_ORDINANZA").GetChanges()) Then
                        Me.Cursor = System.Windows.Forms.Cursors.Default
                        Exit Sub
                    End If
                Next
                '
                'friend .. update grid rows ...
                '
                Aggiorna_Dati_Griglia()
                Me.Cursor = System.Windows.Forms.Cursors.Default
                MsgBox("All data filtered deleted ... ", MsgBoxStyle.Information, "Zaldenix Info")
            End If


            Me.Cursor = System.Windows.Forms.Cursors.Default
        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Dim sf As New StackFrame()
            Dim errmsg As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & sf.GetMethod.Name & ")"
            MsgBox(errmsg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(errmsg)
        End Try

    End Sub
    Private Sub BindingNavigatorDeleteItem_Click(sender As Object, e As EventArgs) Handles BindingNavigatorDeleteItem.Click
        ' Deleting through the navigator only marks the row in the dataset, so saving is enabled
        ' to write that delete back.
        SaveDBbutton.Enabled = True ' abilita bottone salva DATABase
    End Sub
    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripButton3.Click
        With Me.C1TrueDBGrid1.PrintInfo

            ' A new Font is built because a Font's style cannot be changed in place; name and size
            ' are kept and only bold is added.
            Dim newFont As New Font(.PageHeaderStyle.Font.Name, .PageHeaderStyle.Font.Size, FontStyle.Bold)
            .PageHeaderStyle.Font = newFont

            .PageHeader = "Zaldenix.Evo - Archivio Dati di progetto (PRINT_DATI_ORDINANZA)"
            .RepeatColumnHeaders = True
            ' \p in the footer is replaced by the page number when the grid prints.
            .PageFooter = "Page: \p"
            .UseGridColors = False
            .PrintPreview()
        End With
    End Sub
    Private Sub ProDATI_Particelle_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            Verifica_Modifiche_DataBASE()

            For Ij = 0 To Windows.Forms.Application.OpenForms.Count - 1
                If Windows.Forms.Application.OpenForms.Item(Ij).Name.ToString = "MDIParent1" Then
                End If
            Next
            ' The layout is saved only while the Zoom100 item is checked; it is the same file that
            ' the load handler reads.
            If Me.Zoom100.Checked Then
                Me.C1TrueDBGrid1.SaveLayout(My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER + "\Print_Ordinanza.xml")
            End If
            ' nascondi form ... 
            Me.Visible = False
        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Dim sf As New StackFrame()
            Dim errmsg As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & sf.GetMethod.Name & ")"
            MsgBox(errmsg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(errmsg)
        End Try

    End Sub

    Private Sub ProDATI_Particelle_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            Dim BGA_SQL As String ' stringa di definizione SQL
            Application.DoEvents()
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            ' The grid is bound to BindingSource1, which is also the source that
            ' SaveDBbutton_Click ends edits on.
            Me.C1TrueDBGrid1.DataSource = Me.BindingSource1

            ' The layout is applied before the column widths, row height and font are read below,
            ' so those values come from the saved layout.
            Me.C1TrueDBGrid1.LoadLayout(My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER + "\Print_Ordinanza.xml")

            ' Sets the zoom percentage at which the print preview is displyed
            Me.C1TrueDBGrid1.PreviewInfo.ZoomFactor = 100
            ' Sets the size and location of the print preview
            Me.C1TrueDBGrid1.PreviewInfo.Size = New System.Drawing.Size( _
                CInt(My.Computer.Screen.Bounds.Width / 1.25), _
                CInt(My.Computer.Screen.Bounds.Height / 1.25))

            BGA_SQL = "SELECT * FROM PRINT_DATI_ORDINANZA "
            Load_DataBASE(BGA_SQL)
            Aggiorna_Dati_Griglia()

            ' The size is read while the form is still docked and set again after undocking, so
            ' the form keeps that size and moves to the top-left corner.
            Dim MyClientSize = Me.Size
            Me.Dock = DockStyle.None
            Me.Size = New Size(MyClientSize.Width, MyClientSize.Height)
            Me.Location = New Point(0, 0)

            DimW.Visible = False
            DimH.Visible = False

            ' GridStyle
            C1TrueDBGrid1.VisualStyle = C1.Win.C1TrueDBGrid.VisualStyle.Custom
            '
            ' get the Col widths ... 
            '
            For Each column As C1.Win.C1TrueDBGrid.C1DisplayColumn In Me.C1TrueDBGrid1.Splits(0).DisplayColumns
                ' Each display column width of the first split is added in display order, so the
                ' list index matches the column position.
                Me.BGA_Zoom_colWidths.Add(CSng(column.Width))
            Next

            ' get the row height ... 
            '
            BGA_Zoom_rowHeight = Me.C1TrueDBGrid1.RowHeight
            '
            ' get the record selector width
            '
            BGA_Zoom_recSelWidth = Me.C1TrueDBGrid1.RecordSelectorWidth
            '
            ' get the font size ... 
            '
            Me.BGA_Zoom_fontSize = Me.C1TrueDBGrid1.Styles("Normal").Font.Size
            '
            '   dim titoli schede ... tmp
            '
            Dim fileConfig As New FileInfo(My.Settings.User_MYDOCUMENT_APPDATA_FOLDER + "\TitoliSchede.tmp")
            ' The seven lines are read in a fixed order into Titolo1 to Titolo6 and then Note. A
            ' file with fewer lines makes LineInput fail, which ends in the Catch with the
            ' settings filled only up to that line.
            If fileConfig.Exists Then
                FileOpen(1, My.Settings.User_MYDOCUMENT_APPDATA_FOLDER + "\TitoliSchede.tmp", OpenMode.Input)
                My.Settings.Print_Schede_Titolo1 = LineInput(1)
                My.Settings.Print_Schede_Titolo2 = LineInput(1)
                My.Settings.Print_Schede_Titolo3 = LineInput(1)
                My.Settings.Print_Schede_Titolo4 = LineInput(1)
                My.Settings.Print_Schede_Titolo5 = LineInput(1)
                My.Settings.Print_Schede_Titolo6 = LineInput(1)
                My.Settings.Print_Schede_Note = LineInput(1)
                ' FileClose with no arguments closes every file opened with FileOpen, including
                ' file number 1.
                FileClose()
            Else
                If Not (fileConfig.Exists) Then
                    ' Without the file, the six titles and the note fall back to these fixed
                    ' Italian texts.
                    My.Settings.Print_Schede_Titolo1 = "Superficie da occupare"
                    My.Settings.Print_Schede_Titolo2 = "Superficie da asservire"
                    My.Settings.Print_Schede_Titolo3 = "Superficie da espropriare"
                    My.Settings.Print_Schede_Titolo4 = "Superficie ind. extra 1"
                    My.Settings.Print_Schede_Titolo5 = "Superficie ind. extra 2"
                    My.Settings.Print_Schede_Titolo6 = "Superficie ind. extra 3"
                    My.Settings.Print_Schede_Note = "(*) Maggiorazioni a norma di legge se dovute"
                End If
            End If
            Me.Cursor = System.Windows.Forms.Cursors.Default
        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Dim sf As New StackFrame()
            Dim errmsg As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & sf.GetMethod.Name & ")"
            MsgBox(errmsg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(errmsg)
        End Try
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            ' Aggiorna Tabelle
            Application.DoEvents()

            ' The table is reloaded and the grid refreshed only after Aggiorna_Tabelle_Stampa
            ' returns; if it throws, the grid keeps its old data.
            Aggiorna_Tabelle_Stampa()

            Load_DataBASE("SELECT * FROM PRINT_DATI_ORDINANZA ")
            Aggiorna_Dati_Griglia()
            Me.Cursor = System.Windows.Forms.Cursors.Default
        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Dim errmsg As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & (New StackFrame).GetMethod.Name & ")"
            MsgBox(errmsg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(errmsg)
        End Try
    End Sub

    Private Sub DeleteAllDataToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteAllDataToolStripMenuItem.Click
        Try
            Dim result As DialogResult = MessageBox.Show("Do you want to delete all data ?", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If result = Windows.Forms.DialogResult.Yes Then
                Application.DoEvents()
                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

                ' The delete runs directly on the database rather than through the dataset, so the
                ' dataset must be reloaded afterwards or the grid would still show the removed
                ' rows.
                Dim DB_strConn As New OleDb.OleDbConnection(My.Settings.BGA_PRJ_strConn)
                DB_strConn.Open()
                Dim MDB_cmd As New OleDb.OleDbCommand("DELETE * FROM PRINT_DATI_ORDINANZA ", DB_strConn)
                MDB_cmd.ExecuteNonQuery()
                DB_strConn.Close()

                Load_DataBASE("SELECT * FROM PRINT_DATI_ORDINANZA ")
                Aggiorna_Dati_Griglia()

                Me.Cursor = System.Windows.Forms.Cursors.Default
                MsgBox("All data deleted ... ", MsgBoxStyle.Information, "Zaldenix Info")
            End If
        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Dim errmsg As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & (New StackFrame).GetMethod.Name & ")"
            MsgBox(errmsg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(errmsg)
        End Try
    End Sub

    'Inserisce nella tabella di stampa i dati di convocazione delle particelle
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Try
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            ' Update_DataBASE runs before the join update, so its effect comes first in the
            ' sequence.
            Update_DataBASE()

            Dim DB_strConn As New OleDb.OleDbConnection(My.Settings.BGA_PRJ_strConn)
            DB_strConn.Open()
            ' For every print row whose IDENTIFICATIVO_IMMOBILE matches a parcel row, the
            ' convocation date, time and technician are copied from the parcel; print rows with no
            ' match keep their values.
            Dim MDB_cmd As New OleDb.OleDbCommand("UPDATE PRINT_DATI_ORDINANZA INNER JOIN ZALDENIX_DATI_PARTICELLE ON PRINT_DATI_ORDINANZA.IDENTIFICATIVO_IMMOBILE = ZALDENIX_DATI_PARTICELLE.IDENTIFICATIVO_IMMOBILE SET PRINT_DATI_ORDINANZA.DATA_CONVOCAZIONE = ZALDENIX_DATI_PARTICELLE.DATA_CONVOCAZIONE, PRINT_DATI_ORDINANZA.ORA_CONVOCAZIONE = ZALDENIX_DATI_PARTICELLE.ORA_CONVOCAZIONE, PRINT_DATI_ORDINANZA.TECNICO_CONVOCAZIONE = ZALDENIX_DATI_PARTICELLE.TECNICO_CONVOCAZIONE", DB_strConn)
            MDB_cmd.ExecuteNonQuery()
            DB_strConn.Close()

            ' The copy changed the database, not the dataset, so the table is reloaded to show the
            ' new values.
            Load_DataBASE("SELECT * FROM PRINT_DATI_ORDINANZA ")
            Aggiorna_Dati_Griglia()
            Me.Cursor = System.Windows.Forms.Cursors.Default
        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Dim errmsg As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & (New StackFrame).GetMethod.Name & ")"
            MsgBox(errmsg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(errmsg)
        End Try
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' True makes the full layout with one block per parcel, False the one-line-per-parcel
        ' layout.
        Decreto_WORD(True)
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Decreto_WORD(False)
    End Sub

    ''' <summary>
    ''' Scrive il decreto in WORD dalle righe della griglia per il tipo di indennità scelto
    ''' (RadioButton1-6), con gli intestati di ogni particella: completo, con tutti i dati di ogni
    ''' particella, o compatto, una riga per particella; con CheckBox1 anche le indennità parziali.
    ''' Il file va nella cartella di progetto.
    ''' </summary>
    Private Sub Decreto_WORD(ByVal Completo As Boolean)
        Try
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Update_DataBASE()

            ' The two arrays are parallel: RadioButton1 matches OCCUPARE_, RadioButton6 matches
            ' IND_EXTRA3_, and the prefix is joined to column names such as SUPERFICIE or
            ' TOTINDENNITA.
            Dim Tipi() As RadioButton = {RadioButton1, RadioButton2, RadioButton3, RadioButton4, RadioButton5, RadioButton6}
            Dim Gruppi() As String = {"OCCUPARE_", "ASSERVIRE_", "ESPROPRIARE_", "IND_EXTRA1_", "IND_EXTRA2_", "IND_EXTRA3_"}
            ' FindIndex returns the first checked button, or -1 when none is checked. For example,
            ' with RadioButton3 checked n is 2 and G is ESPROPRIARE_, so the columns read are
            ' ESPROPRIARE_SUPERFICIE, ESPROPRIARE_TOTINDENNITA and so on.
            Dim n As Integer = Array.FindIndex(Tipi, Function(r) r.Checked)
            If n < 0 Then
                Me.Cursor = System.Windows.Forms.Cursors.Default
                MsgBox("Selezionare il tipo di indennità ...", MsgBoxStyle.Information, "Zaldenix Info")
                Exit Sub
            End If
            Dim G As String = Gruppi(n)

            ' Word is driven by late-bound COM through Object variables, so the member calls below
            ' are resolved at run time.
            Dim WordApp As Object = CreateObject("Word.Application")
            Dim Documento As Object = WordApp.Documents.Add()
            ' All text is typed at the selection, which moves forward after each call. Two
            ' TypeParagraph calls in a row leave an empty line.
            Dim Testo As Object = WordApp.Selection
            Testo.TypeText("DECRETO DI " & UCase(Tipi(n).Text) & " - " & My.Settings.ProjectNAME)
            Testo.TypeParagraph()
            Testo.TypeParagraph()

            Dim Totale As Double = 0
            ' The owners of each parcel are read from PRINT_DATI_PROPRIETARI, which Crea tabella dati rebuilds.
            Dim DB_strConn As New OleDb.OleDbConnection(My.Settings.BGA_PRJ_strConn)
            ' One connection is opened for the whole loop and reused by the owner query of every
            ' parcel.
            DB_strConn.Open()
            For Each Riga As DataRow In BGA_dataset.Tables("PRINT_DATI_ORDINANZA").Rows
                ' Only parcels with cadastral data and with the chosen indemnity (surface or amount) go into the decree.
                If Riga("IDENTIFICATIVO_IMMOBILE").ToString = "" OrElse (Val(Riga(G & "SUPERFICIE").ToString) = 0 AndAlso Val(Riga(G & "TOTINDENNITA").ToString) = 0) Then Continue For
                Dim MDB_ds As New DataSet
                Dim MDB_da As New OleDb.OleDbDataAdapter("SELECT * FROM PRINT_DATI_PROPRIETARI WHERE IDENTIFICATIVO_IMMOBILE = ? ", DB_strConn)
                ' OleDb binds parameters by position to the ? placeholder, so the name given here
                ' is only a label.
                MDB_da.SelectCommand.Parameters.AddWithValue("@IDENTIFICATIVO_IMMOBILE", Riga("IDENTIFICATIVO_IMMOBILE").ToString)
                MDB_da.Fill(MDB_ds, "PRINT_DATI_PROPRIETARI")
                Dim Proprietari As DataRowCollection = MDB_ds.Tables("PRINT_DATI_PROPRIETARI").Rows
                Dim Nomi As New List(Of String)
                For Each Prop As DataRow In Proprietari
                    ' Trim drops the trailing space when NOME is empty, as with a company that has
                    ' only a business name.
                    Nomi.Add(Trim(Prop("COGNOME_RAGIONESOCIALE").ToString & " " & Prop("NOME").ToString))
                Next
                Dim Particella As String = "Comune: " & Riga("COMUNE").ToString & " Sez.: " & Riga("SEZIONE").ToString & " Fg.: " & Riga("FOGLIO").ToString & " Pc.: " & Riga("NUMERO").ToString
                Dim Parziali As String = "Indennità: € " & Riga(G & "INDENNITA").ToString & " - Maggiorazioni: " & Riga(G & "MAGGIORAZIONIPERC").ToString & " %"
                ' Only rows that passed the filter are added, and the sum is printed once after
                ' the loop.
                Totale += Val(Riga(G & "TOTINDENNITA").ToString)
                If Completo Then
                    Testo.TypeText("Ditta n. " & Riga("ID_DITTA").ToString & " - Prog. " & Riga("PROGRESSIVO_PROGETTO").ToString)
                    Testo.TypeParagraph()
                    ' Nomi was filled in the same order as Proprietari, so index i refers to the
                    ' same owner in both.
                    For i As Integer = 0 To Nomi.Count - 1
                        Testo.TypeText(Nomi(i) & " - C.F.: " & Proprietari(i)("CODICE_FISCALE").ToString & " - " & Proprietari(i)("TITOLO_DIRITTO").ToString & " " & Proprietari(i)("QUOTA_NUMERATORE").ToString & "/" & Proprietari(i)("QUOTA_DENOMINATORE").ToString)
                        Testo.TypeParagraph()
                    Next
                    Testo.TypeText(Particella)
                    Testo.TypeParagraph()
                    Testo.TypeText("Qualità: " & Riga("QUALITA_DESCRIZIONE").ToString & " Classe: " & Riga("CLASSE").ToString & " - Sup. catastale: ha " & Riga("SUP_ETTARI").ToString & " a " & Riga("SUP_ARE").ToString & " ca " & Riga("SUP_CENTIARE").ToString)
                    Testo.TypeParagraph()
                    Testo.TypeText(Tipi(n).Text & ": mq " & Riga(G & "SUPERFICIE").ToString & " - €/mq " & Riga(G & "INDENNITAEUROMQ").ToString)
                    Testo.TypeParagraph()
                    If CheckBox1.Checked Then
                        Testo.TypeText(Parziali)
                        Testo.TypeParagraph()
                    End If
                    Testo.TypeText("Indennità totale: € " & Riga(G & "TOTINDENNITA").ToString)
                    Testo.TypeParagraph()
                    Testo.TypeParagraph()
                Else
                    ' All of a parcel's data ends up on one line; with two owners it reads like
                    ' "Ditta n. 12 (A, B) - Comune: ... - mq 350 - Totale: € 1200". The partial
                    ' amounts are inserted before the total only when CheckBox1 is checked.
                    Testo.TypeText("Ditta n. " & Riga("ID_DITTA").ToString & " (" & String.Join(", ", Nomi) & ") - " & Particella & " - mq " & Riga(G & "SUPERFICIE").ToString & If(CheckBox1.Checked, " - " & Parziali, "") & " - Totale: € " & Riga(G & "TOTINDENNITA").ToString)
                    Testo.TypeParagraph()
                End If
            Next
            DB_strConn.Close()
            Testo.TypeParagraph()
            ' The format 0.00 always shows two decimals; a sum of 1234.5 prints as 1234.50, using
            ' the current culture's decimal separator.
            Testo.TypeText("Totale indennità: € " & Totale.ToString("0.00"))
            Testo.TypeParagraph()

            ' The name is built from the project name, the layout and the chosen button's text.
            ' For example, a project P with the compact layout and a button X gives "P - Decreto
            ' compatto (X).docx" in the project folder.
            Dim NomeFile As String = My.Settings.ProjectNAME_FOLDER & "\" & My.Settings.ProjectNAME & " - Decreto " & If(Completo, "completo", "compatto") & " (" & Tipi(n).Text & ").docx"
            Documento.SaveAs(NomeFile)
            ' The document is closed before Quit, so Word ends without a document still open.
            Documento.Close()
            WordApp.Quit()

            Me.Cursor = System.Windows.Forms.Cursors.Default
            MsgBox("Decreto creato: " & NomeFile, MsgBoxStyle.Information, "Zaldenix Info")
        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Dim errmsg As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & (New StackFrame).GetMethod.Name & ")"
            MsgBox(errmsg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(errmsg)
        End Try
    End Sub
End Class
