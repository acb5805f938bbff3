' Runs a data-entry form that loads the project list (ZALDENIX_LISTA_PROGETTO) into C1TrueDBGrid1
' and shows the related parcel, owner and address data in three more grids, each bound to its own
' BindingSource. Load binds the grids, restores their saved layouts, fills the project data,
' refreshes the related grids and records zoom baselines. The menu handlers add parcel, owner and
' address rows straight into the Access database through OleDb and then requery the grids. Grid
' edits are written back by the Update_DataBASE family, either from the save button or, for
' parcels, after each row update. On close, pending changes are checked and the grid layouts can
' be saved for the next Load.
Imports C1.Win.C1TrueDBGrid
Imports System.Drawing.Printing
Imports C1.Win.C1Report
Imports C1.C1Excel


Partial Public Class ProDATI_Indennita
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes every table's pending grid changes back in a fixed order: project list, parcels,
    ''' owners, then addresses only when CheckBox1 is ticked. CheckBox1 also decides at Load whether
    ''' the address panel is enabled.
    ''' </summary>
    Private Sub SaveDBbutton_Click(sender As System.Object, e As System.EventArgs) Handles SaveDBbutton.Click

        ' Every handler in this form uses the same error pattern: the message is followed by the
        ' form name and the current method name, taken from a new StackFrame. It is then shown and
        ' copied to the clipboard.
        Try

            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor

            Update_DataBASE()
            Update_DataBASE_PARTICELLE()
            Update_DataBASE_PROPRIETARI()

            If CheckBox1.Checked = True Then
                Update_DataBASE_INDIRIZZI()
            End If

            ' The button is disabled only when all updates finish. If any update throws, execution
            ' skips this line and the button stays enabled, so the user can retry.
            SaveDBbutton.Enabled = False
            Me.Cursor = Cursors.Default

        Catch ex As Exception

            Me.Cursor = Cursors.Default
            Dim currentMethod As System.Reflection.MethodBase = New System.Diagnostics.StackFrame().GetMethod()
            Dim errorMessage As String = ex.Message & vbCrLf & "(" & Me.Name & " - " & currentMethod.Name & ")"
            MsgBox(errorMessage, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(errorMessage)

        End Try


    End Sub

    ''' <summary>
    ''' Deletes every row the grid currently shows, meaning the filtered set. It saves after each
    ''' single deletion instead of once at the end.
    ''' </summary>
    Private Sub DeleteFilteredDataToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DeleteFilteredDataToolStripMenuItem.Click

        Try

            Application.DoEvents()

            Dim message1 As String = "Do you want to delete all filtered data ?"
            Dim caption1 As String = "Zaldenix Info"
            Dim buttons1 As MessageBoxButtons = MessageBoxButtons.YesNo
            Dim result1 As DialogResult
            Dim i As Integer

            ' Button2 (No) is the default, so pressing Enter does not delete anything.
            result1 = MessageBox.Show(message1, caption1, buttons1, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

            Me.Cursor = Cursors.WaitCursor

            If result1 = System.Windows.Forms.DialogResult.Yes Then

                ' Walks from the last row down to row 0, so deleting a row never shifts the index
                ' of a row not yet visited. With 3 visible rows it deletes rows 2, 1 and 0 in
                ' turn.
                For i = C1TrueDBGrid1.Splits(0).Rows.Count - 1 To 0 Step -1
                    C1TrueDBGrid1.Row = i
                    C1TrueDBGrid1.Delete()
                    ' Each deletion is saved at once through the save handler. That handler
                    ' catches its own errors, so a failed save shows a message and the loop stops
                    ' at that row.
                    SaveDBbutton_Click(sender, e)
                    ' After a successful save the table reports no changes and GetChanges returns
                    ' Nothing. Anything else means the save did not go through.
                    If Not IsNothing(BGA_dataset.Tables("ZALDENIX_LISTA_PROGETTO").GetChanges()) Then
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                Next

                ' The grids are refreshed only after every row has been deleted and saved.
                Aggiorna_Dati_Griglia()

                Me.Cursor = Cursors.Default
                MsgBox("All data filtered deleted ... ", MsgBoxStyle.Information, "Zaldenix Info")

            End If

            Me.Cursor = Cursors.Default

        Catch ex As Exception

            Me.Cursor = Cursors.Default
            Dim currentMethod As System.Reflection.MethodBase = New System.Diagnostics.StackFrame().GetMethod()
            Dim errorMessage As String = ex.Message & vbCrLf & "(" & Me.Name & " - " & currentMethod.Name & ")"
            MsgBox(errorMessage, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(errorMessage)

        End Try

    End Sub

    ''' <summary>
    ''' The delete button is hidden at Load. When it is used, its only effect here is to enable
    ''' saving, so the deletion is written later by SaveDBbutton.
    ''' </summary>
    Private Sub BindingNavigatorDeleteItem_Click(sender As System.Object, e As System.EventArgs) Handles BindingNavigatorDeleteItem.Click

        SaveDBbutton.Enabled = True

    End Sub

    ''' <summary>
    ''' Opens a print preview of the project grid. It uses a bold copy of the current page-header
    ''' font, repeats the column headers on each page and ignores the grid's own colours.
    ''' </summary>
    Private Sub ToolStripButton3_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton3.Click

        With C1TrueDBGrid1.PrintInfo
            Dim f As New Font(.PageHeaderStyle.Font.Name, .PageHeaderStyle.Font.Size, FontStyle.Bold)
            .PageHeaderStyle.Font = f
            .PageHeader = "Zaldenix.Evo - Archivio Dati di progetto (ZALDENIX_LISTA_PROGETTO)"
            .RepeatColumnHeaders = True
            ' In C1 print info, \p is replaced with the current page number.
            .PageFooter = "Page: \p"
            .UseGridColors = False
            .PrintPreview()
        End With

    End Sub

    ''' <summary>
    ''' Runs after the form has closed. Verifica_Modifiche_DataBASE is called before anything else,
    ''' while the bound data still holds any unsaved edits.
    ''' </summary>
    Private Sub ProDATI_ListaPPCC_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Dim i As Integer

        Try

            Verifica_Modifiche_DataBASE()


            For i = 0 To Application.OpenForms.Count - 1

                If Application.OpenForms().Item(i).Name.ToString = "MDIParent1" Then

                End If

            Next

            ' Layouts are written only while Zoom100 is checked. Otherwise the XML files from an
            ' earlier session are left as they are, and Load restores them next time. The four
            ' file names must match those used by LoadLayout in the Load handler.
            If Zoom100.Checked = True Then

                C1TrueDBGrid1.SaveLayout(My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER & "\ProDATI_Indennita_ListaPPCC.xml")
                C1TrueDBGrid2.SaveLayout(My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER & "\ProDATI_Indennita_Particella.xml")
                C1TrueDBGrid3.SaveLayout(My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER & "\ProDATI_Indennita_Proprietari.xml")
                C1TrueDBGrid4.SaveLayout(My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER & "\ProDATI_Indennita_Indirizzi.xml")

            End If

            Me.Visible = False

        Catch ex As Exception

            Me.Cursor = Cursors.Default
            Dim currentMethod As System.Reflection.MethodBase = New System.Diagnostics.StackFrame().GetMethod()
            Dim errorMessage As String = ex.Message & vbCrLf & "(" & Me.Name & " - " & currentMethod.Name & ")"
            MsgBox(errorMessage, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(errorMessage)

        End Try

    End Sub

    ''' <summary>
    ''' Sets up the form in a fixed order. Each grid is bound to its BindingSource before its layout
    ''' is loaded. The project data is loaded and the related grids are refreshed. The size is
    ''' fixed, zoom baselines are captured, detail text boxes are bound, Null sections are
    ''' normalised, and then the panels are arranged.
    ''' </summary>
    Private Sub ProDATI_ListaPPCC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim Sql_Append As String
        Dim Sql_Append_TMP As String
        Dim xx_Width As Integer
        Dim yy_Height As Integer
        Dim c As C1DisplayColumn

        Try

            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor

            C1TrueDBGrid1.DataSource = BindingSource1
            C1TrueDBGrid1.LoadLayout(My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER & "\ProDATI_Indennita_ListaPPCC.xml")

            C1TrueDBGrid2.DataSource = BindingSource2
            C1TrueDBGrid2.LoadLayout(My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER & "\ProDATI_Indennita_Particella.xml")

            C1TrueDBGrid3.DataSource = BindingSource3
            C1TrueDBGrid3.LoadLayout(My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER & "\ProDATI_Indennita_Proprietari.xml")

            C1TrueDBGrid4.DataSource = BindingSource4
            C1TrueDBGrid4.LoadLayout(My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER & "\ProDATI_Indennita_Indirizzi.xml")

            C1TrueDBGrid1.PreviewInfo.ZoomFactor = 100
            ' The preview window is four fifths of the screen in each direction. For example, 1920
            ' by 1080 gives 1536 by 864.
            C1TrueDBGrid1.PreviewInfo.Size = New System.Drawing.Size(CInt(My.Computer.Screen.Bounds.Width / 1.25), CInt(My.Computer.Screen.Bounds.Height / 1.25))

            Sql_Append = "SELECT * " & _
                         "FROM ZALDENIX_LISTA_PROGETTO " & _
                         "ORDER BY PROGRESSIVO_PROGETTO"

            ' Rows are sorted by PROGRESSIVO_PROGETTO, so the grid starts in project order.
            Load_DataBASE(Sql_Append)

            Aggiorna_Particelle_Intestati_Indirizzi()
            ' The current size is read before Dock is changed and set again right after, so
            ' undocking does not change the form's dimensions. The form is then placed at the
            ' top-left corner.
            xx_Width = Me.Size.Width
            yy_Height = Me.Size.Height

            Me.Dock = DockStyle.None
            Me.Size = New Size(xx_Width, yy_Height) '' OVERRIDE DIMENSIONE FORM
            Me.Location = New Point(0, 0)

            Dim DimW_Value As Integer
            DimW_Value = CInt((SystemInformation.PrimaryMonitorSize.Width * 15 / 567) / 2.54)

            DimW.Visible = False
            DimH.Visible = False

            ' The Custom visual style is set before the baselines are read, so the saved values
            ' reflect the style the grid will actually use.
            C1TrueDBGrid1.VisualStyle = C1.Win.C1TrueDBGrid.VisualStyle.Custom

            ''SALVATAGGIO WIDTH PER ZOOM
            For Each c In C1TrueDBGrid1.Splits(0).DisplayColumns

                ' Widths are added in display-column order, one entry per column of split 0. Any
                ' code that scales them must use the same order.
                BGA_Zoom_colWidths.Add(CSng(c.Width))

            Next

            ' Together with the column widths, these values record the grid as loaded at its
            ' starting scale: row height, record-selector width and the Normal style font size.
            BGA_Zoom_rowHeight = C1TrueDBGrid1.RowHeight
            BGA_Zoom_recSelWidth = C1TrueDBGrid1.RecordSelectorWidth
            BGA_Zoom_fontSize = C1TrueDBGrid1.Styles("Normal").Font.Size

            ' The first four boxes follow the current project row (BindingSource1). The rest
            ' follow the current owner row (BindingSource3). Passing True turns on formatting, so
            ' null values and dates are converted for display.
            TextBox1.DataBindings.Add("Text", BindingSource1, "CODICE_AMMINISTRATIVO", True)
            TextBox2.DataBindings.Add("Text", BindingSource1, "FOGLIO", True)
            TextBox3.DataBindings.Add("Text", BindingSource1, "NUMERO", True)
            TextBox4.DataBindings.Add("Text", BindingSource1, "SEZIONE", True)

            TextBox5.DataBindings.Add("Text", BindingSource3, "IDENTIFICATIVO_IMMOBILE", True)
            ' TextBox5 and TextBox6 both show the same column, IDENTIFICATIVO_IMMOBILE.
            TextBox6.DataBindings.Add("Text", BindingSource3, "IDENTIFICATIVO_IMMOBILE", True)
            TextBox7.DataBindings.Add("Text", BindingSource3, "CODICE_DIRITTO", True)
            TextBox8.DataBindings.Add("Text", BindingSource3, "QUOTA_NUMERATORE", True)
            TextBox9.DataBindings.Add("Text", BindingSource3, "QUOTA_DENOMINATORE", True)
            TextBox10.DataBindings.Add("Text", BindingSource3, "REGIME", True)
            TextBox11.DataBindings.Add("Text", BindingSource3, "IDENTIFICATIVO_SOGGETTO", True)

            TextBox12.DataBindings.Add("Text", BindingSource3, "COGNOME_RAGIONESOCIALE", True)
            TextBox13.DataBindings.Add("Text", BindingSource3, "NOME", True)
            TextBox14.DataBindings.Add("Text", BindingSource3, "SEDE", True)
            TextBox15.DataBindings.Add("Text", BindingSource3, "CODICE_FISCALE", True)
            TextBox16.DataBindings.Add("Text", BindingSource3, "DATA_DI_NASCITA", True)
            TextBox17.DataBindings.Add("Text", BindingSource3, "LUOGO_DI_NASCITA", True)


            ' Turns Null parcel sections into empty strings in the database. The parcel check
            ' later compares SEZIONE LIKE ? with the grid value as text, and a Null column never
            ' satisfies LIKE. Without this step, a parcel with no section would never be found as
            ' a duplicate.
            Sql_Append_TMP = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.SEZIONE = '' WHERE (((ZALDENIX_DATI_PARTICELLE.SEZIONE) Is Null));"

            ' The Using block disposes of the connection even if ExecuteNonQuery throws.
            Using oleconn As New OleDb.OleDbConnection(My.Settings.BGA_PRJ_strConn)
                oleconn.Open()
                Dim olecmd As New OleDb.OleDbCommand(Sql_Append_TMP, oleconn)

                olecmd.ExecuteNonQuery()
                oleconn.Close()
            End Using

            ' Divides the container four fifths to one fifth. For example, a container height of
            ' 500 gives 400 and 100.
            C1SplitterPanel3.Height = CInt((C1SplitContainer3.Height / 5) * 4)
            C1SplitterPanel4.Height = CInt((C1SplitContainer3.Height / 5) * 1)

            If CheckBox1.Checked = True Then
                C1SplitterPanel4.Enabled = True
            Else
                C1SplitterPanel4.Enabled = False
            End If

            ' The minimum height follows the window size at load. For example, a client height of
            ' 800 gives 645.
            C1SplitterPanel6.MinHeight = Me.ClientSize.Height - 155

            ' Adding and deleting through the navigator are hidden. Rows are created only through
            ' the Crea menu items.
            BindingNavigatorDeleteItem.Visible = False
            BindingNavigatorAddNewItem.Visible = False

            ' The address grid is filled last, after the owner data it relies on has been loaded.
            Aggiorna_Indirizzi()

            Me.Cursor = Cursors.Default

        Catch ex As Exception

            Me.Cursor = Cursors.Default
            Dim currentMethod As System.Reflection.MethodBase = New System.Diagnostics.StackFrame().GetMethod()
            Dim errorMessage As String = ex.Message & vbCrLf & "(" & Me.Name & " - " & currentMethod.Name & ")"
            MsgBox(errorMessage, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(errorMessage)

        End Try

    End Sub

    ''' <summary>
    ''' Creates a parcel row from the key fields of the selected project row. It opens three
    ''' connections in turn: a duplicate check, a lookup for the next identifier, and the insert.
    ''' </summary>
    Private Sub CreaParticellaToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CreaParticellaToolStripMenuItem.Click

        Dim MaxFolio As Double
        Dim MM As Integer
        Dim Sql_Append_TMP As String
        Dim oleconn As OleDb.OleDbConnection = Nothing
        Dim dstemp As DataSet
        Dim da As OleDb.OleDbDataAdapter

        Try

            Application.DoEvents()

            MaxFolio = 0

            ' OleDb binds ? markers by position and ignores the parameter names. The four
            ' AddWithValue calls below must therefore stay in the same order as the ? markers.
            Sql_Append_TMP = "Select * From ZALDENIX_DATI_PARTICELLE " & _
                             "WHERE CODICE_AMMINISTRATIVO LIKE ? " & _
                             "And SEZIONE LIKE ? " & _
                             "And  FOGLIO LIKE ? " & _
                             "And NUMERO LIKE ?; "

            oleconn = New OleDb.OleDbConnection(My.Settings.BGA_PRJ_strConn)
            oleconn.Open()
            dstemp = New DataSet

            da = New OleDb.OleDbDataAdapter(Sql_Append_TMP, oleconn)
            da.SelectCommand.Parameters.AddWithValue("CODICE_AMMINISTRATIVO", C1TrueDBGrid1.Columns("CODICE_AMMINISTRATIVO").Value.ToString)
            da.SelectCommand.Parameters.AddWithValue("SEZIONE", C1TrueDBGrid1.Columns("SEZIONE").Value.ToString)
            da.SelectCommand.Parameters.AddWithValue("FOGLIO", C1TrueDBGrid1.Columns("FOGLIO").Value.ToString)
            da.SelectCommand.Parameters.AddWithValue("NUMERO", C1TrueDBGrid1.Columns("NUMERO").Value.ToString)
            da.Fill(dstemp, "TMP_TABLE")

            MM = dstemp.Tables("TMP_TABLE").Rows.Count - 1

            ' Any matching row counts as an existing parcel. The method then stops without
            ' inserting. The Return still runs the Finally block.
            If MM <> -1 Then

                MsgBox("Particella esistente in archivio ...", MsgBoxStyle.Exclamation, "Zaldenix Info")
                oleconn.Close()
                Return

            End If

            oleconn.Close()

            ' Sorting descending puts the highest identifier in row 0.
            Sql_Append_TMP = "Select * From ZALDENIX_DATI_PARTICELLE " & _
                             "ORDER BY IDENTIFICATIVO_IMMOBILE DESC"

            oleconn = New OleDb.OleDbConnection(My.Settings.BGA_PRJ_strConn)
            oleconn.Open()
            dstemp = New DataSet

            da = New OleDb.OleDbDataAdapter(Sql_Append_TMP, oleconn)
            da.Fill(dstemp, "TMP_TABLE")

            MM = dstemp.Tables("TMP_TABLE").Rows.Count - 1

            If MM <> -1 Then

                If Not String.IsNullOrEmpty(dstemp.Tables("TMP_TABLE").Rows.Item(0)("IDENTIFICATIVO_IMMOBILE").ToString) Then
                    ' The new identifier is the highest existing one plus one. For example, a top
                    ' value of 41 gives 42. If the table is empty, or the top value is empty,
                    ' MaxFolio stays 0.
                    MaxFolio = dstemp.Tables("TMP_TABLE").Rows.Item(0)("IDENTIFICATIVO_IMMOBILE") + 1
                End If

            End If

            oleconn.Close()

            Dim currentDateTime As DateTime = DateTime.Now

            Dim currentDate As String = currentDateTime.ToString("dd/MM/yyyy")

            ' Only the four key fields come from parameters. The extraction date and the new
            ' identifier are placed in the SQL as quoted literals, and all 47 measure and
            ' indemnity columns start at 0.
            Sql_Append_TMP = "INSERT INTO ZALDENIX_DATI_PARTICELLE ( DATA_ESTRAZIONEDATI_UTE, CODICE_AMMINISTRATIVO, SEZIONE, IDENTIFICATIVO_IMMOBILE, FOGLIO, NUMERO, REDDITO_DOMINICALE_EURO, REDDITO_AGRARIO_EURO, OCCUPARE_LUNGHEZZA, OCCUPARE_LARGHEZZA, OCCUPARE_SUPERFICIE, OCCUPARE_INDENNITAEUROMQ, " & _
            " OCCUPARE_INDENNITA, OCCUPARE_MAGGIORAZIONIPERC, OCCUPARE_TOTINDENNITA, ASSERVIRE_LUNGHEZZA, ASSERVIRE_LARGHEZZA, ASSERVIRE_SUPERFICIE, ASSERVIRE_INDENNITAEUROMQ, " & _
            " ASSERVIRE_INDENNITA, ASSERVIRE_MAGGIORAZIONIPERC, ASSERVIRE_TOTINDENNITA, ESPROPRIARE_LUNGHEZZA, ESPROPRIARE_LARGHEZZA, ESPROPRIARE_SUPERFICIE, ESPROPRIARE_INDENNITAEUROMQ, " & _
            " ESPROPRIARE_INDENNITA, ESPROPRIARE_MAGGIORAZIONIPERC, ESPROPRIARE_TOTINDENNITA, IND_EXTRA1_LUNGHEZZA, IND_EXTRA1_LARGHEZZA, IND_EXTRA1_SUPERFICIE, IND_EXTRA1_INDENNITAEUROMQ, " & _
            " IND_EXTRA1_INDENNITA, IND_EXTRA1_MAGGIORAZIONIPERC, IND_EXTRA1_TOTINDENNITA, IND_EXTRA2_LUNGHEZZA, IND_EXTRA2_LARGHEZZA, IND_EXTRA2_SUPERFICIE, IND_EXTRA2_INDENNITAEUROMQ, " & _
            " IND_EXTRA2_INDENNITA, IND_EXTRA2_MAGGIORAZIONIPERC, IND_EXTRA2_TOTINDENNITA, IND_EXTRA3_LUNGHEZZA, IND_EXTRA3_LARGHEZZA, IND_EXTRA3_SUPERFICIE, IND_EXTRA3_INDENNITAEUROMQ, " & _
            " IND_EXTRA3_INDENNITA, IND_EXTRA3_MAGGIORAZIONIPERC, IND_EXTRA3_TOTINDENNITA, INDENNITA_SUPPLEMENTARE, ESTRATTO_MAPPA_X, ESTRATTO_MAPPA_Y ) " & _
            "SELECT '" & currentDate & "' AS Espr1 , ? AS Espr2 , ? AS Espr3 , " & _
            "'" & MaxFolio & "' AS Espr4 , ? AS Espr5 , ? AS Espr6 , " & _
            "0 AS Espr7, 0 AS Espr8, 0 AS Espr9, 0 AS Espr10, 0 AS Espr11, " & _
            " 0 AS Espr12, 0 AS Espr13, 0 AS Espr14, 0 AS Espr15, 0 AS Espr16, 0 AS Espr17, 0 AS Espr18, 0 AS Espr19, 0 AS Espr20, 0 AS Espr21, 0 AS Espr22, 0 AS Espr23, 0 AS Espr24,  0 AS Espr25, 0 AS Espr26, 0 AS Espr27, 0 AS Espr28, " & _
            "0 AS Espr29, 0 AS Espr30, 0 AS Espr31, 0 AS Espr32, 0 AS Espr33, 0 AS Espr34, 0 AS Espr35, 0 AS Espr36, 0 AS Espr37, " & _
            " 0 AS Espr38, 0 AS Espr39, 0 AS Espr40, 0 AS Espr41, 0 AS Espr42, 0 AS Espr43, 0 AS Espr44, 0 AS Espr45, 0 AS Espr46, 0 AS Espr47, 0 AS Espr48, 0 AS Espr49, 0 AS Espr50, 0 AS Espr51, 0 AS Espr52, 0 AS Espr53;"

            oleconn = New OleDb.OleDbConnection(My.Settings.BGA_PRJ_strConn)
            oleconn.Open()

            Dim olecmd As New OleDb.OleDbCommand(Sql_Append_TMP, oleconn)
            ' These four values fill the ? markers in order: administrative code, section, sheet,
            ' then number. They must match the column order in the INSERT list.
            olecmd.Parameters.AddWithValue("Espr2", C1TrueDBGrid1.Columns("CODICE_AMMINISTRATIVO").Value.ToString)
            olecmd.Parameters.AddWithValue("Espr3", C1TrueDBGrid1.Columns("SEZIONE").Value.ToString)
            olecmd.Parameters.AddWithValue("Espr5", C1TrueDBGrid1.Columns("FOGLIO").Value.ToString)
            olecmd.Parameters.AddWithValue("Espr6", C1TrueDBGrid1.Columns("NUMERO").Value.ToString)

            olecmd.ExecuteNonQuery()
            oleconn.Close()

            ' The grids are requeried so the new parcel appears.
            Aggiorna_Particelle_Intestati_Indirizzi()

        Catch ex As Exception

            Me.Cursor = Cursors.Default
            Dim currentMethod As System.Reflection.MethodBase = New System.Diagnostics.StackFrame().GetMethod()
            Dim errorMessage As String = ex.Message & vbCrLf & "(" & Me.Name & " - " & currentMethod.Name & ")"
            MsgBox(errorMessage, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(errorMessage)

        Finally

            ' Only the connection held last is closed here. The earlier ones are closed explicitly
            ' along the normal path.
            If oleconn IsNot Nothing Then oleconn.Close()

        End Try

    End Sub

    ''' <summary>
    ''' Adds an empty owner row linked to the parcel selected in C1TrueDBGrid2. The surname is empty
    ''' and all six surcharge percentages and the two other numeric fields are 0.
    ''' </summary>
    Public Sub CreaIntestatoToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CreaIntestatoToolStripMenuItem.Click

        Dim Sql_Append_TMP As String
        Dim oleconn As OleDb.OleDbConnection = Nothing

        Try

            ' A DBNull value turns into an empty string through ToString. A parcel with no
            ' identifier is therefore refused, because the new owner would have nothing to link
            ' to.
            If String.IsNullOrEmpty(C1TrueDBGrid2.Columns("IDENTIFICATIVO_IMMOBILE").Value.ToString) = True Then

                MsgBox("Particella senza COD. ID IMMOBILE  ...", MsgBoxStyle.Exclamation, "Zaldenix Info")

                Me.Cursor = Cursors.Default
                Exit Sub

            End If


            Application.DoEvents()

            Dim currentDateTime As DateTime = DateTime.Now

            Dim currentDate As String = currentDateTime.ToString("dd/MM/yyyy")

            Sql_Append_TMP = "INSERT INTO ZALDENIX_DATI_PROPRIETARI ( IDENTIFICATIVO_IMMOBILE, COGNOME_RAGIONESOCIALE, " & _
                             "OCCUPARE_MAGGIORAZIONIPERC, ASSERVIRE_MAGGIORAZIONIPERC,  ESPROPRIARE_MAGGIORAZIONIPERC, " & _
                             "IND_EXTRA1_MAGGIORAZIONIPERC, IND_EXTRA2_MAGGIORAZIONIPERC, IND_EXTRA3_MAGGIORAZIONIPERC, COD_RA, PROG_MOD69_AGENZIAENTRATE )  " & _
                             "SELECT ? AS Espr1 , '' AS Espr2, " & _
                             " 0 AS Espr3, 0 AS Espr4, 0 AS Espr5, 0 AS Espr6, 0 AS Espr7, 0 AS Espr8, 0 AS Espr9, 0 AS Espr10;"

            oleconn = New OleDb.OleDbConnection(My.Settings.BGA_PRJ_strConn)
            oleconn.Open()

            Dim olecmd As New OleDb.OleDbCommand(Sql_Append_TMP, oleconn)
            olecmd.Parameters.AddWithValue("Espr1", C1TrueDBGrid2.Columns("IDENTIFICATIVO_IMMOBILE").Value.ToString)

            olecmd.ExecuteNonQuery()
            oleconn.Close()

            ' After requerying, the owner grid moves to its first row, so the view starts from the
            ' top of the refreshed list.
            Aggiorna_Particelle_Intestati_Indirizzi()

            C1TrueDBGrid3.MoveFirst()

        Catch ex As Exception

            Me.Cursor = Cursors.Default
            Dim currentMethod As System.Reflection.MethodBase = New System.Diagnostics.StackFrame().GetMethod()
            Dim errorMessage As String = ex.Message & vbCrLf & "(" & Me.Name & " - " & currentMethod.Name & ")"
            MsgBox(errorMessage, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(errorMessage)

        Finally

            If oleconn IsNot Nothing Then oleconn.Close()

        End Try

    End Sub

    ''' <summary>
    ''' Copies the selected owner's fiscal code, full name and birth details into a new address row.
    ''' The extraction date is today's date as day/month/four-digit year.
    ''' </summary>
    Private Sub CreaIndirizzoIntestatoToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CreaIndirizzoIntestatoToolStripMenuItem.Click

        Dim Sql_Append_TMP As String
        Dim oleconn As OleDb.OleDbConnection = Nothing

        Try

            ' An owner without a fiscal code is refused before any database work.
            If String.IsNullOrEmpty(C1TrueDBGrid3.Columns("CODICE_FISCALE").Value.ToString) = True Then

                MsgBox("Intestato senza CODICE FISCALE ...", MsgBoxStyle.Exclamation, "Zaldenix Info")

                Me.Cursor = Cursors.Default
                Exit Sub

            End If

            '' CONTROLLO CARATTERE ACCENTATO

            If C1TrueDBGrid3.Columns("COGNOME_RAGIONESOCIALE").Value.ToString.Contains("'") Then

                ' A surname or first name containing an apostrophe ends the method with only this
                ' message, and no row is inserted.
                MsgBox("Attenzione Cognome con carattere accentato ... ", MsgBoxStyle.Information, "RalreNo information ...")
                Exit Sub

            End If

            '' CONTROLLO CARATTERE ACCENTATO

            If C1TrueDBGrid3.Columns("NOME").Value.ToString.Contains("'") Then

                MsgBox("Attenzione Nome con carattere accentato ... ", MsgBoxStyle.Information, "RalreNo information ...")
                Exit Sub

            End If

            Application.DoEvents()

            Dim currentDateTime As DateTime = DateTime.Now

            Dim currentDate As String = currentDateTime.ToString("dd/MM/yyyy")

            Sql_Append_TMP = "INSERT INTO ZALDENIX_DATI_INDIRIZZI ( DATA_ESTRAZIONEDATI, CODICE_FISCALE, COGNOMENOME_RAGIONESOCIALE, DATA_DI_NASCITA, LUOGO_DI_NASCITA ) " & _
                             "SELECT '" & currentDate & "' AS Espr1 , ? AS Espr2 , ? AS Espr3 , ? AS Espr4 , ? AS Espr5 ; "


            oleconn = New OleDb.OleDbConnection(My.Settings.BGA_PRJ_strConn)
            oleconn.Open()

            Dim olecmd As New OleDb.OleDbCommand(Sql_Append_TMP, oleconn)
            olecmd.Parameters.AddWithValue("Espr2", C1TrueDBGrid3.Columns("CODICE_FISCALE").Value.ToString)
            ' The stored name joins surname and first name with one space. For example, AAA and
            ' BBB give "AAA BBB". An empty first name leaves a trailing space.
            olecmd.Parameters.AddWithValue("Espr3", C1TrueDBGrid3.Columns("COGNOME_RAGIONESOCIALE").Value.ToString & " " & C1TrueDBGrid3.Columns("NOME").Value.ToString)
            olecmd.Parameters.AddWithValue("Espr4", C1TrueDBGrid3.Columns("DATA_DI_NASCITA").Value.ToString)
            olecmd.Parameters.AddWithValue("Espr5", C1TrueDBGrid3.Columns("LUOGO_DI_NASCITA").Value.ToString)

            olecmd.ExecuteNonQuery()
            oleconn.Close()

            ' Only the address grid is refreshed, because no parcel or owner data has changed.
            Aggiorna_Indirizzi()

        Catch ex As Exception

            Me.Cursor = Cursors.Default
            Dim currentMethod As System.Reflection.MethodBase = New System.Diagnostics.StackFrame().GetMethod()
            Dim errorMessage As String = ex.Message & vbCrLf & "(" & Me.Name & " - " & currentMethod.Name & ")"
            MsgBox(errorMessage, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(errorMessage)

        Finally

            If oleconn IsNot Nothing Then oleconn.Close()

        End Try

    End Sub

    ''' <summary>
    ''' Each committed row edit in the parcel grid is written to the database at once, without
    ''' waiting for the save button.
    ''' </summary>
    Private Sub C1TrueDBGrid2_AfterUpdate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid2.AfterUpdate

        Try

            Update_DataBASE_PARTICELLE()

        Catch ex As Exception

            Me.Cursor = Cursors.Default
            Dim currentMethod As System.Reflection.MethodBase = New System.Diagnostics.StackFrame().GetMethod()
            Dim errorMessage As String = ex.Message & vbCrLf & "(" & Me.Name & " - " & currentMethod.Name & ")"
            MsgBox(errorMessage, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(errorMessage)

        End Try

    End Sub

End Class
