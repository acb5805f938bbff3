Imports C1.C1Preview

''' <summary>
''' Print_Indennita and Print_IndennitaIndirizzi (Stampe menu): on open they rebuild the print tables
''' and lay out one indemnity sheet per listed parcel in the preview; MDIParent1's RibbonCheckBox1
''' repeats a sheet once per owner, RibbonCheckBox2 adds the extra indemnity rows 4-6.
''' </summary>
Public Class PrintIndennitaTests

    ' Two listed parcels (list order 1, 2; SEZIONE left Null): the first with two owners, one of
    ' them with an address, and expropriation indemnities left Null; the second with one owner.
    Private Sub Dati()
        ' Every test calls Dati first, so each one starts from a newly created project and sees no
        ' rows left by an earlier test.
        Progetto.Nuovo()
        RalreNo.My.Settings.Print_Schede_Ente = "Comune di Prova - Ufficio Espropri"
        For i = 1 To 6
            ' CallByName sets Print_Schede_Titolo1 through Print_Schede_Titolo6 by building each
            ' property name at run time. The tests expect titles 1 to 3 on every sheet and titles
            ' 4 to 6 only when the extra rows are on.
            CallByName(RalreNo.My.Settings, "Print_Schede_Titolo" & i, CallType.Let, "Titolo " & i)
        Next
        RalreNo.My.Settings.Print_Schede_Note = "* maggiorazioni"
        Progetto.Esegui("INSERT INTO [2000_CODICI_COMUNI] (CODICE, COMUNE) VALUES ('A001', 'Roccabianca')")
        Progetto.Esegui("INSERT INTO [2000_CODICI_QUALITA] (CODICE, QUALITA) VALUES ('SE', 'SEMINATIVO')")
        Progetto.Esegui("INSERT INTO [2000_CODICI_DIRITTI] (CODICE, TITOLO) VALUES ('1', 'Proprieta')")
        ' List entry 2 is inserted before entry 1. Sheets that come out as parcel 100 then parcel
        ' 200 therefore show that the order follows PROGRESSIVO_PROGETTO, not insertion order.
        Progetto.Esegui("INSERT INTO ZALDENIX_LISTA_PROGETTO (PROGRESSIVO_PROGETTO, CODICE_AMMINISTRATIVO, FOGLIO, NUMERO) VALUES (2, 'A001', '7', '200')")
        Progetto.Esegui("INSERT INTO ZALDENIX_LISTA_PROGETTO (PROGRESSIVO_PROGETTO, CODICE_AMMINISTRATIVO, FOGLIO, NUMERO) VALUES (1, 'A001', '7', '100')")
        ' The totals row of this sheet is expected to add the two indemnity columns: 150 + 120.5 =
        ' 270.5 and 150 + 130.5 = 280.5. With the extra rows, 10 and 11 are added to these sums.
        Progetto.Esegui("INSERT INTO ZALDENIX_DATI_PARTICELLE (CODICE_AMMINISTRATIVO, FOGLIO, NUMERO, IDENTIFICATIVO_IMMOBILE, QUALITA, CLASSE, " &
                        "OCCUPARE_SUPERFICIE, OCCUPARE_INDENNITAEUROMQ, OCCUPARE_INDENNITA, OCCUPARE_TOTINDENNITA, ASSERVIRE_SUPERFICIE, ASSERVIRE_INDENNITA, ASSERVIRE_TOTINDENNITA, IND_EXTRA1_INDENNITA, IND_EXTRA1_TOTINDENNITA) " &
                        "VALUES ('A001', '7', '100', '1001', 'SE', '2', 100, 1.5, 150, 150, 40, 120.5, 130.5, 10, 11)")
        ' The second parcel has only occupation values. Its sheet is expected to show 75, which is
        ' what (75.0).ToString() gives.
        Progetto.Esegui("INSERT INTO ZALDENIX_DATI_PARTICELLE (CODICE_AMMINISTRATIVO, FOGLIO, NUMERO, IDENTIFICATIVO_IMMOBILE, OCCUPARE_INDENNITA, OCCUPARE_TOTINDENNITA) VALUES ('A001', '7', '200', '1002', 75, 80)")
        ' Both owners of parcel 1001 hold a 1/2 share. Only this owner has a SEDE and a
        ' CODICE_FISCALE that matches the address row inserted below.
        Progetto.Esegui("INSERT INTO ZALDENIX_DATI_PROPRIETARI (IDENTIFICATIVO_IMMOBILE, CODICE_DIRITTO, COGNOME_RAGIONESOCIALE, NOME, SEDE, CODICE_FISCALE, QUOTA_NUMERATORE, QUOTA_DENOMINATORE) VALUES ('1001', '1', 'ROSSI', 'MARIO', 'A001', 'RSSMRA', 1, 2)")
        Progetto.Esegui("INSERT INTO ZALDENIX_DATI_PROPRIETARI (IDENTIFICATIVO_IMMOBILE, CODICE_DIRITTO, COGNOME_RAGIONESOCIALE, NOME, CODICE_FISCALE, QUOTA_NUMERATORE, QUOTA_DENOMINATORE) VALUES ('1001', '1', 'BIANCHI', 'ANNA', 'BNCNNA', 1, 2)")
        Progetto.Esegui("INSERT INTO ZALDENIX_DATI_PROPRIETARI (IDENTIFICATIVO_IMMOBILE, COGNOME_RAGIONESOCIALE, NOME, CODICE_FISCALE) VALUES ('1002', 'VERDI', 'LUCA', 'VRDLCU')")
        ' The address is joined through CODICE_FISCALE. Only the first owner of parcel 1001 gets a
        ' filled address, and the second owner gets the empty pattern checked in
        ' Schede_con_indirizzi.
        Progetto.Esegui("INSERT INTO ZALDENIX_DATI_INDIRIZZI (CODICE_FISCALE, INDIRIZZO_DI_RESIDENZA, CIVICO_DI_RESIDENZA, LOCALITA_DI_RESIDENZA, CAP_RESIDENZA, COMUNE_DI_RESIDENZA, PROVINCIA_DI_RESIDENZA) VALUES ('RSSMRA', 'VIA ROMA', '1', 'CENTRO', '43010', 'ROCCABIANCA', 'PR')")
    End Sub

    ' Opens the form from its Stampe menu entry, as a user does; returns the laid-out pages.
    Private Function Apri(Indirizzi As Boolean, PerIntestatario As Boolean, Extra As Boolean) As List(Of C1Page)
        ' My.Forms returns the default instance, so the checkboxes set here are the ones the print
        ' forms read when they open.
        Dim Principale = RalreNo.My.Forms.MDIParent1
        Principale.Show()
        ' Both checkboxes are set before the menu click because the sheets are laid out while the
        ' form opens.
        Principale.RibbonCheckBox1.Checked = PerIntestatario
        Principale.RibbonCheckBox2.Checked = Extra
        If Indirizzi Then
            Principale.Print_IndennitaIndirizziToolStripMenuItem.PerformClick()
            Return RalreNo.My.Forms.Print_IndennitaIndirizzi.C1PrintDocument1.Pages
        End If
        Principale.Print_IndennitaToolStripMenuItem.PerformClick()
        Return RalreNo.My.Forms.Print_Indennita.C1PrintDocument1.Pages
    End Function

    ' Closing the main window closes the sheets' window with it.
    Private Sub Chiudi()
        RalreNo.My.Forms.MDIParent1.Close()
    End Sub

    <Fact>
    Public Sub Schede_indennita_una_per_particella_in_ordine_di_lista()
        Dati()
        ' Dialoghi.Avvia arms the automatic answer for message boxes and starts collecting their
        ' texts in Dialoghi.Testi. The Assert.Empty that follows therefore proves that no message
        ' was shown.
        Dialoghi.Avvia(DialogResult.OK)
        Dim Pagine = Apri(False, False, False)
        Assert.Empty(Dialoghi.Testi)
        Assert.Equal(2, Pagine.Count)
        ' A width greater than the height means the sheet is laid out in landscape.
        Assert.True(Pagine(0).Size.Width > Pagine(0).Size.Height)
        Dim p1 = Pagine(0).Texts
        ' Dati sets neither the commessa code nor the project title, so the third and fourth
        ' header texts come from the project that Progetto.Nuovo creates.
        Assert.Equal({"Comune di Prova - Ufficio Espropri", "Scheda di indennita mappali interessati alle opere", "Codice commessa: C-01", "Titolo progetto: Progetto di prova"}, p1.Take(4))
        For Each t In {"1", "A001", "Roccabianca", "7", "100", "SEMINATIVO", "2", "ROSSI", "MARIO", "BIANCHI", "ANNA", "RSSMRA", "Proprieta",
                       "Titolo 1", "Titolo 2", "Titolo 3", "* maggiorazioni", "Totali:", "1.5", "150", "120.5", "130.5",
                       (150 + 120.5).ToString(), (150 + 130.5).ToString()}
            Assert.Contains(t, p1)
        Next
        ' RibbonCheckBox2 is off here, so titles 4 to 6 must not appear. The owner of parcel 200
        ' must not leak onto the sheet of parcel 100.
        Assert.DoesNotContain("Titolo 4", p1)
        Assert.DoesNotContain("VERDI", p1)
        Assert.Contains("200", Pagine(1).Texts)
        Assert.Contains("VERDI", Pagine(1).Texts)
        Assert.Contains((75.0).ToString(), Pagine(1).Texts)

        ' The preview pages through the sheets
        Dim Anteprima = RalreNo.My.Forms.Print_Indennita.C1PrintPreviewControl1
        ' The preview's own toolbar is its only ToolStrip child. Items(3) is the next-page button
        ' and Items(2) is the page label.
        Dim Barra = Anteprima.Controls.OfType(Of ToolStrip)().Single()
        Barra.Items(3).PerformClick()
        ' StartPage is zero-based, so 1 means the second sheet, which matches the label "Pagina 2
        ' di 2".
        Assert.Equal(1, Anteprima.PreviewPane.StartPage)
        Assert.Equal("Pagina 2 di 2", Barra.Items(2).Text)
        Chiudi()
    End Sub

    <Fact>
    Public Sub Schede_una_per_intestatario_e_righe_extra()
        Dati()
        Dim Pagine = Apri(False, True, True)
        ' Parcel 1 has two owners: two copies of its sheet, then the sheet of parcel 2
        Assert.Equal(3, Pagine.Count)
        ' The two copies have identical texts. Each copy lists both owners of parcel 100 rather
        ' than one owner per copy.
        Assert.Equal(Pagine(0).Texts, Pagine(1).Texts)
        Assert.Contains("VERDI", Pagine(2).Texts)
        ' With the extra rows the totals become 150 + 120.5 + 10 = 280.5 and 150 + 130.5 + 11 =
        ' 291.5.
        For Each t In {"Titolo 4", "Titolo 5", "Titolo 6", "10", "11", (150 + 120.5 + 10).ToString(), (150 + 130.5 + 11).ToString()}
            Assert.Contains(t, Pagine(0).Texts)
        Next
        Chiudi()
    End Sub

    <Fact>
    Public Sub Schede_con_indirizzi()
        Dati()
        Dialoghi.Avvia(DialogResult.OK)
        Dim Pagine = Apri(True, False, False)
        Assert.Empty(Dialoghi.Testi)
        Assert.Equal(2, Pagine.Count)
        Assert.Contains("Indirizzo", Pagine(0).Texts)
        Assert.Contains("VIA ROMA 1, CENTRO - 43010 ROCCABIANCA (PR)", Pagine(0).Texts)
        ' An owner with no address row still gets an address line. Only the separators of the
        ' address format remain, with every field empty.
        Assert.Contains(" ,  -   ()", Pagine(0).Texts)
        Assert.Contains((150 + 130.5).ToString(), Pagine(0).Texts)
        Assert.Contains("VERDI", Pagine(1).Texts)
        Chiudi()
    End Sub

    ' Each opening rebuilds the print tables from the current data.
    <Fact>
    Public Sub Le_tabelle_di_stampa_si_ricostruiscono_ad_ogni_apertura()
        Dati()
        ' With one sheet per owner, parcel 100 gives 2 pages and parcel 200 gives 1, for 3 in all.
        Assert.Equal(3, Apri(False, True, False).Count)
        Chiudi()
        ' The project data is changed between the two openings: parcel 100 is removed from the
        ' list and the owner of parcel 200 is renamed.
        Progetto.Esegui("DELETE FROM ZALDENIX_LISTA_PROGETTO WHERE NUMERO = '100'")
        Progetto.Esegui("UPDATE ZALDENIX_DATI_PROPRIETARI SET COGNOME_RAGIONESOCIALE = 'NERI' WHERE CODICE_FISCALE = 'VRDLCU'")
        Dim Pagine = Apri(False, True, False)
        Assert.Single(Pagine)
        Assert.Contains("NERI", Pagine(0).Texts)
        ' Only one row is left in each print table, so the first opening's rows were dropped
        ' rather than kept beside the new ones.
        Assert.Equal(1, Progetto.Leggi("SELECT * FROM PRINT_DATI_PARTICELLE").Rows.Count)
        Assert.Equal(1, Progetto.Leggi("SELECT * FROM PRINT_DATI_PROPRIETARI").Rows.Count)
        Chiudi()
    End Sub

    ' An error while the sheets are built is reported with the window's own name.
    <Fact>
    Public Sub Errore_riportato_col_nome_della_finestra()
        Dim Cartella = Progetto.Nuovo()
        ' Deleting the project file makes the sheet build fail inside MakeDoc1.
        IO.File.Delete(IO.Path.Combine(Cartella, "Prova.zaldenix"))
        Dialoghi.Avvia(DialogResult.OK)
        Apri(False, False, False)
        ' Single also requires that exactly one message was shown for the failure.
        Assert.Contains("(Print_Indennita - MakeDoc1)", Dialoghi.Testi.Single())
        Chiudi()
    End Sub

End Class
