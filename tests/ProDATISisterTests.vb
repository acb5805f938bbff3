Imports System.IO
Imports System.Reflection
Imports C1.Win.C1TrueDBGrid

''' <summary>
''' ProDATI_Sister beside ProDATI_Indennita on a project, the browser on the shipped
''' page Sister.html (parcel H501 fg 12 pc 345; owners Rossi, Bianchi, Agricola Verde): each job as
''' a user does it, then the rules the jobs rest on.
''' </summary>
Public Class ProDATISisterTests

    ''' <summary>
    ''' The folder of the project made by Progetto_di_prova; tests that need a page of their own
    ''' (Altra.html, Visura.html) write it here, and it is set again in each test, since xUnit
    ''' builds a new instance of the class for every test.
    ''' </summary>
    Private Cartella As String

    ''' <summary>
    ''' A new project (the start address left to the first start): list H501 fg 12 pc 345 and 346;
    ''' their parcels 20 and 21; owners Rossi and Verdi of 20 (nothing else filled in); codes of
    ''' qualities, rights and comuni.
    ''' </summary>
    Private Function Progetto_di_prova() As String
        ' first start: an empty start address points at the page shipped beside the program
        RalreNo.My.Settings.User_WEBAccount_URL = ""
        ' The URL setting is emptied before the project is made and before any form opens, so the
        ' first start takes the page shipped beside the program.
        Cartella = Progetto.Nuovo()
        ' The project gets its own XMLGRID folder holding copies of the shipped
        ' ProDATI_Indennita_*.xml files, and the setting below is pointed at that copy.
        Dim Griglie = Path.Combine(Cartella, "XMLGRID")
        Directory.CreateDirectory(Griglie)
        For Each f In Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AppData", "XMLGRID"), "ProDATI_Indennita_*.xml")
            File.Copy(f, Path.Combine(Griglie, Path.GetFileName(f)))
        Next
        RalreNo.My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER = Griglie
        ' Progressives 1 and 2 give the list order that the tests expect: 345, then 346.
        Progetto.Esegui("INSERT INTO ZALDENIX_LISTA_PROGETTO (PROGRESSIVO_PROGETTO, CODICE_AMMINISTRATIVO, SEZIONE, FOGLIO, NUMERO) VALUES (1, 'H501', '', '12', '345'), (2, 'H501', '', '12', '346')")
        ' Parcel 20 starts with CLASSE 'U' and SUP_ARE 99 so that the tests can tell a field that
        ' was written from one that was left alone (Button5 writes hectares but must keep 99 and
        ' U); parcel 21 belongs to 346.
        Progetto.Esegui("INSERT INTO ZALDENIX_DATI_PARTICELLE (CODICE_AMMINISTRATIVO, SEZIONE, FOGLIO, NUMERO, IDENTIFICATIVO_IMMOBILE, CLASSE, SUP_ARE) VALUES ('H501', '', '12', '345', '20', 'U', 99), ('H501', '', '12', '346', '21', '', 0)")
        ' CODICE_FISCALE and CODICE_DIRITTO start as X for ROSSI, so any write shows; ROSSI is the
        ' first owner of 20, and the owner buttons write into his row.
        Progetto.Esegui("INSERT INTO ZALDENIX_DATI_PROPRIETARI (IDENTIFICATIVO_IMMOBILE, COGNOME_RAGIONESOCIALE, CODICE_FISCALE, CODICE_DIRITTO) VALUES ('20', 'ROSSI', 'X', 'X'), ('20', 'VERDI', 'Y', 'Y')")
        ' Code tables that turn page text into codes: SEMINATIVO gives 1, Proprieta' gives 1 (the
        ' doubled quote is SQL escaping), Usufrutto gives 5, ROMA gives H501 and MILANO gives
        ' F205; text found in none of them is kept as it is.
        Progetto.Esegui("INSERT INTO [2000_CODICI_QUALITA] (CODICE, QUALITA) VALUES ('1', 'SEMINATIVO'), ('2', 'VIGNETO')")
        Progetto.Esegui("INSERT INTO [2000_CODICI_DIRITTI] (CODICE, TITOLO) VALUES ('1', 'Proprieta'''), ('5', 'Usufrutto')")
        Progetto.Esegui("INSERT INTO [2000_CODICI_COMUNI] (CODICE, COMUNE) VALUES ('H501', 'ROMA'), ('F205', 'MILANO')")
        Return Cartella
    End Function

    ''' <summary>Opens ProDATI_Indennita (unless told not to), then ProDATI_Sister, from the main window's menu; waits for the page.</summary>
    Private Function Apri(Optional Indennita As Boolean = True) As RalreNo.ProDATI_Sister
        ' Dialoghi.Avvia sets the answer Yes before the menus run; calling it again later (with
        ' OK) starts a new Dialoghi.Testi, which then holds only the messages shown after that
        ' call.
        Dialoghi.Avvia(DialogResult.Yes)
        RalreNo.My.Forms.MDIParent1.Show()
        ' ProDATI_Indennita is opened first, so ProDATI_Sister finds it already open; a test that
        ' opened it by hand passes False.
        If Indennita Then RalreNo.My.Forms.MDIParent1.ProDATI_IndennitaToolStripMenuItem.PerformClick()
        RalreNo.My.Forms.MDIParent1.ProDATI_SisterToolStripMenuItem.PerformClick()
        Dim f = RalreNo.My.Forms.ProDATI_Sister
        ' The shipped Sister.html and the test's Visura.html both contain "Intestati", so this
        ' wait ends on either page.
        Attendi(Function() f.WebView21.Testo.Text.Contains("Intestati"))
        Return f
    End Function

    ''' <summary>
    ''' Sets the answer No for any question shown while the main window closes; DoEvents lets the
    ''' closing finish before the next test.
    ''' </summary>
    Private Shared Sub Chiudi()
        Dialoghi.Avvia(DialogResult.No)
        RalreNo.My.Forms.MDIParent1.Close()
        Application.DoEvents()
    End Sub

    ''' <summary>Lets the form work (the page loads and scripts answer in the background) until Fatto, at most 20 s.</summary>
    Private Shared Sub Attendi(Fatto As Func(Of Boolean))
        ' Waits for at most 20 seconds from now, pumping messages every 10 ms; the final Assert
        ' checks Fatto once more, so a timeout fails the test instead of letting it go on.
        Dim Fine = DateTime.Now.AddSeconds(20)
        Do Until Fatto() OrElse DateTime.Now > Fine
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Assert.True(Fatto())
    End Sub

    ''' <summary>The message boxes the forms showed (errors end with "(form - method)").</summary>
    Private Shared Function Errori() As String()
        ' Only texts that contain "(ProDATI_" count as errors; warnings such as "Acquisire dati da
        ' SISTER..." lack it, so the tests check those through Dialoghi.Testi.
        Return Dialoghi.Testi.Where(Function(t) t.Contains("(ProDATI_")).ToArray()
    End Function

    ''' <summary>A key pressed and released in the grid (its rows view gets it, as from the keyboard).</summary>
    Private Shared Sub Tasto(g As C1TrueDBGrid, k As Keys)
        Dim e As New KeyEventArgs(k)
        For Each m In {"OnKeyDown", "OnKeyUp"}
            ' OnKeyDown and OnKeyUp are protected members of DataGridView, so they are called
            ' through reflection on g.View with the same KeyEventArgs, which needs the view to be
            ' a DataGridView.
            GetType(DataGridView).GetMethod(m, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(g.View, {e})
        Next
        Application.DoEvents()
    End Sub

    ''' <summary>A click on a row of the grid.</summary>
    Private Shared Sub Clic(g As C1TrueDBGrid, Riga As Integer)
        ' Row is set before the click, so the fixed point (30,30) in the mouse event does not
        ' decide which row is hit.
        g.Row = Riga
        GetType(DataGridView).GetMethod("OnMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(g.View, {New MouseEventArgs(MouseButtons.Left, 1, 30, 30, 0)})
        Application.DoEvents()
    End Sub

    ''' <summary>Button1: the parcel read from the page into the buttons.</summary>
    Private Shared Sub Leggi_particella(f As RalreNo.ProDATI_Sister)
        f.Button1.PerformClick()
        ' Button9 shows the caption "Reddito agrario" until a read fills it, so any other text,
        ' even "" as on Visura.html, ends the wait.
        Attendi(Function() f.Button9.Text <> "Reddito agrario")
    End Sub

    ''' <summary>Button2: the owners read from the page into the list.</summary>
    Private Shared Sub Leggi_intestati(f As RalreNo.ProDATI_Sister)
        f.Button2.PerformClick()
        ' The shipped page lists three owners (ROSSI, BIANCHI, AGRICOLA VERDE); a page with a
        ' different count runs into the 20 s limit and fails.
        Attendi(Function() f.ComboBox2.Items.Count = 3)
    End Sub

    Private Shared Function Riga(sql As String) As DataRow
        ' Takes the first row only; a query that finds nothing throws an exception here.
        Return Progetto.Leggi(sql).Rows(0)
    End Function

    Private Shared Function Valori(g As C1TrueDBGrid, Campo As String) As String()
        ' Reads the rows of split 0 that are shown, so after a search or a filter only the
        ' matching rows come back.
        Return Enumerable.Range(0, g.Splits(0).Rows.Count).Select(Function(i) g(i, Campo).ToString()).ToArray()
    End Function

    ' ---------------------------------------------------------------------------------------------
    ' The jobs
    ' ---------------------------------------------------------------------------------------------

    <Fact>
    Public Sub Apertura_lista_e_pagina_e_la_gestione_indennita_segue_la_particella()
        ' Opening loads the list and the page; moving on the list, by key, by click or with
        ' Button18, moves ProDATI_Indennita to the same parcel and to its rows of parcels and
        ' owners.
        Progetto_di_prova()
        Dim f = Apri()
        Dim Ind = RalreNo.My.Forms.ProDATI_Indennita
        Try
            Assert.Same(RalreNo.My.Forms.MDIParent1, f.MdiParent)
            ' The window, with the owner buttons at the right of its button strip, fits the main window's inner area.
            Assert.True(RalreNo.My.Forms.MDIParent1.Controls.OfType(Of MdiClient)().First().ClientRectangle.Contains(f.Bounds))
            ' The owner buttons end with Button20, so its right edge inside the panel means that
            ' the whole strip can be seen.
            Assert.InRange(f.Button20.Right, 0, f.C1SplitterPanel1.Width)
            Assert.Equal({"345", "346"}, Valori(f.C1TrueDBGrid1, "NUMERO"))
            Assert.Equal("345", f.TextBox3.Text)
            Assert.Equal(New Uri(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AppData", "Sister.html")), f.WebView21.Source)
            Assert.Contains("SEMINATIVO", f.WebView21.Testo.Text)
            Assert.StartsWith("MS Edge Version: AngleSharp", f.RibbonLabel3.Text)

            ' Down goes from 345 to 346: the status reads "Row 2", and the compensation form shows
            ' 346 with its only parcel, 21.
            Tasto(f.C1TrueDBGrid1, Keys.Down)
            Assert.Equal("Row 2", f.RibbonLabel1.Text)
            Assert.Equal("346", Ind.TextBox3.Text)
            Assert.Equal({"21"}, Valori(Ind.C1TrueDBGrid2, "IDENTIFICATIVO_IMMOBILE"))
            Clic(f.C1TrueDBGrid1, 0)
            Assert.Equal("345", Ind.TextBox3.Text)
            Assert.Equal({"ROSSI", "VERDI"}, Valori(Ind.C1TrueDBGrid3, "COGNOME_RAGIONESOCIALE"))
            f.Button18.PerformClick()
            Assert.Equal("346", Ind.TextBox3.Text)
            Assert.Empty(Errori())
        Finally
            Chiudi()
        End Try
    End Sub

    ''' <summary>
    ''' Button1 fills the parcel captions; one button (Button5) writes only its own field, while
    ''' Button16 writes all of them.
    ''' </summary>
    <Fact>
    Public Sub Button1_legge_la_particella_ogni_bottone_e_GLOBALE_la_scrivono_e_salvano()
        Progetto_di_prova()
        Dim f = Apri()
        Try
            Leggi_particella(f)
            Assert.Equal({"SEMINATIVO", "2", "1", "23", "45", "85.20", "60.15"}, {f.Button3.Text, f.Button4.Text, f.Button5.Text, f.Button6.Text, f.Button7.Text, f.Button8.Text, f.Button9.Text})

            ' Button5 holds hectares "1": SUP_ETTARI becomes 1, while SUP_ARE keeps the seeded 99
            ' and CLASSE keeps U.
            f.Button5.PerformClick()
            Dim p = Riga("SELECT * FROM ZALDENIX_DATI_PARTICELLE WHERE IDENTIFICATIVO_IMMOBILE = '20'")
            Assert.Equal(1.0, p("SUP_ETTARI"))
            Assert.Equal(99.0, p("SUP_ARE"))
            Assert.Equal("U", p("CLASSE"))

            f.Button16.PerformClick()
            p = Riga("SELECT * FROM ZALDENIX_DATI_PARTICELLE WHERE IDENTIFICATIVO_IMMOBILE = '20'")
            ' SEMINATIVO is stored as its code 1; 85.20 is stored as a number and reads back as
            ' "85.2".
            Assert.Equal({"1", "2", "1", "23", "45", "85.2", "60.15"}, {"QUALITA", "CLASSE", "SUP_ETTARI", "SUP_ARE", "SUP_CENTIARE", "REDDITO_DOMINICALE_EURO", "REDDITO_AGRARIO_EURO"}.Select(Function(c) Convert.ToString(p(c), Globalization.CultureInfo.InvariantCulture)).ToArray())
            Assert.Empty(Errori())
        Finally
            Chiudi()
        End Try
    End Sub

    ''' <summary>
    ''' Button2 fills the list, Button19 splits the entry chosen into the four owner buttons, and
    ''' each button, or Button17 for all of them, writes into the current owner in
    ''' ProDATI_Indennita.
    ''' </summary>
    <Fact>
    Public Sub Button2_legge_gli_intestati_la_scelta_li_divide_e_i_bottoni_li_scrivono()
        Progetto_di_prova()
        Dim f = Apri()
        Dim Ind = RalreNo.My.Forms.ProDATI_Indennita
        Try
            Leggi_intestati(f)
            ' An entry has the form "ditta - code - title - share", parted by " - "; the first
            ' entry is the one selected.
            Assert.Equal("ROSSI MARIO nato a ROMA (RM) il 01/02/1950 - RSSMRA50B01H501X - Proprieta' - 1/2", f.ComboBox2.Text)
            Assert.Equal("AGRICOLA VERDE SRL con sede in TORINO (TO) - 01234567890 - Usufrutto - 1/1", f.ComboBox2.Items(2))
            f.Button19.PerformClick()
            Assert.Equal({"ROSSI MARIO nato a ROMA (RM) il 01/02/1950", "RSSMRA50B01H501X", "Proprieta'", "1/2"}, {f.Button11.Text, f.Button12.Text, f.Button13.Text, f.Button14.Text})

            ' Ditta alone: the first owner of the parcel in ProDATI_Indennita (ROSSI)
            f.Button11.PerformClick()
            ' Button11 writes only the ditta: "ROSSI MARIO nato a ROMA" gives P, ROSSI, MARIO, sex
            ' 1, and birthplace H501, while CODICE_DIRITTO stays X.
            Dim o = Riga("SELECT * FROM ZALDENIX_DATI_PROPRIETARI WHERE CODICE_FISCALE = 'X'")
            Assert.Equal({"P", "ROSSI", "MARIO", "1", "01/02/1950", "H501", "X"}, {"TIPO_SOGGETTO", "COGNOME_RAGIONESOCIALE", "NOME", "SESSO", "DATA_DI_NASCITA", "LUOGO_DI_NASCITA", "CODICE_DIRITTO"}.Select(Function(c) o(c).ToString()).ToArray())
            f.Button17.PerformClick()
            ' The row is now found by surname, since Button17 has replaced the fiscal code X.
            o = Riga("SELECT * FROM ZALDENIX_DATI_PROPRIETARI WHERE COGNOME_RAGIONESOCIALE = 'ROSSI'")
            Assert.Equal({"RSSMRA50B01H501X", "1", "1", "2"}, {o("CODICE_FISCALE").ToString(), o("CODICE_DIRITTO").ToString(), o("QUOTA_NUMERATORE").ToString(), o("QUOTA_DENOMINATORE").ToString()})

            ' a new owner there, the next one here, written into it
            f.Button20.PerformClick()
            ' Button20 adds a third owner row in ProDATI_Indennita; the rows written next go into
            ' it.
            Assert.Equal(3, Ind.C1TrueDBGrid3.Splits(0).Rows.Count)
            f.Button22.PerformClick()
            Assert.Equal(1, f.ComboBox2.SelectedIndex)
            f.Button21.PerformClick()
            f.Button17.PerformClick()
            ' "nata a MILANO" gives sex 2 and F205; the parcel 20 comes from the parcel shown in
            ' ProDATI_Indennita.
            o = Riga("SELECT * FROM ZALDENIX_DATI_PROPRIETARI WHERE CODICE_FISCALE = 'BNCNNA55L55F205Y'")
            Assert.Equal({"20", "BIANCHI", "ANNA", "2", "F205", "15/07/1955"}, {"IDENTIFICATIVO_IMMOBILE", "COGNOME_RAGIONESOCIALE", "NOME", "SESSO", "LUOGO_DI_NASCITA", "DATA_DI_NASCITA"}.Select(Function(c) o(c).ToString()).ToArray())
            ' ROSSI was overwritten in place and VERDI was not touched, so the table holds three
            ' owners.
            Assert.Equal({"BIANCHI", "ROSSI", "VERDI"}, Progetto.Leggi("SELECT COGNOME_RAGIONESOCIALE FROM ZALDENIX_DATI_PROPRIETARI ORDER BY 1").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString()).ToArray())
            Assert.Empty(Errori())
        Finally
            Chiudi()
        End Try
    End Sub

    ''' <summary>
    ''' The clipboard buttons copy the account that the settings choose; the history buttons move
    ''' between two pages.
    ''' </summary>
    <Fact>
    Public Sub Credenziali_negli_appunti_Back_e_Forward_nella_cronologia()
        Progetto_di_prova()
        Dim f = Apri()
        Try
            RalreNo.My.Settings.User_WEBAccount_Geoweb = False
            RalreNo.My.Settings.User_WEBAccount_Sister = True
            RalreNo.My.Settings.User_WEBAccount_Sister_USER = "utente.sister"
            RalreNo.My.Settings.User_WEBAccount_Sister_PWD = "pwd.sister"
            RalreNo.My.Settings.User_WEBAccount_Geoweb_USER = "utente.geoweb"
            RalreNo.My.Settings.User_WEBAccount_Geoweb_PWD = "pwd.geoweb"
            f.ToolStripButton3.PerformClick()
            Assert.Equal("utente.sister", Clipboard.GetText())
            f.ToolStripButton4.PerformClick()
            Assert.Equal("pwd.sister", Clipboard.GetText())
            ' With both flags True, the Geoweb credentials are copied, so the Geoweb flag wins
            ' over the Sister flag.
            RalreNo.My.Settings.User_WEBAccount_Geoweb = True
            f.ToolStripButton3.PerformClick()
            Assert.Equal("utente.geoweb", Clipboard.GetText())
            f.ToolStripButton4.PerformClick()
            Assert.Equal("pwd.geoweb", Clipboard.GetText())

            Dim Altra = Path.Combine(Cartella, "Altra.html")
            File.WriteAllText(Altra, "<html><body><p>Pagina seconda</p></body></html>")
            ' Going to a second page builds the history that Back (ToolStripButton5) and Forward
            ' (ToolStripButton6) then move through.
            f.WebView21.CoreWebView2.Navigate(New Uri(Altra).AbsoluteUri)
            Attendi(Function() f.WebView21.Testo.Text.Contains("Pagina seconda"))
            f.ToolStripButton5.PerformClick()
            Attendi(Function() f.WebView21.Testo.Text.Contains("Intestati"))
            f.ToolStripButton6.PerformClick()
            Attendi(Function() f.WebView21.Testo.Text.Contains("Pagina seconda"))
            Assert.Empty(Errori())
        Finally
            Chiudi()
        End Try
    End Sub

    ' ---------------------------------------------------------------------------------------------
    ' The rules
    ' ---------------------------------------------------------------------------------------------

    ''' <summary>The owner as Button17 (GLOBALE) writes it, from a list entry chosen here.</summary>
    Private Shared Function Scrivi_intestato(f As RalreNo.ProDATI_Sister, Voce As String) As DataRow
        ' Text is set straight in the combo and not picked from the list, so any entry can be
        ' tried without a page that holds it.
        f.ComboBox2.Text = Voce
        f.Button19.PerformClick()
        f.Button17.PerformClick()
        ' Each call writes into the same current owner row, which is then found by the code part
        ' of the entry; a later entry therefore overwrites an earlier one.
        Return Riga("SELECT * FROM ZALDENIX_DATI_PROPRIETARI WHERE CODICE_FISCALE = '" & Voce.Split({" - "}, StringSplitOptions.None)(1) & "'")
    End Function

    ''' <summary>
    ''' How one entry is split into ditta, person or firm, birth or seat, title code and share.
    ''' </summary>
    <Fact>
    Public Sub Ditta_persona_nato_nata_sede_o_testo_intero_e_codici_cercati()
        Progetto_di_prova()
        Dim f = Apri()
        Dim Campi = {"TIPO_SOGGETTO", "COGNOME_RAGIONESOCIALE", "NOME", "SESSO", "SEDE", "DATA_DI_NASCITA", "LUOGO_DI_NASCITA", "CODICE_DIRITTO", "QUOTA_NUMERATORE", "QUOTA_DENOMINATORE"}
        Dim Testo = Function(o As DataRow) Campi.Select(Function(c) o(c).ToString()).ToArray()
        Try
            ' the surname keeps all but the last word; a comune found gives its code
            Assert.Equal({"P", "DE SANTIS MARIA", "GRAZIA", "2", "", "03/04/1960", "F205", "1", "2", "3"},
                         Testo(Scrivi_intestato(f, "DE SANTIS MARIA GRAZIA nata a MILANO (MI) il 03/04/1960 - DSNMGR - Proprieta' - 2/3")))
            ' a firm: its seat, no name, sex or birth; a comune or a title not found stays as text
            Assert.Equal({"G", "AGRICOLA VERDE SRL", "", "", "TORINO", "", "", "Nuda proprieta", "1", "1"},
                         Testo(Scrivi_intestato(f, "AGRICOLA VERDE SRL con sede in TORINO (TO) - 01234567890 - Nuda proprieta - 1/1")))
            ' a bracket in the name is not taken for the province's
            Assert.Equal({"G", "AGRICOLA (EX VERDE) SRL", "", "", "TORINO", "", "", "Nuda proprieta", "1", "1"},
                         Testo(Scrivi_intestato(f, "AGRICOLA (EX VERDE) SRL con sede in TORINO (TO) - 01234567891 - Nuda proprieta - 1/1")))
            ' For a person the same holds: "(DETTO)" stays in the surname, nato gives 1, ROMA
            ' gives H501, Usufrutto gives 5 and 1/4 gives 1 and 4.
            Assert.Equal({"P", "ROSSI (DETTO)", "MARIO", "1", "", "01/02/1950", "H501", "5", "1", "4"},
                         Testo(Scrivi_intestato(f, "ROSSI (DETTO) MARIO nato a ROMA (RM) il 01/02/1950 - RSSDTT - Usufrutto - 1/4")))
            ' no marker: the whole text is the surname of a person
            Assert.Equal({"P", "COMUNE DI ROMA", "", "", "", "", "", "5", "1", "4"},
                         Testo(Scrivi_intestato(f, "COMUNE DI ROMA - 02438750586 - Usufrutto - 1/4")))
            ' a share without "/" leaves the share as it was
            Assert.Equal({"1", "4"}, Testo(Scrivi_intestato(f, "COMUNE DI ROMA - 02438750586 - Usufrutto - 1")).Skip(8).ToArray())
            ' The share "1" has no "/", so the 1 and 4 from the previous call stay in the row.
            Assert.Empty(Errori())
        Finally
            Chiudi()
        End Try
    End Sub

    ''' <summary>
    ''' Button21 puts the first entry on the buttons; each button then writes only its own column of
    ''' ROSSI's row.
    ''' </summary>
    <Fact>
    Public Sub Ogni_bottone_intestato_scrive_solo_il_suo_dato()
        Progetto_di_prova()
        Dim f = Apri()
        Dim Rossi = Function() Riga("SELECT * FROM ZALDENIX_DATI_PROPRIETARI WHERE COGNOME_RAGIONESOCIALE = 'ROSSI'")
        Try
            Leggi_intestati(f)
            f.Button21.PerformClick()
            ' Only the fiscal code changes: CODICE_DIRITTO is still the seeded X, and NOME, never
            ' written, stays empty.
            f.Button12.PerformClick()
            Assert.Equal({"RSSMRA50B01H501X", "X", ""}, {Rossi()("CODICE_FISCALE").ToString(), Rossi()("CODICE_DIRITTO").ToString(), Rossi()("NOME").ToString()})
            f.Button13.PerformClick()
            Assert.Equal({"1", ""}, {Rossi()("CODICE_DIRITTO").ToString(), Rossi()("QUOTA_DENOMINATORE").ToString()})
            f.Button14.PerformClick()
            Assert.Equal({"1", "2", ""}, {Rossi()("QUOTA_NUMERATORE").ToString(), Rossi()("QUOTA_DENOMINATORE").ToString(), Rossi()("NOME").ToString()})
            Assert.Empty(Errori())
        Finally
            Chiudi()
        End Try
    End Sub

    ''' <summary>
    ''' Without data read from the page, or without ProDATI_Indennita open, the buttons only show a
    ''' warning and the tables keep their values.
    ''' </summary>
    <Fact>
    Public Sub Nulla_scritto_senza_dati_letti_o_senza_gestione_indennita()
        Progetto_di_prova()
        Dim f = Apri()
        Try
            Dialoghi.Avvia(DialogResult.OK)
            ' Before any read, Button16 and Button17 each show the same warning and nothing else.
            f.Button16.PerformClick()
            f.Button17.PerformClick()
            Assert.Equal({"Acquisire dati da SISTER per aggiornare db indennità ...", "Acquisire dati da SISTER per aggiornare db indennità ..."}, Dialoghi.Testi)
            ' reading the parcel again shows the captions of the owners again
            Leggi_intestati(f)
            f.Button19.PerformClick()
            Leggi_particella(f)
            ' Reading the parcel again clears what was read of the owners: Button11 shows "Ditta"
            ' again and the combo is empty.
            Assert.Equal({"Ditta", ""}, {f.Button11.Text, f.ComboBox2.Text})
            f.Button11.PerformClick()
            ' ROSSI still has the fiscal code X and CLASSE is still U, so neither the new parcel
            ' read nor Button11 wrote anything.
            Assert.Equal("ROSSI", Riga("SELECT COGNOME_RAGIONESOCIALE FROM ZALDENIX_DATI_PROPRIETARI WHERE CODICE_FISCALE = 'X'")(0))
            Assert.Equal("U", Riga("SELECT CLASSE FROM ZALDENIX_DATI_PARTICELLE WHERE IDENTIFICATIVO_IMMOBILE = '20'")(0))

            RalreNo.My.Forms.ProDATI_Indennita.Close()
            Dialoghi.Avvia(DialogResult.OK)
            f.Button4.PerformClick()
            ' With ProDATI_Indennita closed, Button4 shows this message instead, and CLASSE stays
            ' U.
            Assert.Equal({"Aggiornamento dati non possibile se gestione indennità non attivo ..."}, Dialoghi.Testi)
            Assert.Equal("U", Riga("SELECT CLASSE FROM ZALDENIX_DATI_PARTICELLE WHERE IDENTIFICATIVO_IMMOBILE = '20'")(0))
            ' moving on the list alone is quiet
            Tasto(f.C1TrueDBGrid1, Keys.Down)
            ' Moving on the list with the compensation form closed adds no message, so the count
            ' stays at 1.
            Assert.Equal(1, Dialoghi.Testi.Count)
        Finally
            Chiudi()
        End Try
    End Sub

    ''' <summary>
    ''' A page from the URL setting: an unknown quality, empty incomes, no owners' table, and a list
    ''' row that ProDATI_Indennita does not hold.
    ''' </summary>
    <Fact>
    Public Sub Pagina_dal_setting_qualita_senza_codice_e_valori_vuoti_particella_non_in_lista()
        Progetto_di_prova()
        Dim Pagina = Path.Combine(Cartella, "Visura.html")
        ' One row of class "rigascura", with cells for comune, section, sheet, number, quality,
        ' class, hectares, are, centiare and the two incomes; the last two are empty.
        File.WriteAllText(Pagina, "<html><body><table><tr class=""rigascura""><td>H501</td><td></td><td>12</td><td>345</td><td>PASCOLO</td><td>1</td><td>0</td><td>5</td><td>10</td><td></td><td></td></tr></table><p>Intestati</p></body></html>")
        RalreNo.My.Settings.User_WEBAccount_URL = New Uri(Pagina).AbsoluteUri
        Dialoghi.Avvia(DialogResult.Yes)
        RalreNo.My.Forms.MDIParent1.Show()
        ' ProDATI_Indennita is opened before list row 3 exists, so its list lacks 13/1 while
        ' ProDATI_Sister, opened after the insert, shows it.
        RalreNo.My.Forms.MDIParent1.ProDATI_IndennitaToolStripMenuItem.PerformClick()
        Progetto.Esegui("INSERT INTO ZALDENIX_LISTA_PROGETTO (PROGRESSIVO_PROGETTO, CODICE_AMMINISTRATIVO, SEZIONE, FOGLIO, NUMERO) VALUES (3, 'H501', '', '13', '1')")
        Dim f = Apri(False)
        Try
            Leggi_particella(f)
            Assert.Equal({"PASCOLO", "", ""}, {f.Button3.Text, f.Button8.Text, f.Button9.Text})
            f.Button16.PerformClick()
            Dim p = Riga("SELECT * FROM ZALDENIX_DATI_PARTICELLE WHERE IDENTIFICATIVO_IMMOBILE = '20'")
            ' PASCOLO is not in the quality codes, so it is stored as text; the empty incomes are
            ' stored empty.
            Assert.Equal({"PASCOLO", "1", "0", "5", "10", "", ""}, {"QUALITA", "CLASSE", "SUP_ETTARI", "SUP_ARE", "SUP_CENTIARE", "REDDITO_DOMINICALE_EURO", "REDDITO_AGRARIO_EURO"}.Select(Function(c) p(c).ToString()).ToArray())
            ' no owners' table: an empty list
            f.Button2.PerformClick()
            ' With no owners' table there is no count to wait for, so the test waits for the
            ' cursor to go back to Default instead.
            Attendi(Function() f.Cursor = Cursors.Default)
            Assert.Equal(0, f.ComboBox2.Items.Count)
            Assert.Empty(Errori())
            ' a parcel that the compensation list does not hold (it was loaded before)
            Dialoghi.Avvia(DialogResult.OK)
            Clic(f.C1TrueDBGrid1, 2)
            Assert.Equal({"Particella non presente nella lista della gestione indennità ..."}, Dialoghi.Testi)
            ' After the message, ProDATI_Indennita stays on 345.
            Assert.Equal("345", RalreNo.My.Forms.ProDATI_Indennita.TextBox3.Text)
        Finally
            Chiudi()
        End Try
    End Sub

    ''' <summary>
    ''' Searches with F3 and F4, View All, the column filter, copying a cell and Exit on the list.
    ''' </summary>
    <Fact>
    Public Sub Ricerca_F3_F4_View_All_Column_Filter_cella_negli_appunti_Exit()
        Progetto_di_prova()
        ' A section A'B with a quote in it checks that the search text goes through the quote.
        Progetto.Esegui("INSERT INTO ZALDENIX_LISTA_PROGETTO (PROGRESSIVO_PROGETTO, CODICE_AMMINISTRATIVO, SEZIONE, FOGLIO, NUMERO) VALUES (3, 'H501', 'A''B', '13', '1')")
        Dim f = Apri()
        Dim g = f.C1TrueDBGrid1
        Try
            g.Col = g.Columns.IndexOf(g.Columns("SEZIONE"))
            Dialoghi.Avvia(DialogResult.Yes, "a'b")
            ' The search text "a'b" is passed to Dialoghi.Avvia together with the answer; it finds
            ' the A'B row, so case does not matter.
            Tasto(g, Keys.F3)
            Assert.Equal({"1"}, Valori(g, "NUMERO"))
            g.Col = g.Columns.IndexOf(g.Columns("NUMERO"))
            Dialoghi.Avvia(DialogResult.Yes, "34*")
            ' "34*" finds 345 and 346 although F3 had left only 13/1, so this search does not
            ' start from the rows of the first.
            Tasto(g, Keys.F4)
            Assert.Equal({"345", "346"}, Valori(g, "NUMERO"))
            Assert.Equal("345", RalreNo.My.Forms.ProDATI_Indennita.TextBox3.Text)

            f.ViewAllToolStripMenuItem.PerformClick()
            Assert.Equal(3, g.Splits(0).Rows.Count)
            f.ColumnFilterToolStripMenuItem.PerformClick()
            Assert.All(g.Columns.Cast(Of C1DataColumn), Sub(c) Assert.True(c.FilterMultiSelect))
            ' The same menu item turns multi-select filtering on for every column, then off again.
            f.ColumnFilterToolStripMenuItem.PerformClick()
            Assert.All(g.Columns.Cast(Of C1DataColumn), Sub(c) Assert.False(c.FilterMultiSelect))

            g.Col = g.Columns.IndexOf(g.Columns("NUMERO"))
            Clic(g, 1)
            ' RibbonButton1 shows the value of the current cell (NUMERO of row 1), and clicking it
            ' copies that value.
            Assert.Equal("346", f.RibbonButton1.Text)
            f.RibbonButton1.PerformClick()
            Assert.Equal("346", Clipboard.GetText())
            Assert.Empty(Errori())
            ' ToolStripButton1 hides this window only; ProDATI_Indennita stays visible.
            f.ToolStripButton1.PerformClick()
            Assert.False(f.Visible)
            Assert.True(RalreNo.My.Forms.ProDATI_Indennita.Visible)
        Finally
            Chiudi()
        End Try
    End Sub

End Class
