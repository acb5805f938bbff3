Imports System.IO
Imports C1.Win.C1TrueDBGrid

''' <summary>
''' The code-table windows BasiCOD_* (issue 4) on a project database, driven as a user would:
''' the jobs shared by the nine windows through BasiCOD_Diritti, Qualita's own jobs through it.
''' </summary>
Public Class BasiCODTests

    ''' <summary>A new project with rows in 2000_CODICI_DIRITTI, the layouts in a folder of their own, and the main window.</summary>
    Private Function Avvia(ParamArray Righe() As String) As RalreNo.MDIParent1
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
        Dim Principale = RalreNo.My.Forms.MDIParent1
        Principale.Show()
        Return Principale
    End Function

    ''' <summary>Opens a window from its menu entry, as the user does.</summary>
    Private Function Apri(Principale As RalreNo.MDIParent1, Nome As String) As Form
        CType(Principale.GetType().GetField("_" & Nome & "ToolStripMenuItem", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Principale), ToolStripMenuItem).PerformClick()
        Application.DoEvents()
        Return Application.OpenForms(Nome)
    End Function

    Private Sub Chiudi(Principale As RalreNo.MDIParent1)
        Dialoghi.Avvia(DialogResult.No)
        Principale.Close()
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub Apertura_mostra_le_righe_e_la_cella_corrente()
        Dim Principale = Avvia("PR|Proprieta'", "EN|Enfiteusi", "US|Usufrutto")
        Dim f = CType(Apri(Principale, "BasiCOD_Diritti"), RalreNo.BasiCOD_Diritti)
        Dim g = f.C1TrueDBGrid1
        Assert.Equal(3, g.Splits(0).Rows.Count)
        Assert.Equal("CODICE", g.Columns(0).DataField)
        Assert.Equal("PR", f.RibbonButton1.Text)
        Assert.Equal("Row 1", f.RibbonLabel1.Text)
        Chiudi(Principale)
    End Sub

End Class
