' Builds a landscape print preview of indemnity cards, one card per row of the project's parcel
' list, in the form's C1PrintDocument1. On load, Aggiorna_Tabelle_Stampa first empties and refills
' two print tables, PRINT_DATI_PARTICELLE and PRINT_DATI_PROPRIETARI, from the project tables.
' MakeDoc1 then reads only those print tables, so it must run after the refresh. For every parcel
' row it appends a heading, a cadastral table, an owners table queried by parcel id, and an
' indemnity table with totals. The connection string, project file location and card titles come
' from My.Settings. Two ribbon check boxes on MDIParent1 control whether a card repeats per owner
' and whether three extra indemnity rows are shown.
Imports System.Windows.Forms
Imports C1.C1Preview
Imports System.Data.OleDb

Public Class Print_IndennitaIndirizzi
    Dim TORMEDOR_connection As OleDbConnection
    Dim TORMEDOR_dataadapter As OleDbDataAdapter
    Dim TORMEDOR_dataset As DataSet
    Dim TORMEDOR_builder As OleDbCommandBuilder

    ''' <summary>
    ''' Load handler that drives the whole build: refresh the print tables, fill the document, then
    ''' lay it out. Both helpers catch their own exceptions and show a message, so this handler
    ''' always reaches Reflow and the cursor reset. If the refresh fails, MakeDoc1 still runs on
    ''' whatever the print tables hold at that point, which may be a partial rebuild.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Pumps pending window messages so the form can paint before the blocking database work
        ' starts.
        Application.DoEvents()

        ' The catch block of each helper also resets the cursor, so after a refresh error MakeDoc1
        ' runs with the default cursor.
        Me.Cursor = Cursors.WaitCursor

        ''--UPD TABELLE STAMPA
        Aggiorna_Tabelle_Stampa()

        ''--CREO IL REPORT
        MakeDoc1(C1PrintDocument1)

        ' MakeDoc1 only appends render objects to doc.Body. Pagination, the page breaks set on the
        ' indemnity tables and any style changes made after Add take effect here.
        C1PrintDocument1.Reflow()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Fills doc with one card per PRINT_DATI_PARTICELLE row. A card has a heading, a cadastral
    ''' table, an owners table and an indemnity table, and each card ends with a page break except
    ''' the last. The main connection stays open for the whole loop, while each owner lookup opens
    ''' its own short-lived connection. Any exception stops the build, shows the message and copies
    ''' it to the clipboard. Objects already added stay in the document because Clear runs only at
    ''' the start.
    ''' </summary>
    Private Sub MakeDoc1(ByVal doc As C1PrintDocument)
        ' Declared before the Try as Nothing so the Catch can tell whether the connection was ever
        ' created. It shadows the class field of the same name, so everything in this method uses
        ' the local.
        Dim TORMEDOR_connection As OleDbConnection = Nothing
        Try
            Application.DoEvents()

            ''--RIPULISCO IL REPORT
            doc.Clear()

            '' impostazione delle misure della pagina
            doc.PageLayout.PageSettings.Landscape = True
            ' Each margin is 10mm. The fixed column widths set below are laid out inside the
            ' landscape page left by these margins.
            doc.PageLayout.PageSettings.TopMargin = New Unit("10mm")
            doc.PageLayout.PageSettings.LeftMargin = New Unit("10mm")
            doc.PageLayout.PageSettings.RightMargin = New Unit("10mm")
            doc.PageLayout.PageSettings.BottomMargin = New Unit("10mm")

            ''--CARICO DATI PROGETTO
            Dim TORMEDOR_dataadapter As OleDbDataAdapter
            Dim TORMEDOR_dataset As DataSet
            Dim TORMEDOR_builder As OleDbCommandBuilder
            ' Only this select needs a string; the owner query is built separately inside the
            ' loop.
            Dim TORMEDOR_sqlcmd As String

            ' Ordering by PROGRESSIVO_PROGETTO prints cards in project order. Several rows can
            ' share a progressive when one project entry matched more than one parcel record. They
            ' come out next to each other, with no further ordering among them.
            TORMEDOR_sqlcmd = "Select * From PRINT_DATI_PARTICELLE ORDER BY PROGRESSIVO_PROGETTO; "
            ' Opened here and closed only after the loop ends. The Catch closes it on failure.
            TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_connection.Open()
            TORMEDOR_dataset = New DataSet
            TORMEDOR_dataadapter = New OleDbDataAdapter(TORMEDOR_sqlcmd, TORMEDOR_connection)
            ' Every later lookup uses the table name "TMP_TABLE", so the name given here must
            ' match them.
            TORMEDOR_dataadapter.Fill(TORMEDOR_dataset, "TMP_TABLE")

            ''--DATI DI TESTATA
            Dim TORMEDOR_strline As String
            ' Both stay empty strings if the file read below fails before assigning them. In that
            ' case the Catch fires anyway and no card is built.
            Dim TORMEDOR_CODICE_COMMESSA As String = ""
            Dim TORMEDOR_TITOLO_COMMESSA As String = ""

            'CARICO I DATI GENERICI DEL PROGETTO CORRENTE
            FileOpen(1, My.Settings.ProjectNAME_FOLDER & "\" & My.Settings.ProjectNAME & ".zaldenix", OpenMode.Input)
            TORMEDOR_strline = LineInput(1)
            TORMEDOR_CODICE_COMMESSA = LineInput(1)
            TORMEDOR_strline = LineInput(1)
            TORMEDOR_TITOLO_COMMESSA = LineInput(1)
            ' FileClose with no arguments closes every file opened with FileOpen, including file
            ' number 1 used above.
            FileClose()

            ''--CICLO LA TABELLA TMP PER RIEMPIRE LE TABELLE DELLA STAMPA
            If (TORMEDOR_dataset.Tables("TMP_TABLE").Rows.Count - 1) <> -1 Then
                For _iRow = 0 To TORMEDOR_dataset.Tables("TMP_TABLE").Rows.Count - 1
                    ' The parcel id is kept as a Double and later turned back into text for the
                    ' owner query. A Null or empty IDENTIFICATIVO_IMMOBILE leaves it at 0, so the
                    ' owner query then looks for "0". A stored id of 12345 becomes the text
                    ' "12345".
                    Dim TORMEDOR_indirizzo As Double = 0
                    Dim TORMEDOR_ciclo2 As Integer = 1
                    If Not String.IsNullOrEmpty(TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("IDENTIFICATIVO_IMMOBILE").ToString) Then
                        ' Assigning the field object to a Double relies on implicit conversion. A
                        ' non-numeric id throws here and ends the whole build through the outer
                        ' Catch.
                        TORMEDOR_indirizzo = TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("IDENTIFICATIVO_IMMOBILE")
                    End If
' Target of the GoTo at the end of the loop body. Jumping here rebuilds the whole card for the
' same parcel row and reruns the owner query. TORMEDOR_ciclo2 and TORMEDOR_indirizzo keep their
' values because their Dim lines sit above the label and run only once per row.
NEXT_IND:

                    ''--STAMPO L'INTESTAZIONE
                    Dim TORMEDOR_RenderText As New C1.C1Preview.RenderText(doc)
                    ' Organisation heading taken from the Print_Schede_Ente setting, in bold 10pt.
                    ' The variable is reused below, but each block gets a fresh RenderText before
                    ' it is added.
                    TORMEDOR_RenderText.Text = My.Settings.Print_Schede_Ente & vbCrLf
                    TORMEDOR_RenderText.Style.Font = New Font("Arial", 10, FontStyle.Bold)
                    doc.Body.Children.Add(TORMEDOR_RenderText)

                    TORMEDOR_RenderText = New C1.C1Preview.RenderText(doc)
                    ' Fixed subtitle in italic 9pt with a blank line after it.
                    TORMEDOR_RenderText.Text = "Scheda di indennita mappali interessati alle opere" & vbCrLf & vbCrLf
                    TORMEDOR_RenderText.Style.Font = New Font("Arial", 9, FontStyle.Italic)
                    doc.Body.Children.Add(TORMEDOR_RenderText)

                    ''--INFO DELLA COMMESSA
                    TORMEDOR_RenderText = New C1.C1Preview.RenderText(doc)
                    ' The job code and title come from the project file read once before the loop,
                    ' so every card shows the same two lines.
                    TORMEDOR_RenderText.Text = "Codice commessa: " & TORMEDOR_CODICE_COMMESSA & vbCrLf
                    TORMEDOR_RenderText.Text = TORMEDOR_RenderText.Text & "Titolo progetto: " & TORMEDOR_TITOLO_COMMESSA & vbCrLf & vbCrLf
                    TORMEDOR_RenderText.Style.Font = New Font("Arial", 9, FontStyle.Regular)
                    doc.Body.Children.Add(TORMEDOR_RenderText)

                    ''--DEFINISCO E RIEMPIO LA TABELLA
                    Dim TORMEDOR_RenderTable As New C1.C1Preview.RenderTable(doc)
                    ' Zero padding keeps the 5mm row heights set below from being eaten by cell
                    ' padding.
                    TORMEDOR_RenderTable.Style.Padding.All = New Unit("0mm")

                    ' Row 0 holds group headings over 13 columns (0 to 12). The empty texts in
                    ' columns 2, 3, 5 and 7 to 12 are cells that the spans below cover.
                    TORMEDOR_RenderTable.Cells(0, 0).Text = "Id"

                    TORMEDOR_RenderTable.Cells(0, 1).Text = "Comune"
                    TORMEDOR_RenderTable.Cells(0, 2).Text = ""
                    TORMEDOR_RenderTable.Cells(0, 3).Text = ""

                    TORMEDOR_RenderTable.Cells(0, 4).Text = "Dati identificativi"
                    TORMEDOR_RenderTable.Cells(0, 5).Text = ""

                    TORMEDOR_RenderTable.Cells(0, 6).Text = "Dati classamento"
                    TORMEDOR_RenderTable.Cells(0, 7).Text = ""
                    TORMEDOR_RenderTable.Cells(0, 8).Text = ""
                    TORMEDOR_RenderTable.Cells(0, 9).Text = ""
                    TORMEDOR_RenderTable.Cells(0, 10).Text = ""
                    TORMEDOR_RenderTable.Cells(0, 11).Text = ""
                    TORMEDOR_RenderTable.Cells(0, 12).Text = ""

                    ' The group heading is written again through the cell's RenderText, then spans
                    ' three columns: Cod.Amm., the unlabelled municipality name column and
                    ' Sezione.
                    DirectCast(TORMEDOR_RenderTable.Cells(0, 1).RenderObject, C1.C1Preview.RenderText).Text = "Comune"
                    TORMEDOR_RenderTable.Cells(0, 1).SpanCols = 3
                    TORMEDOR_RenderTable.Cells(0, 1).SpanRows = 1

                    ' Spans the two columns Foglio and Particella.
                    DirectCast(TORMEDOR_RenderTable.Cells(0, 4).RenderObject, C1.C1Preview.RenderText).Text = "Dati identificativi"
                    TORMEDOR_RenderTable.Cells(0, 4).SpanCols = 2
                    TORMEDOR_RenderTable.Cells(0, 4).SpanRows = 1

                    ' Spans the seven columns from Qualità to Red.Agr.€. The spans 1 + 3 + 2 + 7
                    ' add up to the 13 columns used in rows 1 and 2.
                    DirectCast(TORMEDOR_RenderTable.Cells(0, 6).RenderObject, C1.C1Preview.RenderText).Text = "Dati classamento"
                    TORMEDOR_RenderTable.Cells(0, 6).SpanCols = 7
                    TORMEDOR_RenderTable.Cells(0, 6).SpanRows = 1

                    ' Row 1 holds the column sub-headings. Column 2 has no sub-heading; its data
                    ' cell holds the municipality name.
                    TORMEDOR_RenderTable.Cells(1, 0).Text = "prog"
                    TORMEDOR_RenderTable.Cells(1, 1).Text = "Cod.Amm."
                    TORMEDOR_RenderTable.Cells(1, 2).Text = ""
                    TORMEDOR_RenderTable.Cells(1, 3).Text = "Sezione"
                    TORMEDOR_RenderTable.Cells(1, 4).Text = "Foglio"
                    TORMEDOR_RenderTable.Cells(1, 5).Text = "Particella"
                    TORMEDOR_RenderTable.Cells(1, 6).Text = "Qualità"
                    TORMEDOR_RenderTable.Cells(1, 7).Text = "Classe"
                    TORMEDOR_RenderTable.Cells(1, 8).Text = "Ha"
                    TORMEDOR_RenderTable.Cells(1, 9).Text = "A"
                    TORMEDOR_RenderTable.Cells(1, 10).Text = "Ca"
                    TORMEDOR_RenderTable.Cells(1, 11).Text = "Red.Dom.€"
                    TORMEDOR_RenderTable.Cells(1, 12).Text = "Red.Agr.€"

                    ' Row 2 is the single data row for the current parcel. ToString turns a Null
                    ' field into an empty cell, so a project entry with no matching parcel data
                    ' shows only its progressive number.
                    TORMEDOR_RenderTable.Cells(2, 0).Text = TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("PROGRESSIVO_PROGETTO").ToString
                    TORMEDOR_RenderTable.Cells(2, 1).Text = TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("CODICE_AMMINISTRATIVO").ToString
                    TORMEDOR_RenderTable.Cells(2, 2).Text = TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("COMUNE").ToString
                    TORMEDOR_RenderTable.Cells(2, 3).Text = TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("SEZIONE").ToString
                    TORMEDOR_RenderTable.Cells(2, 4).Text = TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("FOGLIO").ToString
                    TORMEDOR_RenderTable.Cells(2, 5).Text = TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("NUMERO").ToString
                    TORMEDOR_RenderTable.Cells(2, 6).Text = TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("QUALITA_DESCRIZIONE").ToString
                    TORMEDOR_RenderTable.Cells(2, 7).Text = TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("CLASSE").ToString
                    ' Area is printed as stored, split over hectares, ares and centiares. For
                    ' example 1, 25 and 40 in these three cells reads as 1 ha 25 a 40 ca.
                    TORMEDOR_RenderTable.Cells(2, 8).Text = TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("SUP_ETTARI").ToString
                    TORMEDOR_RenderTable.Cells(2, 9).Text = TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("SUP_ARE").ToString
                    TORMEDOR_RenderTable.Cells(2, 10).Text = TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("SUP_CENTIARE").ToString
                    TORMEDOR_RenderTable.Cells(2, 11).Text = TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("REDDITO_DOMINICALE_EURO").ToString
                    TORMEDOR_RenderTable.Cells(2, 12).Text = TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("REDDITO_AGRARIO_EURO").ToString

                    ' Style set on the table applies to every cell. The font size is in pixels,
                    ' not points, which makes the text smaller than the 9pt headings.
                    TORMEDOR_RenderTable.Style.TextAlignHorz = AlignHorzEnum.Center
                    TORMEDOR_RenderTable.Style.TextAlignVert = AlignVertEnum.Center
                    TORMEDOR_RenderTable.Style.Font = New Font("Arial Narrow", 8.0F, FontStyle.Regular, GraphicsUnit.Pixel)

                    ' Auto sizing covers every row and column that is not fixed here. Only the Id
                    ' column (10mm) and the municipality name column (60mm) get fixed widths.
                    TORMEDOR_RenderTable.RowSizingMode = TableSizingModeEnum.Auto
                    TORMEDOR_RenderTable.Rows(0).Height = New Unit("5mm")
                    TORMEDOR_RenderTable.Rows(1).Height = New Unit("5mm")
                    TORMEDOR_RenderTable.Rows(2).Height = New Unit("5mm")
                    TORMEDOR_RenderTable.ColumnSizingMode = TableSizingModeEnum.Auto
                    TORMEDOR_RenderTable.Cols(0).Width = New Unit("10mm")
                    TORMEDOR_RenderTable.Cols(2).Width = New Unit("60mm")

                    ' The table is added before its grid and colours are set. This works because
                    ' layout happens only at Reflow, so later style changes on the same object
                    ' still show.
                    doc.Body.Children.Add(TORMEDOR_RenderTable)

                    'Set table grid
                    TORMEDOR_RenderTable.Style.GridLines.All = New LineDef(New Unit("1pt"), Color.Black)
                    TORMEDOR_RenderTable.Style.GridLines.Horz = New LineDef(New Unit("1pt"), Color.Gray)
                    TORMEDOR_RenderTable.Style.GridLines.Vert = New LineDef(New Unit("1pt"), Color.Gray)

                    'Set intestazione
                    TORMEDOR_RenderTable.Rows(0).Style.TextColor = Color.DarkBlue
                    TORMEDOR_RenderTable.Rows(1).Style.TextColor = Color.DarkBlue

                    ' The rectangle is column 0, row 2, 13 columns wide and 1 row high, so it
                    ' covers exactly the data row.
                    TORMEDOR_RenderTable.UserCellGroups.Add(New UserCellGroup(New Rectangle(0, 2, 13, 1)))
                    ' Index 0 is the group added just above, because the table is new on each
                    ' pass.
                    TORMEDOR_RenderTable.UserCellGroups(0).Style.BackColor = Color.PaleTurquoise

                    ''STAMPO LE INFO DELLA DITTA/E
                    TORMEDOR_RenderText = New C1.C1Preview.RenderText(doc)
                    ' Heading for the owners block; the owners table follows it directly.
                    TORMEDOR_RenderText.Text = vbCrLf & "Dati relativi al/ai proprietario/i " & vbCrLf & vbCrLf
                    TORMEDOR_RenderText.Style.Font = New Font("Arial", 9, FontStyle.Bold)
                    doc.Body.Children.Add(TORMEDOR_RenderText)

                    ''--CARICO DATI PROPRIETARI
                    Dim TORMEDOR_connection_PROP As OleDbConnection
                    Dim TORMEDOR_dataadapter_PROP As OleDbDataAdapter
                    Dim TORMEDOR_dataset_PROP As DataSet
                    Dim TORMEDOR_sqlcmd_PROP As String

                    ''--DEFINISCO QUERY PER RECUPERARE I DATI DEI PROPRIETARI
                    TORMEDOR_sqlcmd_PROP = "Select * From PRINT_DATI_PROPRIETARI WHERE " &
                                        "IDENTIFICATIVO_IMMOBILE LIKE ? ;"
                    ''--CARICO DATASET PROPRIETARI ASSOCIATI
                    TORMEDOR_connection_PROP = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
                    ' A separate connection per card, closed in the Finally even when Fill throws.
                    ' The exception then still reaches the outer Catch.
                    TORMEDOR_connection_PROP.Open()
                    TORMEDOR_dataset_PROP = New DataSet
                    TORMEDOR_dataadapter_PROP = New OleDbDataAdapter(TORMEDOR_sqlcmd_PROP, TORMEDOR_connection_PROP)
                    ' OleDb binds "?" placeholders by position, so the parameter name here is only
                    ' a label. With no wildcard characters in the value, LIKE matches owners whose
                    ' IDENTIFICATIVO_IMMOBILE text is exactly the parcel id, for example "12345".
                    TORMEDOR_dataadapter_PROP.SelectCommand.Parameters.AddWithValue("IDENTIFICATIVO_IMMOBILE", TORMEDOR_indirizzo.ToString)
                    Try
                        ' The fetched owner rows go into "TMP_TABLE_PROP", the name used by the
                        ' lookups below.
                        TORMEDOR_dataadapter_PROP.Fill(TORMEDOR_dataset_PROP, "TMP_TABLE_PROP")
                    Finally
                        TORMEDOR_connection_PROP.Close()
                    End Try

                    ''--DEFINISCO LA TABELLA DEI PROPRIETARI
                    Dim TORMEDOR_RenderTable_PROP As New C1.C1Preview.RenderTable(doc)
                    ' The owners table has ten columns. Row 0 is the header and owner rows start
                    ' at row 1.
                    TORMEDOR_RenderTable_PROP.Style.Padding.All = New Unit("0mm")
                    TORMEDOR_RenderTable_PROP.Cells(0, 0).Text = "Tit."
                    TORMEDOR_RenderTable_PROP.Cells(0, 1).Text = "Tit.non.cod."

                    TORMEDOR_RenderTable_PROP.Cells(0, 2).Text = "Num."
                    TORMEDOR_RenderTable_PROP.Cells(0, 3).Text = "Den."
                    TORMEDOR_RenderTable_PROP.Cells(0, 4).Text = "Reg."
                    TORMEDOR_RenderTable_PROP.Cells(0, 5).Text = "Cognome o Ragione Sociale"
                    TORMEDOR_RenderTable_PROP.Cells(0, 6).Text = "Nome "
                    TORMEDOR_RenderTable_PROP.Cells(0, 7).Text = "Sede"
                    TORMEDOR_RenderTable_PROP.Cells(0, 8).Text = "Codice Fiscale"
                    TORMEDOR_RenderTable_PROP.Cells(0, 9).Text = "Indirizzo"

                    ''--CICLO LA TABELLA TMP PER RIEMPIRE LE TABELLE DELLA STAMPA
                    If (TORMEDOR_dataset_PROP.Tables("TMP_TABLE_PROP").Rows.Count - 1) <> -1 Then
                        ' Owner n goes to table row n + 1. For example, three owners fill rows 1
                        ' to 3.
                        For _iRow_PROP = 0 To TORMEDOR_dataset_PROP.Tables("TMP_TABLE_PROP").Rows.Count - 1

                            TORMEDOR_RenderTable_PROP.Cells(_iRow_PROP + 1, 0).Text = TORMEDOR_dataset_PROP.Tables("TMP_TABLE_PROP").Rows(_iRow_PROP)("TITOLO_DIRITTO").ToString
                            TORMEDOR_RenderTable_PROP.Cells(_iRow_PROP + 1, 1).Text = TORMEDOR_dataset_PROP.Tables("TMP_TABLE_PROP").Rows(_iRow_PROP)("TITOLO_NON_CODIFICATO").ToString
                            TORMEDOR_RenderTable_PROP.Cells(_iRow_PROP + 1, 2).Text = TORMEDOR_dataset_PROP.Tables("TMP_TABLE_PROP").Rows(_iRow_PROP)("QUOTA_NUMERATORE").ToString
                            TORMEDOR_RenderTable_PROP.Cells(_iRow_PROP + 1, 3).Text = TORMEDOR_dataset_PROP.Tables("TMP_TABLE_PROP").Rows(_iRow_PROP)("QUOTA_DENOMINATORE").ToString
                            TORMEDOR_RenderTable_PROP.Cells(_iRow_PROP + 1, 4).Text = TORMEDOR_dataset_PROP.Tables("TMP_TABLE_PROP").Rows(_iRow_PROP)("REGIME").ToString
                            TORMEDOR_RenderTable_PROP.Cells(_iRow_PROP + 1, 5).Text = TORMEDOR_dataset_PROP.Tables("TMP_TABLE_PROP").Rows(_iRow_PROP)("COGNOME_RAGIONESOCIALE").ToString
                            TORMEDOR_RenderTable_PROP.Cells(_iRow_PROP + 1, 6).Text = TORMEDOR_dataset_PROP.Tables("TMP_TABLE_PROP").Rows(_iRow_PROP)("NOME").ToString
                            TORMEDOR_RenderTable_PROP.Cells(_iRow_PROP + 1, 7).Text = TORMEDOR_dataset_PROP.Tables("TMP_TABLE_PROP").Rows(_iRow_PROP)("SEDE").ToString
                            TORMEDOR_RenderTable_PROP.Cells(_iRow_PROP + 1, 8).Text = TORMEDOR_dataset_PROP.Tables("TMP_TABLE_PROP").Rows(_iRow_PROP)("CODICE_FISCALE").ToString
                            ' The address is joined as "street number, locality - postcode
                            ' municipality (province)". Null parts become empty strings, so an
                            ' owner with no address row still shows the separators " ,  -   ()".
                            TORMEDOR_RenderTable_PROP.Cells(_iRow_PROP + 1, 9).Text = TORMEDOR_dataset_PROP.Tables("TMP_TABLE_PROP").Rows(_iRow_PROP)("INDIRIZZO_DI_RESIDENZA").ToString & " " & TORMEDOR_dataset_PROP.Tables("TMP_TABLE_PROP").Rows(_iRow_PROP)("CIVICO_DI_RESIDENZA").ToString & ", " & TORMEDOR_dataset_PROP.Tables("TMP_TABLE_PROP").Rows(_iRow_PROP)("LOCALITA_DI_RESIDENZA").ToString & " - " & TORMEDOR_dataset_PROP.Tables("TMP_TABLE_PROP").Rows(_iRow_PROP)("CAP_RESIDENZA").ToString & " " & TORMEDOR_dataset_PROP.Tables("TMP_TABLE_PROP").Rows(_iRow_PROP)("COMUNE_DI_RESIDENZA").ToString & " (" & TORMEDOR_dataset_PROP.Tables("TMP_TABLE_PROP").Rows(_iRow_PROP)("PROVINCIA_DI_RESIDENZA").ToString & ")"

                        Next
                    End If

                    ''--INCREMENTO ELEMENTO PER CICLO INDIRIZZI
                    If MDIParent1.RibbonCheckBox1.Checked Then
                        ' TORMEDOR_ciclo2 counts the copies of the card for this parcel. It starts
                        ' at 1 and goes up by one on each pass until it is greater than the owner
                        ' count minus one. Then it drops to 0, which stops the GoTo. With 3 owners
                        ' it goes 1, 2, 3, 0, giving three cards. With 1 owner, with 0 owners or
                        ' with RibbonCheckBox1 unchecked it is 0 after the first pass, giving one
                        ' card. Every copy shows the full owner table.
                        If (TORMEDOR_dataset_PROP.Tables("TMP_TABLE_PROP").Rows.Count - 1) <> -1 Then
                            If TORMEDOR_ciclo2 > TORMEDOR_dataset_PROP.Tables("TMP_TABLE_PROP").Rows.Count - 1 Then
                                TORMEDOR_ciclo2 = 0
                            Else
                                TORMEDOR_ciclo2 = TORMEDOR_ciclo2 + 1
                            End If
                        Else
                            TORMEDOR_ciclo2 = 0
                        End If
                    Else
                        TORMEDOR_ciclo2 = 0
                    End If

                    ''--PROPRIETA DELLA TABELLA
                    TORMEDOR_RenderTable_PROP.Style.TextAlignHorz = AlignHorzEnum.Center
                    TORMEDOR_RenderTable_PROP.Style.TextAlignVert = AlignVertEnum.Center
                    TORMEDOR_RenderTable_PROP.Style.Font = New Font("Arial Narrow", 8.0F, FontStyle.Regular, GraphicsUnit.Pixel)

                    TORMEDOR_RenderTable_PROP.RowSizingMode = TableSizingModeEnum.Auto
                    ' Only the header row has a fixed height; owner rows size to their content.
                    TORMEDOR_RenderTable_PROP.Rows(0).Height = New Unit("5mm")

                    TORMEDOR_RenderTable_PROP.ColumnSizingMode = TableSizingModeEnum.Auto
                    ' Columns 5 (surname or company name) and 7 (seat) have no fixed width and
                    ' take what auto sizing leaves. The fixed widths add up to 204mm, with 100mm
                    ' going to the address.
                    TORMEDOR_RenderTable_PROP.Cols(0).Width = New Unit("15mm")
                    TORMEDOR_RenderTable_PROP.Cols(1).Width = New Unit("15mm")
                    TORMEDOR_RenderTable_PROP.Cols(2).Width = New Unit("7mm")
                    TORMEDOR_RenderTable_PROP.Cols(3).Width = New Unit("7mm")
                    TORMEDOR_RenderTable_PROP.Cols(4).Width = New Unit("10mm")
                    TORMEDOR_RenderTable_PROP.Cols(6).Width = New Unit("20mm")
                    TORMEDOR_RenderTable_PROP.Cols(8).Width = New Unit("30mm")
                    TORMEDOR_RenderTable_PROP.Cols(9).Width = New Unit("100mm")

                    ' Black outer frame and gray inner lines, as in the cadastral table.
                    TORMEDOR_RenderTable_PROP.Style.GridLines.All = New LineDef(New Unit("1pt"), Color.Black)
                    TORMEDOR_RenderTable_PROP.Style.GridLines.Horz = New LineDef(New Unit("1pt"), Color.Gray)
                    TORMEDOR_RenderTable_PROP.Style.GridLines.Vert = New LineDef(New Unit("1pt"), Color.Gray)

                    doc.Body.Children.Add(TORMEDOR_RenderTable_PROP)


                    ''--PARTIZIONE DELLA SCHEDA TABELLA
                    ''--STAMPO LE INFO DELLE INDENNITA
                    Dim TORMEDOR_RenderText_INDENNITA As New C1.C1Preview.RenderText(doc)
                    ' Heading for the indemnity block, the last part of each card.
                    TORMEDOR_RenderText_INDENNITA.Text = vbCrLf & "Dati relativi alle indennita " & vbCrLf & vbCrLf
                    TORMEDOR_RenderText_INDENNITA.Style.Font = New Font("Arial", 9, FontStyle.Bold)
                    doc.Body.Children.Add(TORMEDOR_RenderText_INDENNITA)

                    ''--DEFINISCO LA RENDER TABLE
                    Dim TORMEDOR_RenderTable_INDENNITA As New C1.C1Preview.RenderTable(doc)
                    TORMEDOR_RenderTable_INDENNITA.Style.Padding.All = New Unit("0mm")
                    ' Auto width lets the table take the sum of its column widths set below rather
                    ' than stretching.
                    TORMEDOR_RenderTable_INDENNITA.Width = Unit.Auto

                    ''--TESTATA DELLA RENDER TABLE
                    TORMEDOR_RenderTable_INDENNITA.Cells(0, 0).Text = "Calcolo indennita"
                    TORMEDOR_RenderTable_INDENNITA.Cells(0, 1).Text = "mq."
                    TORMEDOR_RenderTable_INDENNITA.Cells(0, 2).Text = "Indennita €/mq."
                    TORMEDOR_RenderTable_INDENNITA.Cells(0, 3).Text = "Indennita € parz."
                    TORMEDOR_RenderTable_INDENNITA.Cells(0, 4).Text = "Magg. *"
                    TORMEDOR_RenderTable_INDENNITA.Cells(0, 5).Text = "Totale € indennità"

                    TORMEDOR_RenderTable_INDENNITA.Style.TextAlignHorz = AlignHorzEnum.Center
                    TORMEDOR_RenderTable_INDENNITA.Style.TextAlignVert = AlignVertEnum.Center
                    TORMEDOR_RenderTable_INDENNITA.Style.Font = New Font("Arial Narrow", 8.0F, FontStyle.Regular, GraphicsUnit.Pixel)

                    TORMEDOR_RenderTable_INDENNITA.ColumnSizingMode = TableSizingModeEnum.Auto
                    TORMEDOR_RenderTable_INDENNITA.RowSizingMode = TableSizingModeEnum.Auto
                    TORMEDOR_RenderTable_INDENNITA.Rows(0).Height = New Unit("5mm")

                    ' Rows 1 to 3 are always present. Their labels come from settings
                    ' Print_Schede_Titolo1 to 3, and their values from the OCCUPARE_, ASSERVIRE_
                    ' and ESPROPRIARE_ field groups of the current parcel row.
                    TORMEDOR_RenderTable_INDENNITA.Cells(1, 0).Text = My.Settings.Print_Schede_Titolo1
                    TORMEDOR_RenderTable_INDENNITA.Cells(1, 1).Text = TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("OCCUPARE_SUPERFICIE").ToString
                    TORMEDOR_RenderTable_INDENNITA.Cells(1, 2).Text = TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("OCCUPARE_INDENNITAEUROMQ").ToString
                    TORMEDOR_RenderTable_INDENNITA.Cells(1, 3).Text = TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("OCCUPARE_INDENNITA").ToString
                    TORMEDOR_RenderTable_INDENNITA.Cells(1, 4).Text = TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("OCCUPARE_MAGGIORAZIONIPERC").ToString
                    TORMEDOR_RenderTable_INDENNITA.Cells(1, 5).Text = TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("OCCUPARE_TOTINDENNITA").ToString

                    TORMEDOR_RenderTable_INDENNITA.Cells(2, 0).Text = My.Settings.Print_Schede_Titolo2
                    TORMEDOR_RenderTable_INDENNITA.Cells(2, 1).Text = TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("ASSERVIRE_SUPERFICIE").ToString
                    TORMEDOR_RenderTable_INDENNITA.Cells(2, 2).Text = TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("ASSERVIRE_INDENNITAEUROMQ").ToString
                    TORMEDOR_RenderTable_INDENNITA.Cells(2, 3).Text = TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("ASSERVIRE_INDENNITA").ToString
                    TORMEDOR_RenderTable_INDENNITA.Cells(2, 4).Text = TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("ASSERVIRE_MAGGIORAZIONIPERC").ToString
                    TORMEDOR_RenderTable_INDENNITA.Cells(2, 5).Text = TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("ASSERVIRE_TOTINDENNITA").ToString

                    TORMEDOR_RenderTable_INDENNITA.Cells(3, 0).Text = My.Settings.Print_Schede_Titolo3
                    TORMEDOR_RenderTable_INDENNITA.Cells(3, 1).Text = TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("ESPROPRIARE_SUPERFICIE").ToString
                    TORMEDOR_RenderTable_INDENNITA.Cells(3, 2).Text = TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("ESPROPRIARE_INDENNITAEUROMQ").ToString
                    TORMEDOR_RenderTable_INDENNITA.Cells(3, 3).Text = TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("ESPROPRIARE_INDENNITA").ToString
                    TORMEDOR_RenderTable_INDENNITA.Cells(3, 4).Text = TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("ESPROPRIARE_MAGGIORAZIONIPERC").ToString
                    TORMEDOR_RenderTable_INDENNITA.Cells(3, 5).Text = TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("ESPROPRIARE_TOTINDENNITA").ToString


                    ' When RibbonCheckBox2 is checked, rows 4 to 6 show the IND_EXTRA1 to 3 groups
                    ' with labels from Print_Schede_Titolo4 to 6. This also pushes the totals row
                    ' from 4 down to 7.
                    If MDIParent1.RibbonCheckBox2.Checked Then
                        TORMEDOR_RenderTable_INDENNITA.Cells(4, 0).Text = My.Settings.Print_Schede_Titolo4
                        TORMEDOR_RenderTable_INDENNITA.Cells(4, 1).Text = TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("IND_EXTRA1_SUPERFICIE").ToString
                        TORMEDOR_RenderTable_INDENNITA.Cells(4, 2).Text = TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("IND_EXTRA1_INDENNITAEUROMQ").ToString
                        TORMEDOR_RenderTable_INDENNITA.Cells(4, 3).Text = TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("IND_EXTRA1_INDENNITA").ToString
                        TORMEDOR_RenderTable_INDENNITA.Cells(4, 4).Text = TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("IND_EXTRA1_MAGGIORAZIONIPERC").ToString
                        TORMEDOR_RenderTable_INDENNITA.Cells(4, 5).Text = TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("IND_EXTRA1_TOTINDENNITA").ToString

                        TORMEDOR_RenderTable_INDENNITA.Cells(5, 0).Text = My.Settings.Print_Schede_Titolo5
                        TORMEDOR_RenderTable_INDENNITA.Cells(5, 1).Text = TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("IND_EXTRA2_SUPERFICIE").ToString
                        TORMEDOR_RenderTable_INDENNITA.Cells(5, 2).Text = TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("IND_EXTRA2_INDENNITAEUROMQ").ToString
                        TORMEDOR_RenderTable_INDENNITA.Cells(5, 3).Text = TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("IND_EXTRA2_INDENNITA").ToString
                        TORMEDOR_RenderTable_INDENNITA.Cells(5, 4).Text = TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("IND_EXTRA2_MAGGIORAZIONIPERC").ToString
                        TORMEDOR_RenderTable_INDENNITA.Cells(5, 5).Text = TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("IND_EXTRA2_TOTINDENNITA").ToString

                        TORMEDOR_RenderTable_INDENNITA.Cells(6, 0).Text = My.Settings.Print_Schede_Titolo6
                        TORMEDOR_RenderTable_INDENNITA.Cells(6, 1).Text = TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("IND_EXTRA3_SUPERFICIE").ToString
                        TORMEDOR_RenderTable_INDENNITA.Cells(6, 2).Text = TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("IND_EXTRA3_INDENNITAEUROMQ").ToString
                        TORMEDOR_RenderTable_INDENNITA.Cells(6, 3).Text = TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("IND_EXTRA3_INDENNITA").ToString
                        TORMEDOR_RenderTable_INDENNITA.Cells(6, 4).Text = TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("IND_EXTRA3_MAGGIORAZIONIPERC").ToString
                        TORMEDOR_RenderTable_INDENNITA.Cells(6, 5).Text = TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("IND_EXTRA3_TOTINDENNITA").ToString
                    End If

                    ' Tested again because the totals row index and which groups are summed both
                    ' depend on it.
                    If MDIParent1.RibbonCheckBox2.Checked Then
                        TORMEDOR_RenderTable_INDENNITA.Cells(7, 0).Text = My.Settings.Print_Schede_Note
                        TORMEDOR_RenderTable_INDENNITA.Cells(7, 1).Text = "Totali:"
                        TORMEDOR_RenderTable_INDENNITA.Cells(7, 2).Text = ""
                        ' The partial amounts of all six groups are summed. The parse works
                        ' because Aggiorna_Tabelle_Stampa replaces Null in exactly these
                        ' _INDENNITA and _TOTINDENNITA fields with 0. For example 100 + 50.5 + 0 +
                        ' 0 + 0 + 0 prints 150.5. Double.Parse reads the text with the current
                        ' culture.
                        TORMEDOR_RenderTable_INDENNITA.Cells(7, 3).Text = (Double.Parse(TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("OCCUPARE_INDENNITA")) + Double.Parse(TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("ASSERVIRE_INDENNITA")) + Double.Parse(TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("ESPROPRIARE_INDENNITA")) + Double.Parse(TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("IND_EXTRA1_INDENNITA")) + Double.Parse(TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("IND_EXTRA2_INDENNITA")) + Double.Parse(TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("IND_EXTRA3_INDENNITA"))).ToString
                        TORMEDOR_RenderTable_INDENNITA.Cells(7, 4).Text = "Totali:"
                        ' Same sum over the _TOTINDENNITA fields, so it includes the surcharges.
                        ' The "Totali:" label is placed in the surcharge column next to it.
                        TORMEDOR_RenderTable_INDENNITA.Cells(7, 5).Text = (Double.Parse(TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("OCCUPARE_TOTINDENNITA")) + Double.Parse(TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("ASSERVIRE_TOTINDENNITA")) + Double.Parse(TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("ESPROPRIARE_TOTINDENNITA")) + Double.Parse(TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("IND_EXTRA1_TOTINDENNITA")) + Double.Parse(TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("IND_EXTRA2_TOTINDENNITA")) + Double.Parse(TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("IND_EXTRA3_TOTINDENNITA"))).ToString
                        ' The label cell spans the mq and rate columns, which is why cell 2 of
                        ' this row was emptied. Column 0 carries the Print_Schede_Note text.
                        DirectCast(TORMEDOR_RenderTable_INDENNITA.Cells(7, 1).RenderObject, C1.C1Preview.RenderText).Text = "Totali:"
                        TORMEDOR_RenderTable_INDENNITA.Cells(7, 1).SpanCols = 2
                        TORMEDOR_RenderTable_INDENNITA.Cells(7, 1).SpanRows = 1
                    Else
                        ' Without the extra rows, totals sit in row 4 and sum only the three fixed
                        ' groups. For example occupation 200, servitude 0 and expropriation 350
                        ' print 550.
                        TORMEDOR_RenderTable_INDENNITA.Cells(4, 0).Text = My.Settings.Print_Schede_Note
                        TORMEDOR_RenderTable_INDENNITA.Cells(4, 1).Text = "Totali:"
                        TORMEDOR_RenderTable_INDENNITA.Cells(4, 2).Text = ""
                        ' Only the first three groups are added. Any IND_EXTRA amounts stored for
                        ' the parcel are left out of this figure.
                        TORMEDOR_RenderTable_INDENNITA.Cells(4, 3).Text = (Double.Parse(TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("OCCUPARE_INDENNITA")) + Double.Parse(TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("ASSERVIRE_INDENNITA")) + Double.Parse(TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("ESPROPRIARE_INDENNITA"))).ToString
                        TORMEDOR_RenderTable_INDENNITA.Cells(4, 4).Text = "Totali:"
                        TORMEDOR_RenderTable_INDENNITA.Cells(4, 5).Text = (Double.Parse(TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("OCCUPARE_TOTINDENNITA")) + Double.Parse(TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("ASSERVIRE_TOTINDENNITA")) + Double.Parse(TORMEDOR_dataset.Tables("TMP_TABLE").Rows(_iRow)("ESPROPRIARE_TOTINDENNITA"))).ToString
                        DirectCast(TORMEDOR_RenderTable_INDENNITA.Cells(4, 1).RenderObject, C1.C1Preview.RenderText).Text = "Totali:"
                        TORMEDOR_RenderTable_INDENNITA.Cells(4, 1).SpanCols = 2
                        TORMEDOR_RenderTable_INDENNITA.Cells(4, 1).SpanRows = 1

                    End If

                    ' Fixed widths of 70mm plus five columns of 20mm make the indemnity table
                    ' 170mm wide.
                    TORMEDOR_RenderTable_INDENNITA.ColumnSizingMode = TableSizingModeEnum.Auto
                    TORMEDOR_RenderTable_INDENNITA.Cols(0).Width = New Unit("70mm")
                    TORMEDOR_RenderTable_INDENNITA.Cols(1).Width = New Unit("20mm")
                    TORMEDOR_RenderTable_INDENNITA.Cols(2).Width = New Unit("20mm")
                    TORMEDOR_RenderTable_INDENNITA.Cols(3).Width = New Unit("20mm")
                    TORMEDOR_RenderTable_INDENNITA.Cols(4).Width = New Unit("20mm")
                    TORMEDOR_RenderTable_INDENNITA.Cols(5).Width = New Unit("20mm")

                    ' Black outer frame with gray inner lines, matching the other two tables.
                    TORMEDOR_RenderTable_INDENNITA.Style.GridLines.All = New LineDef(New Unit("1pt"), Color.Black)
                    TORMEDOR_RenderTable_INDENNITA.Style.GridLines.Horz = New LineDef(New Unit("1pt"), Color.Gray)
                    TORMEDOR_RenderTable_INDENNITA.Style.GridLines.Vert = New LineDef(New Unit("1pt"), Color.Gray)

                    ' This table is the last object of the card, so the page break set on it below
                    ' separates cards.
                    doc.Body.Children.Add(TORMEDOR_RenderTable_INDENNITA)

                    ''--se prevedo un annorio multio indirizzo faccio un page break
                    If _iRow < TORMEDOR_dataset.Tables("TMP_TABLE").Rows.Count - 1 Then
                        ' Every card except the one for the last parcel row ends its page here, so
                        ' the next card starts at the top of a new page.
                        TORMEDOR_RenderTable_INDENNITA.BreakAfter = BreakEnum.Page
                    Else
                        ' On the last parcel row a break is still needed when another copy of the
                        ' same card follows. That is the case when TORMEDOR_ciclo2 is not 0 after
                        ' the count above.
                        If MDIParent1.RibbonCheckBox1.Checked Then
                            ' A nonzero counter means another copy of the last card follows and
                            ' needs its own page.
                            If Not TORMEDOR_ciclo2 = 0 Then
                                TORMEDOR_RenderTable_INDENNITA.BreakAfter = BreakEnum.Page
                            End If
                        End If
                    End If

                    ''--se esistono pi dditte per ognulna faccio una pagina e relativo codicice
                    If Not TORMEDOR_ciclo2 = 0 Then
                        ''--RIAPPLICO IL CICLO SULLO STESSO INDIRIZZO PER CREARLO ELEMENTO TABELLA
                        GoTo NEXT_IND
                    End If

                Next
            End If

            ''--CHIUSURA DEL DB
            TORMEDOR_connection.Close()

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ' The connection is still Nothing if the failure came before it was created; otherwise
            ' it is closed here.
            If TORMEDOR_connection IsNot Nothing Then TORMEDOR_connection.Close()

            ' A StackFrame built with no arguments describes the method running it, so sf.Name
            ' gives "MakeDoc1". The message ends with "(form name - MakeDoc1)".
            Dim st As New Diagnostics.StackFrame()
            Dim sf As System.Reflection.MethodBase = st.GetMethod()

            Dim msg As String = ex.Message & vbCrLf & "(" & Me.Name & " - " & sf.Name & ")"

            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            ' The text is also put on the clipboard so the user can paste it. The message is never
            ' empty because it always contains the bracketed location.
            Clipboard.Clear()
            Clipboard.SetText(msg)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the two print tables that MakeDoc1 reads. It empties both, turns Null SEZIONE into
    ''' '' in the two source tables, inserts parcel rows and then owner rows, and finally replaces
    ''' Null amounts with 0. Every statement opens and closes its own connection and nothing groups
    ''' them in a transaction. A failure midway leaves the tables as far as they got, for example
    ''' parcels inserted but no owners. It reports the error and returns normally, so Load carries
    ''' on to MakeDoc1.
    ''' </summary>
    Private Sub Aggiorna_Tabelle_Stampa()
        ' Declared before the Try so the Catch can close whichever connection was open when a step
        ' failed.
        Dim cn As OleDbConnection = Nothing
        Try
            ''--CANCELLO DATI PRECEDENTI
            Dim sqlcmd As String = "DELETE PRINT_DATI_PARTICELLE.* FROM PRINT_DATI_PARTICELLE;"
            cn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            cn.Open()
            Dim cmd As New OleDbCommand(sqlcmd, cn)
            cmd.ExecuteNonQuery()
            cn.Close()

            ' The print owners table is emptied the same way before its own insert.
            sqlcmd = "DELETE PRINT_DATI_PROPRIETARI.* FROM PRINT_DATI_PROPRIETARI;"
            cn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            cn.Open()
            cmd = New OleDbCommand(sqlcmd, cn)
            cmd.ExecuteNonQuery()
            cn.Close()


            ''--TOLGO I VALORI NULL NEI CAMPI PER PERMETTERE IL JOIN
            sqlcmd = "UPDATE ZALDENIX_LISTA_PROGETTO SET ZALDENIX_LISTA_PROGETTO.SEZIONE = '' WHERE (((ZALDENIX_LISTA_PROGETTO.SEZIONE) Is Null));"
            cn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            cn.Open()
            cmd = New OleDbCommand(sqlcmd, cn)
            cmd.ExecuteNonQuery()
            cn.Close()

            ' Like the update on ZALDENIX_LISTA_PROGETTO above, this turns a Null SEZIONE into ''. The
            ' joins below compare SEZIONE with "=", and Null never equals Null. Without it, a
            ' parcel with no section gets Nulls in every parcel column of its card. Both updates
            ' must run before the inserts.
            sqlcmd = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.SEZIONE = '' WHERE (((ZALDENIX_DATI_PARTICELLE.SEZIONE) Is Null));"
            cn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            cn.Open()
            cmd = New OleDbCommand(sqlcmd, cn)
            cmd.ExecuteNonQuery()
            cn.Close()

            ''--QUERY DI INSERIMENTO PARTICELLE
            sqlcmd = "INSERT INTO PRINT_DATI_PARTICELLE ( PROGRESSIVO_PROGETTO, CODICE_AMMINISTRATIVO, " & _
                                                         "CODICE_CATASTALE, CODICE_CONSORTILE, COMUNE, PROVINCIA, SEZIONE, FOGLIO, NUMERO, IDENTIFICATIVO_IMMOBILE, " & _
                                                         "TIPO_IMMOBILE, PROGRESSIVO, TIPO_RECORD, DENOMINATORE, SUBALTERNO, EDIFICIALITA,  QUALITA, QUALITA_DESCRIZIONE, " & _
                                                         "CLASSE, SUP_ETTARI, SUP_ARE, SUP_CENTIARE, FLAG_REDDITO, FLAG_PORZIONE, FLAG_DEDUZIONI, REDDITO_DOMINICALE_EURO, " & _
                                                         " REDDITO_AGRARIO_EURO, PARTITA, ANNOTAZIONE, OCCUPARE_LUNGHEZZA, OCCUPARE_LARGHEZZA, OCCUPARE_SUPERFICIE, OCCUPARE_INDENNITAEUROMQ, OCCUPARE_INDENNITA, " & _
                                                         " OCCUPARE_MAGGIORAZIONIPERC, OCCUPARE_TOTINDENNITA, OCCUPARE_ACCETTAZIONE, ASSERVIRE_LUNGHEZZA, ASSERVIRE_LARGHEZZA, ASSERVIRE_SUPERFICIE, " & _
                                                         " ASSERVIRE_INDENNITAEUROMQ, ASSERVIRE_INDENNITA, ASSERVIRE_MAGGIORAZIONIPERC, ASSERVIRE_TOTINDENNITA, ASSERVIRE_ACCETTAZIONE, ESPROPRIARE_LUNGHEZZA, " & _
                                                         " ESPROPRIARE_LARGHEZZA, ESPROPRIARE_SUPERFICIE, ESPROPRIARE_INDENNITAEUROMQ, ESPROPRIARE_INDENNITA, ESPROPRIARE_MAGGIORAZIONIPERC, ESPROPRIARE_TOTINDENNITA, " & _
                                                         " ESPROPRIARE_ACCETTAZIONE, IND_EXTRA1_LUNGHEZZA, IND_EXTRA1_LARGHEZZA, IND_EXTRA1_SUPERFICIE, IND_EXTRA1_INDENNITAEUROMQ, IND_EXTRA1_INDENNITA, " & _
                                                         " IND_EXTRA1_MAGGIORAZIONIPERC, IND_EXTRA1_TOTINDENNITA, IND_EXTRA1_ACCETTAZIONE, IND_EXTRA2_LUNGHEZZA, IND_EXTRA2_LARGHEZZA, IND_EXTRA2_SUPERFICIE, " & _
                                                         " IND_EXTRA2_INDENNITAEUROMQ, IND_EXTRA2_INDENNITA, IND_EXTRA2_MAGGIORAZIONIPERC, IND_EXTRA2_TOTINDENNITA, IND_EXTRA2_ACCETTAZIONE, IND_EXTRA3_LUNGHEZZA, " & _
                                                         " IND_EXTRA3_LARGHEZZA, IND_EXTRA3_SUPERFICIE, IND_EXTRA3_INDENNITAEUROMQ, IND_EXTRA3_INDENNITA, IND_EXTRA3_MAGGIORAZIONIPERC, IND_EXTRA3_TOTINDENNITA, " & _
                                                         " IND_EXTRA3_ACCETTAZIONE, INDENNITA_SUPPLEMENTARE, NOTE_GENERICHE_CON, DATA_CONVOCAZIONE, ORA_CONVOCAZIONE, TECNICO_CONVOCAZIONE, DESCRIZIONE, " & _
                                                         " ESTRATTO_MAPPA_X, ESTRATTO_MAPPA_Y, ACCETTAZIONE_IND_GLOBALE, DITTA_IN_VARIAZIONE ) " & _
                            " SELECT ZALDENIX_LISTA_PROGETTO.PROGRESSIVO_PROGETTO, ZALDENIX_LISTA_PROGETTO.CODICE_AMMINISTRATIVO, [2000_CODICI_COMUNI].CODICE_CATASTALE, [2000_CODICI_COMUNI].CODICE_CONSORTILE, " & _
                                  " [2000_CODICI_COMUNI].COMUNE, [2000_CODICI_PROVINCIA].PROVINCIA, ZALDENIX_LISTA_PROGETTO.SEZIONE, ZALDENIX_LISTA_PROGETTO.FOGLIO, ZALDENIX_LISTA_PROGETTO.NUMERO, ZALDENIX_DATI_PARTICELLE.IDENTIFICATIVO_IMMOBILE, " & _
                                  " ZALDENIX_DATI_PARTICELLE.TIPO_IMMOBILE, ZALDENIX_DATI_PARTICELLE.PROGRESSIVO, ZALDENIX_DATI_PARTICELLE.TIPO_RECORD, ZALDENIX_DATI_PARTICELLE.DENOMINATORE, ZALDENIX_DATI_PARTICELLE.SUBALTERNO, " & _
                                  " ZALDENIX_DATI_PARTICELLE.EDIFICIALITA, ZALDENIX_DATI_PARTICELLE.QUALITA, [2000_CODICI_QUALITA].QUALITA, ZALDENIX_DATI_PARTICELLE.CLASSE, ZALDENIX_DATI_PARTICELLE.SUP_ETTARI, " & _
                                  " ZALDENIX_DATI_PARTICELLE.SUP_ARE, ZALDENIX_DATI_PARTICELLE.SUP_CENTIARE, ZALDENIX_DATI_PARTICELLE.FLAG_REDDITO, ZALDENIX_DATI_PARTICELLE.FLAG_PORZIONE, ZALDENIX_DATI_PARTICELLE.FLAG_DEDUZIONI, " & _
                                  " ZALDENIX_DATI_PARTICELLE.REDDITO_DOMINICALE_EURO, ZALDENIX_DATI_PARTICELLE.REDDITO_AGRARIO_EURO, ZALDENIX_DATI_PARTICELLE.PARTITA, ZALDENIX_DATI_PARTICELLE.ANNOTAZIONE, " & _
                                  " ZALDENIX_DATI_PARTICELLE.OCCUPARE_LUNGHEZZA, ZALDENIX_DATI_PARTICELLE.OCCUPARE_LARGHEZZA, ZALDENIX_DATI_PARTICELLE.OCCUPARE_SUPERFICIE, ZALDENIX_DATI_PARTICELLE.OCCUPARE_INDENNITAEUROMQ, " & _
                                  " ZALDENIX_DATI_PARTICELLE.OCCUPARE_INDENNITA, ZALDENIX_DATI_PARTICELLE.OCCUPARE_MAGGIORAZIONIPERC, ZALDENIX_DATI_PARTICELLE.OCCUPARE_TOTINDENNITA, ZALDENIX_DATI_PARTICELLE.OCCUPARE_ACCETTAZIONE, " & _
                                  " ZALDENIX_DATI_PARTICELLE.ASSERVIRE_LUNGHEZZA, ZALDENIX_DATI_PARTICELLE.ASSERVIRE_LARGHEZZA, ZALDENIX_DATI_PARTICELLE.ASSERVIRE_SUPERFICIE, ZALDENIX_DATI_PARTICELLE.ASSERVIRE_INDENNITAEUROMQ, " & _
                                  " ZALDENIX_DATI_PARTICELLE.ASSERVIRE_INDENNITA, ZALDENIX_DATI_PARTICELLE.ASSERVIRE_MAGGIORAZIONIPERC, ZALDENIX_DATI_PARTICELLE.ASSERVIRE_TOTINDENNITA, ZALDENIX_DATI_PARTICELLE.ASSERVIRE_ACCETTAZIONE, " & _
                                  " ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_LUNGHEZZA, ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_LARGHEZZA, ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_SUPERFICIE, ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_INDENNITAEUROMQ, " & _
                                  " ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_INDENNITA, ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_MAGGIORAZIONIPERC, ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_TOTINDENNITA, ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_ACCETTAZIONE, " & _
                                  " ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_LUNGHEZZA, ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_LARGHEZZA, ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_SUPERFICIE, ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_INDENNITAEUROMQ, " & _
                                  " ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_INDENNITA, ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_MAGGIORAZIONIPERC, ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_TOTINDENNITA, ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_ACCETTAZIONE, " & _
                                  " ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_LUNGHEZZA, ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_LARGHEZZA, ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_SUPERFICIE, ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_INDENNITAEUROMQ, " & _
                                  " ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_INDENNITA, ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_MAGGIORAZIONIPERC, ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_TOTINDENNITA, ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_ACCETTAZIONE, " & _
                                  " ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_LUNGHEZZA, ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_LARGHEZZA, ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_SUPERFICIE, ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_INDENNITAEUROMQ, " & _
                                  " ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_INDENNITA, ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_MAGGIORAZIONIPERC, ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_TOTINDENNITA, ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_ACCETTAZIONE, " & _
                                  " ZALDENIX_DATI_PARTICELLE.INDENNITA_SUPPLEMENTARE, ZALDENIX_DATI_PARTICELLE.NOTE_GENERICHE_CON, ZALDENIX_DATI_PARTICELLE.DATA_CONVOCAZIONE, ZALDENIX_DATI_PARTICELLE.ORA_CONVOCAZIONE, " & _
                                  " ZALDENIX_DATI_PARTICELLE.TECNICO_CONVOCAZIONE, ZALDENIX_DATI_PARTICELLE.DESCRIZIONE, ZALDENIX_DATI_PARTICELLE.ESTRATTO_MAPPA_X, ZALDENIX_DATI_PARTICELLE.ESTRATTO_MAPPA_Y, ZALDENIX_DATI_PARTICELLE.ACCETTAZIONE_IND_GLOBALE, " & _
                                  " ZALDENIX_DATI_PARTICELLE.DITTA_IN_VARIAZIONE" & _
                                  " FROM (((ZALDENIX_LISTA_PROGETTO LEFT JOIN ZALDENIX_DATI_PARTICELLE ON (ZALDENIX_LISTA_PROGETTO.SEZIONE = ZALDENIX_DATI_PARTICELLE.SEZIONE) AND " & _
                                  " (ZALDENIX_LISTA_PROGETTO.FOGLIO = ZALDENIX_DATI_PARTICELLE.FOGLIO) AND (ZALDENIX_LISTA_PROGETTO.NUMERO = ZALDENIX_DATI_PARTICELLE.NUMERO) AND (ZALDENIX_LISTA_PROGETTO.CODICE_AMMINISTRATIVO = ZALDENIX_DATI_PARTICELLE.CODICE_AMMINISTRATIVO)) " & _
                                  " LEFT JOIN 2000_CODICI_COMUNI ON ZALDENIX_DATI_PARTICELLE.CODICE_AMMINISTRATIVO = [2000_CODICI_COMUNI].CODICE) LEFT JOIN 2000_CODICI_PROVINCIA ON [2000_CODICI_COMUNI].COMUNE = [2000_CODICI_PROVINCIA].COMUNE) " & _
                                  " LEFT JOIN 2000_CODICI_QUALITA ON ZALDENIX_DATI_PARTICELLE.QUALITA = [2000_CODICI_QUALITA].CODICE; "

            ' The LEFT JOIN keeps every row of ZALDENIX_LISTA_PROGETTO. A project row with no matching
            ' parcel data still yields a card, with Null cadastral and indemnity fields. A project
            ' row that matches several parcel records yields one row, and so one card, per match.
            cn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            ' Besides copying parcel fields, the insert looks up the municipality by
            ' administrative code, the province through the municipality name, and the land-use
            ' description into QUALITA_DESCRIZIONE. A code with no match in those tables leaves
            ' the looked-up field Null.
            cn.Open()
            cmd = New OleDbCommand(sqlcmd, cn)
            cmd.ExecuteNonQuery()
            cn.Close()

            ''--QUERY DI INSERIMENTO PROPRIETARI
            sqlcmd = "INSERT INTO PRINT_DATI_PROPRIETARI ( IDENTIFICATIVO_IMMOBILE, TIPO_IMMOBILE, CODICE_DIRITTO, " & _
                                                        "TITOLO_DIRITTO, CODICE_COLTIVATORI, TITOLO_COLTIVATORI, " & _
                                                         "TITOLO_NON_CODIFICATO,  QUOTA_NUMERATORE, QUOTA_DENOMINATORE, REGIME, SOGGETTO_DI_RIFERIMENTO, PARTITA, " & _
                                                         "DATA_ESTRAZIONEDATI_UTE, CODICE_AMMINISTRATIVO, SEZIONE, IDENTIFICATIVO_SOGGETTO, TIPO_SOGGETTO, " & _
                                                         "COGNOME_RAGIONESOCIALE , NOME, SESSO, DATA_DI_NASCITA, LUOGO_DI_NASCITA, SEDE, CODICE_FISCALE, " & _
                                                         "INDICAZIONI_SUPPLEMENTARI, OCCUPARE_MAGGIORAZIONIPERC, OCCUPARE_ACCETTAZIONE, ASSERVIRE_MAGGIORAZIONIPERC, " & _
                                                         " ASSERVIRE_ACCETTAZIONE, ESPROPRIARE_MAGGIORAZIONIPERC, ESPROPRIARE_ACCETTAZIONE, IND_EXTRA1_MAGGIORAZIONIPERC, " & _
                                                         "IND_EXTRA1_ACCETTAZIONE, IND_EXTRA2_MAGGIORAZIONIPERC, IND_EXTRA2_ACCETTAZIONE,  IND_EXTRA3_MAGGIORAZIONIPERC, " & _
                                                         "IND_EXTRA3_ACCETTAZIONE, NOTE_GENERICHE_CON, COD_RA, PROG_MOD69_AGENZIAENTRATE, INVIO_DOC_1, ACCETTAZIONE_IND_GLOBALE, " & _
                                                         "ID_DITTA, COMUNE_DI_RESIDENZA,  LOCALITA_DI_RESIDENZA, PROVINCIA_DI_RESIDENZA, INDIRIZZO_DI_RESIDENZA, CIVICO_DI_RESIDENZA, " & _
                                                         "CAP_RESIDENZA, INDIRIZZO_NOTE ) " & _
                            "SELECT ZALDENIX_DATI_PROPRIETARI.IDENTIFICATIVO_IMMOBILE, ZALDENIX_DATI_PROPRIETARI.TIPO_IMMOBILE, ZALDENIX_DATI_PROPRIETARI.CODICE_DIRITTO, " & _
                            "[2000_CODICI_DIRITTI].TITOLO, ZALDENIX_DATI_PROPRIETARI.CODICE_COLTIVATORI,  ZALDENIX_CATEGORIE_COLTIVATORI.TITOLO, ZALDENIX_DATI_PROPRIETARI.TITOLO_NON_CODIFICATO, " & _
                            "ZALDENIX_DATI_PROPRIETARI.QUOTA_NUMERATORE, ZALDENIX_DATI_PROPRIETARI.QUOTA_DENOMINATORE, ZALDENIX_DATI_PROPRIETARI.REGIME,  ZALDENIX_DATI_PROPRIETARI.SOGGETTO_DI_RIFERIMENTO, " & _
                            "ZALDENIX_DATI_PROPRIETARI.PARTITA, ZALDENIX_DATI_PROPRIETARI.DATA_ESTRAZIONEDATI_UTE, ZALDENIX_DATI_PROPRIETARI.CODICE_AMMINISTRATIVO, ZALDENIX_DATI_PROPRIETARI.SEZIONE,  " & _
                            "ZALDENIX_DATI_PROPRIETARI.IDENTIFICATIVO_SOGGETTO, ZALDENIX_DATI_PROPRIETARI.TIPO_SOGGETTO, ZALDENIX_DATI_PROPRIETARI.COGNOME_RAGIONESOCIALE, " & _
                            "ZALDENIX_DATI_PROPRIETARI.NOME, ZALDENIX_DATI_PROPRIETARI.SESSO,  ZALDENIX_DATI_PROPRIETARI.DATA_DI_NASCITA, ZALDENIX_DATI_PROPRIETARI.LUOGO_DI_NASCITA, " & _
                            "[2000_CODICI_COMUNI].COMUNE, ZALDENIX_DATI_PROPRIETARI.CODICE_FISCALE, ZALDENIX_DATI_PROPRIETARI.INDICAZIONI_SUPPLEMENTARI,  ZALDENIX_DATI_PROPRIETARI.OCCUPARE_MAGGIORAZIONIPERC, " & _
                            "ZALDENIX_DATI_PROPRIETARI.OCCUPARE_ACCETTAZIONE, ZALDENIX_DATI_PROPRIETARI.ASSERVIRE_MAGGIORAZIONIPERC, ZALDENIX_DATI_PROPRIETARI.ASSERVIRE_ACCETTAZIONE, " & _
                            " ZALDENIX_DATI_PROPRIETARI.ESPROPRIARE_MAGGIORAZIONIPERC, ZALDENIX_DATI_PROPRIETARI.ESPROPRIARE_ACCETTAZIONE, ZALDENIX_DATI_PROPRIETARI.IND_EXTRA1_MAGGIORAZIONIPERC, " & _
                            "ZALDENIX_DATI_PROPRIETARI.IND_EXTRA1_ACCETTAZIONE,  ZALDENIX_DATI_PROPRIETARI.IND_EXTRA2_MAGGIORAZIONIPERC, ZALDENIX_DATI_PROPRIETARI.IND_EXTRA2_ACCETTAZIONE, " & _
                            "ZALDENIX_DATI_PROPRIETARI.IND_EXTRA3_MAGGIORAZIONIPERC, ZALDENIX_DATI_PROPRIETARI.IND_EXTRA3_ACCETTAZIONE,  ZALDENIX_DATI_PROPRIETARI.NOTE_GENERICHE_CON, " & _
                            "ZALDENIX_DATI_PROPRIETARI.COD_RA, ZALDENIX_DATI_PROPRIETARI.PROG_MOD69_AGENZIAENTRATE, ZALDENIX_DATI_PROPRIETARI.INVIO_DOC_1, ZALDENIX_DATI_PROPRIETARI.ACCETTAZIONE_IND_GLOBALE,  " & _
                            "ZALDENIX_DATI_PROPRIETARI.ID_DITTA, ZALDENIX_DATI_INDIRIZZI.COMUNE_DI_RESIDENZA, ZALDENIX_DATI_INDIRIZZI.LOCALITA_DI_RESIDENZA, " & _
                            "ZALDENIX_DATI_INDIRIZZI.PROVINCIA_DI_RESIDENZA, ZALDENIX_DATI_INDIRIZZI.INDIRIZZO_DI_RESIDENZA,  ZALDENIX_DATI_INDIRIZZI.CIVICO_DI_RESIDENZA, " & _
                            "ZALDENIX_DATI_INDIRIZZI.CAP_RESIDENZA, ZALDENIX_DATI_INDIRIZZI.INDIRIZZO_NOTE " & _
                             "FROM (((((ZALDENIX_LISTA_PROGETTO LEFT JOIN ZALDENIX_DATI_PARTICELLE ON (ZALDENIX_LISTA_PROGETTO.SEZIONE=ZALDENIX_DATI_PARTICELLE.SEZIONE)  AND (ZALDENIX_LISTA_PROGETTO.FOGLIO=ZALDENIX_DATI_PARTICELLE.FOGLIO) " & _
                             "AND (ZALDENIX_LISTA_PROGETTO.NUMERO=ZALDENIX_DATI_PARTICELLE.NUMERO) AND (ZALDENIX_LISTA_PROGETTO.CODICE_AMMINISTRATIVO=ZALDENIX_DATI_PARTICELLE.CODICE_AMMINISTRATIVO)) " & _
                             " LEFT JOIN ZALDENIX_DATI_PROPRIETARI ON ZALDENIX_DATI_PARTICELLE.IDENTIFICATIVO_IMMOBILE=ZALDENIX_DATI_PROPRIETARI.IDENTIFICATIVO_IMMOBILE) " & _
                             "LEFT JOIN 2000_CODICI_DIRITTI ON  ZALDENIX_DATI_PROPRIETARI.CODICE_DIRITTO=[2000_CODICI_DIRITTI].CODICE) LEFT JOIN ZALDENIX_CATEGORIE_COLTIVATORI ON ZALDENIX_DATI_PROPRIETARI.CODICE_COLTIVATORI=ZALDENIX_CATEGORIE_COLTIVATORI.CODICE) " & _
                             " LEFT JOIN 2000_CODICI_COMUNI ON ZALDENIX_DATI_PROPRIETARI.SEDE=[2000_CODICI_COMUNI].CODICE) LEFT JOIN ZALDENIX_DATI_INDIRIZZI ON ZALDENIX_DATI_PROPRIETARI.CODICE_FISCALE=ZALDENIX_DATI_INDIRIZZI.CODICE_FISCALE " & _
                             " ORDER BY ZALDENIX_DATI_PARTICELLE.IDENTIFICATIVO_IMMOBILE, ZALDENIX_DATI_PROPRIETARI.COGNOME_RAGIONESOCIALE, ZALDENIX_DATI_PROPRIETARI.NOME; "

            ' The owner insert starts from the project list, so only owners of listed parcels are
            ' copied. A listed parcel with no owner yields a row whose IDENTIFICATIVO_IMMOBILE is
            ' Null, which no owner query ever matches. A parcel listed twice copies its owners
            ' twice, and its card then shows them twice. An owner with several address rows
            ' sharing the same tax code appears once per address.
            cn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            cn.Open()
            cmd = New OleDbCommand(sqlcmd, cn)
            cmd.ExecuteNonQuery()
            cn.Close()

            ''--TOLGO I VALORI NULL NEI CAMPI CALCOLATI PER IMPEDIRE LA NON RAPPRESENTAZIONE DA PARTE DI C1
            sqlcmd = "UPDATE PRINT_DATI_PARTICELLE SET PRINT_DATI_PARTICELLE.OCCUPARE_INDENNITA = '0' WHERE (((PRINT_DATI_PARTICELLE.OCCUPARE_INDENNITA) Is Null));"
            ' The twelve updates that follow give 0 to the _INDENNITA and _TOTINDENNITA fields of
            ' all six groups. These are the fields MakeDoc1 passes to Double.Parse for the totals.
            ' Area, rate and surcharge fields stay Null and simply print as empty cells.
            cn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            cn.Open()
            cmd = New OleDbCommand(sqlcmd, cn)
            cmd.ExecuteNonQuery()
            cn.Close()

            ' The total of the occupation group feeds the right-hand totals cell.
            sqlcmd = "UPDATE PRINT_DATI_PARTICELLE SET PRINT_DATI_PARTICELLE.OCCUPARE_TOTINDENNITA = '0' WHERE (((PRINT_DATI_PARTICELLE.OCCUPARE_TOTINDENNITA) Is Null));"
            cn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            cn.Open()
            cmd = New OleDbCommand(sqlcmd, cn)
            cmd.ExecuteNonQuery()
            cn.Close()

            ' The servitude group is zeroed the same way as the occupation group above.
            sqlcmd = "UPDATE PRINT_DATI_PARTICELLE SET PRINT_DATI_PARTICELLE.ASSERVIRE_INDENNITA = '0' WHERE (((PRINT_DATI_PARTICELLE.ASSERVIRE_INDENNITA) Is Null));"
            cn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            cn.Open()
            cmd = New OleDbCommand(sqlcmd, cn)
            cmd.ExecuteNonQuery()
            cn.Close()

            sqlcmd = "UPDATE PRINT_DATI_PARTICELLE SET PRINT_DATI_PARTICELLE.ASSERVIRE_TOTINDENNITA = '0' WHERE (((PRINT_DATI_PARTICELLE.ASSERVIRE_TOTINDENNITA) Is Null));"
            cn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            cn.Open()
            cmd = New OleDbCommand(sqlcmd, cn)
            cmd.ExecuteNonQuery()
            cn.Close()

            ' The expropriation group is the last of the three groups that are always summed.
            sqlcmd = "UPDATE PRINT_DATI_PARTICELLE SET PRINT_DATI_PARTICELLE.ESPROPRIARE_INDENNITA = '0' WHERE (((PRINT_DATI_PARTICELLE.ESPROPRIARE_INDENNITA) Is Null));"
            cn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            cn.Open()
            cmd = New OleDbCommand(sqlcmd, cn)
            cmd.ExecuteNonQuery()
            cn.Close()

            sqlcmd = "UPDATE PRINT_DATI_PARTICELLE SET PRINT_DATI_PARTICELLE.ESPROPRIARE_TOTINDENNITA = '0' WHERE (((PRINT_DATI_PARTICELLE.ESPROPRIARE_TOTINDENNITA) Is Null));"
            cn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            cn.Open()
            cmd = New OleDbCommand(sqlcmd, cn)
            cmd.ExecuteNonQuery()
            cn.Close()

            ' The extra groups are zeroed whether or not RibbonCheckBox2 is checked. They only
            ' enter the totals when it is.
            sqlcmd = "UPDATE PRINT_DATI_PARTICELLE SET PRINT_DATI_PARTICELLE.IND_EXTRA1_INDENNITA = '0' WHERE (((PRINT_DATI_PARTICELLE.IND_EXTRA1_INDENNITA) Is Null));"
            cn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            cn.Open()
            cmd = New OleDbCommand(sqlcmd, cn)
            cmd.ExecuteNonQuery()
            cn.Close()

            sqlcmd = "UPDATE PRINT_DATI_PARTICELLE SET PRINT_DATI_PARTICELLE.IND_EXTRA1_TOTINDENNITA = '0' WHERE (((PRINT_DATI_PARTICELLE.IND_EXTRA1_TOTINDENNITA) Is Null));"
            cn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            cn.Open()
            cmd = New OleDbCommand(sqlcmd, cn)
            cmd.ExecuteNonQuery()
            cn.Close()

            sqlcmd = "UPDATE PRINT_DATI_PARTICELLE SET PRINT_DATI_PARTICELLE.IND_EXTRA2_INDENNITA = '0' WHERE (((PRINT_DATI_PARTICELLE.IND_EXTRA2_INDENNITA) Is Null));"
            cn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            cn.Open()
            cmd = New OleDbCommand(sqlcmd, cn)
            cmd.ExecuteNonQuery()
            cn.Close()

            sqlcmd = "UPDATE PRINT_DATI_PARTICELLE SET PRINT_DATI_PARTICELLE.IND_EXTRA2_TOTINDENNITA = '0' WHERE (((PRINT_DATI_PARTICELLE.IND_EXTRA2_TOTINDENNITA) Is Null));"
            cn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            cn.Open()
            cmd = New OleDbCommand(sqlcmd, cn)
            cmd.ExecuteNonQuery()
            cn.Close()

            sqlcmd = "UPDATE PRINT_DATI_PARTICELLE SET PRINT_DATI_PARTICELLE.IND_EXTRA3_INDENNITA = '0' WHERE (((PRINT_DATI_PARTICELLE.IND_EXTRA3_INDENNITA) Is Null));"
            cn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            cn.Open()
            cmd = New OleDbCommand(sqlcmd, cn)
            cmd.ExecuteNonQuery()
            cn.Close()

            ' This is the last of the twelve fields that MakeDoc1 parses.
            sqlcmd = "UPDATE PRINT_DATI_PARTICELLE SET PRINT_DATI_PARTICELLE.IND_EXTRA3_TOTINDENNITA = '0' WHERE (((PRINT_DATI_PARTICELLE.IND_EXTRA3_TOTINDENNITA) Is Null));"
            cn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            cn.Open()
            cmd = New OleDbCommand(sqlcmd, cn)
            cmd.ExecuteNonQuery()
            cn.Close()

        Catch ex As Exception
            ' Restores the cursor that Load set. Load is not told about the failure and goes on to
            ' build the document.
            Me.Cursor = Cursors.Default
            ' Closing a connection that is already closed does nothing, so this works whether the
            ' failing step had closed it or not.
            If cn IsNot Nothing Then cn.Close()

            ' Same report as in MakeDoc1. Here the frame names "Aggiorna_Tabelle_Stampa", so the
            ' message tells which stage failed.
            Dim st As New Diagnostics.StackFrame()
            Dim sf As System.Reflection.MethodBase = st.GetMethod()

            Dim msg As String = ex.Message & vbCrLf & "(" & Me.Name & " - " & sf.Name & ")"

            ' The user sees this critical box once per failing method, so a refresh error and a
            ' build error can both appear in one load.
            MsgBox(msg, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(msg)
        End Try
    End Sub

    Private Sub MakeDoc2(ByVal doc As C1PrintDocument)

    End Sub
End Class
