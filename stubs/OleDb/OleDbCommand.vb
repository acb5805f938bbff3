' Stands in for System.Data.OleDb.OleDbCommand and its parameters (the Access engine is not in
' Mono): the command text is rewritten from Access SQL to SQLite (AccessSql) and run through
' Mono.Data.Sqlite on the connection's file. "?" parameters bind by position, whatever name
' AddWithValue gives them, as in OleDb.
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbCommand
        Implements IDisposable

        Public Property CommandText As String
        Public Property Connection As OleDbConnection
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Public Sub New()
        End Sub

        Public Sub New(cmdText As String, connection As OleDbConnection)
            CommandText = cmdText
            Me.Connection = connection
        End Sub

        Public Function ExecuteNonQuery() As Integer
            Return AccessSql.Esegui(Me, False, Function(c) c.ExecuteNonQuery())
        End Function

        ' The SQLite command for this command's text and parameters on its (open) connection.
        Friend Function ComandoSqlite(testo As String) As SqliteCommand
            If Connection Is Nothing OrElse Connection.Sqlite Is Nothing Then Throw New InvalidOperationException("ExecuteNonQuery requires an open and available Connection. The connection's current state is closed.")
            Dim c As New SqliteCommand(testo, Connection.Sqlite)
            For i = 0 To Parameters.Count - 1
                c.Parameters.AddWithValue("@p" & i, If(Parameters(i).Value, DBNull.Value))
            Next
            Return c
        End Function

        ' Each run makes and releases its own SQLite command, so a command holds nothing to release.
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

    End Class

    Public Class OleDbParameter
        Public Property ParameterName As String
        Public Property Value As Object

        Public Sub New(name As String, value As Object)
            ParameterName = name
            Me.Value = value
        End Sub
    End Class

    Public Class OleDbParameterCollection
        Inherits ObjectModel.Collection(Of OleDbParameter)

        Public Function AddWithValue(parameterName As String, value As Object) As OleDbParameter
            Dim p As New OleDbParameter(parameterName, value)
            Add(p)
            Return p
        End Function
    End Class

End Namespace
