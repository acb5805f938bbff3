Imports System.IO

''' <summary>
''' ProDATI_CAD and ProDATI_CADSuperfici, opened from MDIParent1's menu on a new project with
''' parcels, driving the AutoCAD stand-in through a drawing file written here.
''' </summary>
Public Class ProDATICADTests

    ''' <summary>
    ''' Path of the drawing text file. Apri writes it and the tests read it back to see how the pick
    ''' changed the drawing.
    ''' </summary>
    Private Disegno As String

    ' A new project with three parcels, two technicians and two comuni; the drawing file holds
    ' the given lines. Returns the panel opened from its menu entry.
    Private Function Apri(Voce As String, ParamArray Righe() As String) As Form
        Dim Cartella = Progetto.Nuovo()
        ' Points the grid layout folder at the test run's own AppData\XMLGRID folder.
        RalreNo.My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AppData", "XMLGRID")
        ' Two parcels are on comune H501, sezione A, foglio 12, and one is on F205, sezione B,
        ' foglio 7. The combo box checks expect exactly these values.
        For Each p In {({"H501", "A", "12", "101"}), ({"H501", "A", "12", "102"}), ({"F205", "B", "7", "55"})}
            ' The string array p is passed as the ParamArray of placeholder values.
            Progetto.Esegui("INSERT INTO ZALDENIX_DATI_PARTICELLE (CODICE_AMMINISTRATIVO, SEZIONE, FOGLIO, NUMERO) VALUES (?, ?, ?, ?)", p)
        Next
        Progetto.Esegui("INSERT INTO ZALDENIX_TECNICI (TECNICO) VALUES (?), (?)", "Rossi", "Bianchi")
        Progetto.Esegui("INSERT INTO 2000_CODICI_COMUNI (CODICE, COMUNE) VALUES (?, ?), (?, ?)", "H501", "ROMA", "F205", "MILANO")
        Disegno = Path.Combine(Cartella, "Disegno.txt")
        ' Each line is one drawing entity with fields split by ";". A leading "*" marks an entity
        ' the user picked: starred polylines are summed and unstarred ones are ignored.
        File.WriteAllLines(Disegno, Righe)
        RalreNo.My.Settings.User_MYDOCUMENT_CAD_DRAWING = Disegno
        ' Both CAD version settings start at a value that
        ' CAD_version_setting_chooses_the_AutoCAD_to_start shows is accepted.
        RalreNo.My.Settings.TORMEDOR_PRJ_CADVersion = "AutoCAD.2018"
        RalreNo.My.Settings.BGA_PRJ_CADVersion = "AutoCAD.2018"
        Dim Padre = RalreNo.My.Forms.MDIParent1
        Padre.Show()
        If Voce = "ProDATI_CAD" Then Padre.ProDATI_CADToolStripMenuItem.PerformClick() Else Padre.ProDATI_CADSuperficiToolStripMenuItem.PerformClick()
        ' DoEvents lets the child form finish loading before it is taken from MdiChildren.
        Application.DoEvents()
        ' The panel just opened is the last MDI child.
        Return Padre.MdiChildren.Last()
    End Function

    Private Shared Sub Tasto(Griglia As Control, Tasto As Keys)
        ' OnKeyDown is protected, so reflection is used to call it directly. This delivers F3 or
        ' F4 to the grid without needing keyboard focus.
        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Griglia, {New KeyEventArgs(Tasto)})
    End Sub

    Private Shared Sub Chiudi(f As Form)
        ' No answers any prompt raised while the panel closes.
        Dialoghi.Avvia(DialogResult.No)
        f.Close()
        RalreNo.My.Forms.MDIParent1.Close()
    End Sub

    <Fact>
    Public Sub CAD_lists_fill_and_Seleziona_particella_copies_the_parcel()
        Dim f As RalreNo.ProDATI_CAD = Apri("ProDATI_CAD")
        Assert.Equal(3, f.C1TrueDBGrid1.Splits(0).Rows.Count)
        ' Each combo box holds the distinct values sorted as strings, which is why "12" comes
        ' before "7".
        Assert.Equal({"Bianchi", "Rossi"}, f.ComboBox1.Items.Cast(Of String)())
        Assert.Equal({"F205", "H501"}, f.ComboBox2.Items.Cast(Of String)())
        Assert.Equal({"12", "7"}, f.ComboBox3.Items.Cast(Of String)())
        Assert.Equal({"A", "B"}, f.ComboBox4.Items.Cast(Of String)())
        ' Row 2 is the third parcel, the one on F205.
        f.C1TrueDBGrid1.Row = 2
        f.Button2.PerformClick()
        Assert.Equal("F205", f.ComboBox2.Text)
        Assert.Equal("MILANO", f.TextBox1.Text)
        Assert.Equal("7", f.ComboBox3.Text)
        Assert.Equal("B", f.ComboBox4.Text)
        Assert.Equal("55", f.TextBox4.Text)
        Chiudi(f)
    End Sub

    <Fact>
    Public Sub CAD_Prendi_dati_CAD_marks_the_text_and_fills_the_parcel_then_Save_writes_it()
        ' Only the second TEXT line is starred. It is the parcel label the user picked, with text
        ' 101 at (1234.56789, 987.6543).
        Dim f As RalreNo.ProDATI_CAD = Apri("ProDATI_CAD", "TEXT;1;1;2;256;100", "*TEXT;1234.56789;987.6543;2;256;101", "*POLYLINE;P;10;256")
        f.TextBox2.Text = "15/12/2026"
        f.TextBox3.Text = "10:30"
        f.ComboBox1.Text = "Rossi"
        f.CheckBox3.Checked = True
        f.RadioButton3.Checked = True
        f.CheckBox2.Checked = True
        f.Button1.PerformClick()
        ' The label's coordinates are rounded to three decimals: 1234.56789 becomes 1234.568 and
        ' 987.6543 becomes 987.654.
        Assert.Equal("1234.568", f.TextBox5.Text)
        Assert.Equal("987.654", f.TextBox6.Text)
        ' The binding source moves to the row of parcel 101, which is position 1.
        Assert.Equal(1, f.BindingSource1.Position)
        ' Only the picked label is rewritten. Its fifth field changes from 256 to 1, and its text
        ' gets the "%%U" underline control code. The other lines stay as they were.
        Assert.Equal({"TEXT;1;1;2;256;100", "*TEXT;1234.56789;987.6543;2;1;%%U101", "*POLYLINE;P;10;256"}, File.ReadAllLines(Disegno))
        ' ToolStripButton1 saves the grid, so the values filled by the pick reach
        ' ZALDENIX_DATI_PARTICELLE.
        f.ToolStripButton1.PerformClick()
        Dim r = Progetto.Leggi("SELECT * FROM ZALDENIX_DATI_PARTICELLE WHERE NUMERO = '101'").Rows(0)
        Assert.Equal({"15/12/2026", "10:30", "Rossi", "1234.568", "987.654"}, {r("DATA_CONVOCAZIONE"), r("ORA_CONVOCAZIONE"), r("TECNICO_CONVOCAZIONE"), CDbl(r("ESTRATTO_MAPPA_X")).ToString(), CDbl(r("ESTRATTO_MAPPA_Y")).ToString()})
        Chiudi(f)
    End Sub

    <Fact>
    Public Sub CAD_Replace_Data_replaces_text_in_the_current_column()
        Dim f As RalreNo.ProDATI_CAD = Apri("ProDATI_CAD")
        ' Every parcel gets the same technician. The grid is then reloaded so it shows the new
        ' value.
        Progetto.Esegui("UPDATE ZALDENIX_DATI_PARTICELLE SET TECNICO_CONVOCAZIONE = ?", "Geom. Rossi")
        f.Load_DataBASE("SELECT * FROM ZALDENIX_DATI_PARTICELLE ")
        ' The assert that follows pins index 51 to TECNICO_CONVOCAZIONE in this table's column
        ' order.
        f.C1TrueDBGrid1.Col = 51
        Assert.Equal("TECNICO_CONVOCAZIONE", f.C1TrueDBGrid1.Columns(f.C1TrueDBGrid1.Col).DataField)
        ' Besides Yes, the two queued answers are the text to find and its replacement.
        Dialoghi.Avvia(DialogResult.Yes, "Geom.", "Ing.")
        f.ToolsToolStripMenuItem.PerformClick()
        f.ToolStripButton1.PerformClick()
        ' All three rows hold the replaced text after the save.
        Assert.Equal(3, Progetto.Leggi("SELECT * FROM ZALDENIX_DATI_PARTICELLE WHERE TECNICO_CONVOCAZIONE = 'Ing. Rossi'").Rows.Count)
        f.C1TrueDBGrid1.Col = 8
        ' Column 8 is refused for replacement, and the only effect is the "Column not editable"
        ' message.
        Dialoghi.Avvia(DialogResult.Yes, "1", "9")
        f.ToolsToolStripMenuItem.PerformClick()
        Assert.Contains("Column not editable ...", Dialoghi.Testi)
        Chiudi(f)
    End Sub

    <Fact>
    Public Sub CAD_F3_and_F4_search()
        Dim f As RalreNo.ProDATI_CAD = Apri("ProDATI_CAD")
        f.C1TrueDBGrid1.Col = 8
        ' The F3 search on column 8 uses the pattern "10*". It keeps the two parcels whose value
        ' starts with 10.
        Dialoghi.Avvia(DialogResult.No, "10*")
        Tasto(f.C1TrueDBGrid1, Keys.F3)
        Assert.Equal(2, f.C1TrueDBGrid1.Splits(0).Rows.Count)
        ' The lower-case "f205" still finds the F205 parcel, so the F4 search is expected to
        ' ignore case.
        Dialoghi.Avvia(DialogResult.No, "f205")
        Tasto(f.C1TrueDBGrid1, Keys.F4)
        Assert.Equal(1, f.C1TrueDBGrid1.Splits(0).Rows.Count)
        Assert.Equal("55", f.C1TrueDBGrid1.Columns("NUMERO").Value)
        Chiudi(f)
    End Sub

    <Fact>
    Public Sub CADSuperfici_Prendi_dati_CAD_sums_the_polylines_labels_the_drawing_and_appends_a_row()
        ' Here the starred TEXT is the label 45 at (10.5, 20.25). The starred polylines add up to
        ' 12.3456 + 7.0004 = 19.346, and the unstarred 99 is left out. The POINT gives where the
        ' new label goes.
        Dim f As RalreNo.ProDATI_CADSuperfici = Apri("ProDATI_CADSuperfici", "*TEXT;10.5;20.25;1;256;45", "*POLYLINE;OCC;12.3456;256", "POLYLINE;OCC;99;256", "*POLYLINE;OCC;7.0004;256", "POINT;50;60")
        f.ComboBox1.Text = "H501"
        f.ComboBox2.Text = "A"
        f.ComboBox3.Text = "12"
        ' TextBox4 is put in front of the new label text.
        f.TextBox4.Text = "Rilievo "
        ' RadioButton2 sends the sum to ASSERVIRE_SUPERFICIE, as the column check below shows.
        f.RadioButton2.Checked = True
        ' No answers "another polygon?" so only one pass is made.
        Dialoghi.Avvia(DialogResult.No)
        f.Button1.PerformClick()
        Assert.Equal({"Si vuole selezionare un altro poligono ?"}, Dialoghi.Testi)
        ' The picked entities get their last field changed from 256 to 2. A new TEXT at the picked
        ' point 50;60 carries the prefix, the parcel number and the summed area.
        Assert.Equal({"*TEXT;10.5;20.25;1;2;45", "*POLYLINE;OCC;12.3456;2", "POLYLINE;OCC;99;256", "*POLYLINE;OCC;7.0004;2", "POINT;50;60", "TEXT;50;60;1;256;Rilievo Pc.:45 Sup.:19.346"}, File.ReadAllLines(Disegno))
        Dim r = Progetto.Leggi("SELECT * FROM ZALDENIX_DATI_CAD_PARTICELLE").Rows(0)
        ' DATA_ESTRAZIONEDATI_UTE gets today's date in dd/MM/yyyy.
        Assert.Equal({"H501", "A", "12", "45", Date.Now.ToString("dd/MM/yyyy")}, {r("CODICE_AMMINISTRATIVO"), r("SEZIONE"), r("FOGLIO"), r("NUMERO"), r("DATA_ESTRAZIONEDATI_UTE")})
        ' Only the chosen column gets the area. The label's position becomes COORDINATA_X and
        ' COORDINATA_Y.
        Assert.Equal({0, 0, 19.346, 0, 0, 0, 0, 10.5, 20.25}, {r("SUPERFICIE"), r("OCCUPARE_SUPERFICIE"), r("ASSERVIRE_SUPERFICIE"), r("ESPROPRIARE_SUPERFICIE"), r("IND_EXTRA1_SUPERFICIE"), r("IND_EXTRA2_SUPERFICIE"), r("IND_EXTRA3_SUPERFICIE"), r("COORDINATA_X"), r("COORDINATA_Y")}.Select(Function(v) CDbl(v)))
        Assert.Equal(1, f.C1TrueDBGrid1.Splits(0).Rows.Count)
        Chiudi(f)
    End Sub

    <Fact>
    Public Sub CADSuperfici_Export_data_writes_the_grid_rows()
        Dim f As RalreNo.ProDATI_CADSuperfici = Apri("ProDATI_CADSuperfici")
        Progetto.Esegui("INSERT INTO ZALDENIX_DATI_CAD_PARTICELLE (NUMERO, SUPERFICIE) VALUES (?, ?)", "45", 10)
        f.Load_DataBASE("SELECT * FROM ZALDENIX_DATI_CAD_PARTICELLE ")
        Dim Esportato = Path.Combine(Path.GetDirectoryName(Disegno), "Superfici.csv")
        ' The Save dialog gets the file name (the dialog answerer, which would close it, is stopped).
        CType(GetType(Dialoghi).GetField("_Timer1", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing), Timer)?.Stop()
        ' Every 200 ms this timer looks for the modal "Export data" window. It types the CSV path
        ' into its editable combo box and clicks Save.
        Dim Risposta As New Timer With {.Interval = 200}
        AddHandler Risposta.Tick, Sub()
                                      For Each d In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal AndAlso x.Text = "Export data").ToList()
                                          d.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = Esportato
                                          d.Controls.OfType(Of Button)().First(Function(b) b.Text = "Save").PerformClick()
                                      Next
                                  End Sub
        Risposta.Start()
        ' Button2 blocks in the modal dialog. The dialog's message loop still runs the timer's
        ' Tick, which answers it.
        f.Button2.PerformClick()
        Risposta.Dispose()
        Assert.Contains("45", File.ReadAllLines(Esportato)(1).Split(";"c))
        Chiudi(f)
    End Sub

    <Fact>
    Public Sub CADSuperfici_Save_writes_a_grid_edit()
        Dim f As RalreNo.ProDATI_CADSuperfici = Apri("ProDATI_CADSuperfici")
        Progetto.Esegui("INSERT INTO ZALDENIX_DATI_CAD_PARTICELLE (NUMERO, SUPERFICIE) VALUES (?, ?)", "45", 10)
        f.Load_DataBASE("SELECT * FROM ZALDENIX_DATI_CAD_PARTICELLE ")
        ' The edit goes through the grid column and so into the bound row that the save writes
        ' back.
        f.C1TrueDBGrid1.Columns("NUMERO").Value = "46"
        f.ToolStripButton1.PerformClick()
        Assert.Equal("46", Progetto.Leggi("SELECT NUMERO FROM ZALDENIX_DATI_CAD_PARTICELLE").Rows(0)(0))
        Chiudi(f)
    End Sub

    ' Elimina on the last row takes it away and adds no blank row.
    <Fact>
    Public Sub CADSuperfici_Elimina_on_the_last_row_saves_no_blank_row()
        Dim f As RalreNo.ProDATI_CADSuperfici = Apri("ProDATI_CADSuperfici")
        Progetto.Esegui("INSERT INTO ZALDENIX_DATI_CAD_PARTICELLE (NUMERO, SUPERFICIE) VALUES (?, ?)", "45", 10)
        f.Load_DataBASE("SELECT * FROM ZALDENIX_DATI_CAD_PARTICELLE ")
        Dim g = f.C1TrueDBGrid1
        f.BindingNavigatorAddNewItem.PerformClick()
        g.Columns("NUMERO").Value = "777"
        g.Columns("SUPERFICIE").Value = "5.5"
        f.ToolStripButton1.PerformClick()
        Assert.Equal(2, Progetto.Leggi("SELECT * FROM ZALDENIX_DATI_CAD_PARTICELLE").Rows.Count)
        ' Row 1 is the row added above, which is the last one.
        g.Row = 1
        f.BindingNavigatorDeleteItem.PerformClick()
        f.ToolStripButton1.PerformClick()
        ' Only the original row is left. The deleted row is gone and no empty row was saved in its
        ' place.
        Assert.Equal({"45"}, Progetto.Leggi("SELECT NUMERO FROM ZALDENIX_DATI_CAD_PARTICELLE").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString()))
        Assert.Equal(1, g.Splits(0).Rows.Count)
        Chiudi(f)
    End Sub

    <Fact>
    Public Sub CADSuperfici_F3_and_F4_search()
        Dim f As RalreNo.ProDATI_CADSuperfici = Apri("ProDATI_CADSuperfici")
        Progetto.Esegui("INSERT INTO ZALDENIX_DATI_CAD_PARTICELLE (CODICE_AMMINISTRATIVO, NUMERO) VALUES (?, ?), (?, ?), (?, ?)", "H501", "45", "H501", "46", "F205", "7")
        f.Load_DataBASE("SELECT * FROM ZALDENIX_DATI_CAD_PARTICELLE ")
        ' The column index is looked up by name, so the search runs on NUMERO whatever its
        ' position.
        f.C1TrueDBGrid1.Col = f.C1TrueDBGrid1.Columns.IndexOf(f.C1TrueDBGrid1.Columns("NUMERO"))
        ' "4*" matches the numbers 45 and 46.
        Dialoghi.Avvia(DialogResult.No, "4*")
        Tasto(f.C1TrueDBGrid1, Keys.F3)
        ' BGA_LastQRY holds the search's query. Running it again returns the same 2 rows as the
        ' grid.
        Assert.Equal(2, Progetto.Leggi(RalreNo.My.Settings.BGA_LastQRY).Rows.Count)
        Assert.Equal(2, f.BindingSource1.Count)
        Dialoghi.Avvia(DialogResult.No, "f205")
        Tasto(f.C1TrueDBGrid1, Keys.F4)
        Assert.Equal(1, f.BindingSource1.Count)
        Chiudi(f)
    End Sub

    ' The option picked under "Superfici" decides the one column that receives the summed area.
    <Theory>
    <InlineData("RadioButton7", "SUPERFICIE")>
    <InlineData("RadioButton1", "OCCUPARE_SUPERFICIE")>
    <InlineData("RadioButton3", "ESPROPRIARE_SUPERFICIE")>
    <InlineData("RadioButton4", "IND_EXTRA1_SUPERFICIE")>
    <InlineData("RadioButton5", "IND_EXTRA2_SUPERFICIE")>
    <InlineData("RadioButton6", "IND_EXTRA3_SUPERFICIE")>
    Public Sub CADSuperfici_each_surface_option_fills_its_own_column(Opzione As String, Colonna As String)
        Dim f As RalreNo.ProDATI_CADSuperfici = Apri("ProDATI_CADSuperfici", "*TEXT;1;2;1;256;45", "*POLYLINE;OCC;3.5;256")
        f.CheckBox2.Checked = False
        ' Controls.Find with True searches nested containers for the radio button with that name.
        CType(f.Controls.Find(Opzione, True)(0), RadioButton).Checked = True
        Dialoghi.Avvia(DialogResult.No)
        f.Button1.PerformClick()
        Dim r = Progetto.Leggi("SELECT * FROM ZALDENIX_DATI_CAD_PARTICELLE").Rows(0)
        For Each c In {"SUPERFICIE", "OCCUPARE_SUPERFICIE", "ASSERVIRE_SUPERFICIE", "ESPROPRIARE_SUPERFICIE", "IND_EXTRA1_SUPERFICIE", "IND_EXTRA2_SUPERFICIE", "IND_EXTRA3_SUPERFICIE"}
            ' The chosen column gets the single polyline's 3.5 and every other area column stays
            ' 0.
            Assert.Equal(If(c = Colonna, 3.5, 0), CDbl(r(c)))
        Next
        Chiudi(f)
    End Sub

    ' Areas are summed with the decimals of the user's culture (Italian: comma).
    <Fact>
    Public Sub CADSuperfici_sums_areas_with_Italian_decimals()
        Dim Cultura = Threading.Thread.CurrentThread.CurrentCulture
        ' The culture is set before Apri, so the panel opens and computes under Italian formats.
        ' Finally restores the original culture.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        Try
            Dim f As RalreNo.ProDATI_CADSuperfici = Apri("ProDATI_CADSuperfici", "*TEXT;1;2;1;256;45", "*POLYLINE;OCC;12.3456;256", "*POLYLINE;OCC;7.0004;256", "POINT;5;6")
            Dialoghi.Avvia(DialogResult.No)
            f.Button1.PerformClick()
            ' The sum 12.3456 + 7.0004 is shown as 19,346 with the Italian comma.
            Assert.Equal("19,346", f.TextBox6.Text)
            ' The stored value is still the number 19.346; only its text form uses the comma.
            Assert.Equal(19.346, CDbl(Progetto.Leggi("SELECT OCCUPARE_SUPERFICIE FROM ZALDENIX_DATI_CAD_PARTICELLE").Rows(0)(0)))
            Assert.Equal("TEXT;5;6;1;256;Pc.:45 Sup.:19,346", File.ReadAllLines(Disegno).Last())
            Chiudi(f)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Cultura
        End Try
    End Sub

    ' "Another polygon?" Yes: the second pass takes the polylines picked for it, not the first picks again.
    <Fact>
    Public Sub CADSuperfici_another_polygon_takes_the_picks_made_for_it()
        Dim f As RalreNo.ProDATI_CADSuperfici = Apri("ProDATI_CADSuperfici", "*TEXT;1;2;1;256;45", "*POLYLINE;OCC;125.4567;256", "*POLYLINE;OCC;74.25;256", "POLYLINE;OCC;999;256", "POINT;5;6")
        ' At the second polygon prompt of the AutoCAD window the user picks only the 999 polyline, then answers No.
        Dim Autocad As New Autodesk.AutoCAD.Interop.AcadApplication With {.Visible = True}
        Dim Riga = Application.OpenForms.Cast(Of Form).First(Function(w) w.Text.StartsWith("AutoCAD")).Controls("Prompt")
        Dim Passi = 0
        AddHandler Riga.TextChanged, Sub()
                                         ' The handler reacts only to the entity-selection prompt.
                                         ' It clears the prompt after counting it.
                                         If Not Riga.Text.StartsWith("Selezionare l'entit") Then Exit Sub
                                         Passi += 1
                                         Riga.Text = ""
                                         If Passi < 2 Then Exit Sub
                                         ' On the second prompt every polyline is unstarred and
                                         ' only the 999 one is starred again. That becomes the
                                         ' pick for the second polygon.
                                         File.WriteAllLines(Disegno, File.ReadAllLines(Disegno).Select(Function(l) If(l.Contains("POLYLINE"), If(l.Contains("999"), "*", "") & l.TrimStart("*"c), l)))
                                         ' Switching the answer to No ends the polygon loop after
                                         ' the second pass.
                                         Dialoghi.Risposta = DialogResult.No
                                     End Sub
        ' Yes asks for a second polygon after the first one.
        Dialoghi.Avvia(DialogResult.Yes)
        f.Button1.PerformClick()
        Assert.Equal(2, Passi)
        ' First pass 125.4567 + 74.25 = 199.7067, second pass 999, for a total of 1198.7067. The
        ' third argument compares to 3 decimals.
        Assert.Equal(1198.707, CDbl(Progetto.Leggi("SELECT OCCUPARE_SUPERFICIE FROM ZALDENIX_DATI_CAD_PARTICELLE").Rows(0)(0)), 3)
        Chiudi(f)
    End Sub

    ' Each CAD version setting value starts the matching AutoCAD; any other value stops the pick
    ' with an error and writes nothing.
    <Theory>
    <InlineData("AutoCAD.2013", True)>
    <InlineData("AutoCAD.2014", True)>
    <InlineData("AutoCAD.2015", True)>
    <InlineData("AutoCAD.2016", True)>
    <InlineData("AutoCAD.2017", True)>
    <InlineData("AutoCAD.2018", True)>
    <InlineData("AutoCAD.2019", False)>
    Public Sub CAD_version_setting_chooses_the_AutoCAD_to_start(Versione As String, Avviato As Boolean)
        Dim f As RalreNo.ProDATI_CAD = Apri("ProDATI_CAD", "*TEXT;3;4;1;256;101")
        ' The version is changed after Apri, so it affects only this pick. Finally puts it back
        ' for the other tests.
        RalreNo.My.Settings.TORMEDOR_PRJ_CADVersion = Versione
        Try
            Dialoghi.Avvia(DialogResult.OK)
            f.Button1.PerformClick()
            ' When AutoCAD starts, the label's X of 3 is shown as "3.000". When it does not, the
            ' field stays empty.
            Assert.Equal(If(Avviato, "3.000", ""), f.TextBox5.Text)
            ' An unaccepted version produces exactly one message, and an accepted one produces
            ' none.
            Assert.Equal(Not Avviato, Dialoghi.Testi.Count = 1)
        Finally
            RalreNo.My.Settings.TORMEDOR_PRJ_CADVersion = "AutoCAD.2018"
        End Try
        Chiudi(f)
    End Sub

End Class
