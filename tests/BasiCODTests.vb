Imports System.IO
Imports System.Reflection
Imports C1.Win.C1TrueDBGrid

''' <summary>
''' The code-table windows BasiCOD_* (issue 4) on a project database, driven as a user would: the
''' jobs the nine windows share through BasiCOD_Diritti, and Qualita's own jobs.
''' </summary>
Public Class BasiCODTests
    Implements IDisposable

    Private Principale As RalreNo.MDIParent1

    ''' <summary>Whatever a test leaves open is closed without saving.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dialoghi.Avvia(DialogResult.No)
        For Each f In Application.OpenForms.Cast(Of Form).ToList()
            f.Close()
            f.Dispose()
        Next
        Application.DoEvents()
    End Sub

    ''' <summary>A new project with rows in 2000_CODICI_DIRITTI ("CODICE|TITOLO"), the shipped layouts in a folder of their own, and the main window.</summary>
    Private Sub Avvia(ParamArray Righe() As String)
        Progetto.Nuovo()
        Dim Layout = Path.Combine(Path.GetTempPath(), "RalreNo-XMLGRID-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Layout)
        For Each f In Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AppData", "XMLGRID"))
            File.Copy(f, Path.Combine(Layout, Path.GetFileName(f)))
        Next
        RalreNo.My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER = Layout
        For Each r In Righe
            Progetto.Esegui("INSERT INTO [2000_CODICI_DIRITTI] (CODICE, TITOLO) VALUES (?, ?)", r.Split("|"c)(0), r.Split("|"c)(1))
        Next
        Principale = RalreNo.My.Forms.MDIParent1
        Principale.Show()
    End Sub

    ''' <summary>Opens a window from its menu entry, as the user does.</summary>
    Private Function Apri(Of T As Form)() As T
        Dim Voce = Principale.GetType().GetField("_" & GetType(T).Name & "ToolStripMenuItem", BindingFlags.NonPublic Or BindingFlags.Instance)
        CType(Voce.GetValue(Principale), ToolStripMenuItem).PerformClick()
        Application.DoEvents()
        Return CType(Application.OpenForms(GetType(T).Name), T)
    End Function

    Private Shared Function Diritti() As String
        Dim t = Progetto.Leggi("SELECT * FROM 2000_CODICI_DIRITTI ORDER BY CODICE")
        Return String.Join(",", t.Rows.Cast(Of DataRow).Select(Function(r) r("CODICE").ToString() & "=" & r("TITOLO").ToString()))
    End Function

    ''' <summary>A key pressed and released on the grid.</summary>
    Private Shared Sub Premi(g As C1TrueDBGrid, Tasto As Keys)
        Dim e As New KeyEventArgs(Tasto)
        GetType(DataGridView).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(g.View, {e})
        GetType(Control).GetMethod("OnKeyUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(g.View, {e})
        Application.DoEvents()
    End Sub

    ''' <summary>A mouse click on a cell of the grid.</summary>
    Private Shared Sub Clicca(g As C1TrueDBGrid, Riga As Integer, Colonna As Integer)
        Dim r = g.View.GetCellDisplayRectangle(Colonna, Riga, False)
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, r.X + 5, r.Y + 5, 0)
        For Each m In {"OnMouseDown", "OnMouseUp", "OnMouseClick"}
            GetType(DataGridView).GetMethod(m, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(g.View, {e})
        Next
        Application.DoEvents()
    End Sub

    ''' <summary>Types a value into a cell of the grid and leaves it.</summary>
    Private Shared Sub Scrivi(g As C1TrueDBGrid, Riga As Integer, Colonna As Integer, Testo As String)
        g.View.CurrentCell = g.View(Colonna, Riga)
        g.View.BeginEdit(True)
        g.View.EditingControl.Text = Testo
        g.View.NotifyCurrentCellDirty(True)
        g.View.EndEdit()
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub Apertura_righe_e_barra_di_stato_che_segue_tasti_e_mouse()
        Avvia("PR|Proprieta'", "EN|Enfiteusi", "US|Usufrutto")
        Dim f = Apri(Of RalreNo.BasiCOD_Diritti)()
        Dim g = f.C1TrueDBGrid1
        Assert.Equal(3, g.Splits(0).Rows.Count)
        Assert.Equal({"CODICE", "TITOLO"}, g.Columns.Cast(Of C1DataColumn).Select(Function(c) c.DataField).ToArray())
        Assert.Equal({"PR", "Row 1", "Col 1"}, {f.RibbonButton1.Text, f.RibbonLabel1.Text, f.RibbonLabel2.Text})
        Premi(g, Keys.Down)
        Premi(g, Keys.Right)
        Assert.Equal({"Enfiteusi", "Row 2", "Col 2"}, {f.RibbonButton1.Text, f.RibbonLabel1.Text, f.RibbonLabel2.Text})
        Clicca(g, 2, 0)
        Assert.Equal({"US", "Row 3", "Col 1"}, {f.RibbonButton1.Text, f.RibbonLabel1.Text, f.RibbonLabel2.Text})
        f.RibbonButton1.PerformClick()
        Assert.Equal("US", Clipboard.GetText())
    End Sub

    <Fact>
    Public Sub Aggiunta_modifica_cancellazione_salvataggio_e_domanda_alla_chiusura()
        Avvia("PR|Proprieta'", "EN|Enfiteusi", "US|Usufrutto")
        Dim f = Apri(Of RalreNo.BasiCOD_Diritti)()
        Dim g = f.C1TrueDBGrid1
        f.SaveDBbutton.Enabled = False
        Scrivi(g, 0, 1, "Proprietà")                      ' edit in the grid
        Assert.True(f.SaveDBbutton.Enabled)
        g.Row = 1
        f.BindingNavigatorDeleteItem.PerformClick()      ' delete with the navigator
        f.BindingNavigatorAddNewItem.PerformClick()      ' add with the navigator, fill in the grid
        Scrivi(g, g.Row, 0, "NP")
        Scrivi(g, g.Row, 1, "Nuda proprieta'")
        f.SaveDBbutton.PerformClick()
        Assert.Equal("NP=Nuda proprieta',PR=Proprietà,US=Usufrutto", Diritti())
        Assert.False(f.SaveDBbutton.Enabled)

        g.Row = 2
        Scrivi(g, 2, 1, "Nuda proprietà")                ' the row added above, edited again
        Scrivi(g, 0, 1, "Proprietà piena")
        Dialoghi.Avvia(DialogResult.Yes)
        f.ToolStripButton1.PerformClick()                ' Exit: asks, Yes saves
        Assert.Contains("The database has been modified, do you want to save it ? ", Dialoghi.Testi)
        Assert.Equal("NP=Nuda proprietà,PR=Proprietà piena,US=Usufrutto", Diritti())

        f = Apri(Of RalreNo.BasiCOD_Diritti)()
        Assert.Equal("Proprietà piena", f.C1TrueDBGrid1(0, 1).ToString())
    End Sub

    <Fact>
    Public Sub F3_F4_Vedi_tutto_filtro_di_colonna_e_barra_dei_filtri()
        Avvia("PR|Proprieta'", "EN|Enfiteusi", "US|Usufrutto", "UA|Uso e abitazione")
        Dim f = Apri(Of RalreNo.BasiCOD_Diritti)()
        Dim g = f.C1TrueDBGrid1
        Dialoghi.Avvia(DialogResult.OK, "U*")
        Premi(g, Keys.F3)                                ' current column CODICE
        Assert.Equal({"UA", "US"}, {g(0, 0), g(1, 0)})
        Assert.Equal(2, g.Splits(0).Rows.Count)
        Premi(g, Keys.F4)
        Premi(g, Keys.F4)
        Dialoghi.Avvia(DialogResult.OK, "*e*")
        Premi(g, Keys.F4)                                ' every column: PR has no e
        Assert.Equal(3, g.Splits(0).Rows.Count)

        f.ViewAllToolStripMenuItem.PerformClick()
        Assert.Equal(4, g.Splits(0).Rows.Count)

        g.Columns(1).FilterBox.Text = "uso"              ' filter bar: rows whose TITOLO holds "uso"
        Assert.Equal(1, g.Splits(0).Rows.Count)
        Assert.Equal("uso", g.Columns(1).FilterText)
        f.ViewAllToolStripMenuItem.PerformClick()
        Assert.Equal("", g.Columns(1).FilterBox.Text)
        Assert.Equal(4, g.Splits(0).Rows.Count)

        f.ColumnFilterToolStripMenuItem.PerformClick()   ' a drop-down of values on every column
        Assert.True(f.ColumnFilterToolStripMenuItem.Checked)
        Assert.All(g.Columns.Cast(Of C1DataColumn), Sub(c) Assert.True(c.FilterDropdown AndAlso TypeOf c.FilterBox Is ComboBox))
        Dim Lista = CType(g.Columns(0).FilterBox, ComboBox)
        Lista.Text = "EN; PR"
        Assert.Equal(2, g.Splits(0).Rows.Count)
        f.ColumnFilterToolStripMenuItem.PerformClick()
        Assert.False(f.ColumnFilterToolStripMenuItem.Checked)
        Assert.All(g.Columns.Cast(Of C1DataColumn), Sub(c) Assert.False(c.FilterDropdown))
    End Sub

    <Fact>
    Public Sub Cancella_i_dati_filtrati_cancella_solo_le_righe_mostrate()
        Avvia("PR|Proprieta'", "EN|Enfiteusi", "US|Usufrutto", "UA|Uso e abitazione", "U2|Usufrutto parziale", "SU|Superficie")
        Dim f = Apri(Of RalreNo.BasiCOD_Diritti)()
        f.C1TrueDBGrid1.Columns(1).FilterText = "us"      ' as typed in the filter bar
        Assert.Equal(4, f.C1TrueDBGrid1.Splits(0).Rows.Count)
        Dialoghi.Avvia(DialogResult.Yes)
        f.DeleteFilteredDataToolStripMenuItem.PerformClick()
        Assert.Contains("All data filtered deleted ... ", Dialoghi.Testi)
        Assert.Equal("PR=Proprieta',SU=Superficie", Diritti())
    End Sub

End Class
