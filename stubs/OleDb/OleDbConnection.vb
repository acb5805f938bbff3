' Stands in for System.Data.OleDb.OleDbConnection over the Access engine (Microsoft.ACE.OLEDB),
' which Mono does not implement: the file that "Data Source=" names (*.accdb, *.mdb) is opened as a
' SQLite database through Mono.Data.Sqlite. Provider= and the password are accepted and ignored.
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Implements IDisposable

        Public Property ConnectionString As String
        Friend Sqlite As SqliteConnection

        Public Sub New()
        End Sub

        Public Sub New(connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        ' The file named by Data Source=, with Windows "\" separators read as this system's.
        Friend ReadOnly Property DataSource As String
            Get
                For Each Parte In If(ConnectionString, "").Split(";"c)
                    Dim Coppia = Parte.Split({"="c}, 2)
                    If Coppia.Length = 2 AndAlso Coppia(0).Trim().Equals("Data Source", StringComparison.OrdinalIgnoreCase) Then
                        Return AccessSql.Percorso(Coppia(1).Trim())
                    End If
                Next
                Return ""
            End Get
        End Property

        ' As Access does, a file that does not exist is an error (it is not created).
        Public Sub Open()
            If Not IO.File.Exists(DataSource) Then Throw New IO.FileNotFoundException("Could not find file '" & DataSource & "'.", DataSource)
            Sqlite = New SqliteConnection("Data Source=" & DataSource & ";Version=3")
            Sqlite.Open()
        End Sub

        Public Sub Close()
            If Sqlite IsNot Nothing Then Sqlite.Dispose()
            Sqlite = Nothing
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub

    End Class

End Namespace
