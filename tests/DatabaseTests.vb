Imports System.IO

Public Class DatabaseTests

    <Fact>
    Public Sub Nuovo_progetto_crea_il_database_con_ogni_tabella()
        Dim Cartella = Progetto.Nuovo("Strada")
        Assert.True(File.Exists(Path.Combine(Cartella, "Strada.accdb")))
        Dim Schema = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AppData", "Schema.sql"))
        Dim Tabelle = Text.RegularExpressions.Regex.Matches(Schema, "CREATE TABLE \[(\w+)\]")
        Assert.True(Tabelle.Count > 20)
        For Each t As Text.RegularExpressions.Match In Tabelle
            Assert.Equal(0, Progetto.Leggi("SELECT * FROM " & t.Groups(1).Value).Rows.Count)
        Next
        Assert.Contains("ZALDENIX_DATI_PARTICELLE", Schema)
    End Sub

End Class
