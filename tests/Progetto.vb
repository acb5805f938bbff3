Imports System.IO

''' <summary>
''' Test helper: a fresh project (the .zaldenix file and its database) made by MDIParent1's own
''' New-project code in a temp folder and opened (the connection settings point at it); SQL run on
''' it through the program's OleDb replacement.
''' </summary>
Public Module Progetto

    ''' <summary>Creates and opens a new project; returns its folder.</summary>
    Public Function Nuovo(Optional Nome As String = "Prova") As String
        Dim Cartella = Path.Combine(Path.GetTempPath(), "RalreNo-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Cartella)
        RalreNo.My.MyApplication.Cartelle_Predefinite()
        Using Finestra As New RalreNo.MDIParent1
            Finestra.Crea_Progetto(Path.Combine(Cartella, Nome & ".zaldenix"), "C-01", "Progetto di prova")
            Finestra.Apri_Progetto(Path.Combine(Cartella, Nome & ".zaldenix"))
        End Using
        Return Cartella
    End Function

    ''' <summary>Runs sql on the open project's database, with valori bound to its "?" in order.</summary>
    Public Function Esegui(sql As String, ParamArray valori() As Object) As Integer
        Dim Connessione = OleDb("OleDbConnection", RalreNo.My.Settings.BGA_PRJ_strConn)
        Connessione.Open()
        Try
            Dim Comando = OleDb("OleDbCommand", sql, Connessione)
            For i = 0 To valori.Length - 1
                Comando.Parameters.AddWithValue("@p" & i, valori(i))
            Next
            Return Comando.ExecuteNonQuery()
        Finally
            Connessione.Close()
        End Try
    End Function

    ''' <summary>The rows that sql selects on the open project's database.</summary>
    Public Function Leggi(sql As String) As DataTable
        Dim Connessione = OleDb("OleDbConnection", RalreNo.My.Settings.BGA_PRJ_strConn)
        Dim Dati As New DataSet
        OleDb("OleDbDataAdapter", sql, Connessione).Fill(Dati, "T")
        Return Dati.Tables("T")
    End Function

    ''' <summary>
    ''' A new object of the program's OleDb replacement (System.Data.OleDb.&lt;Tipo&gt; in RalreNo.exe).
    ''' Late bound: here the name System.Data.OleDb also names Mono's own types, which would be ambiguous.
    ''' </summary>
    Public Function OleDb(Tipo As String, ParamArray Argomenti() As Object) As Object
        Return Activator.CreateInstance(GetType(RalreNo.MDIParent1).Assembly.GetType("System.Data.OleDb." & Tipo, True), Argomenti)
    End Function

End Module
