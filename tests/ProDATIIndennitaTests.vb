Imports System.IO
Imports System.Reflection
Imports C1.Win.C1TrueDBGrid

''' <summary>
''' ProDATI_Indennita on a project with list entries, parcels, owners and addresses: each
''' job as a user does it on the form opened from MDIParent1's menu, then the rules the jobs rest on.
''' </summary>
Public Class ProDATIIndennitaTests

    ''' <summary>
    ''' Six amount groups. Each group joined with each of the seven Voci gives one column name such
    ''' as OCCUPARE_SUPERFICIE, 6 × 7 = 42 columns in all. The seed insert writes exactly that many
    ''' zeros, and the parcel-creation check walks the same 42 names.
    ''' </summary>
    Private Shared ReadOnly Gruppi() As String = {"OCCUPARE", "ASSERVIRE", "ESPROPRIARE", "IND_EXTRA1", "IND_EXTRA2", "IND_EXTRA3"}
    ''' <summary>
    ''' Field suffixes of one amount group, in the order the tests trace the chain. SUPERFICIE =
    ''' LUNGHEZZA × LARGHEZZA (20 × 5 = 100). INDENNITA = SUPERFICIE × INDENNITAEUROMQ (100 × 3.5 =
    ''' 350). TOTINDENNITA = INDENNITA × (1 + MAGGIORAZIONIPERC / 100) (350 × 1.10 = 385).
    ''' </summary>
    Private Shared ReadOnly Voci() As String = {"LUNGHEZZA", "LARGHEZZA", "SUPERFICIE", "INDENNITAEUROMQ", "INDENNITA", "MAGGIORAZIONIPERC", "TOTINDENNITA"}
    ''' <summary>
    ''' Folder of the project made by Progetto_di_prova. The print and zoom job reads the saved grid
    ''' layouts back from its XMLGRID subfolder.
    ''' </summary>
    Private Cartella As String

    ''' <summary>
    ''' A new project: list H501 fg 10 pc 100 and 101, fg 11 pc 5, fg 12 pc 7; parcels 9, 10, 11 of
    ''' the first three (amounts 0); owners Bianchi and Rossi of 9 and of 10 (same rights and
    ''' shares), Neri (no fiscal code) and Verdi of 11; two addresses of Rossi, one of Bianchi and
    ''' one of Verdi. With Dati False only the list.
    ''' </summary>
    Private Function Progetto_di_prova(Optional Dati As Boolean = True) As String
        ' Progetto.Nuovo makes the empty project and returns its folder. The field keeps it for
        ' the layout checks.
        Cartella = Progetto.Nuovo()
        Dim Griglie = Path.Combine(Cartella, "XMLGRID")
        Directory.CreateDirectory(Griglie)
        ' Only the ProDATI_Indennita_*.xml layouts are copied from the shipped AppData\XMLGRID
        ' folder. The form then reads and writes its own copies, so a test that saves widths
        ' leaves the shipped files unchanged.
        For Each f In Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AppData", "XMLGRID"), "ProDATI_Indennita_*.xml")
            File.Copy(f, Path.Combine(Griglie, Path.GetFileName(f)))
        Next
        ' The form finds its layout files through this setting. Pointing it at the project's copy
        ' is what lets the zoom job read the files the form wrote on closing.
        RalreNo.My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER = Griglie
        ' The four list rows go in with progressivo 1 to 4, which is the order the list grid shows
        ' (100, 101, 5, 7). Row 12/7 gets no parcel below, so the creation jobs can make one for
        ' it.
        Progetto.Esegui("INSERT INTO ZALDENIX_LISTA_PROGETTO (PROGRESSIVO_PROGETTO, CODICE_AMMINISTRATIVO, SEZIONE, FOGLIO, NUMERO) VALUES (1, 'H501', '', '10', '100'), (2, 'H501', '', '10', '101'), (3, 'H501', '', '11', '5'), (4, 'H501', '', '12', '7')")
        ' With Dati False only the list exists, so the initialization tools find empty parcel and
        ' owner tables.
        If Not Dati Then Return Cartella
        ' Builds the 42 column names in group order (all OCCUPARE fields first, IND_EXTRA3 last)
        ' as one comma-separated list for the insert.
        Dim Importi = String.Join(", ", From g In Gruppi From v In Voci Select g & "_" & v)
        ' Each array holds foglio, numero, identifier and quality. Parcels 9 and 11 are SEMINATIVO
        ' and parcel 10 is VIGNETO, so the base-rate tool can find rates for one quality and none
        ' for the other.
        For Each p In {({"10", "100", "9", "SEMINATIVO"}), ({"10", "101", "10", "VIGNETO"}), ({"11", "5", "11", "SEMINATIVO"})}
            ' Enumerable.Repeat adds one ", 0" per amount column. The 42 must stay equal to Gruppi
            ' × Voci, or the value count no longer matches the column list. The four ? take p(0)
            ' to p(3) in order.
            Progetto.Esegui("INSERT INTO ZALDENIX_DATI_PARTICELLE (CODICE_AMMINISTRATIVO, SEZIONE, FOGLIO, NUMERO, IDENTIFICATIVO_IMMOBILE, QUALITA, " & Importi & ") VALUES ('H501', '', ?, ?, ?, ?" & String.Concat(Enumerable.Repeat(", 0", 42)) & ")", p(0), p(1), p(2), p(3))
        Next
        ' Each array holds identifier, surname, name and fiscal code. NERI has an empty fiscal
        ' code, which the ID Ditta grouping and the address grid both depend on.
        For Each o In {({"9", "ROSSI", "MARIO", "RSSMRA"}), ({"9", "BIANCHI", "ANNA", "BNCNNA"}), ({"10", "ROSSI", "MARIO", "RSSMRA"}), ({"10", "BIANCHI", "ANNA", "BNCNNA"}), ({"11", "VERDI", "LUCA", "VRDLCU"}), ({"11", "NERI", "ADA", ""})}
            ' Every owner gets right '1', numerator 1 and INVIO_DOC_1 = 1. The denominator is 2 on
            ' parcels 9 and 10 (two halves) and 1 on parcel 11. Equal codes, rights and shares
            ' make 9 and 10 one owner group.
            Progetto.Esegui("INSERT INTO ZALDENIX_DATI_PROPRIETARI (IDENTIFICATIVO_IMMOBILE, COGNOME_RAGIONESOCIALE, NOME, CODICE_FISCALE, CODICE_DIRITTO, QUOTA_NUMERATORE, QUOTA_DENOMINATORE, INVIO_DOC_1, OCCUPARE_MAGGIORAZIONIPERC) VALUES (?, ?, ?, ?, '1', 1, ?, 1, 0)", o(0), o(1), o(2), o(3), If(o(0) = "11", 1, 2))
        Next
        ' Addresses are keyed by fiscal code, not by parcel. RSSMRA has two, BNCNNA and VRDLCU one
        ' each, and NERI none.
        For Each a In {({"RSSMRA", "VIA ROMA 1"}), ({"RSSMRA", "VIA PO 2"}), ({"BNCNNA", "VIA TEVERE 3"}), ({"VRDLCU", "VIA ARNO 4"})}
            Progetto.Esegui("INSERT INTO ZALDENIX_DATI_INDIRIZZI (CODICE_FISCALE, INDIRIZZO_DI_RESIDENZA) VALUES (?, ?)", a(0), a(1))
        Next
        Return Cartella
    End Function

    ''' <summary>Opens the form as a user does: the main window's menu entry.</summary>
    Private Function Apri() As RalreNo.ProDATI_Indennita
        ' Every step that may show a box is preceded by Dialoghi.Avvia with the answer that step
        ' should get. Here that answer is Yes, for whatever the opening asks.
        Dialoghi.Avvia(DialogResult.Yes)
        RalreNo.My.Forms.MDIParent1.Show()
        ' The form is opened through the main window's menu item, the way a user opens it, not by
        ' creating it directly.
        RalreNo.My.Forms.MDIParent1.ProDATI_IndennitaToolStripMenuItem.PerformClick()
        ' DoEvents lets the queued load and first-row messages run before the caller reads grids
        ' and text boxes.
        Application.DoEvents()
        ' The default instance is the one the menu opened, which the opening job confirms through
        ' its MdiParent.
        Return RalreNo.My.Forms.ProDATI_Indennita
    End Function

    ''' <summary>
    ''' Closing the main window closes the child form with it. No is the answer to any box shown on
    ''' the way out, so a closing question does not write pending edits.
    ''' </summary>
    Private Shared Sub Chiudi()
        Dialoghi.Avvia(DialogResult.No)
        RalreNo.My.Forms.MDIParent1.Close()
        ' DoEvents lets the close finish so the next test finds no open forms.
        Application.DoEvents()
    End Sub

    ''' <summary>The error boxes the form showed (its messages end with "(form - method)").</summary>
    Private Shared Function Errori() As String()
        ' Keeps only the shown texts that carry the form's "(form - method)" tag. Each job ends by
        ' asserting none were shown, which proves no handler reported an error.
        Return Dialoghi.Testi.Where(Function(t) t.Contains("(ProDATI_Indennita - ")).ToArray()
    End Function

    ''' <summary>A key pressed and released in the grid (its rows view gets it, as from the keyboard).</summary>
    Private Shared Sub Tasto(g As C1TrueDBGrid, k As Keys)
        ' One KeyEventArgs is shared by both calls, so a handler that sets Handled on KeyDown is
        ' seen by KeyUp too.
        Dim e As New KeyEventArgs(k)
        ' The grid's rows view is handled as a DataGridView. Its protected key methods are reached
        ' by reflection on that type.
        Dim Vista As Control = g.View
        For Each m In {"OnKeyDown", "OnKeyUp"}
            ' OnKeyDown then OnKeyUp, through NonPublic | Instance lookup. Handlers hooked to
            ' either event run as they would for a real key press.
            GetType(DataGridView).GetMethod(m, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Vista, {e})
        Next
        Application.DoEvents()
    End Sub

    ''' <summary>A click on a row of the grid.</summary>
    Private Shared Sub Clic(g As C1TrueDBGrid, Riga As Integer)
        ' Setting Row first is what picks the row. The click coordinates below are fixed and do
        ' not choose it.
        g.Row = Riga
        ' A single left click at (30, 30) is passed to the view's protected OnMouseClick, so click
        ' handlers run on the row just set.
        GetType(DataGridView).GetMethod("OnMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(g.View, {New MouseEventArgs(MouseButtons.Left, 1, 30, 30, 0)})
        Application.DoEvents()
    End Sub

    ''' <summary>Types a value into a cell of the current row and confirms it (Tab).</summary>
    Private Shared Sub Scrivi(g As C1TrueDBGrid, Campo As String, Testo As String)
        ' Looks the column up by name and turns it into the index that Col needs.
        g.Col = g.Columns.IndexOf(g.Columns(Campo))
        ' BeginEdit(True) selects the cell's text, so the new text replaces it rather than being
        ' appended.
        g.View.BeginEdit(True)
        g.View.EditingControl.Text = Testo
        ' Marking the cell dirty makes the Tab below commit the typed text. Without it the old
        ' value would stay and no recalculation would start.
        g.View.NotifyCurrentCellDirty(True)
        ' ProcessDialogKey(Tab) ends the edit and moves to the next cell, which raises the
        ' end-of-edit handling the recalculation rules rely on.
        GetType(DataGridView).GetMethod("ProcessDialogKey", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(g.View, {Keys.Tab})
        Application.DoEvents()
    End Sub

    Private Shared Function Valori(g As C1TrueDBGrid, Campo As String) As String()
        ' Reads each shown row by index and field name. The result follows the grid's current
        ' filter and order, and is empty when the grid has no rows.
        Return Enumerable.Range(0, g.Splits(0).Rows.Count).Select(Function(i) g(i, Campo).ToString()).ToArray()
    End Function

    Private Shared Function Dato(sql As String) As Object
        ' First column of the first row. Numbers come back typed, so callers compare with values
        ' such as 1L or 385.0.
        Return Progetto.Leggi(sql).Rows(0)(0)
    End Function

    Private Shared Function Colonna(sql As String) As String()
        ' First column of every row, as text. A NULL reads as "".
        Return Progetto.Leggi(sql).Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString()).ToArray()
    End Function

    ' ---------------------------------------------------------------------------------------------
    ' The jobs
    ' ---------------------------------------------------------------------------------------------

    <Fact>
    Public Sub Apertura_la_lista_e_i_dati_della_voce_corrente_seguono_tasti_e_mouse()
        ' Full data set. The list starts on row 0 (fg 10 pc 100), whose parcel is 9.
        Progetto_di_prova()
        Dim f = Apri()
        Try
            Assert.True(f.Visible)
            Assert.Same(RalreNo.My.Forms.MDIParent1, f.MdiParent)
            ' List rows come in progressivo order.
            Assert.Equal({"100", "101", "5", "7"}, Valori(f.C1TrueDBGrid1, "NUMERO"))
            ' The parcel grid holds only the parcel matching the current list row's foglio and
            ' numero.
            Assert.Equal({"9"}, Valori(f.C1TrueDBGrid2, "IDENTIFICATIVO_IMMOBILE"))
            ' Owners of parcel 9, sorted by surname. Row 0 is BIANCHI.
            Assert.Equal({"BIANCHI", "ROSSI"}, Valori(f.C1TrueDBGrid3, "COGNOME_RAGIONESOCIALE"))
            ' Ticking CheckBox1 enables the address panel. Its grid shows the addresses of the
            ' current owner row (BIANCHI, code BNCNNA).
            f.CheckBox1.Checked = True
            Assert.True(f.C1SplitterPanel4.Enabled)
            Assert.Equal({"VIA TEVERE 3"}, Valori(f.C1TrueDBGrid4, "INDIRIZZO_DI_RESIDENZA"))

            ' Down moves the list to row 1 (pc 101). The parcel grid follows to 10, and TextBox3
            ' shows that row's numero.
            Tasto(f.C1TrueDBGrid1, Keys.Down)
            Assert.Equal(1, f.C1TrueDBGrid1.Row)
            Assert.Equal({"10"}, Valori(f.C1TrueDBGrid2, "IDENTIFICATIVO_IMMOBILE"))
            Assert.Equal("101", f.TextBox3.Text)
            ' A click on row 2 (fg 11 pc 5) shows parcel 11. NERI sorts before VERDI and has no
            ' fiscal code, hence no addresses.
            Clic(f.C1TrueDBGrid1, 2)
            Assert.Equal({"11"}, Valori(f.C1TrueDBGrid2, "IDENTIFICATIVO_IMMOBILE"))
            Assert.Equal({"NERI", "VERDI"}, Valori(f.C1TrueDBGrid3, "COGNOME_RAGIONESOCIALE"))
            Assert.Empty(Valori(f.C1TrueDBGrid4, "INDIRIZZO_DI_RESIDENZA"))

            ' Down in the owner grid reaches VERDI. TextBox15 shows his fiscal code and the
            ' address grid follows it.
            Tasto(f.C1TrueDBGrid3, Keys.Down)
            Assert.Equal("VRDLCU", f.TextBox15.Text)
            Assert.Equal({"VIA ARNO 4"}, Valori(f.C1TrueDBGrid4, "INDIRIZZO_DI_RESIDENZA"))
            ' Back on NERI, whose empty code matches no address.
            Clic(f.C1TrueDBGrid3, 0)
            Assert.Empty(Valori(f.C1TrueDBGrid4, "INDIRIZZO_DI_RESIDENZA"))
            Assert.Empty(Errori())
        Finally
            Chiudi()
        End Try
    End Sub

    <Fact>
    Public Sub Modifica_particella_ricalcola_il_gruppo_e_la_salva_Save_scrive_le_quattro_tabelle()
        Progetto_di_prova()
        Dim f = Apri()
        Try
            ' The address panel must be enabled for its grid's TELEFONO edit further down.
            f.CheckBox1.Checked = True
            Dim g = f.C1TrueDBGrid2
            ' Rate and surcharge are typed while length and width are 0, so the area stays 0. The
            ' last two entries then give 20 × 5 = 100, 100 × 3.5 = 350 and 350 × 1.10 = 385.
            Scrivi(g, "OCCUPARE_INDENNITAEUROMQ", "3.5")
            Scrivi(g, "OCCUPARE_MAGGIORAZIONIPERC", "10")
            Scrivi(g, "OCCUPARE_LUNGHEZZA", "20")
            Scrivi(g, "OCCUPARE_LARGHEZZA", "5")
            Assert.Equal(100.0, CDbl(g.Columns("OCCUPARE_SUPERFICIE").Value))
            Assert.Equal(350.0, CDbl(g.Columns("OCCUPARE_INDENNITA").Value))
            Assert.Equal(385.0, CDbl(g.Columns("OCCUPARE_TOTINDENNITA").Value))
            ' Any edit enables Save.
            Assert.True(f.SaveDBbutton.Enabled)
            ' leaving the parcel row saves it
            f.C1TrueDBGrid1.View.Focus()
            Application.DoEvents()
            Assert.Equal(385.0, Dato("SELECT OCCUPARE_TOTINDENNITA FROM ZALDENIX_DATI_PARTICELLE WHERE IDENTIFICATIVO_IMMOBILE = 9"))

            ' Direct Value edits on all four grids (list, parcel, owner row 0 = BIANCHI on parcel
            ' 9, address). A single Save must write each table.
            f.C1TrueDBGrid1.Columns("ELABORATA").Value = 1
            g.Columns("DESCRIZIONE").Value = "Vigneto in pendio"
            f.C1TrueDBGrid3.Columns("NOME").Value = "ANNA MARIA"
            f.C1TrueDBGrid4.Columns("TELEFONO").Value = "0612345"
            f.SaveDBbutton.PerformClick()
            Assert.False(f.SaveDBbutton.Enabled)
            Assert.Equal(1L, Dato("SELECT ELABORATA FROM ZALDENIX_LISTA_PROGETTO WHERE NUMERO = '100'"))
            Assert.Equal("Vigneto in pendio", Dato("SELECT DESCRIZIONE FROM ZALDENIX_DATI_PARTICELLE WHERE IDENTIFICATIVO_IMMOBILE = 9"))
            ' BIANCHI's rows come out in insert order, parcel 9 then parcel 10. Only the row shown
            ' in the grid changed.
            Assert.Equal({"ANNA MARIA", "ANNA"}, Colonna("SELECT NOME FROM ZALDENIX_DATI_PROPRIETARI WHERE COGNOME_RAGIONESOCIALE = 'BIANCHI' ORDER BY ID"))
            Assert.Equal("0612345", Dato("SELECT TELEFONO FROM ZALDENIX_DATI_INDIRIZZI WHERE CODICE_FISCALE = 'BNCNNA'"))
            Assert.Empty(Errori())
        Finally
            Chiudi()
        End Try
    End Sub

    <Fact>
    Public Sub Ricerca_F3_F4_View_All_e_Column_Filter_sulla_lista()
        Progetto_di_prova()
        Dim f = Apri()
        Try
            Dim g = f.C1TrueDBGrid1
            ' Col is set before each search so that F3 runs on FOGLIO.
            g.Col = g.Columns.IndexOf(g.Columns("FOGLIO"))
            ' The "1*" pattern matches every FOGLIO (10, 10, 11, 12), so all four rows stay.
            Dialoghi.Avvia(DialogResult.Yes, "1*")
            Tasto(g, Keys.F3)
            Assert.Equal({"10", "10", "11", "12"}, Valori(g, "FOGLIO"))
            g.Col = g.Columns.IndexOf(g.Columns("FOGLIO"))
            ' "11" matches exactly one row (pc 5). The parcel grid follows to 11.
            Dialoghi.Avvia(DialogResult.Yes, "11")
            Tasto(g, Keys.F3)
            Assert.Equal({"5"}, Valori(g, "NUMERO"))
            Assert.Equal({"11"}, Valori(f.C1TrueDBGrid2, "IDENTIFICATIVO_IMMOBILE"))
            ' F4: any column; ordered by the current one
            g.Col = g.Columns.IndexOf(g.Columns("NUMERO"))
            ' F4 looks in every column. "10*" matches fg 10 (pc 100 and 101) and no other value,
            ' and the rows come ordered by NUMERO, the current column.
            Dialoghi.Avvia(DialogResult.Yes, "10*")
            Tasto(g, Keys.F4)
            Assert.Equal({"100", "101"}, Valori(g, "NUMERO"))

            ' View All drops the search and shows all four rows again.
            f.ViewAllToolStripMenuItem.PerformClick()
            Assert.Equal(4, g.Splits(0).Rows.Count)

            ' Each click flips the menu check and every column's FilterDropdown together.
            f.ColumnFilterToolStripMenuItem.PerformClick()
            Assert.True(f.ColumnFilterToolStripMenuItem.Checked)
            Assert.All(g.Columns.Cast(Of C1DataColumn), Sub(c) Assert.True(c.FilterDropdown))
            f.ColumnFilterToolStripMenuItem.PerformClick()
            Assert.All(g.Columns.Cast(Of C1DataColumn), Sub(c) Assert.False(c.FilterDropdown))
            Assert.Empty(Errori())
        Finally
            Chiudi()
        End Try
    End Sub

    <Fact>
    Public Sub Stampa_Zoom_e_griglie_salvate_solo_al_100_per_cento()
        Progetto_di_prova()
        Dim f = Apri()
        ' The list grid's layout file in the project's copy of XMLGRID.
        Dim Lista = Path.Combine(Cartella, "XMLGRID", "ProDATI_Indennita_ListaPPCC.xml")
        Try
            ' OK closes the print preview. Its "PrintPreview" text in Testi shows the preview was
            ' opened.
            Dialoghi.Avvia(DialogResult.OK)
            f.ToolStripButton3.PerformClick()
            Assert.Contains(Dialoghi.Testi, Function(t) t.StartsWith("PrintPreview"))
            Assert.Equal("Page: \p", f.C1TrueDBGrid1.PrintInfo.PageFooter)

            ' Zoom 150 scales the row height by 1.5 (CInt rounds it) and unchecks Zoom100.
            Dim Altezza = f.C1TrueDBGrid1.RowHeight
            f.Zoom150.PerformClick()
            Assert.Equal(CInt(Altezza * 1.5), f.C1TrueDBGrid1.RowHeight)
            Assert.False(f.Zoom100.Checked)
            ' Closing away from 100% must not write column widths, so the list layout has no Width
            ' attribute.
            f.Close()
            Assert.DoesNotContain("Width", File.ReadAllText(Lista))

            ' Reopening starts at 100%. A width set now is saved on closing, in each of the four
            ' layout files.
            f = Apri()
            Assert.True(f.Zoom100.Checked)
            f.C1TrueDBGrid2.Splits(0).DisplayColumns("OCCUPARE_LUNGHEZZA").Width = 77
            f.Close()
            For Each n In {"ListaPPCC", "Particella", "Proprietari", "Indirizzi"}
                Assert.Contains("Width", File.ReadAllText(Path.Combine(Cartella, "XMLGRID", "ProDATI_Indennita_" & n & ".xml")))
            Next
            Assert.Contains("DataField=""OCCUPARE_LUNGHEZZA"" Caption=""OCCUPARE_LUNGHEZZA"" Width=""77""", File.ReadAllText(Path.Combine(Cartella, "XMLGRID", "ProDATI_Indennita_Particella.xml")))
            Assert.Empty(Errori())
        Finally
            Chiudi()
        End Try
    End Sub

    <Fact>
    Public Sub Crea_particella_nuova_e_rifiutata_se_esiste()
        Progetto_di_prova()
        Dim f = Apri()
        Try
            ' List row 3 (fg 12 pc 7) has no parcel, so the parcel grid is empty.
            Clic(f.C1TrueDBGrid1, 3)
            Assert.Empty(Valori(f.C1TrueDBGrid2, "IDENTIFICATIVO_IMMOBILE"))
            ' Creates the parcel of the current list row. The identifier is 12, the highest
            ' existing one (11) + 1, and CODICE_AMMINISTRATIVO is copied from the list. Every one
            ' of the 42 amounts is 0.
            f.CreaParticellaToolStripMenuItem.PerformClick()
            Dim Nuova = Progetto.Leggi("SELECT * FROM ZALDENIX_DATI_PARTICELLE WHERE FOGLIO = '12' AND NUMERO = '7'").Rows.Cast(Of DataRow).Single()
            Assert.Equal("12", Nuova("IDENTIFICATIVO_IMMOBILE").ToString())
            Assert.Equal("H501", Nuova("CODICE_AMMINISTRATIVO"))
            For Each g In Gruppi
                For Each v In Voci
                    Assert.Equal(0.0, Nuova(g & "_" & v))
                Next
            Next
            Assert.Equal({"12"}, Valori(f.C1TrueDBGrid2, "IDENTIFICATIVO_IMMOBILE"))

            ' A second create on the same list row is refused with a box. The count stays 3 seeded
            ' + 1 new = 4.
            Dialoghi.Avvia(DialogResult.OK)
            f.CreaParticellaToolStripMenuItem.PerformClick()
            Assert.Contains("Particella esistente in archivio ...", Dialoghi.Testi)
            Assert.Equal(4L, Dato("SELECT COUNT(*) FROM ZALDENIX_DATI_PARTICELLE"))
        Finally
            Chiudi()
        End Try
    End Sub

    <Fact>
    Public Sub Crea_intestato_e_indirizzo_da_menu_e_tasti_F8_li_cancella()
        Progetto_di_prova()
        Dim f = Apri()
        Try
            ' The address grid has to be enabled for the address jobs.
            f.CheckBox1.Checked = True
            Dim Intestati = f.C1TrueDBGrid3
            ' Owner row 1 is ROSSI (code RSSMRA).
            Clic(Intestati, 1)
            ' Adds an empty address for the current owner under his fiscal code. The grid shows 3
            ' rows, the NULL address sorts first and reads as "", and the name field is surname,
            ' space, name.
            f.CreaIndirizzoIntestatoToolStripMenuItem.PerformClick()
            Assert.Equal("ROSSI", Intestati.Columns("COGNOME_RAGIONESOCIALE").Value)
            Assert.Equal(3, f.C1TrueDBGrid4.Splits(0).Rows.Count)
            Assert.Equal({"", "VIA PO 2", "VIA ROMA 1"}, Colonna("SELECT INDIRIZZO_DI_RESIDENZA FROM ZALDENIX_DATI_INDIRIZZI WHERE CODICE_FISCALE = 'RSSMRA' ORDER BY 1"))
            Assert.Equal("ROSSI MARIO", Dato("SELECT COGNOMENOME_RAGIONESOCIALE FROM ZALDENIX_DATI_INDIRIZZI WHERE INDIRIZZO_DI_RESIDENZA IS NULL"))
            ' Shift+F12 in the owner grid adds another address for the same owner, giving 4.
            Tasto(Intestati, Keys.F12 Or Keys.Shift)
            Assert.Equal(4L, Dato("SELECT COUNT(*) FROM ZALDENIX_DATI_INDIRIZZI WHERE CODICE_FISCALE = 'RSSMRA'"))

            ' With address row 0 current, F8 deletes it from the table, leaving 3.
            f.C1TrueDBGrid4.Row = 0
            Tasto(f.C1TrueDBGrid4, Keys.F8)
            Assert.Equal(3L, Dato("SELECT COUNT(*) FROM ZALDENIX_DATI_INDIRIZZI WHERE CODICE_FISCALE = 'RSSMRA'"))

            ' One owner from the menu and one from Shift+F11. Both have empty surnames, sort
            ' before BIANCHI and ROSSI, and bring parcel 9 to four owners.
            f.CreaIntestatoToolStripMenuItem.PerformClick()
            Tasto(Intestati, Keys.F11 Or Keys.Shift)
            Assert.Equal({"", "", "BIANCHI", "ROSSI"}, Valori(Intestati, "COGNOME_RAGIONESOCIALE"))
            Assert.Equal(4L, Dato("SELECT COUNT(*) FROM ZALDENIX_DATI_PROPRIETARI WHERE IDENTIFICATIVO_IMMOBILE = '9'"))

            ' Row 2 is BIANCHI. F8 removes that owner from both the grid and the table.
            Intestati.Row = 2
            Tasto(Intestati, Keys.F8)
            Assert.Equal({"", "", "ROSSI"}, Valori(Intestati, "COGNOME_RAGIONESOCIALE"))
            Assert.Equal({"", "", "ROSSI"}, Colonna("SELECT COGNOME_RAGIONESOCIALE FROM ZALDENIX_DATI_PROPRIETARI WHERE IDENTIFICATIVO_IMMOBILE = '9' ORDER BY 1"))
            Assert.Empty(Errori())
        Finally
            Chiudi()
        End Try
    End Sub

    <Fact>
    Public Sub Cancella_i_dati_filtrati_della_lista()
        Progetto_di_prova()
        Dim f = Apri()
        Try
            Dim g = f.C1TrueDBGrid1
            ' F3 with "10" on FOGLIO leaves the rows of pc 100 and 101.
            g.Col = g.Columns.IndexOf(g.Columns("FOGLIO"))
            Dialoghi.Avvia(DialogResult.Yes, "10")
            Tasto(g, Keys.F3)
            Dialoghi.Avvia(DialogResult.Yes)
            ' Yes confirms. Only the rows the search left are deleted, so 5 and 7 remain.
            f.DeleteFilteredDataToolStripMenuItem.PerformClick()
            Assert.Contains("All data filtered deleted ... ", Dialoghi.Testi)
            Assert.Equal({"5", "7"}, Colonna("SELECT NUMERO FROM ZALDENIX_LISTA_PROGETTO ORDER BY PROGRESSIVO_PROGETTO"))
            Assert.Empty(Errori())
        Finally
            Chiudi()
        End Try
    End Sub

    <Fact>
    Public Sub Strumenti_flag_invio_doc_convocazioni_e_data_di_convocazione()
        Progetto_di_prova()
        ' Every parcel gets a convocation date, time and technician to be cleared.
        Progetto.Esegui("UPDATE ZALDENIX_DATI_PARTICELLE SET DATA_CONVOCAZIONE = '01/02/2026', ORA_CONVOCAZIONE = '10:00', TECNICO_CONVOCAZIONE = 'Geom. Bruno'")
        Dim f = Apri()
        Try
            ' INVIO_DOC_1 goes from 1 to 0 on every owner, so DISTINCT returns one "0".
            f.CancellaFlagInvioDocToolStripMenuItem.PerformClick()
            Assert.Equal({"0"}, Colonna("SELECT DISTINCT INVIO_DOC_1 FROM ZALDENIX_DATI_PROPRIETARI"))

            ' Date, time and technician go to NULL on every parcel.
            f.CancellaConvocazioniToolStripMenuItem.PerformClick()
            Assert.Equal(0L, Dato("SELECT COUNT(*) FROM ZALDENIX_DATI_PARTICELLE WHERE DATA_CONVOCAZIONE IS NOT NULL OR ORA_CONVOCAZIONE IS NOT NULL OR TECNICO_CONVOCAZIONE IS NOT NULL"))

            ' The date typed at the prompt is written on every parcel, so DISTINCT returns that
            ' one value.
            Dialoghi.Avvia(DialogResult.Yes, "05/03/2026")
            f.InsDateDiConvocazioneToolStripMenuItem.PerformClick()
            Assert.Equal({"05/03/2026"}, Colonna("SELECT DISTINCT DATA_CONVOCAZIONE FROM ZALDENIX_DATI_PARTICELLE"))
            Assert.Empty(Errori())
        Finally
            Chiudi()
        End Try
    End Sub

    <Fact>
    Public Sub Strumenti_indennita_base_per_coltura_su_ogni_particella_della_lista()
        Progetto_di_prova()
        ' Rates for SEMINATIVO only: occupare 2.5, asservire 1, espropriare 4, first two extras 0.
        ' IND_EXTRA3 is not given, and VIGNETO has no row at all.
        Progetto.Esegui("INSERT INTO [2000_CODICI_QUALITA] (CODICE, OCCUPARE_INDENNITABASEEUROMQ, ASSERVIRE_INDENNITABASEEUROMQ, ESPROPRIARE_INDENNITABASEEUROMQ, IND_EXTRA1_INDENNITABASEEUROMQ, IND_EXTRA2_INDENNITABASEEUROMQ) VALUES ('SEMINATIVO', 2.5, 1, 4, 0, 0)")
        ' On every parcel: occupare area 120 with a 10% surcharge, espropriare area 50, and an
        ' asservire indemnity of 7 that the tool must overwrite.
        Progetto.Esegui("UPDATE ZALDENIX_DATI_PARTICELLE SET OCCUPARE_SUPERFICIE = 120, OCCUPARE_MAGGIORAZIONIPERC = 10, ESPROPRIARE_SUPERFICIE = 50, ASSERVIRE_INDENNITA = 7")
        Dim f = Apri()
        Try
            ' Each parcel whose quality has rates gets them. Occupare: 2.5 × 120 = 300, total 300
            ' × 1.10 = 330. Espropriare: 4 × 50 = 200 with no surcharge. Asservire: area 0 × 1 =
            ' 0, replacing the 7.
            f.InsIndennitàBaseColturaToolStripMenuItem.PerformClick()
            Dim Righe = Progetto.Leggi("SELECT * FROM ZALDENIX_DATI_PARTICELLE ORDER BY IDENTIFICATIVO_IMMOBILE").Rows
            ' Rows 0 and 2 are taken to be the two SEMINATIVO parcels and row 1 the VIGNETO one.
            For Each i In {0, 2}
                Assert.Equal(2.5, Righe(i)("OCCUPARE_INDENNITAEUROMQ"))
                Assert.Equal(300.0, Righe(i)("OCCUPARE_INDENNITA"))
                Assert.Equal(330.0, Righe(i)("OCCUPARE_TOTINDENNITA"))
                Assert.Equal(200.0, Righe(i)("ESPROPRIARE_TOTINDENNITA"))
                Assert.Equal(0.0, Righe(i)("ASSERVIRE_INDENNITA"))
                Assert.Equal(0.0, Righe(i)("IND_EXTRA3_INDENNITAEUROMQ"))
            Next
            ' a quality without rates leaves its parcel as it was
            Assert.Equal(0.0, Righe(1)("OCCUPARE_INDENNITAEUROMQ"))
            Assert.Equal(7.0, Righe(1)("ASSERVIRE_INDENNITA"))
            Assert.Contains("Aggiornamento dati eseguito ...", Dialoghi.Testi)
            Assert.Empty(Errori())
        Finally
            Chiudi()
        End Try
    End Sub

    <Fact>
    Public Sub Strumenti_ID_Ditta_per_gruppo_di_intestati()
        Progetto_di_prova()
        Dim f = Apri()
        Try
            ' Owners are grouped per parcel. Groups are numbered from DITTA10000 in order of first
            ' appearance, and every owner of a parcel gets its parcel's group.
            f.InsIDDittaToolStripMenuItem.PerformClick()
            Dim Ditte = Progetto.Leggi("SELECT IDENTIFICATIVO_IMMOBILE, ID_DITTA FROM ZALDENIX_DATI_PROPRIETARI ORDER BY ID").Rows.Cast(Of DataRow).Select(Function(r) r(0) & " " & r(1)).ToArray()
            ' 9 and 10 have the same owners, rights and shares; Neri (no fiscal code) joins Verdi's group
            Assert.Equal({"9 DITTA10000", "9 DITTA10000", "10 DITTA10000", "10 DITTA10000", "11 DITTA10001", "11 DITTA10001"}, Ditte)
            Assert.Empty(Errori())
        Finally
            Chiudi()
        End Try
    End Sub

    <Fact>
    Public Sub Strumenti_inizializzazione_particelle_e_intestati_solo_su_tavole_vuote()
        ' List only: parcel and owner tables start empty.
        Progetto_di_prova(Dati:=False)
        Dim f = Apri()
        Try
            ' Makes one parcel per list row, identified by the list row's ID. SEZIONE is filled
            ' and the totals are 0.
            f.InizializzazioneParticelleToolStripMenuItem.PerformClick()
            Assert.Equal(Colonna("SELECT ID FROM ZALDENIX_LISTA_PROGETTO ORDER BY ID"), Colonna("SELECT IDENTIFICATIVO_IMMOBILE FROM ZALDENIX_DATI_PARTICELLE ORDER BY IDENTIFICATIVO_IMMOBILE"))
            Assert.Equal(0L, Dato("SELECT COUNT(*) FROM ZALDENIX_DATI_PARTICELLE WHERE SEZIONE IS NULL OR OCCUPARE_TOTINDENNITA <> 0"))
            ' One placeholder owner per parcel, so four distinct parcels. The owner grid shows the
            ' current parcel's placeholder.
            f.InizializzazioneIntestatiToolStripMenuItem.PerformClick()
            Assert.Equal({"ZALDENIX NUOVO INTESTATO"}, Colonna("SELECT DISTINCT COGNOME_RAGIONESOCIALE FROM ZALDENIX_DATI_PROPRIETARI"))
            Assert.Equal(4L, Dato("SELECT COUNT(DISTINCT IDENTIFICATIVO_IMMOBILE) FROM ZALDENIX_DATI_PROPRIETARI"))
            Assert.Equal({"ZALDENIX NUOVO INTESTATO"}, Valori(f.C1TrueDBGrid3, "COGNOME_RAGIONESOCIALE"))

            ' With data present both tools refuse with the same box, twice in all, and the four
            ' owners stay.
            Dialoghi.Avvia(DialogResult.OK)
            f.InizializzazioneParticelleToolStripMenuItem.PerformClick()
            f.InizializzazioneIntestatiToolStripMenuItem.PerformClick()
            Assert.Equal(2, Dialoghi.Testi.Where(Function(t) t = "Inizializzazione possibile solo con base dati vuota ...").Count())
            Assert.Equal(4L, Dato("SELECT COUNT(*) FROM ZALDENIX_DATI_PROPRIETARI"))
            Assert.Empty(Errori())
        Finally
            Chiudi()
        End Try
    End Sub

    <Fact>
    Public Sub Particella_F4_e_F3_salvano_e_passano_alla_voce_seguente_e_precedente()
        Progetto_di_prova()
        Dim f = Apri()
        Try
            ' An unsaved edit on parcel 9.
            f.C1TrueDBGrid2.Columns("DESCRIZIONE").Value = "Seminativo irriguo"
            ' F4 in the parcel grid saves it and moves the list to the next row (parcel 10). F3
            ' goes back to row 0.
            Tasto(f.C1TrueDBGrid2, Keys.F4)
            Assert.Equal("Seminativo irriguo", Dato("SELECT DESCRIZIONE FROM ZALDENIX_DATI_PARTICELLE WHERE IDENTIFICATIVO_IMMOBILE = 9"))
            Assert.Equal(1, f.C1TrueDBGrid1.Row)
            Assert.Equal({"10"}, Valori(f.C1TrueDBGrid2, "IDENTIFICATIVO_IMMOBILE"))
            Tasto(f.C1TrueDBGrid2, Keys.F3)
            Assert.Equal(0, f.C1TrueDBGrid1.Row)
            Assert.Equal({"9"}, Valori(f.C1TrueDBGrid2, "IDENTIFICATIVO_IMMOBILE"))
            Assert.Empty(Errori())
        Finally
            Chiudi()
        End Try
    End Sub

    ' ---------------------------------------------------------------------------------------------
    ' The rules the jobs rest on
    ' ---------------------------------------------------------------------------------------------

    ' The edited step starts the chain: a typed area or rate keeps the area, a typed indemnity or
    ' surcharge only moves the total; the other groups stay as they are.
    <Fact>
    Public Sub Ricalcolo_parte_dal_passo_modificato_e_resta_nel_suo_gruppo()
        Progetto_di_prova()
        Dim f = Apri()
        Try
            Dim g = f.C1TrueDBGrid2
            ' 10 × 4 gives area 40. The typed 50 then replaces it.
            Scrivi(g, "ESPROPRIARE_LUNGHEZZA", "10")
            Scrivi(g, "ESPROPRIARE_LARGHEZZA", "4")
            Scrivi(g, "ESPROPRIARE_SUPERFICIE", "50")
            ' A typed rate keeps the typed area: 50 × 2 = 100, and 10 × 4 is not recomputed.
            Scrivi(g, "ESPROPRIARE_INDENNITAEUROMQ", "2")
            Assert.Equal(50.0, CDbl(g.Columns("ESPROPRIARE_SUPERFICIE").Value))
            Assert.Equal(100.0, CDbl(g.Columns("ESPROPRIARE_INDENNITA").Value))
            ' A typed indemnity is kept as is. The 25% surcharge then gives 120 × 1.25 = 150.
            Scrivi(g, "ESPROPRIARE_INDENNITA", "120")
            Scrivi(g, "ESPROPRIARE_MAGGIORAZIONIPERC", "25")
            Assert.Equal(120.0, CDbl(g.Columns("ESPROPRIARE_INDENNITA").Value))
            Assert.Equal(150.0, CDbl(g.Columns("ESPROPRIARE_TOTINDENNITA").Value))
            ' The other five groups' totals stay at the seeded 0.
            For Each Altro In Gruppi.Where(Function(x) x <> "ESPROPRIARE")
                Assert.Equal(0.0, CDbl(g.Columns(Altro & "_TOTINDENNITA").Value))
            Next
            Assert.Empty(Errori())
        Finally
            Chiudi()
        End Try
    End Sub

    <Fact>
    Public Sub Ricalcolo_su_importi_vuoti_attende_i_dati_che_mancano()
        Progetto_di_prova()
        ' Empty width, area and rate in OCCUPARE, and empty width and rate in ASSERVIRE, on every
        ' parcel.
        Progetto.Esegui("UPDATE ZALDENIX_DATI_PARTICELLE SET OCCUPARE_LARGHEZZA = NULL, OCCUPARE_SUPERFICIE = NULL, OCCUPARE_INDENNITAEUROMQ = NULL, ASSERVIRE_LARGHEZZA = NULL, ASSERVIRE_INDENNITAEUROMQ = NULL")
        Dim f = Apri()
        Try
            Dim g = f.C1TrueDBGrid2
            ' Lengths typed against an empty width must wait without an error box. Width 5 then
            ' gives 20 × 5 = 100.
            Scrivi(g, "OCCUPARE_LUNGHEZZA", "20")
            Scrivi(g, "ASSERVIRE_LUNGHEZZA", "3")
            Scrivi(g, "OCCUPARE_LARGHEZZA", "5")
            Assert.Equal(100.0, CDbl(g.Columns("OCCUPARE_SUPERFICIE").Value))
            ' Rate 3 gives 300, and with the seeded 0% surcharge the total is 300 too.
            Scrivi(g, "OCCUPARE_INDENNITAEUROMQ", "3")
            Assert.Equal(300.0, CDbl(g.Columns("OCCUPARE_TOTINDENNITA").Value))
            Assert.Empty(Errori())
        Finally
            Chiudi()
        End Try
    End Sub

    ' A new parcel takes the highest identifier + 1 as a number (11 + 1, not "9" + 1).
    <Fact>
    Public Sub Nuova_particella_prende_il_massimo_numerico_piu_uno()
        Progetto_di_prova()
        ' A fifth list row, fg 12 pc 8, with no parcel.
        Progetto.Esegui("INSERT INTO ZALDENIX_LISTA_PROGETTO (PROGRESSIVO_PROGETTO, CODICE_AMMINISTRATIVO, SEZIONE, FOGLIO, NUMERO) VALUES (5, 'H501', '', '12', '8')")
        Dim f = Apri()
        Try
            ' Row 3 (12/7) gets 11 + 1 = 12, then row 4 (12/8) gets 13. Ordering by ID returns
            ' insert order.
            Clic(f.C1TrueDBGrid1, 3)
            f.CreaParticellaToolStripMenuItem.PerformClick()
            Clic(f.C1TrueDBGrid1, 4)
            f.CreaParticellaToolStripMenuItem.PerformClick()
            Assert.Equal({"9", "10", "11", "12", "13"}, Colonna("SELECT IDENTIFICATIVO_IMMOBILE FROM ZALDENIX_DATI_PARTICELLE ORDER BY ID"))
        Finally
            Chiudi()
        End Try
    End Sub

    ' The owner-group key is the sequence of fiscal code, right and share of the parcel's owners:
    ' another share makes another group.
    <Fact>
    Public Sub ID_Ditta_quote_diverse_fanno_un_altro_gruppo()
        Progetto_di_prova()
        ' RSSMRA's share on parcel 10 becomes 3/4, so parcel 10's key no longer equals parcel 9's.
        Progetto.Esegui("UPDATE ZALDENIX_DATI_PROPRIETARI SET QUOTA_NUMERATORE = 3, QUOTA_DENOMINATORE = 4 WHERE IDENTIFICATIVO_IMMOBILE = '10' AND CODICE_FISCALE = 'RSSMRA'")
        Dim f = Apri()
        Try
            f.InsIDDittaToolStripMenuItem.PerformClick()
            ' Numbering follows first appearance: 9 → 10000, 10 → 10001, 11 → 10002. DISTINCT
            ' returns one pair per parcel.
            Assert.Equal({"9 DITTA10000", "10 DITTA10001", "11 DITTA10002"}, Progetto.Leggi("SELECT DISTINCT IDENTIFICATIVO_IMMOBILE, ID_DITTA FROM ZALDENIX_DATI_PROPRIETARI ORDER BY ID").Rows.Cast(Of DataRow).Select(Function(r) r(0) & " " & r(1)).ToArray())
        Finally
            Chiudi()
        End Try
    End Sub

End Class
