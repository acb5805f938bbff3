Imports System.Data
Imports System.Data.OleDb
Imports C1.Win.C1TrueDBGrid

Partial Public Class ProDATI_Sister
    Inherits System.Windows.Forms.Form

#Region "ZALDENIX_DataBASE methods"

    ''' <summary>
    ''' Loads the project list (ZALDENIX_LISTA_PROGETTO) with QRY_STRING into C1TrueDBGrid1; the
    ''' values, if any, are bound in order to the "?" of the query.
    ''' </summary>
    Sub Load_DataBASE(QRY_STRING As String, ParamArray Valori() As Object)
        Try
            ' The query text is stored before it runs, so a query that then fails is still
            ' recorded as the last one; the parameter values are not stored with it.
            My.Settings.BGA_LastQRY = QRY_STRING
            Dim QRY As String = QRY_STRING
            '-------------------------------------------------------
            BGA_connection = New OleDbConnection(My.Settings.BGA_PRJ_strConn)
            ' The connection is opened here and closed after binding. The adapter needs it only
            ' during Fill; after that the grid works from the in-memory DataSet.
            BGA_connection.Open()
            '-------------------------------------------------------
            Dim new_dataset As DataSet = New DataSet
            Dim new_dataadapter As OleDbDataAdapter = New OleDbDataAdapter(QRY, BGA_connection)
            For Each Valore As Object In Valori
                ' OLE DB binds parameters by position, so the "?" name is ignored. Valori must
                ' hold one value per "?" in the order they appear, and with no values the query
                ' must contain no "?". Example: F4 on a three-column grid passes three equal
                ' values for three "?".
                new_dataadapter.SelectCommand.Parameters.AddWithValue("?", Valore)
            Next
            ' The builder derives insert, update and delete commands from the adapter's SELECT. It
            ' is kept in BGA_builder alongside the adapter, though nothing here saves the list.
            Dim new_builder As OleDbCommandBuilder = New OleDbCommandBuilder(new_dataadapter)
            ' BindingSource1 and SetDataBinding below refer to this table name, so renaming it in
            ' one place breaks the binding.
            new_dataadapter.Fill(new_dataset, "ZALDENIX_LISTA_PROGETTO")
            ' The shared fields are replaced only after Fill succeeds. A failing query leaves the
            ' previous dataset, adapter and builder in place, while BGA_connection already holds
            ' the new connection.
            BGA_dataset = new_dataset
            BGA_dataadapter = new_dataadapter
            BGA_builder = new_builder
            '-------------------------------------------------------
            BindingSource1.DataSource = BGA_dataset
            BindingSource1.DataMember = "ZALDENIX_LISTA_PROGETTO"
            '------------------------------------------------------- 
            C1TrueDBGrid1.DataSource = BindingSource1
            '-------------------------------------------------------
            C1TrueDBGrid1.SetDataBinding(BindingSource1, "ZALDENIX_LISTA_PROGETTO", True)
            '-------------------------------------------------------
            BGA_connection.Close()
            '-------------------------------------------------------
            C1TrueDBGrid1.Splits(0).DisplayColumns("PROGRESSIVO_PROGETTO").Locked = True
            ' Like PROGRESSIVO_PROGETTO above, the parcel keys are locked so grid edits can't
            ' change which parcel a row is. Each name must be a column of the result, which holds
            ' for every query here since they all select *.
            C1TrueDBGrid1.Splits(0).DisplayColumns("CODICE_AMMINISTRATIVO").Locked = True
            C1TrueDBGrid1.Splits(0).DisplayColumns("SEZIONE").Locked = True
            C1TrueDBGrid1.Splits(0).DisplayColumns("FOGLIO").Locked = True
            C1TrueDBGrid1.Splits(0).DisplayColumns("NUMERO").Locked = True

        Catch ex As Exception
            ' The connection may already be closed when the error comes, and closing an
            ' OleDbConnection that is already closed does nothing.
            If BGA_connection IsNot Nothing Then BGA_connection.Close()
            Cursor = Cursors.Default
            ' With no arguments a StackFrame describes the method it is created in. The message is
            ' therefore the error text, then "(<form name> - Load_DataBASE)" on the next line.
            Dim sf As New StackFrame
            Dim msg As String
            msg = ex.Message & vbCrLf & "(" & Name & " - " & sf.GetMethod.Name & ")"
            MsgBox(msg, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "RalreNo  error information ...")
            ' The message is also left on the clipboard for pasting; it is never empty, since it
            ' always contains the brackets.
            Clipboard.Clear()
            Clipboard.SetText(msg)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the current cell of C1TrueDBGrid1 in the ribbon: its text on RibbonButton1, and its
    ''' row and column on the two labels. Every reload and cell move here calls it.
    ''' </summary>
    Public Sub Aggiorna_Dati_Griglia()
        Try
            ' Row and Col are zero-based indexes of the current cell. The cell text becomes the
            ' button caption that RibbonButton1_Click copies to the clipboard.
            RibbonButton1.Text = C1TrueDBGrid1.Item(C1TrueDBGrid1.Row, C1TrueDBGrid1.Col).ToString()
            ' The labels are one-based: row index 0 appears as "Row 1".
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

#End Region

#Region "ProDATI_Indennita"

    ''' <summary>
    ''' Moves the open ProDATI_Indennita to the parcel of the current row here (comune, section,
    ''' sheet and number compared as text, case ignored, as its Ricerca_PC does) and shows that
    ''' parcel and its owners there. Nothing happens when it is not open, or already on that parcel
    ''' (the owner chosen there stays current).
    ''' </summary>
    Public Sub Ricerca_PC_Indennita()
        Try
            ' The form is looked up by name before ProDATI_Indennita is touched. Going through the
            ' VB default instance of a closed form would create a new one instead of finding none.
            Dim TOP_Bool As Boolean = False
            For TOP As Integer = 0 To Application.OpenForms().Count - 1
                If Application.OpenForms().Item(TOP).Name.ToString = "ProDATI_Indennita" Then TOP_Bool = True
            Next
            If TOP_Bool = False Then Exit Sub
            ' TextBox1, TextBox4, TextBox2 and TextBox3 give comune, section, sheet and number.
            ' And, unlike AndAlso, reads all four cells even after a mismatch. Nothing is trimmed,
            ' so " 12" does not match "12". An empty (DBNull) SEZIONE cell gives "" and matches an
            ' empty TextBox4.
            Dim Stessa_PC = Function(Riga As Integer) _
                ProDATI_Indennita.C1TrueDBGrid1(Riga, "CODICE_AMMINISTRATIVO").ToString.ToUpper = TextBox1.Text.ToUpper And
                ProDATI_Indennita.C1TrueDBGrid1(Riga, "SEZIONE").ToString.ToUpper = TextBox4.Text.ToUpper And
                ProDATI_Indennita.C1TrueDBGrid1(Riga, "FOGLIO").ToString.ToUpper = TextBox2.Text.ToUpper And
                ProDATI_Indennita.C1TrueDBGrid1(Riga, "NUMERO").ToString.ToUpper = TextBox3.Text.ToUpper
            Dim NR_RIGHE As Integer = ProDATI_Indennita.C1TrueDBGrid1.Splits(0).Rows.Count
            ' AndAlso keeps Stessa_PC from reading a row of an empty grid. When the current row
            ' already matches, both the scan and the refresh are skipped.
            If NR_RIGHE > 0 AndAlso Stessa_PC(ProDATI_Indennita.C1TrueDBGrid1.Row) Then Exit Sub
            ' The scan runs from the top, so when a parcel is listed more than once the topmost
            ' row is taken.
            For Ricerca_Riga As Integer = 0 To NR_RIGHE - 1
                If Stessa_PC(Ricerca_Riga) Then
                    ProDATI_Indennita.C1TrueDBGrid1.Row = Ricerca_Riga
                    ' Setting Row only moves the grid; this call makes ProDATI_Indennita reload
                    ' the parcel and owners for the new row.
                    ProDATI_Indennita.Aggiorna_Particelle_Intestati_Indirizzi()
                    Exit Sub
                End If
            Next
            ' Reached only when no row of that grid matches; its current row is left unchanged.
            MsgBox("Particella non presente nella lista della gestione indennità ...", MsgBoxStyle.Exclamation, "Zaldenix Info")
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
    ''' Before ProDATI_Indennita is moved and written from here: when it is open, it offers to save
    ''' the edits still pending there (its project list, its parcel).
    ''' </summary>
    Private Sub Verifica_Globale()
        Try
            For TOP As Integer = 0 To Application.OpenForms().Count - 1
                If Application.OpenForms().Item(TOP).Name.ToString = "ProDATI_Indennita" Then
                    ' The edits are offered in this order: the project list first, then the
                    ' parcel.
                    ProDATI_Indennita.Verifica_Modifiche_DataBASE()
                    ProDATI_Indennita.Verifica_Modifiche_DataBASE_Particelle()
                End If
            Next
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
    ''' Before a new reading of the SISTER page: the parcel and owner buttons show their captions
    ''' again and the owners list is emptied, so no value read for another parcel is written (the
    ''' writers refuse the captions).
    ''' </summary>
    Private Sub Aggiorna_Particelle_Intestati()
        ' Aggiorna_Dati_Particella tests for these exact captions to refuse a write. A caption
        ' changed here must also be changed there, and the reverse.
        Button3.Text = "Qualità"
        Button4.Text = "Classe"
        Button5.Text = "Ettari"
        Button6.Text = "Are"
        Button7.Text = "Centiare"
        Button8.Text = "Reddito dominicale"
        Button9.Text = "Reddito agrario"
        Button11.Text = "Ditta"
        Button12.Text = "Codice Fiscale"
        Button13.Text = "Titolarità"
        Button14.Text = "Quota"
        ' Emptying the list also drops the selection, so no owner is chosen until Button2 reads
        ' the page again.
        ComboBox2.Items.Clear()
        ComboBox2.Text = ""
    End Sub

    ' ------------------------------------------------------------------------
    Private Sub Aggiorna_Dati_Particella(ByVal Dati_In_Aggiornamento As String)
        ' Writes the parcel values of Button3 to Button9 (the quality turned into its code) into
        ' the current parcel of the open compensation form, the column that Dati_In_Aggiornamento
        ' names or all seven for GLOBALE, then saves the parcel.
        Try
            ' Pending paint messages run first, so the form redraws before the wait cursor and the
            ' database work.
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
            ' Pending edits in the compensation form are offered for saving first, because the
            ' next step can move its current row and the writes below change that row.
            Verifica_Globale()
            Dim TOP_Bool As Boolean = False
            For TOP As Integer = 0 To Application.OpenForms().Count - 1
                If Application.OpenForms().Item(TOP).Name.ToString = "ProDATI_Indennita" Then
                    ' This moves the compensation form to the parcel of this form's current row.
                    ' The values below are written into whichever row is current there after this
                    ' call.
                    Ricerca_PC_Indennita()
                    TOP_Bool = True
                End If
            Next
            If TOP_Bool = False Then
                MsgBox("Aggiornamento dati non possibile se gestione indennità non attivo ...", MsgBoxStyle.Exclamation, "Zaldenix Info")
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            Dim Dato_SISTER_Qual As String = Me.Button3.Text
            Dim Dato_SISTER_Clas As String = Me.Button4.Text
            Dim Dato_SISTER_Etta As String = Me.Button5.Text
            Dim Dato_SISTER_Are As String = Me.Button6.Text
            Dim Dato_SISTER_Cent As String = Me.Button7.Text
            Dim Dato_SISTER_Redd_Domi As String = Me.Button8.Text
            Dim Dato_SISTER_Redd_Agra As String = Me.Button9.Text
            ' Or evaluates every test, and any one caption still in place stops the write.
            ' Example: all values read but Button5 still "Ettari" means nothing is written, not
            ' even the quality.
            If Dato_SISTER_Qual = "Qualità" Or Dato_SISTER_Clas = "Classe" Or Dato_SISTER_Etta = "Ettari" Or Dato_SISTER_Are = "Are" Or
               Dato_SISTER_Cent = "Centiare" Or Dato_SISTER_Redd_Domi = "Reddito dominicale" Or Dato_SISTER_Redd_Agra = "Reddito agrario" Then
                MsgBox("Acquisire dati da SISTER per aggiornare db indennità ...", MsgBoxStyle.Information, "Zaldenix Info")
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            ' The quality description becomes its CODICE (the last match); without a match the
            ' description itself is written.
            Dim Dw_SQL As String = "SELECT * FROM 2000_CODICI_QUALITA WHERE [2000_CODICI_QUALITA].QUALITA like ? "
            ' The quality codes come from a separate database, opened through TORMEDOR_PRJ_strConn
            ' just for this lookup.
            Dim Cn_Sql_DwSQL As New OleDb.OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            Cn_Sql_DwSQL.Open()
            Dim Ds_dwsql As New DataSet()
            Dim Da_Dw_SQL As New OleDb.OleDbDataAdapter(Dw_SQL, Cn_Sql_DwSQL)
            ' OLE DB ignores the "@QUALITA" name and binds by position to the single "?". The
            ' description is the LIKE pattern as it stands, so without % or _ in it only the whole
            ' text matches.
            Da_Dw_SQL.SelectCommand.Parameters.AddWithValue("@QUALITA", Dato_SISTER_Qual)
            Da_Dw_SQL.Fill(Ds_dwsql, "2000_CODICI_QUALITA")
            For Dw_Ctt As Integer = 0 To Ds_dwsql.Tables("2000_CODICI_QUALITA").Rows.Count - 1
                Dato_SISTER_Qual = Ds_dwsql.Tables("2000_CODICI_QUALITA").Rows(Dw_Ctt).Item("CODICE").ToString
            Next Dw_Ctt
            Cn_Sql_DwSQL.Close()
            ' Surfaces and incomes are numbers with a dot decimal (Button1 turns the page's commas
            ' into dots); an empty value leaves its column as it was.
            Dim Numeri As New Dictionary(Of String, String) From {
                {"SUP_ETTARI", Dato_SISTER_Etta}, {"SUP_ARE", Dato_SISTER_Are}, {"SUP_CENTIARE", Dato_SISTER_Cent},
                {"REDDITO_DOMINICALE_EURO", Dato_SISTER_Redd_Domi}, {"REDDITO_AGRARIO_EURO", Dato_SISTER_Redd_Agra}}
            ' The comparisons are exact. "GLOBALE" writes every column, a column name such as
            ' "CLASSE" or "SUP_ARE" writes only that column, and any other value writes nothing
            ' but the parcel is still saved.
            If Dati_In_Aggiornamento = "GLOBALE" Or Dati_In_Aggiornamento = "QUALITA" Then
                ' Columns(...).Value sets the cell in the current row of ProDATI_Indennita's
                ' parcel grid.
                ProDATI_Indennita.C1TrueDBGrid2.Columns("QUALITA").Value = Dato_SISTER_Qual
            End If
            If Dati_In_Aggiornamento = "GLOBALE" Or Dati_In_Aggiornamento = "CLASSE" Then
                ProDATI_Indennita.C1TrueDBGrid2.Columns("CLASSE").Value = Dato_SISTER_Clas
            End If
            For Each Numero As KeyValuePair(Of String, String) In Numeri
                If (Dati_In_Aggiornamento = "GLOBALE" Or Dati_In_Aggiornamento = Numero.Key) And Not String.IsNullOrEmpty(Numero.Value) Then
                    ' The value is parsed with the invariant culture whatever the system locale,
                    ' so "0.25" gives 0.25. Text that is not a number throws, and the Catch
                    ' reports it before the save is reached.
                    ProDATI_Indennita.C1TrueDBGrid2.Columns(Numero.Key).Value = Double.Parse(Numero.Value, Globalization.CultureInfo.InvariantCulture)
                End If
            Next
            ' Only this call persists the values; until then they live in the compensation form's
            ' grid.
            ProDATI_Indennita.Update_DataBASE_PARTICELLE()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim StackFr As Diagnostics.StackFrame = New Diagnostics.StackFrame()
            Dim MtdBs As System.Reflection.MethodBase = StackFr.GetMethod()
            Dim Descrizione As String
            Descrizione = ex.Message & vbCrLf & "(" & Me.Name & " - " & MtdBs.Name & ")"
            MsgBox(Descrizione, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(Descrizione)
            Exit Sub
        End Try
    End Sub

#End Region

#Region "Form events"

    ''' <summary>
    ''' At each Await control returns to the message loop, so the form stays responsive while the
    ''' page is read, and the code after it resumes on the form's thread.
    ''' </summary>
    Private Async Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        Try
            ' The form repaints before the wait cursor and the first script call.
            Application.DoEvents()
            Cursor = Cursors.WaitCursor

            Dim Stringa As String
            Dim intestato As String

            ' The owners table: a heading row, then one row per owner with the cells Ditta, Codice
            ' fiscale, Titolarità and Quota, listed as "Ditta - Codice fiscale - Titolarità - Quota"
            ' (the shape that Button19 and Button21 split into the four owner buttons).
            Stringa = "document.getElementsByClassName('intestati')[0].rows.length"
            ' ExecuteScriptAsync returns the result as JSON text, here a number such as "5". Val
            ' reads its leading digits, and a result such as "null" gives 0, so no owner rows are
            ' read.
            intestato = Await WebView21.CoreWebView2.ExecuteScriptAsync(Stringa)
            Dim Righe As Integer = CInt(Val(intestato))

            ComboBox2.Items.Clear()
            ComboBox2.Text = ""
            ' Row 0 is the heading. With Righe = 5, rows 1 to 4 are read (four owners); with 0 or
            ' 1 the loop does not run and the list stays empty.
            For Riga As Integer = 1 To Righe - 1
                ' The declared upper bound is 3, so the array holds the four cells 0 to 3.
                Dim Campi(3) As String
                For Cella As Integer = 0 To 3
                    Stringa = "document.getElementsByClassName('intestati')[0].rows[" & Riga & "].cells[" & Cella & "].innerText"
                    intestato = Await WebView21.CoreWebView2.ExecuteScriptAsync(Stringa)
                    ' innerText comes back JSON-encoded, wrapped in quote characters. Removing
                    ' every quote and trimming turns "ABC " with its quotes into ABC; escapes such
                    ' as \n stay as backslash and letter.
                    Campi(Cella) = intestato.Replace(Chr(34), "").Trim()
                Next
                ComboBox2.Items.Add(String.Join(" - ", Campi))
            Next
            ' The first owner is selected only when there is one; an empty list keeps
            ' SelectedIndex at -1.
            If ComboBox2.Items.Count > 0 Then ComboBox2.SelectedIndex = 0

            Cursor = Cursors.Default
        Catch ex As Exception
            Cursor = Cursors.Default
            Dim mb As System.Reflection.MethodBase = New StackFrame().GetMethod()
            Dim strTmp As String = ex.Message & vbCrLf & "(" & Name & " - " & mb.Name & ")"
            MsgBox(strTmp, vbCritical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(strTmp)
        End Try

    End Sub

    ''' <summary>
    ''' F3 searches the current column. F4 searches all columns. Alt combined with either key is
    ''' ignored. ProDATI_Indennita then follows the first parcel found.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyDown
        '   F3  inserisce un filtro e riordina la griglia
        '   F4  riordina la griglia
        '______________________________________________________________________
        Try
            If e.Alt = False And e.KeyCode = Keys.F3 Then
                Dim x As String
                Dim p As String
                Dim selector As String

                ' The current cell's text is the default answer, so pressing OK at once searches
                ' for exactly that value.
                p = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).Value.ToString
                ' DataField is the table column name. It goes into the SQL text itself, both in
                ' the condition and in ORDER BY; only the typed value is a parameter.
                selector = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).DataField.ToString

                Dim Testo_std As String = "Enter text to search for in the current field." + vbCrLf _
                                            + vbCrLf + "Note: the use of the character '*' is allowed for partial selections: " _
                                                + "it allows all the characters between one or two parts of a searched text string to be omitted." + vbCrLf _
                                            + vbCrLf + "Digit a single asterisk to reorder the entire table according to the current field." + vbCrLf _
                                            + vbCrLf
                ' InputBox returns an empty string on Cancel.
                x = InputBox(Testo_std, "Zaldenix Info", p)

                ' "VIA*" becomes "VIA%". A lone "*" becomes "%", which matches every non-null
                ' value and so lists the table ordered by the column.
                x = Replace(x, "*", "%",, -1)         ' Find * and replace with %
                ' In VB a string compared with = Nothing is equal when it is empty, so Cancel and
                ' an empty answer both return here without a query.
                If x = Nothing Then
                    Return
                End If
                Cursor = Cursors.WaitCursor

                ' Without a wildcard, LIKE matches only the whole value. A failing query is
                ' reported inside Load_DataBASE, and execution still goes on to the next lines.
                Load_DataBASE("SELECT * FROM ZALDENIX_LISTA_PROGETTO WHERE [ZALDENIX_LISTA_PROGETTO." + selector + "] Like ? ORDER BY " + selector, x)

                Aggiorna_Dati_Griglia()
                ' The compensation form then follows the current row of the reloaded list.
                Ricerca_PC_Indennita()
                Cursor = Cursors.Default
            End If
            If e.Alt = False And e.KeyCode = Keys.F4 Then
                Dim x As String
                Dim p As String
                Dim selector As String

                p = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).Value.ToString
                selector = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).DataField.ToString

                Dim Testo_std As String = "Enter text to search for all in the fields of table current ." + vbCrLf _
                                            + vbCrLf + "Note: the use of the character '*' is allowed for partial selections: it allows all the characters between " + "one or two parts of a searched text string to be omitted." + vbCrLf + vbCrLf + "Digit a single asterisk to reorder the entire table according to the current field." + vbCrLf + vbCrLf

                x = InputBox(Testo_std, "Zaldenix Info", p)

                x = Replace(x, "*", "%",, -1)         ' Find * and replace with %
                If x = Nothing Then
                    Return
                End If
                Cursor = Cursors.WaitCursor

                ' The same pattern for every column: a row is kept when one of them matches.
                Dim stringa_LIKE As New List(Of String)
                Dim Valori As New List(Of Object)
                ' Each grid column adds one condition and one value, so the "?" and the values
                ' stay equal in number and order. With three columns the WHERE has three "LIKE ?"
                ' joined by OR, and Valori holds x three times.
                For icol As Integer = 0 To C1TrueDBGrid1.Columns.Count - 1
                    stringa_LIKE.Add("[ZALDENIX_LISTA_PROGETTO." + C1TrueDBGrid1.Columns(icol).DataField.ToString + "] LIKE ?")
                    Valori.Add(x)
                Next
                ' The result is still sorted by the column that was current when F4 was pressed.
                Load_DataBASE("SELECT * FROM ZALDENIX_LISTA_PROGETTO WHERE " + String.Join(" OR ", stringa_LIKE) + " ORDER BY " + selector, Valori.ToArray())

                Aggiorna_Dati_Griglia()
                Ricerca_PC_Indennita()
                Cursor = Cursors.Default
            End If

        Catch ex As Exception
            Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod
            Dim MsgTextError As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + sf.Name() + ")"
            MsgBox(MsgTextError, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(MsgTextError)
        End Try
    End Sub
    '-----------------------------------------------------------------------------
    Private Sub C1TrueDBGrid1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyUp
        Try
            ' Only keys that move the current cell refresh the status bar and move
            ' ProDATI_Indennita to the parcel reached.
            If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up Or _
                    e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.PageDown Or _
                    e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or _
                    e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then

                ' The status bar updates first. Then the compensation form offers to save its
                ' pending edits, so they are handled before it moves to the parcel now current
                ' here.
                Aggiorna_Dati_Griglia()
                Verifica_Globale()
                Ricerca_PC_Indennita()

            End If

        Catch ex As Exception
            Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod
            Dim MsgTextError As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + sf.Name() + ")"
            MsgBox(MsgTextError, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(MsgTextError)
        End Try
    End Sub

    ''' <summary>
    ''' Any click on the grid runs the same sequence, including the offer to save pending edits in
    ''' the compensation form.
    ''' </summary>
    Private Sub C1TrueDBGrid1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles C1TrueDBGrid1.MouseClick
        Try
            Aggiorna_Dati_Griglia()
            Verifica_Globale()
            Ricerca_PC_Indennita()
        Catch ex As Exception
            Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod
            Dim MsgTextError As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + sf.Name() + ")"
            MsgBox(MsgTextError, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(MsgTextError)
        End Try

    End Sub

    '-----------------------------------------------------------------------------
    Private Sub ViewAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewAllToolStripMenuItem.Click
        Try
            Application.DoEvents()
            Cursor = Cursors.WaitCursor
            ' The grid's own column filters are cleared first; otherwise they would keep hiding
            ' rows of the full list.
            For icol As Integer = 0 To C1TrueDBGrid1.Columns.Count - 1
                C1TrueDBGrid1.Columns(icol).FilterText = ""
                C1TrueDBGrid1.Columns(icol).FilterApplyText = False
            Next
            Dim ZALDENIX_SQL_command_string As String

            ' The query has no parameters, so Load_DataBASE gets an empty Valori. The compensation
            ' form is not moved here.
            ZALDENIX_SQL_command_string = "SELECT * FROM ZALDENIX_LISTA_PROGETTO ORDER BY PROGRESSIVO_PROGETTO"

            Load_DataBASE(ZALDENIX_SQL_command_string)
            Aggiorna_Dati_Griglia()
            Cursor = Cursors.Default
        Catch ex As Exception
            Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod
            Dim MsgTextError As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + sf.Name() + ")"
            MsgBox(MsgTextError, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(MsgTextError)
        End Try
    End Sub

    '-----------------------------------------------------------------------------
    Private Sub ColumnFilterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ColumnFilterToolStripMenuItem.Click
        '
        ' Mostra nelle colonne la possibilitá di applicare i filtri automatici alla 
        ' prima operazione di ricerca filtrata effettuata. 
        '
        Try
            For i As Integer = 0 To C1TrueDBGrid1.Columns.Count - 1 Step 1
                ' Both filter properties follow the menu item's Checked state, so unchecking
                ' removes the drop-downs from every column.
                If ColumnFilterToolStripMenuItem.Checked Then
                    C1TrueDBGrid1.Columns(i).FilterDropdown = True
                    C1TrueDBGrid1.Columns(i).FilterMultiSelect = True
                Else
                    C1TrueDBGrid1.Columns(i).FilterDropdown = False
                    C1TrueDBGrid1.Columns(i).FilterMultiSelect = False
                End If
            Next

        Catch ex As Exception
            Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod
            Dim MsgTextError As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + sf.Name() + ")"
            MsgBox(MsgTextError, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(MsgTextError)
        End Try
    End Sub

    '-----------------------------------------------------------------------------
    Private Sub ToolStripButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Try
            ' Close raises FormClosed, handled below.
            Me.Close()
        Catch ex As Exception
            Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod
            Dim MsgTextError As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + sf.Name() + ")"
            MsgBox(MsgTextError, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(MsgTextError)
        End Try
    End Sub

    Private Sub ProDATI_Sister_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' The list is only read here: nothing to save, and the layout file is the one that
            ' ProDATI_Indennita keeps.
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

    '-----------------------------------------------------------------------------
    Private Sub RibbonButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RibbonButton1.Click
        Try
            Clipboard.Clear()
            ' This copies the current cell text shown on the button. Clipboard.SetText rejects an
            ' empty string, so an empty cell ends in the Catch, whose message then goes onto the
            ' clipboard instead.
            Clipboard.SetText(RibbonButton1.Text)
        Catch ex As Exception
            Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod
            Dim MsgTextError As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + sf.Name() + ")"
            MsgBox(MsgTextError, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(MsgTextError)
        End Try
    End Sub

#End Region

End Class
