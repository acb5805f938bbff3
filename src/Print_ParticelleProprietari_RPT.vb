Imports System.Data.OleDb

''' <summary>
''' Report window of Print_ParticelleProprietari. It shows the report whose file
''' My.Settings.ProjectREPORT names (chosen in the combo of Print_ParticelleProprietari) over the rows
''' of PRINT_DATI_PARTICELLE_PROPRIETARI.
''' </summary>
Public Class Print_ParticelleProprietari_RPT

    ''' <summary>
    ''' Reads the whole table into a DataSet and closes the connection before the report is loaded,
    ''' so the report and viewer work from the rows in memory.
    ''' </summary>
    Private Sub Print_ParticelleProprietari_RPT_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            Dim BGA_connection As New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection.Open()
            Dim BGA_dataset As New DataSet
            Dim BGA_dataadapter As New OleDbDataAdapter("SELECT * FROM PRINT_DATI_PARTICELLE_PROPRIETARI ", BGA_connection)
            ' The table name given to Fill must match the one read back when the report's
            ' recordset is set.
            BGA_dataadapter.Fill(BGA_dataset, "PRINT_DATI_PARTICELLE_PROPRIETARI")
            BGA_connection.Close()

            ' The second argument is the report name inside the file, taken from the file name, so
            ' "Owners.flxr" loads the report named "Owners".
            C1FlexReport1.Load(My.Settings.ProjectREPORT, System.IO.Path.GetFileNameWithoutExtension(My.Settings.ProjectREPORT))
            C1FlexReport1.DataSource.Recordset = BGA_dataset.Tables("PRINT_DATI_PARTICELLE_PROPRIETARI")
            C1FlexViewer1.DocumentSource = C1FlexReport1

            Me.Cursor = System.Windows.Forms.Cursors.Default
        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            ' A frame created inside the catch names this Load handler, which the message shows
            ' next to Me.Name.
            Dim st As New StackTrace(New StackFrame(True))
            Dim sf As StackFrame = st.GetFrame(0)
            Dim currentMethodName = sf.GetMethod()
            Dim DMsg As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & currentMethodName.Name & ")"
            MsgBox(DMsg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(DMsg)
            Exit Sub
        End Try
    End Sub

End Class
