Imports System.IO

Public Class MDIParent1

    ''' <summary>
    ''' Creates a new project. The path is asked for first, so cancelling the dialog stops before
    ''' anything is written. Cancelling either InputBox gives an empty string, and the project is
    ''' still created with an empty code or title.
    ''' </summary>
    Private Sub NuovoProgettoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NuovoProgettoToolStripMenuItem.Click
        Try
            Dim SaveFileDialog1 As New SaveFileDialog
            SaveFileDialog1.Title = "Nuovo progetto"
            SaveFileDialog1.InitialDirectory = My.Settings.User_MYDOCUMENT_DATABASE_FOLDER
            SaveFileDialog1.Filter = "Progetto Zaldenix (*.zaldenix)|*.zaldenix"
            SaveFileDialog1.DefaultExt = "zaldenix"
            If SaveFileDialog1.ShowDialog() <> DialogResult.OK Then Return
            Dim Codice As String = InputBox("Codice commessa del progetto", "Nuovo progetto")
            Dim Titolo As String = InputBox("Titolo del progetto", "Nuovo progetto")
            Crea_Progetto(SaveFileDialog1.FileName, Codice, Titolo)
            ' This call comes after Crea_Progetto because it reads the project file and settings
            ' that Crea_Progetto has just written.
            Apri_Progetto(SaveFileDialog1.FileName)
        Catch ex As Exception
            Errore(ex)
        End Try
    End Sub

    Private Sub ApriProgettoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ApriProgettoToolStripMenuItem.Click
        Try
            Dim OpenFileDialog1 As New OpenFileDialog
            OpenFileDialog1.Title = "Apri progetto"
            OpenFileDialog1.InitialDirectory = My.Settings.User_MYDOCUMENT_DATABASE_FOLDER
            OpenFileDialog1.Filter = "Progetto Zaldenix (*.zaldenix)|*.zaldenix"
            If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then Return
            Apri_Progetto(OpenFileDialog1.FileName)
        Catch ex As Exception
            Errore(ex)
        End Try
    End Sub

    'Il file di progetto: intestazione, codice commessa, intestazione, titolo del progetto;
    'accanto, il database del progetto (<nome>.accdb) con le tabelle dello schema
    Public Sub Crea_Progetto(FileProgetto As String, Codice As String, Titolo As String)
        ' The project file holds four lines: labels at indexes 0 and 2 and values at 1 and 3.
        ' Apri_Progetto takes the title from index 3.
        File.WriteAllLines(FileProgetto, {"CODICE COMMESSA", Codice, "TITOLO PROGETTO", Titolo})
        ' The database sits beside the project file with the same base name. For example,
        ' C:\P\strada.zaldenix gives C:\P\strada.accdb. Apri_Progetto rebuilds the same path from
        ' the folder and the name.
        Dim FileDatabase As String = Path.ChangeExtension(FileProgetto, ".accdb")
        File.WriteAllBytes(FileDatabase, {})
        Dim Connessione As New OleDb.OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & FileDatabase)
        Connessione.Open()
        ' The whole of Schema.sql, taken from the AppData folder setting, is sent as a single
        ' command.
        Dim Comando As New OleDb.OleDbCommand(File.ReadAllText(Path.Combine(My.Settings.User_MYDOCUMENT_APPDATA_FOLDER, "Schema.sql")), Connessione)
        Comando.ExecuteNonQuery()
        Connessione.Close()
    End Sub

    ''' <summary>
    ''' Stores the current project in My.Settings, which the other forms read to build their
    ''' connections. Save persists it, so the next start can show the name in MDIParent1_Load.
    ''' </summary>
    Public Sub Apri_Progetto(FileProgetto As String)
        Dim Righe() As String = File.ReadAllLines(FileProgetto)
        My.Settings.ProjectNAME = Path.GetFileNameWithoutExtension(FileProgetto)
        My.Settings.ProjectNAME_FOLDER = Path.GetDirectoryName(Path.GetFullPath(FileProgetto))
        My.Settings.ProjectNAME_ACCDB = My.Settings.ProjectNAME & ".accdb"
        My.Settings.BGA_PRJ_strConn = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & My.Settings.ProjectNAME_FOLDER & "\" & My.Settings.ProjectNAME_ACCDB
        ' Both connection-string settings point to the same database file.
        My.Settings.TORMEDOR_PRJ_strConn = My.Settings.BGA_PRJ_strConn
        My.Settings.Save()
        ' The title is appended only when the file has more than three lines. A shorter file shows
        ' just the project name.
        Me.Text = "RalreNo - " & My.Settings.ProjectNAME & If(Righe.Length > 3, " - " & Righe(3), "")
    End Sub

    Private Sub MDIParent1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' At start the caption shows only the saved project name, because the project file, and so
        ' its title, is not read here.
        If My.Settings.ProjectNAME <> "" Then Me.Text = "RalreNo - " & My.Settings.ProjectNAME
    End Sub

    Private Sub EsciToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EsciToolStripMenuItem.Click
        Me.Close()
    End Sub

    'Ogni voce di menu apre come figlia la finestra che porta il suo nome (senza "ToolStripMenuItem")
    Private Sub Finestra_Click(sender As Object, e As EventArgs) Handles BasiCOD_CategorieColtivatoriToolStripMenuItem.Click, BasiCOD_ComuniToolStripMenuItem.Click, BasiCOD_DirittiToolStripMenuItem.Click, BasiCOD_NoteTerreniToolStripMenuItem.Click, BasiCOD_NoteUrbanoToolStripMenuItem.Click, BasiCOD_ProvinciaToolStripMenuItem.Click, BasiCOD_QualitaToolStripMenuItem.Click, BasiCOD_RiserveToolStripMenuItem.Click, BasiCOD_ToponimiToolStripMenuItem.Click, ProDATI_ListaPPCCToolStripMenuItem.Click, ProDATI_ParticelleToolStripMenuItem.Click, ProDATI_ProprietariToolStripMenuItem.Click, ProDATI_ProprietariRAToolStripMenuItem.Click, ProDATI_IndirizziToolStripMenuItem.Click, ProDATI_PorzioniToolStripMenuItem.Click, ProDATI_DeduzioniToolStripMenuItem.Click, ProDATI_RiserveToolStripMenuItem.Click, ProDATI_TecniciToolStripMenuItem.Click, ProDATI_IndennitaToolStripMenuItem.Click, ProDATI_SisterToolStripMenuItem.Click, ProDATI_CADToolStripMenuItem.Click, ProDATI_CADSuperficiToolStripMenuItem.Click, ProDATI_ImportZALDENIX4ToolStripMenuItem.Click, Print_AvvioProcedimentoToolStripMenuItem.Click, Print_ParticelleProprietariToolStripMenuItem.Click, Print_OrdinanzaToolStripMenuItem.Click, Print_IndennitaToolStripMenuItem.Click, Print_IndennitaIndirizziToolStripMenuItem.Click
        Try
            ' The menu item name without its suffix names the form. For example,
            ' ProDATI_ParticelleToolStripMenuItem gives ProDATI_Particelle, fetched by late
            ' binding from My.Forms. My.Forms returns the default instance, so a second click
            ' reuses the same window. A name that matches no form throws and reaches Errore.
            Dim Finestra As Form = CallByName(My.Forms, sender.Name.Replace("ToolStripMenuItem", ""), CallType.Get)
            Finestra.MdiParent = Me
            Finestra.Show()
            Finestra.Activate()
        Catch ex As Exception
            Errore(ex)
        End Try
    End Sub

    Private Sub Errore(ex As Exception)
        ' The message names this MDI form rather than the failing method, and it is not copied to
        ' the clipboard.
        MsgBox(ex.Message + vbCrLf + "(" + Me.Name + ")", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "RalreNo error information ...")
    End Sub

End Class
