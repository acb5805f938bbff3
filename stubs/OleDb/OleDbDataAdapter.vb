' Stands in for System.Data.OleDb.OleDbDataAdapter and OleDbCommandBuilder (the Access engine is
' not in Mono): Fill and Update hand on to Mono.Data.Sqlite's adapter, and the builder derives
' INSERT/UPDATE/DELETE from the adapter's single-table SELECT through SqliteCommandBuilder, keyed
' on the table's primary key (ID).
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbDataAdapter

        Public Property SelectCommand As OleDbCommand
        Public Property UpdateCommand As OleDbCommand
        Public Property AcceptChangesDuringUpdate As Boolean = True
        Friend Builder As OleDbCommandBuilder

        Public Sub New(selectCommandText As String, selectConnection As OleDbConnection)
            SelectCommand = New OleDbCommand(selectCommandText, selectConnection)
        End Sub

        ' As ADO.NET adapters do, a closed connection is opened for the Fill and closed again.
        Public Function Fill(dataSet As DataSet, srcTable As String) As Integer
            Return AccessSql.Esegui(SelectCommand, True, Function(c) New SqliteDataAdapter(c).Fill(dataSet, srcTable))
        End Function

        ' Saves the added, edited and deleted rows of the table through the command builder's
        ' commands (a row is found again by its primary key).
        Public Function Update(dataSet As DataSet, srcTable As String) As Integer
            If Builder Is Nothing Then Throw New InvalidOperationException("Update requires a valid UpdateCommand when passed DataRow collection with modified rows.")
            Return AccessSql.Esegui(SelectCommand, True,
                Function(c)
                    Using a As New SqliteDataAdapter(c), b As New SqliteCommandBuilder(a)
                        b.ConflictOption = ConflictOption.OverwriteChanges
                        a.AcceptChangesDuringUpdate = AcceptChangesDuringUpdate
                        ' An added row gets the ID the database gave it, so later edits of it find it.
                        AddHandler a.RowUpdated, Sub(s, e)
                                                     If e.StatementType = StatementType.Insert AndAlso e.Status = UpdateStatus.Continue AndAlso
                                                        e.Row.Table.Columns.Contains("ID") AndAlso IsDBNull(e.Row("ID")) Then
                                                         Using q As New SqliteCommand("SELECT last_insert_rowid()", c.Connection)
                                                             e.Row("ID") = q.ExecuteScalar()
                                                         End Using
                                                     End If
                                                 End Sub
                        Return a.Update(dataSet, srcTable)
                    End Using
                End Function)
        End Function

    End Class

    Public Class OleDbCommandBuilder

        Private ReadOnly Adapter As OleDbDataAdapter

        Public Sub New(adapter As OleDbDataAdapter)
            Me.Adapter = adapter
            adapter.Builder = Me
        End Sub

        Public Function GetUpdateCommand() As OleDbCommand
            Return AccessSql.Esegui(Adapter.SelectCommand, True,
                Function(c)
                    Using a As New SqliteDataAdapter(c), b As New SqliteCommandBuilder(a)
                        b.ConflictOption = ConflictOption.OverwriteChanges
                        Return New OleDbCommand(b.GetUpdateCommand().CommandText, Adapter.SelectCommand.Connection)
                    End Using
                End Function)
        End Function

    End Class

End Namespace
