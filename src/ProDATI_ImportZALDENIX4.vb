' Copies one table at a time from a Zaldenix 4 project database into the current project database,
' and shows the result in a C1TrueDBGrid. Button1_Click turns the chosen .ilt file into the path
' of its .MDB in TextBox1. Each ComboBox1 selection reloads the grid from the project connection
' through Load_DataBASE. Button2_Click runs an INSERT ... SELECT on a connection to the source
' file that writes into the project file, and refuses when the grid already shows rows;
' Button4_Click empties the selected project table so an import can run again. The form fields
' keep the connection, dataset, adapter and builder of the last load, which Update_DataBASE reuses
' to write grid edits back.
Imports System.Data.OleDb
Imports C1.C1Excel
Imports C1.win.C1TrueDBGrid
Imports C1.C1Report


''' <summary>
''' Every handler reports a failure the same way: a critical message box with the exception text,
''' the form name and the current method name, with the same text copied to the clipboard. Nothing
''' is rethrown, so a caller carries on with its next step after a reported failure.
''' </summary>
Public Class ProDATI_ImportZALDENIX4
    ''' <summary>
    ''' Connection of the last Load_DataBASE call. It is closed once the fill is done, and stays
    ''' referenced because the adapter built on it opens it again for Update_DataBASE.
    ''' Button2_Click, Button4_Click and both ClearNullCell methods declare locals with this same
    ''' name, and those locals hide the field inside them.
    ''' </summary>
    Private TORMEDOR_connection As OleDb.OleDbConnection
    ''' <summary>
    ''' Holds the SELECT of the last load. The commands the builder generates from it target the
    ''' table in that SELECT, not whatever ComboBox1 shows later.
    ''' </summary>
    Private TORMEDOR_dataadapter As OleDbDataAdapter
    ''' <summary>
    ''' Holds a single DataTable, named after the text passed to Load_DataBASE, and is the data
    ''' source of BindingSource1.
    ''' </summary>
    Private TORMEDOR_dataset As DataSet
    ''' <summary>
    ''' Kept as a field so the builder stays attached to TORMEDOR_dataadapter and can supply its
    ''' INSERT, UPDATE and DELETE commands when Update_DataBASE calls Update.
    ''' </summary>
    Private TORMEDOR_builder As OleDbCommandBuilder 'Singular object

    Private TORMEDOR_connection_db2 As OleDb.OleDbConnection
    Private TORMEDOR_dataadapter_db2 As OleDbDataAdapter
    Private TORMEDOR_dataset_db2 As DataSet
    Private TORMEDOR_builder_db2 As OleDbCommandBuilder 'Singular object


    Private QRY_STRING_Order As String = Nothing

    Private TORMEDOR_Zoom_rowHeight As Integer
    Private TORMEDOR_Zoom_recSelWidth As Integer
    Private TORMEDOR_Zoom_fontSize As Single
    Private TORMEDOR_Zoom_colWidths As New ArrayList

    ''' <summary>
    ''' Fills a new DataSet from QRY_STRING on the project database and shows the table ZALDENIX_Tabella
    ''' in the grid. Every call replaces the connection, dataset, adapter and builder, so changes
    ''' not yet written from the previous dataset are dropped.
    ''' </summary>
    Public Sub Load_DataBASE(ByVal QRY_STRING As String, ByVal ZALDENIX_Tabella As String)
        Try
            ' The query is stored in the user settings before anything can fail, so the setting
            ' names the last requested query even when the fill below throws.
            My.Settings.TORMEDOR_LastQRY = QRY_STRING

            Dim querystring As String = QRY_STRING

            'apro la connessione verso il data_base
            TORMEDOR_connection = New OleDb.OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            ' The field is replaced before Open, so the Catch closes this new connection. If Open
            ' or Fill throws, TORMEDOR_dataset, TORMEDOR_dataadapter and TORMEDOR_builder still
            ' belong to the previous successful load, and the grid keeps showing it.
            TORMEDOR_connection.Open()

            'inizializzo il data_set in cui verranno caricati i dati
            Dim new_dataset As DataSet = New DataSet()
            '   --- dichiaro una query da usare per caricare il dataset
            Dim new_dataadapter As OleDbDataAdapter = New OleDbDataAdapter(querystring, TORMEDOR_connection)
            '   --- per inserire nei moduli i comandi algla relative tabelle
            Dim new_builder As OleDbCommandBuilder = New OleDbCommandBuilder(new_dataadapter)

            '   --- carico il dataset e renderizzo il nome della tabella 
            new_dataadapter.Fill(new_dataset, ZALDENIX_Tabella)
            ' The fields are swapped only after Fill succeeded. For example, with QRY_STRING
            ' "SELECT * FROM ZALDENIX_TECNICI" and table name ZALDENIX_TECNICI, the new dataset
            ' holds one DataTable of that name, and only then do Update_DataBASE and the grid see
            ' the new adapter and builder.
            TORMEDOR_dataset = new_dataset
            TORMEDOR_dataadapter = new_dataadapter
            TORMEDOR_builder = new_builder
            ' --- inizializzo il binding source dei dati 
            BindingSource1.DataSource = TORMEDOR_dataset
            ' DataMember must equal the name given to Fill, because the dataset has no other table
            ' for the binding source to find.
            BindingSource1.DataMember = ZALDENIX_Tabella

            '------------------------------
            'inizializuo il datasource della griglia...
            C1TrueDBGrid1.DataSource = BindingSource1
            ' Binds the grid again to the same binding source and table name. The True argument
            ' asks the grid to keep its current column layout instead of rebuilding it from the
            ' new table.
            C1TrueDBGrid1.SetDataBinding(BindingSource1, ZALDENIX_Tabella, True)

            ' Fill leaves open a connection it found open, so the connection is closed here
            ' explicitly. The adapter opens and closes it again by itself when Update_DataBASE
            ' calls Update.
            TORMEDOR_connection.Close()

        Catch ex As Exception
            ' Load_DataBASE itself does not set the wait cursor, but its callers do, so the
            ' default is restored here before the message box shows.
            Me.Cursor = Cursors.Default
            ' The check covers a failure inside the New call, where the field would keep the
            ' previous, already closed connection.
            If TORMEDOR_connection IsNot Nothing Then TORMEDOR_connection.Close()
            ' A StackFrame built with no arguments describes the method that creates it, so
            ' CurrentMethod.Name is the name of the enclosing method. Every Catch below repeats
            ' this pattern.
            Dim sf As New StackFrame
            Dim CurrentMethod As System.Reflection.MethodBase = sf.GetMethod()
            Dim MsgBoxMessage As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & CurrentMethod.Name & ")"
            MsgBox(MsgBoxMessage, MsgBoxStyle.Critical, "RalreNo  error information ...")
            ' Clipboard.SetText rejects an empty string. That cannot happen here, because the
            ' message always contains at least the form and method names in parentheses.
            Clipboard.Clear()
            Clipboard.SetText(MsgBoxMessage)
        End Try
    End Sub

    ''' <summary>
    ''' Writes back the changed rows, but only those of a dataset table named ZALDENIX_DATI_PARTICELLE.
    ''' If the grid was loaded with another table, Update throws for the missing table and the Catch
    ''' reports it.
    ''' </summary>
    Public Sub Update_DataBASE()
        Try
            ' Lets pending window messages run, such as a repaint after the last grid edit, before
            ' the wait cursor appears and the update blocks the form.
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor

            '----------------------------
            ' --- forzo l'uscita dalla modalitá Edit...
            Me.BindingSource1.EndEdit()

            ' --- effettua l'Update del db sulla base degli elementi variati del dataset  
            If Not IsNothing(TORMEDOR_dataset.GetChanges) Then
                ' EndEdit above first pushes a cell edit still in progress into its DataRow;
                ' without that, GetChanges would miss the row. GetChanges returns Nothing when no
                ' row was added, changed or deleted, so with no edits no command is sent. With
                ' AcceptChangesDuringUpdate True each written row is marked unchanged, so calling
                ' this again does not send it twice.
                TORMEDOR_dataadapter.AcceptChangesDuringUpdate = True
                ' Update sends one command per changed row, using the commands the builder
                ' generates from the adapter's SELECT. The builder can generate UPDATE and DELETE
                ' only when that SELECT returns a primary key or unique column. A row that fails
                ' raises an exception, rows after it are not sent, and the Catch reports the
                ' error.
                TORMEDOR_dataadapter.Update(TORMEDOR_dataset, "ZALDENIX_DATI_PARTICELLE")
                TORMEDOR_dataadapter.UpdateCommand = TORMEDOR_builder.GetUpdateCommand
            End If

            ' Reached only when the update succeeded; the Catch restores the cursor on failure.
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim sf As New StackFrame
            Dim CurrentMethod As System.Reflection.MethodBase = sf.GetMethod()
            Dim MsgBoxMessage As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & CurrentMethod.Name & ")"
            MsgBox(MsgBoxMessage, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(MsgBoxMessage)
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user pick a Zaldenix 4 .ilt project, and writes into TextBox1 the path of the
    ''' database beside it, which Button2_Click uses as its import source. The two null cleanups at
    ''' the end run whether or not the dialog was confirmed. They act on the current project
    ''' database, not on the chosen file.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            Dim OPEN_FILE As New OpenFileDialog
            With OPEN_FILE
                .RestoreDirectory = True
                ' With AddExtension and DefaultExt set, a typed file name without an extension
                ' gets .ilt appended before the dialog returns it.
                .AddExtension = True
                .ValidateNames = True
                .ShowHelp = True
                .DefaultExt = "ilt"
                .FileName = ""
                .Title = "Open Zaldenix 4 project"
                .Filter = "Zaldenix 4 (*.ilt)|*.ilt|All Files (*.*)|*.*"
                .FilterIndex = 1
                ' RestoreDirectory puts the process working directory back after the dialog
                ' closes, so browsing here does not change later relative paths.
                .InitialDirectory = My.Settings.User_MYDOCUMENT_FOLDER
                ' The path is rebuilt from two parts. The folder is FileName without SafeFileName
                ' and the separator before it; the name is SafeFileName without its last four
                ' characters. For C:\Work\alpha.ilt: 17 - 9 - 1 = 7 characters give C:\Work, and
                ' alpha.ilt loses four to give alpha, so the result is C:\WORK\ALPHA.MDB. The last
                ' four characters are cut whatever the extension is. On Cancel, TextBox1 keeps its
                ' previous text.
                If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then TextBox1.Text = UCase(Mid(.FileName, 1, Len(.FileName) - Len(.SafeFileName) - 1)) & "\" & UCase(Mid(.SafeFileName, 1, Len(.SafeFileName) - 4)) & ".MDB"
            End With

            'FIX DESIGN erroneo
            ClearNullCell_PARTICELLE()
            ' Each cleanup has its own Try, so a failure in the PARTICELLE pass is reported and
            ' the PROPRIETARI pass still runs afterwards.
            ClearNullCell_PROPRIETARI()

        Catch ex As Exception
            ' Only dialog and path errors reach this Catch, since both cleanup methods handle
            ' their own.
            Me.Cursor = Cursors.Default
            Dim sf As New StackFrame
            Dim CurrentMethod As System.Reflection.MethodBase = sf.GetMethod()
            Dim MsgBoxMessage As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & CurrentMethod.Name & ")"
            MsgBox(MsgBoxMessage, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(MsgBoxMessage)
        End Try
    End Sub

    ''' <summary>
    ''' Copies every row of the table named in ComboBox1 from the source file in TextBox1 into the
    ''' same table of the project file, then reloads the grid from the project database. Only the
    ''' two checks at the top end the method early. Everything after them runs even when the copy
    ''' fails, because the inner Catch reports the error and lets the method continue.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Splits(0) is the grid's first split; its row count minus one is -1 exactly when the grid
        ' shows no rows. The grid holds whatever Load_DataBASE last loaded, which after a
        ' selection change is the table chosen in ComboBox1. So an import goes ahead only into a
        ' table that shows as empty.
        Dim nRow As Integer = C1TrueDBGrid1.Splits(0).Rows.Count - 1

        'controllo se la base dati è vuota
        If nRow <> -1 Then
            ' Returns before any connection is opened or setting is changed, and leaves the cursor
            ' as it was.
            MsgBox("Importazione possibile solo con base dati vuota ...", MsgBoxStyle.Exclamation, "Zaldenix Info")
            Exit Sub
        End If

        'controllo selezione del progetto sorgente
        If String.IsNullOrEmpty(TextBox1.Text) Then
            ' Only an empty box is caught here. A path whose .MDB does not exist passes this check
            ' and fails later at Open inside the inner Try.
            MsgBox("Selezionare il progetto Zaldenix ver.4 per continuare ...", MsgBoxStyle.Exclamation, "Zaldenix Info")
            Exit Sub
        End If

        'attivo il wait cursor
        Cursor = Cursors.WaitCursor
        ' Lets the form draw the wait cursor before the blocking copy begins.
        Application.DoEvents()

        '********************************************
        ' richiamo la connessione al db del sorgente
        My.Settings.TORMEDOR_PRJ_strConn_XREF = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & TextBox1.Text & ";Jet OLEDB:Database Password=<SOURCE_DB_PASSWORD>"

        ' creo la stringa di connessione al db del nuovo db vuoto di progetto
        ' -------------------------------------------------------
        Dim NowDateTime As DateTime = DateTime.Now()
        Dim NowDateString = NowDateTime.ToString("dd/MM/yyyy")

        'creo la query di diversi campi tra vari db di out
        Dim INSERT_STRING As String = Nothing
        ' Each compared name must match an item added in ProDATI_ImportZALDENIX4_Load exactly. Text
        ' that matches no branch leaves INSERT_STRING as Nothing, and ExecuteNonQuery then throws
        ' because the command has no text.
        If ComboBox1.Text = "ZALDENIX_LISTA_PROGETTO" Then

            ' In Access SQL the bracketed prefix names an external database. The statement runs on
            ' the source connection, reads FROM the table of the same name in the source, and
            ' appends the rows into the file at ProjectNAME_FOLDER\ProjectNAME_ACCDB, opened with
            ' the pwd given in the brackets. With no target column list, the selected fields have
            ' to fit the columns of the project table.
            INSERT_STRING = "INSERT INTO [" & My.Settings.ProjectNAME_FOLDER & "\" & My.Settings.ProjectNAME_ACCDB & ";pwd=<PROJECT_DB_PASSWORD>].ZALDENIX_LISTA_PROGETTO " _
                          & "SELECT ZALDENIX_LISTA_PROGETTO.PROGRESSIVO_PROGETTO, ZALDENIX_LISTA_PROGETTO.CODICE_AMMINISTRATIVO, ZALDENIX_LISTA_PROGETTO.SEZIONE, ZALDENIX_LISTA_PROGETTO.FOGLIO, ZALDENIX_LISTA_PROGETTO.NUMERO, ZALDENIX_LISTA_PROGETTO.ELABORATA " _
                          & "FROM ZALDENIX_LISTA_PROGETTO; "

        ElseIf ComboBox1.Text = "2000_CODICI_COMUNI" Then

            ' Table names that start with a digit are bracketed in the column references. The same
            ' build repeats for each 2000_CODICI table below, each copying only the columns it
            ' lists.
            INSERT_STRING = "INSERT INTO [" & My.Settings.ProjectNAME_FOLDER & "\" & My.Settings.ProjectNAME_ACCDB & ";pwd=<PROJECT_DB_PASSWORD>].2000_CODICI_COMUNI  " _
                          & "SELECT [2000_CODICI_COMUNI].CODICE, [2000_CODICI_COMUNI].SEZIONE, [2000_CODICI_COMUNI].CODICE_CATASTALE, [2000_CODICI_COMUNI].COMUNE " _
                          & "FROM 2000_CODICI_COMUNI;"

        ElseIf ComboBox1.Text = "2000_CODICI_DIRITTI" Then

            ' Copies two columns, CODICE and TITOLO.
            INSERT_STRING = "INSERT INTO [" & My.Settings.ProjectNAME_FOLDER & "\" & My.Settings.ProjectNAME_ACCDB & ";pwd=<PROJECT_DB_PASSWORD>].2000_CODICI_DIRITTI  " _
                          & "SELECT [2000_CODICI_DIRITTI].CODICE, [2000_CODICI_DIRITTI].TITOLO " _
                          & "FROM 2000_CODICI_DIRITTI; "

        ElseIf ComboBox1.Text = "2000_CODICI_NOTE_TERRENI" Then

            ' Copies two columns, NOTA and DESCRIZIONE; the 2000_CODICI_NOTE_URBANO branch below
            ' copies the same two.
            INSERT_STRING = "INSERT INTO [" & My.Settings.ProjectNAME_FOLDER & "\" & My.Settings.ProjectNAME_ACCDB & ";pwd=<PROJECT_DB_PASSWORD>].2000_CODICI_NOTE_TERRENI  " _
                          & "SELECT [2000_CODICI_NOTE_TERRENI].NOTA, [2000_CODICI_NOTE_TERRENI].DESCRIZIONE " _
                          & "FROM 2000_CODICI_NOTE_TERRENI; "

        ElseIf ComboBox1.Text = "2000_CODICI_NOTE_URBANO" Then

            INSERT_STRING = "INSERT INTO [" & My.Settings.ProjectNAME_FOLDER & "\" & My.Settings.ProjectNAME_ACCDB & ";pwd=<PROJECT_DB_PASSWORD>].2000_CODICI_NOTE_URBANO  " _
                          & "SELECT [2000_CODICI_NOTE_URBANO].NOTA, [2000_CODICI_NOTE_URBANO].DESCRIZIONE " _
                          & "FROM 2000_CODICI_NOTE_URBANO;"


        ElseIf ComboBox1.Text = "2000_CODICI_PROVINCIA" Then
            ' Copies COMUNE, PROVINCIA and CODICE in that order.
            INSERT_STRING = "INSERT INTO [" & My.Settings.ProjectNAME_FOLDER & "\" & My.Settings.ProjectNAME_ACCDB & ";pwd=<PROJECT_DB_PASSWORD>].2000_CODICI_PROVINCIA  " _
            & "SELECT [2000_CODICI_PROVINCIA].COMUNE, [2000_CODICI_PROVINCIA].PROVINCIA, [2000_CODICI_PROVINCIA].CODICE " _
            & "FROM 2000_CODICI_PROVINCIA; "

            'ok 
        ElseIf ComboBox1.Text = "2000_CODICI_QUALITA" Then

            ' Copies seven columns: the code, the quality name, and five base rates per square
            ' metre for the OCCUPARE, ASSERVIRE, ESPROPRIARE, IND_EXTRA1 and IND_EXTRA2 groups. No
            ' IND_EXTRA3 rate is read from the source.
            INSERT_STRING = "INSERT INTO [" & My.Settings.ProjectNAME_FOLDER & "\" & My.Settings.ProjectNAME_ACCDB & ";pwd=<PROJECT_DB_PASSWORD>].2000_CODICI_QUALITA  " _
                          & "SELECT [2000_CODICI_QUALITA].CODICE, [2000_CODICI_QUALITA].QUALITA, [2000_CODICI_QUALITA].OCCUPARE_INDENNITABASEEUROMQ, [2000_CODICI_QUALITA].ASSERVIRE_INDENNITABASEEUROMQ, [2000_CODICI_QUALITA].ESPROPRIARE_INDENNITABASEEUROMQ, [2000_CODICI_QUALITA].IND_EXTRA1_INDENNITABASEEUROMQ, [2000_CODICI_QUALITA].IND_EXTRA2_INDENNITABASEEUROMQ " _
                          & "FROM 2000_CODICI_QUALITA; "

        ElseIf ComboBox1.Text = "2000_CODICI_RISERVE" Then
            ' Copies two columns, CODICE and RISERVA.
            INSERT_STRING = "INSERT INTO [" & My.Settings.ProjectNAME_FOLDER & "\" & My.Settings.ProjectNAME_ACCDB & ";pwd=<PROJECT_DB_PASSWORD>].2000_CODICI_RISERVE  " _
            & "SELECT [2000_CODICI_RISERVE].CODICE, [2000_CODICI_RISERVE].RISERVA " _
            & "FROM 2000_CODICI_RISERVE; "

            'ok
        ElseIf ComboBox1.Text = "2000_CODICI_TOPONIMI" Then

            ' Copies two columns, CODICE and TOPONIMO.
            INSERT_STRING = "INSERT INTO [" & My.Settings.ProjectNAME_FOLDER & "\" & My.Settings.ProjectNAME_ACCDB & ";pwd=<PROJECT_DB_PASSWORD>].2000_CODICI_TOPONIMI  " _
                          & "SELECT [2000_CODICI_TOPONIMI].CODICE, [2000_CODICI_TOPONIMI].TOPONIMO " _
                          & "FROM 2000_CODICI_TOPONIMI; "

            'ok
        ElseIf ComboBox1.Text = "ZALDENIX_CATEGORIE_COLTIVATORI" Then
            ' Copies two columns, CODICE and TITOLO, the same names as in 2000_CODICI_DIRITTI.
            INSERT_STRING = "INSERT INTO [" & My.Settings.ProjectNAME_FOLDER & "\" & My.Settings.ProjectNAME_ACCDB & ";pwd=<PROJECT_DB_PASSWORD>].ZALDENIX_CATEGORIE_COLTIVATORI  " _
                           & "SELECT ZALDENIX_CATEGORIE_COLTIVATORI.CODICE, ZALDENIX_CATEGORIE_COLTIVATORI.TITOLO " _
                           & "FROM ZALDENIX_CATEGORIE_COLTIVATORI; "

            'ok 
        ElseIf ComboBox1.Text = "ZALDENIX_DATI_INDIRIZZI" Then
            ' Copies twelve columns: the extraction date, tax code, name, three birth fields and
            ' six residence fields. INDIRIZZI_ANAGRAFE_TRIBUTARIA and INDIRIZZI_TERZI below use
            ' the same names in a different order.
            INSERT_STRING = "INSERT INTO [" & My.Settings.ProjectNAME_FOLDER & "\" & My.Settings.ProjectNAME_ACCDB & ";pwd=<PROJECT_DB_PASSWORD>].ZALDENIX_DATI_INDIRIZZI  " _
            & "SELECT ZALDENIX_DATI_INDIRIZZI.DATA_ESTRAZIONEDATI, ZALDENIX_DATI_INDIRIZZI.CODICE_FISCALE, ZALDENIX_DATI_INDIRIZZI.COGNOMENOME_RAGIONESOCIALE, ZALDENIX_DATI_INDIRIZZI.LUOGO_DI_NASCITA, ZALDENIX_DATI_INDIRIZZI.DATA_DI_NASCITA, ZALDENIX_DATI_INDIRIZZI.PROVINCIA_DI_NASCITA, ZALDENIX_DATI_INDIRIZZI.INDIRIZZO_DI_RESIDENZA, " _
            & " ZALDENIX_DATI_INDIRIZZI.CIVICO_DI_RESIDENZA, ZALDENIX_DATI_INDIRIZZI.CAP_RESIDENZA, ZALDENIX_DATI_INDIRIZZI.LOCALITA_DI_RESIDENZA, ZALDENIX_DATI_INDIRIZZI.COMUNE_DI_RESIDENZA, " _
            & " ZALDENIX_DATI_INDIRIZZI.PROVINCIA_DI_RESIDENZA " _
            & "FROM ZALDENIX_DATI_INDIRIZZI; "

        ElseIf ComboBox1.Text = "ZALDENIX_DATI_PARTICELLE" Then

            ' This branch names the target columns because some source names differ. ETTARI, ARE
            ' and CENTIARE go into SUP_ETTARI, SUP_ARE and SUP_CENTIARE. The fields
            ' [REDDITO-DOMINICALE_EURO] and [REDDITO-AGRARIO_EURO], bracketed because of the
            ' hyphen, go into the underscore columns. Pairing is by position: the 15th target,
            ' SUP_ETTARI, takes the 15th selected field, ETTARI. Adding or moving a column means
            ' editing both lists at the same place. Project columns left out, such as the
            ' IND_EXTRA3 group, get the table default, or Null when none is set.
            INSERT_STRING = "INSERT INTO [" & My.Settings.ProjectNAME_FOLDER & "\" & My.Settings.ProjectNAME_ACCDB & ";pwd=<PROJECT_DB_PASSWORD>].ZALDENIX_DATI_PARTICELLE ( DATA_ESTRAZIONEDATI_UTE, CODICE_AMMINISTRATIVO, SEZIONE, IDENTIFICATIVO_IMMOBILE, TIPO_IMMOBILE, PROGRESSIVO, TIPO_RECORD, FOGLIO, NUMERO, DENOMINATORE, SUBALTERNO, " _
                & " EDIFICIALITA, QUALITA, CLASSE, SUP_ETTARI, SUP_ARE, SUP_CENTIARE, FLAG_REDDITO, FLAG_PORZIONE, FLAG_DEDUZIONI, REDDITO_DOMINICALE_EURO, REDDITO_AGRARIO_EURO, PARTITA, " _
                & " ANNOTAZIONE, OCCUPARE_LUNGHEZZA, OCCUPARE_LARGHEZZA, OCCUPARE_SUPERFICIE, OCCUPARE_INDENNITAEUROMQ, OCCUPARE_INDENNITA, OCCUPARE_MAGGIORAZIONIPERC, OCCUPARE_TOTINDENNITA, " _
                & " OCCUPARE_ACCETTAZIONE, ASSERVIRE_LUNGHEZZA, ASSERVIRE_LARGHEZZA, ASSERVIRE_SUPERFICIE, ASSERVIRE_INDENNITAEUROMQ, ASSERVIRE_INDENNITA, ASSERVIRE_MAGGIORAZIONIPERC, " _
                & " ASSERVIRE_TOTINDENNITA, ASSERVIRE_ACCETTAZIONE, ESPROPRIARE_LUNGHEZZA, ESPROPRIARE_LARGHEZZA, ESPROPRIARE_SUPERFICIE, ESPROPRIARE_INDENNITAEUROMQ, ESPROPRIARE_INDENNITA, " _
                & " ESPROPRIARE_MAGGIORAZIONIPERC, ESPROPRIARE_TOTINDENNITA, ESPROPRIARE_ACCETTAZIONE, NOTE_GENERICHE_CON, DATA_CONVOCAZIONE, ORA_CONVOCAZIONE, TECNICO_CONVOCAZIONE, " _
                & " ESTRATTO_MAPPA_X, ESTRATTO_MAPPA_Y, INDENNITA_SUPPLEMENTARE, IND_EXTRA1_LUNGHEZZA, IND_EXTRA1_LARGHEZZA, IND_EXTRA1_SUPERFICIE, IND_EXTRA1_INDENNITAEUROMQ, " _
                & " IND_EXTRA1_INDENNITA, IND_EXTRA1_MAGGIORAZIONIPERC, IND_EXTRA1_TOTINDENNITA, IND_EXTRA1_ACCETTAZIONE, IND_EXTRA2_LUNGHEZZA, IND_EXTRA2_LARGHEZZA, IND_EXTRA2_SUPERFICIE, " _
                & " IND_EXTRA2_INDENNITAEUROMQ, IND_EXTRA2_INDENNITA, IND_EXTRA2_MAGGIORAZIONIPERC, IND_EXTRA2_TOTINDENNITA, IND_EXTRA2_ACCETTAZIONE, ACCETTAZIONE_IND_GLOBALE, DITTA_IN_VARIAZIONE ) " _
                & " SELECT ZALDENIX_DATI_PARTICELLE.DATA_ESTRAZIONEDATI_UTE, ZALDENIX_DATI_PARTICELLE.CODICE_AMMINISTRATIVO, ZALDENIX_DATI_PARTICELLE.SEZIONE, ZALDENIX_DATI_PARTICELLE.IDENTIFICATIVO_IMMOBILE, " _
                & " ZALDENIX_DATI_PARTICELLE.TIPO_IMMOBILE, ZALDENIX_DATI_PARTICELLE.PROGRESSIVO, ZALDENIX_DATI_PARTICELLE.TIPO_RECORD, ZALDENIX_DATI_PARTICELLE.FOGLIO, ZALDENIX_DATI_PARTICELLE.NUMERO, " _
                & " ZALDENIX_DATI_PARTICELLE.DENOMINATORE, ZALDENIX_DATI_PARTICELLE.SUBALTERNO, ZALDENIX_DATI_PARTICELLE.EDIFICIALITA, ZALDENIX_DATI_PARTICELLE.QUALITA, ZALDENIX_DATI_PARTICELLE.CLASSE, " _
                & " ZALDENIX_DATI_PARTICELLE.ETTARI, ZALDENIX_DATI_PARTICELLE.ARE, ZALDENIX_DATI_PARTICELLE.CENTIARE, ZALDENIX_DATI_PARTICELLE.FLAG_REDDITO, ZALDENIX_DATI_PARTICELLE.FLAG_PORZIONE, " _
                & " ZALDENIX_DATI_PARTICELLE.FLAG_DEDUZIONI, ZALDENIX_DATI_PARTICELLE.[REDDITO-DOMINICALE_EURO], ZALDENIX_DATI_PARTICELLE.[REDDITO-AGRARIO_EURO], ZALDENIX_DATI_PARTICELLE.PARTITA, " _
                & " ZALDENIX_DATI_PARTICELLE.ANNOTAZIONE, ZALDENIX_DATI_PARTICELLE.OCCUPARE_LUNGHEZZA, ZALDENIX_DATI_PARTICELLE.OCCUPARE_LARGHEZZA, ZALDENIX_DATI_PARTICELLE.OCCUPARE_SUPERFICIE, " _
                & " ZALDENIX_DATI_PARTICELLE.OCCUPARE_INDENNITAEUROMQ, ZALDENIX_DATI_PARTICELLE.OCCUPARE_INDENNITA, ZALDENIX_DATI_PARTICELLE.OCCUPARE_MAGGIORAZIONIPERC, ZALDENIX_DATI_PARTICELLE.OCCUPARE_TOTINDENNITA, " _
                & " ZALDENIX_DATI_PARTICELLE.OCCUPARE_ACCETTAZIONE, ZALDENIX_DATI_PARTICELLE.ASSERVIRE_LUNGHEZZA, ZALDENIX_DATI_PARTICELLE.ASSERVIRE_LARGHEZZA, ZALDENIX_DATI_PARTICELLE.ASSERVIRE_SUPERFICIE, " _
                & " ZALDENIX_DATI_PARTICELLE.ASSERVIRE_INDENNITAEUROMQ, ZALDENIX_DATI_PARTICELLE.ASSERVIRE_INDENNITA, ZALDENIX_DATI_PARTICELLE.ASSERVIRE_MAGGIORAZIONIPERC, ZALDENIX_DATI_PARTICELLE.ASSERVIRE_TOTINDENNITA, " _
                & " ZALDENIX_DATI_PARTICELLE.ASSERVIRE_ACCETTAZIONE, ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_LUNGHEZZA, ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_LARGHEZZA, ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_SUPERFICIE, " _
                & " ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_INDENNITAEUROMQ, ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_INDENNITA, ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_MAGGIORAZIONIPERC, ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_TOTINDENNITA, " _
                & " ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_ACCETTAZIONE, ZALDENIX_DATI_PARTICELLE.NOTE_GENERICHE_CON, ZALDENIX_DATI_PARTICELLE.DATA_CONVOCAZIONE, ZALDENIX_DATI_PARTICELLE.ORA_CONVOCAZIONE, " _
                & " ZALDENIX_DATI_PARTICELLE.TECNICO_CONVOCAZIONE, ZALDENIX_DATI_PARTICELLE.ESTRATTO_MAPPA_X, ZALDENIX_DATI_PARTICELLE.ESTRATTO_MAPPA_Y, ZALDENIX_DATI_PARTICELLE.INDENNITA_SUPPLEMENTARE, " _
                & " ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_LUNGHEZZA, ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_LARGHEZZA, ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_SUPERFICIE, ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_INDENNITAEUROMQ, " _
                & " ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_INDENNITA, ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_MAGGIORAZIONIPERC, ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_TOTINDENNITA, ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_ACCETTAZIONE, " _
                & " ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_LUNGHEZZA, ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_LARGHEZZA, ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_SUPERFICIE, ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_INDENNITAEUROMQ, " _
                & " ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_INDENNITA, ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_MAGGIORAZIONIPERC, ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_TOTINDENNITA, ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_ACCETTAZIONE, " _
                & " ZALDENIX_DATI_PARTICELLE.ACCETTAZIONE_IND_GLOBALE, ZALDENIX_DATI_PARTICELLE.DITTA_IN_VARIAZIONE " _
                & "FROM ZALDENIX_DATI_PARTICELLE; "

        ElseIf ComboBox1.Text = "ZALDENIX_DATI_PARTICELLE_DEDUZIONI" Then
            ' Copies the seven identifying columns it shares with ZALDENIX_DATI_PARTICELLE, from
            ' DATA_ESTRAZIONEDATI_UTE to TIPO_RECORD, plus SIMBOLO_DEDUZIONE.
            INSERT_STRING = "INSERT INTO [" & My.Settings.ProjectNAME_FOLDER & "\" & My.Settings.ProjectNAME_ACCDB & ";pwd=<PROJECT_DB_PASSWORD>].ZALDENIX_DATI_PARTICELLE_DEDUZIONI " _
            & "SELECT ZALDENIX_DATI_PARTICELLE_DEDUZIONI.DATA_ESTRAZIONEDATI_UTE, ZALDENIX_DATI_PARTICELLE_DEDUZIONI.CODICE_AMMINISTRATIVO, ZALDENIX_DATI_PARTICELLE_DEDUZIONI.SEZIONE, ZALDENIX_DATI_PARTICELLE_DEDUZIONI.IDENTIFICATIVO_IMMOBILE, ZALDENIX_DATI_PARTICELLE_DEDUZIONI.TIPO_IMMOBILE, ZALDENIX_DATI_PARTICELLE_DEDUZIONI.PROGRESSIVO, ZALDENIX_DATI_PARTICELLE_DEDUZIONI.TIPO_RECORD, ZALDENIX_DATI_PARTICELLE_DEDUZIONI.SIMBOLO_DEDUZIONE " _
            & "FROM ZALDENIX_DATI_PARTICELLE_DEDUZIONI; "

        ElseIf ComboBox1.Text = "ZALDENIX_DATI_PARTICELLE_PORZIONI" Then
            ' Names its thirteen target columns for the same renaming as the particle table:
            ' source ETTARI, ARE and CENTIARE, the last three selected fields, fill SUP_ETTARI,
            ' SUP_ARE and SUP_CENTIARE by position.
            INSERT_STRING = "INSERT INTO [" & My.Settings.ProjectNAME_FOLDER & "\" & My.Settings.ProjectNAME_ACCDB & ";pwd=<PROJECT_DB_PASSWORD>].ZALDENIX_DATI_PARTICELLE_PORZIONI ( DATA_ESTRAZIONEDATI_UTE, CODICE_AMMINISTRATIVO, SEZIONE, IDENTIFICATIVO_IMMOBILE, TIPO_IMMOBILE, PROGRESSIVO, TIPO_RECORD, IDENTIFICATIVO_PORZIONE, QUALITA, CLASSE, SUP_ETTARI, SUP_ARE, SUP_CENTIARE ) " _
            & "SELECT ZALDENIX_DATI_PARTICELLE_PORZIONI.DATA_ESTRAZIONEDATI_UTE, ZALDENIX_DATI_PARTICELLE_PORZIONI.CODICE_AMMINISTRATIVO, ZALDENIX_DATI_PARTICELLE_PORZIONI.SEZIONE, ZALDENIX_DATI_PARTICELLE_PORZIONI.IDENTIFICATIVO_IMMOBILE, ZALDENIX_DATI_PARTICELLE_PORZIONI.TIPO_IMMOBILE, ZALDENIX_DATI_PARTICELLE_PORZIONI.PROGRESSIVO, ZALDENIX_DATI_PARTICELLE_PORZIONI.TIPO_RECORD, " _
            & " ZALDENIX_DATI_PARTICELLE_PORZIONI.IDENTIFICATIVO_PORZIONE, ZALDENIX_DATI_PARTICELLE_PORZIONI.QUALITA, ZALDENIX_DATI_PARTICELLE_PORZIONI.CLASSE, ZALDENIX_DATI_PARTICELLE_PORZIONI.ETTARI, " _
            & " ZALDENIX_DATI_PARTICELLE_PORZIONI.ARE, ZALDENIX_DATI_PARTICELLE_PORZIONI.CENTIARE " _
            & "FROM ZALDENIX_DATI_PARTICELLE_PORZIONI; "

        ElseIf ComboBox1.Text = "ZALDENIX_DATI_PARTICELLE_RISERVE" Then
            ' Copies the same seven identifying columns as the deductions table, plus
            ' CODICE_RISERVA and PARTITA_ISCRIZIONE_RISERVA.
            INSERT_STRING = "INSERT INTO [" & My.Settings.ProjectNAME_FOLDER & "\" & My.Settings.ProjectNAME_ACCDB & ";pwd=<PROJECT_DB_PASSWORD>].ZALDENIX_DATI_PARTICELLE_RISERVE " _
            & "SELECT ZALDENIX_DATI_PARTICELLE_RISERVE.DATA_ESTRAZIONEDATI_UTE, ZALDENIX_DATI_PARTICELLE_RISERVE.CODICE_AMMINISTRATIVO, ZALDENIX_DATI_PARTICELLE_RISERVE.SEZIONE, ZALDENIX_DATI_PARTICELLE_RISERVE.IDENTIFICATIVO_IMMOBILE, ZALDENIX_DATI_PARTICELLE_RISERVE.TIPO_IMMOBILE, ZALDENIX_DATI_PARTICELLE_RISERVE.PROGRESSIVO, " _
            & " ZALDENIX_DATI_PARTICELLE_RISERVE.TIPO_RECORD, ZALDENIX_DATI_PARTICELLE_RISERVE.CODICE_RISERVA, ZALDENIX_DATI_PARTICELLE_RISERVE.PARTITA_ISCRIZIONE_RISERVA " _
            & "FROM ZALDENIX_DATI_PARTICELLE_RISERVE; "

        ElseIf ComboBox1.Text = "ZALDENIX_DATI_PROPRIETARI" Then
            ' No target list here. The selected fields do not include IND_EXTRA1, IND_EXTRA2 or
            ' IND_EXTRA3 _MAGGIORAZIONIPERC, the columns that ClearNullCell_PROPRIETARI sets to
            ' '0' where Null.
            INSERT_STRING = "INSERT INTO [" & My.Settings.ProjectNAME_FOLDER & "\" & My.Settings.ProjectNAME_ACCDB & ";pwd=<PROJECT_DB_PASSWORD>].ZALDENIX_DATI_PROPRIETARI " _
            & "SELECT ZALDENIX_DATI_PROPRIETARI.IDENTIFICATIVO_IMMOBILE, ZALDENIX_DATI_PROPRIETARI.TIPO_IMMOBILE, ZALDENIX_DATI_PROPRIETARI.CODICE_DIRITTO, " _
            & " ZALDENIX_DATI_PROPRIETARI.CODICE_COLTIVATORI, ZALDENIX_DATI_PROPRIETARI.TITOLO_NON_CODIFICATO, ZALDENIX_DATI_PROPRIETARI.QUOTA_NUMERATORE, " _
            & " ZALDENIX_DATI_PROPRIETARI.QUOTA_DENOMINATORE, ZALDENIX_DATI_PROPRIETARI.REGIME, ZALDENIX_DATI_PROPRIETARI.SOGGETTO_DI_RIFERIMENTO, " _
            & " ZALDENIX_DATI_PROPRIETARI.PARTITA, ZALDENIX_DATI_PROPRIETARI.DATA_ESTRAZIONEDATI_UTE, ZALDENIX_DATI_PROPRIETARI.CODICE_AMMINISTRATIVO, " _
            & " ZALDENIX_DATI_PROPRIETARI.SEZIONE, ZALDENIX_DATI_PROPRIETARI.IDENTIFICATIVO_SOGGETTO, ZALDENIX_DATI_PROPRIETARI.TIPO_SOGGETTO, " _
            & " ZALDENIX_DATI_PROPRIETARI.COGNOME_RAGIONESOCIALE, ZALDENIX_DATI_PROPRIETARI.NOME, ZALDENIX_DATI_PROPRIETARI.SESSO, " _
            & " ZALDENIX_DATI_PROPRIETARI.DATA_DI_NASCITA, ZALDENIX_DATI_PROPRIETARI.LUOGO_DI_NASCITA, ZALDENIX_DATI_PROPRIETARI.SEDE, " _
            & " ZALDENIX_DATI_PROPRIETARI.CODICE_FISCALE, ZALDENIX_DATI_PROPRIETARI.INDICAZIONI_SUPPLEMENTARI, ZALDENIX_DATI_PROPRIETARI.OCCUPARE_MAGGIORAZIONIPERC, " _
            & " ZALDENIX_DATI_PROPRIETARI.OCCUPARE_ACCETTAZIONE, ZALDENIX_DATI_PROPRIETARI.ASSERVIRE_MAGGIORAZIONIPERC, ZALDENIX_DATI_PROPRIETARI.ASSERVIRE_ACCETTAZIONE, " _
            & " ZALDENIX_DATI_PROPRIETARI.ESPROPRIARE_MAGGIORAZIONIPERC, ZALDENIX_DATI_PROPRIETARI.ESPROPRIARE_ACCETTAZIONE, ZALDENIX_DATI_PROPRIETARI.NOTE_GENERICHE_CON, " _
            & " ZALDENIX_DATI_PROPRIETARI.COD_RA, ZALDENIX_DATI_PROPRIETARI.INVIO_DOC_1, ZALDENIX_DATI_PROPRIETARI.ACCETTAZIONE_IND_GLOBALE, ZALDENIX_DATI_PROPRIETARI.ID_DITTA, " _
            & " ZALDENIX_DATI_PROPRIETARI.PROG_MOD69_AGENZIAENTRATE " _
            & "FROM ZALDENIX_DATI_PROPRIETARI; "

            'ok
        ElseIf ComboBox1.Text = "ZALDENIX_TECNICI" Then
            ' Copies two columns, TECNICO and ENTE.
            INSERT_STRING = "INSERT INTO [" & My.Settings.ProjectNAME_FOLDER & "\" & My.Settings.ProjectNAME_ACCDB & ";pwd=<PROJECT_DB_PASSWORD>].ZALDENIX_TECNICI " _
            & "SELECT ZALDENIX_TECNICI.TECNICO, ZALDENIX_TECNICI.ENTE " _
            & "FROM ZALDENIX_TECNICI; "

            'ok 
        ElseIf ComboBox1.Text = "INDIRIZZI_ANAGRAFE_TRIBUTARIA" Then
            ' Copies the same twelve field names as ZALDENIX_DATI_INDIRIZZI, in a different order.
            INSERT_STRING = "INSERT INTO [" & My.Settings.ProjectNAME_FOLDER & "\" & My.Settings.ProjectNAME_ACCDB & ";pwd=<PROJECT_DB_PASSWORD>].INDIRIZZI_ANAGRAFE_TRIBUTARIA " _
            & "SELECT INDIRIZZI_ANAGRAFE_TRIBUTARIA.DATA_ESTRAZIONEDATI, INDIRIZZI_ANAGRAFE_TRIBUTARIA.CODICE_FISCALE, INDIRIZZI_ANAGRAFE_TRIBUTARIA.COGNOMENOME_RAGIONESOCIALE, " _
            & " INDIRIZZI_ANAGRAFE_TRIBUTARIA.DATA_DI_NASCITA, INDIRIZZI_ANAGRAFE_TRIBUTARIA.LUOGO_DI_NASCITA, INDIRIZZI_ANAGRAFE_TRIBUTARIA.PROVINCIA_DI_NASCITA, " _
            & " INDIRIZZI_ANAGRAFE_TRIBUTARIA.COMUNE_DI_RESIDENZA, INDIRIZZI_ANAGRAFE_TRIBUTARIA.LOCALITA_DI_RESIDENZA, INDIRIZZI_ANAGRAFE_TRIBUTARIA.PROVINCIA_DI_RESIDENZA, " _
            & " INDIRIZZI_ANAGRAFE_TRIBUTARIA.INDIRIZZO_DI_RESIDENZA, INDIRIZZI_ANAGRAFE_TRIBUTARIA.CIVICO_DI_RESIDENZA, INDIRIZZI_ANAGRAFE_TRIBUTARIA.CAP_RESIDENZA " _
            & "FROM INDIRIZZI_ANAGRAFE_TRIBUTARIA; "

        ElseIf ComboBox1.Text = "INDIRIZZI_TERZI" Then
            ' Same twelve fields and the same order as INDIRIZZI_ANAGRAFE_TRIBUTARIA.
            INSERT_STRING = "INSERT INTO [" & My.Settings.ProjectNAME_FOLDER & "\" & My.Settings.ProjectNAME_ACCDB & ";pwd=<PROJECT_DB_PASSWORD>].INDIRIZZI_TERZI " _
            & "SELECT INDIRIZZI_TERZI.DATA_ESTRAZIONEDATI, INDIRIZZI_TERZI.CODICE_FISCALE, INDIRIZZI_TERZI.COGNOMENOME_RAGIONESOCIALE, INDIRIZZI_TERZI.DATA_DI_NASCITA, " _
            & " INDIRIZZI_TERZI.LUOGO_DI_NASCITA, INDIRIZZI_TERZI.PROVINCIA_DI_NASCITA, INDIRIZZI_TERZI.COMUNE_DI_RESIDENZA, INDIRIZZI_TERZI.LOCALITA_DI_RESIDENZA, " _
            & " INDIRIZZI_TERZI.PROVINCIA_DI_RESIDENZA, INDIRIZZI_TERZI.INDIRIZZO_DI_RESIDENZA, INDIRIZZI_TERZI.CIVICO_DI_RESIDENZA, INDIRIZZI_TERZI.CAP_RESIDENZA " _
            & "FROM INDIRIZZI_TERZI; "

        End If

        'inserisco i dati del progetto cloud generato e il progetto sorgente
        Dim TORMEDOR_connection As New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn_XREF)

        ' A missing or locked source file, a wrong password or a failing insert is reported
        ' here, and the grid reload below still runs.
        Try
            ' Opens the source file only; the project file is reached inside the statement through
            ' its bracketed reference.
            TORMEDOR_connection.Open()

            Dim INSERT_command As New OleDbCommand(INSERT_STRING, TORMEDOR_connection)
            ' The returned count of appended rows is not read, so copying from an empty source
            ' table raises no message and simply leaves the target empty.
            INSERT_command.ExecuteNonQuery()

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim sf As New StackFrame
            Dim CurrentMethod As System.Reflection.MethodBase = sf.GetMethod()
            Dim MsgBoxMessage As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & CurrentMethod.Name & ")"
            MsgBox(MsgBoxMessage, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(MsgBoxMessage)
        Finally
            ' Runs on every path. Close is allowed on a connection whose Open never succeeded.
            TORMEDOR_connection.Close()
        End Try

        'carico la griglia con il db di progetto cloud appena creato per avere
        'il feedback 
        Dim QRY_STRING As String = "SELECT * FROM " & ComboBox1.Text
        ' Load_DataBASE reads through TORMEDOR_PRJ_strConn, so the grid now shows the copied rows
        ' in the project file. From now on the empty check refuses another import of this table
        ' until Button4_Click clears it.
        Load_DataBASE(QRY_STRING, ComboBox1.Text)

        ' controlli visivi nel repainting del form
        ComboBox1.Focus()
        ' Reached both after a successful copy and after a reported failure, since the inner Catch
        ' does not leave the method.
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Closes the form without calling Update_DataBASE, so grid edits not yet written are not saved
    ''' on this path.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Deletes every row of the selected table in the project file and reloads the grid. The grid
    ''' then shows no rows, so Button2_Click accepts an import into that table again. This method
    ''' asks for no confirmation before deleting.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Try
            'solo tabelle presenti nella lista
            If Not ComboBox1.Items.Contains(ComboBox1.Text) Then Exit Sub

            ' The Contains check above limits the table name to the entries added in
            ' ProDATI_ImportZALDENIX4_Load. Text typed into the combo that matches none of them
            ' ends the method without a message.
            Dim DELETE_STRING As String = Nothing
            ' This builds its own connection to the project file from ProjectNAME_FOLDER and
            ' ProjectNAME_ACCDB. The reload below reads through TORMEDOR_PRJ_strConn, so the grid
            ' shows the deletion only when both name the same file.
            Dim TORMEDOR_connection_strTXT As String = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & My.Settings.ProjectNAME_FOLDER & "\" & My.Settings.ProjectNAME_ACCDB & ";Jet OLEDB:Database Password=" & My.Settings.ProjectNAME_ACCDB_PASS

            ' DELETE * FROM is Access SQL syntax, and with no WHERE clause it removes all rows.
            ' Example: ComboBox1.Text ZALDENIX_TECNICI gives "DELETE * FROM ZALDENIX_TECNICI".
            DELETE_STRING = "DELETE * FROM " & ComboBox1.Text

            Dim TORMEDOR_connection As New OleDbConnection(TORMEDOR_connection_strTXT)

            TORMEDOR_connection.Open()

            Dim DELETE_command As New OleDbCommand(DELETE_STRING, TORMEDOR_connection)
            ' Any failure here, such as a table missing from the project file, goes to the Catch,
            ' and the grid keeps its previous contents.
            DELETE_command.ExecuteNonQuery()

            ' Closed before the reload, so Load_DataBASE opens its own connection to the project
            ' file while this one no longer holds it.
            TORMEDOR_connection.Close()

            'carico la griglia
            Dim QRY_STRING As String = "SELECT * FROM " & ComboBox1.Text
            ' A successful reload shows an empty grid, which is what the empty check in
            ' Button2_Click tests.
            Load_DataBASE(QRY_STRING, ComboBox1.Text)

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim sf As New StackFrame
            Dim CurrentMethod As System.Reflection.MethodBase = sf.GetMethod()
            Dim MsgBoxMessage As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & CurrentMethod.Name & ")"
            MsgBox(MsgBoxMessage, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(MsgBoxMessage)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the table list, selects the first entry and loads it into the grid. This list is the
    ''' only set of names that Button4_Click accepts and that Button2_Click compares against.
    ''' </summary>
    Private Sub ProDATI_ImportZALDENIX4_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Lets the form finish drawing before the wait cursor appears and the first load
            ' blocks it.
            Application.DoEvents()
            Cursor = Cursors.WaitCursor

            'inizializzo il datasource della griglia...
            C1TrueDBGrid1.DataSource = BindingSource1

            'carico la combo dei db 
            'carico la lista delle tabelle db disponibili nella combo
            ComboBox1.Items.Clear()
            ' Each name must match the table name in both databases and the branch text in
            ' Button2_Click. The order here is the dropdown order, and index 0 is the first table
            ' shown.
            ComboBox1.Items.Add("ZALDENIX_LISTA_PROGETTO")
            ComboBox1.Items.Add("2000_CODICI_COMUNI")
            ComboBox1.Items.Add("2000_CODICI_DIRITTI")
            ComboBox1.Items.Add("2000_CODICI_NOTE_TERRENI")
            ComboBox1.Items.Add("2000_CODICI_NOTE_URBANO")
            ComboBox1.Items.Add("2000_CODICI_PROVINCIA")
            ComboBox1.Items.Add("2000_CODICI_QUALITA")
            ComboBox1.Items.Add("2000_CODICI_RISERVE")
            ComboBox1.Items.Add("2000_CODICI_TOPONIMI")
            ComboBox1.Items.Add("ZALDENIX_CATEGORIE_COLTIVATORI")
            ComboBox1.Items.Add("ZALDENIX_DATI_INDIRIZZI")
            ComboBox1.Items.Add("ZALDENIX_DATI_PARTICELLE")
            ComboBox1.Items.Add("ZALDENIX_DATI_PARTICELLE_DEDUZIONI")
            ComboBox1.Items.Add("ZALDENIX_DATI_PARTICELLE_PORZIONI")
            ComboBox1.Items.Add("ZALDENIX_DATI_PARTICELLE_RISERVE")
            ComboBox1.Items.Add("ZALDENIX_DATI_PROPRIETARI")
            ComboBox1.Items.Add("ZALDENIX_TECNICI")
            ComboBox1.Items.Add("INDIRIZZI_ANAGRAFE_TRIBUTARIA")
            ComboBox1.Items.Add("INDIRIZZI_TERZI")
            ' After Clear the index is -1, so setting it to 0 raises SelectedIndexChanged. That
            ' handler already loads ZALDENIX_LISTA_PROGETTO into the grid, and the call below
            ' loads the same table a second time.
            ComboBox1.SelectedIndex = 0

            Dim QRY_STRING As String = "SELECT * FROM " & ComboBox1.Text
            Load_DataBASE(QRY_STRING, ComboBox1.Text)

            ' The grid draws with its own style settings instead of a preset theme.
            C1TrueDBGrid1.VisualStyle = C1.Win.C1TrueDBGrid.VisualStyle.Custom

            ' Reached only when both loads returned; the Catch restores the cursor otherwise.
            Cursor = Cursors.Default

        Catch ex As Exception
            Cursor = Cursors.Default
            Dim sf As New StackFrame
            Dim CurrentMethod As System.Reflection.MethodBase = sf.GetMethod()
            Dim MsgBoxMessage As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & CurrentMethod.Name & ")"
            MsgBox(MsgBoxMessage, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(MsgBoxMessage)
        End Try
    End Sub

    ''' <summary>
    ''' Sets each listed column of ZALDENIX_DATI_PROPRIETARI to '0', but only where it is Null. Values
    ''' already present stay, so running this again changes nothing. Each UPDATE opens its own
    ''' connection and commits alone, with no transaction. The first statement that fails ends the
    ''' method: columns handled before it stay changed, and those after it keep their nulls.
    ''' </summary>
    Private Sub ClearNullCell_PROPRIETARI()
        ' Declared outside the Try so the Catch can close whichever connection was open when a
        ' statement failed.
        Dim TORMEDOR_connection As OleDbConnection = Nothing
        Try

            'PROP 56
            'ZALDENIX_DATI_PROPRIETARI.OCCUPARE_MAGGIORAZIONIPERC
            'ZALDENIX_DATI_PROPRIETARI.ASSERVIRE_MAGGIORAZIONIPERC
            'ZALDENIX_DATI_PROPRIETARI.ESPROPRIARE_MAGGIORAZIONIPERC
            'ZALDENIX_DATI_PROPRIETARI.IND_EXTRA1_MAGGIORAZIONIPERC
            'ZALDENIX_DATI_PROPRIETARI.IND_EXTRA2_MAGGIORAZIONIPERC
            'ZALDENIX_DATI_PROPRIETARI.IND_EXTRA3_MAGGIORAZIONIPERC
            'ZALDENIX_DATI_PROPRIETARI.COD_RA
            'ZALDENIX_DATI_PROPRIETARI.PROG_MOD69_AGENZIAENTRATE

            Cursor = Cursors.WaitCursor

            ' Eight statements follow, in the order OCCUPARE, ASSERVIRE, ESPROPRIARE, IND_EXTRA1,
            ' IND_EXTRA2, IND_EXTRA3, COD_RA and PROG_MOD69_AGENZIAENTRATE. Each pairs SET column
            ' = '0' with WHERE column Is Null, so a row holding 5 keeps 5 and a Null becomes '0'.
            Dim UPDATE_STRING As String = Nothing

            'OCCUPARE_MAGGIORAZIONIPERC 
            UPDATE_STRING = "UPDATE ZALDENIX_DATI_PROPRIETARI SET ZALDENIX_DATI_PROPRIETARI.OCCUPARE_MAGGIORAZIONIPERC = '0' " _
                          & "WHERE (((ZALDENIX_DATI_PROPRIETARI.OCCUPARE_MAGGIORAZIONIPERC) Is Null));"

            ' Uses TORMEDOR_PRJ_strConn, the same string Load_DataBASE reads through, so these
            ' updates change the database the grid shows. Each statement gets its own new
            ' connection.
            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            Dim UPDATE_command As New OleDbCommand(UPDATE_STRING, TORMEDOR_connection)
            ' The count of changed rows is ignored. A table with no Null in this column, or with
            ' no rows at all, changes nothing and raises no error.
            UPDATE_command.ExecuteNonQuery()
            ' Closed before the variable is reassigned below; otherwise the reference to this open
            ' connection would be lost and the Catch could no longer close it.
            TORMEDOR_connection.Close()

            'ASSERVIRE_MAGGIORAZIONIPERC 
            UPDATE_STRING = "UPDATE ZALDENIX_DATI_PROPRIETARI SET ZALDENIX_DATI_PROPRIETARI.ASSERVIRE_MAGGIORAZIONIPERC = '0' " _
                          & "WHERE (((ZALDENIX_DATI_PROPRIETARI.ASSERVIRE_MAGGIORAZIONIPERC) Is Null));"

            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            ' The command variable is reused, but each time it gets a new command bound to the
            ' newly opened connection.
            UPDATE_command = New OleDbCommand(UPDATE_STRING, TORMEDOR_connection)
            UPDATE_command.ExecuteNonQuery()
            TORMEDOR_connection.Close()

            'ESPROPRIARE_MAGGIORAZIONIPERC 
            UPDATE_STRING = "UPDATE ZALDENIX_DATI_PROPRIETARI SET ZALDENIX_DATI_PROPRIETARI.ESPROPRIARE_MAGGIORAZIONIPERC = '0' " _
                          & "WHERE (((ZALDENIX_DATI_PROPRIETARI.ESPROPRIARE_MAGGIORAZIONIPERC) Is Null));"

            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            UPDATE_command = New OleDbCommand(UPDATE_STRING, TORMEDOR_connection)
            UPDATE_command.ExecuteNonQuery()
            TORMEDOR_connection.Close()

            'IND_EXTRA1_MAGGIORAZIONIPERC
            UPDATE_STRING = "UPDATE ZALDENIX_DATI_PROPRIETARI SET ZALDENIX_DATI_PROPRIETARI.IND_EXTRA1_MAGGIORAZIONIPERC = '0' " _
                          & "WHERE (((ZALDENIX_DATI_PROPRIETARI.IND_EXTRA1_MAGGIORAZIONIPERC) Is Null));"

            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            UPDATE_command = New OleDbCommand(UPDATE_STRING, TORMEDOR_connection)
            UPDATE_command.ExecuteNonQuery()
            TORMEDOR_connection.Close()

            'IND_EXTRA2_MAGGIORAZIONIPERC
            UPDATE_STRING = "UPDATE ZALDENIX_DATI_PROPRIETARI SET ZALDENIX_DATI_PROPRIETARI.IND_EXTRA2_MAGGIORAZIONIPERC = '0' " _
                          & "WHERE (((ZALDENIX_DATI_PROPRIETARI.IND_EXTRA2_MAGGIORAZIONIPERC) Is Null));"

            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            UPDATE_command = New OleDbCommand(UPDATE_STRING, TORMEDOR_connection)
            UPDATE_command.ExecuteNonQuery()
            TORMEDOR_connection.Close()

            'IND_EXTRA3_MAGGIORAZIONIPERC 
            UPDATE_STRING = "UPDATE ZALDENIX_DATI_PROPRIETARI SET ZALDENIX_DATI_PROPRIETARI.IND_EXTRA3_MAGGIORAZIONIPERC = '0' " _
                          & "WHERE (((ZALDENIX_DATI_PROPRIETARI.IND_EXTRA3_MAGGIORAZIONIPERC) Is Null));"

            ' IND_EXTRA3_MAGGIORAZIONIPERC is not among the source fields that Button2_Click
            ' selects for this table, so after an import this is the statement that turns its
            ' Nulls into '0'.
            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            UPDATE_command = New OleDbCommand(UPDATE_STRING, TORMEDOR_connection)
            UPDATE_command.ExecuteNonQuery()
            TORMEDOR_connection.Close()

            'COD_RA
            UPDATE_STRING = "UPDATE ZALDENIX_DATI_PROPRIETARI SET ZALDENIX_DATI_PROPRIETARI.COD_RA = '0' " _
                          & "WHERE (((ZALDENIX_DATI_PROPRIETARI.COD_RA) Is Null));"

            ' COD_RA is copied from the source during import, so any Null this statement replaces
            ' came from the source rows.
            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            UPDATE_command = New OleDbCommand(UPDATE_STRING, TORMEDOR_connection)
            UPDATE_command.ExecuteNonQuery()
            TORMEDOR_connection.Close()

            'PROG_MOD69_AGENZIAENTRATE
            UPDATE_STRING = "UPDATE ZALDENIX_DATI_PROPRIETARI SET ZALDENIX_DATI_PROPRIETARI.PROG_MOD69_AGENZIAENTRATE = '0' " _
                          & "WHERE (((ZALDENIX_DATI_PROPRIETARI.PROG_MOD69_AGENZIAENTRATE) Is Null));"

            ' Last of the eight statements. Only when it succeeds does the method reach the cursor
            ' reset below without passing through the Catch.
            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            UPDATE_command = New OleDbCommand(UPDATE_STRING, TORMEDOR_connection)
            UPDATE_command.ExecuteNonQuery()
            TORMEDOR_connection.Close()

            ' Reached only when all eight statements succeeded.
            Cursor = Cursors.Default

        Catch ex As Exception
            ' Closes the connection of the statement that failed; the connections of earlier
            ' statements were already closed in their own blocks.
            If TORMEDOR_connection IsNot Nothing Then TORMEDOR_connection.Close()
            Me.Cursor = Cursors.Default
            Dim sf As New StackFrame
            Dim CurrentMethod As System.Reflection.MethodBase = sf.GetMethod()
            Dim MsgBoxMessage As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & CurrentMethod.Name & ")"
            MsgBox(MsgBoxMessage, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(MsgBoxMessage)
        End Try
    End Sub

    ''' <summary>
    ''' Same rule as ClearNullCell_PROPRIETARI, here for ZALDENIX_DATI_PARTICELLE. The income, length,
    ''' width, surface, rate, compensation, surcharge and total columns of each group become '0'
    ''' only where Null. So do the supplementary compensation and the map coordinates. A column
    ''' missing from the project table makes its statement fail and ends the method there, so later
    ''' columns keep their nulls.
    ''' </summary>
    Private Sub ClearNullCell_PARTICELLE()
        ' Declared outside the Try for the same reason as in ClearNullCell_PROPRIETARI: the Catch
        ' closes the connection of the failing statement.
        Dim TORMEDOR_connection As OleDbConnection = Nothing
        Try
            Cursor = Cursors.WaitCursor

            ' 47 statements follow in a fixed order. First come the two income columns. Then seven
            ' columns each for the OCCUPARE, ASSERVIRE, ESPROPRIARE, IND_EXTRA1, IND_EXTRA2 and
            ' IND_EXTRA3 groups: length, width, surface, rate per square metre, compensation,
            ' surcharge percentage and total. Last come INDENNITA_SUPPLEMENTARE and the two map
            ' coordinates. The ACCETTAZIONE columns and the identifying columns are not touched.
            Dim UPDATE_STRING As String = Nothing

            'REDDITO_DOMINICALE_EURO 
            UPDATE_STRING = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.REDDITO_DOMINICALE_EURO = '0' " _
                          & "WHERE (((ZALDENIX_DATI_PARTICELLE.REDDITO_DOMINICALE_EURO) Is Null));"

            ' Targets REDDITO_DOMINICALE_EURO, the underscore column that Button2_Click fills from
            ' the hyphenated source field.
            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            Dim UPDATE_command As New OleDbCommand(UPDATE_STRING, TORMEDOR_connection)
            UPDATE_command.ExecuteNonQuery()
            TORMEDOR_connection.Close()

            'REDDITO_AGRARIO_EURO
            UPDATE_STRING = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.REDDITO_AGRARIO_EURO = '0' " _
                          & "WHERE (((ZALDENIX_DATI_PARTICELLE.REDDITO_AGRARIO_EURO) Is Null));"

            ' Targets REDDITO_AGRARIO_EURO, filled during import from [REDDITO-AGRARIO_EURO].
            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            UPDATE_command = New OleDbCommand(UPDATE_STRING, TORMEDOR_connection)
            UPDATE_command.ExecuteNonQuery()
            TORMEDOR_connection.Close()

            'OCCUPARE_LUNGHEZZA 
            UPDATE_STRING = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.OCCUPARE_LUNGHEZZA = '0' " _
                          & "WHERE (((ZALDENIX_DATI_PARTICELLE.OCCUPARE_LUNGHEZZA) Is Null));"

            ' First of the seven OCCUPARE columns. Each block opens, runs and closes its own
            ' connection before the next one starts.
            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            UPDATE_command = New OleDbCommand(UPDATE_STRING, TORMEDOR_connection)
            UPDATE_command.ExecuteNonQuery()
            TORMEDOR_connection.Close()

            'OCCUPARE_LARGHEZZA 
            UPDATE_STRING = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.OCCUPARE_LARGHEZZA = '0' " _
                          & "WHERE (((ZALDENIX_DATI_PARTICELLE.OCCUPARE_LARGHEZZA) Is Null));"

            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            UPDATE_command = New OleDbCommand(UPDATE_STRING, TORMEDOR_connection)
            UPDATE_command.ExecuteNonQuery()
            TORMEDOR_connection.Close()

            'OCCUPARE_SUPERFICIE 
            UPDATE_STRING = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.OCCUPARE_SUPERFICIE = '0' " _
                          & "WHERE (((ZALDENIX_DATI_PARTICELLE.OCCUPARE_SUPERFICIE) Is Null));"

            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            UPDATE_command = New OleDbCommand(UPDATE_STRING, TORMEDOR_connection)
            UPDATE_command.ExecuteNonQuery()
            TORMEDOR_connection.Close()

            'OCCUPARE_INDENNITAEUROMQ
            UPDATE_STRING = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.OCCUPARE_INDENNITAEUROMQ = '0' " _
                          & "WHERE (((ZALDENIX_DATI_PARTICELLE.OCCUPARE_INDENNITAEUROMQ) Is Null));"

            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            UPDATE_command = New OleDbCommand(UPDATE_STRING, TORMEDOR_connection)
            UPDATE_command.ExecuteNonQuery()
            TORMEDOR_connection.Close()

            'OCCUPARE_INDENNITA
            UPDATE_STRING = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.OCCUPARE_INDENNITA = '0' " _
                          & "WHERE (((ZALDENIX_DATI_PARTICELLE.OCCUPARE_INDENNITA) Is Null));"

            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            UPDATE_command = New OleDbCommand(UPDATE_STRING, TORMEDOR_connection)
            UPDATE_command.ExecuteNonQuery()
            TORMEDOR_connection.Close()

            'OCCUPARE_MAGGIORAZIONIPERC
            UPDATE_STRING = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.OCCUPARE_MAGGIORAZIONIPERC = '0' " _
                          & "WHERE (((ZALDENIX_DATI_PARTICELLE.OCCUPARE_MAGGIORAZIONIPERC) Is Null));"

            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            UPDATE_command = New OleDbCommand(UPDATE_STRING, TORMEDOR_connection)
            UPDATE_command.ExecuteNonQuery()
            TORMEDOR_connection.Close()

            'OCCUPARE_TOTINDENNITA
            UPDATE_STRING = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.OCCUPARE_TOTINDENNITA = '0' " _
                          & "WHERE (((ZALDENIX_DATI_PARTICELLE.OCCUPARE_TOTINDENNITA) Is Null));"

            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            UPDATE_command = New OleDbCommand(UPDATE_STRING, TORMEDOR_connection)
            UPDATE_command.ExecuteNonQuery()
            TORMEDOR_connection.Close()

            'ASSERVIRE_LUNGHEZZA
            UPDATE_STRING = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.ASSERVIRE_LUNGHEZZA = '0' " _
                          & "WHERE (((ZALDENIX_DATI_PARTICELLE.ASSERVIRE_LUNGHEZZA) Is Null));"

            ' First of the seven ASSERVIRE columns, in the same order as the OCCUPARE group above.
            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            UPDATE_command = New OleDbCommand(UPDATE_STRING, TORMEDOR_connection)
            UPDATE_command.ExecuteNonQuery()
            TORMEDOR_connection.Close()

            'ASSERVIRE_LARGHEZZA
            UPDATE_STRING = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.ASSERVIRE_LARGHEZZA = '0' " _
                          & "WHERE (((ZALDENIX_DATI_PARTICELLE.ASSERVIRE_LARGHEZZA) Is Null));"

            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            UPDATE_command = New OleDbCommand(UPDATE_STRING, TORMEDOR_connection)
            UPDATE_command.ExecuteNonQuery()
            TORMEDOR_connection.Close()

            'ASSERVIRE_SUPERFICIE 
            UPDATE_STRING = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.ASSERVIRE_SUPERFICIE = '0' " _
                          & "WHERE (((ZALDENIX_DATI_PARTICELLE.ASSERVIRE_SUPERFICIE) Is Null));"

            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            UPDATE_command = New OleDbCommand(UPDATE_STRING, TORMEDOR_connection)
            UPDATE_command.ExecuteNonQuery()
            TORMEDOR_connection.Close()

            'ASSERVIRE_INDENNITAEUROMQ
            UPDATE_STRING = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.ASSERVIRE_INDENNITAEUROMQ = '0' " _
                          & "WHERE (((ZALDENIX_DATI_PARTICELLE.ASSERVIRE_INDENNITAEUROMQ) Is Null));"

            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            UPDATE_command = New OleDbCommand(UPDATE_STRING, TORMEDOR_connection)
            UPDATE_command.ExecuteNonQuery()
            TORMEDOR_connection.Close()

            'ASSERVIRE_INDENNITA
            UPDATE_STRING = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.ASSERVIRE_INDENNITA = '0' " _
                          & "WHERE (((ZALDENIX_DATI_PARTICELLE.ASSERVIRE_INDENNITA) Is Null));"

            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            UPDATE_command = New OleDbCommand(UPDATE_STRING, TORMEDOR_connection)
            UPDATE_command.ExecuteNonQuery()
            TORMEDOR_connection.Close()

            'ASSERVIRE_MAGGIORAZIONIPERC
            UPDATE_STRING = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.ASSERVIRE_MAGGIORAZIONIPERC = '0' " _
                          & "WHERE (((ZALDENIX_DATI_PARTICELLE.ASSERVIRE_MAGGIORAZIONIPERC) Is Null));"

            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            UPDATE_command = New OleDbCommand(UPDATE_STRING, TORMEDOR_connection)
            UPDATE_command.ExecuteNonQuery()
            TORMEDOR_connection.Close()

            'ASSERVIRE_TOTINDENNITA
            UPDATE_STRING = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.ASSERVIRE_TOTINDENNITA = '0' " _
                          & "WHERE (((ZALDENIX_DATI_PARTICELLE.ASSERVIRE_TOTINDENNITA) Is Null));"

            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            UPDATE_command = New OleDbCommand(UPDATE_STRING, TORMEDOR_connection)
            UPDATE_command.ExecuteNonQuery()
            TORMEDOR_connection.Close()

            'ESPROPRIARE_LUNGHEZZA
            UPDATE_STRING = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_LUNGHEZZA = '0' " _
                          & "WHERE (((ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_LUNGHEZZA) Is Null));"

            ' First of the seven ESPROPRIARE columns, in the same order.
            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            UPDATE_command = New OleDbCommand(UPDATE_STRING, TORMEDOR_connection)
            UPDATE_command.ExecuteNonQuery()
            TORMEDOR_connection.Close()

            'ESPROPRIARE_LARGHEZZA
            UPDATE_STRING = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_LARGHEZZA = '0' " _
                          & "WHERE (((ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_LARGHEZZA) Is Null));"

            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            UPDATE_command = New OleDbCommand(UPDATE_STRING, TORMEDOR_connection)
            UPDATE_command.ExecuteNonQuery()
            TORMEDOR_connection.Close()

            'ESPROPRIARE_SUPERFICIE
            UPDATE_STRING = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_SUPERFICIE = '0' " _
                          & "WHERE (((ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_SUPERFICIE) Is Null));"

            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            UPDATE_command = New OleDbCommand(UPDATE_STRING, TORMEDOR_connection)
            UPDATE_command.ExecuteNonQuery()
            TORMEDOR_connection.Close()

            'ESPROPRIARE_INDENNITAEUROMQ
            UPDATE_STRING = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_INDENNITAEUROMQ = '0' " _
                          & "WHERE (((ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_INDENNITAEUROMQ) Is Null));"

            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            UPDATE_command = New OleDbCommand(UPDATE_STRING, TORMEDOR_connection)
            UPDATE_command.ExecuteNonQuery()
            TORMEDOR_connection.Close()

            'ESPROPRIARE_INDENNITA
            UPDATE_STRING = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_INDENNITA = '0' " _
                          & "WHERE (((ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_INDENNITA) Is Null));"

            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            UPDATE_command = New OleDbCommand(UPDATE_STRING, TORMEDOR_connection)
            UPDATE_command.ExecuteNonQuery()
            TORMEDOR_connection.Close()

            'ESPROPRIARE_MAGGIORAZIONIPERC
            UPDATE_STRING = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_MAGGIORAZIONIPERC = '0' " _
                          & "WHERE (((ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_MAGGIORAZIONIPERC) Is Null));"

            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            UPDATE_command = New OleDbCommand(UPDATE_STRING, TORMEDOR_connection)
            UPDATE_command.ExecuteNonQuery()
            TORMEDOR_connection.Close()

            'ESPROPRIARE_TOTINDENNITA
            UPDATE_STRING = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_TOTINDENNITA = '0' " _
                          & "WHERE (((ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_TOTINDENNITA) Is Null));"

            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            UPDATE_command = New OleDbCommand(UPDATE_STRING, TORMEDOR_connection)
            UPDATE_command.ExecuteNonQuery()
            TORMEDOR_connection.Close()

            'IND_EXTRA1_LUNGHEZZA
            UPDATE_STRING = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_LUNGHEZZA = '0' " _
                          & "WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_LUNGHEZZA) Is Null));"

            ' First of the seven IND_EXTRA1 columns; all of them are in the column list of the
            ' particle import.
            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            UPDATE_command = New OleDbCommand(UPDATE_STRING, TORMEDOR_connection)
            UPDATE_command.ExecuteNonQuery()
            TORMEDOR_connection.Close()

            'IND_EXTRA1_LARGHEZZA
            UPDATE_STRING = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_LARGHEZZA = '0' " _
                          & "WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_LARGHEZZA) Is Null));"

            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            UPDATE_command = New OleDbCommand(UPDATE_STRING, TORMEDOR_connection)
            UPDATE_command.ExecuteNonQuery()
            TORMEDOR_connection.Close()

            'IND_EXTRA1_SUPERFICIE
            UPDATE_STRING = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_SUPERFICIE = '0' " _
                          & "WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_SUPERFICIE) Is Null));"

            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            UPDATE_command = New OleDbCommand(UPDATE_STRING, TORMEDOR_connection)
            UPDATE_command.ExecuteNonQuery()
            TORMEDOR_connection.Close()

            'IND_EXTRA1_INDENNITAEUROMQ 
            UPDATE_STRING = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_INDENNITAEUROMQ = '0' " _
                          & "WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_INDENNITAEUROMQ) Is Null));"

            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            UPDATE_command = New OleDbCommand(UPDATE_STRING, TORMEDOR_connection)
            UPDATE_command.ExecuteNonQuery()
            TORMEDOR_connection.Close()

            'IND_EXTRA1_INDENNITA
            UPDATE_STRING = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_INDENNITA = '0' " _
                          & "WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_INDENNITA) Is Null));"

            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            UPDATE_command = New OleDbCommand(UPDATE_STRING, TORMEDOR_connection)
            UPDATE_command.ExecuteNonQuery()
            TORMEDOR_connection.Close()

            'IND_EXTRA1_MAGGIORAZIONIPERC
            UPDATE_STRING = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_MAGGIORAZIONIPERC = '0' " _
                          & "WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_MAGGIORAZIONIPERC) Is Null));"

            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            UPDATE_command = New OleDbCommand(UPDATE_STRING, TORMEDOR_connection)
            UPDATE_command.ExecuteNonQuery()
            TORMEDOR_connection.Close()

            'IND_EXTRA1_TOTINDENNITA
            UPDATE_STRING = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_TOTINDENNITA = '0' " _
                          & "WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_TOTINDENNITA) Is Null));"

            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            UPDATE_command = New OleDbCommand(UPDATE_STRING, TORMEDOR_connection)
            UPDATE_command.ExecuteNonQuery()
            TORMEDOR_connection.Close()

            'IND_EXTRA2_LUNGHEZZA 
            UPDATE_STRING = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_LUNGHEZZA = '0' " _
                          & "WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_LUNGHEZZA) Is Null));"

            ' First of the seven IND_EXTRA2 columns, in the same order.
            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            UPDATE_command = New OleDbCommand(UPDATE_STRING, TORMEDOR_connection)
            UPDATE_command.ExecuteNonQuery()
            TORMEDOR_connection.Close()

            'IND_EXTRA2_LARGHEZZA
            UPDATE_STRING = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_LARGHEZZA = '0' " _
                          & "WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_LARGHEZZA) Is Null));"

            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            UPDATE_command = New OleDbCommand(UPDATE_STRING, TORMEDOR_connection)
            UPDATE_command.ExecuteNonQuery()
            TORMEDOR_connection.Close()

            'IND_EXTRA2_SUPERFICIE 
            UPDATE_STRING = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_SUPERFICIE = '0' " _
                          & "WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_SUPERFICIE) Is Null));"

            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            UPDATE_command = New OleDbCommand(UPDATE_STRING, TORMEDOR_connection)
            UPDATE_command.ExecuteNonQuery()
            TORMEDOR_connection.Close()

            'IND_EXTRA2_INDENNITAEUROMQ
            UPDATE_STRING = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_INDENNITAEUROMQ = '0' " _
                          & "WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_INDENNITAEUROMQ) Is Null));"

            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            UPDATE_command = New OleDbCommand(UPDATE_STRING, TORMEDOR_connection)
            UPDATE_command.ExecuteNonQuery()
            TORMEDOR_connection.Close()

            'IND_EXTRA2_INDENNITA
            UPDATE_STRING = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_INDENNITA = '0' " _
                          & "WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_INDENNITA) Is Null));"

            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            UPDATE_command = New OleDbCommand(UPDATE_STRING, TORMEDOR_connection)
            UPDATE_command.ExecuteNonQuery()
            TORMEDOR_connection.Close()

            'IND_EXTRA2_MAGGIORAZIONIPERC
            UPDATE_STRING = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_MAGGIORAZIONIPERC = '0' " _
                          & "WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_MAGGIORAZIONIPERC) Is Null));"

            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            UPDATE_command = New OleDbCommand(UPDATE_STRING, TORMEDOR_connection)
            UPDATE_command.ExecuteNonQuery()
            TORMEDOR_connection.Close()

            'IND_EXTRA2_TOTINDENNITA 
            UPDATE_STRING = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_TOTINDENNITA = '0' " _
                          & "WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_TOTINDENNITA) Is Null));"

            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            UPDATE_command = New OleDbCommand(UPDATE_STRING, TORMEDOR_connection)
            UPDATE_command.ExecuteNonQuery()
            TORMEDOR_connection.Close()

            '*************************

            'IND_EXTRA3_LUNGHEZZA
            UPDATE_STRING = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_LUNGHEZZA = '0' " _
                          & "WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_LUNGHEZZA) Is Null));"

            ' None of the IND_EXTRA3 columns is in the column list that Button2_Click uses for
            ' ZALDENIX_DATI_PARTICELLE. After an import they hold the project table default, and
            ' these seven statements replace any Null among them with '0'.
            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            UPDATE_command = New OleDbCommand(UPDATE_STRING, TORMEDOR_connection)
            UPDATE_command.ExecuteNonQuery()
            TORMEDOR_connection.Close()

            'IND_EXTRA3_LARGHEZZA
            UPDATE_STRING = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_LARGHEZZA = '0' " _
                          & "WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_LARGHEZZA) Is Null));"

            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            UPDATE_command = New OleDbCommand(UPDATE_STRING, TORMEDOR_connection)
            UPDATE_command.ExecuteNonQuery()
            TORMEDOR_connection.Close()

            'IND_EXTRA3_SUPERFICIE
            UPDATE_STRING = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_SUPERFICIE = '0' " _
                          & "WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_SUPERFICIE) Is Null));"

            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            UPDATE_command = New OleDbCommand(UPDATE_STRING, TORMEDOR_connection)
            UPDATE_command.ExecuteNonQuery()
            TORMEDOR_connection.Close()

            'IND_EXTRA3_INDENNITAEUROMQ 
            UPDATE_STRING = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_INDENNITAEUROMQ = '0' " _
                          & "WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_INDENNITAEUROMQ) Is Null));"

            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            UPDATE_command = New OleDbCommand(UPDATE_STRING, TORMEDOR_connection)
            UPDATE_command.ExecuteNonQuery()
            TORMEDOR_connection.Close()

            'IND_EXTRA3_INDENNITA
            UPDATE_STRING = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_INDENNITA = '0' " _
                          & "WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_INDENNITA) Is Null));"

            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            UPDATE_command = New OleDbCommand(UPDATE_STRING, TORMEDOR_connection)
            UPDATE_command.ExecuteNonQuery()
            TORMEDOR_connection.Close()

            'IND_EXTRA3_MAGGIORAZIONIPERC
            UPDATE_STRING = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_MAGGIORAZIONIPERC = '0' " _
                          & "WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_MAGGIORAZIONIPERC) Is Null));"

            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            UPDATE_command = New OleDbCommand(UPDATE_STRING, TORMEDOR_connection)
            UPDATE_command.ExecuteNonQuery()
            TORMEDOR_connection.Close()

            'IND_EXTRA3_TOTINDENNITA
            UPDATE_STRING = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_TOTINDENNITA = '0' " _
                          & "WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_TOTINDENNITA) Is Null));"

            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            UPDATE_command = New OleDbCommand(UPDATE_STRING, TORMEDOR_connection)
            UPDATE_command.ExecuteNonQuery()
            TORMEDOR_connection.Close()

            'INDENNITA_SUPPLEMENTARE 
            UPDATE_STRING = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.INDENNITA_SUPPLEMENTARE = '0' " _
                          & "WHERE (((ZALDENIX_DATI_PARTICELLE.INDENNITA_SUPPLEMENTARE) Is Null));"

            ' INDENNITA_SUPPLEMENTARE is copied from the source during import, so Nulls here come
            ' from the source rows.
            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            UPDATE_command = New OleDbCommand(UPDATE_STRING, TORMEDOR_connection)
            UPDATE_command.ExecuteNonQuery()
            TORMEDOR_connection.Close()

            'ESTRATTO_MAPPA_X
            UPDATE_STRING = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.ESTRATTO_MAPPA_X = '0' " _
                          & "WHERE (((ZALDENIX_DATI_PARTICELLE.ESTRATTO_MAPPA_X) Is Null));"

            ' ESTRATTO_MAPPA_X and ESTRATTO_MAPPA_Y are handled last; a failure in any earlier
            ' statement leaves both with their Nulls.
            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            UPDATE_command = New OleDbCommand(UPDATE_STRING, TORMEDOR_connection)
            UPDATE_command.ExecuteNonQuery()
            TORMEDOR_connection.Close()

            'ESTRATTO_MAPPA_Y 
            UPDATE_STRING = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.ESTRATTO_MAPPA_Y = '0' " _
                          & "WHERE (((ZALDENIX_DATI_PARTICELLE.ESTRATTO_MAPPA_Y) Is Null));"

            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            UPDATE_command = New OleDbCommand(UPDATE_STRING, TORMEDOR_connection)
            UPDATE_command.ExecuteNonQuery()
            TORMEDOR_connection.Close()

            ' Reached only when all 47 statements succeeded.
            Cursor = Cursors.Default

        Catch ex As Exception
            ' Closes the connection of the failing statement; all earlier ones were closed in
            ' their own blocks.
            If TORMEDOR_connection IsNot Nothing Then TORMEDOR_connection.Close()
            Me.Cursor = Cursors.Default
            Dim sf As New StackFrame
            Dim CurrentMethod As System.Reflection.MethodBase = sf.GetMethod()
            Dim MsgBoxMessage As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & CurrentMethod.Name & ")"
            MsgBox(MsgBoxMessage, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(MsgBoxMessage)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the two null cleanups on demand, in the same order as Button1_Click. The grid is not
    ''' reloaded, so it keeps showing the old Nulls until the next Load_DataBASE call, for example
    ''' after a ComboBox1 change.
    ''' </summary>
    Private Sub Button5_Click_1(sender As Object, e As EventArgs) Handles Button5.Click
        'FIX DESIGN erroneo
        ClearNullCell_PARTICELLE()
        ' Runs even when the PARTICELLE pass failed, since that method reports its own error and
        ' returns normally.
        ClearNullCell_PROPRIETARI()
    End Sub

    ''' <summary>
    ''' Reloads the grid whenever the selection changes, including the change to index 0 during
    ''' ProDATI_ImportZALDENIX4_Load. Load_DataBASE catches its own errors, so a table missing from
    ''' the project database is reported there once, and this Catch sees only failures outside that
    ''' call.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        Try
            ' Lets the dropdown close and the form repaint before the wait cursor appears and the
            ' fill blocks it.
            Application.DoEvents()
            Cursor = Cursors.WaitCursor

            ' Example: selecting ZALDENIX_TECNICI builds "SELECT * FROM ZALDENIX_TECNICI" and
            ' fills a DataTable named ZALDENIX_TECNICI. Edits not yet written from the previous
            ' table are dropped with the old dataset.
            Dim QRY_STRING As String = "SELECT * FROM " & ComboBox1.Text
            Load_DataBASE(QRY_STRING, ComboBox1.Text)

            ' Also reached after Load_DataBASE reported a failure, so the cursor is restored in
            ' both cases.
            Cursor = Cursors.Default

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim sf As New StackFrame
            Dim CurrentMethod As System.Reflection.MethodBase = sf.GetMethod()
            Dim MsgBoxMessage As String = ex.Message & vbNewLine & "(" & Me.Name & " - " & CurrentMethod.Name & ")"
            MsgBox(MsgBoxMessage, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(MsgBoxMessage)
        End Try
    End Sub

End Class
