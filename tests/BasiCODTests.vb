Imports System.IO
Imports System.Reflection
Imports C1.Win.C1TrueDBGrid

''' <summary>
''' The code-table windows BasiCOD_* on a project database, driven as a user would: the
''' jobs the nine windows share through BasiCOD_Diritti, and Qualita's own jobs.
''' </summary>
Public Class BasiCODTests
    Implements IDisposable

    ''' <summary>
    ''' Each test makes a fresh project with Avvia, which must run first because Apri needs the main
    ''' window it shows. The test then opens a code-table window from its menu and drives its grid
    ''' through the grid view's protected key and mouse handlers, the navigator buttons and the menu
    ''' entries. Message boxes are answered ahead of time with Dialoghi.Avvia, and file dialogs are
    ''' answered by the Risponditore timer that ScegliFile arms. Results are checked both on screen
    ''' and in the database through Progetto.Leggi.
    ''' </summary>
    Private Principale As RalreNo.MDIParent1

    ''' <summary>Whatever a test leaves open is closed without saving.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' The answer is set before any window closes, because a window holding changes asks its
        ' question while it closes.
        Dialoghi.Avvia(DialogResult.No)
        ' ToList takes a copy first, because each Close removes the form from
        ' Application.OpenForms and changing that collection while enumerating it would throw.
        For Each f In Application.OpenForms.Cast(Of Form).ToList()
            f.Close()
            f.Dispose()
        Next
        Application.DoEvents()
    End Sub

    ''' <summary>A new project with rows in 2000_CODICI_DIRITTI ("CODICE|TITOLO"), the shipped layouts in a folder of their own, and the main window.</summary>
    Private Sub Avvia(ParamArray Righe() As String)
        Progetto.Nuovo()
        ' Each test gets its own GUID-named folder, so a layout that a window saves as it closes
        ' cannot reach other tests or the shipped files.
        Dim Layout = Path.Combine(Path.GetTempPath(), "RalreNo-XMLGRID-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Layout)
        For Each f In Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AppData", "XMLGRID"))
            File.Copy(f, Path.Combine(Layout, Path.GetFileName(f)))
        Next
        RalreNo.My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER = Layout
        For Each r In Righe
            ' Each entry must hold a "|": without one, index 1 does not exist and the split
            ' throws.
            Progetto.Esegui("INSERT INTO [2000_CODICI_DIRITTI] (CODICE, TITOLO) VALUES (?, ?)", r.Split("|"c)(0), r.Split("|"c)(1))
        Next
        Principale = RalreNo.My.Forms.MDIParent1
        Principale.Show()
    End Sub

    ''' <summary>Opens a window from its menu entry, as the user does.</summary>
    Private Function Apri(Of T As Form)() As T
        ' The private field that VB gives a WithEvents menu item is read here, for example
        ' "_BasiCOD_DirittiToolStripMenuItem" for BasiCOD_Diritti; if no item follows that naming,
        ' Voce is Nothing and the next line throws.
        Dim Voce = Principale.GetType().GetField("_" & GetType(T).Name & "ToolStripMenuItem", BindingFlags.NonPublic Or BindingFlags.Instance)
        CType(Voce.GetValue(Principale), ToolStripMenuItem).PerformClick()
        Application.DoEvents()
        ' The window is found by a name equal to its type name, after DoEvents has let it load.
        Return CType(Application.OpenForms(GetType(T).Name), T)
    End Function

    Private Shared Function Diritti() As String
        Dim t = Progetto.Leggi("SELECT * FROM 2000_CODICI_DIRITTI ORDER BY CODICE")
        ' The whole table becomes one string sorted by CODICE, for example
        ' "EN=Enfiteusi,PR=Proprieta'", so a single assertion checks every row.
        Return String.Join(",", t.Rows.Cast(Of DataRow).Select(Function(r) r("CODICE").ToString() & "=" & r("TITOLO").ToString()))
    End Function

    ''' <summary>A key pressed and released on the grid.</summary>
    Private Shared Sub Premi(g As C1TrueDBGrid, Tasto As Keys)
        Dim e As New KeyEventArgs(Tasto)
        ' The grid's view is a DataGridView whose key handlers are protected, so reflection calls
        ' them, passing the same arguments to the down and the up.
        GetType(DataGridView).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(g.View, {e})
        GetType(Control).GetMethod("OnKeyUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(g.View, {e})
        Application.DoEvents()
    End Sub

    ''' <summary>A mouse click on a cell of the grid.</summary>
    Private Shared Sub Clicca(g As C1TrueDBGrid, Riga As Integer, Colonna As Integer)
        ' The point lies 5 pixels inside the displayed cell's top-left corner, so it falls on that
        ' cell.
        Dim r = g.View.GetCellDisplayRectangle(Colonna, Riga, False)
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, r.X + 5, r.Y + 5, 0)
        ' The handlers run in the order a real click raises them: down, up, then click.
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
        ' The cell is marked dirty as typing would mark it, so EndEdit commits the text to the
        ' cell and its bound row.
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
        Assert.Equal("Enfiteusi", g.View(1, 1).FormattedValue)
        Assert.Equal({"CODICE", "TITOLO"}, g.Columns.Cast(Of C1DataColumn).Select(Function(c) c.DataField).ToArray())
        ' The status bar counts from 1: cell (0,0) shows "Row 1" and "Col 1", and the button holds
        ' that cell's value.
        Assert.Equal({"PR", "Row 1", "Col 1"}, {f.RibbonButton1.Text, f.RibbonLabel1.Text, f.RibbonLabel2.Text})
        Premi(g, Keys.Down)
        Premi(g, Keys.Right)
        Assert.Equal({"Enfiteusi", "Row 2", "Col 2"}, {f.RibbonButton1.Text, f.RibbonLabel1.Text, f.RibbonLabel2.Text})
        ' Row 2, column 0 is US, reported as "Row 3" and "Col 1".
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
        ' The button is disabled first, so the next assertion shows that the edit itself enabled
        ' it.
        f.SaveDBbutton.Enabled = False
        Scrivi(g, 0, 1, "Proprietà")                      ' edit in the grid
        Assert.True(f.SaveDBbutton.Enabled)
        g.Row = 1
        f.BindingNavigatorDeleteItem.PerformClick()      ' delete with the navigator
        f.BindingNavigatorAddNewItem.PerformClick()      ' add with the navigator, fill in the grid
        Scrivi(g, g.Row, 0, "NP")
        Scrivi(g, g.Row, 1, "Nuda proprieta'")
        f.SaveDBbutton.PerformClick()
        ' EN is gone and NP is added; the database text is sorted, so NP comes first.
        Assert.Equal("NP=Nuda proprieta',PR=Proprietà,US=Usufrutto", Diritti())
        Assert.False(f.SaveDBbutton.Enabled)
        ' The grid keeps its own order, with the added row last.
        Assert.Equal({"Proprietà", "Usufrutto", "Nuda proprieta'"}, g.View.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(1).FormattedValue).ToArray())

        g.Row = 2
        ' Editing this row again works only because the save gave the added row its database ID,
        ' which the adapter's RowUpdated handler writes back.
        Scrivi(g, 2, 1, "Nuda proprietà")                ' the row added above, edited again
        Scrivi(g, 0, 1, "Proprietà piena")
        Dialoghi.Avvia(DialogResult.Yes)
        f.ToolStripButton1.PerformClick()                ' Exit: asks, Yes saves
        Assert.Contains("The database has been modified, do you want to save it ? ", Dialoghi.Testi)
        ' Answering Yes to the question on exit saves both pending edits.
        Assert.Equal("NP=Nuda proprietà,PR=Proprietà piena,US=Usufrutto", Diritti())

        f = Apri(Of RalreNo.BasiCOD_Diritti)()
        Assert.Equal("Proprietà piena", f.C1TrueDBGrid1(0, 1).ToString())
    End Sub

    <Fact>
    Public Sub F3_F4_Vedi_tutto_filtro_di_colonna_e_barra_dei_filtri()
        Avvia("PR|Proprieta'", "EN|Enfiteusi", "US|Usufrutto", "UA|Uso e abitazione")
        Dim f = Apri(Of RalreNo.BasiCOD_Diritti)()
        Dim g = f.C1TrueDBGrid1
        ' The prepared answer "U*" is the pattern that F3 applies to the current column; it keeps
        ' the two codes that start with U.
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

        ' Typing in the filter bar filters at once; only "Uso e abitazione" holds "uso", and only
        ' when case is ignored.
        g.Columns(1).FilterBox.Text = "uso"              ' filter bar: rows whose TITOLO holds "uso"
        Assert.Equal(1, g.Splits(0).Rows.Count)
        Assert.Equal("uso", g.Columns(1).FilterText)
        f.ViewAllToolStripMenuItem.PerformClick()
        ' Vedi tutto also empties the filter bar, not only the rows it filtered.
        Assert.Equal("", g.Columns(1).FilterBox.Text)
        Assert.Equal(4, g.Splits(0).Rows.Count)

        f.ColumnFilterToolStripMenuItem.PerformClick()   ' a drop-down of values on every column
        Assert.True(f.ColumnFilterToolStripMenuItem.Checked)
        Assert.All(g.Columns.Cast(Of C1DataColumn), Sub(c) Assert.True(c.FilterDropdown AndAlso TypeOf c.FilterBox Is ComboBox))
        Dim Lista = CType(g.Columns(0).FilterBox, ComboBox)
        ' The drop-down takes several values separated by "; ", so EN and PR give two rows.
        Lista.Text = "EN; PR"
        Assert.Equal(2, g.Splits(0).Rows.Count)
        f.ColumnFilterToolStripMenuItem.PerformClick()
        Assert.False(f.ColumnFilterToolStripMenuItem.Checked)
        Assert.All(g.Columns.Cast(Of C1DataColumn), Sub(c) Assert.False(c.FilterDropdown))
    End Sub

    <Fact>
    Public Sub Cancella_i_dati_filtrati_cancella_solo_le_righe_mostrate()
        Avvia("PR|Proprieta'", "EN|Enfiteusi", "US|Usufrutto", "UA|Uso e abitazione", "SU|Superficie")
        Dim f = Apri(Of RalreNo.BasiCOD_Diritti)()
        ' "us" is found in Usufrutto, Uso e abitazione and Enfiteusi, so three rows show and only
        ' those are deleted.
        f.C1TrueDBGrid1.Columns(1).FilterText = "us"      ' as typed in the filter bar
        Assert.Equal(3, f.C1TrueDBGrid1.Splits(0).Rows.Count)
        Dialoghi.Avvia(DialogResult.Yes)
        f.DeleteFilteredDataToolStripMenuItem.PerformClick()
        Assert.Contains("All data filtered deleted ... ", Dialoghi.Testi)
        Assert.Equal("PR=Proprieta',SU=Superficie", Diritti())
    End Sub

    Private WithEvents Risponditore As Timer
    Private FileScelto As String

    ''' <summary>Answers the next file dialog with Percorso, as a user typing the name and pressing Open/Save.</summary>
    Private Sub ScegliFile(Percorso As String)
        ' The message-box answerer would close the file dialog: it stops until the next Dialoghi.Avvia.
        CType(GetType(Dialoghi).GetField("_Timer1", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing), Timer)?.Stop()
        FileScelto = Percorso
        ' The dialog is modal and blocks PerformClick until it closes, so a 50 ms timer, ticking
        ' inside the dialog's message loop, finds it and answers it.
        Risponditore = New Timer With {.Interval = 50}
        Risponditore.Start()
    End Sub

    Private Sub Risponditore_Tick(sender As Object, e As EventArgs) Handles Risponditore.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            ' A file dialog is recognised by an editable combo box for the name and an Open or
            ' Save button, with "&" mnemonics removed.
            Dim Nome = Tutti(f).OfType(Of ComboBox).FirstOrDefault(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
            Dim Bottone = Tutti(f).OfType(Of Button).FirstOrDefault(Function(b) b.Text.Replace("&", "") = "Open" OrElse b.Text.Replace("&", "") = "Save")
            If Nome Is Nothing OrElse Bottone Is Nothing Then Continue For
            ' The timer stops before it acts, so a later tick cannot answer a second time.
            Risponditore.Stop()
            Nome.Text = FileScelto
            Bottone.PerformClick()
        Next
    End Sub

    Private Shared Function Tutti(c As Control) As IEnumerable(Of Control)
        ' This returns every descendant control, depth first, each one before its children.
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(Tutti(x)))
    End Function

    <Fact>
    Public Sub Importa_da_XREF_solo_in_tabella_vuota()
        Dim Fonte = Path.Combine(Progetto.Nuovo("Fonte"), "Fonte.accdb")
        ' The rows are written before Avvia, so they sit in the source project and the window's
        ' table starts empty.
        Progetto.Esegui("INSERT INTO [2000_CODICI_DIRITTI] (CODICE, TITOLO) VALUES (?, ?)", "EN", "Enfiteusi")
        Progetto.Esegui("INSERT INTO [2000_CODICI_DIRITTI] (CODICE, TITOLO) VALUES (?, ?)", "US", "Usufrutto")
        Avvia()
        Dim f = Apri(Of RalreNo.BasiCOD_Diritti)()
        ScegliFile(Fonte)
        f.ImportFromXREFToolStripMenuItem.PerformClick()
        Assert.Equal("EN=Enfiteusi,US=Usufrutto", Diritti())
        Assert.Equal(2, f.C1TrueDBGrid1.Splits(0).Rows.Count)

        Dialoghi.Avvia(DialogResult.OK)
        ' The table has rows now; Dialoghi.Avvia(DialogResult.OK) was called first so that the
        ' refusal message is answered.
        f.ImportFromXREFToolStripMenuItem.PerformClick()   ' the table has rows now: refused
        Assert.Contains("Importazione possibile solo con base dati vuota ...", Dialoghi.Testi)
        Assert.Equal("EN=Enfiteusi,US=Usufrutto", Diritti())
    End Sub

    <Fact>
    Public Sub Esporta_e_stampa_in_anteprima()
        Avvia("PR|Proprieta'", "EN|Enfiteusi")
        Dim f = Apri(Of RalreNo.BasiCOD_Diritti)()
        Dim Uscita = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".txt")
        ScegliFile(Uscita)
        f.ExportDataToolStripMenuItem.PerformClick()
        ' The export is tab-separated: a header of DataField names, then the rows in grid order.
        Assert.Equal({"CODICE" & vbTab & "TITOLO", "PR" & vbTab & "Proprieta'", "EN" & vbTab & "Enfiteusi"}, File.ReadAllLines(Uscita))

        ' The preview: 100 rows take two pages, each with the header and "Page: n" in the footer.
        For i = 1 To 98
            Progetto.Esegui("INSERT INTO [2000_CODICI_DIRITTI] (CODICE, TITOLO) VALUES (?, ?)", "C" & i, "Diritto " & i)
        Next
        ' Vedi tutto reloads the grid, so it shows all 100 rows.
        f.ViewAllToolStripMenuItem.PerformClick()
        Dim Pagine As Integer = 0
        Dim Anteprima As New Timer With {.Interval = 50}
        ' The preview is modal, so this tick counts its pages and closes it; Pagine holds the
        ' count once PerformClick returns.
        AddHandler Anteprima.Tick, Sub()
                                       Dim d = Application.OpenForms.OfType(Of PreviewWindow).FirstOrDefault()
                                       If d Is Nothing Then Exit Sub
                                       Anteprima.Stop()
                                       Pagine = d.Pages.Count
                                       d.Close()
                                   End Sub
        Anteprima.Start()
        f.ToolStripButton3.PerformClick()
        Assert.Equal(2, Pagine)
        Dim pi = f.C1TrueDBGrid1.PrintInfo
        Assert.Equal("Zaldenix.Evo - Basi dati codificate (2000_CODICI_DIRITTI)", pi.PageHeader)
        Assert.Equal("Page: 3", pi.PageText(pi.PageFooter, 3))
        Assert.True(pi.PageHeaderStyle.Font.Bold)
    End Sub

    <Fact>
    Public Sub Zoom_e_layout_salvato_alla_chiusura_al_100_per_cento()
        Avvia("PR|Proprieta'")
        Dim f = Apri(Of RalreNo.BasiCOD_Diritti)()
        Dim g = f.C1TrueDBGrid1
        Dim Carattere = g.Styles("Normal").Font.Size
        f.Zoom150.PerformClick()
        ' 150 % of 17 and 140 gives 25.5 and 210, shown as 26 and 210; at 50 %, 8.5 and 70 become
        ' 8 and 70.
        Assert.Equal({26, 210, 210}, {g.RowHeight, g.Splits(0).DisplayColumns(0).Width, g.Splits(0).DisplayColumns(1).Width})
        ' Font sizes are compared to two decimal places.
        Assert.Equal(Carattere * 1.5F, g.Styles("Normal").Font.Size, 2)
        f.Zoom50.PerformClick()
        Assert.Equal({8, 70}, {g.RowHeight, g.Splits(0).DisplayColumns(0).Width})
        f.Zoom100.PerformClick()
        Assert.Equal({17, 140}, {g.RowHeight, g.Splits(0).DisplayColumns(0).Width})

        g.Splits(0).DisplayColumns(1).Width = 300            ' the user widens TITOLO
        f.Close()
        f = Apri(Of RalreNo.BasiCOD_Diritti)()
        Assert.Equal(300, f.C1TrueDBGrid1.Splits(0).DisplayColumns(1).Width)
        f.Zoom200.PerformClick()
        ' At 200 % no layout is saved, so on reopening the width is the 300 saved at 100 %, not a
        ' doubled one.
        f.Close()                                            ' at 200 % the layout is not saved
        f = Apri(Of RalreNo.BasiCOD_Diritti)()
        Assert.Equal(300, f.C1TrueDBGrid1.Splits(0).DisplayColumns(1).Width)
    End Sub

    <Fact>
    Public Sub Qualita_azzera_le_tariffe_vuote_e_mostra_le_qualita_in_progetto()
        Avvia()
        Progetto.Esegui("INSERT INTO [2000_CODICI_QUALITA] (CODICE, QUALITA, OCCUPARE_INDENNITABASEEUROMQ) VALUES (?, ?, ?)", "1", "Seminativo", 2.5)
        Progetto.Esegui("INSERT INTO [2000_CODICI_QUALITA] (CODICE, QUALITA) VALUES (?, ?)", "2", "Vigneto")
        Progetto.Esegui("INSERT INTO [2000_CODICI_QUALITA] (CODICE, QUALITA) VALUES (?, ?)", "3", "Bosco")
        Progetto.Esegui("INSERT INTO ZALDENIX_DATI_PARTICELLE (QUALITA) VALUES (?)", "1")
        Progetto.Esegui("INSERT INTO ZALDENIX_DATI_PARTICELLE (QUALITA) VALUES (?)", "3")
        Progetto.Esegui("INSERT INTO ZALDENIX_DATI_PARTICELLE (QUALITA) VALUES (?)", "3")
        Dim f = Apri(Of RalreNo.BasiCOD_Qualita)()
        ' Empty rate columns become 0, and the 2.5 already set stays.
        f.ClearToolStripMenuItem.PerformClick()
        Dim t = Progetto.Leggi("SELECT * FROM 2000_CODICI_QUALITA ORDER BY CODICE")
        For Each Tariffa In {"OCCUPARE", "ASSERVIRE", "ESPROPRIARE", "IND_EXTRA1", "IND_EXTRA2", "IND_EXTRA3"}
            ' Each of the six rate columns is read as TARIFFA_INDENNITABASEEUROMQ, with the rate
            ' name in front.
            Assert.Equal({If(Tariffa = "OCCUPARE", 2.5, 0), 0, 0}, t.Rows.Cast(Of DataRow).Select(Function(r) CDbl(r(Tariffa & "_INDENNITABASEEUROMQ"))).ToArray())
        Next

        f.ToolStripButton4.PerformClick()
        Dim g = f.C1TrueDBGrid1
        ' Only qualities that appear on the parcels are shown: 1, and 3 once although it appears
        ' twice. The codes are sorted here, so grid order is not tested.
        Assert.Equal({"1", "3"}, Enumerable.Range(0, g.Splits(0).Rows.Count).Select(Function(i) g(i, "CODICE").ToString()).OrderBy(Function(c) c).ToArray())
    End Sub

End Class
