' Takes the owner details held in the captions of Button11 to Button14 and writes them onto the
' current row of the ProDATI_Indennita form's C1TrueDBGrid3, then saves that form's data. Button19
' fills those four captions by splitting the ComboBox2 text on " - ". Aggiorna_Dati_Intestato
' reads the captions back and treats any caption still showing its default label as data not yet
' loaded. It parses the owner description into surname, name, sex, birthplace, birth date or seat,
' and turns the title and town names into codes through two lookup tables. Each button sends a
' mode string naming which fields to write, GLOBALE meaning all of them; Button16 and Button3 to
' Button9 send theirs to Aggiorna_Dati_Particella instead.
Partial Public Class ProDATI_Sister
    Inherits System.Windows.Forms.Form

    ' ------------------------------------------------------------------------
    Private Sub Aggiorna_Dati_Intestato(ByVal Dati_In_Aggiornamento As String)
        ' Any exception thrown below, including one from the Substring calls or Double.Parse, ends
        ' in this Catch, so the click handlers that call this method never see it.
        Try
            ' Processes pending window messages so the form can repaint before the wait cursor is
            ' set and the lookups run.
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
            ' Runs before the open-form check, so it executes even when the update is refused a
            ' few lines later.
            Verifica_Globale()
            Dim TOP_Bool As Boolean = False
            ' Scans every open form by its Name. Ricerca_PC_Indennita runs once for each form
            ' found with that name, and always before any caption is read.
            For TOP As Integer = 0 To Application.OpenForms().Count - 1
                If Application.OpenForms().Item(TOP).Name.ToString = "ProDATI_Indennita" Then
                    Ricerca_PC_Indennita()
                    TOP_Bool = True
                End If
            Next
            ' Without the indemnity form there is no grid to write to, so the method restores the
            ' cursor and stops here.
            If TOP_Bool = False Then
                MsgBox("Aggiornamento dati non possibile se gestione indennità non attivo ...", MsgBoxStyle.Exclamation, "Zaldenix Info")
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            ' Every field starts as Nothing. A field that no branch below fills keeps Nothing and
            ' is written to the grid that way, for example SEDE for a person or DATA_DI_NASCITA
            ' for a legal entity.
            Dim Dato_SISTER_Denu As String = Nothing
            Dim Dato_SISTER_Cogn As String = Nothing
            Dim Dato_SISTER_Nome As String = Nothing
            Dim Dato_SISTER_Sess As String = Nothing
            Dim Dato_SISTER_Nato As String = Nothing
            Dim Dato_SISTER_Data As String = Nothing
            Dim Dato_SISTER_Sede As String = Nothing
            Dim Dato_SISTER_Codi_Fisc As String = Nothing
            Dim Dato_SISTER_Codi_Dirit As String = Nothing
            Dim Dato_SISTER_Quot As String = Nothing
            Dim Dato_SISTER_Quot_Nume As String = Nothing
            Dim Dato_SISTER_Quot_Deno As String = Nothing
            Dim Dato_SISTER_Tipo_Sogg As String = Nothing
            ' Stays True only if all four captions differ from their default labels. The default
            ' captions contain no marker and no slash, so the parsing below runs on them without
            ' error before this flag is checked.
            Dim Dato_SISTER_Posizionat As Boolean = True
            Dato_SISTER_Denu = Me.Button11.Text
            If Me.Button11.Text = "Ditta" Then Dato_SISTER_Posizionat = False
            Dato_SISTER_Codi_Fisc = Me.Button12.Text
            If Me.Button12.Text = "Codice Fiscale" Then Dato_SISTER_Posizionat = False
            Dato_SISTER_Codi_Dirit = Me.Button13.Text
            If Me.Button13.Text = "Titolarità" Then Dato_SISTER_Posizionat = False
            Dato_SISTER_Quot = Me.Button14.Text
            If Me.Button14.Text = "Quota" Then Dato_SISTER_Posizionat = False
            ' The first marker found decides the subject. " nato a " gives a person with sex 1, "
            ' nata a " a person with sex 2, and " con sede in " a legal entity G. Any other text
            ' gives a person whose whole caption is the surname. The masculine marker is tested
            ' first.
            If Dato_SISTER_Denu.Contains(" nato a ") Then
                Dato_SISTER_Tipo_Sogg = "P"
                ' Example: "AAA BBB CCC nato a TOWN (PR) il D" gives Cogn "AAA BBB CCC" here. Nome
                ' becomes "CCC", the last space-separated word, and the trim further down leaves
                ' Cogn as "AAA BBB".
                Dato_SISTER_Cogn = Dato_SISTER_Denu.Substring(0, Dato_SISTER_Denu.IndexOf(" nato a "))
                Dato_SISTER_Nome = Dato_SISTER_Cogn.Split(" "c).Last
                ' 8 is the length of " nato a ", so INIZIO_Nato points at the first character of
                ' the birthplace.
                Dim INIZIO_Nato As Integer = Dato_SISTER_Denu.IndexOf(" nato a ", 0) + 8
                ' The province brackets are searched from the birthplace on, so a bracket in the
                ' name is passed over. Without " (", INIZIO_Prov becomes 1, the birthplace length
                ' goes negative and Substring throws. Without " il ",
                ' INIZIO_Data becomes 3 and Data takes the text from the fourth character on.
                Dim INIZIO_Prov As Integer = Dato_SISTER_Denu.IndexOf(" (", INIZIO_Nato) + 2
                Dim FINE_Data As Integer = Dato_SISTER_Denu.IndexOf(")", INIZIO_Prov)
                ' This search starts at the beginning of the text, not at the birthplace. The
                ' first " il " anywhere in the caption sets where the date starts.
                Dim INIZIO_Data As Integer = Dato_SISTER_Denu.IndexOf(" il ", 0) + 4
                ' The length takes back the 2 that was added for " (", so the birthplace stops
                ' before the space. In the example Nato is "TOWN".
                Dato_SISTER_Nato = Dato_SISTER_Denu.Substring(INIZIO_Nato, INIZIO_Prov - INIZIO_Nato - 2)
                ' Everything after " il " becomes the birth date as plain text, with no
                ' conversion; "D" in the example.
                Dato_SISTER_Data = Dato_SISTER_Denu.Substring(INIZIO_Data)
                ' The province is read between the opening and closing brackets, "PR" in the
                ' example.
                Dim Datav_SISTER_Prov As String = Dato_SISTER_Denu.Substring(INIZIO_Prov, FINE_Data - INIZIO_Prov)
                Dato_SISTER_Sess = "1"
                ' Removes the name and the space before it. If the text before the marker is a
                ' single word such as "CCC", the length is 3 - 3 - 1 = -1 and Substring throws.
                Dato_SISTER_Cogn = Dato_SISTER_Cogn.Substring(0, Len(Dato_SISTER_Cogn) - Len(Dato_SISTER_Nome) - 1)
                Dato_SISTER_Denu = ""
            ElseIf Dato_SISTER_Denu.Contains(" nata a ") Then
                Dato_SISTER_Tipo_Sogg = "P"
                Dato_SISTER_Cogn = Dato_SISTER_Denu.Substring(0, Dato_SISTER_Denu.IndexOf(" nata a "))
                Dato_SISTER_Nome = Dato_SISTER_Cogn.Split(" "c).Last
                Dim INIZIO_Nato As Integer = Dato_SISTER_Denu.IndexOf(" nata a ", 0) + 8
                Dim INIZIO_Prov As Integer = Dato_SISTER_Denu.IndexOf(" (", INIZIO_Nato) + 2
                Dim FINE_Data As Integer = Dato_SISTER_Denu.IndexOf(")", INIZIO_Prov)
                Dim INIZIO_Data As Integer = Dato_SISTER_Denu.IndexOf(" il ", 0) + 4
                Dato_SISTER_Nato = Dato_SISTER_Denu.Substring(INIZIO_Nato, INIZIO_Prov - INIZIO_Nato - 2)
                Dato_SISTER_Data = Dato_SISTER_Denu.Substring(INIZIO_Data)
                Dim Datav_SISTER_Prov As String = Dato_SISTER_Denu.Substring(INIZIO_Prov, FINE_Data - INIZIO_Prov)
                ' Apart from this sex code of 2, the output is the same as in the masculine
                ' branch.
                Dato_SISTER_Sess = "2"
                Dato_SISTER_Cogn = Dato_SISTER_Cogn.Substring(0, Len(Dato_SISTER_Cogn) - Len(Dato_SISTER_Nome) - 1)
                Dato_SISTER_Denu = ""
            ElseIf Dato_SISTER_Denu.Contains(" con sede in ") Then
                Dato_SISTER_Tipo_Sogg = "G"
                Dato_SISTER_Cogn = Dato_SISTER_Denu.Substring(0, Dato_SISTER_Denu.IndexOf(" con sede in "))
                Dim INIZIO_Sede As Integer = Dato_SISTER_Denu.IndexOf(" con sede in ", 0) + 13
                Dim INIZIO_Prov As Integer = Dato_SISTER_Denu.IndexOf(" (", INIZIO_Sede) + 2
                Dim FINE_Data As Integer = Dato_SISTER_Denu.IndexOf(")", INIZIO_Prov)
                ' Example: "XYZ SRL con sede in TOWN (PR)" gives Cogn "XYZ SRL" and Sede "TOWN".
                Dato_SISTER_Sede = Dato_SISTER_Denu.Substring(INIZIO_Sede, INIZIO_Prov - INIZIO_Sede - 2)
                Dim Datav_SISTER_Prov As String = Dato_SISTER_Denu.Substring(INIZIO_Prov, FINE_Data - INIZIO_Prov)
                Dato_SISTER_Nome = ""
                Dato_SISTER_Sess = ""
                Dato_SISTER_Cogn = Dato_SISTER_Cogn.Substring(0, Len(Dato_SISTER_Cogn))
                Dato_SISTER_Denu = ""
            Else
                ' No marker was recognised. The whole caption becomes the surname, and Nome, Sess,
                ' Nato, Data and Sede all stay Nothing.
                Dato_SISTER_Tipo_Sogg = "P"
                Dato_SISTER_Cogn = Dato_SISTER_Denu
                Dato_SISTER_Denu = ""
            End If
            ' Example: "1/3" gives numerator "1" and denominator "3". With more than one slash,
            ' First and Last take the outer parts. Without a slash both stay Nothing and the quota
            ' columns are skipped below.
            If Dato_SISTER_Quot.Contains("/") Then
                Dato_SISTER_Quot_Nume = Dato_SISTER_Quot.Split("/"c).First
                Dato_SISTER_Quot_Deno = Dato_SISTER_Quot.Split("/"c).Last
            End If
            ' The update is refused only at this point, and in every mode. For example,
            ' CODICE_FISCALE mode still stops if the quota caption shows its default label.
            If Dato_SISTER_Posizionat = False Then
                MsgBox("Acquisire dati da SISTER per aggiornare db indennità ...", MsgBoxStyle.Information, "Zaldenix Info")
                Exit Sub
            End If
            ' Apostrophes in the title are replaced with _, so the value cannot end the quoted
            ' literal early.
            Dim Dw_SQL As String = "SELECT * FROM 2000_CODICI_DIRITTI WHERE [2000_CODICI_DIRITTI].TITOLO like '" & Replace(Dato_SISTER_Codi_Dirit, "'", "_") & "' "
            Dim Cn_Sql_DwSQL As New OleDb.OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            Cn_Sql_DwSQL.Open()
            Dim Ds_dwsql As New DataSet()
            Dim Da_Dw_SQL As New OleDb.OleDbDataAdapter(Dw_SQL, Cn_Sql_DwSQL)
            ' The Finally closes this connection even when Fill throws.
            Try
                Da_Dw_SQL.Fill(Ds_dwsql, "2000_CODICI_DIRITTI")
            Finally
                Cn_Sql_DwSQL.Close()
            End Try
            ' Count - 1 <> -1 is true only when at least one row came back.
            If Ds_dwsql.Tables("2000_CODICI_DIRITTI").Rows.Count - 1 <> -1 Then
                ' Each row overwrites the value, so the CODICE of the last row wins. With no match
                ' the title text itself stays and is written to CODICE_DIRITTO.
                For Dw_Ctt As Integer = 0 To CInt(Ds_dwsql.Tables("2000_CODICI_DIRITTI").Rows.Count - 1)
                    Dato_SISTER_Codi_Dirit = Ds_dwsql.Tables("2000_CODICI_DIRITTI").Rows(Dw_Ctt).Item("CODICE").ToString
                Next Dw_Ctt
            End If
            ' The town name goes in as a parameter. OleDb binds ? placeholders by position, so the
            ' name @COMUNE is only a label.
            Dw_SQL = "SELECT * FROM 2000_CODICI_COMUNI WHERE [2000_CODICI_COMUNI].COMUNE like ? "
            Cn_Sql_DwSQL = New OleDb.OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            Cn_Sql_DwSQL.Open()
            Ds_dwsql = New DataSet()
            Da_Dw_SQL = New OleDb.OleDbDataAdapter(Dw_SQL, Cn_Sql_DwSQL)
            ' Nothing is sent as "", so the parameter always has a value. For a person, Sede is
            ' still Nothing at this point.
            Da_Dw_SQL.SelectCommand.Parameters.AddWithValue("@COMUNE", If(Dato_SISTER_Sede, ""))
            Da_Dw_SQL.Fill(Ds_dwsql, "2000_CODICI_COMUNI")
            If Ds_dwsql.Tables("2000_CODICI_COMUNI").Rows.Count - 1 <> -1 Then
                For Dw_Ctt As Integer = 0 To CInt(Ds_dwsql.Tables("2000_CODICI_COMUNI").Rows.Count - 1)
                    ' As with the title, the CODICE of the last matching row replaces the seat
                    ' name, and with no match the name stays.
                    Dato_SISTER_Sede = Ds_dwsql.Tables("2000_CODICI_COMUNI").Rows(Dw_Ctt).Item("CODICE").ToString
                Next Dw_Ctt
            End If
            Cn_Sql_DwSQL.Close()
            ' The same lookup for the birthplace, on a new connection and DataSet.
            Dw_SQL = "SELECT * FROM 2000_CODICI_COMUNI WHERE [2000_CODICI_COMUNI].COMUNE like ? "
            Cn_Sql_DwSQL = New OleDb.OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            Cn_Sql_DwSQL.Open()
            Ds_dwsql = New DataSet()
            Da_Dw_SQL = New OleDb.OleDbDataAdapter(Dw_SQL, Cn_Sql_DwSQL)
            ' For a legal entity or an unparsed caption, Nato is Nothing and "" is searched.
            Da_Dw_SQL.SelectCommand.Parameters.AddWithValue("@COMUNE", If(Dato_SISTER_Nato, ""))
            Da_Dw_SQL.Fill(Ds_dwsql, "2000_CODICI_COMUNI")
            If Ds_dwsql.Tables("2000_CODICI_COMUNI").Rows.Count - 1 <> -1 Then
                For Dw_Ctt As Integer = 0 To CInt(Ds_dwsql.Tables("2000_CODICI_COMUNI").Rows.Count - 1)
                    Dato_SISTER_Nato = Ds_dwsql.Tables("2000_CODICI_COMUNI").Rows(Dw_Ctt).Item("CODICE").ToString
                Next Dw_Ctt
            End If
            Cn_Sql_DwSQL.Close()
            ' The mode decides which columns of the current C1TrueDBGrid3 row are written. A mode
            ' that matches none of these writes nothing but still runs the three saves below.
            If Dati_In_Aggiornamento = "GLOBALE" Then
                ' GLOBALE writes every parsed field. SEDE and LUOGO_DI_NASCITA get codes when
                ' their lookups matched, or the town names otherwise.
                ProDATI_Indennita.C1TrueDBGrid3.Columns("TIPO_SOGGETTO").Value = Dato_SISTER_Tipo_Sogg
                ProDATI_Indennita.C1TrueDBGrid3.Columns("COGNOME_RAGIONESOCIALE").Value = Dato_SISTER_Cogn
                ProDATI_Indennita.C1TrueDBGrid3.Columns("NOME").Value = Dato_SISTER_Nome
                ProDATI_Indennita.C1TrueDBGrid3.Columns("SESSO").Value = Dato_SISTER_Sess
                ProDATI_Indennita.C1TrueDBGrid3.Columns("SEDE").Value = Dato_SISTER_Sede
                ProDATI_Indennita.C1TrueDBGrid3.Columns("CODICE_FISCALE").Value = Dato_SISTER_Codi_Fisc
                ProDATI_Indennita.C1TrueDBGrid3.Columns("CODICE_DIRITTO").Value = Dato_SISTER_Codi_Dirit
                ProDATI_Indennita.C1TrueDBGrid3.Columns("DATA_DI_NASCITA").Value = Dato_SISTER_Data
                ProDATI_Indennita.C1TrueDBGrid3.Columns("LUOGO_DI_NASCITA").Value = Dato_SISTER_Nato
                If Not String.IsNullOrEmpty(Dato_SISTER_Quot_Nume) Then
                    ' Double.Parse follows the current culture and throws on text that is not a
                    ' number. The outer Catch reports that after some columns have already been
                    ' set.
                    ProDATI_Indennita.C1TrueDBGrid3.Columns("QUOTA_NUMERATORE").Value = Double.Parse(Dato_SISTER_Quot_Nume)
                End If
                If Not String.IsNullOrEmpty(Dato_SISTER_Quot_Deno) Then
                    ProDATI_Indennita.C1TrueDBGrid3.Columns("QUOTA_DENOMINATORE").Value = Double.Parse(Dato_SISTER_Quot_Deno)
                End If
            ElseIf Dati_In_Aggiornamento = "DITTA" Then
                ' DITTA writes the identity fields only, not the fiscal code, the title code or
                ' the quota.
                ProDATI_Indennita.C1TrueDBGrid3.Columns("TIPO_SOGGETTO").Value = Dato_SISTER_Tipo_Sogg
                ProDATI_Indennita.C1TrueDBGrid3.Columns("COGNOME_RAGIONESOCIALE").Value = Dato_SISTER_Cogn
                ProDATI_Indennita.C1TrueDBGrid3.Columns("NOME").Value = Dato_SISTER_Nome
                ProDATI_Indennita.C1TrueDBGrid3.Columns("SESSO").Value = Dato_SISTER_Sess
                ProDATI_Indennita.C1TrueDBGrid3.Columns("SEDE").Value = Dato_SISTER_Sede
                ProDATI_Indennita.C1TrueDBGrid3.Columns("DATA_DI_NASCITA").Value = Dato_SISTER_Data
                ProDATI_Indennita.C1TrueDBGrid3.Columns("LUOGO_DI_NASCITA").Value = Dato_SISTER_Nato
            ElseIf Dati_In_Aggiornamento = "CODICE_FISCALE" Then
                ' Writes the caption text unchanged; no lookup applies to the fiscal code.
                ProDATI_Indennita.C1TrueDBGrid3.Columns("CODICE_FISCALE").Value = Dato_SISTER_Codi_Fisc
            ElseIf Dati_In_Aggiornamento = "TITOLARITA" Then
                ' Gets the code from 2000_CODICI_DIRITTI, or the raw title text if nothing
                ' matched.
                ProDATI_Indennita.C1TrueDBGrid3.Columns("CODICE_DIRITTO").Value = Dato_SISTER_Codi_Dirit
            ElseIf Dati_In_Aggiornamento = "QUOTA" Then
                ' Each part of the quota is written only when the caption had a slash.
                If Not String.IsNullOrEmpty(Dato_SISTER_Quot_Nume) Then
                    ProDATI_Indennita.C1TrueDBGrid3.Columns("QUOTA_NUMERATORE").Value = Double.Parse(Dato_SISTER_Quot_Nume)
                End If
                If Not String.IsNullOrEmpty(Dato_SISTER_Quot_Deno) Then
                    ProDATI_Indennita.C1TrueDBGrid3.Columns("QUOTA_DENOMINATORE").Value = Double.Parse(Dato_SISTER_Quot_Deno)
                End If
            End If
            ' These three saves run in this order after every mode. They act on ProDATI_Indennita
            ' through its default form instance, the same one whose grid was written above.
            ProDATI_Indennita.Update_DataBASE()
            ProDATI_Indennita.Update_DataBASE_PARTICELLE()
            ProDATI_Indennita.Update_DataBASE_PROPRIETARI()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ' A StackFrame made with no arguments describes the current method, so the message
            ' names Aggiorna_Dati_Intestato.
            Dim StackFr As Diagnostics.StackFrame = New Diagnostics.StackFrame()
            Dim MtdBs As System.Reflection.MethodBase = StackFr.GetMethod()
            Dim Descrizione As String
            Descrizione = ex.Message & vbCrLf & "(" & Me.Name & " - " & MtdBs.Name & ")"
            MsgBox(Descrizione, MsgBoxStyle.Critical, "RalreNo error information ...")
            ' The error text is also put on the clipboard so the user can paste it elsewhere.
            Clipboard.Clear()
            Clipboard.SetText(Descrizione)
            Exit Sub
        End Try
    End Sub
    ' ------------------------------------------------------------------------
    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
        ' Passes GLOBALE to Aggiorna_Dati_Particella. Button3 to Button9 below each pass the name
        ' of a single field.
        Try
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
            Aggiorna_Dati_Particella("GLOBALE")
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ' Here the frame belongs to this handler, so an error that escapes
            ' Aggiorna_Dati_Particella is reported with Button16_Click as the method name.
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
    ' ------------------------------------------------------------------------
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Try
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
            ' QUALITA mode: the update for that one field.
            Aggiorna_Dati_Particella("QUALITA")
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
    ' ------------------------------------------------------------------------
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Try
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
            ' CLASSE mode, with the same cursor handling and error reporting as the other
            ' handlers.
            Aggiorna_Dati_Particella("CLASSE")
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
    ' ------------------------------------------------------------------------
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Try
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
            ' SUP_ETTARI mode; Button6 and Button7 send the other two area modes.
            Aggiorna_Dati_Particella("SUP_ETTARI")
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
    ' ------------------------------------------------------------------------
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Try
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
            ' SUP_ARE mode.
            Aggiorna_Dati_Particella("SUP_ARE")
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
    ' ------------------------------------------------------------------------
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Try
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
            ' SUP_CENTIARE mode.
            Aggiorna_Dati_Particella("SUP_CENTIARE")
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
    ' ------------------------------------------------------------------------
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Try
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
            ' REDDITO_DOMINICALE_EURO mode; Button9 sends the other income field.
            Aggiorna_Dati_Particella("REDDITO_DOMINICALE_EURO")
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
    ' ------------------------------------------------------------------------
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Try
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
            ' REDDITO_AGRARIO_EURO mode.
            Aggiorna_Dati_Particella("REDDITO_AGRARIO_EURO")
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
    ' ------------------------------------------------------------------------
    Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button17.Click
        Try
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
            ' GLOBALE writes all owner fields at once. Errors inside Aggiorna_Dati_Intestato are
            ' handled there, so this Catch never receives them.
            Aggiorna_Dati_Intestato("GLOBALE")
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
    ' ------------------------------------------------------------------------
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        Try
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
            ' Clicking a caption button writes that caption's fields. Button11 sends DITTA, which
            ' writes the identity fields parsed from its own caption.
            Aggiorna_Dati_Intestato("DITTA")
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
    ' ------------------------------------------------------------------------
    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        Try
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
            ' Writes only the fiscal code, yet all four captions must be loaded or the update is
            ' refused.
            Aggiorna_Dati_Intestato("CODICE_FISCALE")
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
    ' ------------------------------------------------------------------------
    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        Try
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
            ' Writes only CODICE_DIRITTO, after the title lookup.
            Aggiorna_Dati_Intestato("TITOLARITA")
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
    ' ------------------------------------------------------------------------
    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        Try
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
            ' Writes only the quota numerator and denominator, and only the parts found around a
            ' slash.
            Aggiorna_Dati_Intestato("QUOTA")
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
    ' ------------------------------------------------------------------------
    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged
    End Sub
    ' ------------------------------------------------------------------------
    Private Sub Button18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button18.Click
        Try
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
            ' Moves C1TrueDBGrid1 to its next row and then runs Ricerca_PC_Indennita, in that
            ' order.
            C1TrueDBGrid1.MoveNext()
            Ricerca_PC_Indennita()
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
    ' ------------------------------------------------------------------------
    Private Sub Button19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button19.Click
        Try
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
            Dim Split_Array() As String
            ' Split with a string delimiter cuts on the whole " - " sequence, so a hyphen without
            ' spaces stays inside a part. Example: "A - B - C - 1/3" gives four parts, and
            ' Button14 shows "1/3".
            Split_Array = Split(Me.ComboBox2.Text, " - ")
            ' Four or more parts pass this check, and four are read. Text with fewer parts leaves
            ' the captions as they are, and parts beyond the fourth are ignored.
            If Split_Array.Count - 1 > 2 Then
                Me.Button11.Text = Split_Array(0)
                Me.Button12.Text = Split_Array(1)
                Me.Button13.Text = Split_Array(2)
                Me.Button14.Text = Split_Array(3)
            End If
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
End Class
