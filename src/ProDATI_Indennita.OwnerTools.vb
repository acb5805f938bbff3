' Event handlers for the indemnity form's grids and menu commands. C1TrueDBGrid1 picks the current
' row, and C1TrueDBGrid2, C1TrueDBGrid3 and C1TrueDBGrid4 show the data tied to it. Edits and
' deletions are saved through the Update_DataBASE_* methods, and the grids are reloaded through
' Aggiorna_Particelle_Intestati_Indirizzi or Aggiorna_Indirizzi. Two menu commands seed empty
' tables with INSERT ... SELECT: the plots table from ZALDENIX_LISTA_PROGETTO, then the owners
' table from the plots table, so plots must be seeded first. Another command builds a shared
' ID_DITTA for each owner group and renumbers it as DITTAnnnnn. Every handler catches its own
' exceptions, shows the message with the form and handler name, and copies it to the clipboard.
Imports System.Reflection
Imports System.Data
Imports System.Data.OleDb

Partial Public Class ProDATI_Indennita
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Toggles the address panel and splits the container height between the two panels. A checked
    ''' box gives 3/5 and 2/5, so a 500 pixel container gives 300 and 200. An unchecked box gives
    ''' 4/5 and 1/5, which is 400 and 100. The division is floating point and the result is rounded
    ''' to an integer height, so 501 pixels gives 300.6, stored as 301. The addresses are reloaded
    ''' in both cases.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged

        Try

            If CheckBox1.Checked = True Then

                'permette la visualizzazione della griglia con gli indirizzi delle intestazioni
                C1SplitterPanel4.Enabled = True

                'modifica le altezze dei pannelli della griglia con gli indirizzi delle intestazioni
                C1SplitterPanel3.Height = C1SplitContainer3.Height / 5 * 3
                C1SplitterPanel4.Height = C1SplitContainer3.Height / 5 * 2

            Else

                'nasconde la visualizzazione della griglia con gli indirizzi delle intestazioni
                C1SplitterPanel4.Enabled = False

                'modifica le altezze dei pannelli della griglia con gli indirizzi delle intestazioni
                C1SplitterPanel3.Height = C1SplitContainer3.Height / 5 * 4
                C1SplitterPanel4.Height = C1SplitContainer3.Height / 5 * 1

            End If

            'ricarico le griglie
            Aggiorna_Indirizzi()


        Catch ex As Exception

            Me.Cursor = Cursors.Default
            ' A parameterless StackFrame describes the method that creates it, so the message
            ' names this handler. The text goes on the clipboard so the user can paste it; it is
            ' never empty, because it always contains the parentheses.
            Dim sf As New StackFrame
            Dim currentMethodName = sf.GetMethod
            Dim mystring As String = ex.Message & vbCrLf & "(" & Me.Name & " - " & currentMethodName.Name & ")"
            MsgBox(mystring, MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "RalreNo error information ...")

            Clipboard.Clear()
            Clipboard.SetText(mystring)

        End Try

    End Sub 'OK

    ''' <summary>
    ''' Runs in two phases. First, for each row of C1TrueDBGrid1, it builds one composite key from
    ''' that row's owners and writes it to every owner's ID_DITTA. Then it reads all non-empty
    ''' ID_DITTA values in sorted order and replaces each distinct key with a sequential DITTA
    ''' number. Numbering restarts from 10000 on every run.
    ''' </summary>
    Private Sub InsIDDittaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InsIDDittaToolStripMenuItem.Click

        Try

            Dim DialogWin As DialogResult

            DialogWin = MessageBox.Show("Si vuole avviare la procedura di inseririmento dell'identificativo Ditta ?", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

            ' This notice appears whichever button was pressed in the question above; only the
            ' answer decides whether anything runs.
            MsgBox("Attenzione, la procedura di creazione dell'ID Ditta richiede la corretta presenza del Codice Fiscale, inoltre verrà elaborato il relativo diritto con le quote ...", MsgBoxStyle.Information, "Zaldenix Info")

            If DialogWin = Windows.Forms.DialogResult.Yes Then

                ' Lets pending window messages run so the closed dialogs are repainted before the
                ' long loop blocks the UI thread.
                Application.DoEvents()

                Me.Cursor = Cursors.WaitCursor

                'ricerco gli intestai
                Dim NRow As Integer = C1TrueDBGrid1.Splits(0).Rows.Count
                Dim Ciclo As Integer = 0

                While Ciclo <> NRow

                    ' Selecting the row and reloading must happen together. The inner loops rely
                    ' on C1TrueDBGrid3 then holding the owner rows of this row.
                    C1TrueDBGrid1.Row = Ciclo 'INTESTATI

                    Aggiorna_Particelle_Intestati_Indirizzi()

                    'ricerco i proprietari del determinato intestato
                    Dim NRowPROP As Integer = C1TrueDBGrid3.Splits(0).Rows.Count
                    Dim Ciclo1 As Integer = 0
                    ' Starts as Nothing for each row, so keys never carry over from one row to the
                    ' next.
                    Dim stID_DITTA As String = Nothing

                    While Ciclo1 <> NRowPROP

                        C1TrueDBGrid3.Row = Ciclo1 'PROPRIETARI

                        ' A DBNull cell converts to an empty string with ToString, so owners with
                        ' no fiscal code are left out of the key. Each included owner adds fiscal
                        ' code, right code, numerator and denominator in grid order. For example,
                        ' owners AAA/1/1/2 and BBB/1/1/2 give "AAA112BBB112".
                        If String.IsNullOrEmpty(C1TrueDBGrid3.Columns("CODICE_FISCALE").Value.ToString) = False Then
                            stID_DITTA = stID_DITTA & C1TrueDBGrid3.Columns("CODICE_FISCALE").Value.ToString & C1TrueDBGrid3.Columns("CODICE_DIRITTO").Value.ToString & C1TrueDBGrid3.Columns("QUOTA_NUMERATORE").Value.ToString & C1TrueDBGrid3.Columns("QUOTA_DENOMINATORE").Value.ToString
                        End If

                        Ciclo1 = Ciclo1 + 1

                    End While

                    'reimposto il puntamento al primo proprietario
                    Ciclo1 = 0
                    ' The second pass writes the same key into every owner row of this row,
                    ' including rows with no fiscal code, so they all share one group.
                    While Ciclo1 <> NRowPROP
                        C1TrueDBGrid3.Row = Ciclo1
                        C1TrueDBGrid3.Columns("ID_DITTA").Value = stID_DITTA
                        Ciclo1 = Ciclo1 + 1
                    End While

                    ' Saves the changed ID_DITTA values of this row's owners before the next row
                    ' reloads the grid.
                    Update_DataBASE_PROPRIETARI()

                    Ciclo = Ciclo + 1

                End While


                'aggiorno in maniera incrementale l'ID_DITTA degli intestati
                Dim st As String
                Dim Ciclo9 As Integer
                Dim incremento As Integer

                'lettura da DataBASE per mandare in ordine tutte le particelle in maniera tale da far scorrere in sequenza gli intestati con diritto
                incremento = 10000
                ' Sorting by ID_DITTA puts equal keys next to each other. A single pass that
                ' watches for a change in key can then give equal ownership combinations the same
                ' number, even across different rows.
                st = "Select * FROM ZALDENIX_DATI_PROPRIETARI WHERE (((ZALDENIX_DATI_PROPRIETARI.ID_DITTA)<>'')) ORDER BY ZALDENIX_DATI_PROPRIETARI.ID_DITTA; "
                ' The Try/Finally closes the connection even when Fill or Update fails; the
                ' exception then reaches the outer handler.
                Dim ol8 As New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn) : ol8.Open()
                Try
                    Dim ds8 As New DataSet
                    Dim da8 As New OleDbDataAdapter(st, ol8)
                    ' The command builder derives the UPDATE used by da8.Update from this
                    ' single-table SELECT.
                    Dim cb8 As New OleDbCommandBuilder(da8)
                    da8.Fill(ds8, "TMP_TABLE")
                    'eseguo l'aggiornamento se solo esiste almeno una record
                    If (ds8.Tables("TMP_TABLE").Rows.Count - 1) <> -1 Then

                        st = Nothing
                        'memorizzo il primo valore
                        st = ds8.Tables("TMP_TABLE").Rows(0)("ID_DITTA").ToString

                        Ciclo9 = 0
                        While Ciclo9 <> ds8.Tables("TMP_TABLE").Rows.Count
                            ' VB evaluates this as (st = key) = False, so the counter rises only
                            ' when the sorted key differs from the one before. For keys X, X, Y
                            ' the rows get DITTA10000, DITTA10000, DITTA10001.
                            If st = ds8.Tables("TMP_TABLE").Rows(Ciclo9)("ID_DITTA").ToString = False Then

                                'il codice della particella è cambiato
                                incremento = incremento + 1

                            End If
                            ' The original key is kept before the next line overwrites the cell;
                            ' comparing after the overwrite would compare DITTA strings instead of
                            ' keys.
                            st = ds8.Tables("TMP_TABLE").Rows(Ciclo9)("ID_DITTA").ToString

                            ds8.Tables("TMP_TABLE").Rows(Ciclo9)("ID_DITTA") = "DITTA" & incremento.ToString

                            ' Sends the change for this row straight away, so rows already handled
                            ' stay saved if a later row fails.
                            da8.Update(ds8, "TMP_TABLE")
                            Ciclo9 = Ciclo9 + 1

                        End While

                    End If

                Finally
                    'chiudo la connessione
                    ol8.Close()
                End Try

                Me.Cursor = Cursors.Default
                MsgBox("Aggiornamento dati eseguito ...", MsgBoxStyle.Information, "Zaldenix Info")
            End If

        Catch ex As Exception

            Me.Cursor = Cursors.Default
            Dim sf As New StackFrame
            Dim currentMethodName = sf.GetMethod
            Dim mystring As String = ex.Message & vbCrLf & "(" & Me.Name & " - " & currentMethodName.Name & ")"
            MsgBox(mystring, MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "RalreNo error information ...")

            Clipboard.Clear()
            Clipboard.SetText(mystring)

        End Try

    End Sub 'OK

    ''' <summary>
    ''' F4 and F3 step C1TrueDBGrid1 forward or back. Pending edits are saved first, because the
    ''' reload after the move rebinds the grids. Alt is excluded so Alt+F4 keeps its usual meaning.
    ''' </summary>
    Private Sub C1TrueDBGrid2_KeyDown(sender As Object, e As KeyEventArgs) Handles C1TrueDBGrid2.KeyDown

        Try

            If e.Alt = False And e.KeyCode = Keys.F4 Then
                'Next
                Me.Cursor = Cursors.WaitCursor

                'esegue l'aggiornamento della tavola in oggetto di tutte le modifiche effettuate
                Update_DataBASE_PARTICELLE()
                C1TrueDBGrid1.MoveNext()
                Aggiorna_Particelle_Intestati_Indirizzi()

                Me.Cursor = Cursors.Default
            End If

            If e.Alt = False And e.KeyCode = Keys.F3 Then
                'Previous
                Me.Cursor = Cursors.WaitCursor

                'esegue l'aggiornamento della tavola in oggetto di tutte le modifiche effettuate
                Update_DataBASE_PARTICELLE()
                C1TrueDBGrid1.MovePrevious()
                Aggiorna_Particelle_Intestati_Indirizzi()

                Me.Cursor = Cursors.Default
            End If

        Catch ex As Exception

            Me.Cursor = Cursors.Default
            Dim sf As New StackFrame
            Dim currentMethodName = sf.GetMethod
            Dim mystring As String = ex.Message & vbCrLf & "(" & Me.Name & " - " & currentMethodName.Name & ")"
            MsgBox(mystring, MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "RalreNo error information ...")

            Clipboard.Clear()
            Clipboard.SetText(mystring)

        End Try

    End Sub 'OK

    Private Sub C1SplitterPanel2_Click(sender As Object, e As EventArgs) Handles C1SplitterPanel2.Click


    End Sub

    ''' <summary>
    ''' Any cell edit in the owners grid marks pending changes by enabling the save button.
    ''' </summary>
    Private Sub C1TrueDBGrid3_BeforeColUpdate(sender As Object, e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles C1TrueDBGrid3.BeforeColUpdate

        Try

            'abilitazione del tasto
            SaveDBbutton.Enabled = True

        Catch ex As Exception

            Me.Cursor = Cursors.Default
            Dim sf As New StackFrame
            Dim currentMethodName = sf.GetMethod
            Dim mystring As String = ex.Message & vbCrLf & "(" & Me.Name & " - " & currentMethodName.Name & ")"
            MsgBox(mystring, MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "RalreNo error information ...")

            Clipboard.Clear()
            Clipboard.SetText(mystring)

        End Try


    End Sub 'OK

    ''' <summary>
    ''' F8 deletes the current owner after a confirmation whose default button is No, then saves the
    ''' owners table. Shift+F11 and Shift+F12 pass the same sender and key arguments to the menu
    ''' handlers.
    ''' </summary>
    Private Sub C1TrueDBGrid3_KeyDown(sender As Object, e As KeyEventArgs) Handles C1TrueDBGrid3.KeyDown

        Try

            'aggiorna le finestre
            Application.DoEvents()

            If e.Alt = False And e.KeyCode = Keys.F8 Then

                'verifica se è presente almeno un record
                If (BindingSource3.Count - 1) = -1 Then
                    Exit Sub
                End If

                Dim DialogWin As DialogResult
                ' Displays the MessageBox.
                DialogWin = MessageBox.Show("Do you want to delete the current record ?", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

                If DialogWin = Windows.Forms.DialogResult.Yes Then

                    ' EndEdit after RemoveCurrent commits the removal to the data source before it
                    ' is saved to the database.
                    BindingSource3.RemoveCurrent()
                    BindingSource3.EndEdit()

                    'esegue l'aggiornamento della tavola ZALDENIX_DATI_PROPRIETARI di tutte le modifiche effettuate
                    Update_DataBASE_PROPRIETARI()

                End If

                ' The grids are reloaded whether or not the deletion was confirmed.
                Aggiorna_Particelle_Intestati_Indirizzi()

            End If

            'CreaIntestato
            If e.Shift = True And e.KeyCode = Keys.F11 Then CreaIntestatoToolStripMenuItem_Click(sender, e)

            'CreaIndirizzoIntestato
            If e.Shift = True And e.KeyCode = Keys.F12 Then CreaIndirizzoIntestatoToolStripMenuItem_Click(sender, e)

        Catch ex As Exception

            Me.Cursor = Cursors.Default
            Dim sf As New StackFrame
            Dim currentMethodName = sf.GetMethod
            Dim mystring As String = ex.Message & vbCrLf & "(" & Me.Name & " - " & currentMethodName.Name & ")"
            MsgBox(mystring, MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "RalreNo error information ...")

            Clipboard.Clear()
            Clipboard.SetText(mystring)

        End Try

    End Sub

    ''' <summary>
    ''' Runs on key release, after the grid has handled the key and moved its current row, so the
    ''' addresses reloaded here belong to the newly selected owner.
    ''' </summary>
    Private Sub C1TrueDBGrid3_KeyUp(sender As Object, e As KeyEventArgs) Handles C1TrueDBGrid3.KeyUp

        Try

            If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up Or e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.PageDown Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then

                Aggiorna_Indirizzi()

            End If

        Catch ex As Exception

            Me.Cursor = Cursors.Default
            Dim sf As New StackFrame
            Dim currentMethodName = sf.GetMethod
            Dim mystring As String = ex.Message & vbCrLf & "(" & Me.Name & " - " & currentMethodName.Name & ")"
            MsgBox(mystring, MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "RalreNo error information ...")

            Clipboard.Clear()
            Clipboard.SetText(mystring)

        End Try

    End Sub 'OK

    ''' <summary>
    ''' Clicking a row also reloads the addresses, so the address grid follows the owner selected
    ''' with the mouse.
    ''' </summary>
    Private Sub C1TrueDBGrid3_MouseClick(sender As Object, e As MouseEventArgs) Handles C1TrueDBGrid3.MouseClick

        Try

            Aggiorna_Indirizzi()

        Catch ex As Exception

            Me.Cursor = Cursors.Default
            Dim sf As New StackFrame
            Dim currentMethodName = sf.GetMethod
            Dim mystring As String = ex.Message & vbCrLf & "(" & Me.Name & " - " & currentMethodName.Name & ")"
            MsgBox(mystring, MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "RalreNo error information ...")

            Clipboard.Clear()
            Clipboard.SetText(mystring)

        End Try


    End Sub 'OK

    ''' <summary>
    ''' Works like the owners grid handler: any address edit enables the save button.
    ''' </summary>
    Private Sub C1TrueDBGrid4_BeforeColUpdate(sender As Object, e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles C1TrueDBGrid4.BeforeColUpdate

        Try

            'abilitazione del tasto
            SaveDBbutton.Enabled = True

        Catch ex As Exception

            Me.Cursor = Cursors.Default
            Dim sf As New StackFrame
            Dim currentMethodName = sf.GetMethod
            Dim mystring As String = ex.Message & vbCrLf & "(" & Me.Name & " - " & currentMethodName.Name & ")"
            MsgBox(mystring, MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "RalreNo error information ...")

            Clipboard.Clear()
            Clipboard.SetText(mystring)

        End Try


    End Sub 'OK

    ''' <summary>
    ''' Seeds ZALDENIX_DATI_PARTICELLE from ZALDENIX_LISTA_PROGETTO, but only when the plots table
    ''' has no rows; otherwise it warns and stops. The project row's ID becomes
    ''' IDENTIFICATIVO_IMMOBILE, which later links owners to plots.
    ''' </summary>
    Private Sub InizializzazioneParticelleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InizializzazioneParticelleToolStripMenuItem.Click

        Try

            'ricerco il valore del progetto corrente 
            Dim st As String
            st = "Select * From ZALDENIX_DATI_PARTICELLE "
            Dim ol As New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn) : ol.Open()
            Dim ds As New DataSet
            Dim da As New OleDbDataAdapter(st, ol)
            da.Fill(ds, "TMP_TABLE")

            'verifica se la tavola è vuota
            If (ds.Tables("TMP_TABLE").Rows.Count - 1) <> -1 Then
                ol.Close()
                MsgBox("Inizializzazione possibile solo con base dati vuota ...", MsgBoxStyle.Exclamation, "Zaldenix Info")
                Exit Sub
            End If

            'chiudo la connessione
            ol.Close()

            'aggiorna le finestre
            Application.DoEvents()

            Me.Cursor = Cursors.WaitCursor

            'inizializza la tavola
            st = "INSERT INTO ZALDENIX_DATI_PARTICELLE ( " &
                 "CODICE_AMMINISTRATIVO, " &
                 "SEZIONE, " &
                 "FOGLIO, " &
                 "NUMERO, " &
                 "IDENTIFICATIVO_IMMOBILE, " &
                 "REDDITO_DOMINICALE_EURO, " &
                 "REDDITO_AGRARIO_EURO, " &
                 "OCCUPARE_LUNGHEZZA, " &
                 "OCCUPARE_LARGHEZZA, " &
                 "OCCUPARE_SUPERFICIE, " &
                 "OCCUPARE_INDENNITAEUROMQ, " &
                 " OCCUPARE_INDENNITA, " &
                 "OCCUPARE_MAGGIORAZIONIPERC, " &
                 "OCCUPARE_TOTINDENNITA, " &
                 "ASSERVIRE_LUNGHEZZA, " &
                 "ASSERVIRE_LARGHEZZA, " &
                 "ASSERVIRE_SUPERFICIE, " &
                 " ASSERVIRE_INDENNITAEUROMQ, " &
                 "ASSERVIRE_INDENNITA, " &
                 "ASSERVIRE_MAGGIORAZIONIPERC, " &
                 "ASSERVIRE_TOTINDENNITA, " &
                 "ESPROPRIARE_LUNGHEZZA, " &
                 " ESPROPRIARE_LARGHEZZA, " &
                 "ESPROPRIARE_SUPERFICIE, " &
                 "ESPROPRIARE_INDENNITAEUROMQ, " &
                 "ESPROPRIARE_INDENNITA, " &
                 "ESPROPRIARE_MAGGIORAZIONIPERC, " &
                 " ESPROPRIARE_TOTINDENNITA, " &
                 "IND_EXTRA1_LUNGHEZZA, " &
                 "IND_EXTRA1_LARGHEZZA, " &
                 "IND_EXTRA1_SUPERFICIE, " &
                 "IND_EXTRA1_INDENNITAEUROMQ, " &
                 "IND_EXTRA1_INDENNITA, " &
                 " IND_EXTRA1_MAGGIORAZIONIPERC, " &
                 "IND_EXTRA1_TOTINDENNITA, " &
                 "IND_EXTRA2_LUNGHEZZA, " &
                 "IND_EXTRA2_LARGHEZZA, " &
                 "IND_EXTRA2_SUPERFICIE, " &
                 " IND_EXTRA2_INDENNITAEUROMQ, " &
                 "IND_EXTRA2_INDENNITA, " &
                 "IND_EXTRA2_MAGGIORAZIONIPERC, " &
                 "IND_EXTRA2_TOTINDENNITA, " &
                 "IND_EXTRA3_LUNGHEZZA, " &
                 "IND_EXTRA3_LARGHEZZA, " &
                 " IND_EXTRA3_SUPERFICIE, " &
                 "IND_EXTRA3_INDENNITAEUROMQ, " &
                 "IND_EXTRA3_INDENNITA, " &
                 "IND_EXTRA3_MAGGIORAZIONIPERC, " &
                 "IND_EXTRA3_TOTINDENNITA, " &
                 "INDENNITA_SUPPLEMENTARE )  " &
                 "SELECT ZALDENIX_LISTA_PROGETTO.CODICE_AMMINISTRATIVO, " &
                 "ZALDENIX_LISTA_PROGETTO.SEZIONE, " &
                 "ZALDENIX_LISTA_PROGETTO.FOGLIO, " &
                 "ZALDENIX_LISTA_PROGETTO.NUMERO, " &
                 " ZALDENIX_LISTA_PROGETTO.ID, " &
                 "0 AS Espr1, " &
                 "0 AS Espr2, " &
                 "0 AS Espr3, " &
                 "0 AS Espr4, " &
                 "0 AS Espr5, " &
                 "0 AS Espr6, " &
                 "0 AS Espr7, " &
                 "0 AS Espr8, " &
                 "0 AS Espr9, " &
                 "0 AS Espr10, " &
                 "0 AS Espr11, " &
                 " 0 AS Espr12, " &
                 "0 AS Espr13, " &
                 "0 AS Espr14, " &
                 "0 AS Espr15, " &
                 "0 AS Espr16, " &
                 "0 AS Espr17, " &
                 "0 AS Espr18, " &
                 "0 AS Espr19, " &
                 "0 AS Espr20, " &
                 "0 AS Espr21, " &
                 "0 AS Espr22, " &
                 "0 AS Espr23, " &
                 " 0 AS Espr24, " &
                 "0 AS Espr25, " &
                 "0 AS Espr26, " &
                 "0 AS Espr27, " &
                 "0 AS Espr28, " &
                 "0 AS Espr29, " &
                 "0 AS Espr30, " &
                 "0 AS Espr31, " &
                 "0 AS Espr32, " &
                 "0 AS Espr33, " &
                 "0 AS Espr34, " &
                 "0 AS Espr35, " &
                 " 0 AS Espr36, " &
                 "0 AS Espr37, " &
                 "0 AS Espr38, " &
                 "0 AS Espr39, " &
                 "0 AS Espr40, " &
                 "0 AS Espr41, " &
                 "0 AS Espr42, " &
                 "0 AS Espr43, " &
                 "0 AS Espr44, " &
                 "0 AS Espr45 " &
                 "FROM  ZALDENIX_LISTA_PROGETTO LEFT JOIN ZALDENIX_DATI_PARTICELLE ON " &
                 "(ZALDENIX_LISTA_PROGETTO.NUMERO = ZALDENIX_DATI_PARTICELLE.NUMERO) AND " &
                 "(ZALDENIX_LISTA_PROGETTO.FOGLIO = ZALDENIX_DATI_PARTICELLE.FOGLIO)  AND " &
                 "(ZALDENIX_LISTA_PROGETTO.SEZIONE = ZALDENIX_DATI_PARTICELLE.SEZIONE) AND " &
                 "(ZALDENIX_LISTA_PROGETTO.CODICE_AMMINISTRATIVO = ZALDENIX_DATI_PARTICELLE.CODICE_AMMINISTRATIVO); "

            'apro la connessione
            Dim ol1 As New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn) : ol1.Open()

            Dim ocmd1 As New OleDb.OleDbCommand

            'eseguo l'aggiornamento del campo che deriva dal singolo record
            ocmd1 = New OleDb.OleDbCommand(st, ol1)
            ' ExecuteNonQuery runs the whole INSERT ... SELECT as one statement on the database
            ' side.
            ocmd1.ExecuteNonQuery()

            'chiudo la connessione
            ol1.Close()

            'correggo il valore nullo del campo sezione
            st = "UPDATE ZALDENIX_DATI_PARTICELLE SET " &
                 "ZALDENIX_DATI_PARTICELLE.SEZIONE = '' " &
                 "WHERE (((ZALDENIX_DATI_PARTICELLE.SEZIONE) Is Null));"

            'apro la connessione
            Dim ol2 As New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn) : ol2.Open()

            Dim ocmd2 As New OleDb.OleDbCommand

            'eseguo l'aggiornamento del campo che deriva dal singolo record
            ocmd2 = New OleDb.OleDbCommand(st, ol2)
            ocmd2.ExecuteNonQuery()

            'chiudo la connessione
            ol2.Close()

            ' Reloads the grids so the new plots appear before the success message.
            Aggiorna_Particelle_Intestati_Indirizzi()

            MsgBox("Inizializzazione conclusa con successo ...", MsgBoxStyle.Information, "Zaldenix Info")

            Me.Cursor = Cursors.Default

        Catch ex As Exception

            Me.Cursor = Cursors.Default
            Dim sf As New StackFrame
            Dim currentMethodName = sf.GetMethod
            Dim mystring As String = ex.Message & vbCrLf & "(" & Me.Name & " - " & currentMethodName.Name & ")"
            MsgBox(mystring, MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "RalreNo error information ...")

            Clipboard.Clear()
            Clipboard.SetText(mystring)

        End Try

    End Sub 'OK

    ''' <summary>
    ''' Creates one placeholder owner named 'ZALDENIX NUOVO INTESTATO' per plot, with all six surcharge
    ''' percentages at 0. It runs only when the owners table is empty.
    ''' </summary>
    Private Sub InizializzazioneIntestatiToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InizializzazioneIntestatiToolStripMenuItem.Click

        ' Reads ZALDENIX_DATI_PARTICELLE, so the plots must be seeded first. With no plots the
        ' INSERT adds nothing, but the success message is still shown.
        Try

            'ricerco il valore del progetto corrente 
            Dim st As String
            st = "Select * From ZALDENIX_DATI_PROPRIETARI "
            Dim ol As New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn) : ol.Open()
            Dim ds As New DataSet
            Dim da As New OleDbDataAdapter(st, ol)
            da.Fill(ds, "TMP_TABLE")

            'verifica se la tavola è vuota
            If (ds.Tables("TMP_TABLE").Rows.Count - 1) <> -1 Then
                ol.Close()
                MsgBox("Inizializzazione possibile solo con base dati vuota ...", MsgBoxStyle.Exclamation, "Zaldenix Info")
                Exit Sub
            End If

            'chiudo la connessione
            ol.Close()

            'aggiorna le finestre
            Application.DoEvents()

            Me.Cursor = Cursors.WaitCursor

            'inizializza la tavola
            st = "INSERT INTO ZALDENIX_DATI_PROPRIETARI ( " &
                 "IDENTIFICATIVO_IMMOBILE, " &
                 "COGNOME_RAGIONESOCIALE, " &
                 "OCCUPARE_MAGGIORAZIONIPERC, " &
                 "ASSERVIRE_MAGGIORAZIONIPERC, " &
                 "ESPROPRIARE_MAGGIORAZIONIPERC, " &
                 "IND_EXTRA1_MAGGIORAZIONIPERC, " &
                 "IND_EXTRA2_MAGGIORAZIONIPERC, " &
                 "IND_EXTRA3_MAGGIORAZIONIPERC )  " &
                 "SELECT ZALDENIX_DATI_PARTICELLE.IDENTIFICATIVO_IMMOBILE, " &
                 "'ZALDENIX NUOVO INTESTATO' AS Espr1, " &
                 "0 AS Espr2, " &
                 "0 AS Espr3, " &
                 "0 AS Espr4, " &
                 "0 AS Espr5, " &
                 "0 AS Espr6, " &
                 "0 AS Espr7  " &
                 "FROM ZALDENIX_DATI_PARTICELLE LEFT JOIN ZALDENIX_DATI_PROPRIETARI ON " &
                 "ZALDENIX_DATI_PARTICELLE.IDENTIFICATIVO_IMMOBILE = ZALDENIX_DATI_PROPRIETARI.IDENTIFICATIVO_IMMOBILE; "

            'apro la connessione
            Dim ol1 As New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn) : ol1.Open()
            ' The Try/Finally closes the connection even if the INSERT fails, before the outer
            ' handler reports the error.
            Try

                Dim ocmd1 As New OleDb.OleDbCommand

                'eseguo l'aggiornamento del campo che deriva dal singolo record
                ocmd1 = New OleDb.OleDbCommand(st, ol1)
                ocmd1.ExecuteNonQuery()

            Finally
                'chiudo la connessione
                ol1.Close()
            End Try

            Aggiorna_Particelle_Intestati_Indirizzi()

            MsgBox("Inizializzazione conclusa con successo ...", MsgBoxStyle.Information, "Zaldenix Info")

            Me.Cursor = Cursors.Default

        Catch ex As Exception

            Me.Cursor = Cursors.Default
            Dim sf As New StackFrame
            Dim currentMethodName = sf.GetMethod
            Dim mystring As String = ex.Message & vbCrLf & "(" & Me.Name & " - " & currentMethodName.Name & ")"
            MsgBox(mystring, MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "RalreNo error information ...")

            Clipboard.Clear()
            Clipboard.SetText(mystring)

        End Try

    End Sub 'OK

    ''' <summary>
    ''' F8 on the address grid deletes the current address after a confirmation whose default button
    ''' is No, then saves the address table. The grids are reloaded whether or not the deletion was
    ''' confirmed.
    ''' </summary>
    Private Sub C1TrueDBGrid4_KeyDown(sender As Object, e As KeyEventArgs) Handles C1TrueDBGrid4.KeyDown

        Try

            'aggiorna le finestre
            Application.DoEvents()

            If e.Alt = False And e.KeyCode = Keys.F8 Then

                'verifica se è presente almeno un record
                If (BindingSource4.Count - 1) = -1 Then
                    Exit Sub
                End If

                Dim DialogWin As DialogResult
                ' Displays the MessageBox.
                DialogWin = MessageBox.Show("Do you want to delete the current record ?", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

                If DialogWin = Windows.Forms.DialogResult.Yes Then

                    ' Removing and then ending the edit commits the deletion to the binding source
                    ' before Update_DataBASE_INDIRIZZI sends it to the database.
                    BindingSource4.RemoveCurrent()
                    BindingSource4.EndEdit()

                    'esegue l'aggiornamento della tavola ZALDENIX_DATI_PROPRIETARI_INDIRIZZI di tutte le modifiche effettuate
                    Update_DataBASE_INDIRIZZI()

                End If

                Aggiorna_Particelle_Intestati_Indirizzi()

            End If

        Catch ex As Exception

            Me.Cursor = Cursors.Default
            Dim sf As New StackFrame
            Dim currentMethodName = sf.GetMethod
            Dim mystring As String = ex.Message & vbCrLf & "(" & Me.Name & " - " & currentMethodName.Name & ")"
            MsgBox(mystring, MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "RalreNo error information ...")

            Clipboard.Clear()
            Clipboard.SetText(mystring)

        End Try

    End Sub

End Class
