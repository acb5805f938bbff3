Imports System.IO
Imports System.Reflection
Imports C1.Win.C1TrueDBGrid

''' <summary>
''' The project data editors: ProDATI_Deduzioni, _Indirizzi, _Porzioni, _Proprietari,
''' _ProprietariRA, _Tecnici and _Riserve, each opened from its MDIParent1 menu entry on a new
''' project and used as a user would. The jobs the seven forms share are tried on ProDATI_Tecnici.
''' </summary>
Public Class ProDATIEditorsTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so every test gets its own project
    ''' folder from Progetto.Nuovo and its own XMLGRID subfolder inside it.
    ''' </summary>
    Private ReadOnly Cartella As String = Progetto.Nuovo()
    Private ReadOnly Griglie As String = Path.Combine(Cartella, "XMLGRID")
    ''' <summary>
    ''' Day and month padded to two digits with a four-digit year; the XREF import tests expect
    ''' exactly this string in the extraction-date column of every imported row.
    ''' </summary>
    Private ReadOnly Oggi As String = Date.Now.ToString("dd/MM/yyyy")

    ''' <summary>
    ''' Copies the ProDATI_*.xml grid layouts from AppData\XMLGRID under the test binaries into this
    ''' project's Griglie, then points both settings at this project. Both steps come before any
    ''' form is opened, so the editors load and save their layouts and data here.
    ''' </summary>
    Public Sub New()
        ' The grid layouts as shipped, in a folder of this project
        Directory.CreateDirectory(Griglie)
        For Each f In Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AppData", "XMLGRID"), "ProDATI_*.xml")
            ' File.Copy without the overwrite flag throws if a file of that name is already in
            ' Griglie.
            File.Copy(f, Path.Combine(Griglie, Path.GetFileName(f)))
        Next
        ' The zoom test depends on this: a column width saved when a form closes must be read back
        ' from this folder when the form is opened again.
        RalreNo.My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER = Griglie
        RalreNo.My.Settings.User_MYDOCUMENT_DATABASE_FOLDER = Cartella
    End Sub

    ''' <summary>
    ''' DialogResult.No is set before the main window closes, as in Chiusura_chiede_se_salvare. A
    ''' form left with edits then closes without writing them, and the next test starts from its own
    ''' folder.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dialoghi.Avvia(DialogResult.No)
        RalreNo.My.Forms.MDIParent1.Close()
        ' Lets the messages queued by closing the window run before the next test.
        Application.DoEvents()
    End Sub

    ' The form of the menu entry <nome>ToolStripMenuItem of the main window, opened by a click on it.
    Private Function Apri(nome As String) As Form
        ' My.Forms returns the same MDIParent1 while it is open; once Dispose closes it, the next
        ' access builds a fresh one, so each test starts with a new main window.
        Dim Principale = RalreNo.My.Forms.MDIParent1
        Principale.Show()
        Voce(Principale, nome & "ToolStripMenuItem").PerformClick()
        Application.DoEvents()
        ' Single throws when there is no matching child, or more than one, so the test fails if
        ' the menu opens no form or a second visible copy. Tests that close a form and call Apri
        ' again rely on the closed one no longer matching.
        Return Principale.MdiChildren.Single(Function(f) f.Name = nome AndAlso f.Visible)
    End Function

    ' A control or item of a form, by its designer name.
    Private Shared Function Voce(f As Form, nome As String) As Object
        ' The VB designer exposes WithEvents controls as properties, which is why GetProperty is
        ' used. GetProperty returns Nothing for an unknown name, and GetValue then throws
        ' NullReferenceException.
        Return f.GetType().GetProperty(nome, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).GetValue(f)
    End Function

    ''' <summary>
    ''' Every editor's grid has the designer name C1TrueDBGrid1.
    ''' </summary>
    Private Shared Function Griglia(f As Form) As C1TrueDBGrid
        Return CType(Voce(f, "C1TrueDBGrid1"), C1TrueDBGrid)
    End Function

    Private Shared Sub Clic(f As Form, nome As String)
        ' Throws InvalidCastException if the name belongs to something that is not a
        ' ToolStripItem. DoEvents lets the click's follow-up messages run before the test asserts.
        CType(Voce(f, nome), ToolStripItem).PerformClick()
        Application.DoEvents()
    End Sub

    ' A key pressed (or a mouse click made) on the grid.
    Private Shared Sub Premi(g As C1TrueDBGrid, tasto As Keys)
        ' The protected OnKeyDown and OnKeyUp are called through reflection on Control. Invoke
        ' dispatches to the grid's overrides and raises its KeyDown and KeyUp handlers as a real
        ' key press would, without needing focus. A single KeyEventArgs type serves both calls.
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(g, {New KeyEventArgs(tasto)})
        GetType(Control).GetMethod("OnKeyUp", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(g, {New KeyEventArgs(tasto)})
        Application.DoEvents()
    End Sub

    Private Shared Sub Clicca(g As C1TrueDBGrid)
        ' Left button, one click, at client point (30, 30). Unlike Premi and Clic, no DoEvents
        ' follows, so only the click's direct handlers have run when this returns.
        GetType(Control).GetMethod("OnMouseClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(g, {New MouseEventArgs(MouseButtons.Left, 1, 30, 30, 0)})
    End Sub

    Private Shared Function Colonna(g As C1TrueDBGrid, campo As String) As Integer
        ' Converts a field name to the column index, because g.Col takes an index.
        Return g.Columns.IndexOf(g.Columns(campo))
    End Function

    Private Shared Function Valori(g As C1TrueDBGrid, campo As String) As String()
        ' Reads split 0, the rows actually displayed, so the result already reflects any search or
        ' FilterText. A DBNull cell turns into "" through ToString.
        Return Enumerable.Range(0, g.Splits(0).Rows.Count).Select(Function(r) g(r, campo).ToString()).ToArray()
    End Function

    Private Shared Function Valori(sql As String) As String()
        ' Only the first column of each row is kept; NULL comes back as "".
        Return Progetto.Leggi(sql).Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString()).ToArray()
    End Function

    Private Sub Tecnici(ParamArray righe() As String)
        For Each r In righe
            ' Each entry has the form "tecnico|ente", e.g. "Rossi Mario|Comune" gives TECNICO
            ' "Rossi Mario" and ENTE "Comune". An entry without a pipe throws
            ' IndexOutOfRangeException. The two values fill the positional ? placeholders in
            ' order.
            Progetto.Esegui("INSERT INTO ZALDENIX_TECNICI (TECNICO, ENTE) VALUES (?, ?)", r.Split("|"c)(0), r.Split("|"c)(1))
        Next
    End Sub

    ' ---- The jobs of every editor, on ProDATI_Tecnici ----

    <Fact>
    Public Sub Apre_dal_menu_e_mostra_la_tabella()
        ' The rows go into the database before the form opens, so the form has to load them
        ' itself; the grid is expected to show them in insertion order.
        Tecnici("Rossi Mario|Comune", "Bianchi Anna|Provincia")
        Dim f = Apri("ProDATI_Tecnici")
        Assert.Equal("Dati di Progetto - Lista Tecnici", f.Text)
        Assert.Equal({"Rossi Mario", "Bianchi Anna"}, Valori(Griglia(f), "TECNICO"))
    End Sub

    <Fact>
    Public Sub Modifica_aggiunge_cancella_e_salva()
        ' Row 0 is renamed, row 1 (Verdi) deleted and a new row Gialli added. Sorted by TECNICO,
        ' the saved table must be Gialli, Neri, Rossi Mario.
        Tecnici("Rossi|A", "Verdi|B", "Neri|C")
        Dim f = Apri("ProDATI_Tecnici")
        Dim g = Griglia(f)
        g.Row = 0
        g.Columns("TECNICO").Value = "Rossi Mario"
        g.Row = 1
        Clic(f, "BindingNavigatorDeleteItem")
        Clic(f, "BindingNavigatorAddNewItem")
        ' The row added by the navigator is the last displayed one, so Rows.Count - 1 selects it.
        g.Row = g.Splits(0).Rows.Count - 1
        g.Columns("TECNICO").Value = "Gialli"
        Clic(f, "SaveDBbutton")
        Assert.Equal({"Gialli", "Neri", "Rossi Mario"}, Valori("SELECT TECNICO FROM ZALDENIX_TECNICI ORDER BY TECNICO"))
        ' After a successful save there are no pending changes, so the save button has to be
        ' disabled again.
        Assert.False(CType(Voce(f, "SaveDBbutton"), ToolStripItem).Enabled)
    End Sub

    <Fact>
    Public Sub Chiusura_chiede_se_salvare()
        Tecnici("Rossi|A")
        Dim f = Apri("ProDATI_Tecnici")
        ' The form has just opened and shows one row, so the edit lands on that row.
        Griglia(f).Columns("ENTE").Value = "Non salvato"
        ' With No as the answer, closing has to discard the edit: the table must still hold A.
        Dialoghi.Avvia(DialogResult.No)
        Clic(f, "ToolStripButton1")
        Assert.Contains("The database has been modified, do you want to save it ? ", Dialoghi.Testi)
        Assert.Equal({"A"}, Valori("SELECT ENTE FROM ZALDENIX_TECNICI"))

        ' The first form was closed, so Apri gets a new instance that reloads the unsaved table
        ' before the second edit is made.
        f = Apri("ProDATI_Tecnici")
        Griglia(f).Columns("ENTE").Value = "Salvato"
        Dialoghi.Avvia(DialogResult.Yes)
        Clic(f, "ToolStripButton1")
        Assert.Equal({"Salvato"}, Valori("SELECT ENTE FROM ZALDENIX_TECNICI"))
    End Sub

    <Fact>
    Public Sub F3_e_F4_cercano_e_Visualizza_tutto_torna_alla_tabella()
        ' The apostrophe in D'Angelo is in the data to check that the searches build their
        ' patterns without breaking on it.
        Tecnici("Rossi|Comune di Roma", "Bianchi|Provincia", "Rossetti|ANAS", "D'Angelo|Comune di Bari")
        Dim f = Apri("ProDATI_Tecnici")
        Dim g = Griglia(f)
        g.Col = Colonna(g, "TECNICO")
        ' F3 with "ros*" on the TECNICO column must keep only values beginning with "ros",
        ' regardless of case: Rossetti and Rossi, in alphabetical order.
        Dialoghi.Avvia(DialogResult.OK, "ros*")
        Premi(g, Keys.F3)
        Assert.Equal({"Rossetti", "Rossi"}, Valori(g, "TECNICO"))
        g.Col = Colonna(g, "TECNICO")
        Dialoghi.Avvia(DialogResult.OK, "*comune*")
        ' F4 with "*comune*" while TECNICO is the current column still finds the two rows whose
        ' ENTE contains "Comune". The D'Angelo row was not in the previous F3 result, so F4
        ' searches the whole table.
        Premi(g, Keys.F4)
        Assert.Equal({"D'Angelo", "Rossi"}, Valori(g, "TECNICO"))
        g.Col = Colonna(g, "TECNICO")
        Dialoghi.Avvia(DialogResult.OK, "D'Angelo")
        Premi(g, Keys.F3)
        ' An exact pattern with no wildcard, containing the apostrophe, must leave one row, and
        ' that row's ENTE is Comune di Bari.
        Assert.Equal({"Comune di Bari"}, Valori(g, "ENTE"))

        ' A column filter is set on top of the search, so Visualizza tutto has to undo both: all 4
        ' rows back and FilterText cleared.
        g.Columns("ENTE").FilterText = "Bari"
        Clic(f, "ViewAllToolStripMenuItem")
        Assert.Equal(4, g.Splits(0).Rows.Count)
        Assert.Equal("", g.Columns("ENTE").FilterText)
    End Sub

    <Fact>
    Public Sub Esporta_le_righe_in_un_file()
        Tecnici("Rossi|Comune")
        Dim f = Apri("ProDATI_Tecnici")
        ' The form's save dialog is expected to receive this path and write the export there.
        Dim Uscita = Path.Combine(Cartella, "tecnici.txt")
        Dialoghi.Avvia(DialogResult.OK, Uscita)
        Clic(f, "ExportDataToolStripMenuItem")
        Dim Righe = File.ReadAllLines(Uscita)
        ' The header is tab-separated, ID first, then ENTE, then TECNICO. The ID value is not
        ' fixed, so the data line is checked only by its end: tab, Comune, tab, Rossi.
        Assert.Equal({"ID", "ENTE", "TECNICO"}, Righe(0).Split(ControlChars.Tab))
        Assert.EndsWith(ControlChars.Tab & "Comune" & ControlChars.Tab & "Rossi", Righe(1))
    End Sub

    <Fact>
    Public Sub Anteprima_di_stampa()
        Tecnici("Rossi|Comune")
        Dim f = Apri("ProDATI_Tecnici")
        Dialoghi.Avvia(DialogResult.OK)
        ' The dialog text is expected to start with PrintPreview, and afterwards the grid's
        ' PrintInfo must carry the bold header naming the table.
        Clic(f, "ToolStripButton3")
        Assert.StartsWith("PrintPreview", Dialoghi.Testi.Single())
        Dim Stampa = Griglia(f).PrintInfo
        Assert.Equal("Zaldenix.Evo - Archivio Dati di progetto (ZALDENIX_TECNICI)", Stampa.PageHeader)
        Assert.True(Stampa.PageHeaderStyle.Font.Bold)
    End Sub

    <Fact>
    Public Sub Zoom_e_disposizione_salvata_solo_al_100()
        Tecnici("Rossi|Comune")
        Dim f = Apri("ProDATI_Tecnici")
        ' Widens display column 2 to 250 at 100% zoom, then closes the form, which is expected to
        ' save the layout to Griglie.
        Griglia(f).Splits(0).DisplayColumns(2).Width = 250
        Clic(f, "ToolStripButton1")

        f = Apri("ProDATI_Tecnici")
        Dim g = Griglia(f)
        Dim Altezza = g.RowHeight
        Assert.Equal(250, g.Splits(0).DisplayColumns(2).Width)
        ' Zooms are not cumulative: 150% followed by 200% gives twice the row height read at 100%
        ' (not three times) and width 2 × 250 = 500. Zoom100 loses its check mark.
        Clic(f, "Zoom150")
        Clic(f, "Zoom200")
        Assert.Equal(Altezza * 2, g.RowHeight)
        Assert.Equal(500, g.Splits(0).DisplayColumns(2).Width)
        Assert.False(CType(Voce(f, "Zoom100"), ToolStripMenuItem).Checked)
        ' Closing at 200% must not save the layout: on reopening the width is still 250, not 500.
        Clic(f, "ToolStripButton1")

        f = Apri("ProDATI_Tecnici")
        Assert.Equal(250, Griglia(f).Splits(0).DisplayColumns(2).Width)
        ' 50% and then back to 100% must give exactly 250 again, with no rounding drift from
        ' scaling down and back up.
        Clic(f, "Zoom50")
        Clic(f, "Zoom100")
        Assert.Equal(250, Griglia(f).Splits(0).DisplayColumns(2).Width)
    End Sub

    <Fact>
    Public Sub Barra_di_stato_mostra_e_copia_la_cella()
        Tecnici("Rossi|Comune", "Bianchi|Provincia")
        Dim f = Apri("ProDATI_Tecnici")
        Dim g = Griglia(f)
        ' Row 1 with column ENTE is the Provincia cell. The labels count from 1, so grid row 1
        ' shows as Row 2.
        g.Row = 1
        g.Col = Colonna(g, "ENTE")
        Clicca(g)
        Dim Cella = CType(Voce(f, "RibbonButton1"), ToolStripItem)
        Assert.Equal("Provincia", Cella.Text)
        Assert.Equal("Row 2", CType(Voce(f, "RibbonLabel1"), ToolStripItem).Text)
        Assert.Equal("Col 2", CType(Voce(f, "RibbonLabel2"), ToolStripItem).Text)
        g.Row = 0
        ' Up on row 0 stays on row 0, but the key event still has to refresh the status bar to
        ' that row's Comune.
        Premi(g, Keys.Up)
        Assert.Equal("Comune", Cella.Text)
        ' Clicking the status-bar button copies the cell text it shows to the clipboard.
        Cella.PerformClick()
        Assert.Equal("Comune", Clipboard.GetText())
    End Sub

    ' Column Filter and Delete Filtered data are written differently in each editor: tried in all seven.
    <Theory>
    <InlineData("ProDATI_Tecnici", "ZALDENIX_TECNICI", "TECNICO")>
    <InlineData("ProDATI_Deduzioni", "ZALDENIX_DATI_PARTICELLE_DEDUZIONI", "SIMBOLO_DEDUZIONE")>
    <InlineData("ProDATI_Indirizzi", "ZALDENIX_DATI_INDIRIZZI", "COGNOMENOME_RAGIONESOCIALE")>
    <InlineData("ProDATI_Porzioni", "ZALDENIX_DATI_PARTICELLE_PORZIONI", "QUALITA")>
    <InlineData("ProDATI_Proprietari", "ZALDENIX_DATI_PROPRIETARI", "COGNOME_RAGIONESOCIALE")>
    <InlineData("ProDATI_ProprietariRA", "ZALDENIX_DATI_PROPRIETARI", "COGNOME_RAGIONESOCIALE")>
    <InlineData("ProDATI_Riserve", "ZALDENIX_DATI_PARTICELLE_RISERVE", "CODICE_RISERVA")>
    Public Sub Filtro_colonne_e_cancella_i_dati_filtrati(nome As String, tabella As String, campo As String)
        ' Puts parcel 1/10 of A001 in the project list and gives it the immobile identifier 77 in
        ' ZALDENIX_DATI_PARTICELLE.
        Progetto.Esegui("INSERT INTO ZALDENIX_LISTA_PROGETTO (CODICE_AMMINISTRATIVO, SEZIONE, FOGLIO, NUMERO) VALUES ('A001', '', '1', '10')")
        Progetto.Esegui("INSERT INTO ZALDENIX_DATI_PARTICELLE (CODICE_AMMINISTRATIVO, SEZIONE, FOGLIO, NUMERO, IDENTIFICATIVO_IMMOBILE) VALUES ('A001', '', '1', '10', '77')")
        ' Chooses the column that, for each table, gets '77': ENTE for ZALDENIX_TECNICI,
        ' CODICE_FISCALE for ZALDENIX_DATI_INDIRIZZI and IDENTIFICATIVO_IMMOBILE for the rest. The
        ' test then expects all four rows in the grid.
        Dim Immobile = If(tabella = "ZALDENIX_TECNICI", "ENTE", If(tabella = "ZALDENIX_DATI_INDIRIZZI", "CODICE_FISCALE", "IDENTIFICATIVO_IMMOBILE"))
        For Each v In {"Rossi", "Bianchi", "Rossetti", "Rossini"}
            ' Table and field names come only from the InlineData constants above and are joined
            ' into the SQL text; only the value is passed as a parameter.
            Progetto.Esegui("INSERT INTO " & tabella & " (" & campo & ", " & Immobile & ") VALUES (?, '77')", v)
        Next
        Dim f = Apri(nome)
        Dim g = Griglia(f)
        Assert.Equal(4, g.Splits(0).Rows.Count)
        Dim Filtro = CType(Voce(f, "ColumnFilterToolStripMenuItem"), ToolStripMenuItem)
        Clic(f, "ColumnFilterToolStripMenuItem")
        Assert.True(Filtro.Checked)
        ' Turning Column Filter on must set FilterDropdown and FilterMultiSelect on every column;
        ' turning it off must clear FilterDropdown on every column.
        Assert.All(g.Columns.Cast(Of C1DataColumn), Sub(c) Assert.True(c.FilterDropdown AndAlso c.FilterMultiSelect))
        Clic(f, "ColumnFilterToolStripMenuItem")
        Assert.False(Filtro.Checked)
        Assert.All(g.Columns.Cast(Of C1DataColumn), Sub(c) Assert.False(c.FilterDropdown))

        ' "ross" is matched without regard to case against Rossi, Rossetti and Rossini, leaving 3
        ' of the 4 rows. Delete Filtered data, answered Yes, must remove just those 3 from the
        ' table, leaving Bianchi.
        g.Columns(campo).FilterText = "ross"
        Assert.Equal(3, g.Splits(0).Rows.Count)
        Dialoghi.Avvia(DialogResult.Yes)
        Clic(f, "DeleteFilteredDataToolStripMenuItem")
        Assert.Contains("All data filtered deleted ... ", Dialoghi.Testi)
        Assert.Equal({"Bianchi"}, Valori("SELECT " & campo & " FROM " & tabella))
    End Sub

    ' ---- Import from XREF db: another project's .accdb with the 2000_* tables ----

    Private Function Database(nome As String, sql As String) As String
        ' The file is created empty first, then opened through the ACE OLE DB provider. The entire
        ' sql text goes to a single ExecuteNonQuery, and the connection is closed before the path
        ' is returned so the form can open the file.
        Dim Percorso = Path.Combine(Cartella, nome)
        File.WriteAllBytes(Percorso, {})
        Dim Connessione = Progetto.OleDb("OleDbConnection", "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & Percorso)
        Connessione.Open()
        Progetto.OleDb("OleDbCommand", sql, Connessione).ExecuteNonQuery()
        Connessione.Close()
        Return Percorso
    End Function

    ''' <summary>
    ''' Every 2000_* row belongs to immobile 1001 of H501 section A, except for the titles. The
    ''' first title links 1001 to person S1 (ROSSI MARIO, share 1/2). The second links 1002 to legal
    ''' entity S2 (ACME SPA, seat H501, share 1/1).
    ''' </summary>
    Private Function Catasto() As String
        Return Database("Catasto.accdb",
            "CREATE TABLE [2000_DATI_PARTICELLE_DEDUZIONI] (CODICE_AMMINISTRATIVO TEXT, SEZIONE TEXT, IDENTIFICATIVO_IMMOBILE TEXT, TIPO_IMMOBILE TEXT, PROGRESSIVO TEXT, TIPO_RECORD TEXT, SIMBOLO_DEDUZIONE TEXT);" &
            "INSERT INTO [2000_DATI_PARTICELLE_DEDUZIONI] VALUES ('H501', 'A', '1001', 'T', '1', '5', 'D7');" &
            "CREATE TABLE [2000_DATI_INDIRIZZI] (CODICE_FISCALE TEXT, COGNOMENOME_RAGIONESOCIALE TEXT, DATA_DI_NASCITA TEXT, LUOGO_DI_NASCITA TEXT, PROVINCIA_DI_NASCITA TEXT, COMUNE_DI_RESIDENZA TEXT, LOCALITA_DI_RESIDENZA TEXT, PROVINCIA_DI_RESIDENZA TEXT, INDIRIZZO_DI_RESIDENZA TEXT, CIVICO_DI_RESIDENZA TEXT, CAP_RESIDENZA TEXT);" &
            "INSERT INTO [2000_DATI_INDIRIZZI] VALUES ('RSSMRA65C21H501X', 'ROSSI MARIO', '21/03/1965', 'ROMA', 'RM', 'ROMA', '', 'RM', 'VIA APPIA', '12', '00184');" &
            "CREATE TABLE [2000_DATI_PARTICELLE_PORZIONI] (CODICE_AMMINISTRATIVO TEXT, SEZIONE TEXT, IDENTIFICATIVO_IMMOBILE TEXT, TIPO_IMMOBILE TEXT, PROGRESSIVO TEXT, TIPO_RECORD TEXT, IDENTIFICATIVO_PORZIONE TEXT, QUALITA TEXT, SUP_CLASSE TEXT, SUP_ETTARI DOUBLE, SUP_ARE DOUBLE, CENTIARE DOUBLE);" &
            "INSERT INTO [2000_DATI_PARTICELLE_PORZIONI] VALUES ('H501', 'A', '1001', 'T', '1', '4', 'AA', '1', '2', 0, 12, 35);" &
            "CREATE TABLE [2000_DATI_PARTICELLE_RISERVE] (CODICE_AMMINISTRATIVO TEXT, SEZIONE TEXT, IDENTIFICATIVO_IMMOBILE TEXT, TIPO_IMMOBILE TEXT, PROGRESSIVO TEXT, TIPO_RECORD TEXT, CODICE_RISERVA TEXT, PARTITA_ISCRIZIONE_RISERVA TEXT);" &
            "INSERT INTO [2000_DATI_PARTICELLE_RISERVE] VALUES ('H501', 'A', '1001', 'T', '1', '6', 'R3', '4455');" &
            "CREATE TABLE [2000_DATI_TITOLARITA] (IDENTIFICATIVO_IMMOBILE TEXT, TIPO_IMMOBILE TEXT, CODICE_DIRITTO TEXT, TITOLO_NON_CODIFICATO TEXT, QUOTA_NUMERATORE DOUBLE, QUOTA_DENOMINATORE DOUBLE, REGIME TEXT, SOGGETTO_DI_RIFERIMENTO TEXT, PARTITA TEXT, CODICE_AMMINISTRATIVO TEXT, SEZIONE TEXT, IDENTIFICATIVO_SOGGETTO TEXT);" &
            "INSERT INTO [2000_DATI_TITOLARITA] VALUES ('1001', 'T', '1', '', 1, 2, '', '', '77', 'H501', 'A', 'S1');" &
            "INSERT INTO [2000_DATI_TITOLARITA] VALUES ('1002', 'T', '2', '', 1, 1, '', '', '78', 'H501', 'A', 'S2');" &
            "CREATE TABLE [2000_DATI_PERSONEFISICHE] (IDENTIFICATIVO_SOGGETTO TEXT, TIPO_SOGGETTO TEXT, COGNOME TEXT, NOME TEXT, SESSO TEXT, DATA_DI_NASCITA TEXT, LUOGO_DI_NASCITA TEXT, CODICE_FISCALE TEXT, INDICAZIONI_SUPPLEMENTARI TEXT);" &
            "INSERT INTO [2000_DATI_PERSONEFISICHE] VALUES ('S1', 'P', 'ROSSI', 'MARIO', '1', '21031965', 'H501', 'RSSMRA65C21H501X', '');" &
            "CREATE TABLE [2000_DATI_PERSONEGIURIDICHE] (IDENTIFICATIVO_SOGGETTO TEXT, TIPO_SOGGETTO TEXT, DENOMINAZIONE TEXT, SEDE TEXT, CODICE_FISCALE TEXT);" &
            "INSERT INTO [2000_DATI_PERSONEGIURIDICHE] VALUES ('S2', 'G', 'ACME SPA', 'H501', '01234567890');")
    End Function

    ''' <summary>
    ''' Each expected row lists the selected columns after the first, joined by single spaces. For
    ''' Porzioni, "1 2 12 35" traces QUALITA 1, SUP_CLASSE 2 into CLASSE, SUP_ARE 12, and CENTIARE
    ''' 35 into SUP_CENTIARE. For Proprietari, a person has an empty SEDE and a legal entity an
    ''' empty NOME, which is where the double spaces come from.
    ''' </summary>
    <Theory>
    <InlineData("ProDATI_Deduzioni", "SELECT DATA_ESTRAZIONEDATI_UTE, IDENTIFICATIVO_IMMOBILE, SIMBOLO_DEDUZIONE FROM ZALDENIX_DATI_PARTICELLE_DEDUZIONI", "1001 D7")>
    <InlineData("ProDATI_Indirizzi", "SELECT DATA_ESTRAZIONEDATI, COGNOMENOME_RAGIONESOCIALE, INDIRIZZO_DI_RESIDENZA, CAP_RESIDENZA FROM ZALDENIX_DATI_INDIRIZZI", "ROSSI MARIO VIA APPIA 00184")>
    <InlineData("ProDATI_Porzioni", "SELECT DATA_ESTRAZIONEDATI_UTE, QUALITA, CLASSE, SUP_ARE, SUP_CENTIARE FROM ZALDENIX_DATI_PARTICELLE_PORZIONI", "1 2 12 35")>
    <InlineData("ProDATI_Riserve", "SELECT DATA_ESTRAZIONEDATI_UTE, CODICE_RISERVA, PARTITA_ISCRIZIONE_RISERVA FROM ZALDENIX_DATI_PARTICELLE_RISERVE", "R3 4455")>
    <InlineData("ProDATI_Proprietari", "SELECT DATA_ESTRAZIONEDATI_UTE, IDENTIFICATIVO_IMMOBILE, COGNOME_RAGIONESOCIALE, NOME, SEDE, QUOTA_DENOMINATORE FROM ZALDENIX_DATI_PROPRIETARI ORDER BY IDENTIFICATIVO_IMMOBILE", "1001 ROSSI MARIO  2", "1002 ACME SPA  H501 1")>
    Public Sub Importa_da_XREF_nella_tabella_vuota(nome As String, sql As String, ParamArray righe() As String)
        Dim File_Catasto = Catasto()
        Dim f = Apri(nome)
        ' The dialog is expected to receive the path of the XREF database.
        Dialoghi.Avvia(DialogResult.OK, File_Catasto)
        Clic(f, "ImportFromXREFToolStripMenuItem")
        Dim Letti = Progetto.Leggi(sql).Rows.Cast(Of DataRow)
        ' Skip(1) drops the extraction date, which is checked on its own against today's date on
        ' the next line.
        Assert.Equal(righe, Letti.Select(Function(r) String.Join(" ", r.ItemArray.Skip(1))))
        Assert.All(Letti, Sub(r) Assert.Equal(Oggi, r(0)))
        ' The grid has to be reloaded after the import, showing exactly the imported rows.
        Assert.Equal(righe.Length, Griglia(f).Splits(0).Rows.Count)
    End Sub

    <Fact>
    Public Sub Importa_da_XREF_solo_in_tabella_vuota()
        ' Any existing row, even a single partial one, must make the import refuse. The refusal
        ' message must be the only dialog, and R1 must be left untouched.
        Progetto.Esegui("INSERT INTO ZALDENIX_DATI_PARTICELLE_RISERVE (CODICE_RISERVA) VALUES ('R1')")
        Dim f = Apri("ProDATI_Riserve")
        Dialoghi.Avvia(DialogResult.OK, Catasto())
        Clic(f, "ImportFromXREFToolStripMenuItem")
        Assert.Equal({"Importazione possibile solo con base dati vuota ..."}, Dialoghi.Testi)
        Assert.Equal({"R1"}, Valori("SELECT CODICE_RISERVA FROM ZALDENIX_DATI_PARTICELLE_RISERVE"))
    End Sub

    ' ---- ProDATI_Proprietari ----

    <Fact>
    Public Sub Proprietari_aggiorna_data_di_nascita()
        ' One date stored as eight digits, ddMMyyyy, and one empty. Converting must give
        ' "21031965" → "21/03/1965" and leave "" as it is, both in the table and in the reloaded
        ' grid.
        For Each d In {"21031965", ""}
            Progetto.Esegui("INSERT INTO ZALDENIX_DATI_PROPRIETARI (COGNOME_RAGIONESOCIALE, DATA_DI_NASCITA) VALUES ('Rossi', ?)", d)
        Next
        Dim f = Apri("ProDATI_Proprietari")
        Dialoghi.Avvia(DialogResult.Yes)
        Clic(f, "ToolStripButton4")
        ' With Yes, two messages are expected in this order: the confirmation question, then the
        ' completion notice.
        Assert.Equal({"Si vuole aggiornare il formato della data di nascita ?", "Aggiornamento dati eseguito ..."}, Dialoghi.Testi)
        Assert.Equal({"21/03/1965", ""}, Valori("SELECT DATA_DI_NASCITA FROM ZALDENIX_DATI_PROPRIETARI ORDER BY ID"))
        Assert.Equal({"21/03/1965", ""}, Valori(Griglia(f), "DATA_DI_NASCITA"))
    End Sub

    <Theory>
    <InlineData("ProDATI_Proprietari")>
    <InlineData("ProDATI_ProprietariRA")>
    Public Sub Proprietari_cancella_tutti_i_dati(nome As String)
        For Each c In {"Rossi", "Bianchi"}
            ' INVIO_DOC_1 is set to 0 so that both rows also appear in the ProprietariRA list, and
            ' Delete all data must empty the whole table from either form.
            Progetto.Esegui("INSERT INTO ZALDENIX_DATI_PROPRIETARI (COGNOME_RAGIONESOCIALE, INVIO_DOC_1) VALUES (?, 0)", c)
        Next
        Dim f = Apri(nome)
        Dialoghi.Avvia(DialogResult.Yes)
        Clic(f, "DeleteAllDataToolStripMenuItem")
        Assert.Equal({"Do you want to delete all data ?", "All data deleted ... "}, Dialoghi.Testi)
        Assert.Empty(Valori("SELECT * FROM ZALDENIX_DATI_PROPRIETARI"))
        Assert.Equal(0, Griglia(f).Splits(0).Rows.Count)
    End Sub

    <Fact>
    Public Sub Proprietari_azzera_le_celle_vuote()
        Progetto.Esegui("INSERT INTO ZALDENIX_DATI_PROPRIETARI (COGNOME_RAGIONESOCIALE) VALUES ('Rossi')")
        ' Only NULL cells must become 0: the first row gets 0 in all four columns, while Bianchi
        ' keeps 25 and 7. That gives "25 0 7 0".
        Progetto.Esegui("INSERT INTO ZALDENIX_DATI_PROPRIETARI (COGNOME_RAGIONESOCIALE, OCCUPARE_MAGGIORAZIONIPERC, COD_RA) VALUES ('Bianchi', 25, 7)")
        Dim f = Apri("ProDATI_Proprietari")
        Clic(f, "ClearNullCellValueToolStripMenuItem")
        Assert.Equal({"0 0 0 0", "25 0 7 0"}, Progetto.Leggi("SELECT OCCUPARE_MAGGIORAZIONIPERC, IND_EXTRA3_MAGGIORAZIONIPERC, COD_RA, PROG_MOD69_AGENZIAENTRATE FROM ZALDENIX_DATI_PROPRIETARI ORDER BY ID").Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray)))
    End Sub

    <Fact>
    Public Sub Proprietari_importa_da_AGRI()
        ' In the expected codes, the AGRI parts G123, foglio 5 and numero 12 give "123", "0005"
        ' and "00012" → 123000500012. The non-numeric numero A yields the other code shown.
        Dim Agri = Database("Agri.mdb",
            "CREATE TABLE BD_SOGGETTI (COMUNE TEXT, FOGLIO INTEGER, NUMERO TEXT, DENOMINAZIONE_INT TEXT, NOME_INT TEXT, SESSO_INT TEXT, DATANASCITA_INT TEXT, COMUNENASCITA_INT TEXT, CODICEFISCALE_INT TEXT, INDI_SUPP TEXT, CODICE_DIRITTO TEXT, QUOTA_DIVIDENDO DOUBLE, QUOTA_DIVISORE DOUBLE, DATA_ATTO TEXT);" &
            "INSERT INTO BD_SOGGETTI VALUES ('G123', 5, 'A', 'ROSSI', 'MARIO', 'M', '1965-03-21 00:00:00', 'ROMA', 'RSSMRA65C21H501X', '', '1', 1, 2, '01/02/2000');" &
            "INSERT INTO BD_SOGGETTI VALUES ('G123', 5, '12', 'BIANCHI', 'ANNA', 'F', NULL, 'BARI', 'BNCNNA70A41A662Y', '', '2', 1, 1, '03/04/2001');")
        Dim f = Apri("ProDATI_Proprietari")
        Dialoghi.Avvia(DialogResult.OK, Agri)
        Clic(f, "ImportFromAGRIDbToolStripMenuItem")
        ' The birth date "1965-03-21 00:00:00" becomes "21031965" and a NULL becomes "00000000".
        ' QUOTA_DIVIDENDO and QUOTA_DIVISORE become the numerator and denominator, DATA_ATTO goes
        ' into NOTE_GENERICHE_CON, and COD_RA is 0.
        Assert.Equal({"123000599901 ROSSI MARIO 21031965 ROMA 1 2 01/02/2000 0", "123000500012 BIANCHI ANNA 00000000 BARI 1 1 03/04/2001 0"},
                     Progetto.Leggi("SELECT IDENTIFICATIVO_IMMOBILE, COGNOME_RAGIONESOCIALE, NOME, DATA_DI_NASCITA, LUOGO_DI_NASCITA, QUOTA_NUMERATORE, QUOTA_DENOMINATORE, NOTE_GENERICHE_CON, COD_RA FROM ZALDENIX_DATI_PROPRIETARI ORDER BY ID").Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray)))
        Assert.Equal(2, Griglia(f).Splits(0).Rows.Count)
    End Sub

    ' ---- ProDATI_ProprietariRA ----

    Private Sub Proprietari_del_progetto()
        ' The project list holds parcels 10 and 11 (immobili 77 and 78); parcel 12 (immobile 79)
        ' exists only in ZALDENIX_DATI_PARTICELLE.
        Progetto.Esegui("INSERT INTO ZALDENIX_LISTA_PROGETTO (CODICE_AMMINISTRATIVO, SEZIONE, FOGLIO, NUMERO) VALUES ('A001', '', '1', '10'), ('A001', '', '1', '11')")
        Progetto.Esegui("INSERT INTO ZALDENIX_DATI_PARTICELLE (CODICE_AMMINISTRATIVO, SEZIONE, FOGLIO, NUMERO, IDENTIFICATIVO_IMMOBILE) VALUES ('A001', '', '1', '10', '77'), ('A001', '', '1', '11', '78'), ('A001', '', '1', '12', '79')")
        ' Each entry is "surname|name|tax code|immobile|INVIO_DOC_1". Bianchi owns two immobili
        ' under one tax code. Verdi owns only 79, and Neri has -1, which is True in VB.
        For Each p In {"Rossi|Mario|RSSMRA|77|0", "Bianchi|Anna|BNCNNA|77|0", "Bianchi|Anna|BNCNNA|78|0", "Verdi|Luca|VRDLCU|79|0", "Neri|Ugo|NREUGO|78|-1"}
            Dim v = p.Split("|"c)
            Progetto.Esegui("INSERT INTO ZALDENIX_DATI_PROPRIETARI (COGNOME_RAGIONESOCIALE, NOME, CODICE_FISCALE, IDENTIFICATIVO_IMMOBILE, INVIO_DOC_1) VALUES (?, ?, ?, ?, ?)", v(0), v(1), v(2), v(3), CInt(v(4)))
        Next
    End Sub

    <Fact>
    Public Sub ProprietariRA_numera_le_raccomandate()
        Proprietari_del_progetto()
        Dim f = Apri("ProDATI_ProprietariRA")
        ' The RA list leaves out Verdi (immobile 79 is not in the project list) and Neri
        ' (INVIO_DOC_1 is -1). What remains is sorted by surname: Bianchi, Bianchi, Rossi.
        Assert.Equal({"Bianchi", "Bianchi", "Rossi"}, Valori(Griglia(f), "COGNOME_RAGIONESOCIALE"))
        CType(Voce(f, "RibbonTextBox1"), ToolStripItem).Text = "100"
        Dialoghi.Avvia(DialogResult.Yes)
        Clic(f, "ToolStripButton4")
        Assert.Contains("Aggiornamento dati eseguito ...", Dialoghi.Testi)
        ' Numbering from 100 follows the sorted list, one number per owner: both Bianchi rows
        ' share 100 and Rossi gets 101. Verdi and Neri keep NULL, which prints as "".
        Assert.Equal({"Rossi 101", "Bianchi 100", "Bianchi 100", "Verdi ", "Neri "},
                     Progetto.Leggi("SELECT COGNOME_RAGIONESOCIALE, COD_RA FROM ZALDENIX_DATI_PROPRIETARI ORDER BY ID").Rows.Cast(Of DataRow).Select(Function(r) r(0) & " " & r(1).ToString()))
    End Sub

    <Fact>
    Public Sub ProprietariRA_senza_numero_di_partenza_non_numera()
        Proprietari_del_progetto()
        Dim f = Apri("ProDATI_ProprietariRA")
        Dialoghi.Avvia(DialogResult.Yes)
        Clic(f, "ToolStripButton4")
        ' With the starting-number box left empty, the prompt for an RA code must appear and no
        ' row may get a COD_RA.
        Assert.Contains("Inserire codice RA ...", Dialoghi.Testi)
        Assert.All(Valori("SELECT COD_RA FROM ZALDENIX_DATI_PROPRIETARI"), Sub(c) Assert.Equal("", c))
    End Sub

    <Fact>
    Public Sub ProprietariRA_Visualizza_tutto_chiede_se_salvare()
        Proprietari_del_progetto()
        Dim f = Apri("ProDATI_ProprietariRA")
        Dim g = Griglia(f)
        ' Row 2 of the filtered, sorted list is Rossi. The edit must be saved when Visualizza
        ' tutto is answered Yes, and afterwards all 5 owners must be shown.
        g.Row = 2
        g.Columns("NOME").Value = "Marco"
        Dialoghi.Avvia(DialogResult.Yes)
        Clic(f, "ViewAllToolStripMenuItem")
        Assert.Contains("The database has been modified, do you want to save it ? ", Dialoghi.Testi)
        Assert.Equal({"Marco"}, Valori("SELECT NOME FROM ZALDENIX_DATI_PROPRIETARI WHERE COGNOME_RAGIONESOCIALE = 'Rossi'"))
        Assert.Equal(5, g.Splits(0).Rows.Count)
    End Sub

    ' ---- ProDATI_Porzioni ----

    <Fact>
    Public Sub Porzioni_F3_con_salvataggio_fallito_tiene_le_modifiche()
        Progetto.Esegui("INSERT INTO ZALDENIX_DATI_PARTICELLE_PORZIONI (QUALITA) VALUES ('1')")
        Dim f = Apri("ProDATI_Porzioni")
        Dim g = Griglia(f)
        g.Col = Colonna(g, "QUALITA")
        g.Columns("QUALITA").Value = "2"
        ' From here the database refuses to update the table's rows.
        Progetto.Esegui("CREATE TRIGGER Blocca BEFORE UPDATE ON ZALDENIX_DATI_PARTICELLE_PORZIONI BEGIN SELECT RAISE(ABORT, 'tabella bloccata'); END")
        ' Yes accepts saving before the search, and "*" is the search pattern.
        Dialoghi.Avvia(DialogResult.Yes, "*")
        Premi(g, Keys.F3)
        ' The failed save must show the database error. The search input is still asked for
        ' exactly once, the grid keeps 2, and the form's TORMEDOR_dataset (a plain field, hence
        ' GetField) still reports pending changes.
        Assert.Contains(Dialoghi.Testi, Function(t) t.Contains("tabella bloccata"))
        Assert.Single(Dialoghi.Input)
        Assert.Equal({"2"}, Valori(g, "QUALITA"))
        Assert.True(CType(f.GetType().GetField("TORMEDOR_dataset", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), DataSet).HasChanges())
    End Sub

End Class
