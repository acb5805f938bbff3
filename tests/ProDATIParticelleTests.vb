Imports System.IO
Imports C1.Win.C1TrueDBGrid

''' <summary>
''' ProDATI_ListaPPCC (project parcel list), ProDATI_Particelle (parcels) and ProDATI_ImportZALDENIX4
''' (import of a Zaldenix 4 project), opened from MDIParent1's menu on a new project.
''' </summary>
Public Class ProDATIParticelleTests

    '---------------------------------------------------------------------------------------------
    ' Helpers
    '---------------------------------------------------------------------------------------------

    ' A new project with the shipped grid layouts, and the main window that opens the forms.
    Private Function Avvia() As String
        ' Each call makes a fresh project, so tests share no data.
        Dim Cartella = Progetto.Nuovo()
        Dim Griglie = Path.Combine(Cartella, "XMLGRID")
        Directory.CreateDirectory(Griglie)
        ' Copies every shipped layout, overwriting, so each form starts from the shipped columns.
        For Each f In Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AppData", "XMLGRID"))
            File.Copy(f, Path.Combine(Griglie, Path.GetFileName(f)), True)
        Next
        ' Layout, database and documents folders all point at the new project, so the forms open
        ' its database and save their layouts there.
        RalreNo.My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER = Griglie
        RalreNo.My.Settings.User_MYDOCUMENT_DATABASE_FOLDER = Cartella
        RalreNo.My.Settings.User_MYDOCUMENT_FOLDER = Cartella
        RalreNo.My.Forms.MDIParent1.Show()
        ' OK is the default answer to boxes until a test sets another.
        Dialoghi.Avvia(DialogResult.OK)
        Return Cartella
    End Function

    Private Function Lista() As RalreNo.ProDATI_ListaPPCC
        ' Opens the form through the main window's menu and returns the default instance that the
        ' menu showed.
        RalreNo.My.Forms.MDIParent1.ProDATI_ListaPPCCToolStripMenuItem.PerformClick()
        Return RalreNo.My.Forms.ProDATI_ListaPPCC
    End Function

    Private Function Particelle() As RalreNo.ProDATI_Particelle
        RalreNo.My.Forms.MDIParent1.ProDATI_ParticelleToolStripMenuItem.PerformClick()
        Return RalreNo.My.Forms.ProDATI_Particelle
    End Function

    Private Function Importa() As RalreNo.ProDATI_ImportZALDENIX4
        RalreNo.My.Forms.MDIParent1.ProDATI_ImportZALDENIX4ToolStripMenuItem.PerformClick()
        Return RalreNo.My.Forms.ProDATI_ImportZALDENIX4
    End Function

    Private Sub Chiudi(f As Form)
        ' No answers any box shown on close. The form closes before the main window.
        Dialoghi.Avvia(DialogResult.No)
        f.Close()
        RalreNo.My.Forms.MDIParent1.Close()
    End Sub

    ' Parcel list rows: progressivo, comune, sezione, foglio, numero.
    Private Sub Righe(ParamArray r()() As Object)
        For Each v In r
            ' Each array is passed as the whole parameter list and fills the five ? in order.
            Progetto.Esegui("INSERT INTO ZALDENIX_LISTA_PROGETTO (PROGRESSIVO_PROGETTO, CODICE_AMMINISTRATIVO, SEZIONE, FOGLIO, NUMERO) VALUES (?, ?, ?, ?, ?)", v)
        Next
    End Sub

    ' Parcels: comune, sezione, foglio, numero, identificativo.
    Private Sub Parcelle(ParamArray r()() As Object)
        For Each v In r
            ' Order: comune, sezione, foglio, numero, identifier. No other parcel column is set.
            Progetto.Esegui("INSERT INTO ZALDENIX_DATI_PARTICELLE (CODICE_AMMINISTRATIVO, SEZIONE, FOGLIO, NUMERO, IDENTIFICATIVO_IMMOBILE) VALUES (?, ?, ?, ?, ?)", v)
        Next
    End Sub

    Private Sub Proprietari(ParamArray r()() As Object)
        For Each v In r
            ' Order: parcel identifier, surname.
            Progetto.Esegui("INSERT INTO ZALDENIX_DATI_PROPRIETARI (IDENTIFICATIVO_IMMOBILE, COGNOME_RAGIONESOCIALE) VALUES (?, ?)", v)
        Next
    End Sub

    Private Function Valori(sql As String) As List(Of String)
        ' First column of each row, as text, for comparing database contents.
        Return Progetto.Leggi(sql).Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString()).ToList()
    End Function

    ' The values of a column in the grid's rows, top to bottom.
    Private Function Colonna(g As C1TrueDBGrid, campo As String) As List(Of String)
        Dim r As New List(Of String)
        ' The current row is moved through every shown row and Value read at each, so the result
        ' follows the grid's filter and sort. The grid is left on its last row.
        For i = 0 To g.Splits(0).Rows.Count - 1
            g.Row = i
            r.Add(g.Columns(campo).Value.ToString())
        Next
        Return r
    End Function

    Private Sub Tasto(g As C1TrueDBGrid, k As Keys)
        ' Calls Control.OnKeyDown on the grid itself, key down only, so only KeyDown handlers run.
        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(g, {New KeyEventArgs(k)})
    End Sub

    ' Closes the print preview, and any message it shows while it opens, as a user would.
    Private Sub Anteprima(stampa As ToolStripButton)
        ' The timer fires every 100 ms on the UI thread while the preview's modal loop runs. Each
        ' tick sets DialogResult OK on every modal form, which closes the preview and any box it
        ' raises.
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               ' ToList takes a snapshot first, since closing a form changes
                               ' OpenForms while the loop runs.
                               For Each d In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToList()
                                   d.DialogResult = DialogResult.OK
                               Next
                           End Sub
        t.Start()
        stampa.PerformClick()
        ' PerformClick returns only after the preview closes. Disposing the timer then stops
        ' further ticks.
        t.Dispose()
    End Sub

    ' Another database file (SQLite, as the OleDb replacement opens it) made by the SQL given.
    Private Function Database(percorso As String, ParamArray sql() As String) As String
        ' The empty file exists before the connection opens it.
        File.WriteAllBytes(percorso, {})
        ' Progetto.OleDb builds a connection by type name from the path given. The statements run
        ' in order on it before it closes.
        Dim c = Progetto.OleDb("OleDbConnection", "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & percorso)
        c.Open()
        For Each s In sql
            Progetto.OleDb("OleDbCommand", s, c).ExecuteNonQuery()
        Next
        c.Close()
        Return percorso
    End Function

    '---------------------------------------------------------------------------------------------
    ' ProDATI_ListaPPCC
    '---------------------------------------------------------------------------------------------

    <Fact>
    Public Sub Lista_shows_edits_and_saves()
        Avvia()
        ' Inserted out of order. The grid shows progressivo 1 then 2.
        Righe({2, "A001", "", "5", "7"}, {1, "A001", "", "5", "3"})
        Dim f = Lista()
        Assert.Equal({"1", "2"}, Colonna(f.C1TrueDBGrid1, "PROGRESSIVO_PROGETTO"))
        f.C1TrueDBGrid1.Row = 0
        ' Row 0 is progressivo 1 (pc 3). Save writes 33 there, so the database gives 33 then 7.
        f.C1TrueDBGrid1.Columns("NUMERO").Value = "33"
        f.SaveDBbutton.PerformClick()
        Assert.Equal({"33", "7"}, Valori("SELECT NUMERO FROM ZALDENIX_LISTA_PROGETTO ORDER BY PROGRESSIVO_PROGETTO"))
        Chiudi(f)
    End Sub

    <Fact>
    Public Sub Lista_F3_and_F4_search_and_View_All_shows_everything()
        Avvia()
        Righe({1, "A001", "", "5", "3"}, {2, "B002", "", "12", "5"}, {3, "A001", "", "15", "12"})
        Dim f = Lista()
        Dim g = f.C1TrueDBGrid1
        ' Col 3 is taken to be FOGLIO: "1*" keeps 12 and 15 and drops 5.
        g.Col = 3
        Dialoghi.Avvia(DialogResult.No, "1*")
        Tasto(g, Keys.F3)
        Assert.Equal({"12", "15"}, Colonna(g, "FOGLIO"))
        ' F4 with "12" looks in every column. It finds row 2 by FOGLIO and row 3 by NUMERO.
        Dialoghi.Avvia(DialogResult.No, "12")
        Tasto(g, Keys.F4)
        Assert.Equal({"2", "3"}, Colonna(g, "PROGRESSIVO_PROGETTO"))
        f.ViewAllToolStripMenuItem.PerformClick()
        Assert.Equal(3, g.Splits(0).Rows.Count)
        Chiudi(f)
    End Sub

    ' A search that finds fewer rows than the row the user stood on (the last of many).
    <Fact>
    Public Sub Lista_F3_from_the_last_row_to_fewer_rows_shows_them()
        Avvia()
        Righe({1, "A001", "", "5", "3"}, {2, "B002", "", "5", "4"}, {3, "B002", "", "6", "1"})
        Dim f = Lista()
        Dim g = f.C1TrueDBGrid1
        ' The search starts from the last of three rows and finds only one. It must show that row
        ' with no box.
        g.MoveLast()
        ' Col 1 is taken to be CODICE_AMMINISTRATIVO. "A*" matches only progressivo 1.
        g.Col = 1
        Dialoghi.Avvia(DialogResult.No, "A*")
        Tasto(g, Keys.F3)
        Assert.Empty(Dialoghi.Testi)
        Assert.Equal({"1"}, Colonna(g, "PROGRESSIVO_PROGETTO"))
        Chiudi(f)
    End Sub

    <Fact>
    Public Sub Lista_Column_Filter_turns_the_dropdowns_of_every_column_on_and_off()
        Avvia()
        Dim f = Lista()
        f.ColumnFilterToolStripMenuItem.PerformClick()
        Assert.True(f.ColumnFilterToolStripMenuItem.Checked)
        Assert.All(f.C1TrueDBGrid1.Columns.Cast(Of C1DataColumn), Sub(c) Assert.True(c.FilterDropdown))
        f.ColumnFilterToolStripMenuItem.PerformClick()
        Assert.False(f.ColumnFilterToolStripMenuItem.Checked)
        Assert.All(f.C1TrueDBGrid1.Columns.Cast(Of C1DataColumn), Sub(c) Assert.False(c.FilterDropdown))
        Chiudi(f)
    End Sub

    <Fact>
    Public Sub Lista_Delete_Filtered_data_deletes_the_filtered_rows_only()
        Avvia()
        Righe({1, "A001", "", "5", "3"}, {2, "B002", "", "5", "4"}, {3, "A001", "", "6", "1"}, {4, "A001", "", "7", "2"}, {5, "C003", "", "8", "2"})
        Dim f = Lista()
        ' The filter keeps the A001 rows 1, 3 and 4. The delete removes only those, leaving 2 and
        ' 5.
        f.C1TrueDBGrid1.Columns("CODICE_AMMINISTRATIVO").FilterText = "A001"
        Dialoghi.Avvia(DialogResult.Yes)
        f.DeleteFilteredDataToolStripMenuItem.PerformClick()
        Assert.Equal({"2", "5"}, Valori("SELECT PROGRESSIVO_PROGETTO FROM ZALDENIX_LISTA_PROGETTO ORDER BY PROGRESSIVO_PROGETTO"))
        ' Rows found by an F3 search are the filtered ones too.
        f.C1TrueDBGrid1.Columns("CODICE_AMMINISTRATIVO").FilterText = ""
        f.C1TrueDBGrid1.Col = f.C1TrueDBGrid1.Columns.IndexOf(f.C1TrueDBGrid1.Columns("CODICE_AMMINISTRATIVO"))
        ' With the filter cleared, an F3 search for C003 leaves row 5, and the delete removes it.
        Dialoghi.Avvia(DialogResult.No, "C003")
        Tasto(f.C1TrueDBGrid1, Keys.F3)
        Dialoghi.Avvia(DialogResult.Yes)
        f.DeleteFilteredDataToolStripMenuItem.PerformClick()
        Assert.Equal({"2"}, Valori("SELECT PROGRESSIVO_PROGETTO FROM ZALDENIX_LISTA_PROGETTO"))
        Chiudi(f)
    End Sub

    <Fact>
    Public Sub Lista_sorts_by_comune_foglio_and_numero_as_numbers()
        Avvia()
        ' Global order is comune, then foglio and numero as numbers. A001: fg 2 (#5), fg 9 nr 9
        ' (#4), fg 9 nr 10 (#2), fg 10 (#3), then B002 (#1). A text sort would put "10" before
        ' "2".
        Righe({1, "B002", "", "10", "2"}, {2, "A001", "", "9", "10"}, {3, "A001", "", "10", "1"}, {4, "A001", "", "9", "9"}, {5, "A001", "", "2", "100"})
        Dim f = Lista()
        f.OrdinamentoGlobaleToolStripMenuItem.PerformClick()
        Assert.Equal({"5", "4", "2", "3", "1"}, Colonna(f.C1TrueDBGrid1, "PROGRESSIVO_PROGETTO"))
        f.C1TrueDBGrid1.Col = 1
        ' The selective sort keeps only rows whose current column (Col 1) equals A001, in the same
        ' order.
        Dialoghi.Avvia(DialogResult.No, "A001")
        f.OrdinamentoSelettivoToolStripMenuItem.PerformClick()
        Assert.Equal({"5", "4", "2", "3"}, Colonna(f.C1TrueDBGrid1, "PROGRESSIVO_PROGETTO"))
        Chiudi(f)
    End Sub

    <Fact>
    Public Sub Lista_Duplica_record_adds_the_next_progressivo_with_comune_sezione_foglio_also_after_a_sort()
        Avvia()
        Righe({1, "B002", "", "6", "4"}, {2, "A001", "S", "5", "3"})
        Dim f = Lista()
        ' After the sort, row 0 is the A001 row (progressivo 2).
        f.OrdinamentoGlobaleToolStripMenuItem.PerformClick()
        f.C1TrueDBGrid1.Row = 0
        ' The duplicate takes max progressivo + 1 = 3 and copies comune, sezione S and foglio from
        ' the row shown at row 0, not from the first row inserted.
        f.ToolStripButton4.PerformClick()
        Dim t = Progetto.Leggi("SELECT PROGRESSIVO_PROGETTO, CODICE_AMMINISTRATIVO, SEZIONE, FOGLIO FROM ZALDENIX_LISTA_PROGETTO WHERE PROGRESSIVO_PROGETTO = 3")
        Assert.Equal({"3", "A001", "S", "5"}, t.Rows(0).ItemArray.Select(Function(v) v.ToString()))
        Assert.Equal(3, f.C1TrueDBGrid1.Splits(0).Rows.Count)
        Chiudi(f)
    End Sub

    <Fact>
    Public Sub Lista_Ins_Prog_renumbers_every_row_from_the_number_typed()
        Avvia()
        Righe({7, "A001", "", "5", "3"}, {9, "A001", "", "5", "4"}, {12, "A001", "", "6", "1"})
        Dim f = Lista()
        Dialoghi.Avvia(DialogResult.Yes, "20")
        ' The number typed becomes the first progressivo. The rows are renumbered by one in ID
        ' order, so 7, 9, 12 become 20, 21, 22.
        f.ToolStripButton6.PerformClick()
        Assert.Equal({"20", "21", "22"}, Valori("SELECT PROGRESSIVO_PROGETTO FROM ZALDENIX_LISTA_PROGETTO ORDER BY ID"))
        Chiudi(f)
    End Sub

    <Fact>
    Public Sub Lista_Cancella_record_deletes_the_row_its_parcel_and_the_parcel_owners()
        Avvia()
        Righe({1, "A001", "", "5", "3"}, {2, "A001", "", "5", "4"})
        ' Parcels 100 and 101 match the list rows by foglio and numero. ROSSI and BIANCHI own 100,
        ' VERDI owns 101.
        Parcelle({"A001", "", "5", "3", "100"}, {"A001", "", "5", "4", "101"})
        Proprietari({"100", "ROSSI"}, {"100", "BIANCHI"}, {"101", "VERDI"})
        Dim f = Lista()
        f.C1TrueDBGrid1.Row = 0
        Dialoghi.Avvia(DialogResult.Yes)
        ' Deleting list row 0 (fg 5 pc 3) also removes parcel 100 and both of its owners. Row 2's
        ' data stays.
        f.ToolStripButton7.PerformClick()
        Assert.Equal({"2"}, Valori("SELECT PROGRESSIVO_PROGETTO FROM ZALDENIX_LISTA_PROGETTO"))
        Assert.Equal({"101"}, Valori("SELECT IDENTIFICATIVO_IMMOBILE FROM ZALDENIX_DATI_PARTICELLE"))
        Assert.Equal({"VERDI"}, Valori("SELECT COGNOME_RAGIONESOCIALE FROM ZALDENIX_DATI_PROPRIETARI"))
        Assert.Equal(1, f.C1TrueDBGrid1.Splits(0).Rows.Count)
        Chiudi(f)
    End Sub

    <Fact>
    Public Sub Lista_imports_2000_LISTA_PROGETTO_of_another_database_into_an_empty_list_only()
        Dim Cartella = Avvia()
        ' Source table with untyped columns and two rows. Only NUMERO is checked after the import.
        Dim Xref = Database(Path.Combine(Cartella, "xref.accdb"),
            "CREATE TABLE [2000_LISTA_PROGETTO] (ID INTEGER PRIMARY KEY, PROGRESSIVO_PROGETTO, CODICE_AMMINISTRATIVO, SEZIONE, FOGLIO, NUMERO, ELABORATA)",
            "INSERT INTO [2000_LISTA_PROGETTO] VALUES (1, 1, 'A001', '', '5', '3', 0), (2, 2, 'A001', '', '5', '4', 1)")
        Dim f = Lista()
        Dialoghi.Avvia(DialogResult.OK, Xref)
        f.ImportFromXREFToolStripMenuItem.PerformClick()
        Assert.Equal({"3", "4"}, Colonna(f.C1TrueDBGrid1, "NUMERO"))
        Assert.Equal({"3", "4"}, Valori("SELECT NUMERO FROM ZALDENIX_LISTA_PROGETTO ORDER BY PROGRESSIVO_PROGETTO"))
        ' A second import into a list that is no longer empty is refused with a box, and the count
        ' stays 2.
        Dialoghi.Avvia(DialogResult.OK, Xref)
        f.ImportFromXREFToolStripMenuItem.PerformClick()
        Assert.Contains("Importazione possibile solo con base dati vuota ...", Dialoghi.Testi)
        Assert.Equal(2, Valori("SELECT NUMERO FROM ZALDENIX_LISTA_PROGETTO").Count)
        Chiudi(f)
    End Sub

    <Fact>
    Public Sub Lista_Export_Print_Zoom_and_layout()
        Dim Cartella = Avvia()
        Righe({1, "A001", "", "5", "3"})
        Dim f = Lista()
        Dim Altezza = f.C1TrueDBGrid1.RowHeight
        ' Zoom 200 doubles the row height and Zoom 100 restores it exactly.
        f.Zoom200.PerformClick()
        Assert.Equal(Altezza * 2, f.C1TrueDBGrid1.RowHeight)
        f.Zoom100.PerformClick()
        Assert.Equal(Altezza, f.C1TrueDBGrid1.RowHeight)
        Dim Esportato = Path.Combine(Cartella, "lista.csv")
        ' The export writes to the path typed at the prompt.
        Dialoghi.Avvia(DialogResult.OK, Esportato)
        f.ExportDataToolStripMenuItem.PerformClick()
        Assert.Contains("A001", File.ReadAllText(Esportato))
        Anteprima(f.ToolStripButton3)
        Assert.Equal("Zaldenix.Evo - Archivio Dati di progetto (ZALDENIX_LISTA_PROGETTO)", f.C1TrueDBGrid1.PrintInfo.PageHeader)
        ' With the layout file deleted, closing the form must write it again with the grid's
        ' columns.
        File.Delete(Path.Combine(RalreNo.My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER, "ProDATI_ListaPPCC.xml"))
        Chiudi(f)
        Assert.Contains("NUMERO", File.ReadAllText(Path.Combine(RalreNo.My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER, "ProDATI_ListaPPCC.xml")))
    End Sub

    '---------------------------------------------------------------------------------------------
    ' ProDATI_Particelle
    '---------------------------------------------------------------------------------------------

    <Fact>
    Public Sub Particelle_shows_edits_saves_and_searches()
        Avvia()
        Parcelle({"A001", "", "5", "3", "100"}, {"A001", "", "12", "4", "101"})
        Dim f = Particelle()
        Dim g = f.C1TrueDBGrid1
        Assert.Equal(2, g.Splits(0).Rows.Count)
        ' Row 0 is parcel 100, whose QUALITA is saved.
        g.Row = 0
        g.Columns("QUALITA").Value = "SEMIN"
        f.SaveDBbutton.PerformClick()
        Assert.Equal({"SEMIN"}, Valori("SELECT QUALITA FROM ZALDENIX_DATI_PARTICELLE WHERE IDENTIFICATIVO_IMMOBILE = '100'"))
        g.Col = g.Columns.IndexOf(g.Columns("FOGLIO"))
        Dialoghi.Avvia(DialogResult.No, "1*")
        ' F3 with "1*" on FOGLIO keeps only fg 12 (parcel 101).
        Tasto(g, Keys.F3)
        Assert.Equal({"12"}, Colonna(g, "FOGLIO"))
        Dialoghi.Avvia(DialogResult.No, "SEMIN")
        ' F4 finds parcel 100, which the F3 result did not show. It searches the whole table for
        ' the saved SEMIN.
        Tasto(g, Keys.F4)
        Assert.Equal({"100"}, Colonna(g, "IDENTIFICATIVO_IMMOBILE"))
        f.ViewAllToolStripMenuItem.PerformClick()
        Assert.Equal(2, g.Splits(0).Rows.Count)
        Chiudi(f)
    End Sub

    <Fact>
    Public Sub Particelle_Delete_Filtered_data_deletes_the_filtered_rows_only()
        Avvia()
        Parcelle({"A001", "", "5", "1", "100"}, {"B002", "", "5", "2", "101"}, {"A001", "", "5", "3", "102"}, {"A001", "", "5", "4", "103"})
        Dim f = Particelle()
        ' The filter keeps parcels 100, 102 and 103. The delete removes them and leaves 101.
        f.C1TrueDBGrid1.Columns("CODICE_AMMINISTRATIVO").FilterText = "A001"
        Dialoghi.Avvia(DialogResult.Yes)
        f.DeleteFilteredDataToolStripMenuItem.PerformClick()
        Assert.Equal({"101"}, Valori("SELECT IDENTIFICATIVO_IMMOBILE FROM ZALDENIX_DATI_PARTICELLE"))
        Chiudi(f)
    End Sub

    <Fact>
    Public Sub Particelle_Column_Filter_Export_Print_Zoom_and_layout()
        Dim Cartella = Avvia()
        Parcelle({"A001", "", "5", "1", "100"})
        Dim f = Particelle()
        f.ColumnFilterToolStripMenuItem.PerformClick()
        Assert.All(f.C1TrueDBGrid1.Columns.Cast(Of C1DataColumn), Sub(c) Assert.True(c.FilterDropdown))
        Dim Altezza = f.C1TrueDBGrid1.RowHeight
        ' Zoom 50 halves the row height (CInt rounds it). Zoom 100 returns before the export and
        ' print checks.
        f.Zoom50.PerformClick()
        Assert.Equal(CInt(Altezza * 0.5), f.C1TrueDBGrid1.RowHeight)
        f.Zoom100.PerformClick()
        Dim Esportato = Path.Combine(Cartella, "particelle.csv")
        Dialoghi.Avvia(DialogResult.OK, Esportato)
        f.ExportDataToolStripMenuItem.PerformClick()
        Assert.Contains("A001", File.ReadAllText(Esportato))
        Anteprima(f.ToolStripButton3)
        Assert.Equal("Zaldenix.Evo - Archivio Dati di progetto (ZALDENIX_DATI_PARTICELLE)", f.C1TrueDBGrid1.PrintInfo.PageHeader)
        Chiudi(f)
        ' Closing writes the parcel layout, which names IDENTIFICATIVO_IMMOBILE.
        Assert.Contains("IDENTIFICATIVO_IMMOBILE", File.ReadAllText(Path.Combine(RalreNo.My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER, "ProDATI_Particelle.xml")))
    End Sub

    <Fact>
    Public Sub Particelle_Ver_nome_Pc_strips_the_leading_zeros_of_NUMERO()
        Avvia()
        ' NUMERO values with leading zeros, and one with a trailing zero only.
        Parcelle({"A001", "", "5", "0007", "100"}, {"A001", "", "5", "0120", "101"}, {"A001", "", "5", "30", "102"})
        Dim f = Particelle()
        Dialoghi.Avvia(DialogResult.Yes)
        ' Yes confirms. "0007" → "7" and "0120" → "120", while "30" keeps its trailing zero. The
        ' grid shows the new values too.
        f.ToolStripButton4.PerformClick()
        Assert.Equal({"7", "120", "30"}, Valori("SELECT NUMERO FROM ZALDENIX_DATI_PARTICELLE ORDER BY IDENTIFICATIVO_IMMOBILE"))
        Assert.Equal({"7", "120", "30"}, Colonna(f.C1TrueDBGrid1, "NUMERO"))
        Chiudi(f)
    End Sub

    <Fact>
    Public Sub Particelle_Clear_null_cell_value_writes_zero_in_the_empty_amounts()
        Avvia()
        Parcelle({"A001", "", "5", "1", "100"})
        ' One amount already has a value, to prove the tool leaves it alone.
        Progetto.Esegui("UPDATE ZALDENIX_DATI_PARTICELLE SET OCCUPARE_SUPERFICIE = 12")
        Dim f = Particelle()
        f.ClearNullCellValueToolStripMenuItem.PerformClick()
        ' Empty numeric fields become 0 and the existing 12 stays. QUALITA, a text field, stays
        ' NULL.
        Dim r = Progetto.Leggi("SELECT REDDITO_DOMINICALE_EURO, IND_EXTRA3_TOTINDENNITA, ESTRATTO_MAPPA_Y, OCCUPARE_SUPERFICIE, QUALITA FROM ZALDENIX_DATI_PARTICELLE").Rows(0)
        Assert.Equal({0.0, 0.0, 0.0, 12.0}, {r(0), r(1), r(2), r(3)}.Select(Function(v) CDbl(v)))
        Assert.True(IsDBNull(r(4)))
        Chiudi(f)
    End Sub

    <Fact>
    Public Sub Particelle_Depurazione_removes_parcels_and_owners_not_in_the_list_and_compacts()
        Dim Cartella = Avvia()
        Righe({1, "A001", "", "5", "3"})
        ' The list holds only fg 5 pc 3. Parcel 101 differs in numero and 102 in foglio, so only
        ' 100 matches on both.
        Parcelle({"A001", "", "5", "3", "100"}, {"A001", "", "5", "4", "101"}, {"A001", "", "6", "3", "102"})
        ' Owner 999 has no parcel at all, so purging must drop owners of removed parcels and
        ' owners of no parcel.
        Proprietari({"100", "ROSSI"}, {"101", "VERDI"}, {"102", "NERI"}, {"999", "BIANCHI"})
        Progetto.Esegui("UPDATE ZALDENIX_DATI_PARTICELLE SET IND_EXTRA3_TOTINDENNITA = 0")
        Progetto.Esegui("UPDATE ZALDENIX_DATI_PROPRIETARI SET IND_EXTRA3_MAGGIORAZIONIPERC = 0")
        Progetto.Esegui("CREATE TABLE ZAVORRA (X TEXT)")
        ' A 200000-character row is written and its table dropped. That leaves free space in the
        ' file which compaction must give back.
        Progetto.Esegui("INSERT INTO ZAVORRA VALUES (?)", New String("x"c, 200000))
        Progetto.Esegui("DROP TABLE ZAVORRA")
        Dim Db = Path.Combine(Cartella, RalreNo.My.Settings.ProjectNAME_ACCDB)
        Dim Prima = New FileInfo(Db).Length
        Dim f = Particelle()
        ' No purges nothing, keeps the grid's edit and reports nothing done.
        f.C1TrueDBGrid1.Columns("QUALITA").Value = "SEMIN"
        ' No leaves every row and the grid's unsaved edit, and reports nothing done.
        Dialoghi.Avvia(DialogResult.No)
        f.DepurazioneDbToolStripMenuItem.PerformClick()
        Assert.DoesNotContain("Aggiornamento dati eseguito ...", Dialoghi.Testi)
        Assert.Equal("SEMIN", f.C1TrueDBGrid1.Columns("QUALITA").Value)
        Assert.Equal(3, Valori("SELECT IDENTIFICATIVO_IMMOBILE FROM ZALDENIX_DATI_PARTICELLE").Count)
        Dialoghi.Avvia(DialogResult.Yes)
        f.DepurazioneDbToolStripMenuItem.PerformClick()
        Assert.Equal({"100"}, Valori("SELECT IDENTIFICATIVO_IMMOBILE FROM ZALDENIX_DATI_PARTICELLE"))
        Assert.Equal({"ROSSI"}, Valori("SELECT COGNOME_RAGIONESOCIALE FROM ZALDENIX_DATI_PROPRIETARI"))
        Assert.Contains("Compattamento db riuscito ...", Dialoghi.Testi)
        ' The file must shrink by more than 100000 bytes, less than the space freed by the dropped
        ' table.
        Assert.True(New FileInfo(Db).Length < Prima - 100000)
        Assert.Equal(1, f.C1TrueDBGrid1.Splits(0).Rows.Count)
        Chiudi(f)
    End Sub

    <Fact>
    Public Sub Particelle_Delete_All_data_empties_the_table()
        Avvia()
        Parcelle({"A001", "", "5", "3", "100"}, {"A001", "", "5", "4", "101"})
        Dim f = Particelle()
        Dialoghi.Avvia(DialogResult.Yes)
        f.DeleteAllDataToolStripMenuItem.PerformClick()
        Assert.Empty(Valori("SELECT ID FROM ZALDENIX_DATI_PARTICELLE"))
        Assert.Equal(0, f.C1TrueDBGrid1.Splits(0).Rows.Count)
        Chiudi(f)
    End Sub

    <Fact>
    Public Sub Particelle_imports_2000_DATI_PARTICELLE_of_another_database()
        Dim Cartella = Avvia()
        ' A source table with untyped columns. The one row sets only some of them.
        Dim Xref = Database(Path.Combine(Cartella, "xref.accdb"),
            "CREATE TABLE [2000_DATI_PARTICELLE] (CODICE_AMMINISTRATIVO, SEZIONE, IDENTIFICATIVO_IMMOBILE, TIPO_IMMOBILE, PROGRESSIVO, TIPO_RECORD, FOGLIO, NUMERO, DENOMINATORE, SUBALTERNO, EDIFICIALITA, QUALITA, CLASSE, SUP_ETTARI, SUP_ARE, SUP_CENTIARE, FLAG_REDDITO, FLAG_PORZIONE, FLAG_DEDUZIONI, REDDITO_DOMINICALE_EURO, REDDITO_AGRARIO_EURO, PARTITA, ANNOTAZIONE)",
            "INSERT INTO [2000_DATI_PARTICELLE] (CODICE_AMMINISTRATIVO, IDENTIFICATIVO_IMMOBILE, FOGLIO, NUMERO, QUALITA, SUP_ARE, REDDITO_AGRARIO_EURO) VALUES ('A001', 100, '5', '3', 'SEMIN', 12, 4.5)")
        Dim f = Particelle()
        Dialoghi.Avvia(DialogResult.OK, Xref)
        f.ImportFromXREFToolStripMenuItem.PerformClick()
        Dim r = Progetto.Leggi("SELECT CODICE_AMMINISTRATIVO, FOGLIO, NUMERO, QUALITA, SUP_ARE, REDDITO_AGRARIO_EURO, REDDITO_DOMINICALE_EURO, DATA_ESTRAZIONEDATI_UTE FROM ZALDENIX_DATI_PARTICELLE").Rows(0)
        ' Same-named columns are copied. REDDITO_DOMINICALE_EURO, empty in the source, arrives as
        ' 0.
        Assert.Equal({"A001", "5", "3", "SEMIN", "12", "4.5", "0"}, r.ItemArray.Take(7).Select(Function(v) Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)))
        ' DATA_ESTRAZIONEDATI_UTE is set to today's date, written as dd/MM/yyyy.
        Assert.Equal(Date.Now.ToString("dd/MM/yyyy"), r(7).ToString())
        Assert.Equal(1, f.C1TrueDBGrid1.Splits(0).Rows.Count)
        Chiudi(f)
    End Sub

    <Fact>
    Public Sub Particelle_imports_BD_TERRENI_of_an_AGRI_database()
        Dim Cartella = Avvia()
        Dim Agri = Database(Path.Combine(Cartella, "agri.mdb"),
            "CREATE TABLE BD_TERRENI (COMUNE TEXT, SEZIONECENSUARIA TEXT, FOGLIO INTEGER, NUMERO TEXT, DENOMINATORE TEXT, SUBALTERNO TEXT, PORZIONE TEXT, QUALITA TEXT, CLASSE TEXT, SUPERFICIE INTEGER, REDDITO_DOMINICALE REAL, REDDITO_AGRARIO REAL, DESCRIZIONE_ATTO TEXT, DATA_ATTO TEXT)",
            "INSERT INTO BD_TERRENI VALUES ('X100', '', 5, '42', '', '', 'AA', 'SEMIN', '2', 12345, 1.5, 0.5, 'ISTRUMENTO', '01/02/2003')",
            "INSERT INTO BD_TERRENI VALUES ('X100', '', 5, 'B', '', '', 'A', 'PRATO', '1', 300, 0.2, 0.1, 'VOLTURA', NULL)",
            "INSERT INTO BD_TERRENI VALUES ('X100', '', 4, '142', '', '', 'A', 'PRATO', '1', 300, 0.2, 0.1, 'VOLTURA', NULL)")
        Dim f = Particelle()
        Dialoghi.Avvia(DialogResult.OK, Agri)
        f.ImportFromAGRIDbToolStripMenuItem.PerformClick()
        Dim t = Progetto.Leggi("SELECT IDENTIFICATIVO_IMMOBILE, CODICE_AMMINISTRATIVO, FOGLIO, NUMERO, FLAG_PORZIONE, SUP_ETTARI, SUP_ARE, SUP_CENTIARE, ANNOTAZIONE FROM ZALDENIX_DATI_PARTICELLE WHERE FOGLIO = '5' ORDER BY NUMERO")
        ' Identifier: "1", then foglio in four digits, then numero in five: 1 + 0005 + 00042.
        ' Porzione "AA" is stored as "A". 12345 square metres split into 1 ha, 23 are, 45 ca.
        ' ANNOTAZIONE is the deed, " - " and the date in brackets.
        Assert.Equal({"100000500042", "X100", "5", "42", "A", "1", "23", "45", "ISTRUMENTO - (01/02/2003)"}, t.Rows(0).ItemArray.Select(Function(v) Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)))
        ' A numero that is not a number still gets an identifier, the value asserted here.
        Assert.Equal({"100000599902", "B"}, {t.Rows(1)(0), t.Rows(1)(3)}.Select(Function(v) Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)))
        ' With no deed date the annotation stays NULL.
        Assert.True(IsDBNull(t.Rows(1)("ANNOTAZIONE")))
        ' Sheet 4 number 142 is another parcel than sheet 5 number 42.
        Assert.Equal({"100000400142"}, Valori("SELECT IDENTIFICATIVO_IMMOBILE FROM ZALDENIX_DATI_PARTICELLE WHERE FOGLIO = '4'"))
        Assert.Equal(3, f.C1TrueDBGrid1.Splits(0).Rows.Count)
        Chiudi(f)
    End Sub

    '---------------------------------------------------------------------------------------------
    ' ProDATI_ImportZALDENIX4
    '---------------------------------------------------------------------------------------------

    ' The source name of a project column, where the import renames it.
    Private Function Sorgente(tabella As String, colonna As String) As String
        ' Only the two parcel tables rename columns on import.
        If tabella = "ZALDENIX_DATI_PARTICELLE" OrElse tabella = "ZALDENIX_DATI_PARTICELLE_PORZIONI" Then
            ' SUP_ETTARI comes from ETTARI, and likewise for the other SUP_ fields.
            If colonna.StartsWith("SUP_") Then Return colonna.Substring(4)
            ' Replace changes every "REDDITO_" in the name, so REDDITO_AGRARIO_EURO comes from
            ' REDDITO-AGRARIO_EURO.
            If colonna.StartsWith("REDDITO_") Then Return colonna.Replace("REDDITO_", "REDDITO-")
        End If
        Return colonna
    End Function

    ' A Zaldenix 4 project (name.ilt with name.MDB beside it): each table of the list holds one
    ' row, with the project table's columns (by their source names); every column holds its own
    ' number, so a value that lands in another column shows.
    Private Function Zaldenix4(cartella As String, tabelle As IEnumerable(Of String), numeri As Dictionary(Of String, Integer)) As String
        Dim Sql As New List(Of String)
        For Each t In tabelle
            ' WHERE 0 = 1 returns no rows, only the project table's columns. ID is left out and
            ' the rest are turned into their source names.
            Dim Colonne = Progetto.Leggi("SELECT * FROM [" & t & "] WHERE 0 = 1").Columns.Cast(Of DataColumn).Where(Function(c) c.ColumnName <> "ID").Select(Function(c) Sorgente(t, c.ColumnName)).ToList()
            For Each c In Colonne
                ' Numbers start at 1000 in order of first sight and are shared across tables. A
                ' name met again keeps its first number, so a value in the wrong column cannot
                ' match.
                If Not numeri.ContainsKey(c) Then numeri(c) = 1000 + numeri.Count
            Next
            Sql.Add("CREATE TABLE [" & t & "] (" & String.Join(", ", Colonne.Select(Function(c) "[" & c & "]")) & ")")
            ' One row per table, each column holding its own number.
            Sql.Add("INSERT INTO [" & t & "] VALUES (" & String.Join(", ", Colonne.Select(Function(c) numeri(c))) & ")")
        Next
        ' An empty .ilt with the .MDB of the same name beside it, the pair the import is pointed
        ' at.
        File.WriteAllText(Path.Combine(cartella, "PROG4.ilt"), "")
        Database(Path.Combine(cartella, "PROG4.MDB"), Sql.ToArray())
        Return Path.Combine(cartella, "PROG4.ilt")
    End Function

    <Fact>
    Public Sub ImportZALDENIX4_imports_each_table_of_the_list_with_its_column_mapping()
        Dim Cartella = Avvia()
        Dim f = Importa()
        Dim Tabelle = f.ComboBox1.Items.Cast(Of String).ToList()
        ' The table list offers 19 tables.
        Assert.Equal(19, Tabelle.Count)
        Dim Numeri As New Dictionary(Of String, Integer)
        Dim Ilt = Zaldenix4(Cartella, Tabelle, Numeri)
        Dialoghi.Avvia(DialogResult.OK, Ilt)
        ' Button1 takes the .ilt typed at the prompt. TextBox1 then shows the .MDB beside it.
        f.Button1.PerformClick()
        Assert.EndsWith("PROG4.MDB", f.TextBox1.Text)
        For Each t In Tabelle
            f.ComboBox1.SelectedItem = t
            ' Button2 imports the selected table, and the project table then holds the one source
            ' row.
            f.Button2.PerformClick()
            Dim Riga = Progetto.Leggi("SELECT * FROM [" & t & "]").Rows.Cast(Of DataRow).Single()
            Dim Copiate = 0
            For Each c As DataColumn In Riga.Table.Columns
                If c.ColumnName = "ID" OrElse IsDBNull(Riga(c)) Then Continue For
                ' Every non-empty column must hold its own source column's number. Val reads the
                ' text as a number.
                Assert.True(Numeri(Sorgente(t, c.ColumnName)) = Val(Riga(c).ToString()), t & "." & c.ColumnName & " = " & Riga(c).ToString())
                Copiate += 1
            Next
            ' At least two columns copied per table, so an import that maps almost nothing fails.
            Assert.True(Copiate >= 2, t)
            Assert.Equal(1, f.C1TrueDBGrid1.Splits(0).Rows.Count)
        Next
        Chiudi(f)
    End Sub

    <Fact>
    Public Sub ImportZALDENIX4_shows_the_chosen_table_and_Delete_data_project_empties_it()
        Dim Cartella = Avvia()
        Righe({1, "A001", "", "5", "3"}, {2, "A001", "", "5", "4"})
        Progetto.Esegui("INSERT INTO ZALDENIX_TECNICI (TECNICO, ENTE) VALUES ('ROSSI', 'COMUNE')")
        Dim f = Importa()
        ' The form opens on the parcel list, which has two rows.
        Assert.Equal(2, f.C1TrueDBGrid1.Splits(0).Rows.Count)
        f.ComboBox1.SelectedItem = "ZALDENIX_TECNICI"
        Assert.Equal({"ROSSI"}, Colonna(f.C1TrueDBGrid1, "TECNICO"))
        ' Button4 empties only the chosen table. The list keeps its two rows.
        f.Button4.PerformClick()
        Assert.Empty(Valori("SELECT TECNICO FROM ZALDENIX_TECNICI"))
        Assert.Equal(0, f.C1TrueDBGrid1.Splits(0).Rows.Count)
        Assert.Equal(2, Valori("SELECT NUMERO FROM ZALDENIX_LISTA_PROGETTO").Count)
        ' a source project without its database: the error is shown and the form goes on
        File.WriteAllText(Path.Combine(Cartella, "VUOTO.ilt"), "")
        Dialoghi.Avvia(DialogResult.OK, Path.Combine(Cartella, "VUOTO.ilt"))
        ' An .ilt with no database beside it. Button2 reports the error with its method tag, puts
        ' the cursor back to default and leaves the grid empty.
        f.Button1.PerformClick()
        f.Button2.PerformClick()
        Assert.Contains(Dialoghi.Testi, Function(t) t.Contains("(ProDATI_ImportZALDENIX4 - Button2_Click)"))
        Assert.Equal(Cursors.Default, f.Cursor)
        Assert.Equal(0, f.C1TrueDBGrid1.Splits(0).Rows.Count)
        Chiudi(f)
    End Sub

    <Fact>
    Public Sub ImportZALDENIX4_Clear_null_cell_value_zeroes_parcel_and_owner_amounts()
        Avvia()
        Parcelle({"A001", "", "5", "3", "100"})
        Proprietari({"100", "ROSSI"})
        Dim f = Importa()
        ' Button5 writes 0 into empty amounts of both parcels and owners. Val turns the stored
        ' text into a plain "0" for the comparison.
        f.Button5.PerformClick()
        Assert.Equal({"0"}, Valori("SELECT ASSERVIRE_TOTINDENNITA FROM ZALDENIX_DATI_PARTICELLE").Select(Function(v) Val(v).ToString()))
        Assert.Equal({"0"}, Valori("SELECT PROG_MOD69_AGENZIAENTRATE FROM ZALDENIX_DATI_PROPRIETARI").Select(Function(v) Val(v).ToString()))
        Chiudi(f)
    End Sub

End Class
