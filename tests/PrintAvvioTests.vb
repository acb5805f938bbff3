Imports System.IO
Imports System.Reflection
Imports RalreNo

''' <summary>
''' Print_AvvioProcedimento and Print_ParticelleProprietari with their report windows, driven as a
''' user would on a project with two listed parcels (12/34 and 12/35 in ROMA), three owner rows
''' (ROSSI MARIO on both parcels, ROSSI ANNA on the first, ditta D1 on 12/34) and their addresses.
''' </summary>
Public Class PrintAvvioTests
    Implements IDisposable

    ''' <summary>
    ''' This is the current test's project folder, set by Progetto_Con_Dati and used for expected
    ''' file paths.
    ''' </summary>
    Private Cartella As String
    ''' <summary>
    ''' Both folder settings are read when the test instance is made. xUnit builds one instance per
    ''' test and calls Dispose after it, so each test puts them back.
    ''' </summary>
    Private ReadOnly Griglie As String = RalreNo.My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER
    Private ReadOnly Report As String = RalreNo.My.Settings.User_MYDOCUMENT_XMLREPORT_FOLDER

    Public Sub Dispose() Implements IDisposable.Dispose
        RalreNo.My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER = Griglie
        RalreNo.My.Settings.User_MYDOCUMENT_XMLREPORT_FOLDER = Report
    End Sub

    Private Sub Progetto_Con_Dati()
        Cartella = Progetto.Nuovo("Prova")
        ' Grid layouts from a copy of the shipped ones, since closing a form writes its layout back.
        For Each f In Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AppData", "XMLGRID"))
            ' Each test works on a copy of the layouts, so the layout writes that happen when
            ' forms close never change the shipped files.
            File.Copy(f, Path.Combine(Cartella, Path.GetFileName(f)))
        Next
        RalreNo.My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER = Cartella
        RalreNo.My.Settings.User_MYDOCUMENT_XMLREPORT_FOLDER = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AppData", "XMLREPORT")
        Progetto.Esegui("INSERT INTO [2000_CODICI_COMUNI] (CODICE, COMUNE) VALUES ('H501', 'ROMA'), ('F205', 'MILANO')")
        ' The doubled quote stores Proprieta', the title that appears in the DITTA text.
        Progetto.Esegui("INSERT INTO [2000_CODICI_DIRITTI] (CODICE, TITOLO) VALUES ('1', 'Proprieta''')")
        Progetto.Esegui("INSERT INTO ZALDENIX_LISTA_PROGETTO (PROGRESSIVO_PROGETTO, CODICE_AMMINISTRATIVO, SEZIONE, FOGLIO, NUMERO) VALUES (1, 'H501', NULL, '12', '34'), (2, 'H501', NULL, '12', '35')")
        Progetto.Esegui("INSERT INTO ZALDENIX_DATI_PARTICELLE (CODICE_AMMINISTRATIVO, SEZIONE, FOGLIO, NUMERO, IDENTIFICATIVO_IMMOBILE, DATA_CONVOCAZIONE, ORA_CONVOCAZIONE, TECNICO_CONVOCAZIONE) VALUES " &
                        "('H501', NULL, '12', '34', '1001', '03/04/2025', '10:00', 'Bianchi'), ('H501', NULL, '12', '35', '1002', '04/03/2025', '11:00', 'Verdi')")
        ' There are three owner rows. On parcel 1001, two owners hold 1/2 each under ditta D1; on
        ' parcel 1002, one holds 1/1 under D2. The first and third rows share a fiscal code.
        Progetto.Esegui("INSERT INTO ZALDENIX_DATI_PROPRIETARI (IDENTIFICATIVO_IMMOBILE, TIPO_SOGGETTO, COGNOME_RAGIONESOCIALE, NOME, CODICE_FISCALE, DATA_DI_NASCITA, LUOGO_DI_NASCITA, CODICE_DIRITTO, QUOTA_NUMERATORE, QUOTA_DENOMINATORE, ID_DITTA) VALUES " &
                        "('1001', 'P', 'ROSSI', 'MARIO', 'RSSMRA60', '01/01/1960', 'F205', '1', 1, 2, 'D1'), ('1001', 'P', 'ROSSI', 'ANNA', 'RSSNNA62', '02/02/1962', 'H501', '1', 1, 2, 'D1'), " &
                        "('1002', 'P', 'ROSSI', 'MARIO', 'RSSMRA60', '01/01/1960', 'F205', '1', 1, 1, 'D2')")
        ' Addresses exist for both fiscal codes and are matched on CODICE_FISCALE.
        Progetto.Esegui("INSERT INTO ZALDENIX_DATI_INDIRIZZI (CODICE_FISCALE, INDIRIZZO_DI_RESIDENZA, CIVICO_DI_RESIDENZA, CAP_RESIDENZA, COMUNE_DI_RESIDENZA, PROVINCIA_DI_RESIDENZA) VALUES " &
                        "('RSSMRA60', 'VIA ROMA', '1', '00100', 'ROMA', 'RM'), ('RSSNNA62', 'VIA VENETO', '2', '00187', 'ROMA', 'RM')")
    End Sub

    ' The form as MDIParent1's menu entry opens it: its default instance, shown.
    Private Function Apri(Of T As Form)(f As T) As T
        ' Yes answers any box the form raises while loading, before the test looks at it.
        Dialoghi.Avvia(DialogResult.Yes)
        f.Show()
        ' DoEvents lets Load finish and the Dialoghi timer answer boxes before the test goes on.
        Application.DoEvents()
        Return f
    End Function

    Private Function Avvio() As Print_AvvioProcedimento
        Return Apri(RalreNo.My.Forms.Print_AvvioProcedimento)
    End Function

    Private Function Particelle() As Print_ParticelleProprietari
        Return Apri(RalreNo.My.Forms.Print_ParticelleProprietari)
    End Function

    Private Shared Sub Tasto(g As C1.Win.C1TrueDBGrid.C1TrueDBGrid, k As Keys)
        ' OnKeyDown is protected, so reflection stands in for a real key press on the grid.
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(g, {New KeyEventArgs(k)})
    End Sub

    Private Shared Function Valori(sql As String) As String()
        ' The first column of each row is returned as text, so the tests can compare it with
        ' string arrays.
        Return Progetto.Leggi(sql).Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString).ToArray()
    End Function

    Private Shared Sub Chiudi(f As Form)
        ' No answers any question raised on close. The report windows are closed too, because they
        ' are default instances that would otherwise carry over into the next test.
        Dialoghi.Avvia(DialogResult.No)
        f.Close()
        RalreNo.My.Forms.Print_AvvioProcedimento_RPT.Close()
        RalreNo.My.Forms.Print_ParticelleProprietari_RPT.Close()
    End Sub

#Region "Print_AvvioProcedimento"

    <Fact>
    Public Sub Avvio_opens_showing_the_print_table()
        Progetto_Con_Dati()
        Progetto.Esegui("INSERT INTO PRINT_DATI_AVVIO_PROCEDIMENTO (PROP_COGNOME_RAGIONESOCIALE, PROP_NOME) VALUES ('VERDI', 'LUCA')")
        Dim f = Avvio()
        ' The grid is bound to the print table as it is, with its one row, before any build.
        Assert.Equal(1, f.BindingSource1.Count)
        Assert.Equal("VERDI", f.C1TrueDBGrid1.Columns("PROP_COGNOME_RAGIONESOCIALE").Value)
        Chiudi(f)
    End Sub

    <Fact>
    Public Sub Avvio_Crea_tabella_dati_lists_each_owner_with_data_and_parcels()
        Progetto_Con_Dati()
        Dim f = Avvio()
        ' Button1 ("Crea tabella dati") rebuilds the print table from the project tables.
        f.Button1.PerformClick()
        Dim t = Progetto.Leggi("SELECT * FROM PRINT_DATI_AVVIO_PROCEDIMENTO ORDER BY PROP_NOME")
        ' Owners are merged by identity: the owner with rows on both parcels gives one row, and
        ' the other owner gives one more.
        Assert.Equal(2, t.Rows.Count)
        Assert.Equal("ANNA", t.Rows(0)("PROP_NOME"))
        Assert.Equal("Comune: ROMA Fg.: 12 Pc: 34", t.Rows(0)("PROP_PARTICELLE"))
        ' That owner's parcels are joined with " - ", in the order 34 then 35.
        Assert.Equal("Comune: ROMA Fg.: 12 Pc: 34 - Comune: ROMA Fg.: 12 Pc: 35", t.Rows(1)("PROP_PARTICELLE"))
        ' Birth place code F205 is turned into MILANO through the town table.
        Assert.Equal("MILANO", t.Rows(1)("PROP_COMUNE_DI_NASCITA"))
        Assert.Equal("VIA ROMA", t.Rows(1)("PROP_INDIRIZZO_DI_RESIDENZA"))
        Assert.Equal(2, f.BindingSource1.Count)
        ' A second build replaces the rows of the first.
        f.Button1.PerformClick()
        ' A second build must clear the table first, so the count stays at 2.
        Assert.Equal(2, Progetto.Leggi("SELECT * FROM PRINT_DATI_AVVIO_PROCEDIMENTO").Rows.Count)
        Chiudi(f)
    End Sub

    <Fact>
    Public Sub Avvio_owner_without_name_is_listed_with_dash_and_parcels()
        Progetto_Con_Dati()
        ' This owner has no NOME and no TIPO_SOGGETTO, and owns parcel 1002 only.
        Progetto.Esegui("INSERT INTO ZALDENIX_DATI_PROPRIETARI (IDENTIFICATIVO_IMMOBILE, COGNOME_RAGIONESOCIALE, CODICE_FISCALE) VALUES ('1002', 'ACME SPA', '0123')")
        Dim f = Avvio()
        f.Button1.PerformClick()
        Dim t = Progetto.Leggi("SELECT PROP_NOME, PROP_PARTICELLE FROM PRINT_DATI_AVVIO_PROCEDIMENTO WHERE PROP_COGNOME_RAGIONESOCIALE = 'ACME SPA'")
        ' The empty name is printed as "-".
        Assert.Equal("-", t.Rows(0)(0))
        Assert.Equal("Comune: ROMA Fg.: 12 Pc: 35", t.Rows(0)(1))
        Chiudi(f)
    End Sub

    <Fact>
    Public Sub Avvio_Stampa_Lista_Prop_writes_the_PDF_in_the_project_folder()
        Progetto_Con_Dati()
        Dim f = Avvio()
        f.Button1.PerformClick()
        Dialoghi.Avvia(DialogResult.OK)
        f.Button2.PerformClick()
        ' The PDF is named after the project "Prova" and lands in the project folder.
        Dim Pdf = Path.Combine(Cartella, "Prova - Avvio del Proc. (Proprietari).pdf")
        Assert.True(File.Exists(Pdf))
        ' The file must begin with the PDF header, which proves it is a real PDF.
        Assert.StartsWith("%PDF", File.ReadAllText(Pdf))
        Assert.Equal(Cursors.Default, f.Cursor)
        ' Owners without parcels fill the page too: 30 of them need a second one.
        For n = 1 To 30
            ' These 30 rows have empty parcel text, yet each still takes room on the printed page.
            Progetto.Esegui("INSERT INTO PRINT_DATI_AVVIO_PROCEDIMENTO (PROP_COGNOME_RAGIONESOCIALE, PROP_PARTICELLE) VALUES (?, '')", "VERDI " & n)
        Next
        ' View All reloads the grid, so the print includes the rows added directly to the table.
        f.ViewAllToolStripMenuItem.PerformClick()
        Dialoghi.Avvia(DialogResult.OK)
        f.Button2.PerformClick()
        ' The lookahead skips "/Pages" tree objects, so only page objects are counted. More than
        ' one means the list spilled onto a second page.
        Assert.True(Text.RegularExpressions.Regex.Matches(File.ReadAllText(Pdf), "/Type\s*/Page\b(?!s)").Count > 1)
        Chiudi(f)
    End Sub

    <Fact>
    Public Sub Avvio_Stampa_Report_shows_the_chosen_report_over_the_table()
        Progetto_Con_Dati()
        Dim f = Avvio()
        f.Button1.PerformClick()
        ' The combo names a report file in the XMLREPORT folder set by Progetto_Con_Dati.
        f.ComboBox1.Text = "AvvioProc_01.flxr"
        f.Button4.PerformClick()
        Dim r = RalreNo.My.Forms.Print_AvvioProcedimento_RPT
        Assert.True(r.Visible)
        Assert.Equal("AvvioProc_01", r.C1FlexReport1.ReportName)
        ' The report's data are the print table's two built rows.
        Assert.Equal(2, CType(r.C1FlexReport1.DataSource.Recordset, DataTable).Rows.Count)
        Assert.Equal(1, r.C1FlexReport1.PageCount)
        ' A second press after a row is deleted in the form shows the table's current rows.
        f.C1TrueDBGrid1.Delete()
        f.Button4.PerformClick()
        Assert.Equal(1, CType(RalreNo.My.Forms.Print_AvvioProcedimento_RPT.C1FlexReport1.DataSource.Recordset, DataTable).Rows.Count)
        Chiudi(f)
    End Sub

    <Fact>
    Public Sub Stampa_Report_without_a_report_chosen_asks_for_one()
        Progetto_Con_Dati()
        Dim f = Avvio()
        Dialoghi.Avvia(DialogResult.OK)
        ' The combo is still empty, so the form must ask for a report and not open the window.
        f.Button4.PerformClick()
        Assert.Contains("Selezionare il report di stampa ...", Dialoghi.Testi)
        Assert.Equal(Cursors.Default, f.Cursor)
        Assert.False(RalreNo.My.Forms.Print_AvvioProcedimento_RPT.Visible)
        Chiudi(f)
    End Sub

    <Fact>
    Public Sub Report_window_reports_a_report_file_that_is_missing()
        Progetto_Con_Dati()
        Dim f = Avvio()
        ' No file of this name is in the report folder, and the test expects the error box to name
        ' it.
        f.ComboBox1.Text = "AvvioProc_09.flxr"
        Dialoghi.Avvia(DialogResult.OK)
        f.Button4.PerformClick()
        Assert.Contains(Dialoghi.Testi, Function(t) t.Contains("AvvioProc_09.flxr"))
        Chiudi(f)
    End Sub

#End Region

#Region "Print_ParticelleProprietari"

    <Fact>
    Public Sub Particelle_Crea_tabella_dati_joins_parcels_and_owners_and_fills_the_lists()
        Progetto_Con_Dati()
        ' Parcel 36 is listed but has no parcel data and no owners.
        Progetto.Esegui("INSERT INTO ZALDENIX_LISTA_PROGETTO (PROGRESSIVO_PROGETTO, CODICE_AMMINISTRATIVO, FOGLIO, NUMERO) VALUES (3, 'H501', '12', '36')")
        Dim f = Particelle()
        f.Button1.PerformClick()
        Dim t = Progetto.Leggi("SELECT NUMERO, PROP_NOME, PROP_COMUNE_DI_NASCITA, PROP_PROP_QUOTA_DENOMINATORE FROM PRINT_DATI_PARTICELLE_PROPRIETARI ORDER BY NUMERO, PROP_NOME")
        ' Parcel 34 gives two rows (one per owner), 35 gives one, and the owner-less 36 still
        ' gives one.
        Assert.Equal({"34", "34", "35", "36"}, t.Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString))
        Assert.Equal("ANNA", t.Rows(0)(1))
        Assert.Equal("ROMA", t.Rows(0)(2))
        Assert.Equal("MILANO", t.Rows(1)(2))
        ' The denominator of the 1/2 share is stored as a Double: 2.0.
        Assert.Equal(2.0, t.Rows(1)(3))
        ' The row for parcel 36 has no owner, so its name is DBNull.
        Assert.Equal(DBNull.Value, t.Rows(3)(1))
        Assert.Equal(4, f.BindingSource1.Count)
        ' The lists hold each distinct meeting date and technician from the built rows.
        Assert.Equal({"03/04/2025", "04/03/2025"}, f.ListBox1.Items.Cast(Of String))
        Assert.Equal({"Bianchi", "Verdi"}, f.ListBox2.Items.Cast(Of String))
        f.Button1.PerformClick()
        Assert.Equal(4, Progetto.Leggi("SELECT * FROM PRINT_DATI_PARTICELLE_PROPRIETARI").Rows.Count)
        Chiudi(f)
    End Sub

    <Fact>
    Public Sub Particelle_Cancella_data_di_conv_removes_the_rows_of_that_day()
        Progetto_Con_Dati()
        Dim f = Particelle()
        f.Button1.PerformClick()
        f.ListBox1.SelectedItem = "03/04/2025"
        ' Button2 deletes both rows of 03/04/2025 (parcel 34). Parcel 35's row is left, and both
        ' the list and the grid refresh.
        f.Button2.PerformClick()
        Assert.Equal({"04/03/2025"}, Valori("SELECT DATA_CONVOCAZIONE FROM PRINT_DATI_PARTICELLE_PROPRIETARI"))
        Assert.Equal({"04/03/2025"}, f.ListBox1.Items.Cast(Of String))
        Assert.Equal(1, f.BindingSource1.Count)
        Chiudi(f)
    End Sub

    <Fact>
    Public Sub Particelle_Cancella_tec_conv_removes_the_rows_of_that_technician()
        Progetto_Con_Dati()
        Dim f = Particelle()
        f.Button1.PerformClick()
        f.ListBox2.SelectedItem = "Bianchi"
        f.Button3.PerformClick()
        Assert.Equal({"Verdi"}, Valori("SELECT TECNICO_CONVOCAZIONE FROM PRINT_DATI_PARTICELLE_PROPRIETARI"))
        Assert.Equal({"Verdi"}, f.ListBox2.Items.Cast(Of String))
        ' A delete the database refuses gives the error box.
        Progetto.Esegui("ALTER TABLE PRINT_DATI_PARTICELLE_PROPRIETARI RENAME TO PRINT_VIA")
        Dialoghi.Avvia(DialogResult.OK)
        f.Button3.PerformClick()
        ' The table is renamed back before the assert, so later steps find it even if the assert
        ' fails.
        Progetto.Esegui("ALTER TABLE PRINT_VIA RENAME TO PRINT_DATI_PARTICELLE_PROPRIETARI")
        ' The error text names the handler that failed.
        Assert.Contains(Dialoghi.Testi, Function(t) t.Contains("Button3_Click"))
        Chiudi(f)
    End Sub

    <Fact>
    Public Sub Particelle_Crea_DITTA_estesa_writes_each_owner_group_and_saves()
        Progetto_Con_Dati()
        Dim f = Particelle()
        f.Button1.PerformClick()
        Dialoghi.Avvia(DialogResult.Yes)
        ' Button5 builds, for each ditta, one text with every owner's name, birth place and date,
        ' fiscal code, right and share, joined by " - ". Yes confirms the save.
        f.Button5.PerformClick()
        Assert.Contains("Aggiornamento dati eseguito ...", Dialoghi.Testi)
        Dim t = Progetto.Leggi("SELECT PROP_ID_DITTA, PROP_DITTA FROM PRINT_DATI_PARTICELLE_PROPRIETARI ORDER BY PROP_ID_DITTA, PROP_NOME")
        Dim D1 = "ROSSI MARIO n. a MILANO il 01/01/1960 c.f.: RSSMRA60 Proprieta' 1/2 - ROSSI ANNA n. a ROMA il 02/02/1962 c.f.: RSSNNA62 Proprieta' 1/2"
        Assert.Equal(D1, t.Rows(0)(1))
        ' Both D1 rows carry the same whole-group text.
        Assert.Equal(D1, t.Rows(1)(1))
        Assert.Equal("ROSSI MARIO n. a MILANO il 01/01/1960 c.f.: RSSMRA60 Proprieta' 1/1", t.Rows(2)(1))
        Chiudi(f)
    End Sub

    <Fact>
    Public Sub Particelle_Stampa_Report_shows_the_chosen_report_over_the_table()
        Progetto_Con_Dati()
        Dim f = Particelle()
        f.Button1.PerformClick()
        f.ComboBox1.Text = "Report_01.flxr"
        f.Button4.PerformClick()
        Dim r = RalreNo.My.Forms.Print_ParticelleProprietari_RPT
        Assert.True(r.Visible)
        ' ProjectREPORT is set to the full path of the chosen report inside the report folder.
        Assert.Equal(Path.Combine(RalreNo.My.Settings.User_MYDOCUMENT_XMLREPORT_FOLDER, "Report_01.flxr"), RalreNo.My.Settings.ProjectREPORT.Replace("\", "/"))
        Assert.Equal("Report_01", r.C1FlexReport1.ReportName)
        ' The three built rows are the two owners on parcel 34 and one on parcel 35.
        Assert.Equal(3, CType(r.C1FlexReport1.DataSource.Recordset, DataTable).Rows.Count)
        Assert.Equal(1, r.C1FlexReport1.PageCount)
        ' A second press after a row is deleted in the form shows the table's current rows.
        f.C1TrueDBGrid1.Delete()
        f.Button4.PerformClick()
        Assert.Equal(2, CType(RalreNo.My.Forms.Print_ParticelleProprietari_RPT.C1FlexReport1.DataSource.Recordset, DataTable).Rows.Count)
        Chiudi(f)
    End Sub

#End Region

#Region "Both forms: the grid and its tools"

    ''' <summary>
    ''' Each theory below runs once per form name.
    ''' </summary>
    Public Shared ReadOnly Forme As New TheoryData(Of String) From {"Print_AvvioProcedimento", "Print_ParticelleProprietari"}

    ' The form named, opened after "Crea tabella dati" has built its table.
    Private Function Costruita(Nome As String) As Form
        Progetto_Con_Dati()
        Dim f As Form = If(Nome = "Print_AvvioProcedimento", CType(Avvio(), Form), Particelle())
        ' Button1 is reached by name, because the two forms share no common type that exposes it.
        CType(Campo(f, "Button1"), Button).PerformClick()
        Return f
    End Function

    ' A control or menu item of the form by its name (the designer's Friend WithEvents field).
    Private Shared Function Campo(f As Form, Nome As String) As Object
        ' In VB, a WithEvents member is a property, so GetProperty finds the designer's controls
        ' and menu items.
        Return f.GetType().GetProperty(Nome, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).GetValue(f)
    End Function

    Private Shared Function Griglia(f As Form) As C1.Win.C1TrueDBGrid.C1TrueDBGrid
        Return Campo(f, "C1TrueDBGrid1")
    End Function

    Private Shared Function Voce(f As Form, Nome As String) As ToolStripItem
        Return Campo(f, Nome)
    End Function

    Private Shared Function Tabella(f As Form) As String
        Return If(TypeOf f Is Print_AvvioProcedimento, "PRINT_DATI_AVVIO_PROCEDIMENTO", "PRINT_DATI_PARTICELLE_PROPRIETARI")
    End Function

    <Theory, MemberData(NameOf(Forme))>
    Public Sub Edit_and_Save_writes_the_cell_to_the_database(Nome As String)
        Dim f = Costruita(Nome)
        Dim g = Griglia(f)
        g.Row = 0
        g.Col = g.Columns.IndexOf(g.Columns("PROP_NOME"))
        ' The cell is edited through the grid's editing control, the way typing would change it.
        g.View.BeginEdit(True)
        g.View.EditingControl.Text = "MARIA"
        g.View.EndEdit()
        ' Save becomes enabled only once the grid holds an unsaved change, and it is disabled
        ' again after saving.
        Assert.True(Voce(f, "SaveDBbutton").Enabled)
        Voce(f, "SaveDBbutton").PerformClick()
        Assert.Contains("MARIA", Valori("SELECT PROP_NOME FROM " & Tabella(f)))
        Assert.False(Voce(f, "SaveDBbutton").Enabled)
        Chiudi(f)
    End Sub

    <Theory, MemberData(NameOf(Forme))>
    Public Sub F3_searches_the_current_column_F4_all_columns_View_All_shows_all_again(Nome As String)
        Dim f = Costruita(Nome)
        Dim g = Griglia(f)
        ' This is the row count before any search. Avvio has 2 rows and Particelle has 3.
        Dim Tutte = g.Splits(0).Rows.Count
        g.Col = g.Columns.IndexOf(g.Columns("PROP_NOME"))
        ' The queued text is typed into the search input box. The * acts as a wildcard.
        Dialoghi.Avvia(DialogResult.OK, "ANN*")
        Tasto(g, Keys.F3)
        Assert.Equal(1, g.Splits(0).Rows.Count)
        Assert.Equal("ANNA", g.Columns("PROP_NOME").Value)
        Dialoghi.Avvia(DialogResult.OK, "RSSMRA60")
        Tasto(g, Keys.F4)
        ' The fiscal code of the owner on both parcels leaves every row but the other owner's.
        Assert.Equal(Tutte - 1, g.Splits(0).Rows.Count)
        Assert.Equal("MARIO", g.Columns("PROP_NOME").Value)
        ' A column filter is set so the test can check that View All clears it as well.
        g.Columns("PROP_NOME").FilterText = "X"
        Voce(f, "ViewAllToolStripMenuItem").PerformClick()
        Assert.Equal(Tutte, g.Splits(0).Rows.Count)
        Assert.Equal("", g.Columns("PROP_NOME").FilterText)
        Chiudi(f)
    End Sub

    <Theory, MemberData(NameOf(Forme))>
    Public Sub Column_Filter_turns_the_drop_downs_of_all_columns_together(Nome As String)
        Dim f = Costruita(Nome)
        Dim g = Griglia(f)
        For Each Volta In {True, False}
            ' The first press turns every column's drop-down on and the second turns them off.
            Voce(f, "ColumnFilterToolStripMenuItem").PerformClick()
            Assert.All(g.Columns.Cast(Of C1.Win.C1TrueDBGrid.C1DataColumn), Sub(c) Assert.Equal(Volta, c.FilterDropdown))
        Next
        Chiudi(f)
    End Sub

    <Theory, MemberData(NameOf(Forme))>
    Public Sub Delete_Filtered_data_deletes_the_rows_shown_Delete_All_data_the_rest(Nome As String)
        Dim f = Costruita(Nome)
        Dim g = Griglia(f)
        g.Columns("PROP_NOME").FilterText = "MARIO"
        Dialoghi.Avvia(DialogResult.Yes)
        ' Only the rows shown under the filter are deleted, and Yes confirms.
        Voce(f, "DeleteFilteredDataToolStripMenuItem").PerformClick()
        Assert.Equal({"ANNA"}, Valori("SELECT PROP_NOME FROM " & Tabella(f)))
        Dialoghi.Avvia(DialogResult.Yes)
        Voce(f, "DeleteAllDataToolStripMenuItem").PerformClick()
        Assert.Contains("All data deleted ... ", Dialoghi.Testi)
        Assert.Empty(Valori("SELECT PROP_NOME FROM " & Tabella(f)))
        Assert.Equal(0, g.Splits(0).Rows.Count)
        Chiudi(f)
    End Sub

    <Theory, MemberData(NameOf(Forme))>
    Public Sub Export_Print_preview_and_Zoom_act_on_the_grid(Nome As String)
        Dim f = Costruita(Nome)
        Dim g = Griglia(f)
        ' Cancel closes the export and preview dialogs. Testi records their window titles.
        Dialoghi.Avvia(DialogResult.Cancel)
        Voce(f, "ExportDataToolStripMenuItem").PerformClick()
        Voce(f, "ToolStripButton3").PerformClick()
        Assert.Equal({"Export data", "PrintPreview"}, Dialoghi.Testi)
        Assert.Equal("Zaldenix.Evo - Archivio Dati di progetto (" & Tabella(f) & ")", g.PrintInfo.PageHeader)
        Dim Altezza = g.RowHeight
        Voce(f, "Zoom150").PerformClick()
        ' Zoom150 sets the row height to 1.5 times the old one, rounded to an Integer, and
        ' unchecks Zoom100.
        Assert.Equal(CType(Altezza * 1.5, Integer), g.RowHeight)
        Assert.False(CType(Voce(f, "Zoom100"), ToolStripMenuItem).Checked)
        Chiudi(f)
    End Sub

    <Theory, MemberData(NameOf(Forme))>
    Public Sub Clicking_the_grid_shows_the_current_cell_in_the_status_bar(Nome As String)
        Dim f = Costruita(Nome)
        Dim g = Griglia(f)
        ' Row is zero-based, so row 1 appears as "Row 2" in the status bar.
        g.Row = 1
        GetType(Control).GetMethod("OnMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(g, {New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)})
        Assert.Equal("Row 2", Campo(f, "RibbonLabel1").Text)
        Chiudi(f)
    End Sub

    <Theory, MemberData(NameOf(Forme))>
    Public Sub Opening_reports_duplicated_birth_place_codes(Nome As String)
        Progetto_Con_Dati()
        ' A second F205 row makes that code ambiguous. H501 stays unique.
        Progetto.Esegui("INSERT INTO [2000_CODICI_COMUNI] (CODICE, COMUNE) VALUES ('F205', 'MILANO')")
        Dim f As Form = If(Nome = "Print_AvvioProcedimento", CType(Avvio(), Form), Particelle())
        ' Opening gives exactly one warning, and it names only the duplicated code.
        Assert.Equal({"Attenzione verificare Luogo di Nascita per Comune: F205 dato duplicato in anagrafica Comuni !"}, Dialoghi.Testi)
        Chiudi(f)
    End Sub

#End Region

End Class
