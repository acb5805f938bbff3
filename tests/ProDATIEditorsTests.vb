Imports System.IO
Imports System.Reflection
Imports C1.Win.C1TrueDBGrid

''' <summary>
''' The project data editors (issue 5): ProDATI_Deduzioni, _Indirizzi, _Porzioni, _Proprietari,
''' _ProprietariRA, _Tecnici and _Riserve, each opened from its MDIParent1 menu entry on a new
''' project and used as a user would. The jobs the seven forms share are tried on ProDATI_Tecnici.
''' </summary>
Public Class ProDATIEditorsTests
    Implements IDisposable

    Private ReadOnly Cartella As String = Progetto.Nuovo()
    Private ReadOnly Griglie As String = Path.Combine(Cartella, "XMLGRID")
    Private ReadOnly Oggi As String = Date.Now.ToString("dd/MM/yyyy")

    Public Sub New()
        ' The grid layouts as shipped, in a folder of this project
        Directory.CreateDirectory(Griglie)
        For Each f In Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AppData", "XMLGRID"), "ProDATI_*.xml")
            File.Copy(f, Path.Combine(Griglie, Path.GetFileName(f)))
        Next
        RalreNo.My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER = Griglie
        RalreNo.My.Settings.User_MYDOCUMENT_DATABASE_FOLDER = Cartella
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dialoghi.Avvia(DialogResult.No)
        RalreNo.My.Forms.MDIParent1.Close()
        Application.DoEvents()
    End Sub

    ' The form of the menu entry <nome>ToolStripMenuItem of the main window, opened by a click on it.
    Private Function Apri(nome As String) As Form
        Dim Principale = RalreNo.My.Forms.MDIParent1
        Principale.Show()
        Voce(Principale, nome & "ToolStripMenuItem").PerformClick()
        Application.DoEvents()
        Return Principale.MdiChildren.Single(Function(f) f.Name = nome AndAlso f.Visible)
    End Function

    ' A control or item of a form, by its designer name.
    Private Shared Function Voce(f As Form, nome As String) As Object
        Return f.GetType().GetProperty(nome, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).GetValue(f)
    End Function

    Private Shared Function Griglia(f As Form) As C1TrueDBGrid
        Return CType(Voce(f, "C1TrueDBGrid1"), C1TrueDBGrid)
    End Function

    Private Shared Sub Clic(f As Form, nome As String)
        CType(Voce(f, nome), ToolStripItem).PerformClick()
        Application.DoEvents()
    End Sub

    ' A key pressed (or a mouse click made) on the grid.
    Private Shared Sub Premi(g As C1TrueDBGrid, tasto As Keys)
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(g, {New KeyEventArgs(tasto)})
        GetType(Control).GetMethod("OnKeyUp", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(g, {New KeyEventArgs(tasto)})
        Application.DoEvents()
    End Sub

    Private Shared Sub Clicca(g As C1TrueDBGrid)
        GetType(Control).GetMethod("OnMouseClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(g, {New MouseEventArgs(MouseButtons.Left, 1, 30, 30, 0)})
    End Sub

    Private Shared Function Colonna(g As C1TrueDBGrid, campo As String) As Integer
        Return g.Columns.IndexOf(g.Columns(campo))
    End Function

    Private Shared Function Valori(g As C1TrueDBGrid, campo As String) As String()
        Return Enumerable.Range(0, g.Splits(0).Rows.Count).Select(Function(r) g(r, campo).ToString()).ToArray()
    End Function

    Private Shared Function Valori(sql As String) As String()
        Return Progetto.Leggi(sql).Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString()).ToArray()
    End Function

    Private Sub Tecnici(ParamArray righe() As String)
        For Each r In righe
            Progetto.Esegui("INSERT INTO ZALDENIX_TECNICI (TECNICO, ENTE) VALUES (?, ?)", r.Split("|"c)(0), r.Split("|"c)(1))
        Next
    End Sub

    ' ---- The jobs of every editor, on ProDATI_Tecnici ----

    <Fact>
    Public Sub Apre_dal_menu_e_mostra_la_tabella()
        Tecnici("Rossi Mario|Comune", "Bianchi Anna|Provincia")
        Dim f = Apri("ProDATI_Tecnici")
        Assert.Equal("Dati di Progetto - Lista Tecnici", f.Text)
        Assert.Equal({"Rossi Mario", "Bianchi Anna"}, Valori(Griglia(f), "TECNICO"))
    End Sub

    <Fact>
    Public Sub Modifica_aggiunge_cancella_e_salva()
        Tecnici("Rossi|A", "Verdi|B", "Neri|C")
        Dim f = Apri("ProDATI_Tecnici")
        Dim g = Griglia(f)
        g.Row = 0
        g.Columns("TECNICO").Value = "Rossi Mario"
        g.Row = 1
        Clic(f, "BindingNavigatorDeleteItem")
        Clic(f, "BindingNavigatorAddNewItem")
        g.Row = g.Splits(0).Rows.Count - 1
        g.Columns("TECNICO").Value = "Gialli"
        Clic(f, "SaveDBbutton")
        Assert.Equal({"Gialli", "Neri", "Rossi Mario"}, Valori("SELECT TECNICO FROM ZALDENIX_TECNICI ORDER BY TECNICO"))
        Assert.False(CType(Voce(f, "SaveDBbutton"), ToolStripItem).Enabled)
    End Sub

    <Fact>
    Public Sub Chiusura_chiede_se_salvare()
        Tecnici("Rossi|A")
        Dim f = Apri("ProDATI_Tecnici")
        Griglia(f).Columns("ENTE").Value = "Non salvato"
        Dialoghi.Avvia(DialogResult.No)
        Clic(f, "ToolStripButton1")
        Assert.Contains("The database has been modified, do you want to save it ? ", Dialoghi.Testi)
        Assert.Equal({"A"}, Valori("SELECT ENTE FROM ZALDENIX_TECNICI"))

        f = Apri("ProDATI_Tecnici")
        Griglia(f).Columns("ENTE").Value = "Salvato"
        Dialoghi.Avvia(DialogResult.Yes)
        Clic(f, "ToolStripButton1")
        Assert.Equal({"Salvato"}, Valori("SELECT ENTE FROM ZALDENIX_TECNICI"))
    End Sub

    <Fact>
    Public Sub F3_e_F4_cercano_e_Visualizza_tutto_torna_alla_tabella()
        Tecnici("Rossi|Comune di Roma", "Bianchi|Provincia", "Rossetti|ANAS", "D'Angelo|Comune di Bari")
        Dim f = Apri("ProDATI_Tecnici")
        Dim g = Griglia(f)
        g.Col = Colonna(g, "TECNICO")
        Dialoghi.Avvia(DialogResult.OK, "ros*")
        Premi(g, Keys.F3)
        Assert.Equal({"Rossetti", "Rossi"}, Valori(g, "TECNICO"))
        g.Col = Colonna(g, "TECNICO")
        Dialoghi.Avvia(DialogResult.OK, "*comune*")
        Premi(g, Keys.F4)
        Assert.Equal({"D'Angelo", "Rossi"}, Valori(g, "TECNICO"))
        g.Col = Colonna(g, "TECNICO")
        Dialoghi.Avvia(DialogResult.OK, "D'Angelo")
        Premi(g, Keys.F3)
        Assert.Equal({"Comune di Bari"}, Valori(g, "ENTE"))

        g.Columns("ENTE").FilterText = "Bari"
        Clic(f, "ViewAllToolStripMenuItem")
        Assert.Equal(4, g.Splits(0).Rows.Count)
        Assert.Equal("", g.Columns("ENTE").FilterText)
    End Sub

    <Fact>
    Public Sub Filtro_colonne_si_accende_e_si_spegne()
        Tecnici("Rossi|A")
        Dim f = Apri("ProDATI_Tecnici")
        Dim g = Griglia(f)
        Dim Voce_Filtro = CType(Voce(f, "ColumnFilterToolStripMenuItem"), ToolStripMenuItem)
        Clic(f, "ColumnFilterToolStripMenuItem")
        Assert.True(Voce_Filtro.Checked)
        Assert.All(g.Columns.Cast(Of C1DataColumn), Sub(c) Assert.True(c.FilterDropdown AndAlso c.FilterMultiSelect))
        Clic(f, "ColumnFilterToolStripMenuItem")
        Assert.False(Voce_Filtro.Checked)
        Assert.All(g.Columns.Cast(Of C1DataColumn), Sub(c) Assert.False(c.FilterDropdown))
    End Sub

    <Fact>
    Public Sub Cancella_i_dati_filtrati()
        Tecnici("Rossi|A", "Bianchi|B", "Rossetti|C", "Rossini|D", "Verdi|E")
        Dim f = Apri("ProDATI_Tecnici")
        Dim g = Griglia(f)
        g.Columns("TECNICO").FilterText = "ross"
        Assert.Equal(3, g.Splits(0).Rows.Count)
        Dialoghi.Avvia(DialogResult.Yes)
        Clic(f, "DeleteFilteredDataToolStripMenuItem")
        Assert.Contains("All data filtered deleted ... ", Dialoghi.Testi)
        Assert.Equal({"Bianchi", "Verdi"}, Valori("SELECT TECNICO FROM ZALDENIX_TECNICI ORDER BY TECNICO"))
    End Sub

    <Fact>
    Public Sub Esporta_le_righe_in_un_file()
        Tecnici("Rossi|Comune")
        Dim f = Apri("ProDATI_Tecnici")
        Dim Uscita = Path.Combine(Cartella, "tecnici.txt")
        Dialoghi.Avvia(DialogResult.OK, Uscita)
        Clic(f, "ExportDataToolStripMenuItem")
        Dim Righe = File.ReadAllLines(Uscita)
        Assert.Equal({"ID", "ENTE", "TECNICO"}, Righe(0).Split(ControlChars.Tab))
        Assert.EndsWith(ControlChars.Tab & "Comune" & ControlChars.Tab & "Rossi", Righe(1))
    End Sub

    <Fact>
    Public Sub Anteprima_di_stampa()
        Tecnici("Rossi|Comune")
        Dim f = Apri("ProDATI_Tecnici")
        Dialoghi.Avvia(DialogResult.OK)
        Clic(f, "ToolStripButton3")
        Assert.Contains("PrintPreview", Dialoghi.Testi)
        Dim Stampa = Griglia(f).PrintInfo
        Assert.Equal("Zaldenix.Evo - Archivio Dati di progetto (ZALDENIX_TECNICI)", Stampa.PageHeader)
        Assert.True(Stampa.PageHeaderStyle.Font.Bold)
    End Sub

    <Fact>
    Public Sub Zoom_e_disposizione_salvata_solo_al_100()
        Tecnici("Rossi|Comune")
        Dim f = Apri("ProDATI_Tecnici")
        Griglia(f).Splits(0).DisplayColumns(2).Width = 250
        Clic(f, "ToolStripButton1")

        f = Apri("ProDATI_Tecnici")
        Dim g = Griglia(f)
        Dim Altezza = g.RowHeight
        Assert.Equal(250, g.Splits(0).DisplayColumns(2).Width)
        Clic(f, "Zoom150")
        Clic(f, "Zoom200")
        Assert.Equal(Altezza * 2, g.RowHeight)
        Assert.Equal(500, g.Splits(0).DisplayColumns(2).Width)
        Assert.False(CType(Voce(f, "Zoom100"), ToolStripMenuItem).Checked)
        Clic(f, "ToolStripButton1")

        f = Apri("ProDATI_Tecnici")
        Assert.Equal(250, Griglia(f).Splits(0).DisplayColumns(2).Width)
        Clic(f, "Zoom50")
        Clic(f, "Zoom100")
        Assert.Equal(250, Griglia(f).Splits(0).DisplayColumns(2).Width)
    End Sub

    <Fact>
    Public Sub Barra_di_stato_mostra_e_copia_la_cella()
        Tecnici("Rossi|Comune", "Bianchi|Provincia")
        Dim f = Apri("ProDATI_Tecnici")
        Dim g = Griglia(f)
        g.Row = 1
        g.Col = Colonna(g, "ENTE")
        Clicca(g)
        Dim Cella = CType(Voce(f, "RibbonButton1"), ToolStripItem)
        Assert.Equal("Provincia", Cella.Text)
        Assert.Equal("Row 2", CType(Voce(f, "RibbonLabel1"), ToolStripItem).Text)
        Assert.Equal("Col 2", CType(Voce(f, "RibbonLabel2"), ToolStripItem).Text)
        g.Row = 0
        Premi(g, Keys.Up)
        Assert.Equal("Comune", Cella.Text)
        Cella.PerformClick()
        Assert.Equal("Comune", Clipboard.GetText())
    End Sub

End Class
