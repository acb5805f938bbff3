Imports System.IO

''' <summary>
''' The project database through the OleDb replacement (stubs/OleDb): New/Open project, and the
''' Access SQL the forms send, in the forms' own shapes, with the results Access gives.
''' </summary>
Public Class DatabaseTests

    ''' <summary>
    ''' Two projects are made in a row, and then the main window opens each in turn. The test shows
    ''' that Leggi and Esegui follow whichever project was made or opened last.
    ''' </summary>
    <Fact>
    Public Sub Nuovo_progetto_crea_il_database_con_ogni_tabella_e_Apri_lo_collega()
        ' Nuovo returns the new project's folder, and the database file is named after the
        ' project. Here that is Strada.accdb inside that folder.
        Dim CartellaA = Progetto.Nuovo("Strada")
        Assert.True(File.Exists(Path.Combine(CartellaA, "Strada.accdb")))
        ' The table list comes from the shipped Schema.sql. The test therefore follows the schema
        ' without keeping its own list of tables.
        Dim Schema = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AppData", "Schema.sql"))
        Dim Tabelle = Text.RegularExpressions.Regex.Matches(Schema, "CREATE TABLE \[(\w+)\]")
        ' The regex only catches bracketed names right after CREATE TABLE. The floor of 25 stops
        ' the loop below from passing with nothing checked if the pattern stops matching.
        Assert.True(Tabelle.Count >= 25)
        For Each t As Text.RegularExpressions.Match In Tabelle
            ' Each table must be readable and empty in a fresh project. Names such as 2000_... go
            ' in without brackets, so this also tests table names that start with a digit.
            Assert.Equal(0, Progetto.Leggi("SELECT * FROM " & t.Groups(1).Value).Rows.Count)
        Next

        ' Open project of another project switches the connection of every form to its database
        Dim CartellaB = Progetto.Nuovo("Ponte")
        ' The row goes into Ponte, the project Nuovo made last. Strada's copy of the table stays
        ' empty.
        Progetto.Esegui("INSERT INTO ZALDENIX_TECNICI (TECNICO) VALUES (?)", "Bianchi")
        ' Using disposes the main window at the end, so it does not stay open for later tests.
        Using Finestra As New RalreNo.MDIParent1
            ' Opening Strada must point Leggi back at Strada.accdb. The count of 0 proves the row
            ' written to Ponte is not visible there.
            Finestra.Apri_Progetto(Path.Combine(CartellaA, "Strada.zaldenix"))
            Assert.Equal(0, Progetto.Leggi("SELECT * FROM ZALDENIX_TECNICI ").Rows.Count)
            ' After Apri_Progetto, both settings connection strings must be equal. The forms that
            ' use either one then read the same opened database.
            Assert.Equal(RalreNo.My.Settings.BGA_PRJ_strConn, RalreNo.My.Settings.TORMEDOR_PRJ_strConn)
            ' Reopening Ponte must find the row written before the switch, so the data lives in
            ' Ponte's own file.
            Finestra.Apri_Progetto(Path.Combine(CartellaB, "Ponte.zaldenix"))
            Assert.Equal("Bianchi", Progetto.Leggi("SELECT * FROM ZALDENIX_TECNICI ").Rows(0)("TECNICO"))
        End Using
    End Sub

    ' The grid forms' F3 (one column) and F4 (every column) searches: [T.col] names, an unbracketed
    ' table name that starts with a digit, and LIKE that ignores case as in Access.
    <Fact>
    Public Sub Ricerca_F3_F4_su_tabella_2000()
        ' Nuovo with no name still makes and opens a fresh project for this test alone.
        Progetto.Nuovo()
        For Each t In {"PROPRIETA'", "Enfiteusi", "Usufrutto"}
            ' CODICE is the first two characters of each title: "PR", "En" and "Us".
            Progetto.Esegui("INSERT INTO [2000_CODICI_DIRITTI] (CODICE, TITOLO) VALUES (?, ?)", t.Substring(0, 2), t)
        Next
        ' The pattern '%u%' is lower case, yet it matches the capital U of Usufrutto as well as
        ' Enfiteusi. PROPRIETA' has no u and drops out, and ORDER BY TITOLO puts Enfiteusi first.
        Dim F3 = Progetto.Leggi("SELECT * FROM 2000_CODICI_DIRITTI WHERE [2000_CODICI_DIRITTI.TITOLO] Like '%u%' ORDER BY TITOLO")
        Assert.Equal({"Enfiteusi", "Usufrutto"}, F3.Rows.Cast(Of DataRow).Select(Function(r) r("TITOLO").ToString()))
        ' This is the F4 shape, which ORs every column including the numeric ID. 'pr%' matches
        ' both CODICE "PR" and the title of the same row, and the OR still yields that row once.
        Dim F4 = Progetto.Leggi("SELECT * FROM 2000_CODICI_DIRITTI WHERE [2000_CODICI_DIRITTI.ID] LIKE 'pr%' OR [2000_CODICI_DIRITTI.CODICE] LIKE 'pr%' OR [2000_CODICI_DIRITTI.TITOLO] LIKE 'pr%' ORDER BY CODICE")
        ' Single fails if the two matching columns of the one row produced duplicates, or if any
        ' other row matched.
        Assert.Equal("PROPRIETA'", F4.Rows.Cast(Of DataRow).Single()("TITOLO"))
    End Sub

    ' The grid forms' Save: Fill(ds, "T") with a command builder, rows edited, added and deleted in
    ' the DataSet, then AcceptChangesDuringUpdate, Update(ds, "T") and GetUpdateCommand().
    <Fact>
    Public Sub Salvataggio_righe_modificate_aggiunte_cancellate()
        Progetto.Nuovo()
        For Each c In {"A001", "A002", "A003"}
            Progetto.Esegui("INSERT INTO [2000_CODICI_COMUNI] (CODICE, COMUNE) VALUES (?, ?)", c, "Comune " & c)
        Next
        ' Progetto.OleDb builds the named OleDb type from the given arguments, the way the forms
        ' create their connection, adapter and builder.
        Dim Connessione = Progetto.OleDb("OleDbConnection", RalreNo.My.Settings.BGA_PRJ_strConn)
        Connessione.Open()
        Dim Dati As New DataSet
        ' The trailing space and the unbracketed table name copy the SELECT text the grid forms
        ' send.
        Dim Adattatore = Progetto.OleDb("OleDbDataAdapter", "SELECT * FROM 2000_CODICI_COMUNI ", Connessione)
        ' The builder is made over the adapter before Fill. No Insert, Update or Delete command is
        ' ever set by hand, so the Update below depends on this builder supplying them.
        Dim Costruttore = Progetto.OleDb("OleDbCommandBuilder", Adattatore)
        Adattatore.Fill(Dati, "2000_CODICI_COMUNI")
        ' The connection is closed before Update, so Update has to open it again by itself, as it
        ' does in the forms.
        Connessione.Close()
        Dim Righe = Dati.Tables("2000_CODICI_COMUNI").Rows
        ' One edit (A001), one delete (A002) and one new row (B001) make exactly the 3 changes
        ' that Update must report.
        Righe(0)("COMUNE") = "Modificato"
        Righe(1).Delete()
        Dim Nuova = Dati.Tables("2000_CODICI_COMUNI").NewRow()
        Nuova("CODICE") = "B001"
        Nuova("COMUNE") = "Aggiunto"
        Dati.Tables("2000_CODICI_COMUNI").Rows.Add(Nuova)
        ' With AcceptChangesDuringUpdate on, each row is accepted once it is written. GetChanges
        ' is therefore Nothing afterwards, and a second Save would send nothing.
        Adattatore.AcceptChangesDuringUpdate = True
        Assert.Equal(3, Adattatore.Update(Dati, "2000_CODICI_COMUNI"))
        ' GetUpdateCommand comes after Update in the same order as the forms, and it must still
        ' work once the rows are saved.
        Adattatore.UpdateCommand = Costruttore.GetUpdateCommand()
        Assert.Null(Dati.GetChanges())
        Dim Letti = Progetto.Leggi("SELECT CODICE, COMUNE FROM [2000_CODICI_COMUNI] ORDER BY CODICE")
        ' A002 is gone, A001 shows the edited name and B001 is added. CODICE order gives A001,
        ' A003, B001.
        Assert.Equal({"A001 Modificato", "A003 Comune A003", "B001 Aggiunto"}, Letti.Rows.Cast(Of DataRow).Select(Function(r) r(0) & " " & r(1)))
    End Sub

    ' ProDATI_ProprietariRA saves COD_RA through a builder over its three-table join SELECT.
    <Fact>
    Public Sub Salvataggio_su_SELECT_con_join()
        Progetto.Nuovo()
        ' The listed parcel and the parcel row share all four keys, and the owner links to the
        ' parcel through IDENTIFICATIVO_IMMOBILE 77. This chain is what the two joins below need.
        Progetto.Esegui("INSERT INTO ZALDENIX_LISTA_PROGETTO (CODICE_AMMINISTRATIVO, SEZIONE, FOGLIO, NUMERO) VALUES ('A001', '', '1', '10')")
        Progetto.Esegui("INSERT INTO ZALDENIX_DATI_PARTICELLE (CODICE_AMMINISTRATIVO, SEZIONE, FOGLIO, NUMERO, IDENTIFICATIVO_IMMOBILE) VALUES ('A001', '', '1', '10', '77')")
        ' INVIO_DOC_1 is 0. In Access a true yes/no value is -1, so this owner passes the WHERE <>
        ' -1 filter.
        Progetto.Esegui("INSERT INTO ZALDENIX_DATI_PROPRIETARI (IDENTIFICATIVO_IMMOBILE, COGNOME_RAGIONESOCIALE, INVIO_DOC_1) VALUES ('77', 'Rossi', 0)")
        Dim Connessione = Progetto.OleDb("OleDbConnection", RalreNo.My.Settings.BGA_PRJ_strConn)
        Dim Dati As New DataSet
        ' The text keeps the form's exact spacing: "FROM(", "WHERE(((" and the trailing "; ". Only
        ' the owners table's columns are selected, so that is the one table the builder can write
        ' back to.
        Dim Adattatore = Progetto.OleDb("OleDbDataAdapter", "Select ZALDENIX_DATI_PROPRIETARI.* FROM(ZALDENIX_LISTA_PROGETTO " +
            "INNER JOIN ZALDENIX_DATI_PARTICELLE On (ZALDENIX_LISTA_PROGETTO.NUMERO = ZALDENIX_DATI_PARTICELLE.NUMERO) And (ZALDENIX_LISTA_PROGETTO.FOGLIO = ZALDENIX_DATI_PARTICELLE.FOGLIO) And (ZALDENIX_LISTA_PROGETTO.SEZIONE = ZALDENIX_DATI_PARTICELLE.SEZIONE) And (ZALDENIX_LISTA_PROGETTO.CODICE_AMMINISTRATIVO = ZALDENIX_DATI_PARTICELLE.CODICE_AMMINISTRATIVO)) " +
            "INNER JOIN ZALDENIX_DATI_PROPRIETARI On ZALDENIX_DATI_PARTICELLE.IDENTIFICATIVO_IMMOBILE = ZALDENIX_DATI_PROPRIETARI.IDENTIFICATIVO_IMMOBILE " +
            "WHERE(((ZALDENIX_DATI_PROPRIETARI.INVIO_DOC_1) <> -1" + ")) ORDER BY ZALDENIX_DATI_PROPRIETARI.COGNOME_RAGIONESOCIALE, ZALDENIX_DATI_PROPRIETARI.NOME; ", Connessione)
        ' The builder is not kept in a variable. Creating it over the adapter is still what lets
        ' the Update below write the changed row.
        Progetto.OleDb("OleDbCommandBuilder", Adattatore)
        Adattatore.Fill(Dati, "ZALDENIX_DATI_PROPRIETARI")
        Dati.Tables("ZALDENIX_DATI_PROPRIETARI").Rows(0)("COD_RA") = 100
        Adattatore.Update(Dati, "ZALDENIX_DATI_PROPRIETARI")
        ' COD_RA comes back as a Long, so the expected value is written 100L and not the Integer
        ' 100.
        Assert.Equal(100L, Progetto.Leggi("SELECT COD_RA FROM ZALDENIX_DATI_PROPRIETARI").Rows(0)(0))
    End Sub

    ' DELETE * FROM T, DELETE T.* FROM T and DELETE T.col FROM T ... WHERE T.col = #MM/dd/yyyy#
    ' delete whole rows; the date literal matches the dd/MM/yyyy text the program stores.
    <Fact>
    Public Sub Delete_nelle_forme_di_Access()
        Progetto.Nuovo()
        ' Dates are stored as dd/MM/yyyy text. Two rows are 3 April 2024 and one is 4 March 2024.
        For Each d In {"03/04/2024", "04/03/2024", "03/04/2024"}
            Progetto.Esegui("INSERT INTO PRINT_DATI_PARTICELLE_PROPRIETARI (DATA_CONVOCAZIONE, NUMERO) VALUES (?, '1')", d)
        Next
        ' The escaped slashes force "/" whatever the culture's date separator. New Date(2024, 4,
        ' 3) then gives "04/03/2024", which #...# reads as month first, so 3 April. That matches
        ' the two stored "03/04/2024" rows, and the whole rows are deleted even though the DELETE
        ' names a single column.
        Progetto.Esegui("DELETE PRINT_DATI_PARTICELLE_PROPRIETARI.DATA_CONVOCAZIONE FROM PRINT_DATI_PARTICELLE_PROPRIETARI WHERE (((PRINT_DATI_PARTICELLE_PROPRIETARI.DATA_CONVOCAZIONE)= #" & New Date(2024, 4, 3).ToString("MM\/dd\/yyyy") & "#)); ")
        ' Only the 4 March row survives, and Single checks that exactly one is left.
        Assert.Equal("04/03/2024", Progetto.Leggi("SELECT * FROM PRINT_DATI_PARTICELLE_PROPRIETARI").Rows.Cast(Of DataRow).Single()("DATA_CONVOCAZIONE"))
        ' The DELETE T.* FROM T form with no WHERE clause empties the table.
        Progetto.Esegui("DELETE PRINT_DATI_PARTICELLE_PROPRIETARI.* FROM PRINT_DATI_PARTICELLE_PROPRIETARI;")
        Assert.Equal(0, Progetto.Leggi("SELECT * FROM PRINT_DATI_PARTICELLE_PROPRIETARI").Rows.Count)
        Progetto.Esegui("INSERT INTO ZALDENIX_DATI_PROPRIETARI (COGNOME_RAGIONESOCIALE) VALUES ('Rossi')")
        ' Esegui returns the number of affected rows, here the single row just inserted.
        Assert.Equal(1, Progetto.Esegui("DELETE * FROM ZALDENIX_DATI_PROPRIETARI "))
        Assert.Equal(0, Progetto.Leggi("SELECT * FROM ZALDENIX_DATI_PROPRIETARI ").Rows.Count)
    End Sub

    ' UPDATE T SET T.col = ... (Qualita's Is Null clean-up), and Proprietari's birth date rewrite
    ' with Mid$, the bang [T]![col] and + joining text.
    <Fact>
    Public Sub Update_con_SET_T_col_Mid_e_piu_su_testo()
        Progetto.Nuovo()
        ' The first row has a NULL amount and the second has 3.5. Only the NULL row should be
        ' touched by the Is Null clean-up.
        Progetto.Esegui("INSERT INTO [2000_CODICI_QUALITA] (CODICE, OCCUPARE_INDENNITABASEEUROMQ) VALUES ('1', NULL)")
        Progetto.Esegui("INSERT INTO [2000_CODICI_QUALITA] (CODICE, OCCUPARE_INDENNITABASEEUROMQ) VALUES ('2', 3.5)")
        ' The table is unbracketed in UPDATE and in SET T.col, but bracketed in WHERE. The value
        ' is the text '0' written into a numeric column, as the form sends it.
        Progetto.Esegui("UPDATE 2000_CODICI_QUALITA SET 2000_CODICI_QUALITA.OCCUPARE_INDENNITABASEEUROMQ = '0' WHERE ((([2000_CODICI_QUALITA].OCCUPARE_INDENNITABASEEUROMQ) Is Null));")
        ' CODICE order gives row 1 (now 0) and then row 2 (still 3.5). CDbl compares the values as
        ' numbers.
        Assert.Equal({0.0, 3.5}, Progetto.Leggi("SELECT * FROM [2000_CODICI_QUALITA] ORDER BY CODICE").Rows.Cast(Of DataRow).Select(Function(r) CDbl(r("OCCUPARE_INDENNITABASEEUROMQ"))))

        ' The birth date is stored as 8 digits, ddMMyyyy, without separators.
        Progetto.Esegui("INSERT INTO ZALDENIX_DATI_PROPRIETARI (DATA_DI_NASCITA) VALUES ('25121960')")
        ' Mid$ is 1-based, and + joins text. Mid$("25121960",1,2)="25", (3,2)="12" and
        ' (5,4)="1960", which gives "25/12/1960". The <>'' filter leaves empty dates alone.
        Progetto.Esegui("UPDATE ZALDENIX_DATI_PROPRIETARI SET ZALDENIX_DATI_PROPRIETARI.DATA_DI_NASCITA = Mid$([ZALDENIX_DATI_PROPRIETARI]![DATA_DI_NASCITA],1,2)+ " +
          "'/' +Mid$([ZALDENIX_DATI_PROPRIETARI]![DATA_DI_NASCITA],3,2)+'/'+Mid$([ZALDENIX_DATI_PROPRIETARI]![DATA_DI_NASCITA],5,4) " +
          "WHERE (((ZALDENIX_DATI_PROPRIETARI.DATA_DI_NASCITA)<>''));")
        Assert.Equal("25/12/1960", Progetto.Leggi("SELECT DATA_DI_NASCITA FROM ZALDENIX_DATI_PROPRIETARI").Rows(0)(0))
    End Sub

    ' UPDATE A INNER JOIN B ON ... SET A.col = B.col (Print_ParticelleProprietari's birthplaces) and
    ' UPDATE A LEFT JOIN B ON ... SET B.col = x (ProDATI_Particelle's marking of listed parcels).
    <Fact>
    Public Sub Update_con_JOIN()
        Progetto.Nuovo()
        ' The first print row's code H501 has a match in the town table. The second row's code
        ' Z999 has none.
        Progetto.Esegui("INSERT INTO [2000_CODICI_COMUNI] (CODICE, COMUNE) VALUES ('H501', 'ROMA')")
        Progetto.Esegui("INSERT INTO PRINT_DATI_PARTICELLE_PROPRIETARI (PROP_LUOGO_DI_NASCITA, PROP_COMUNE_DI_NASCITA) VALUES ('H501', NULL)")
        Progetto.Esegui("INSERT INTO PRINT_DATI_PARTICELLE_PROPRIETARI (PROP_LUOGO_DI_NASCITA, PROP_COMUNE_DI_NASCITA) VALUES ('Z999', 'invariato')")
        ' The INNER JOIN update only sets rows that have a match. The row without one keeps
        ' 'invariato'.
        Progetto.Esegui("UPDATE PRINT_DATI_PARTICELLE_PROPRIETARI INNER JOIN 2000_CODICI_COMUNI On " &
                         "PRINT_DATI_PARTICELLE_PROPRIETARI.PROP_LUOGO_DI_NASCITA =  [2000_CODICI_COMUNI].CODICE " &
                         "Set PRINT_DATI_PARTICELLE_PROPRIETARI.PROP_COMUNE_DI_NASCITA = [2000_CODICI_COMUNI].[COMUNE]; ")
        ' ORDER BY ID follows insertion order, so the first value is the joined row and the second
        ' is the untouched one.
        Assert.Equal({"ROMA", "invariato"}, Progetto.Leggi("SELECT PROP_COMUNE_DI_NASCITA FROM PRINT_DATI_PARTICELLE_PROPRIETARI ORDER BY ID").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString()))

        ' Only parcel 10 is listed. Parcel 11 exists in the parcels table but has no list row.
        Progetto.Esegui("INSERT INTO ZALDENIX_LISTA_PROGETTO (CODICE_AMMINISTRATIVO, SEZIONE, FOGLIO, NUMERO) VALUES ('A001', '', '1', '10')")
        For Each n In {"10", "11"}
            Progetto.Esegui("INSERT INTO ZALDENIX_DATI_PARTICELLE (CODICE_AMMINISTRATIVO, SEZIONE, FOGLIO, NUMERO, IND_EXTRA3_TOTINDENNITA) VALUES ('A001', '', '1', ?, 0)", n)
        Next
        ' The LEFT JOIN runs from the list to the parcels, and SET writes to the right-hand table.
        ' Only parcel 10, the one reached through all four keys, is marked.
        Progetto.Esegui("UPDATE ZALDENIX_LISTA_PROGETTO LEFT JOIN ZALDENIX_DATI_PARTICELLE ON (ZALDENIX_LISTA_PROGETTO.NUMERO = ZALDENIX_DATI_PARTICELLE.NUMERO) AND (ZALDENIX_LISTA_PROGETTO.FOGLIO = ZALDENIX_DATI_PARTICELLE.FOGLIO) AND " &
                        "(ZALDENIX_LISTA_PROGETTO.SEZIONE = ZALDENIX_DATI_PARTICELLE.SEZIONE)  AND (ZALDENIX_LISTA_PROGETTO.CODICE_AMMINISTRATIVO = ZALDENIX_DATI_PARTICELLE.CODICE_AMMINISTRATIVO) " &
                        "SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_TOTINDENNITA = 9999.99; ")
        ' NUMERO is text, and "10" sorts before "11". So 9999.99 belongs to parcel 10, and parcel
        ' 11 keeps 0.
        Assert.Equal({9999.99, 0.0}, Progetto.Leggi("SELECT IND_EXTRA3_TOTINDENNITA FROM ZALDENIX_DATI_PARTICELLE ORDER BY NUMERO").Rows.Cast(Of DataRow).Select(Function(r) CDbl(r(0))))
        ' The update through the join must not add rows to the list table.
        Assert.Equal(1, Progetto.Leggi("SELECT * FROM ZALDENIX_LISTA_PROGETTO").Rows.Count)
    End Sub

    ' Import from XREF db: INSERT INTO [<folder>\<file>;pwd=...].T (...) SELECT [S.col] ... FROM S run on
    ' the other file's connection writes into the project database; with no column list
    ' (ProDATI_ImportZALDENIX4) the columns pair by name.
    <Fact>
    Public Sub Insert_da_un_altro_database()
        ' The source project is made first, and its two tables are filled while it is the current
        ' project.
        Dim Sorgente = Progetto.Nuovo("Sorgente")
        Progetto.Esegui("INSERT INTO [2000_CODICI_COMUNI] (CODICE, SEZIONE, CODICE_CATASTALE, COMUNE) VALUES ('A001', 'X', 'C1', 'ABANO')")
        Progetto.Esegui("INSERT INTO ZALDENIX_DATI_INDIRIZZI (CODICE_FISCALE, LUOGO_DI_NASCITA, DATA_DI_NASCITA) VALUES ('RSSMRA', 'PADOVA', '01/02/1950')")
        ' After this call, Destinazione is the current project and the settings describe it. Leggi
        ' reads from it below.
        Progetto.Nuovo("Destinazione")
        ' The XREF connection opens the source file directly, so the INSERTs below run on the
        ' source side.
        Dim XREF = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & Sorgente & "\Sorgente.accdb"
        ' The bracketed target is folder\file;pwd=..., built from the settings that describe the
        ' current project, so it names Destinazione.accdb.
        Dim Destinazione = "[" & RalreNo.My.Settings.ProjectNAME_FOLDER & "\" & RalreNo.My.Settings.ProjectNAME_ACCDB & ";pwd=YOUR_DB_PASSWORD]"
        Dim Connessione = Progetto.OleDb("OleDbConnection", XREF)
        Connessione.Open()
        ' The SELECT uses [T.col] names, and there is no space before FROM, as in the import form.
        Progetto.OleDb("OleDbCommand", "INSERT INTO " & Destinazione & ".2000_CODICI_COMUNI (CODICE, SEZIONE, CODICE_CATASTALE, COMUNE ) " &
                      "SELECT [2000_CODICI_COMUNI.CODICE], [2000_CODICI_COMUNI.SEZIONE], [2000_CODICI_COMUNI.CODICE_CATASTALE], [2000_CODICI_COMUNI.COMUNE]FROM 2000_CODICI_COMUNI; ", Connessione).ExecuteNonQuery()
        ' With no column list, the three selected columns are stored into the target columns of
        ' the same names. The other target columns stay empty.
        Progetto.OleDb("OleDbCommand", "INSERT INTO " & Destinazione & ".ZALDENIX_DATI_INDIRIZZI  " &
                      "SELECT ZALDENIX_DATI_INDIRIZZI.CODICE_FISCALE, ZALDENIX_DATI_INDIRIZZI.LUOGO_DI_NASCITA, ZALDENIX_DATI_INDIRIZZI.DATA_DI_NASCITA " &
                      "FROM ZALDENIX_DATI_INDIRIZZI; ", Connessione).ExecuteNonQuery()
        Connessione.Close()
        ' Single checks that the copy wrote exactly one town row into the destination.
        Dim Comune = Progetto.Leggi("SELECT * FROM 2000_CODICI_COMUNI").Rows.Cast(Of DataRow).Single()
        Assert.Equal("A001 X C1 ABANO", Comune("CODICE") & " " & Comune("SEZIONE") & " " & Comune("CODICE_CATASTALE") & " " & Comune("COMUNE"))
        Dim Indirizzo = Progetto.Leggi("SELECT * FROM ZALDENIX_DATI_INDIRIZZI").Rows(0)
        Assert.Equal("PADOVA 01/02/1950", Indirizzo("LUOGO_DI_NASCITA") & " " & Indirizzo("DATA_DI_NASCITA"))
    End Sub

    ' The Access functions the code calls: Val in ProDATI_ListaPPCC's ORDER BY, First with a "?"
    ' in HAVING (Print_AvvioProcedimento), Int/Mid$/Right/Left on an AGRI database's BD_TERRENI.
    <Fact>
    Public Sub Funzioni_di_Access()
        Progetto.Nuovo()
        For Each f In {"10", "9", "9a", "100"}
            ' FOGLIO is text: "10", "9", "9a" and "100".
            Progetto.Esegui("INSERT INTO ZALDENIX_LISTA_PROGETTO (CODICE_AMMINISTRATIVO, SEZIONE, FOGLIO, NUMERO) VALUES ('A001', '', ?, '1')", f)
        Next
        ' Val reads the leading digits, giving 10, 9, 9 and 100. The tie between "9" and "9a" is
        ' broken by ID in insertion order. A plain text sort would give "10", "100", "9", "9a"
        ' instead.
        Dim Ordine = Progetto.Leggi("SELECT * FROM ZALDENIX_LISTA_PROGETTO WHERE [ZALDENIX_LISTA_PROGETTO.CODICE_AMMINISTRATIVO] Like 'a%' Order By ZALDENIX_LISTA_PROGETTO.CODICE_AMMINISTRATIVO, ZALDENIX_LISTA_PROGETTO.SEZIONE, Val([ZALDENIX_LISTA_PROGETTO]![FOGLIO]), Val([ZALDENIX_LISTA_PROGETTO]![NUMERO]), ID;")
        Assert.Equal({"9", "9a", "10", "100"}, Ordine.Rows.Cast(Of DataRow).Select(Function(r) r("FOGLIO").ToString()))

        ' H501 appears twice, so only its group can pass Count > 1.
        For Each c In {"H501", "H501", "A001"}
            Progetto.Esegui("INSERT INTO [2000_CODICI_COMUNI] (CODICE) VALUES (?)", c)
        Next
        Dim Connessione = Progetto.OleDb("OleDbConnection", RalreNo.My.Settings.BGA_PRJ_strConn)
        ' The single "?" in HAVING is filled from the one added parameter by position, as OleDb
        ' does.
        Dim Adattatore = Progetto.OleDb("OleDbDataAdapter", "SELECT First([2000_CODICI_COMUNI].CODICE) AS CODICECampo, Count([2000_CODICI_COMUNI].CODICE) AS NumDuplicati FROM 2000_CODICI_COMUNI GROUP BY [2000_CODICI_COMUNI].CODICE " &
                                        "HAVING (((First([2000_CODICI_COMUNI].CODICE))=?) AND ((Count([2000_CODICI_COMUNI].CODICE))>1));", Connessione)
        Adattatore.SelectCommand.Parameters.AddWithValue("CODICE", "H501")
        Dim Dati As New DataSet
        Adattatore.Fill(Dati, "TMP_TABLE")
        ' The H501 group has 2 rows, and Count returns a Long. A001 fails both HAVING conditions.
        Assert.Equal(2L, Dati.Tables("TMP_TABLE").Rows.Cast(Of DataRow).Single()("NumDuplicati"))

        ' A zero-byte file under a fresh name stands in for an AGRI database. The test creates
        ' BD_TERRENI in it through its own connection.
        Dim Agri = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".mdb")
        File.WriteAllBytes(Agri, {})
        Connessione = Progetto.OleDb("OleDbConnection", "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & Agri)
        Connessione.Open()
        Progetto.OleDb("OleDbCommand", "CREATE TABLE BD_TERRENI (COMUNE TEXT, FOGLIO TEXT, NUMERO TEXT, PORZIONE TEXT, DESCRIZIONE_ATTO TEXT, DATA_ATTO TEXT)", Connessione).ExecuteNonQuery()
        Progetto.OleDb("OleDbCommand", "INSERT INTO BD_TERRENI VALUES ('X0042', '3', '17', 'AB', 'Compravendita', '01/01/2000')", Connessione).ExecuteNonQuery()
        Dati = New DataSet
        ' Mid$("X0042",2,10) is "0042", and Int gives 42; times 100 is 4200. FOGLIO "3" times 100
        ' is 300, and Int("17") is 17, for a total of 4517. Right("AB",1) is "B". The first 13
        ' characters of "Compravendita - (01/01/2000)" are "Compravendita".
        Progetto.OleDb("OleDbDataAdapter", "SELECT Int(Mid$([BD_TERRENI]![COMUNE],2,10))*100+([FOGLIO]*100)+Int([BD_TERRENI]![NUMERO]) AS Espr6, Right([BD_TERRENI]![PORZIONE],1) AS Espr5, " &
                       "Left([DESCRIZIONE_ATTO]+' - ('+[DATA_ATTO]+')',13) AS Espr4 FROM BD_TERRENI", Connessione).Fill(Dati, "BD")
        Connessione.Close()
        Dim Riga = Dati.Tables("BD").Rows(0)
        ' CDbl makes 4517 print without decimals whatever numeric type the expression returns.
        Assert.Equal("4517 B Compravendita", CDbl(Riga("Espr6")) & " " & Riga("Espr5") & " " & Riga("Espr4"))
    End Sub

End Class
