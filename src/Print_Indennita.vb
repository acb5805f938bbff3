' Builds a landscape C1PrintDocument of sheets, one or more per parcel, each with a project
' heading, the parcel data, the list of owners and the indemnity amounts with their totals.
' Loading the form first rebuilds the flat tables PRINT_DATI_PARTICELLE and PRINT_DATI_PROPRIETARI
' from the project tables through a chain of OleDb statements. MakeDoc1 then reads those two
' tables back and turns each parcel row into titles and three RenderTables, querying the owners by
' IDENTIFICATIVO_IMMOBILE. The order is required: MakeDoc1 reads nothing else from the database,
' and its Double.Parse totals depend on the null-to-'0' updates that end the rebuild. The project
' code and title come from a .zaldenix file named by settings, and two checkboxes on MDIParent1
' decide whether a sheet repeats once per owner and whether three extra indemnity rows are printed
' and summed.
Imports System.Drawing
Imports System.Diagnostics
Imports C1.C1Excel
Imports C1.Win.C1Preview
Imports C1.C1Preview
Imports System.Data.OleDb
Imports System.Drawing.Printing

Public Class Print_Indennita

    Dim TORMEDOR_connection As OleDbConnection
    Dim TORMEDOR_dataadapter As OleDbDataAdapter
    Dim TORMEDOR_dataset As DataSet
    Dim TORMEDOR_builder As OleDbCommandBuilder

    ''' <summary>
    ''' Runs the whole build when the form loads. Each called method catches its own errors, shows
    ''' them and returns normally. So a failure in Aggiorna_Tabelle_Stampa does not stop MakeDoc1
    ''' from running on whatever the print tables then hold, and Reflow still runs when MakeDoc1
    ''' stopped part way.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' DoEvents lets pending window messages, such as painting, be handled before the long
        ' synchronous work below blocks the form.
        System.Windows.Forms.Application.DoEvents()
        ' The wait cursor covers both calls. Each of their Catch blocks also sets it back to
        ' Default, so an error does not leave it stuck.
        Me.Cursor = Cursors.WaitCursor
        ' Must come before MakeDoc1: it refills the print tables MakeDoc1 reads and replaces null
        ' indemnity fields with '0', which the Double.Parse totals in MakeDoc1 need.
        Aggiorna_Tabelle_Stampa()
        MakeDoc1(C1PrintDocument1)
        ' Reflow recomputes the layout of the content that MakeDoc1 has just placed in the
        ' document.
        C1PrintDocument1.Reflow()
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Clears doc and fills it with one sheet per row of PRINT_DATI_PARTICELLE, or several per row
    ''' when RibbonCheckBox1 repeats it per owner. Each sheet is three title blocks, then the parcel
    ''' table t, the owner table t1 and the indemnity table t2, added to doc.Body in that order, and
    ''' a page break after t2 separates the sheets. One connection stays open over the whole loop,
    ''' and each sheet opens a second, short-lived one for its owner query. On any error the Catch
    ''' reports it and returns, leaving in doc whatever was added up to that point.
    ''' </summary>
    Private Sub MakeDoc1(ByVal doc As C1PrintDocument)

        ' VB names ignore case, so this local hides the class field TORMEDOR_connection. The
        ' Close at the end acts on this local.
        Dim TORMEDOR_Connection As OleDbConnection = Nothing

        Try

            Dim sStr As String
            Dim sStrTEMP As String
            Dim TORMEDOR_COMMANDO As OleDbCommand
            Dim TORMEDOR_Connection_TEMP As OleDbConnection
            Dim TORMEDOR_DS As DataSet
            Dim TORMEDOR_DS_TEMP As DataSet
            Dim TORMEDOR_DA As OleDbDataAdapter
            Dim PROGETTO As String
            Dim TitoloPROGETTO As String

            System.Windows.Forms.Application.DoEvents()
            ' Clear first, so the document holds only the sheets built below.
            doc.Clear()

            'ORIENTAMENTO
            doc.PageLayout.PageSettings.Landscape = True
            ' Landscape with 10mm margins on every side. The indemnity table alone asks for 70 + 5
            ' × 20 = 170mm of fixed column widths.
            doc.PageLayout.PageSettings.TopMargin = "10mm"
            doc.PageLayout.PageSettings.LeftMargin = "10mm"
            doc.PageLayout.PageSettings.RightMargin = "10mm"
            doc.PageLayout.PageSettings.BottomMargin = "10mm"

            ' The row order here is the sheet order of the printout. Rows with the same
            ' PROGRESSIVO_PROGETTO have no defined order among themselves.
            sStr = "Select * From PRINT_DATI_PARTICELLE ORDER BY PROGRESSIVO_PROGETTO; "
            ' This connection is left open through the whole loop, and Fill does not close a
            ' connection it finds already open. It is closed after the loop or in the Catch.
            TORMEDOR_Connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            TORMEDOR_Connection.Open()
            TORMEDOR_DS = New DataSet
            TORMEDOR_DA = New OleDbDataAdapter(sStr, TORMEDOR_Connection)
            ' Fill copies every row into memory, so the loop below reads TMP_TABLE and not the
            ' live table.
            TORMEDOR_DA.Fill(TORMEDOR_DS, "TMP_TABLE")

            'Leggo il codice commessa e il titolo del progetto
            FileOpen(1, My.Settings.ProjectNAME_FOLDER & "\" & My.Settings.ProjectNAME & ".zaldenix", OpenMode.Input)
            ' Four lines are read in order from the project's .zaldenix file. The second is kept
            ' as the project code and the fourth as the title; the first and third are read only
            ' to move past them. A file shorter than four lines raises an error at LineInput, and
            ' the Catch then ends the build with no sheets added.
            Dim linea1 As String = LineInput(1) 'Legge la prima riga: il nome dell'intestazione'
            PROGETTO = LineInput(1)
            Dim linea3 As String = LineInput(1) 'Legge la terza riga: il titolo'
            TitoloPROGETTO = LineInput(1)
            ' FileClose with no argument closes every file opened with FileOpen, not only file
            ' number 1.
            FileClose()

            ' One iteration per parcel print row. An empty table gives no sheets, and the document
            ' stays empty.
            For i As Integer = 0 To TORMEDOR_DS.Tables("TMP_TABLE").Rows.Count - 1 Step 1

                ' IdImmobile stays 0 when the field is null or empty: DBNull gives an empty string
                ' from ToString, so the test below skips the assignment, and the owner query then
                ' looks for the text "0".
                Dim IdImmobile As Double = 0
                ' ContaIntestazioni drives the Do While below. It starts at 1 so the body runs at
                ' least once, and the counter block further down sets it to 0 on the last pass.
                Dim ContaIntestazioni As Integer = 1

                If String.IsNullOrEmpty((TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("IDENTIFICATIVO_IMMOBILE").ToString())) = False Then
                    ' The field value is turned into a Double by implicit conversion. A value that
                    ' is not numeric raises an error, and the Catch ends the build there.
                    IdImmobile = TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("IDENTIFICATIVO_IMMOBILE")
                End If

                ' Each pass emits one complete sheet for row i. With RibbonCheckBox1 on and N
                ' owners (N ≥ 1), the body runs N times and prints the same sheet, full owner list
                ' included, N times. With the box off, or with no owners, it runs once.
                Do While ContaIntestazioni <> 0
                    '------------------------------------------------------------------------------
                    ' STAMPA DEI DATI PER LA PARTICELLA CORRENTE
                    '------------------------------------------------------------------------------

                    ' STAMPA DI UN TITOLO
                    Dim tit As RenderText
                    ' The order of the Add calls on doc.Body.Children is the order of the blocks
                    ' on the page.
                    tit = New RenderText(doc)
                    ' The heading text comes from application settings, and vbNewLine ends the
                    ' line after it.
                    tit.Text = My.Settings.Print_Schede_Ente & vbNewLine
                    tit.Style.Font = New Font("Arial", 10, FontStyle.Bold)
                    doc.Body.Children.Add(tit)

                    Dim tit1 As RenderText
                    tit1 = New RenderText(doc)
                    tit1.Text = "Scheda di indennita mappali interessati alle opere" & vbNewLine & vbNewLine
                    tit1.Style.Font = New Font("Arial", 9, FontStyle.Italic)
                    doc.Body.Children.Add(tit1)

                    Dim tit2 As RenderText
                    tit2 = New RenderText(doc)
                    ' PROGETTO and TitoloPROGETTO are the values read from the .zaldenix file
                    ' above, so they are the same on every sheet.
                    tit2.Text = "Codice commessa: " & PROGETTO & vbNewLine
                    tit2.Text = tit2.Text & "Titolo progetto: " & TitoloPROGETTO & vbNewLine & vbNewLine
                    tit2.Style.Font = New Font("Arial", 9, FontStyle.Regular)
                    doc.Body.Children.Add(tit2)

                    Dim t As RenderTable
                    ' Parcel table with 13 columns (0 to 12) and three rows: a group header, a
                    ' column header and the single data row of parcel i. Cells come into being as
                    ' they are indexed, so the highest indexes used set the size of the table.
                    t = New RenderTable(doc)

                    t.Style.Padding.All = "0mm"

                    'DEFINISCE LE SINGOLE CELLE
                    t.Cells(0, 0).Text = "Id"
                    ' Row 0 holds the group headings. Its empty cells end up covered by the spans
                    ' set below.
                    t.Cells(0, 1).Text = "Comune"
                    t.Cells(0, 2).Text = ""
                    t.Cells(0, 3).Text = ""
                    t.Cells(0, 4).Text = "Dati identificativi"
                    t.Cells(0, 5).Text = ""
                    t.Cells(0, 6).Text = "Dati classamento"
                    t.Cells(0, 7).Text = ""
                    t.Cells(0, 8).Text = ""
                    t.Cells(0, 9).Text = ""
                    t.Cells(0, 10).Text = ""
                    t.Cells(0, 11).Text = ""
                    t.Cells(0, 12).Text = ""

                    'fonde le celle in orizzontale e verticale
                    CType(t.Cells(0, 1).RenderObject, RenderText).Text = "Comune"
                    ' Spans on row 0: Comune covers columns 1 to 3, Dati identificativi columns 4
                    ' and 5, and Dati classamento columns 6 to 12 (6 + 7 - 1 = 12). Together with
                    ' column 0, these cover each of the 13 columns once.
                    t.Cells(0, 1).SpanCols = 3
                    t.Cells(0, 1).SpanRows = 1
                    ' The cell text was already set above. The cast works because assigning
                    ' Cells().Text gave the cell a RenderText as its RenderObject.
                    CType(t.Cells(0, 4).RenderObject, RenderText).Text = "Dati identificativi"
                    t.Cells(0, 4).SpanCols = 2
                    t.Cells(0, 4).SpanRows = 1
                    CType(t.Cells(0, 6).RenderObject, RenderText).Text = "Dati classamento"
                    t.Cells(0, 6).SpanCols = 7
                    t.Cells(0, 6).SpanRows = 1

                    ' Row 1 names each column under its group. Column 2 has no heading of its own;
                    ' it sits under the Comune span, and row 2 puts the COMUNE name in it next to
                    ' the code in column 1.
                    t.Cells(1, 0).Text = "prog"
                    t.Cells(1, 1).Text = "Cod.Amm."
                    t.Cells(1, 2).Text = ""
                    t.Cells(1, 3).Text = "Sezione"
                    t.Cells(1, 4).Text = "Foglio"
                    t.Cells(1, 5).Text = "Particella"
                    t.Cells(1, 6).Text = "Qualità"
                    t.Cells(1, 7).Text = "Classe"
                    ' Ha, A and Ca receive SUP_ETTARI, SUP_ARE and SUP_CENTIARE, printed as
                    ' stored, with no conversion between them.
                    t.Cells(1, 8).Text = "Ha"
                    t.Cells(1, 9).Text = "A"
                    t.Cells(1, 10).Text = "Ca"
                    t.Cells(1, 11).Text = "Red.Dom.€"
                    t.Cells(1, 12).Text = "Red.Agr.€"

                    'Estrae i dati dalle varie colonne
                    t.Cells(2, 0).Text = TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("PROGRESSIVO_PROGETTO").ToString()
                    t.Cells(2, 1).Text = TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("CODICE_AMMINISTRATIVO").ToString()
                    t.Cells(2, 2).Text = TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("COMUNE").ToString()
                    t.Cells(2, 3).Text = TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("SEZIONE").ToString()
                    t.Cells(2, 4).Text = TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("FOGLIO").ToString()
                    t.Cells(2, 5).Text = TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("NUMERO").ToString()
                    t.Cells(2, 6).Text = TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("QUALITA_DESCRIZIONE").ToString()
                    t.Cells(2, 7).Text = TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("CLASSE").ToString()
                    t.Cells(2, 8).Text = TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("SUP_ETTARI").ToString()
                    t.Cells(2, 9).Text = TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("SUP_ARE").ToString()
                    t.Cells(2, 10).Text = TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("SUP_CENTIARE").ToString()
                    t.Cells(2, 11).Text = TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("REDDITO_DOMINICALE_EURO").ToString()
                    t.Cells(2, 12).Text = TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("REDDITO_AGRARIO_EURO").ToString()

                    ' Style set on the table applies to its cells unless a row or cell style
                    ' overrides it, as rows 0 and 1 do for the text color below.
                    t.Style.TextAlignHorz = AlignHorzEnum.Center
                    t.Style.TextAlignVert = AlignVertEnum.Center
                    ' GraphicsUnit.Pixel makes the size 8 pixels, not 8 points.
                    t.Style.Font = New System.Drawing.Font("Arial Narrow", 8, FontStyle.Regular, GraphicsUnit.Pixel)

                    ' Auto sizing, with fixed 5mm heights for the three rows and fixed widths for
                    ' column 0 (10mm) and column 2 (60mm). Columns with no width set are sized by
                    ' the auto mode.
                    t.RowSizingMode = TableSizingModeEnum.Auto
                    t.Rows(0).Height = "5mm"
                    t.Rows(1).Height = "5mm"
                    t.Rows(2).Height = "5mm"
                    t.ColumnSizingMode = TableSizingModeEnum.Auto
                    t.Cols(0).Width = "10mm"
                    t.Cols(2).Width = "60mm"

                    ' The table is added before its grid lines and colors are set. Those later
                    ' settings act on the same object, so they still reach the printed table.
                    doc.Body.Children.Add(t) 'aggiunge la tabella

                    ' All sets every line of the grid to black, then Horz and Vert replace only
                    ' the inner lines with gray, so the outer frame stays black. Setting All last
                    ' would make the whole grid black.
                    t.Style.GridLines.All = New LineDef(New Unit("1pt"), Color.Black)
                    t.Style.GridLines.Horz = New LineDef(New Unit("1pt"), Color.Gray)
                    t.Style.GridLines.Vert = New LineDef(New Unit("1pt"), Color.Gray)

                    'colora le prime 2 righe
                    t.Rows(0).Style.TextColor = Drawing.Color.DarkBlue
                    ' Only the two header rows get dark blue text; the data row keeps the table's
                    ' default color.
                    t.Rows(1).Style.TextColor = Drawing.Color.DarkBlue

                    ' Crea una regione e la colora
                    t.UserCellGroups.Add(New UserCellGroup(New Rectangle(0, 2, 13, 1)))
                    ' Rectangle(0, 2, 13, 1) means column 0, row 2, a width of 13 columns and a
                    ' height of 1 row, so the group is the whole data row. It is the first group
                    ' added to t, hence index 0.
                    t.UserCellGroups(0).Style.BackColor = Drawing.Color.PaleTurquoise


                    '------------------------------------------------------------------------------
                    ' STAMPA DEI DATI PER I PROPRIETARI
                    '------------------------------------------------------------------------------

                    Dim tit3 As RenderText
                    tit3 = New RenderText(doc)
                    tit3.Text = vbNewLine & "Dati relativi al/ai proprietario/i " & vbNewLine & vbNewLine
                    tit3.Style.Font = New Font("Arial", 9, FontStyle.Bold)
                    doc.Body.Children.Add(tit3)


                    ' The query runs on every pass of the Do loop, so with repeats it is sent once
                    ' per owner and returns the same rows each time.
                    sStrTEMP = "Select * From PRINT_DATI_PROPRIETARI WHERE IDENTIFICATIVO_IMMOBILE LIKE ? ;"

                    ' A second connection, opened and closed around this Fill only, while
                    ' TORMEDOR_Connection stays open for the outer loop.
                    TORMEDOR_Connection_TEMP = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
                    TORMEDOR_Connection_TEMP.Open()
                    TORMEDOR_DS_TEMP = New DataSet
                    TORMEDOR_DA = New OleDbDataAdapter(sStrTEMP, TORMEDOR_Connection_TEMP)
                    ' OleDb binds ? placeholders by position, so the name given here only labels
                    ' the parameter. The value is the text form of IdImmobile, and a null
                    ' identifier in the table never satisfies LIKE.
                    TORMEDOR_DA.SelectCommand.Parameters.AddWithValue("@IDENTIFICATIVO_IMMOBILE", IdImmobile.ToString)
                    ' There is no ORDER BY, so the owners appear in whatever order the database
                    ' returns them.
                    TORMEDOR_DA.Fill(TORMEDOR_DS_TEMP, "TMP_TABLE_PROP")
                    TORMEDOR_Connection_TEMP.Close()

                    'definisco la tabella 
                    Dim t1 As RenderTable
                    ' Owner table with 9 columns: the header in row 0 and owner y in row y + 1.
                    ' With no owners it has only the header row.
                    t1 = New RenderTable(doc)

                    t1.Style.Padding.All = "0mm"

                    'DEFINISCE LE SINGOLE CELLE
                    t1.Cells(0, 0).Text = "Tit."
                    t1.Cells(0, 1).Text = "Tit.non.cod."
                    t1.Cells(0, 2).Text = "Num."
                    t1.Cells(0, 3).Text = "Den."
                    t1.Cells(0, 4).Text = "Reg."
                    t1.Cells(0, 5).Text = "Cognome o Ragione Sociale"
                    t1.Cells(0, 6).Text = "Nome "
                    t1.Cells(0, 7).Text = "Sede"
                    t1.Cells(0, 8).Text = "Codice Fiscale"

                    ' With N owners, rows 1 to N are filled; N = 0 skips the loop.
                    For y As Integer = 0 To TORMEDOR_DS_TEMP.Tables("TMP_TABLE_PROP").Rows.Count - 1 Step 1
                        ' TABELLA DEI DIRITTI

                        'Estrae i dati dalle varie colonne
                        t1.Cells(y + 1, 0).Text = TORMEDOR_DS_TEMP.Tables("TMP_TABLE_PROP").Rows(y).Item("TITOLO_DIRITTO").ToString()
                        t1.Cells(y + 1, 1).Text = TORMEDOR_DS_TEMP.Tables("TMP_TABLE_PROP").Rows(y).Item("TITOLO_NON_CODIFICATO").ToString()
                        t1.Cells(y + 1, 2).Text = TORMEDOR_DS_TEMP.Tables("TMP_TABLE_PROP").Rows(y).Item("QUOTA_NUMERATORE").ToString()
                        t1.Cells(y + 1, 3).Text = TORMEDOR_DS_TEMP.Tables("TMP_TABLE_PROP").Rows(y).Item("QUOTA_DENOMINATORE").ToString()
                        t1.Cells(y + 1, 4).Text = TORMEDOR_DS_TEMP.Tables("TMP_TABLE_PROP").Rows(y).Item("REGIME").ToString()
                        t1.Cells(y + 1, 5).Text = TORMEDOR_DS_TEMP.Tables("TMP_TABLE_PROP").Rows(y).Item("COGNOME_RAGIONESOCIALE").ToString()
                        t1.Cells(y + 1, 6).Text = TORMEDOR_DS_TEMP.Tables("TMP_TABLE_PROP").Rows(y).Item("NOME").ToString()
                        t1.Cells(y + 1, 7).Text = TORMEDOR_DS_TEMP.Tables("TMP_TABLE_PROP").Rows(y).Item("SEDE").ToString()
                        t1.Cells(y + 1, 8).Text = TORMEDOR_DS_TEMP.Tables("TMP_TABLE_PROP").Rows(y).Item("CODICE_FISCALE").ToString()


                    Next

                    'conta gli intestatari di particelle. Se il campo RibbonCheckBox1 vuol dire che le lascia accorpare nella stessa pagina
                    'altrimenti crea una variabile che conta gli intestatari e cicla che vada a pagina nuova, scartando il primo ciclo
                    If MDIParent1.RibbonCheckBox1.Checked = True Then
                        ' Counter rule with RibbonCheckBox1 on and N owners: while
                        ' ContaIntestazioni ≤ N - 1 it goes up by one, and once it exceeds N - 1
                        ' it becomes 0, which ends the Do loop after this pass. For N = 3 it goes
                        ' 1 to 2, 2 to 3, then 3 to 0, so there are three passes. For N = 1 it
                        ' goes 1 to 0, so there is one pass. Count - 1 <> -1 just means N is not
                        ' 0.
                        If TORMEDOR_DS_TEMP.Tables("TMP_TABLE_PROP").Rows.Count - 1 <> -1 Then
                            'Controlla il multititolarismo
                            If ContaIntestazioni > TORMEDOR_DS_TEMP.Tables("TMP_TABLE_PROP").Rows.Count - 1 Then
                                ContaIntestazioni = 0
                            Else
                                ContaIntestazioni = ContaIntestazioni + 1
                            End If
                        Else
                            ' No owners: one pass only, whatever the checkbox says.
                            ContaIntestazioni = 0
                        End If
                    Else
                        ' With RibbonCheckBox1 off, the Do loop always ends after its first pass,
                        ' so each parcel gets exactly one sheet.
                        ContaIntestazioni = 0
                    End If

                    t1.Style.TextAlignHorz = AlignHorzEnum.Center
                    t1.Style.TextAlignVert = AlignVertEnum.Center
                    t1.Style.Font = New Font("Arial Narrow", 8, FontStyle.Regular, GraphicsUnit.Pixel)
                    t1.RowSizingMode = TableSizingModeEnum.Auto
                    ' Only the header row gets a fixed height. Owner rows take their height from
                    ' the auto mode.
                    t1.Rows(0).Height = "5mm"
                    t1.ColumnSizingMode = TableSizingModeEnum.Auto
                    ' Fixed widths for columns 0 to 4, 6 and 8 (15, 15, 7, 7, 10, 20 and 30 mm).
                    ' Columns 5 and 7 are sized by the auto mode.
                    t1.Cols(0).Width = "15mm"
                    t1.Cols(1).Width = "15mm"
                    t1.Cols(2).Width = "7mm"
                    t1.Cols(3).Width = "7mm"
                    t1.Cols(4).Width = "10mm"
                    t1.Cols(6).Width = "20mm"
                    t1.Cols(8).Width = "30mm"
                    ' Same order as for t: All gives the black frame, then Horz and Vert make the
                    ' inner lines gray.
                    t1.Style.GridLines.All = New LineDef(New Unit("1pt"), Color.Black)
                    t1.Style.GridLines.Horz = New LineDef(New Unit("1pt"), Color.Gray)
                    t1.Style.GridLines.Vert = New LineDef(New Unit("1pt"), Color.Gray)

                    'inserimento della tabella nel documento
                    doc.Body.Children.Add(t1)


                    '------------------------------------------------------------------------------
                    ' STAMPA DEI DATI PER LE INDENNITA
                    '------------------------------------------------------------------------------

                    ' STAMPA DI UN TITOLO
                    Dim tit4 As RenderText
                    tit4 = New RenderText(doc)
                    tit4.Text = vbNewLine & "Dati relativi alle indennita " & vbNewLine & vbNewLine
                    tit4.Style.Font = New Font("Arial", 9, FontStyle.Bold)
                    doc.Body.Children.Add(tit4)


                    'definisco la tabella
                    Dim t2 As RenderTable
                    ' Indemnity table with 6 columns: header row 0, then rows 1 to 3 for the
                    ' occupare, asservire and espropriare groups. Then come either three extra
                    ' rows and the totals in row 7 (RibbonCheckBox2 on), or the totals in row 4
                    ' (off).
                    t2 = New RenderTable(doc)

                    t2.Style.Padding.All = "0mm"
                    ' Unit.Auto lets the table width follow its columns instead of stretching to
                    ' the page width.
                    t2.Width = Unit.Auto

                    'DEFINISCE LE SINGOLE CELLE
                    t2.Cells(0, 0).Text = "Calcolo indennita"
                    t2.Cells(0, 1).Text = "mq."
                    t2.Cells(0, 2).Text = "Indennita €/mq."
                    t2.Cells(0, 3).Text = "Indennita € parz."
                    t2.Cells(0, 4).Text = "Magg. *"
                    t2.Cells(0, 5).Text = "Totale € indennità"


                    t2.Style.TextAlignHorz = AlignHorzEnum.Center
                    t2.Style.TextAlignVert = AlignVertEnum.Center
                    t2.Style.Font = New Font("Arial Narrow", 8, FontStyle.Regular, GraphicsUnit.Pixel)
                    t2.ColumnSizingMode = TableSizingModeEnum.Auto
                    t2.RowSizingMode = TableSizingModeEnum.Auto
                    t2.Rows(0).Height = "5mm"

                    ' Column 0 labels come from the settings Print_Schede_Titolo1 to 6. Columns 1
                    ' to 5 copy the SUPERFICIE, INDENNITAEUROMQ, INDENNITA, MAGGIORAZIONIPERC and
                    ' TOTINDENNITA fields of the matching group of parcel i, printed as stored and
                    ' not recomputed.
                    t2.Cells(1, 0).Text = My.Settings.Print_Schede_Titolo1
                    t2.Cells(1, 1).Text = TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("OCCUPARE_SUPERFICIE").ToString()
                    t2.Cells(1, 2).Text = TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("OCCUPARE_INDENNITAEUROMQ").ToString()
                    t2.Cells(1, 3).Text = TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("OCCUPARE_INDENNITA").ToString()
                    t2.Cells(1, 4).Text = TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("OCCUPARE_MAGGIORAZIONIPERC").ToString()
                    t2.Cells(1, 5).Text = TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("OCCUPARE_TOTINDENNITA").ToString()

                    t2.Cells(2, 0).Text = My.Settings.Print_Schede_Titolo2
                    t2.Cells(2, 1).Text = TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("ASSERVIRE_SUPERFICIE").ToString()
                    t2.Cells(2, 2).Text = TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("ASSERVIRE_INDENNITAEUROMQ").ToString()
                    t2.Cells(2, 3).Text = TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("ASSERVIRE_INDENNITA").ToString()
                    t2.Cells(2, 4).Text = TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("ASSERVIRE_MAGGIORAZIONIPERC").ToString()
                    t2.Cells(2, 5).Text = TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("ASSERVIRE_TOTINDENNITA").ToString()

                    t2.Cells(3, 0).Text = My.Settings.Print_Schede_Titolo3
                    t2.Cells(3, 1).Text = TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("ESPROPRIARE_SUPERFICIE").ToString()
                    t2.Cells(3, 2).Text = TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("ESPROPRIARE_INDENNITAEUROMQ").ToString()
                    t2.Cells(3, 3).Text = TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("ESPROPRIARE_INDENNITA").ToString()
                    t2.Cells(3, 4).Text = TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("ESPROPRIARE_MAGGIORAZIONIPERC").ToString()
                    t2.Cells(3, 5).Text = TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("ESPROPRIARE_TOTINDENNITA").ToString()

                    '--------------------------------------------------------------
                    ' Se la Spunta è attiva stampa i dati extra
                    '--------------------------------------------------------------
                    If MDIParent1.RibbonCheckBox2.Checked = True Then

                        ' The box is read again for the totals row below. The two tests agree, so
                        ' the totals land in row 7, right after extra rows 4 to 6.
                        t2.Cells(4, 0).Text = My.Settings.Print_Schede_Titolo4
                        t2.Cells(4, 1).Text = TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("IND_EXTRA1_SUPERFICIE").ToString()
                        t2.Cells(4, 2).Text = TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("IND_EXTRA1_INDENNITAEUROMQ").ToString()
                        t2.Cells(4, 3).Text = TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("IND_EXTRA1_INDENNITA").ToString()
                        t2.Cells(4, 4).Text = TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("IND_EXTRA1_MAGGIORAZIONIPERC").ToString()
                        t2.Cells(4, 5).Text = TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("IND_EXTRA1_TOTINDENNITA").ToString()

                        t2.Cells(5, 0).Text = My.Settings.Print_Schede_Titolo5
                        t2.Cells(5, 1).Text = TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("IND_EXTRA2_SUPERFICIE").ToString()
                        t2.Cells(5, 2).Text = TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("IND_EXTRA2_INDENNITAEUROMQ").ToString()
                        t2.Cells(5, 3).Text = TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("IND_EXTRA2_INDENNITA").ToString()
                        t2.Cells(5, 4).Text = TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("IND_EXTRA2_MAGGIORAZIONIPERC").ToString()
                        t2.Cells(5, 5).Text = TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("IND_EXTRA2_TOTINDENNITA").ToString()

                        t2.Cells(6, 0).Text = My.Settings.Print_Schede_Titolo6
                        t2.Cells(6, 1).Text = TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("IND_EXTRA3_SUPERFICIE").ToString()
                        t2.Cells(6, 2).Text = TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("IND_EXTRA3_INDENNITAEUROMQ").ToString()
                        t2.Cells(6, 3).Text = TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("IND_EXTRA3_INDENNITA").ToString()
                        t2.Cells(6, 4).Text = TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("IND_EXTRA3_MAGGIORAZIONIPERC").ToString()
                        t2.Cells(6, 5).Text = TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("IND_EXTRA3_TOTINDENNITA").ToString()

                    End If
                    '--------------------------------------------------------------
                    ' Fine ultima riga ESPROPRIARE
                    '--------------------------------------------------------------

                    '--------------------------------------------------------------
                    ' riga totali 
                    '--------------------------------------------------------------
                    If MDIParent1.RibbonCheckBox2.Checked = True Then
                        ' Row 7 totals: column 3 sums the six INDENNITA fields and column 5 the
                        ' six TOTINDENNITA fields. Double.Parse needs numeric text and reads it,
                        ' like ToString writes it, in the current culture's number format. Nulls
                        ' were set to '0' by Aggiorna_Tabelle_Stampa, and any other non-numeric
                        ' value ends the build in the Catch. Example: INDENNITA values of 100,
                        ' 250, 0, 0, 0, 0 give "350".
                        t2.Cells(7, 0).Text = My.Settings.Print_Schede_Note
                        t2.Cells(7, 1).Text = "Totali:"
                        t2.Cells(7, 2).Text = ""
                        t2.Cells(7, 3).Text = (Double.Parse(TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("OCCUPARE_INDENNITA")) _
                                            + Double.Parse(TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("ASSERVIRE_INDENNITA")) _
                                            + Double.Parse(TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("ESPROPRIARE_INDENNITA")) _
                                            + Double.Parse(TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("IND_EXTRA1_INDENNITA")) _
                                            + Double.Parse(TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("IND_EXTRA2_INDENNITA")) _
                                            + Double.Parse(TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("IND_EXTRA3_INDENNITA"))).ToString()
                        ' Column 4 repeats the label beside the sum of the totals in column 5.
                        t2.Cells(7, 4).Text = "Totali:"
                        t2.Cells(7, 5).Text = (Double.Parse(TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("OCCUPARE_TOTINDENNITA")) _
                                             + Double.Parse(TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("ASSERVIRE_TOTINDENNITA")) _
                                             + Double.Parse(TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("ESPROPRIARE_TOTINDENNITA")) _
                                             + Double.Parse(TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("IND_EXTRA1_TOTINDENNITA")) _
                                             + Double.Parse(TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("IND_EXTRA2_TOTINDENNITA")) _
                                             + Double.Parse(TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("IND_EXTRA3_TOTINDENNITA"))).ToString()
                        '--------------------------------------------------------------
                        ' AGGIUNGE LA CELLA CON DICITURA totali:
                        '--------------------------------------------------------------
                        CType(t2.Cells(7, 1).RenderObject, RenderText).Text = "Totali:"
                        ' The span joins columns 1 and 2 of the totals row under one label, which
                        ' is why cell (7, 2) was set empty.
                        t2.Cells(7, 1).SpanCols = 2
                        t2.Cells(7, 1).SpanRows = 1
                        '--------------------------------------------------------------

                    Else
                        ' Without the extra rows, the totals go in row 4 and sum only the first
                        ' three groups; the extra fields are neither shown nor added. Example:
                        ' 100, 250 and 0 give "350".
                        t2.Cells(4, 0).Text = My.Settings.Print_Schede_Note
                        t2.Cells(4, 1).Text = "Totali:"
                        t2.Cells(4, 2).Text = ""
                        t2.Cells(4, 3).Text = (Double.Parse(TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("OCCUPARE_INDENNITA")) _
                                            + Double.Parse(TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("ASSERVIRE_INDENNITA")) _
                                            + Double.Parse(TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("ESPROPRIARE_INDENNITA"))).ToString()
                        t2.Cells(4, 4).Text = "Totali:"
                        t2.Cells(4, 5).Text = (Double.Parse(TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("OCCUPARE_TOTINDENNITA")) _
                                             + Double.Parse(TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("ASSERVIRE_TOTINDENNITA")) _
                                             + Double.Parse(TORMEDOR_DS.Tables("TMP_TABLE").Rows(i).Item("ESPROPRIARE_TOTINDENNITA"))).ToString()

                        '--------------------------------------------------------------
                        ' AGGIUNGE LA CELLA CON DICITURA totali:
                        '--------------------------------------------------------------
                        CType(t2.Cells(4, 1).RenderObject, RenderText).Text = "Totali:"
                        ' Same span as in row 7: the label covers columns 1 and 2, and cell (4, 2)
                        ' was left empty for it.
                        t2.Cells(4, 1).SpanCols = 2
                        t2.Cells(4, 1).SpanRows = 1
                        '--------------------------------------------------------------
                    End If

                    t2.ColumnSizingMode = TableSizingModeEnum.Auto 'cambiarlo per no cambiare le misure fissate delle colonne
                    ' Column widths add up to 70 + 5 × 20 = 170mm.
                    t2.Cols(0).Width = "70mm"
                    t2.Cols(1).Width = "20mm"
                    t2.Cols(2).Width = "20mm"
                    t2.Cols(3).Width = "20mm"
                    t2.Cols(4).Width = "20mm"
                    t2.Cols(5).Width = "20mm"

                    t2.Style.GridLines.All = New LineDef(New Unit("1pt"), Color.Black)
                    t2.Style.GridLines.Horz = New LineDef(New Unit("1pt"), Color.Gray)
                    t2.Style.GridLines.Vert = New LineDef(New Unit("1pt"), Color.Gray)

                    'inserimento della tabella nel documento
                    doc.Body.Children.Add(t2)

                    '------------------------------------------------------------------------------
                    '     FINE STAMPA DEI DATI PER LE INDENNITA
                    '------------------------------------------------------------------------------

                    '------------------------------------------------------------------------------
                    ' TABELLA FINE (NON PROPRIETARI, ASSERVIRE E ESPROPRIARE, INDENNITA)
                    '------------------------------------------------------------------------------

                    'aggiunge un salto pagina dopo ogni particella tranne che per l'ultima dell'ultimo ciclo
                    If i < TORMEDOR_DS.Tables("TMP_TABLE").Rows.Count - 1 Then
                        ' Every sheet ends with a page break after t2, except the final pass of
                        ' the last row, so no blank page follows the last sheet. For rows before
                        ' the last, each repeated pass also breaks.
                        t2.BreakAfter = BreakEnum.Page
                    Else
                        'Se invece non si è nell'ultimo ciclo, allora se la variabile vuol dire che è un multititolarismo
                        'e lui deve mandarlo a pagina nuova
                        If MDIParent1.RibbonCheckBox1.Checked = True Then
                            ' ContaIntestazioni was already updated during this pass, so a nonzero
                            ' value means another pass follows and needs its own page. Example
                            ' with two owners and RibbonCheckBox1 on: the first pass leaves 2 and
                            ' breaks, the second leaves 0 and does not.
                            If ContaIntestazioni <> 0 Then
                                t2.BreakAfter = BreakEnum.Page
                            End If
                        End If
                    End If

                    '------------------------------------------------------------------------------
                    'CHIUDE IL CICLO SE ESISTONO INTESTATARI DI PROPRIETA
                Loop

            Next

            'Chiude il CICLO WHILE sulle partiite
            TORMEDOR_Connection.Close()
            Exit Sub

        Catch ex As Exception


            'Cattura l'errore nella variabile ex
            '-----------------------------------
            If TORMEDOR_Connection IsNot Nothing Then TORMEDOR_Connection.Close()
            ' This method does not rethrow, so after the message Form1_Load goes on to Reflow the
            ' partial document.
            Me.Cursor = Cursors.Default

            ' A StackFrame built with no arguments describes the method that creates it.
            ' method.Name is therefore MakeDoc1, and the message is the error text, a line break,
            ' then the form's Name and the method name in parentheses.
            Dim st As New StackFrame

            Dim sExMsg As String
            Dim method As System.Reflection.MethodBase = st.GetMethod
            sExMsg = ex.Message & vbCrLf & "(" & Name & " - " & method.Name & ")"

            ' The same text goes to a message box and then to the clipboard, which replaces
            ' whatever the user had copied with this message.
            MsgBox(sExMsg, vbCritical, "RalreNo error information ...")

            Clipboard.Clear()
            Clipboard.SetText(sExMsg)

        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds PRINT_DATI_PARTICELLE and PRINT_DATI_PROPRIETARI from the ZALDENIX_ tables. It must run
    ''' before MakeDoc1, which reads only these two tables. Besides the print tables it also writes
    ''' to ZALDENIX_LISTA_PROGETTO and ZALDENIX_DATI_PARTICELLE. Each statement opens its own connection and
    ''' there is no transaction. If one statement fails, the Catch shows the message and the
    ''' statements already run stay applied, so the print tables can be left empty or partly filled.
    ''' </summary>
    Sub Aggiorna_Tabelle_Stampa()

        ' Declared outside the Try so the Catch can close the connection left open when a
        ' statement failed.
        Dim connTORMEDOR_PROJ As OleDbConnection = Nothing

        Try

            Dim sStr1 As String
            Dim cmdTORMEDOR_PROJ As OleDbCommand

            'svuota la tabella print_dati_particella
            sStr1 = "DELETE PRINT_DATI_PARTICELLE.* FROM PRINT_DATI_PARTICELLE;"
            ' Each statement follows the same pattern: a new connection, Open, ExecuteNonQuery,
            ' Close. Deleting first means the inserts below rebuild both print tables from scratch
            ' on every run.
            connTORMEDOR_PROJ = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            connTORMEDOR_PROJ.Open()
            cmdTORMEDOR_PROJ = New OleDbCommand(sStr1, connTORMEDOR_PROJ)
            cmdTORMEDOR_PROJ.ExecuteNonQuery()
            connTORMEDOR_PROJ.Close()

            'svuota la tabella print_dati proprietari
            sStr1 = "DELETE PRINT_DATI_PROPRIETARI.* FROM PRINT_DATI_PROPRIETARI;"
            ' Owner print rows are removed too, so rows from an earlier run do not survive into
            ' this one.
            connTORMEDOR_PROJ = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            connTORMEDOR_PROJ.Open()
            cmdTORMEDOR_PROJ = New OleDbCommand(sStr1, connTORMEDOR_PROJ)
            cmdTORMEDOR_PROJ.ExecuteNonQuery()
            connTORMEDOR_PROJ.Close()

            'se il campo sezione è null allora resetta la variabile a vuota
            sStr1 = "UPDATE ZALDENIX_LISTA_PROGETTO SET ZALDENIX_LISTA_PROGETTO.SEZIONE = '' WHERE (((ZALDENIX_LISTA_PROGETTO.SEZIONE) Is Null));"
            ' Null SEZIONE becomes an empty string before the inserts, because their joins compare
            ' SEZIONE with =, and null = null is not true in SQL. Without this, a parcel with no
            ' section would never match its project list row. These updates change the source
            ' tables themselves, not a print copy.
            connTORMEDOR_PROJ = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            connTORMEDOR_PROJ.Open()
            cmdTORMEDOR_PROJ = New OleDbCommand(sStr1, connTORMEDOR_PROJ)
            cmdTORMEDOR_PROJ.ExecuteNonQuery()
            connTORMEDOR_PROJ.Close()

            'se il campo sezione è null allora resetta la variabile a vuota
            sStr1 = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.SEZIONE = '' WHERE (((ZALDENIX_DATI_PARTICELLE.SEZIONE) Is Null));"
            ' Same rule on the parcel side of the join: both sides must hold '' for the match to
            ' succeed.
            connTORMEDOR_PROJ = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            connTORMEDOR_PROJ.Open()
            cmdTORMEDOR_PROJ = New OleDbCommand(sStr1, connTORMEDOR_PROJ)
            cmdTORMEDOR_PROJ.ExecuteNonQuery()
            connTORMEDOR_PROJ.Close()


            'INSERISCE I DATI all'interno della tabella print_dati Particelle
            sStr1 = "INSERT INTO PRINT_DATI_PARTICELLE ( PROGRESSIVO_PROGETTO, CODICE_AMMINISTRATIVO, CODICE_CATASTALE, CODICE_CONSORTILE, COMUNE, PROVINCIA, SEZIONE, FOGLIO, NUMERO, IDENTIFICATIVO_IMMOBILE, TIPO_IMMOBILE, PROGRESSIVO, TIPO_RECORD, DENOMINATORE, SUBALTERNO, EDIFICIALITA, " _
            & " QUALITA, QUALITA_DESCRIZIONE, CLASSE, SUP_ETTARI, SUP_ARE, SUP_CENTIARE, FLAG_REDDITO, FLAG_PORZIONE, FLAG_DEDUZIONI, REDDITO_DOMINICALE_EURO, " _
            & " REDDITO_AGRARIO_EURO, PARTITA, ANNOTAZIONE, OCCUPARE_LUNGHEZZA, OCCUPARE_LARGHEZZA, OCCUPARE_SUPERFICIE, OCCUPARE_INDENNITAEUROMQ, OCCUPARE_INDENNITA, " _
            & " OCCUPARE_MAGGIORAZIONIPERC, OCCUPARE_TOTINDENNITA, OCCUPARE_ACCETTAZIONE, ASSERVIRE_LUNGHEZZA, ASSERVIRE_LARGHEZZA, ASSERVIRE_SUPERFICIE, " _
            & " ASSERVIRE_INDENNITAEUROMQ, ASSERVIRE_INDENNITA, ASSERVIRE_MAGGIORAZIONIPERC, ASSERVIRE_TOTINDENNITA, ASSERVIRE_ACCETTAZIONE, ESPROPRIARE_LUNGHEZZA, " _
            & " ESPROPRIARE_LARGHEZZA, ESPROPRIARE_SUPERFICIE, ESPROPRIARE_INDENNITAEUROMQ, ESPROPRIARE_INDENNITA, ESPROPRIARE_MAGGIORAZIONIPERC, ESPROPRIARE_TOTINDENNITA, " _
            & " ESPROPRIARE_ACCETTAZIONE, IND_EXTRA1_LUNGHEZZA, IND_EXTRA1_LARGHEZZA, IND_EXTRA1_SUPERFICIE, IND_EXTRA1_INDENNITAEUROMQ, IND_EXTRA1_INDENNITA, " _
            & " IND_EXTRA1_MAGGIORAZIONIPERC, IND_EXTRA1_TOTINDENNITA, IND_EXTRA1_ACCETTAZIONE, IND_EXTRA2_LUNGHEZZA, IND_EXTRA2_LARGHEZZA, IND_EXTRA2_SUPERFICIE, " _
            & " IND_EXTRA2_INDENNITAEUROMQ, IND_EXTRA2_INDENNITA, IND_EXTRA2_MAGGIORAZIONIPERC, IND_EXTRA2_TOTINDENNITA, IND_EXTRA2_ACCETTAZIONE, IND_EXTRA3_LUNGHEZZA, " _
            & " IND_EXTRA3_LARGHEZZA, IND_EXTRA3_SUPERFICIE, IND_EXTRA3_INDENNITAEUROMQ, IND_EXTRA3_INDENNITA, IND_EXTRA3_MAGGIORAZIONIPERC, IND_EXTRA3_TOTINDENNITA, " _
            & " IND_EXTRA3_ACCETTAZIONE, INDENNITA_SUPPLEMENTARE, NOTE_GENERICHE_CON, DATA_CONVOCAZIONE, ORA_CONVOCAZIONE, TECNICO_CONVOCAZIONE, DESCRIZIONE, " _
            & " ESTRATTO_MAPPA_X, ESTRATTO_MAPPA_Y, ACCETTAZIONE_IND_GLOBALE, DITTA_IN_VARIAZIONE )  SELECT ZALDENIX_LISTA_PROGETTO.PROGRESSIVO_PROGETTO, ZALDENIX_LISTA_PROGETTO.CODICE_AMMINISTRATIVO, [2000_CODICI_COMUNI].CODICE_CATASTALE, [2000_CODICI_COMUNI].CODICE_CONSORTILE, " _
            & " [2000_CODICI_COMUNI].COMUNE, [2000_CODICI_PROVINCIA].PROVINCIA, ZALDENIX_LISTA_PROGETTO.SEZIONE, ZALDENIX_LISTA_PROGETTO.FOGLIO, ZALDENIX_LISTA_PROGETTO.NUMERO, ZALDENIX_DATI_PARTICELLE.IDENTIFICATIVO_IMMOBILE, " _
            & " ZALDENIX_DATI_PARTICELLE.TIPO_IMMOBILE, ZALDENIX_DATI_PARTICELLE.PROGRESSIVO, ZALDENIX_DATI_PARTICELLE.TIPO_RECORD, ZALDENIX_DATI_PARTICELLE.DENOMINATORE, ZALDENIX_DATI_PARTICELLE.SUBALTERNO, " _
            & " ZALDENIX_DATI_PARTICELLE.EDIFICIALITA, ZALDENIX_DATI_PARTICELLE.QUALITA, [2000_CODICI_QUALITA].QUALITA, ZALDENIX_DATI_PARTICELLE.CLASSE, ZALDENIX_DATI_PARTICELLE.SUP_ETTARI, " _
            & " ZALDENIX_DATI_PARTICELLE.SUP_ARE, ZALDENIX_DATI_PARTICELLE.SUP_CENTIARE, ZALDENIX_DATI_PARTICELLE.FLAG_REDDITO, ZALDENIX_DATI_PARTICELLE.FLAG_PORZIONE, ZALDENIX_DATI_PARTICELLE.FLAG_DEDUZIONI, " _
            & " ZALDENIX_DATI_PARTICELLE.REDDITO_DOMINICALE_EURO, ZALDENIX_DATI_PARTICELLE.REDDITO_AGRARIO_EURO, ZALDENIX_DATI_PARTICELLE.PARTITA, ZALDENIX_DATI_PARTICELLE.ANNOTAZIONE, " _
            & " ZALDENIX_DATI_PARTICELLE.OCCUPARE_LUNGHEZZA, ZALDENIX_DATI_PARTICELLE.OCCUPARE_LARGHEZZA, ZALDENIX_DATI_PARTICELLE.OCCUPARE_SUPERFICIE, ZALDENIX_DATI_PARTICELLE.OCCUPARE_INDENNITAEUROMQ, " _
            & " ZALDENIX_DATI_PARTICELLE.OCCUPARE_INDENNITA, ZALDENIX_DATI_PARTICELLE.OCCUPARE_MAGGIORAZIONIPERC, ZALDENIX_DATI_PARTICELLE.OCCUPARE_TOTINDENNITA, ZALDENIX_DATI_PARTICELLE.OCCUPARE_ACCETTAZIONE, " _
            & " ZALDENIX_DATI_PARTICELLE.ASSERVIRE_LUNGHEZZA, ZALDENIX_DATI_PARTICELLE.ASSERVIRE_LARGHEZZA, ZALDENIX_DATI_PARTICELLE.ASSERVIRE_SUPERFICIE, ZALDENIX_DATI_PARTICELLE.ASSERVIRE_INDENNITAEUROMQ, " _
            & " ZALDENIX_DATI_PARTICELLE.ASSERVIRE_INDENNITA, ZALDENIX_DATI_PARTICELLE.ASSERVIRE_MAGGIORAZIONIPERC, ZALDENIX_DATI_PARTICELLE.ASSERVIRE_TOTINDENNITA, ZALDENIX_DATI_PARTICELLE.ASSERVIRE_ACCETTAZIONE, " _
            & " ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_LUNGHEZZA, ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_LARGHEZZA, ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_SUPERFICIE, ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_INDENNITAEUROMQ, " _
            & " ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_INDENNITA, ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_MAGGIORAZIONIPERC, ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_TOTINDENNITA, ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_ACCETTAZIONE, " _
            & " ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_LUNGHEZZA, ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_LARGHEZZA, ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_SUPERFICIE, ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_INDENNITAEUROMQ, " _
            & " ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_INDENNITA, ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_MAGGIORAZIONIPERC, ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_TOTINDENNITA, ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_ACCETTAZIONE, " _
            & " ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_LUNGHEZZA, ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_LARGHEZZA, ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_SUPERFICIE, ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_INDENNITAEUROMQ, " _
            & " ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_INDENNITA, ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_MAGGIORAZIONIPERC, ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_TOTINDENNITA, ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_ACCETTAZIONE, " _
            & " ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_LUNGHEZZA, ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_LARGHEZZA, ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_SUPERFICIE, ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_INDENNITAEUROMQ, " _
            & " ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_INDENNITA, ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_MAGGIORAZIONIPERC, ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_TOTINDENNITA, ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_ACCETTAZIONE, " _
            & " ZALDENIX_DATI_PARTICELLE.INDENNITA_SUPPLEMENTARE, ZALDENIX_DATI_PARTICELLE.NOTE_GENERICHE_CON, ZALDENIX_DATI_PARTICELLE.DATA_CONVOCAZIONE, ZALDENIX_DATI_PARTICELLE.ORA_CONVOCAZIONE, " _
            & " ZALDENIX_DATI_PARTICELLE.TECNICO_CONVOCAZIONE, ZALDENIX_DATI_PARTICELLE.DESCRIZIONE, ZALDENIX_DATI_PARTICELLE.ESTRATTO_MAPPA_X, ZALDENIX_DATI_PARTICELLE.ESTRATTO_MAPPA_Y, ZALDENIX_DATI_PARTICELLE.ACCETTAZIONE_IND_GLOBALE, " _
            & " ZALDENIX_DATI_PARTICELLE.DITTA_IN_VARIAZIONE FROM (((ZALDENIX_LISTA_PROGETTO LEFT JOIN ZALDENIX_DATI_PARTICELLE ON (ZALDENIX_LISTA_PROGETTO.SEZIONE = ZALDENIX_DATI_PARTICELLE.SEZIONE) AND " _
            & " (ZALDENIX_LISTA_PROGETTO.FOGLIO = ZALDENIX_DATI_PARTICELLE.FOGLIO) AND (ZALDENIX_LISTA_PROGETTO.NUMERO = ZALDENIX_DATI_PARTICELLE.NUMERO) AND (ZALDENIX_LISTA_PROGETTO.CODICE_AMMINISTRATIVO = ZALDENIX_DATI_PARTICELLE.CODICE_AMMINISTRATIVO)) " _
            & " LEFT JOIN 2000_CODICI_COMUNI ON ZALDENIX_DATI_PARTICELLE.CODICE_AMMINISTRATIVO = [2000_CODICI_COMUNI].CODICE) LEFT JOIN 2000_CODICI_PROVINCIA ON [2000_CODICI_COMUNI].COMUNE = [2000_CODICI_PROVINCIA].COMUNE) " _
            & " LEFT JOIN 2000_CODICI_QUALITA ON ZALDENIX_DATI_PARTICELLE.QUALITA = [2000_CODICI_QUALITA].CODICE; "
            ' The statement above starts from ZALDENIX_LISTA_PROGETTO with LEFT JOINs, so every
            ' project row gives at least one print row, and hence one sheet, even when no parcel
            ' data matches. In that case the parcel fields are null. A project row that matches
            ' several rows in a joined table gives one print row, and one sheet, per match.
            connTORMEDOR_PROJ = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            ' Must run after the SEZIONE updates. PROGRESSIVO_PROGETTO, CODICE_AMMINISTRATIVO,
            ' SEZIONE, FOGLIO and NUMERO come from ZALDENIX_LISTA_PROGETTO, so they are filled
            ' even on unmatched rows. COMUNE is looked up through the parcel's own
            ' CODICE_AMMINISTRATIVO, so it is null when no parcel matched, and QUALITA_DESCRIZIONE
            ' receives the QUALITA text from 2000_CODICI_QUALITA.
            connTORMEDOR_PROJ.Open()
            cmdTORMEDOR_PROJ = New OleDbCommand(sStr1, connTORMEDOR_PROJ)
            cmdTORMEDOR_PROJ.ExecuteNonQuery()
            connTORMEDOR_PROJ.Close()

            '-----------------------------------------------------------
            ' INSERISCE I DATI all'interno della tabella print_dati proprietari
            '-----------------------------------------------------------
            sStr1 = "INSERT INTO PRINT_DATI_PROPRIETARI ( IDENTIFICATIVO_IMMOBILE, TIPO_IMMOBILE, CODICE_DIRITTO, TITOLO_DIRITTO, CODICE_COLTIVATORI, TITOLO_COLTIVATORI, TITOLO_NON_CODIFICATO, " _
            & " QUOTA_NUMERATORE, QUOTA_DENOMINATORE, REGIME, SOGGETTO_DI_RIFERIMENTO, PARTITA, DATA_ESTRAZIONEDATI_UTE, CODICE_AMMINISTRATIVO, SEZIONE, IDENTIFICATIVO_SOGGETTO, TIPO_SOGGETTO, " _
            & "COGNOME_RAGIONESOCIALE , NOME, SESSO, DATA_DI_NASCITA, LUOGO_DI_NASCITA, SEDE, CODICE_FISCALE, INDICAZIONI_SUPPLEMENTARI, OCCUPARE_MAGGIORAZIONIPERC, OCCUPARE_ACCETTAZIONE, ASSERVIRE_MAGGIORAZIONIPERC, " _
            & " ASSERVIRE_ACCETTAZIONE, ESPROPRIARE_MAGGIORAZIONIPERC, ESPROPRIARE_ACCETTAZIONE, IND_EXTRA1_MAGGIORAZIONIPERC, IND_EXTRA1_ACCETTAZIONE, IND_EXTRA2_MAGGIORAZIONIPERC, IND_EXTRA2_ACCETTAZIONE, " _
            & " IND_EXTRA3_MAGGIORAZIONIPERC, IND_EXTRA3_ACCETTAZIONE, NOTE_GENERICHE_CON, COD_RA, PROG_MOD69_AGENZIAENTRATE, INVIO_DOC_1, ACCETTAZIONE_IND_GLOBALE, ID_DITTA, COMUNE_DI_RESIDENZA, " _
            & " LOCALITA_DI_RESIDENZA, PROVINCIA_DI_RESIDENZA, INDIRIZZO_DI_RESIDENZA, CIVICO_DI_RESIDENZA, CAP_RESIDENZA, INDIRIZZO_NOTE ) " _
            & "SELECT ZALDENIX_DATI_PROPRIETARI.IDENTIFICATIVO_IMMOBILE, ZALDENIX_DATI_PROPRIETARI.TIPO_IMMOBILE, ZALDENIX_DATI_PROPRIETARI.CODICE_DIRITTO, [2000_CODICI_DIRITTI].TITOLO, ZALDENIX_DATI_PROPRIETARI.CODICE_COLTIVATORI, " _
            & " ZALDENIX_CATEGORIE_COLTIVATORI.TITOLO, ZALDENIX_DATI_PROPRIETARI.TITOLO_NON_CODIFICATO, ZALDENIX_DATI_PROPRIETARI.QUOTA_NUMERATORE, ZALDENIX_DATI_PROPRIETARI.QUOTA_DENOMINATORE, ZALDENIX_DATI_PROPRIETARI.REGIME, " _
            & " ZALDENIX_DATI_PROPRIETARI.SOGGETTO_DI_RIFERIMENTO, ZALDENIX_DATI_PROPRIETARI.PARTITA, ZALDENIX_DATI_PROPRIETARI.DATA_ESTRAZIONEDATI_UTE, ZALDENIX_DATI_PROPRIETARI.CODICE_AMMINISTRATIVO, ZALDENIX_DATI_PROPRIETARI.SEZIONE, " _
            & " ZALDENIX_DATI_PROPRIETARI.IDENTIFICATIVO_SOGGETTO, ZALDENIX_DATI_PROPRIETARI.TIPO_SOGGETTO, ZALDENIX_DATI_PROPRIETARI.COGNOME_RAGIONESOCIALE, ZALDENIX_DATI_PROPRIETARI.NOME, ZALDENIX_DATI_PROPRIETARI.SESSO, " _
            & " ZALDENIX_DATI_PROPRIETARI.DATA_DI_NASCITA, ZALDENIX_DATI_PROPRIETARI.LUOGO_DI_NASCITA, [2000_CODICI_COMUNI].COMUNE, ZALDENIX_DATI_PROPRIETARI.CODICE_FISCALE, ZALDENIX_DATI_PROPRIETARI.INDICAZIONI_SUPPLEMENTARI, " _
            & " ZALDENIX_DATI_PROPRIETARI.OCCUPARE_MAGGIORAZIONIPERC, ZALDENIX_DATI_PROPRIETARI.OCCUPARE_ACCETTAZIONE, ZALDENIX_DATI_PROPRIETARI.ASSERVIRE_MAGGIORAZIONIPERC, ZALDENIX_DATI_PROPRIETARI.ASSERVIRE_ACCETTAZIONE, " _
            & " ZALDENIX_DATI_PROPRIETARI.ESPROPRIARE_MAGGIORAZIONIPERC, ZALDENIX_DATI_PROPRIETARI.ESPROPRIARE_ACCETTAZIONE, ZALDENIX_DATI_PROPRIETARI.IND_EXTRA1_MAGGIORAZIONIPERC, ZALDENIX_DATI_PROPRIETARI.IND_EXTRA1_ACCETTAZIONE, " _
            & " ZALDENIX_DATI_PROPRIETARI.IND_EXTRA2_MAGGIORAZIONIPERC, ZALDENIX_DATI_PROPRIETARI.IND_EXTRA2_ACCETTAZIONE, ZALDENIX_DATI_PROPRIETARI.IND_EXTRA3_MAGGIORAZIONIPERC, ZALDENIX_DATI_PROPRIETARI.IND_EXTRA3_ACCETTAZIONE, " _
            & " ZALDENIX_DATI_PROPRIETARI.NOTE_GENERICHE_CON, ZALDENIX_DATI_PROPRIETARI.COD_RA, ZALDENIX_DATI_PROPRIETARI.PROG_MOD69_AGENZIAENTRATE, ZALDENIX_DATI_PROPRIETARI.INVIO_DOC_1, ZALDENIX_DATI_PROPRIETARI.ACCETTAZIONE_IND_GLOBALE, " _
            & " ZALDENIX_DATI_PROPRIETARI.ID_DITTA, ZALDENIX_DATI_INDIRIZZI.COMUNE_DI_RESIDENZA, ZALDENIX_DATI_INDIRIZZI.LOCALITA_DI_RESIDENZA, ZALDENIX_DATI_INDIRIZZI.PROVINCIA_DI_RESIDENZA, ZALDENIX_DATI_INDIRIZZI.INDIRIZZO_DI_RESIDENZA, " _
            & " ZALDENIX_DATI_INDIRIZZI.CIVICO_DI_RESIDENZA, ZALDENIX_DATI_INDIRIZZI.CAP_RESIDENZA, ZALDENIX_DATI_INDIRIZZI.INDIRIZZO_NOTE FROM (((((ZALDENIX_LISTA_PROGETTO LEFT JOIN ZALDENIX_DATI_PARTICELLE ON (ZALDENIX_LISTA_PROGETTO.SEZIONE=ZALDENIX_DATI_PARTICELLE.SEZIONE) " _
            & " AND (ZALDENIX_LISTA_PROGETTO.FOGLIO=ZALDENIX_DATI_PARTICELLE.FOGLIO) AND (ZALDENIX_LISTA_PROGETTO.NUMERO=ZALDENIX_DATI_PARTICELLE.NUMERO) AND (ZALDENIX_LISTA_PROGETTO.CODICE_AMMINISTRATIVO=ZALDENIX_DATI_PARTICELLE.CODICE_AMMINISTRATIVO)) " _
            & " LEFT JOIN ZALDENIX_DATI_PROPRIETARI ON ZALDENIX_DATI_PARTICELLE.IDENTIFICATIVO_IMMOBILE=ZALDENIX_DATI_PROPRIETARI.IDENTIFICATIVO_IMMOBILE) LEFT JOIN 2000_CODICI_DIRITTI ON " _
            & " ZALDENIX_DATI_PROPRIETARI.CODICE_DIRITTO=[2000_CODICI_DIRITTI].CODICE) LEFT JOIN ZALDENIX_CATEGORIE_COLTIVATORI ON ZALDENIX_DATI_PROPRIETARI.CODICE_COLTIVATORI=ZALDENIX_CATEGORIE_COLTIVATORI.CODICE) " _
            & " LEFT JOIN 2000_CODICI_COMUNI ON ZALDENIX_DATI_PROPRIETARI.SEDE=[2000_CODICI_COMUNI].CODICE) LEFT JOIN ZALDENIX_DATI_INDIRIZZI ON ZALDENIX_DATI_PROPRIETARI.CODICE_FISCALE=ZALDENIX_DATI_INDIRIZZI.CODICE_FISCALE " _
            & " ORDER BY ZALDENIX_DATI_PARTICELLE.IDENTIFICATIVO_IMMOBILE, ZALDENIX_DATI_PROPRIETARI.COGNOME_RAGIONESOCIALE, ZALDENIX_DATI_PROPRIETARI.NOME; "
            ' Owners reach the print table only through a parcel in the project list. The LEFT
            ' JOIN to ZALDENIX_DATI_INDIRIZZI on CODICE_FISCALE gives one owner row per address row,
            ' and with RibbonCheckBox1 on each owner row adds one more repeated sheet. SEDE is
            ' stored as the COMUNE name looked up from the SEDE code.
            connTORMEDOR_PROJ = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            ' A project row with no parcel, or a parcel with no owner, still inserts an owner row
            ' of nulls because of the LEFT JOINs. Such rows have a null IDENTIFICATIVO_IMMOBILE,
            ' which MakeDoc1's LIKE test never matches, so they appear on no sheet. The ORDER BY
            ' here only orders the insert; MakeDoc1 reads owners back without an ORDER BY.
            connTORMEDOR_PROJ.Open()
            cmdTORMEDOR_PROJ = New OleDbCommand(sStr1, connTORMEDOR_PROJ)
            cmdTORMEDOR_PROJ.ExecuteNonQuery()
            connTORMEDOR_PROJ.Close()


            '-----------------------------------------------------------
            'Alcune verifiche al momento della stampa
            '-----------------------------------------------------------
            'se il campo indennita è null allora resetta la variabile a vuota
            sStr1 = "UPDATE PRINT_DATI_PARTICELLE SET PRINT_DATI_PARTICELLE.OCCUPARE_INDENNITA = '0' WHERE (((PRINT_DATI_PARTICELLE.OCCUPARE_INDENNITA) Is Null));"
            ' Runs after both inserts and acts on the print table only. Across the six groups it
            ' sets each of the twelve INDENNITA and TOTINDENNITA fields to '0' where null, exactly
            ' the fields MakeDoc1 passes to Double.Parse. Rows from unmatched project entries have
            ' all of them null, so they print totals of 0.
            connTORMEDOR_PROJ = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            connTORMEDOR_PROJ.Open()
            cmdTORMEDOR_PROJ = New OleDbCommand(sStr1, connTORMEDOR_PROJ)
            cmdTORMEDOR_PROJ.ExecuteNonQuery()
            connTORMEDOR_PROJ.Close()

            'se il campo indennita è null allora resetta la variabile a vuota
            sStr1 = "UPDATE PRINT_DATI_PARTICELLE SET PRINT_DATI_PARTICELLE.OCCUPARE_TOTINDENNITA = '0' WHERE (((PRINT_DATI_PARTICELLE.OCCUPARE_TOTINDENNITA) Is Null));"
            connTORMEDOR_PROJ = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            connTORMEDOR_PROJ.Open()
            cmdTORMEDOR_PROJ = New OleDbCommand(sStr1, connTORMEDOR_PROJ)
            cmdTORMEDOR_PROJ.ExecuteNonQuery()
            connTORMEDOR_PROJ.Close()

            'se il campo indennita è null allora resetta la variabile a vuota
            sStr1 = "UPDATE PRINT_DATI_PARTICELLE SET PRINT_DATI_PARTICELLE.ASSERVIRE_INDENNITA = '0' WHERE (((PRINT_DATI_PARTICELLE.ASSERVIRE_INDENNITA) Is Null));"
            ' Same null-to-'0' rule for the asservire pair, both summed in either layout of the
            ' totals row.
            connTORMEDOR_PROJ = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            connTORMEDOR_PROJ.Open()
            cmdTORMEDOR_PROJ = New OleDbCommand(sStr1, connTORMEDOR_PROJ)
            cmdTORMEDOR_PROJ.ExecuteNonQuery()
            connTORMEDOR_PROJ.Close()
            'se il campo indennita è null allora resetta la variabile a vuota
            sStr1 = "UPDATE PRINT_DATI_PARTICELLE SET PRINT_DATI_PARTICELLE.ASSERVIRE_TOTINDENNITA = '0' WHERE (((PRINT_DATI_PARTICELLE.ASSERVIRE_TOTINDENNITA) Is Null));"
            connTORMEDOR_PROJ = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            connTORMEDOR_PROJ.Open()
            cmdTORMEDOR_PROJ = New OleDbCommand(sStr1, connTORMEDOR_PROJ)
            cmdTORMEDOR_PROJ.ExecuteNonQuery()
            connTORMEDOR_PROJ.Close()

            'se il campo indennita è null allora resetta la variabile a vuota
            sStr1 = "UPDATE PRINT_DATI_PARTICELLE SET PRINT_DATI_PARTICELLE.ESPROPRIARE_INDENNITA = '0' WHERE (((PRINT_DATI_PARTICELLE.ESPROPRIARE_INDENNITA) Is Null));"
            ' Same rule for the espropriare pair, the last of the three groups summed in either
            ' layout.
            connTORMEDOR_PROJ = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            connTORMEDOR_PROJ.Open()
            cmdTORMEDOR_PROJ = New OleDbCommand(sStr1, connTORMEDOR_PROJ)
            cmdTORMEDOR_PROJ.ExecuteNonQuery()
            connTORMEDOR_PROJ.Close()
            'se il campo indennita è null allora resetta la variabile a vuota
            sStr1 = "UPDATE PRINT_DATI_PARTICELLE SET PRINT_DATI_PARTICELLE.ESPROPRIARE_TOTINDENNITA = '0' WHERE (((PRINT_DATI_PARTICELLE.ESPROPRIARE_TOTINDENNITA) Is Null));"
            connTORMEDOR_PROJ = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            connTORMEDOR_PROJ.Open()
            cmdTORMEDOR_PROJ = New OleDbCommand(sStr1, connTORMEDOR_PROJ)
            cmdTORMEDOR_PROJ.ExecuteNonQuery()
            connTORMEDOR_PROJ.Close()

            'se il campo indennita è null allora resetta la variabile a vuota
            sStr1 = "UPDATE PRINT_DATI_PARTICELLE SET PRINT_DATI_PARTICELLE.IND_EXTRA1_INDENNITA = '0' WHERE (((PRINT_DATI_PARTICELLE.IND_EXTRA1_INDENNITA) Is Null));"
            ' The IND_EXTRA pairs are zeroed on every run, whatever RibbonCheckBox2 says. MakeDoc1
            ' reads that box to decide whether they are printed and summed.
            connTORMEDOR_PROJ = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            connTORMEDOR_PROJ.Open()
            cmdTORMEDOR_PROJ = New OleDbCommand(sStr1, connTORMEDOR_PROJ)
            cmdTORMEDOR_PROJ.ExecuteNonQuery()
            connTORMEDOR_PROJ.Close()
            'se il campo indennita è null allora resetta la variabile a vuota
            sStr1 = "UPDATE PRINT_DATI_PARTICELLE SET PRINT_DATI_PARTICELLE.IND_EXTRA1_TOTINDENNITA = '0' WHERE (((PRINT_DATI_PARTICELLE.IND_EXTRA1_TOTINDENNITA) Is Null));"
            connTORMEDOR_PROJ = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            connTORMEDOR_PROJ.Open()
            cmdTORMEDOR_PROJ = New OleDbCommand(sStr1, connTORMEDOR_PROJ)
            cmdTORMEDOR_PROJ.ExecuteNonQuery()
            connTORMEDOR_PROJ.Close()

            'se il campo indennita è null allora resetta la variabile a vuota
            sStr1 = "UPDATE PRINT_DATI_PARTICELLE SET PRINT_DATI_PARTICELLE.IND_EXTRA2_INDENNITA = '0' WHERE (((PRINT_DATI_PARTICELLE.IND_EXTRA2_INDENNITA) Is Null));"
            ' Same rule for the IND_EXTRA2 pair.
            connTORMEDOR_PROJ = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            connTORMEDOR_PROJ.Open()
            cmdTORMEDOR_PROJ = New OleDbCommand(sStr1, connTORMEDOR_PROJ)
            cmdTORMEDOR_PROJ.ExecuteNonQuery()
            connTORMEDOR_PROJ.Close()
            'se il campo indennita è null allora resetta la variabile a vuota
            sStr1 = "UPDATE PRINT_DATI_PARTICELLE SET PRINT_DATI_PARTICELLE.IND_EXTRA2_TOTINDENNITA = '0' WHERE (((PRINT_DATI_PARTICELLE.IND_EXTRA2_TOTINDENNITA) Is Null));"
            connTORMEDOR_PROJ = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            connTORMEDOR_PROJ.Open()
            cmdTORMEDOR_PROJ = New OleDbCommand(sStr1, connTORMEDOR_PROJ)
            cmdTORMEDOR_PROJ.ExecuteNonQuery()
            connTORMEDOR_PROJ.Close()

            'se il campo indennita è null allora resetta la variabile a vuota
            sStr1 = "UPDATE PRINT_DATI_PARTICELLE SET PRINT_DATI_PARTICELLE.IND_EXTRA3_INDENNITA = '0' WHERE (((PRINT_DATI_PARTICELLE.IND_EXTRA3_INDENNITA) Is Null));"
            ' Same rule for the IND_EXTRA3 pair, the last of the twelve fields the totals read.
            connTORMEDOR_PROJ = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            connTORMEDOR_PROJ.Open()
            cmdTORMEDOR_PROJ = New OleDbCommand(sStr1, connTORMEDOR_PROJ)
            cmdTORMEDOR_PROJ.ExecuteNonQuery()
            connTORMEDOR_PROJ.Close()
            'se il campo indennita è null allora resetta la variabile a vuota
            sStr1 = "UPDATE PRINT_DATI_PARTICELLE SET PRINT_DATI_PARTICELLE.IND_EXTRA3_TOTINDENNITA = '0' WHERE (((PRINT_DATI_PARTICELLE.IND_EXTRA3_TOTINDENNITA) Is Null));"
            connTORMEDOR_PROJ = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            connTORMEDOR_PROJ.Open()
            cmdTORMEDOR_PROJ = New OleDbCommand(sStr1, connTORMEDOR_PROJ)
            cmdTORMEDOR_PROJ.ExecuteNonQuery()
            connTORMEDOR_PROJ.Close()


        Catch ex As Exception


            'Cattura l'errore nella variabile ex
            '-----------------------------------
            If connTORMEDOR_PROJ IsNot Nothing Then connTORMEDOR_PROJ.Close()
            ' This method does not rethrow. After the message, Form1_Load goes on to MakeDoc1,
            ' which prints from the print tables as this method left them, possibly empty or
            ' partly filled.
            Me.Cursor = Cursors.Default

            ' Here method.Name is Aggiorna_Tabelle_Stampa, so the message shows which of the two
            ' methods failed.
            Dim st As New StackFrame

            Dim sExMsg As String
            Dim method As System.Reflection.MethodBase = st.GetMethod
            sExMsg = ex.Message & vbCrLf & "(" & Name & " - " & method.Name & ")"

            MsgBox(sExMsg, vbCritical, "RalreNo error information ...")

            Clipboard.Clear()
            Clipboard.SetText(sExMsg)

        End Try

    End Sub

    Private Sub MakeDoc2(ByVal doc As C1PrintDocument)

    End Sub

End Class
