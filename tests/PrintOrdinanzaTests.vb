Imports System.IO

''' <summary>Print_Ordinanza: the decree table and the decree written through the Word stand-in.</summary>
Public Class PrintOrdinanzaTests

    ' Two listed parcels, the first with two owners of one group, the second with one owner.
    Private Function Apri_Con_Dati() As RalreNo.Print_Ordinanza
        ' Each call starts a fresh project, so the rows added below are the only parcel data.
        Progetto.Nuovo()
        Progetto.Esegui("INSERT INTO [2000_CODICI_COMUNI] (CODICE, COMUNE) VALUES ('H501', 'ROMA')")
        ' Each array holds list order, FOGLIO, NUMERO, property id, area and price per square
        ' metre. Area times price gives 250 × 5 = 1250 and 80 × 2.5 = 200, which makes a decree
        ' total of 1450.
        For Each p In {New Object() {1, "10", "100", 1001, 250.0, 5.0}, New Object() {2, "11", "7", 1002, 80.0, 2.5}}
            ' Esegui binds the question-mark placeholders in order to the trailing arguments.
            Progetto.Esegui("INSERT INTO ZALDENIX_LISTA_PROGETTO (PROGRESSIVO_PROGETTO, CODICE_AMMINISTRATIVO, SEZIONE, FOGLIO, NUMERO) VALUES (?, 'H501', '', ?, ?)", p(0), p(1), p(2))
            ' p(4) * p(5) is computed on Object values by late binding. The same product fills
            ' both ESPROPRIARE_INDENNITA and ESPROPRIARE_TOTINDENNITA.
            Progetto.Esegui("INSERT INTO ZALDENIX_DATI_PARTICELLE (CODICE_AMMINISTRATIVO, SEZIONE, FOGLIO, NUMERO, IDENTIFICATIVO_IMMOBILE, ESPROPRIARE_SUPERFICIE, ESPROPRIARE_INDENNITAEUROMQ, ESPROPRIARE_INDENNITA, ESPROPRIARE_TOTINDENNITA, DATA_CONVOCAZIONE, TECNICO_CONVOCAZIONE) VALUES ('H501', '', ?, ?, ?, ?, ?, ?, ?, '20/01/2027', 'Verdi')", p(1), p(2), p(3), p(4), p(5), p(4) * p(5), p(4) * p(5))
        Next
        ' Owners of parcel 1001 share ID_DITTA '7', and the owner of 1002 has '8'. Two of the
        ' three owners have Null names and fiscal codes.
        Progetto.Esegui("INSERT INTO ZALDENIX_DATI_PROPRIETARI (IDENTIFICATIVO_IMMOBILE, COGNOME_RAGIONESOCIALE, NOME, CODICE_FISCALE, ID_DITTA) VALUES (1001, 'ROSSI', 'MARIO', 'RSSMRA60', '7'), (1001, 'BIANCHI', NULL, NULL, '7'), (1002, 'NERI', NULL, NULL, '8')")
        ' The default instance is captured before the menu click. The tests then inspect the same
        ' form that the click shows.
        Dim Finestra = RalreNo.My.Forms.Print_Ordinanza
        RalreNo.My.Forms.MDIParent1.Show()
        RalreNo.My.Forms.MDIParent1.Print_OrdinanzaToolStripMenuItem.PerformClick()
        Return Finestra
    End Function

    <Fact>
    Public Sub Apertura_e_Crea_tabella_dati_una_riga_per_particella()
        Dim Finestra = Apri_Con_Dati()
        Assert.True(Finestra.Visible)
        ' Opening the form is expected to overwrite the third sheet title setting.
        Assert.Equal("Superficie da espropriare", RalreNo.My.Settings.Print_Schede_Titolo3)

        ' Button1 builds PRINT_DATI_ORDINANZA with one row per parcel, even though parcel 1001 has
        ' two owners. That row carries their shared ID_DITTA.
        Finestra.Button1.PerformClick()
        Dim Righe = Progetto.Leggi("SELECT * FROM PRINT_DATI_ORDINANZA ORDER BY NUMERO")
        Assert.Equal(2, Righe.Rows.Count)
        Assert.Equal("7", Righe.Rows(0)("ID_DITTA").ToString)
        Assert.Equal(1250.0, CDbl(Righe.Rows(0)("ESPROPRIARE_TOTINDENNITA")))
        ' OCCUPARE_INDENNITA was never inserted, so the build is expected to store 0 rather than
        ' Null.
        Assert.Equal(0.0, CDbl(Righe.Rows(1)("OCCUPARE_INDENNITA")))
        Assert.Equal(2, Finestra.C1TrueDBGrid1.Splits(0).Rows.Count)
        ' Column Filter: one click gives every column its drop-down and checks the item
        Finestra.ColumnFilterToolStripMenuItem.PerformClick()
        Assert.True(Finestra.ColumnFilterToolStripMenuItem.Checked)
        Assert.All(Finestra.C1TrueDBGrid1.Columns.Cast(Of C1.Win.C1TrueDBGrid.C1DataColumn), Sub(c) Assert.True(c.FilterDropdown))

        ' Inser. dati di convoc.: each row gets its parcel's convocation
        Finestra.Button4.PerformClick()
        ' Button4 copies each parcel's convocation technician into the print rows. Rows(1) has no
        ' ORDER BY and relies on the table's own row order.
        Assert.Equal("Verdi", Progetto.Leggi("SELECT * FROM PRINT_DATI_ORDINANZA").Rows(1)("TECNICO_CONVOCAZIONE"))
        ' A second build replaces the rows of the first.
        Finestra.Button1.PerformClick()
        Assert.Equal(2, Progetto.Leggi("SELECT * FROM PRINT_DATI_ORDINANZA").Rows.Count)

        ' Yes answers the delete confirmation. The confirming message is then collected in
        ' Dialoghi.Testi.
        Dialoghi.Avvia(DialogResult.Yes)
        Finestra.DeleteAllDataToolStripMenuItem.PerformClick()
        Assert.Equal(0, Progetto.Leggi("SELECT * FROM PRINT_DATI_ORDINANZA").Rows.Count)
        Assert.Contains("All data deleted ... ", Dialoghi.Testi)
        Finestra.Close()
    End Sub

    <Fact>
    Public Sub Decreto_WORD_completo_e_compatto_per_il_tipo_scelto()
        Dim Finestra = Apri_Con_Dati()
        ' A listed parcel without cadastral data, and one without an expropriation: neither is in the decree.
        Progetto.Esegui("INSERT INTO ZALDENIX_LISTA_PROGETTO (PROGRESSIVO_PROGETTO, CODICE_AMMINISTRATIVO, SEZIONE, FOGLIO, NUMERO) VALUES (3, 'H501', '', '12', '9'), (4, 'H501', '', '12', '5')")
        Progetto.Esegui("INSERT INTO ZALDENIX_DATI_PARTICELLE (CODICE_AMMINISTRATIVO, SEZIONE, FOGLIO, NUMERO, IDENTIFICATIVO_IMMOBILE, ASSERVIRE_SUPERFICIE) VALUES ('H501', '', '12', '5', 1005, 30)")
        Finestra.Button1.PerformClick()
        ' RadioButton3 picks the expropriation kind, which also names the output file
        ' "(Espropriazione)".
        Finestra.RadioButton3.Checked = True
        ' With CheckBox1 cleared the full decree has no Maggiorazioni section. After CheckBox1 is
        ' set, the compact decree includes it.
        Finestra.CheckBox1.Checked = False
        Dialoghi.Avvia(DialogResult.OK)

        Finestra.Button2.PerformClick()
        ' The output file is named from ProjectNAME_FOLDER, the project name and the decree kind.
        Dim Completo = File.ReadAllText(Path.Combine(RalreNo.My.Settings.ProjectNAME_FOLDER, "Prova - Decreto completo (Espropriazione).docx"))
        Assert.Contains("DECRETO DI ESPROPRIAZIONE", Completo)
        Assert.Contains("Fg.: 10 Pc.: 100", Completo)
        Assert.Contains("ROSSI MARIO - C.F.: RSSMRA60", Completo)
        Assert.DoesNotContain("Prog. 3", Completo)
        Assert.DoesNotContain("Pc.: 5", Completo)
        Assert.Contains("Indennità totale: € 1250", Completo)
        Assert.DoesNotContain("Maggiorazioni", Completo)
        ' Commas are turned into dots so the check holds whichever decimal separator the culture
        ' uses; 1250 + 200 gives 1450.00.
        Assert.Contains("Totale indennità: € 1450.00", Completo.Replace(",", "."))

        Finestra.CheckBox1.Checked = True
        Finestra.Button3.PerformClick()
        Dim Compatto = File.ReadAllLines(Path.Combine(RalreNo.My.Settings.ProjectNAME_FOLDER, "Prova - Decreto compatto (Espropriazione).docx"))
        ' In the compact decree each parcel starts on a line beginning "Ditta n.", so two lines
        ' mean two parcels.
        Dim Particelle = Compatto.Where(Function(l) l.StartsWith("Ditta n.")).ToList()
        Assert.Equal(2, Particelle.Count)
        Assert.Contains("Maggiorazioni", Particelle(0))
        Assert.Contains("NERI", Particelle(1))
        Finestra.Close()
    End Sub

End Class
