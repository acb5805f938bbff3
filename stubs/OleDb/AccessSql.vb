' Part of the stand-in for System.Data.OleDb (the Access engine is not in Mono): rewrites the
' Access SQL forms that the program sends into SQLite, registers the Access functions it calls
' (Val, Mid, Int, Left, Right, First) as SQLite functions, and runs a command on the connection's
' SQLite file, attaching the target file of a cross-database INSERT.
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Friend Module AccessSql

        Private Const Opzioni As RegexOptions = RegexOptions.IgnoreCase Or RegexOptions.Singleline
        ' A table or column name: plain, or in brackets.
        Private Const Nome As String = "(?:\[[^\]]+\]|\w+)"

        Sub New()
            For Each f In {GetType(AccessVal), GetType(AccessMid), GetType(AccessInt), GetType(AccessLeft), GetType(AccessRight), GetType(AccessFirst)}
                SqliteFunction.RegisterFunction(f)
            Next
        End Sub

        ' A Windows path (as the program builds it, with "\") read as a path of this system.
        Function Percorso(p As String) As String
            Return ComeSulDisco(If(IO.Path.DirectorySeparatorChar = "\"c, p, p.Replace("\"c, IO.Path.DirectorySeparatorChar)))
        End Function

        ' Runs azione on the SQLite command for cmd. Adapters (apri) open a closed connection and
        ' close it again; the target file of a cross-database INSERT is attached for the command.
        Function Esegui(Of T)(cmd As OleDbCommand, apri As Boolean, azione As Func(Of SqliteCommand, T)) As T
            Dim Chiudi = apri AndAlso cmd.Connection IsNot Nothing AndAlso cmd.Connection.Sqlite Is Nothing
            If Chiudi Then cmd.Connection.Open()
            Try
                Dim Allegato As String = Nothing
                Dim Testo = Riscrivi(cmd.CommandText, If(cmd.Connection Is Nothing, "", cmd.Connection.DataSource), Allegato)
                Using c = cmd.ComandoSqlite(Testo)
                    If Allegato Is Nothing Then Return azione(c)
                    If Not IO.File.Exists(Allegato) Then Throw New IO.FileNotFoundException("Could not find file '" & Allegato & "'.", Allegato)
                    Using a As New SqliteCommand("ATTACH DATABASE @f AS ext", cmd.Connection.Sqlite)
                        a.Parameters.AddWithValue("@f", Allegato)
                        a.ExecuteNonQuery()
                    End Using
                    Try
                        Return azione(c)
                    Finally
                        Using d As New SqliteCommand("DETACH DATABASE ext", cmd.Connection.Sqlite)
                            d.ExecuteNonQuery()
                        End Using
                    End Try
                End Using
            Finally
                If Chiudi Then cmd.Connection.Close()
            End Try
        End Function

        ' The SQLite text of an Access statement sent to the file origine. allegato receives the file
        ' of a cross-database target, if there is one. String literals are set aside first, so no
        ' rule touches them. LIKE needs no rule: the code already sends % and _, and SQLite's LIKE
        ' ignores case as Access does.
        Function Riscrivi(sql As String, origine As String, ByRef allegato As String) As String
            Dim Letterali As New List(Of String)
            Dim s = Regex.Replace(If(sql, ""), "'(?:[^']|'')*'", Function(m)
                                                                   Letterali.Add(m.Value)
                                                                   Return ChrW(1) & (Letterali.Count - 1) & ChrW(2)
                                                               End Function)
            Const Lett As String = "\x01\d+\x02"

            ' INSERT INTO [<path>;pwd=...].T: the target table in another database file (attached as
            ' ext), or in the same file.
            Dim File As String = Nothing
            s = Regex.Replace(s, "\[([^\];]+);pwd=[^\]]*\]\.", Function(m)
                                                                   File = IO.Path.GetFullPath(Percorso(m.Groups(1).Value.Trim()))
                                                                   If origine <> "" AndAlso File = IO.Path.GetFullPath(origine) Then File = Nothing
                                                                   Return If(File Is Nothing, "", "ext.")
                                                               End Function, Opzioni)
            allegato = File

            ' [T.col]: one bracket pair round a qualified name means [T].[col].
            s = Regex.Replace(s, "\[([^\[\].]+)\.([^\[\].]+)\]", "[$1].[$2]")
            ' [T]![col]: the bang between table and column.
            s = s.Replace("]![", "].[")
            ' 2000_CODICI_COMUNI: an unbracketed name that starts with a digit.
            s = Regex.Replace(s, "(?<![\w\[\x01])(\d+_\w*)", "[$1]")

            ' UPDATE A [INNER|LEFT] JOIN B ON cond SET U.col = ... [WHERE w]: updates the rows of the
            ' SET target's table U that join the other table.
            Dim Join = Regex.Match(s, "^\s*UPDATE\s+(" & Nome & ")\s+(?:INNER\s+|LEFT\s+)?JOIN\s+(" & Nome & ")\s+ON\s+(.*?)\s+SET\s+(" & Nome & ")\.(.*?)(?:\s+WHERE\s+(.*?))?\s*;?\s*$", Opzioni)
            If Join.Success Then
                Dim U = Join.Groups(4).Value
                Dim Altra = If(Pulito(U) = Pulito(Join.Groups(1).Value), Join.Groups(2).Value, Join.Groups(1).Value)
                s = "UPDATE " & U & " SET " & U & "." & Join.Groups(5).Value & " FROM " & Altra & " WHERE (" & Join.Groups(3).Value & ")" &
                    If(Join.Groups(6).Success, " AND (" & Join.Groups(6).Value & ")", "")
            End If
            ' SET T.col = ...: SQLite takes the column of the updated table without its table.
            If Regex.IsMatch(s, "^\s*UPDATE\b", Opzioni) Then s = Regex.Replace(s, "(\bSET\s+|,\s*)" & Nome & "\.(" & Nome & "\s*=)", "$1$2", Opzioni)

            ' DELETE * FROM, DELETE T.* FROM, DELETE T.col FROM: Access deletes whole rows.
            s = Regex.Replace(s, "\bDELETE\s+(?:" & Nome & "\.)?(?:\*|" & Nome & ")\s+FROM\b", "DELETE FROM", Opzioni)

            ' INSERT INTO T SELECT a, S.b, c AS d FROM ...: Access pairs the columns by name.
            s = Regex.Replace(s, "\b(INSERT\s+INTO\s+(?:ext\.)?" & Nome & ")\s+(SELECT\s+)(.*?)(\s+FROM\b)", Function(m) m.Groups(1).Value & " (" & String.Join(", ", Colonne(m.Groups(3).Value)) & ") " & m.Groups(2).Value & m.Groups(3).Value & m.Groups(4).Value, Opzioni)

            ' #MM/dd/yyyy#: a date literal, compared with dates kept as dd/MM/yyyy text.
            s = Regex.Replace(s, "#(\d{1,2})/(\d{1,2})/(\d{4})#", Function(m) "'" & CInt(m.Groups(2).Value).ToString("00") & "/" & CInt(m.Groups(1).Value).ToString("00") & "/" & m.Groups(3).Value & "'")
            ' Mid$(...): the string form of Mid.
            s = Regex.Replace(s, "\bMid\$\(", "Mid(", Opzioni)
            ' Left(...), Right(...): names that SQLite keeps for joins.
            s = Regex.Replace(s, "\b(Left|Right)\s*\(", "Access$1(", Opzioni)
            ' + beside a text literal or a Mid/Left/Right call joins text.
            s = Regex.Replace(s, "(?<=" & Lett & ")\s*\+|\+(?=\s*(?:" & Lett & "|(?:Mid|AccessLeft|AccessRight)\())", "||", Opzioni)

            ' ?: OleDb's positional parameters, bound by position as @p0, @p1, ...
            Dim n = 0
            s = Regex.Replace(s, "\?", Function(m)
                                           n += 1
                                           Return "@p" & (n - 1)
                                       End Function)

            Return Regex.Replace(s, "\x01(\d+)\x02", Function(m) Letterali(CInt(m.Groups(1).Value)))
        End Function

        Private Function Pulito(nome As String) As String
            Return nome.Trim("["c, "]"c).ToUpperInvariant()
        End Function

        ' The target column of each item of a SELECT list: its alias, else its last name.
        Private Function Colonne(lista As String) As List(Of String)
            Dim Risultato As New List(Of String)
            For Each Voce In Regex.Split(lista, ",(?![^(]*\))")
                Dim m = Regex.Match(Voce, "(?:\bAS\s+)?(" & Nome & ")\s*$", Opzioni)
                Risultato.Add(If(m.Success, m.Groups(1).Value, Voce.Trim()))
            Next
            Return Risultato
        End Function

        ' A path whose letters differ in case from the file's (the program upper-cases some, as
        ' Windows does not mind): the path of the file as it is on the disk, where one fits.
        Function ComeSulDisco(p As String) As String
            If IO.File.Exists(p) OrElse Not IO.Path.IsPathRooted(p) Then Return p
            Dim Reale = IO.Path.GetPathRoot(p)
            For Each Parte In p.Substring(Reale.Length).Split(IO.Path.DirectorySeparatorChar)
                If Parte = "" Then Continue For
                Dim Trovato As String = Nothing
                If IO.Directory.Exists(Reale) AndAlso Not IO.Directory.Exists(IO.Path.Combine(Reale, Parte)) Then Trovato = IO.Directory.GetFileSystemEntries(Reale).Select(Function(x) IO.Path.GetFileName(x)).FirstOrDefault(Function(x) String.Equals(x, Parte, StringComparison.OrdinalIgnoreCase))
                Reale = IO.Path.Combine(Reale, If(Trovato, Parte))
            Next
            Return Reale
        End Function

    End Module

    ' Access Val(): the number at the start of a text ("12 B" is 12, "B" is 0).
    <SqliteFunction(Name:="Val", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class AccessVal
        Inherits SqliteFunction
        Public Overrides Function Invoke(args() As Object) As Object
            If IsDBNull(args(0)) Then Return DBNull.Value
            Return Conversion.Val(Convert.ToString(args(0), Globalization.CultureInfo.InvariantCulture))
        End Function
    End Class

    ' Access Mid(text, start, length) and Mid(text, start).
    <SqliteFunction(Name:="Mid", Arguments:=-1, FuncType:=FunctionType.Scalar)>
    Friend Class AccessMid
        Inherits SqliteFunction
        Public Overrides Function Invoke(args() As Object) As Object
            If IsDBNull(args(0)) Then Return DBNull.Value
            Dim s = Convert.ToString(args(0), Globalization.CultureInfo.InvariantCulture)
            If args.Length > 2 Then Return Strings.Mid(s, CInt(args(1)), CInt(args(2)))
            Return Strings.Mid(s, CInt(args(1)))
        End Function
    End Class

    ' Access Int(): the whole number not greater than the value (a numeric text is read).
    <SqliteFunction(Name:="Int", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class AccessInt
        Inherits SqliteFunction
        Public Overrides Function Invoke(args() As Object) As Object
            If IsDBNull(args(0)) Then Return DBNull.Value
            Dim v = Math.Floor(Convert.ToDouble(args(0), Globalization.CultureInfo.InvariantCulture))
            ' A whole number as an integer, so that it reads as text the way Access writes it ("10542", not "10542.0").
            Return If(Math.Abs(v) < Long.MaxValue, CObj(CLng(v)), v)
        End Function
    End Class

    ' Access Left(text, n).
    <SqliteFunction(Name:="AccessLeft", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Friend Class AccessLeft
        Inherits SqliteFunction
        Public Overrides Function Invoke(args() As Object) As Object
            If IsDBNull(args(0)) Then Return DBNull.Value
            Return Strings.Left(Convert.ToString(args(0), Globalization.CultureInfo.InvariantCulture), CInt(args(1)))
        End Function
    End Class

    ' Access Right(text, n).
    <SqliteFunction(Name:="AccessRight", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Friend Class AccessRight
        Inherits SqliteFunction
        Public Overrides Function Invoke(args() As Object) As Object
            If IsDBNull(args(0)) Then Return DBNull.Value
            Return Strings.Right(Convert.ToString(args(0), Globalization.CultureInfo.InvariantCulture), CInt(args(1)))
        End Function
    End Class

    ' Access First(): the value of the group's first row.
    <SqliteFunction(Name:="First", Arguments:=1, FuncType:=FunctionType.Aggregate)>
    Friend Class AccessFirst
        Inherits SqliteFunction
        Public Overrides Sub [Step](args() As Object, stepNumber As Integer, ByRef contextData As Object)
            If stepNumber = 1 Then contextData = args(0)
        End Sub
        Public Overrides Function Final(contextData As Object) As Object
            Return If(contextData, DBNull.Value)
        End Function
    End Class

End Namespace
