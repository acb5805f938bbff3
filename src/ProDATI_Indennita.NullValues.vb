Imports System.Data.OleDb
Imports C1.C1Excel
Imports System.Reflection
Imports System.Drawing.Drawing2D

Imports VB = Microsoft.VisualBasic
Imports C1.Win.C1Ribbon

Partial Public Class ProDATI_Indennita
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets every NULL in the listed ZALDENIX_DATI_PARTICELLE columns to 0, across all rows of the
    ''' table. Cells that already hold a value do not match Is Null and are left as they are, and
    ''' that includes an empty string in a text column. Errors are shown and copied but not
    ''' rethrown, so the caller carries on the same way whether or not the updates succeeded.
    ''' </summary>
    Private Sub Aggiorna_Campi_Nulli_PARTICELLE()
        ' Declared before the Try and set to Nothing so that the Catch can tell whether any
        ' connection was ever assigned. It is reassigned for each of the 47 statements, so at any
        ' moment it refers only to the newest connection.
        Dim myConn As OleDbConnection = Nothing
        ' A single Try covers all 47 statements. The first exception skips every statement after
        ' it and goes straight to the reporting code. No column is retried or skipped on its own.
        Try

            ' The updates run synchronously on the thread that called this method. The form keeps
            ' this cursor until the last statement returns or the Catch puts the default back.
            Me.Cursor = Cursors.WaitCursor

            ' Each statement runs on its own connection with no transaction around the set, so it
            ' commits as soon as it finishes. If one statement fails, the columns before it are
            ' already zeroed and none after it are touched. Running the method again completes the
            ' rest, because the rows already set to 0 no longer match Is Null.
            Dim myQuery As String = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.REDDITO_DOMINICALE_EURO = '0' " _
                                  & "WHERE (((ZALDENIX_DATI_PARTICELLE.REDDITO_DOMINICALE_EURO) Is Null));"
            ' The connection string is read from the application settings again for each
            ' statement. If the provider rejects it, the constructor or Open throws here, before
            ' any row has changed.
            myConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            ' If the database cannot be opened at this point, nothing has been written yet, so the
            ' error report in the Catch is the only effect of the call.
            myConn.Open()
            ' A command is bound to the connection it is created with. That is why each later
            ' block builds a new command along with its new connection instead of only changing
            ' the query text.
            Dim myCmd As New OleDbCommand(myQuery, myConn)
            ' The count of affected rows is ignored. A column with no NULLs updates zero rows, and
            ' that is not an error.
            myCmd.ExecuteNonQuery()
            ' Close is reached only when ExecuteNonQuery returns. On an exception, the Catch
            ' disposes this connection.
            myConn.Close()

            ' When adding a column, the SET and the WHERE must name the same column. Otherwise one
            ' column would be overwritten wherever a different column is NULL.
            myQuery = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.REDDITO_AGRARIO_EURO = '0' " _
                & "WHERE (((ZALDENIX_DATI_PARTICELLE.REDDITO_AGRARIO_EURO) Is Null));"
            ' From here on, every block repeats the same steps: new connection, Open, new command,
            ' ExecuteNonQuery, Close. Only the column name changes, so a column is added by
            ' copying a block and editing the name in both places.
            myConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            myConn.Open()
            myCmd = New OleDbCommand(myQuery, myConn)
            myCmd.ExecuteNonQuery()
            myConn.Close()

            ' Each UPDATE tests only its own column, so one row can be changed by several
            ' statements. For a row where OCCUPARE_LUNGHEZZA is NULL and OCCUPARE_LARGHEZZA is 12,
            ' this statement writes 0 into the first, and the next statement leaves the 12 alone.
            myQuery = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.OCCUPARE_LUNGHEZZA = '0' " _
                   & "WHERE (((ZALDENIX_DATI_PARTICELLE.OCCUPARE_LUNGHEZZA) Is Null));"
            myConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            myConn.Open()
            myCmd = New OleDbCommand(myQuery, myConn)
            myCmd.ExecuteNonQuery()
            myConn.Close()

            ' None of the statements reads a column that another one writes, so their order does
            ' not change the final table. The order only decides which columns are already done
            ' when a failure ends the run.
            myQuery = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.OCCUPARE_LARGHEZZA = '0' " _
                   & "WHERE (((ZALDENIX_DATI_PARTICELLE.OCCUPARE_LARGHEZZA) Is Null));"
            myConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            myConn.Open()
            myCmd = New OleDbCommand(myQuery, myConn)
            myCmd.ExecuteNonQuery()
            myConn.Close()

            ' OCCUPARE has seven columns, in this order: LUNGHEZZA, LARGHEZZA, SUPERFICIE,
            ' INDENNITAEUROMQ, INDENNITA, MAGGIORAZIONIPERC, TOTINDENNITA. ASSERVIRE, ESPROPRIARE
            ' and IND_EXTRA1 to IND_EXTRA3 repeat the same seven suffixes in the same order.
            myQuery = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.OCCUPARE_SUPERFICIE = '0' " _
                   & "WHERE (((ZALDENIX_DATI_PARTICELLE.OCCUPARE_SUPERFICIE) Is Null));"
            myConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            myConn.Open()
            myCmd = New OleDbCommand(myQuery, myConn)
            myCmd.ExecuteNonQuery()
            myConn.Close()

            ' Nothing is recalculated here. A NULL in INDENNITAEUROMQ becomes 0 even when the same
            ' row holds a nonzero SUPERFICIE, and no column is derived from the others.
            myQuery = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.OCCUPARE_INDENNITAEUROMQ = '0' " _
                   & "WHERE (((ZALDENIX_DATI_PARTICELLE.OCCUPARE_INDENNITAEUROMQ) Is Null));"
            myConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            myConn.Open()
            myCmd = New OleDbCommand(myQuery, myConn)
            myCmd.ExecuteNonQuery()
            myConn.Close()

            myQuery = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.OCCUPARE_INDENNITA = '0' " _
                   & "WHERE (((ZALDENIX_DATI_PARTICELLE.OCCUPARE_INDENNITA) Is Null));"
            myConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            myConn.Open()
            myCmd = New OleDbCommand(myQuery, myConn)
            myCmd.ExecuteNonQuery()
            myConn.Close()

            ' A MAGGIORAZIONIPERC cell that already holds a number keeps it. Only rows with no
            ' value get 0, so for example a stored 15 stays 15.
            myQuery = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.OCCUPARE_MAGGIORAZIONIPERC = '0' " _
                   & "WHERE (((ZALDENIX_DATI_PARTICELLE.OCCUPARE_MAGGIORAZIONIPERC) Is Null));"
            myConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            myConn.Open()
            myCmd = New OleDbCommand(myQuery, myConn)
            myCmd.ExecuteNonQuery()
            myConn.Close()

            ' TOTINDENNITA is set only where it is NULL. A stored total stays as it was, even if
            ' other columns in its group have just changed from NULL to 0.
            myQuery = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.OCCUPARE_TOTINDENNITA = '0' " _
                   & "WHERE (((ZALDENIX_DATI_PARTICELLE.OCCUPARE_TOTINDENNITA) Is Null));"
            myConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            myConn.Open()
            myCmd = New OleDbCommand(myQuery, myConn)
            myCmd.ExecuteNonQuery()
            myConn.Close()

            ' ASSERVIRE is the second group, and its seven statements match OCCUPARE one for one.
            ' A suffix added to only one group leaves the same column in the other groups with its
            ' NULLs.
            myQuery = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.ASSERVIRE_LUNGHEZZA = '0' " _
         & "WHERE (((ZALDENIX_DATI_PARTICELLE.ASSERVIRE_LUNGHEZZA) Is Null));"
            myConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            myConn.Open()
            myCmd = New OleDbCommand(myQuery, myConn)
            myCmd.ExecuteNonQuery()
            myConn.Close()

            ' Same filter as every other block: a cell holding a value, including 0, does not
            ' match Is Null and is not rewritten.
            myQuery = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.ASSERVIRE_LARGHEZZA = '0' " _
               & "WHERE (((ZALDENIX_DATI_PARTICELLE.ASSERVIRE_LARGHEZZA) Is Null));"
            myConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            myConn.Open()
            myCmd = New OleDbCommand(myQuery, myConn)
            myCmd.ExecuteNonQuery()
            myConn.Close()

            myQuery = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.ASSERVIRE_SUPERFICIE = '0' " _
               & "WHERE (((ZALDENIX_DATI_PARTICELLE.ASSERVIRE_SUPERFICIE) Is Null));"
            myConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            myConn.Open()
            myCmd = New OleDbCommand(myQuery, myConn)
            myCmd.ExecuteNonQuery()
            myConn.Close()

            myQuery = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.ASSERVIRE_INDENNITAEUROMQ = '0' " _
                  & "WHERE (((ZALDENIX_DATI_PARTICELLE.ASSERVIRE_INDENNITAEUROMQ) Is Null));"
            myConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            myConn.Open()
            myCmd = New OleDbCommand(myQuery, myConn)
            myCmd.ExecuteNonQuery()
            myConn.Close()

            myQuery = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.ASSERVIRE_INDENNITA = '0' " _
               & "WHERE (((ZALDENIX_DATI_PARTICELLE.ASSERVIRE_INDENNITA) Is Null));"
            myConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            myConn.Open()
            myCmd = New OleDbCommand(myQuery, myConn)
            myCmd.ExecuteNonQuery()
            myConn.Close()

            myQuery = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.ASSERVIRE_MAGGIORAZIONIPERC = '0' " _
              & "WHERE (((ZALDENIX_DATI_PARTICELLE.ASSERVIRE_MAGGIORAZIONIPERC) Is Null));"
            myConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            myConn.Open()
            myCmd = New OleDbCommand(myQuery, myConn)
            myCmd.ExecuteNonQuery()
            myConn.Close()

            myQuery = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.ASSERVIRE_TOTINDENNITA = '0' " _
              & "WHERE (((ZALDENIX_DATI_PARTICELLE.ASSERVIRE_TOTINDENNITA) Is Null));"
            myConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            myConn.Open()
            myCmd = New OleDbCommand(myQuery, myConn)
            myCmd.ExecuteNonQuery()
            myConn.Close()

            ' ESPROPRIARE is the third group. The blank line between the query and the connection
            ' is only layout, and the statement runs the same way as the ones above.
            myQuery = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_LUNGHEZZA = '0' " _
      & "WHERE (((ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_LUNGHEZZA) Is Null));"

            myConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            myConn.Open()
            myCmd = New OleDbCommand(myQuery, myConn)
            myCmd.ExecuteNonQuery()
            myConn.Close()

            myQuery = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_LARGHEZZA = '0' " _
   & "WHERE (((ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_LARGHEZZA) Is Null));"

            myConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            myConn.Open()
            myCmd = New OleDbCommand(myQuery, myConn)
            myCmd.ExecuteNonQuery()
            myConn.Close()

            myQuery = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_SUPERFICIE = '0' " _
   & "WHERE (((ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_SUPERFICIE) Is Null));"

            myConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            myConn.Open()
            myCmd = New OleDbCommand(myQuery, myConn)
            myCmd.ExecuteNonQuery()
            myConn.Close()

            ' For the INDENNITAEUROMQ column of this group, as in the other groups, a row that was
            ' NULL reads as 0 from now on. Nothing records that it was filled in by this method.
            myQuery = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_INDENNITAEUROMQ = '0' " _
   & "WHERE (((ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_INDENNITAEUROMQ) Is Null));"

            myConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            myConn.Open()
            myCmd = New OleDbCommand(myQuery, myConn)
            myCmd.ExecuteNonQuery()
            myConn.Close()

            myQuery = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_INDENNITA = '0' " _
   & "WHERE (((ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_INDENNITA) Is Null));"

            myConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            myConn.Open()
            myCmd = New OleDbCommand(myQuery, myConn)
            myCmd.ExecuteNonQuery()
            myConn.Close()

            myQuery = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_MAGGIORAZIONIPERC = '0' " _
   & "WHERE (((ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_MAGGIORAZIONIPERC) Is Null));"

            myConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            myConn.Open()
            myCmd = New OleDbCommand(myQuery, myConn)
            myCmd.ExecuteNonQuery()
            myConn.Close()

            ' This is the last statement of the ESPROPRIARE group. If it throws, all 20 statements
            ' before it have already committed.
            myQuery = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_TOTINDENNITA = '0' " _
   & "WHERE (((ZALDENIX_DATI_PARTICELLE.ESPROPRIARE_TOTINDENNITA) Is Null));"

            myConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            myConn.Open()
            myCmd = New OleDbCommand(myQuery, myConn)
            myCmd.ExecuteNonQuery()
            myConn.Close()

            ' The IND_EXTRA1, IND_EXTRA2 and IND_EXTRA3 groups follow with the same seven
            ' suffixes. Together they add 21 statements and 21 more open-and-close cycles.
            myQuery = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_LUNGHEZZA = '0' " _
& "WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_LUNGHEZZA) Is Null));"

            myConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            myConn.Open()
            myCmd = New OleDbCommand(myQuery, myConn)
            myCmd.ExecuteNonQuery()
            myConn.Close()

            myQuery = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_LARGHEZZA = '0' " _
& "WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_LARGHEZZA) Is Null));"

            myConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            myConn.Open()
            myCmd = New OleDbCommand(myQuery, myConn)
            myCmd.ExecuteNonQuery()
            myConn.Close()

            myQuery = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_SUPERFICIE = '0' " _
& "WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_SUPERFICIE) Is Null));"

            myConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            myConn.Open()
            myCmd = New OleDbCommand(myQuery, myConn)
            myCmd.ExecuteNonQuery()
            myConn.Close()

            myQuery = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_INDENNITAEUROMQ = '0' " _
& "WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_INDENNITAEUROMQ) Is Null));"

            myConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            myConn.Open()
            myCmd = New OleDbCommand(myQuery, myConn)
            myCmd.ExecuteNonQuery()
            myConn.Close()

            myQuery = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_INDENNITA = '0' " _
& "WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_INDENNITA) Is Null));"

            myConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            myConn.Open()
            myCmd = New OleDbCommand(myQuery, myConn)
            myCmd.ExecuteNonQuery()
            myConn.Close()

            myQuery = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_MAGGIORAZIONIPERC = '0' " _
& "WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_MAGGIORAZIONIPERC) Is Null));"

            myConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            myConn.Open()
            myCmd = New OleDbCommand(myQuery, myConn)
            myCmd.ExecuteNonQuery()
            myConn.Close()

            myQuery = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_TOTINDENNITA = '0' " _
& "WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA1_TOTINDENNITA) Is Null));"

            myConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            myConn.Open()
            myCmd = New OleDbCommand(myQuery, myConn)
            myCmd.ExecuteNonQuery()
            myConn.Close()

            ' IND_EXTRA2 begins here. It has the same seven columns and the same per-statement
            ' filter as IND_EXTRA1.
            myQuery = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_LUNGHEZZA = '0' " _
& "WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_LUNGHEZZA) Is Null));"

            myConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            myConn.Open()
            myCmd = New OleDbCommand(myQuery, myConn)
            myCmd.ExecuteNonQuery()
            myConn.Close()

            myQuery = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_LARGHEZZA = '0' " _
& "WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_LARGHEZZA) Is Null));"

            myConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            myConn.Open()
            myCmd = New OleDbCommand(myQuery, myConn)
            myCmd.ExecuteNonQuery()
            myConn.Close()

            myQuery = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_SUPERFICIE = '0' " _
& "WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_SUPERFICIE) Is Null));"

            myConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            myConn.Open()
            myCmd = New OleDbCommand(myQuery, myConn)
            myCmd.ExecuteNonQuery()
            myConn.Close()

            myQuery = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_INDENNITAEUROMQ = '0' " _
& "WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_INDENNITAEUROMQ) Is Null));"

            myConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            myConn.Open()
            myCmd = New OleDbCommand(myQuery, myConn)
            myCmd.ExecuteNonQuery()
            myConn.Close()

            myQuery = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_INDENNITA = '0' " _
& "WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_INDENNITA) Is Null));"

            myConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            myConn.Open()
            myCmd = New OleDbCommand(myQuery, myConn)
            myCmd.ExecuteNonQuery()
            myConn.Close()

            myQuery = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_MAGGIORAZIONIPERC = '0' " _
& "WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_MAGGIORAZIONIPERC) Is Null));"

            myConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            myConn.Open()
            myCmd = New OleDbCommand(myQuery, myConn)
            myCmd.ExecuteNonQuery()
            myConn.Close()

            myQuery = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_TOTINDENNITA = '0' " _
& "WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA2_TOTINDENNITA) Is Null));"

            myConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            myConn.Open()
            myCmd = New OleDbCommand(myQuery, myConn)
            myCmd.ExecuteNonQuery()
            myConn.Close()


            ' IND_EXTRA3 begins here. It is the last of the six groups, which cover 42 of the 47
            ' statements in this method.
            myQuery = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_LUNGHEZZA = '0' " _
& "WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_LUNGHEZZA) Is Null));"

            myConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            myConn.Open()
            myCmd = New OleDbCommand(myQuery, myConn)
            myCmd.ExecuteNonQuery()
            myConn.Close()

            myQuery = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_LARGHEZZA = '0' " _
& "WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_LARGHEZZA) Is Null));"

            myConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            myConn.Open()
            myCmd = New OleDbCommand(myQuery, myConn)
            myCmd.ExecuteNonQuery()
            myConn.Close()

            myQuery = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_SUPERFICIE = '0' " _
& "WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_SUPERFICIE) Is Null));"

            myConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            myConn.Open()
            myCmd = New OleDbCommand(myQuery, myConn)
            myCmd.ExecuteNonQuery()
            myConn.Close()

            myQuery = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_INDENNITAEUROMQ = '0' " _
& "WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_INDENNITAEUROMQ) Is Null));"

            myConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            myConn.Open()
            myCmd = New OleDbCommand(myQuery, myConn)
            myCmd.ExecuteNonQuery()
            myConn.Close()

            myQuery = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_INDENNITA = '0' " _
& "WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_INDENNITA) Is Null));"

            myConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            myConn.Open()
            myCmd = New OleDbCommand(myQuery, myConn)
            myCmd.ExecuteNonQuery()
            myConn.Close()

            myQuery = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_MAGGIORAZIONIPERC = '0' " _
& "WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_MAGGIORAZIONIPERC) Is Null));"

            myConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            myConn.Open()
            myCmd = New OleDbCommand(myQuery, myConn)
            myCmd.ExecuteNonQuery()
            myConn.Close()

            myQuery = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_TOTINDENNITA = '0' " _
& "WHERE (((ZALDENIX_DATI_PARTICELLE.IND_EXTRA3_TOTINDENNITA) Is Null));"

            myConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            myConn.Open()
            myCmd = New OleDbCommand(myQuery, myConn)
            myCmd.ExecuteNonQuery()
            myConn.Close()

            ' INDENNITA_SUPPLEMENTARE is a single column outside the six groups. It is handled the
            ' same way: only NULL cells become 0.
            myQuery = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.INDENNITA_SUPPLEMENTARE = '0' " _
& "WHERE (((ZALDENIX_DATI_PARTICELLE.INDENNITA_SUPPLEMENTARE) Is Null));"

            myConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            myConn.Open()
            myCmd = New OleDbCommand(myQuery, myConn)
            myCmd.ExecuteNonQuery()
            myConn.Close()

            ' The map coordinates are filled in the same way as the indemnity fields. After this,
            ' a 0 here may be a stored 0 or a value that was missing, and the two can no longer be
            ' told apart.
            myQuery = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.ESTRATTO_MAPPA_X = '0' " _
& "WHERE (((ZALDENIX_DATI_PARTICELLE.ESTRATTO_MAPPA_X) Is Null));"

            ' Each coordinate is filled on its own. A row with ESTRATTO_MAPPA_X NULL and
            ' ESTRATTO_MAPPA_Y 500 ends with X 0 and Y 500.
            myConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            myConn.Open()
            myCmd = New OleDbCommand(myQuery, myConn)
            myCmd.ExecuteNonQuery()
            myConn.Close()

            myQuery = "UPDATE ZALDENIX_DATI_PARTICELLE SET ZALDENIX_DATI_PARTICELLE.ESTRATTO_MAPPA_Y = '0' " _
& "WHERE (((ZALDENIX_DATI_PARTICELLE.ESTRATTO_MAPPA_Y) Is Null));"

            myConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            myConn.Open()
            myCmd = New OleDbCommand(myQuery, myConn)
            myCmd.ExecuteNonQuery()
            myConn.Close()

            ' This is reached only when all 47 statements have run without an exception. Together
            ' with the reset in the Catch, it gives the Try's two exits the same cursor.
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ' The Try has no Finally, so the wait cursor set at the top is reset here as well as
            ' at the end of the Try. Any new exit path needs the same reset.
            Me.Cursor = Cursors.Default
            ' Only the connection that myConn holds when the failure happens is disposed. Every
            ' earlier one in the sequence has already passed its Close. If the failure comes from
            ' the constructor of a new connection, myConn still holds the previous one, which is
            ' already closed.
            If myConn IsNot Nothing Then myConn.Dispose()

            ' A StackFrame built with no arguments describes the method that creates it, so the
            ' reported name is this method's own, Aggiorna_Campi_Nulli_PARTICELLE.
            Dim sf As New StackFrame
            ' GetMethod returns a MethodBase, and Name gives only the bare method name, with no
            ' class and no parameters. That name is what the message shows after the form's Name.
            Dim currentMethodName As String = sf.GetMethod.Name

            ' For example, a failed open gives the exception text, a line break, then "(", the
            ' form's Name, " - Aggiorna_Campi_Nulli_PARTICELLE)". The string is never empty, which
            ' Clipboard.SetText requires.
            Dim ErrString As String = ex.Message & vbCrLf & "(" & Me.Name & " - " & currentMethodName & ")"
            ' MsgBox is modal, so the clipboard lines below run only after the user closes the
            ' box. The text is still copied whether or not the user reads it.
            MsgBox(ErrString, MsgBoxStyle.Critical, "RalreNo error information ...")
            ' Clipboard calls need an STA thread and throw if the clipboard cannot be opened, for
            ' example while another process holds it. Such an exception is not caught here and
            ' reaches the caller.
            Clipboard.Clear()
            ' The clipboard is cleared first, so if SetText throws, it is left empty rather than
            ' holding whatever it held before.
            Clipboard.SetText(ErrString)
        End Try
    End Sub


    ''' <summary>
    ''' Same pattern for ZALDENIX_DATI_PROPRIETARI: the per-owner MAGGIORAZIONIPERC fields of the six
    ''' indemnity groups, then COD_RA and PROG_MOD69_AGENZIAENTRATE. NULL cells become 0 and all
    ''' other values stay. Statements commit one by one, so a failure leaves the earlier ones
    ''' applied. Errors are shown and copied, not rethrown.
    ''' </summary>
    Private Sub Aggiorna_Campi_Nulli_PROPRIETARI()
        ' Same role as in the PARTICELLE method: Nothing until the first connection is assigned,
        ' then the newest of the eight connections this method opens. The two methods share only
        ' the form's cursor and the settings string, so either one can run without the other.
        Dim myConn As OleDbConnection = Nothing
        ' One Try covers all eight statements, so the first failure skips every statement after
        ' it.
        Try

            ' The cursor goes back to the default at the end of the Try or in the Catch, whichever
            ' exit is taken.
            Me.Cursor = Cursors.WaitCursor


            ' Only NULL cells change, so a surcharge that was entered, even 0, is kept. Running
            ' the method twice gives the same result as running it once.
            Dim myQuery As String = "UPDATE ZALDENIX_DATI_PROPRIETARI SET ZALDENIX_DATI_PROPRIETARI.OCCUPARE_MAGGIORAZIONIPERC = '0' " _
            & "WHERE (((ZALDENIX_DATI_PROPRIETARI.OCCUPARE_MAGGIORAZIONIPERC) Is Null));"
            ' Only the MAGGIORAZIONIPERC column of each of the six groups is filled in this table.
            ' The LUNGHEZZA, LARGHEZZA, SUPERFICIE and INDENNITA columns are not touched by this
            ' method.
            myConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            myConn.Open()
            ' myCmd is declared here and replaced in each later block, each time together with a
            ' new connection.
            Dim myCmd As New OleDbCommand(myQuery, myConn)
            myCmd.ExecuteNonQuery()
            myConn.Close()

            ' For example, an owner row with OCCUPARE_MAGGIORAZIONIPERC 10 and
            ' ASSERVIRE_MAGGIORAZIONIPERC NULL ends with 10 and 0.
            myQuery = "UPDATE ZALDENIX_DATI_PROPRIETARI SET ZALDENIX_DATI_PROPRIETARI.ASSERVIRE_MAGGIORAZIONIPERC = '0' " _
             & "WHERE (((ZALDENIX_DATI_PROPRIETARI.ASSERVIRE_MAGGIORAZIONIPERC) Is Null));"
            myConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            myConn.Open()
            myCmd = New OleDbCommand(myQuery, myConn)
            myCmd.ExecuteNonQuery()
            myConn.Close()


            ' The ESPROPRIARE value follows, in the same group order used in
            ' ZALDENIX_DATI_PARTICELLE.
            myQuery = "UPDATE ZALDENIX_DATI_PROPRIETARI SET ZALDENIX_DATI_PROPRIETARI.ESPROPRIARE_MAGGIORAZIONIPERC = '0' " _
         & "WHERE (((ZALDENIX_DATI_PROPRIETARI.ESPROPRIARE_MAGGIORAZIONIPERC) Is Null));"
            myConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            myConn.Open()
            myCmd = New OleDbCommand(myQuery, myConn)
            myCmd.ExecuteNonQuery()
            myConn.Close()

            ' The three IND_EXTRA groups each have one statement here, one per group, on
            ' MAGGIORAZIONIPERC only.
            myQuery = "UPDATE ZALDENIX_DATI_PROPRIETARI SET ZALDENIX_DATI_PROPRIETARI.IND_EXTRA1_MAGGIORAZIONIPERC = '0' " _
            & "WHERE (((ZALDENIX_DATI_PROPRIETARI.IND_EXTRA1_MAGGIORAZIONIPERC) Is Null));"
            myConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            myConn.Open()
            myCmd = New OleDbCommand(myQuery, myConn)
            myCmd.ExecuteNonQuery()
            myConn.Close()

            myQuery = "UPDATE ZALDENIX_DATI_PROPRIETARI SET ZALDENIX_DATI_PROPRIETARI.IND_EXTRA2_MAGGIORAZIONIPERC = '0' " _
            & "WHERE (((ZALDENIX_DATI_PROPRIETARI.IND_EXTRA2_MAGGIORAZIONIPERC) Is Null));"
            myConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            myConn.Open()
            myCmd = New OleDbCommand(myQuery, myConn)
            myCmd.ExecuteNonQuery()
            myConn.Close()

            ' This is the sixth and last group statement. After it, no MAGGIORAZIONIPERC cell in
            ' this table is NULL unless one of the statements failed.
            myQuery = "UPDATE ZALDENIX_DATI_PROPRIETARI SET ZALDENIX_DATI_PROPRIETARI.IND_EXTRA3_MAGGIORAZIONIPERC = '0' " _
            & "WHERE (((ZALDENIX_DATI_PROPRIETARI.IND_EXTRA3_MAGGIORAZIONIPERC) Is Null));"
            myConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            myConn.Open()
            myCmd = New OleDbCommand(myQuery, myConn)
            myCmd.ExecuteNonQuery()
            myConn.Close()

            ' The codes are set to '0' like the numeric fields. After this, an owner with no code
            ' and an owner whose code is 0 look the same to later steps.
            myQuery = "UPDATE ZALDENIX_DATI_PROPRIETARI SET ZALDENIX_DATI_PROPRIETARI.COD_RA = '0' " _
& "WHERE (((ZALDENIX_DATI_PROPRIETARI.COD_RA) Is Null));"
            myConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            myConn.Open()
            myCmd = New OleDbCommand(myQuery, myConn)
            myCmd.ExecuteNonQuery()
            myConn.Close()

            ' This is the last of the eight statements. If it fails, the seven before it have
            ' already committed and COD_RA is already filled.
            myQuery = "UPDATE ZALDENIX_DATI_PROPRIETARI SET ZALDENIX_DATI_PROPRIETARI.PROG_MOD69_AGENZIAENTRATE = '0' " _
& "WHERE (((ZALDENIX_DATI_PROPRIETARI.PROG_MOD69_AGENZIAENTRATE) Is Null));"
            ' Same open, execute and close cycle. On success this Close leaves no connection of
            ' this method open before the cursor reset.
            myConn = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
            myConn.Open()
            myCmd = New OleDbCommand(myQuery, myConn)
            myCmd.ExecuteNonQuery()
            myConn.Close()

            ' This is reached only when all eight statements succeed.
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ' There is no Finally, so the cursor is reset here as well as at the end of the Try.
            Me.Cursor = Cursors.Default
            ' As in the PARTICELLE method, only the newest connection is disposed. The earlier
            ' ones were each closed in their own block.
            If myConn IsNot Nothing Then myConn.Dispose()

            ' A StackFrame built with no arguments gives this method's own name,
            ' Aggiorna_Campi_Nulli_PROPRIETARI.
            Dim sf As New StackFrame
            ' Name has no class or parameter list, so the report shows only the form's Name and
            ' this bare method name.
            Dim currentMethodName As String = sf.GetMethod.Name

            ' vbCrLf puts the location on its own line under the exception text, both in the
            ' message box and in the copied text.
            Dim ErrString As String = ex.Message & vbCrLf & "(" & Me.Name & " - " & currentMethodName & ")"
            ' The modal box blocks until the user closes it. Only then is the same text placed on
            ' the clipboard.
            MsgBox(ErrString, MsgBoxStyle.Critical, "RalreNo error information ...")
            ' The message always has text, so SetText gets a non-empty string. A clipboard failure
            ' here is not caught and reaches the caller.
            Clipboard.Clear()
            ' Because Clear runs first, a failure in SetText leaves the clipboard empty rather
            ' than holding older data.
            Clipboard.SetText(ErrString)
        End Try
    End Sub

End Class
