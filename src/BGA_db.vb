Imports System.Data.OleDb
Imports System.Reflection

Namespace Global.BGA_db

    ''' <summary>
    ''' Gestione del database di progetto (ProDATI_Particelle: Depurazione db).
    ''' </summary>
    Public Module BGA_Managment_DB

        '########################################################################################################
        ' ROUTINE: FUNCTION Compattamento database di progetto (<ProjectNAME_FOLDER>\<ProjectNAME_ACCDB>)
        '########################################################################################################
        Public Function CompattaDB_Zaldenix(ByVal ProjectNAME As String, ByVal ProjectNAME_FOLDER As String, ByVal ProjectNAME_ACCDB As String, ByVal ProjectNAME_ACCDB_PASS As String) As Boolean
            ' Returns True only when the connection opens, the statement runs and the connection
            ' closes. Any exception shows a message and returns False instead of propagating, so
            ' callers must check the result.
            Try
                '
                Dim oleCon As New OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & ProjectNAME_FOLDER & "\" & ProjectNAME_ACCDB & ";Jet OLEDB:Database Password=" & ProjectNAME_ACCDB_PASS)
                ' The data source is the folder, a backslash and the file name: for example C:\Prj
                ' and p.accdb give C:\Prj\p.accdb. The password goes into the Jet OLEDB:Database
                ' Password property.
                oleCon.Open()
                Dim META1 As New OleDbCommand("VACUUM", oleCon)
                META1.ExecuteNonQuery()
                oleCon.Close()
                '
                Return True
                '
            Catch ex As Exception
                '
                Dim sf As New StackFrame
                ' A StackFrame built with no arguments describes the running method, so the
                ' message names CompattaDB_Zaldenix.
                Dim currentMethodName As MethodBase = sf.GetMethod
                '
                Dim msg As String = ex.Message & vbCrLf & "(" & ProjectNAME & " - " & currentMethodName.Name & ")"
                MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
                ' The message is copied so the user can paste it. It is never empty because it
                ' always holds the project and method names.
                Clipboard.Clear()
                Clipboard.SetText(msg)
                Return False
                '
            End Try
        End Function

    End Module

End Namespace
