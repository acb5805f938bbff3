Imports System.IO

Public Class MDIParent1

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

    'Il file di progetto: intestazione, codice commessa, intestazione, titolo del progetto
    Public Sub Crea_Progetto(FileProgetto As String, Codice As String, Titolo As String)
        File.WriteAllLines(FileProgetto, {"CODICE COMMESSA", Codice, "TITOLO PROGETTO", Titolo})
    End Sub

    Public Sub Apri_Progetto(FileProgetto As String)
        Dim Righe() As String = File.ReadAllLines(FileProgetto)
        My.Settings.ProjectNAME = Path.GetFileNameWithoutExtension(FileProgetto)
        My.Settings.ProjectNAME_FOLDER = Path.GetDirectoryName(Path.GetFullPath(FileProgetto))
        My.Settings.ProjectNAME_ACCDB = My.Settings.ProjectNAME & ".accdb"
        My.Settings.BGA_PRJ_strConn = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & My.Settings.ProjectNAME_FOLDER & "\" & My.Settings.ProjectNAME_ACCDB
        My.Settings.TORMEDOR_PRJ_strConn = My.Settings.BGA_PRJ_strConn
        My.Settings.Save()
        Me.Text = "RalreNo - " & My.Settings.ProjectNAME & If(Righe.Length > 3, " - " & Righe(3), "")
    End Sub

    Private Sub MDIParent1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If My.Settings.ProjectNAME <> "" Then Me.Text = "RalreNo - " & My.Settings.ProjectNAME
    End Sub

    Private Sub EsciToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EsciToolStripMenuItem.Click
        Me.Close()
    End Sub

    'Apre una finestra come figlia della finestra principale
    Private Sub Apri_Form(Finestra As Form)
        Finestra.MdiParent = Me
        Finestra.Show()
        Finestra.Activate()
    End Sub

    Private Sub Errore(ex As Exception)
        MsgBox(ex.Message + vbCrLf + "(" + Me.Name + ")", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "RalreNo error information ...")
    End Sub

End Class
