Imports System.Data
Imports System.Data.OleDb
Imports System.Management
Imports Microsoft.Office.Interop
Imports C1.Win.C1Ribbon
Imports C1.Win.C1TrueDBGrid
Partial Public Class ProDATI_Indennita
    Inherits System.Windows.Forms.Form

#Region "OleDB Connection"

#End Region


    ''' <summary>
    ''' Runs QRY_STRING into a new dataset under the table name ZALDENIX_LISTA_PROGETTO and binds it
    ''' through BindingSource1 to C1TrueDBGrid1. It keeps the dataset, adapter and builder in form
    ''' fields so that Update_DataBASE can later write edits back with the same adapter. Each call
    ''' replaces all three fields, so changes not yet saved in the previous dataset are dropped.
    ''' </summary>
    Sub Load_DataBASE(QRY_STRING As String)
        Try
            ' The query is stored in the settings before it runs, so it is kept even when the load
            ' fails.
            My.Settings.BGA_LastQRY = QRY_STRING
            Dim QRY As String = QRY_STRING
            '-------------------------------------------------------
            BGA_connection = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            ' The connection is opened here and closed after binding. The adapter keeps a
            ' reference to it, and DataAdapter.Update opens and closes a closed connection by
            ' itself when changes are written later.
            BGA_connection.Open()
            '-------------------------------------------------------
            Dim new_dataset As DataSet = New DataSet
            ' QRY is handed to the adapter as its SELECT text unchanged. The callers build it, so
            ' any filtering or quoting is done there.
            Dim new_dataadapter As OleDbDataAdapter = New OleDbDataAdapter(QRY, BGA_connection)
            ' The command builder builds the insert, update and delete commands from this SELECT.
            ' For that, the query must return the table's key columns.
            Dim new_builder As OleDbCommandBuilder = New OleDbCommandBuilder(new_dataadapter)
            ' Fill creates the DataTable under this name. The same name is used as DataMember, in
            ' SetDataBinding and in Update_DataBASE, so all four must match.
            new_dataadapter.Fill(new_dataset, "ZALDENIX_LISTA_PROGETTO")
            ' The fields are assigned only after Fill succeeds. A failing query therefore leaves
            ' the previous dataset, adapter and builder in place, and the grid keeps showing the
            ' old rows.
            BGA_dataset = new_dataset
            BGA_dataadapter = new_dataadapter
            BGA_builder = new_builder
            '-------------------------------------------------------
            BindingSource1.DataSource = BGA_dataset
            ' DataMember selects the table inside the dataset. The BindingSource then tracks the
            ' grid's current row, and Update_DataBASE calls EndEdit on it before saving.
            BindingSource1.DataMember = "ZALDENIX_LISTA_PROGETTO"
            '------------------------------------------------------- 
            C1TrueDBGrid1.DataSource = BindingSource1
            '-------------------------------------------------------
            C1TrueDBGrid1.SetDataBinding(BindingSource1, "ZALDENIX_LISTA_PROGETTO", True)
            '-------------------------------------------------------
            BGA_connection.Close()
            '-------------------------------------------------------
            C1TrueDBGrid1.Splits(0).DisplayColumns("PROGRESSIVO_PROGETTO").Locked = True
            ' These are the key columns that Ricerca_PC and
            ' Aggiorna_Particelle_Intestati_Indirizzi read, and locking them keeps them out of
            ' editing in the grid. If the query does not return one of them, the lookup by name
            ' throws after the grid is already bound, and the catch block reports it.
            C1TrueDBGrid1.Splits(0).DisplayColumns("CODICE_AMMINISTRATIVO").Locked = True
            C1TrueDBGrid1.Splits(0).DisplayColumns("SEZIONE").Locked = True
            C1TrueDBGrid1.Splits(0).DisplayColumns("FOGLIO").Locked = True
            C1TrueDBGrid1.Splits(0).DisplayColumns("NUMERO").Locked = True


        Catch ex As Exception
            ' Reset here because a caller may have set the wait cursor before the failing load.
            Cursor = Cursors.Default
            ' The connection is closed here as well, because the failure may happen after Open but
            ' before the normal Close.
            If BGA_connection IsNot Nothing Then BGA_connection.Close()
            ' A StackFrame built with no arguments describes the current method, so the message
            ' names this Sub.
            Dim sf As New StackFrame
            Dim msg As String
            ' The message is the exception text followed, on a second line, by the form's Name and
            ' the method name in brackets.
            msg = ex.Message & vbCrLf & "(" & Name & " - " & sf.GetMethod.Name & ")"
            MsgBox(msg, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "RalreNo  error information ...")
            ' The message is also copied to the clipboard so the user can paste it into an error
            ' report.
            Clipboard.Clear()
            Clipboard.SetText(msg)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the parcel dataset with the rows of QRY and binds it to C1TrueDBGrid2. Each call
    ''' creates a new dataset, so edits not yet saved in the old one are lost.
    ''' </summary>
    Sub Load_DataBASE_PARTICELLE(QRY_STRING As String)
        Try
            ' Unlike Load_DataBASE, this method does not store the query in
            ' My.Settings.BGA_LastQRY.
            Dim QRY As String = QRY_STRING
            '-------------------------------------------------------
            BGA_connection_PARTICELLE = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection_PARTICELLE.Open()
            '-------------------------------------------------------
            Dim new_dataset As DataSet = New DataSet
            Dim new_dataadapter As OleDbDataAdapter = New OleDbDataAdapter(QRY, BGA_connection_PARTICELLE)
            Dim new_builder As OleDbCommandBuilder = New OleDbCommandBuilder(new_dataadapter)
            ' It follows the same steps as Load_DataBASE but uses its own connection, adapter and
            ' builder fields. Loading parcels therefore leaves the project-list objects that
            ' Update_DataBASE uses untouched.
            new_dataadapter.Fill(new_dataset, "ZALDENIX_DATI_PARTICELLE")
            ' The fields change only after Fill succeeds, so on failure C1TrueDBGrid2 stays bound
            ' to the previous parcel rows.
            BGA_dataset_PARTICELLE = new_dataset
            BGA_dataadapter_PARTICELLE = new_dataadapter
            BGA_builder_PARTICELLE = new_builder
            '-------------------------------------------------------
            BindingSource2.DataSource = BGA_dataset_PARTICELLE
            BindingSource2.DataMember = "ZALDENIX_DATI_PARTICELLE"
            '------------------------------------------------------- 
            C1TrueDBGrid2.DataSource = BindingSource2
            '-------------------------------------------------------
            C1TrueDBGrid2.SetDataBinding(BindingSource2, "ZALDENIX_DATI_PARTICELLE", True)
            '-------------------------------------------------------
            BGA_connection_PARTICELLE.Close()

        Catch ex As Exception
            ' The error is shown here and not rethrown. A caller such as
            ' Aggiorna_Particelle_Intestati_Indirizzi goes on with its next step and reads the old
            ' parcel rows.
            If BGA_connection_PARTICELLE IsNot Nothing Then BGA_connection_PARTICELLE.Close()
            Cursor = Cursors.Default
            Dim sf As New StackFrame
            Dim msg As String
            msg = ex.Message & vbCrLf & "(" & Name & " - " & sf.GetMethod.Name & ")"
            MsgBox(msg, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "RalreNo  error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msg)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the owner dataset with the rows of QRY and binds it to C1TrueDBGrid3.
    ''' </summary>
    Sub Load_DataBASE_PROPRIETARI(QRY_STRING As String)
        Try
            Dim QRY As String = QRY_STRING
            '-------------------------------------------------------
            BGA_connection_PROPRIETARI = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection_PROPRIETARI.Open()
            '-------------------------------------------------------
            Dim new_dataset As DataSet = New DataSet
            Dim new_dataadapter As OleDbDataAdapter = New OleDbDataAdapter(QRY, BGA_connection_PROPRIETARI)
            Dim new_builder As OleDbCommandBuilder = New OleDbCommandBuilder(new_dataadapter)
            ' The table name must match the DataMember and the SetDataBinding name below, or the
            ' grid binds to nothing.
            new_dataadapter.Fill(new_dataset, "ZALDENIX_DATI_PROPRIETARI")
            BGA_dataset_PROPRIETARI = new_dataset
            BGA_dataadapter_PROPRIETARI = new_dataadapter
            BGA_builder_PROPRIETARI = new_builder
            '-------------------------------------------------------
            BindingSource3.DataSource = BGA_dataset_PROPRIETARI
            BindingSource3.DataMember = "ZALDENIX_DATI_PROPRIETARI"
            '------------------------------------------------------- 
            C1TrueDBGrid3.DataSource = BindingSource3
            '-------------------------------------------------------
            C1TrueDBGrid3.SetDataBinding(BindingSource3, "ZALDENIX_DATI_PROPRIETARI", True)
            '-------------------------------------------------------
            BGA_connection_PROPRIETARI.Close()

        Catch ex As Exception
            ' After a failure, C1TrueDBGrid3 stays bound to the previous owner rows, so a later
            ' address reload takes its fiscal code from those rows.
            If BGA_connection_PROPRIETARI IsNot Nothing Then BGA_connection_PROPRIETARI.Close()
            Cursor = Cursors.Default
            Dim sf As New StackFrame
            Dim msg As String
            msg = ex.Message & vbCrLf & "(" & Name & " - " & sf.GetMethod.Name & ")"
            MsgBox(msg, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "RalreNo  error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msg)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the address dataset with the rows of QRY and binds it to C1TrueDBGrid4.
    ''' </summary>
    Sub Load_DataBASE_INDIRIZZI(QRY_STRING As String)
        Try
            Dim QRY As String = QRY_STRING
            '-------------------------------------------------------
            BGA_connection_INDIRIZZI = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            BGA_connection_INDIRIZZI.Open()
            '-------------------------------------------------------
            Dim new_dataset As DataSet = New DataSet
            Dim new_dataadapter As OleDbDataAdapter = New OleDbDataAdapter(QRY, BGA_connection_INDIRIZZI)
            Dim new_builder As OleDbCommandBuilder = New OleDbCommandBuilder(new_dataadapter)
            ' The adapter and builder are kept next to the dataset so that edits made in
            ' C1TrueDBGrid4 can be written back with the commands the builder derives from this
            ' SELECT.
            new_dataadapter.Fill(new_dataset, "ZALDENIX_DATI_INDIRIZZI")
            BGA_dataset_INDIRIZZI = new_dataset
            BGA_dataadapter_INDIRIZZI = new_dataadapter
            BGA_builder_INDIRIZZI = new_builder
            '-------------------------------------------------------
            BindingSource4.DataSource = BGA_dataset_INDIRIZZI
            BindingSource4.DataMember = "ZALDENIX_DATI_INDIRIZZI"
            '------------------------------------------------------- 
            C1TrueDBGrid4.DataSource = BindingSource4
            '-------------------------------------------------------
            C1TrueDBGrid4.SetDataBinding(BindingSource4, "ZALDENIX_DATI_INDIRIZZI", True)
            '-------------------------------------------------------
            BGA_connection_INDIRIZZI.Close()

        Catch ex As Exception
            ' As in the other loaders, the error is reported and swallowed, so the caller cannot
            ' tell whether the addresses were reloaded.
            If BGA_connection_INDIRIZZI IsNot Nothing Then BGA_connection_INDIRIZZI.Close()
            Cursor = Cursors.Default
            Dim sf As New StackFrame
            Dim msg As String
            msg = ex.Message & vbCrLf & "(" & Name & " - " & sf.GetMethod.Name & ")"
            MsgBox(msg, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "RalreNo  error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msg)
        End Try
    End Sub

    ''' <summary>
    ''' Returns a row index of C1TrueDBGrid1 as Object. On any exception it returns 0.
    ''' </summary>
    Public Function Ricerca_PC(Ricerca_Comune As String, Ricerca_Sezione As String, Ricerca_Foglio As String, Ricerca_Particella As String)
        ' The search starts at row 0. After the loop, this holds either the first matching row or
        ' NR_RIGHE + 1.
        Dim Ricerca_Riga As Integer
        Ricerca_Riga = 0
        Dim PC_COMUNE As String
        Dim PC_SEZIONE As String
        Dim PC_FOGLIO As String
        Dim PC_PARTICELLA As String
        Dim NR_RIGHE As Integer
        Try
            '-------------------------------------------------------------------------------------------------------------------------------------------
            NR_RIGHE = C1TrueDBGrid1.Splits(0).Rows.Count - 1
            Ricerca_Riga = 0
            ' The wait cursor stays on while the rows are scanned. Each pass also sets
            ' C1TrueDBGrid1.Row, so the grid ends on the match, or on the last row scanned when
            ' nothing matches.
            Cursor = Cursors.WaitCursor
            '-------------------------------------------------------------------------------------------------------------------------------------------
            Do Until Ricerca_Riga > NR_RIGHE
                '---------------------------------------------------------------------------------------------------------------------------------------
                C1TrueDBGrid1.Row = Ricerca_Riga
                ' Cells are read through the grid by row index and column name, so the values
                ' follow the grid's rows rather than the dataset's own order.
                PC_COMUNE = C1TrueDBGrid1(Ricerca_Riga, "CODICE_AMMINISTRATIVO").ToString()
                PC_SEZIONE = C1TrueDBGrid1(Ricerca_Riga, "SEZIONE").ToString
                PC_FOGLIO = C1TrueDBGrid1(Ricerca_Riga, "FOGLIO").ToString
                PC_PARTICELLA = C1TrueDBGrid1(Ricerca_Riga, "NUMERO").ToString
                ' Values are compared as text with case ignored. FOGLIO 12 matches "12" but not
                ' "012".
                If (PC_COMUNE.ToUpper = Ricerca_Comune.ToUpper) Then
                    If (PC_SEZIONE.ToUpper = Ricerca_Sezione.ToUpper) Then
                        If (PC_FOGLIO.ToUpper = Ricerca_Foglio.ToUpper) Then
                            If (PC_PARTICELLA.ToUpper = Ricerca_Particella.ToUpper) Then
                                Cursor = Cursors.Default
                                ' Exit Do leaves Ricerca_Riga at the matching index. If several
                                ' rows agree on all four values, the first one wins.
                                Exit Do
                            End If
                        End If
                    End If
                End If
                '---------------------------------------------------------------------------------------------------------------------------------------
                Ricerca_Riga = Ricerca_Riga + 1
                '---------------------------------------------------------------------------------------------------------------------------------------
            Loop
            Cursor = Cursors.Default
            '-------------------------------------------------------------------------------------------------------------------------------------------
            If (Ricerca_Riga <= NR_RIGHE) Then
                ' Take 5 rows, so NR_RIGHE is 4. A match at row 3 exits with 3, which is 4 or
                ' less, and 3 is returned. With no match the loop ends at 5, which is above 4, and
                ' -1 is returned.
                Return Ricerca_Riga
            Else
                Return -1
            End If
            '-------------------------------------------------------------------------------------------------------------------------------------------
        Catch ex As Exception
            '-------------------------------------------------------------------------------------------------------------------------------------------
            Return 0
            '-------------------------------------------------------------------------------------------------------------------------------------------
        End Try
    End Function

    ''' <summary>
    ''' Reloads the parcel, its owners and, when asked, the first owner's addresses for the row
    ''' selected in C1TrueDBGrid1.
    ''' </summary>
    Public Sub Aggiorna_Particelle_Intestati_Indirizzi()
        Try
            '-------------------------------------------------------------------------------------------------------------------------------------------
            Dim QRY As String
            '-------------------------------------------------------------------------------------------------------------------------------------------
            QRY = "SELECT * FROM ZALDENIX_DATI_PARTICELLE WHERE CODICE_AMMINISTRATIVO LIKE '" & C1TrueDBGrid1.Columns("CODICE_AMMINISTRATIVO").Value.ToString().Replace("'", "''") & "' AND "
            QRY = QRY & "SEZIONE LIKE '" & C1TrueDBGrid1.Columns("SEZIONE").Value.ToString().Replace("'", "''") & "' AND "
            QRY = QRY & "FOGLIO LIKE '" & C1TrueDBGrid1.Columns("FOGLIO").Value.ToString().Replace("'", "''") & "' AND NUMERO LIKE '" & C1TrueDBGrid1.Columns("NUMERO").Value.ToString().Replace("'", "''") & "' "
            Load_DataBASE_PARTICELLE(QRY)
            '-------------------------------------------------------------------------------------------------------------------------------------------
            QRY = "SELECT * FROM ZALDENIX_DATI_PROPRIETARI WHERE IDENTIFICATIVO_IMMOBILE LIKE '" & C1TrueDBGrid2.Columns("IDENTIFICATIVO_IMMOBILE").Value.ToString().Replace("'", "''") & "' ORDER BY COGNOME_RAGIONESOCIALE, NOME "
            Load_DataBASE_PROPRIETARI(QRY)
            If (CheckBox1.Checked) Then
                ' Addresses are reloaded only when CheckBox1 is ticked, for the current owner, the
                ' first by surname and name; an owner without a fiscal code shows none.
                QRY = "SELECT * FROM ZALDENIX_DATI_INDIRIZZI WHERE CODICE_FISCALE LIKE '" & C1TrueDBGrid3.Columns("CODICE_FISCALE").Value.ToString().Replace("'", "''") & "'"
                Load_DataBASE_INDIRIZZI(QRY)
            End If
            '-------------------------------------------------------------------------------------------------------------------------------------------
            Aggiorna_Dati_Griglia()
            '-------------------------------------------------------------------------------------------------------------------------------------------
        Catch ex As Exception
            ' The loaders report their own errors, so this catch receives only failures from
            ' building the queries or reading grid values, for example a column that is not in the
            ' bound table.
            Cursor = Cursors.Default
            Dim sf As New StackFrame
            Dim msg As String
            msg = ex.Message & vbCrLf & "(" & Name & " - " & sf.GetMethod.Name & ")"
            MsgBox(msg, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msg)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the addresses for the owner selected in C1TrueDBGrid3, whether CheckBox1 is ticked
    ''' or not.
    ''' </summary>
    Private Sub Aggiorna_Indirizzi()
        Try
            '-------------------------------------------------------------------------------------------------------------------------------------------
            Dim QRY As String
            '-------------------------------------------------------------------------------------------------------------------------------------------
            QRY = "SELECT * FROM ZALDENIX_DATI_INDIRIZZI WHERE CODICE_FISCALE LIKE '" & C1TrueDBGrid3.Columns("CODICE_FISCALE").Value.ToString().Replace("'", "''") & "'"
            ' The filter is the same as in the address step of
            ' Aggiorna_Particelle_Intestati_Indirizzi, but it is built from whichever owner row is
            ' current in C1TrueDBGrid3. The addresses can thus follow a change of the selected
            ' owner.
            Load_DataBASE_INDIRIZZI(QRY)
            '-------------------------------------------------------------------------------------------------------------------------------------------
            Aggiorna_Dati_Griglia()
            '-------------------------------------------------------------------------------------------------------------------------------------------
        Catch ex As Exception
            Cursor = Cursors.Default
            Dim sf As New StackFrame
            Dim msg As String
            msg = ex.Message & vbCrLf & "(" & Name & " - " & sf.GetMethod.Name & ")"
            MsgBox(msg, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msg)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the current cell of C1TrueDBGrid1 in the ribbon: its value as RibbonButton1's text and
    ''' its position in two labels. Both reload methods above call it after their loads.
    ''' </summary>
    Public Sub Aggiorna_Dati_Griglia()
        Try
            ' Item(row, col) reads the value the grid shows at its current Row and Col, not a
            ' column chosen by name.
            RibbonButton1.Text = C1TrueDBGrid1.Item(C1TrueDBGrid1.Row, C1TrueDBGrid1.Col).ToString()
            ' Row and Col start at 0, and the labels start at 1. Row 0, Col 2 shows "Row 1" and
            ' "Col 3".
            RibbonLabel1.Text = "Row " & C1TrueDBGrid1.Row + 1
            RibbonLabel2.Text = "Col " & C1TrueDBGrid1.Col + 1
        Catch ex As Exception
            Cursor = Cursors.Default
            Dim sf As New StackFrame
            Dim msg As String
            msg = ex.Message & vbCrLf & "(" & Name & " - " & sf.GetMethod.Name & ")"
            MsgBox(msg, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msg)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the added, changed and deleted rows of ZALDENIX_LISTA_PROGETTO back through the
    ''' adapter created by Load_DataBASE, so Load_DataBASE must have run first. The other three
    ''' tables are not saved by this method.
    ''' </summary>
    Public Sub Update_DataBASE()
        Try
            ' Lets pending window messages, such as a grid cell still being committed, run before
            ' the dataset is read.
            System.Windows.Forms.Application.DoEvents()
            Cursor = Cursors.WaitCursor
            ' EndEdit commits the cell being edited into its DataRow; without it the last change
            ' typed in the grid is not seen by GetChanges and is not saved.
            BindingSource1.EndEdit()
            ' GetChanges returns Nothing when no row was added, changed or deleted, so the adapter
            ' is only called when there is something to write.
            If Not IsNothing(BGA_dataset.GetChanges) Then
                ' With this set, saved rows are marked Unchanged, so a second save does not send
                ' them again.
                BGA_dataadapter.AcceptChangesDuringUpdate = True
                ' Update sends each changed row with the insert, update or delete command that the
                ' builder derives from the SELECT kept in the adapter.
                BGA_dataadapter.Update(BGA_dataset, "ZALDENIX_LISTA_PROGETTO")
                BGA_dataadapter.UpdateCommand = BGA_builder.GetUpdateCommand()
            End If
            Cursor = Cursors.Default

        Catch ex As Exception
            ' On failure, rows not yet written keep their changed state, so the edits stay in the
            ' grid and a later call sends them again.
            Cursor = Cursors.Default
            Dim sf As New StackFrame
            Dim msg As String
            msg = ex.Message & vbCrLf & "(" & Name & " - " & sf.GetMethod.Name & ")"
            MsgBox(msg, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msg)
        End Try
    End Sub

End Class
