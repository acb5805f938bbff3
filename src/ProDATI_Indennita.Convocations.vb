' Menu handlers on the indemnity form that bulk-edit the project database and recompute
' indemnities in the parcel grid. Three handlers build an UPDATE with no WHERE clause, run it on a
' connection opened from My.Settings.TORMEDOR_PRJ_strConn, close it and report success. The fourth
' walks every row of C1TrueDBGrid1 and calls Aggiorna_Particelle_Intestati_Indirizzi for each one.
' It looks up the row's quality code in 2000_CODICI_QUALITA, rewrites six indemnity groups in
' C1TrueDBGrid2, and calls SaveDBbutton_Click before moving to the next row. All four first ask a
' Yes/No question with No as default, and on any exception they restore the cursor, show the
' message and copy it to the clipboard.
Imports System
Imports System.Math
Imports System.Data
Imports System.Data.OleDb
Imports C1.Win.C1TrueDBGrid
Imports System.Windows.Forms


Partial Public Class ProDATI_Indennita
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Has an empty body, so a click on the second grid does nothing beyond the event hookup.
    ''' </summary>
    Private Sub C1TrueDBGrid2_Click(sender As Object, e As EventArgs) Handles C1TrueDBGrid2.Click

    End Sub

    ''' <summary>
    ''' This resets INVIO_DOC_1 to 0 on every row of ZALDENIX_DATI_PROPRIETARI.
    ''' </summary>
    Private Sub CancellaFlagInvioDocToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CancellaFlagInvioDocToolStripMenuItem.Click
        Try

            ' Button2 makes No the default answer, so pressing Enter by reflex leaves every flag
            ' as it is.
            If MessageBox.Show("Si vuole cancellare tutti i flag di invio doc. ?", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                ' Lets pending window messages run so the form repaints once the dialog closes,
                ' before the update holds the UI thread.
                Application.DoEvents()

                Cursor = System.Windows.Forms.Cursors.WaitCursor


                Dim sql As String

                'sql
                sql = "UPDATE ZALDENIX_DATI_PROPRIETARI SET ZALDENIX_DATI_PROPRIETARI.INVIO_DOC_1 = 0;"

                Dim conn As OleDbConnection

                ' Each handler builds its own connection from the project connection string rather
                ' than sharing one kept by the form.
                conn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)

                conn.Open()

                Dim cmd As New OleDbCommand(sql, conn)

                'execute the SQL command
                cmd.ExecuteNonQuery()

                ' The cursor and the success message below are reached only if the update did not
                ' throw.
                conn.Close()

                Cursor = System.Windows.Forms.Cursors.Default

                MsgBox("Aggiornamento dati eseguito ...", vbInformation, "Zaldenix Info")

            End If

        Catch ex As Exception
            ' The cursor is reset first so the error box is not shown under a wait cursor.
            Cursor = System.Windows.Forms.Cursors.Default
            ' A StackFrame built here describes the method it is created in, so currentMethodName
            ' is this handler's name. The message then ends with the form's Name and that handler
            ' name in brackets.
            Dim sf As New StackFrame
            Dim currentMethodName As String = sf.GetMethod.Name
            Dim s As String = ex.Message & vbCrLf & "(" & Name & " - " & currentMethodName & ")"
            MsgBox(s, MsgBoxStyle.Critical, "RalreNo error information ...")
            ' The clipboard is cleared and then filled with the same text as the box, so the error
            ' can be pasted elsewhere.
            Clipboard.Clear()
            Clipboard.SetText(s)

        End Try

    End Sub

    ''' <summary>
    ''' Clears six fields on every parcel row, running one UPDATE per column, each on its own fresh
    ''' connection. Nothing wraps the six statements in a transaction, so columns cleared before an
    ''' exception stay cleared and later ones keep their values.
    ''' </summary>
    Private Sub CancellaConvocazioniToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CancellaConvocazioniToolStripMenuItem.Click
        Try

            If MessageBox.Show("Si vuole cancellare tutti i dati delle convocazioni ?", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                Application.DoEvents()

                Cursor = System.Windows.Forms.Cursors.WaitCursor


                Dim sql As String

                'sql
                sql = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.DATA_CONVOCAZIONE = NULL "

                Dim conn As OleDbConnection

                conn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)

                conn.Open()

                Dim cmd As New OleDbCommand(sql, conn)

                'execute the SQL command
                cmd.ExecuteNonQuery()

                conn.Close()

                'sql
                sql = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.ORA_CONVOCAZIONE = NULL "

                ' conn and cmd are reassigned for each statement. The previous connection was
                ' closed just before.
                conn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)

                conn.Open()

                cmd = New OleDbCommand(sql, conn)

                'execute the SQL command
                cmd.ExecuteNonQuery()

                conn.Close()

                'sql
                sql = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.TECNICO_CONVOCAZIONE = NULL "

                conn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)

                conn.Open()

                cmd = New OleDbCommand(sql, conn)

                'execute the SQL command
                cmd.ExecuteNonQuery()

                conn.Close()

                'sql
                sql = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.DESCRIZIONE = NULL "

                conn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)

                conn.Open()

                cmd = New OleDbCommand(sql, conn)

                'execute the SQL command
                cmd.ExecuteNonQuery()

                conn.Close()

                'sql
                sql = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.ESTRATTO_MAPPA_X = NULL "

                conn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)

                conn.Open()

                cmd = New OleDbCommand(sql, conn)

                'execute the SQL command
                cmd.ExecuteNonQuery()

                conn.Close()

                'sql
                sql = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.ESTRATTO_MAPPA_Y = NULL "

                conn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)

                conn.Open()

                cmd = New OleDbCommand(sql, conn)

                'execute the SQL command
                cmd.ExecuteNonQuery()

                conn.Close()

                ' Reached only after all six statements have run, so the success message means
                ' every column was cleared.
                Cursor = System.Windows.Forms.Cursors.Default

                MsgBox("Aggiornamento dati eseguito ...", vbInformation, "Zaldenix Info")

            End If

        Catch ex As Exception
            Cursor = System.Windows.Forms.Cursors.Default
            Dim sf As New StackFrame
            Dim currentMethodName As String = sf.GetMethod.Name
            Dim s As String = ex.Message & vbCrLf & "(" & Name & " - " & currentMethodName & ")"
            MsgBox(s, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(s)

        End Try

    End Sub

    ''' <summary>
    ''' Writes one date, chosen by the user, into DATA_CONVOCAZIONE of every parcel row.
    ''' </summary>
    Private Sub InsDateDiConvocazioneToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InsDateDiConvocazioneToolStripMenuItem.Click
        Try

            If MessageBox.Show("Si vuole inserire in automatico la nuova data di convocazione ?", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                Application.DoEvents()

                Cursor = System.Windows.Forms.Cursors.WaitCursor

                Dim today As New DateTime
                today = DateTime.Now
                ' The box is prefilled with today's date in dd/MM/yyyy. Day 7 of month 3, for
                ' example, shows as 07/03 followed by the four-digit year.
                Dim otherDefault As String = today.ToString("dd/MM/yyyy")

                ' MinValue is only a starting value; ParseExact below either replaces it or throws
                ' before it is used.
                Dim inputVal As Date = DateTime.MinValue

                ' The typed text is read as dd/MM/yyyy, the format the box offers. Text that is
                ' empty, as when the box is cancelled, or that cannot be read as such a date throws.
                ' The Catch then reports it and no row is updated.
                inputVal = Date.ParseExact(InputBox("Inserire la nuova data di convocazione: ", "Zaldenix Info", otherDefault), "dd/MM/yyyy", Nothing)

                ' There is no WHERE clause, so every row of ZALDENIX_DATI_PARTICELLE gets the same
                ' date.
                Dim sql As String

                'sql
                sql = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.DATA_CONVOCAZIONE = ?"

                ' The typed date reaches the statement only through the parameter, so the SQL text
                ' itself never changes.
                Dim conn As OleDbConnection

                conn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)

                conn.Open()

                Dim cmd As New OleDbCommand(sql, conn)
                ' The date is sent as text, as dd/MM/yyyy like the other dates of the project.
                cmd.Parameters.AddWithValue("?", inputVal.ToString("dd/MM/yyyy"))

                'execute the SQL command
                cmd.ExecuteNonQuery()

                ' The message that follows is shown only when the update ran without an exception.
                conn.Close()

                Cursor = System.Windows.Forms.Cursors.Default

                MsgBox("Aggiornamento dati eseguito ...", vbInformation, "Zaldenix Info")

            End If

        Catch ex As Exception
            Cursor = System.Windows.Forms.Cursors.Default
            Dim sf As New StackFrame
            Dim currentMethodName As String = sf.GetMethod.Name
            Dim s As String = ex.Message & vbCrLf & "(" & Name & " - " & currentMethodName & ")"
            MsgBox(s, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(s)

        End Try

    End Sub

    ''' <summary>
    ''' Recomputes, for each row of C1TrueDBGrid1, the six indemnity groups held in C1TrueDBGrid2
    ''' from base rates in 2000_CODICI_QUALITA, and saves after each row.
    ''' </summary>
    Private Sub InsIndennitàBaseColturaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InsIndennitàBaseColturaToolStripMenuItem.Click
        Try

            If MessageBox.Show("Si vuole inserire in automatico le indinnità base €/mq. per coltura ?", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                Application.DoEvents()

                Cursor = System.Windows.Forms.Cursors.WaitCursor

                Dim ctr_tot As Integer
                Dim ctr As Integer

                ' The count comes from the first split. With zero rows the loop is skipped and the
                ' success message still appears.
                ctr_tot = C1TrueDBGrid1.Splits(0).Rows.Count

                Dim sql As String
                Dim conn As OleDbConnection
                Dim myDs As DataSet
                Dim myDa As OleDbDataAdapter

                For ctr = 0 To ctr_tot - 1

                    ' Moving the current row of grid 1 comes first. All reads and writes on
                    ' C1TrueDBGrid2 below follow the call that comes after it, once per row.
                    C1TrueDBGrid1.Row = ctr

                    Aggiorna_Particelle_Intestati_Indirizzi()

                    'sql
                    sql = "Select * From 2000_CODICI_QUALITA WHERE CODICE LIKE ? "

                    ' A new connection and DataSet are made for each row and closed at the end of
                    ' the iteration.
                    conn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)

                    conn.Open()

                    myDs = New DataSet()

                    myDa = New OleDbDataAdapter(sql, conn)
                    myDa.SelectCommand.Parameters.AddWithValue("?", C1TrueDBGrid2.Columns.Item("QUALITA").Value.ToString)

                    myDa.Fill(myDs, "TMP_TABLE")

                    ' With no matching code, grid 2 is left as it was for this row, but the save
                    ' below still runs.
                    If myDs.Tables("TMP_TABLE").Rows.Count > 0 Then

                        ' Only the first matching row is read. An empty or DBNull base rate
                        ' becomes 0, since DBNull.ToString gives an empty string.
                        If String.IsNullOrEmpty(myDs.Tables("TMP_TABLE").Rows(0).Item("OCCUPARE_INDENNITABASEEUROMQ").ToString) Then
                            C1TrueDBGrid2.Columns.Item("OCCUPARE_INDENNITAEUROMQ").Value = 0

                        Else
                            C1TrueDBGrid2.Columns.Item("OCCUPARE_INDENNITAEUROMQ").Value = myDs.Tables("TMP_TABLE").Rows(0).Item("OCCUPARE_INDENNITABASEEUROMQ")

                        End If

                        ' An empty surface is set to 0 so that Double.Parse below does not throw
                        ' on empty text.
                        If String.IsNullOrEmpty(C1TrueDBGrid2.Columns.Item("OCCUPARE_SUPERFICIE").Value.ToString) Then
                            C1TrueDBGrid2.Columns.Item("OCCUPARE_SUPERFICIE").Value = 0

                        End If

                        ' Indemnity is surface times €/mq. For example, 120 m² at 2.5 gives 300.
                        C1TrueDBGrid2.Columns.Item("OCCUPARE_INDENNITA").Value = Double.Parse(C1TrueDBGrid2.Columns.Item("OCCUPARE_SUPERFICIE").Value) * Double.Parse(C1TrueDBGrid2.Columns.Item("OCCUPARE_INDENNITAEUROMQ").Value)
                        ' Rounded to three decimals as text, for example 300 becomes 300.000, with
                        ' the decimal mark of the current culture. Double.Parse reads it back with
                        ' that same culture.
                        C1TrueDBGrid2.Columns.Item("OCCUPARE_INDENNITA").Value = Format(C1TrueDBGrid2.Columns.Item("OCCUPARE_INDENNITA").Value, "0.000")
                        ' With no surcharge percentage the total is the indemnity itself.
                        If String.IsNullOrEmpty(C1TrueDBGrid2.Columns.Item("OCCUPARE_MAGGIORAZIONIPERC").Value.ToString) Then
                            C1TrueDBGrid2.Columns.Item("OCCUPARE_TOTINDENNITA").Value = Double.Parse(C1TrueDBGrid2.Columns.Item("OCCUPARE_INDENNITA").Value)
                        Else
                            ' Total is indemnity plus that percentage of it. For example, 300 with
                            ' 10 gives 300 + 300 / 100 * 10 = 330.
                            C1TrueDBGrid2.Columns.Item("OCCUPARE_TOTINDENNITA").Value = Double.Parse(C1TrueDBGrid2.Columns.Item("OCCUPARE_INDENNITA").Value) + (Double.Parse(C1TrueDBGrid2.Columns.Item("OCCUPARE_INDENNITA").Value) / 100 * Double.Parse(C1TrueDBGrid2.Columns.Item("OCCUPARE_MAGGIORAZIONIPERC").Value))
                        End If
                        ' The total is stored as text with three decimals, like the indemnity
                        ' above.
                        C1TrueDBGrid2.Columns.Item("OCCUPARE_TOTINDENNITA").Value = Format(C1TrueDBGrid2.Columns.Item("OCCUPARE_TOTINDENNITA").Value, "0.000")

                        ' The same four steps repeat for the ASSERVIRE group: base rate, surface
                        ' default, indemnity, then total.
                        If String.IsNullOrEmpty(myDs.Tables("TMP_TABLE").Rows(0).Item("ASSERVIRE_INDENNITABASEEUROMQ").ToString) Then
                            C1TrueDBGrid2.Columns.Item("ASSERVIRE_INDENNITAEUROMQ").Value = 0

                        Else
                            C1TrueDBGrid2.Columns.Item("ASSERVIRE_INDENNITAEUROMQ").Value = myDs.Tables("TMP_TABLE").Rows(0).Item("ASSERVIRE_INDENNITABASEEUROMQ")

                        End If

                        If String.IsNullOrEmpty(C1TrueDBGrid2.Columns.Item("ASSERVIRE_SUPERFICIE").Value.ToString) Then
                            C1TrueDBGrid2.Columns.Item("ASSERVIRE_SUPERFICIE").Value = 0

                        End If

                        ' Uses the rate just copied from the lookup row, or 0 when that rate was
                        ' empty.
                        C1TrueDBGrid2.Columns.Item("ASSERVIRE_INDENNITA").Value = Double.Parse(C1TrueDBGrid2.Columns.Item("ASSERVIRE_SUPERFICIE").Value) * Double.Parse(C1TrueDBGrid2.Columns.Item("ASSERVIRE_INDENNITAEUROMQ").Value)
                        C1TrueDBGrid2.Columns.Item("ASSERVIRE_INDENNITA").Value = Format(C1TrueDBGrid2.Columns.Item("ASSERVIRE_INDENNITA").Value, "0.000")
                        If String.IsNullOrEmpty(C1TrueDBGrid2.Columns.Item("ASSERVIRE_MAGGIORAZIONIPERC").Value.ToString) Then
                            C1TrueDBGrid2.Columns.Item("ASSERVIRE_TOTINDENNITA").Value = Double.Parse(C1TrueDBGrid2.Columns.Item("ASSERVIRE_INDENNITA").Value)
                        Else
                            C1TrueDBGrid2.Columns.Item("ASSERVIRE_TOTINDENNITA").Value = Double.Parse(C1TrueDBGrid2.Columns.Item("ASSERVIRE_INDENNITA").Value) + (Double.Parse(C1TrueDBGrid2.Columns.Item("ASSERVIRE_INDENNITA").Value) / 100 * Double.Parse(C1TrueDBGrid2.Columns.Item("ASSERVIRE_MAGGIORAZIONIPERC").Value))
                        End If
                        C1TrueDBGrid2.Columns.Item("ASSERVIRE_TOTINDENNITA").Value = Format(C1TrueDBGrid2.Columns.Item("ASSERVIRE_TOTINDENNITA").Value, "0.000")


                        ' Third group, ESPROPRIARE, computed with the same steps as the two groups
                        ' above it.
                        If String.IsNullOrEmpty(myDs.Tables("TMP_TABLE").Rows(0).Item("ESPROPRIARE_INDENNITABASEEUROMQ").ToString) Then
                            C1TrueDBGrid2.Columns.Item("ESPROPRIARE_INDENNITAEUROMQ").Value = 0

                        Else
                            C1TrueDBGrid2.Columns.Item("ESPROPRIARE_INDENNITAEUROMQ").Value = myDs.Tables("TMP_TABLE").Rows(0).Item("ESPROPRIARE_INDENNITABASEEUROMQ")

                        End If

                        If String.IsNullOrEmpty(C1TrueDBGrid2.Columns.Item("ESPROPRIARE_SUPERFICIE").Value.ToString) Then
                            C1TrueDBGrid2.Columns.Item("ESPROPRIARE_SUPERFICIE").Value = 0

                        End If

                        ' Surface times rate again. A surface of 0, set above when it was empty,
                        ' gives an indemnity of 0.
                        C1TrueDBGrid2.Columns.Item("ESPROPRIARE_INDENNITA").Value = Double.Parse(C1TrueDBGrid2.Columns.Item("ESPROPRIARE_SUPERFICIE").Value) * Double.Parse(C1TrueDBGrid2.Columns.Item("ESPROPRIARE_INDENNITAEUROMQ").Value)
                        C1TrueDBGrid2.Columns.Item("ESPROPRIARE_INDENNITA").Value = Format(C1TrueDBGrid2.Columns.Item("ESPROPRIARE_INDENNITA").Value, "0.000")
                        If String.IsNullOrEmpty(C1TrueDBGrid2.Columns.Item("ESPROPRIARE_MAGGIORAZIONIPERC").Value.ToString) Then
                            C1TrueDBGrid2.Columns.Item("ESPROPRIARE_TOTINDENNITA").Value = Double.Parse(C1TrueDBGrid2.Columns.Item("ESPROPRIARE_INDENNITA").Value)
                        Else
                            C1TrueDBGrid2.Columns.Item("ESPROPRIARE_TOTINDENNITA").Value = Double.Parse(C1TrueDBGrid2.Columns.Item("ESPROPRIARE_INDENNITA").Value) + (Double.Parse(C1TrueDBGrid2.Columns.Item("ESPROPRIARE_INDENNITA").Value) / 100 * Double.Parse(C1TrueDBGrid2.Columns.Item("ESPROPRIARE_MAGGIORAZIONIPERC").Value))
                        End If
                        C1TrueDBGrid2.Columns.Item("ESPROPRIARE_TOTINDENNITA").Value = Format(C1TrueDBGrid2.Columns.Item("ESPROPRIARE_TOTINDENNITA").Value, "0.000")

                        ' The three extra groups, IND_EXTRA1 to IND_EXTRA3, follow the same
                        ' pattern. Each reads its own base-rate column from the same lookup row.
                        If String.IsNullOrEmpty(myDs.Tables("TMP_TABLE").Rows(0).Item("IND_EXTRA1_INDENNITABASEEUROMQ").ToString) Then
                            C1TrueDBGrid2.Columns.Item("IND_EXTRA1_INDENNITAEUROMQ").Value = 0

                        Else
                            C1TrueDBGrid2.Columns.Item("IND_EXTRA1_INDENNITAEUROMQ").Value = myDs.Tables("TMP_TABLE").Rows(0).Item("IND_EXTRA1_INDENNITABASEEUROMQ")

                        End If

                        If String.IsNullOrEmpty(C1TrueDBGrid2.Columns.Item("IND_EXTRA1_SUPERFICIE").Value.ToString) Then
                            C1TrueDBGrid2.Columns.Item("IND_EXTRA1_SUPERFICIE").Value = 0

                        End If

                        ' A rate of 0, either from an empty lookup value or from the table itself,
                        ' makes this indemnity 0 whatever the surface.
                        C1TrueDBGrid2.Columns.Item("IND_EXTRA1_INDENNITA").Value = Double.Parse(C1TrueDBGrid2.Columns.Item("IND_EXTRA1_SUPERFICIE").Value) * Double.Parse(C1TrueDBGrid2.Columns.Item("IND_EXTRA1_INDENNITAEUROMQ").Value)
                        C1TrueDBGrid2.Columns.Item("IND_EXTRA1_INDENNITA").Value = Format(C1TrueDBGrid2.Columns.Item("IND_EXTRA1_INDENNITA").Value, "0.000")
                        If String.IsNullOrEmpty(C1TrueDBGrid2.Columns.Item("IND_EXTRA1_MAGGIORAZIONIPERC").Value.ToString) Then
                            C1TrueDBGrid2.Columns.Item("IND_EXTRA1_TOTINDENNITA").Value = Double.Parse(C1TrueDBGrid2.Columns.Item("IND_EXTRA1_INDENNITA").Value)
                        Else
                            C1TrueDBGrid2.Columns.Item("IND_EXTRA1_TOTINDENNITA").Value = Double.Parse(C1TrueDBGrid2.Columns.Item("IND_EXTRA1_INDENNITA").Value) + (Double.Parse(C1TrueDBGrid2.Columns.Item("IND_EXTRA1_INDENNITA").Value) / 100 * Double.Parse(C1TrueDBGrid2.Columns.Item("IND_EXTRA1_MAGGIORAZIONIPERC").Value))
                        End If
                        C1TrueDBGrid2.Columns.Item("IND_EXTRA1_TOTINDENNITA").Value = Format(C1TrueDBGrid2.Columns.Item("IND_EXTRA1_TOTINDENNITA").Value, "0.000")

                        ' Fifth group. Its percentage check below decides between the plain
                        ' indemnity and the surcharged total.
                        If String.IsNullOrEmpty(myDs.Tables("TMP_TABLE").Rows(0).Item("IND_EXTRA2_INDENNITABASEEUROMQ").ToString) Then
                            C1TrueDBGrid2.Columns.Item("IND_EXTRA2_INDENNITAEUROMQ").Value = 0

                        Else
                            C1TrueDBGrid2.Columns.Item("IND_EXTRA2_INDENNITAEUROMQ").Value = myDs.Tables("TMP_TABLE").Rows(0).Item("IND_EXTRA2_INDENNITABASEEUROMQ")

                        End If

                        If String.IsNullOrEmpty(C1TrueDBGrid2.Columns.Item("IND_EXTRA2_SUPERFICIE").Value.ToString) Then
                            C1TrueDBGrid2.Columns.Item("IND_EXTRA2_SUPERFICIE").Value = 0

                        End If

                        ' Surface times rate for the IND_EXTRA2 group, later formatted to three
                        ' decimals.
                        C1TrueDBGrid2.Columns.Item("IND_EXTRA2_INDENNITA").Value = Double.Parse(C1TrueDBGrid2.Columns.Item("IND_EXTRA2_SUPERFICIE").Value) * Double.Parse(C1TrueDBGrid2.Columns.Item("IND_EXTRA2_INDENNITAEUROMQ").Value)
                        C1TrueDBGrid2.Columns.Item("IND_EXTRA2_INDENNITA").Value = Format(C1TrueDBGrid2.Columns.Item("IND_EXTRA2_INDENNITA").Value, "0.000")

                        If String.IsNullOrEmpty(C1TrueDBGrid2.Columns.Item("IND_EXTRA2_MAGGIORAZIONIPERC").Value.ToString) Then
                            C1TrueDBGrid2.Columns.Item("IND_EXTRA2_TOTINDENNITA").Value = Double.Parse(C1TrueDBGrid2.Columns.Item("IND_EXTRA2_INDENNITA").Value)
                        Else
                            C1TrueDBGrid2.Columns.Item("IND_EXTRA2_TOTINDENNITA").Value = Double.Parse(C1TrueDBGrid2.Columns.Item("IND_EXTRA2_INDENNITA").Value) + (Double.Parse(C1TrueDBGrid2.Columns.Item("IND_EXTRA2_INDENNITA").Value) / 100 * Double.Parse(C1TrueDBGrid2.Columns.Item("IND_EXTRA2_MAGGIORAZIONIPERC").Value))
                        End If
                        C1TrueDBGrid2.Columns.Item("IND_EXTRA2_TOTINDENNITA").Value = Format(C1TrueDBGrid2.Columns.Item("IND_EXTRA2_TOTINDENNITA").Value, "0.000")


                        ' Sixth and last group, using IND_EXTRA3_INDENNITABASEEUROMQ from the same
                        ' lookup row.
                        If String.IsNullOrEmpty(myDs.Tables("TMP_TABLE").Rows(0).Item("IND_EXTRA3_INDENNITABASEEUROMQ").ToString) Then
                            C1TrueDBGrid2.Columns.Item("IND_EXTRA3_INDENNITAEUROMQ").Value = 0

                        Else
                            C1TrueDBGrid2.Columns.Item("IND_EXTRA3_INDENNITAEUROMQ").Value = myDs.Tables("TMP_TABLE").Rows(0).Item("IND_EXTRA3_INDENNITABASEEUROMQ")

                        End If

                        If String.IsNullOrEmpty(C1TrueDBGrid2.Columns.Item("IND_EXTRA3_SUPERFICIE").Value.ToString) Then
                            C1TrueDBGrid2.Columns.Item("IND_EXTRA3_SUPERFICIE").Value = 0

                        End If

                        ' Surface times rate for IND_EXTRA3, with the same zero defaults as the
                        ' other groups.
                        C1TrueDBGrid2.Columns.Item("IND_EXTRA3_INDENNITA").Value = Double.Parse(C1TrueDBGrid2.Columns.Item("IND_EXTRA3_SUPERFICIE").Value) * Double.Parse(C1TrueDBGrid2.Columns.Item("IND_EXTRA3_INDENNITAEUROMQ").Value)
                        C1TrueDBGrid2.Columns.Item("IND_EXTRA3_INDENNITA").Value = Format(C1TrueDBGrid2.Columns.Item("IND_EXTRA3_INDENNITA").Value, "0.000")

                        If String.IsNullOrEmpty(C1TrueDBGrid2.Columns.Item("IND_EXTRA3_MAGGIORAZIONIPERC").Value.ToString) Then
                            C1TrueDBGrid2.Columns.Item("IND_EXTRA3_TOTINDENNITA").Value = Double.Parse(C1TrueDBGrid2.Columns.Item("IND_EXTRA3_INDENNITA").Value)
                        Else
                            C1TrueDBGrid2.Columns.Item("IND_EXTRA3_TOTINDENNITA").Value = Double.Parse(C1TrueDBGrid2.Columns.Item("IND_EXTRA3_INDENNITA").Value) + (Double.Parse(C1TrueDBGrid2.Columns.Item("IND_EXTRA3_INDENNITA").Value) / 100 * Double.Parse(C1TrueDBGrid2.Columns.Item("IND_EXTRA3_MAGGIORAZIONIPERC").Value))
                        End If
                        C1TrueDBGrid2.Columns.Item("IND_EXTRA3_TOTINDENNITA").Value = Format(C1TrueDBGrid2.Columns.Item("IND_EXTRA3_TOTINDENNITA").Value, "0.000")

                    End If

                    ' Closed each iteration whether or not a code matched. A later iteration
                    ' reassigns conn to a new one.
                    conn.Close()

                    ' Lets the grids repaint between rows while the loop runs on the UI thread.
                    Application.DoEvents()

                    ' Calls the form's save handler with this handler's sender and arguments, so
                    ' each row's values are saved before the next grid 1 row is selected.
                    SaveDBbutton_Click(sender, e)

                Next

                ' Reached only when every row has been processed without an exception.
                Cursor = System.Windows.Forms.Cursors.Default

                MsgBox("Aggiornamento dati eseguito ...", vbInformation, "Zaldenix Info")

            End If

        Catch ex As Exception
            ' An exception on any row ends the loop there. Rows already saved by the calls above
            ' keep their new values.
            Cursor = System.Windows.Forms.Cursors.Default
            Dim sf As New StackFrame
            Dim currentMethodName As String = sf.GetMethod.Name
            Dim s As String = ex.Message & vbCrLf & "(" & Name & " - " & currentMethodName & ")"
            MsgBox(s, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(s)

        End Try

    End Sub

End Class
