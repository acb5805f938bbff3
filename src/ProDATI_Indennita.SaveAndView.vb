' Saves and browses the DataSets behind this form's grids, and scales the main C1TrueDBGrid. Each
' save method first ends the pending edit on its BindingSource, then pushes the dataset's changes
' through its data adapter with AcceptChangesDuringUpdate on, so saved rows become Unchanged and a
' later GetChanges finds none. The Verifica_ methods save the main and parcel datasets only after
' a Yes/No prompt, and the main one guards the reload paths (View All, F3, F4). Those paths build
' a SELECT and hand it to Load_DataBASE. The zoom menu items keep exactly one item checked and
' rescale the grid from stored baseline sizes, while grid clicks and navigation keys call the
' refresh routines for the current record.
Option Explicit On
Imports System
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports C1.Win.C1TrueDBGrid

Partial Public Class ProDATI_Indennita
    Inherits Form

#Region "ZALDENIX_DataBASE methods"

    ''' <summary>
    ''' Saves the pending parcel rows behind BindingSource2 to ZALDENIX_DATI_PARTICELLE without asking
    ''' the user first.
    ''' </summary>
    Public Sub Update_DataBASE_PARTICELLE()
        Try
            ' Lets pending window messages run before the wait cursor is shown and the save
            ' starts.
            Application.DoEvents()
            Cursor = Cursors.WaitCursor
            '_______________________________________________________________________________________________________
            '
            '   Update DataBASE
            '_______________________________________________________________________________________________________
            '
            BindingSource2.EndEdit()

            ' The change set is taken after EndEdit, so it includes the row that was still being
            ' edited.
            Dim CONTA_BGA_dataset As DataSet
            CONTA_BGA_dataset = BGA_dataset_PARTICELLE.GetChanges()
            ' The adapter call runs whenever the parcel dataset exists. If no row has changed,
            ' Update sends no commands.
            If Not IsNothing(BGA_dataset_PARTICELLE) Then
                ' With this on, each row is accepted as soon as its command succeeds. A second
                ' save therefore sends nothing for rows already written. If a row fails, the rows
                ' before it stay accepted.
                BGA_dataadapter_PARTICELLE.AcceptChangesDuringUpdate = True
                BGA_dataadapter_PARTICELLE.Update(BGA_dataset_PARTICELLE, "ZALDENIX_DATI_PARTICELLE")
                ' The command built by the command builder is stored on the adapter for the calls
                ' that follow. The Update above has already run with whatever command the adapter
                ' held.
                BGA_dataadapter_PARTICELLE.UpdateCommand = BGA_builder_PARTICELLE.GetUpdateCommand()
            End If

            Cursor = Cursors.Default
            '------------------------------------- 
        Catch ex As Exception
            Cursor = Cursors.Default
            ' A StackFrame created here describes the current method, so sf.Name gives the
            ' method's own name for the message. The same text goes to the message box and then to
            ' the clipboard, so the user can paste it.
            Dim st As New StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod
            Dim MsgTextError As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + sf.Name() + ")"
            MsgBox(MsgTextError, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(MsgTextError)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the pending owner rows behind BindingSource3 to ZALDENIX_DATI_PROPRIETARI without asking
    ''' the user first.
    ''' </summary>
    Public Sub Update_DataBASE_PROPRIETARI()
        Try
            Application.DoEvents()
            Cursor = Cursors.WaitCursor
            '_______________________________________________________________________________________________________
            '
            '   Update DataBASE
            '_______________________________________________________________________________________________________
            '
            BindingSource3.EndEdit()

            Dim CONTA_BGA_dataset As DataSet
            CONTA_BGA_dataset = BGA_dataset_PROPRIETARI.GetChanges()
            ' Unlike the parcel and address saves, this one skips the adapter entirely when
            ' GetChanges returns Nothing, which means there are no pending changes.
            If Not IsNothing(CONTA_BGA_dataset) Then
                BGA_dataadapter_PROPRIETARI.AcceptChangesDuringUpdate = True
                ' Update sends the inserts, updates and deletes for each changed row of
                ' ZALDENIX_DATI_PROPRIETARI, based on its RowState.
                BGA_dataadapter_PROPRIETARI.Update(BGA_dataset_PROPRIETARI, "ZALDENIX_DATI_PROPRIETARI")
                ' Stores the builder's generated update command on the adapter for later saves of
                ' the owner table.
                BGA_dataadapter_PROPRIETARI.UpdateCommand = BGA_builder_PROPRIETARI.GetUpdateCommand()
            End If
            Cursor = Cursors.Default
            '------------------------------------- 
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
    ''' Saves the pending address rows behind BindingSource4 to ZALDENIX_DATI_INDIRIZZI without asking
    ''' the user first.
    ''' </summary>
    Public Sub Update_DataBASE_INDIRIZZI()
        Try
            Application.DoEvents()
            Cursor = Cursors.WaitCursor
            '_______________________________________________________________________________________________________
            '
            '   Update DataBASE
            '_______________________________________________________________________________________________________
            '

            BindingSource4.EndEdit()

            Dim CONTA_BGA_dataset As DataSet
            CONTA_BGA_dataset = BGA_dataset_INDIRIZZI.GetChanges()
            ' Same pattern as the parcel save: the guard tests the dataset itself, and Update does
            ' nothing if no row has changed.
            If Not IsNothing(BGA_dataset_INDIRIZZI) Then
                BGA_dataadapter_INDIRIZZI.AcceptChangesDuringUpdate = True
                BGA_dataadapter_INDIRIZZI.Update(BGA_dataset_INDIRIZZI, "ZALDENIX_DATI_INDIRIZZI")
                ' Stores the builder's generated update command on the adapter for later address
                ' saves.
                BGA_dataadapter_INDIRIZZI.UpdateCommand = BGA_builder_INDIRIZZI.GetUpdateCommand()
            End If

            Cursor = Cursors.Default
            '------------------------------------- 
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
    ''' Commits the current edit on BindingSource1. If BGA_dataset has pending changes, it asks
    ''' whether to save them, and on Yes writes the ZALDENIX_LISTA_PROGETTO table. It returns True
    ''' both when the user saves and when the user declines. It returns False only when an exception
    ''' was caught. The reload paths exit when they get False, so a failed save leaves the unsaved
    ''' rows on screen instead of reloading over them.
    ''' </summary>
    Public Function Verifica_Modifiche_DataBASE() As Boolean
        Try
            Application.DoEvents()
            BindingSource1.EndEdit()
            ' GetChanges here covers every table of BGA_dataset, but a Yes saves only the one
            ' table named below.
            If Not IsNothing(BGA_dataset.GetChanges()) Then
                Dim result As System.Windows.Forms.DialogResult
                ' Button1 (Yes) is the default, so pressing Enter saves.
                result = MessageBox.Show("The database has been modified, do you want to save it ? ", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                If result = Windows.Forms.DialogResult.Yes Then

                    BGA_dataadapter.AcceptChangesDuringUpdate = True
                    ' Saves only the ZALDENIX_LISTA_PROGETTO table of BGA_dataset.
                    BGA_dataadapter.Update(BGA_dataset, "ZALDENIX_LISTA_PROGETTO")
                    BGA_dataadapter.UpdateCommand = BGA_builder.GetUpdateCommand()


                End If
            End If
            ' This line is reached after a save, after a No, and when there is nothing to save.
            Return True


            '------------------------------------- 
        Catch ex As Exception
            Cursor = Cursors.Default
            Dim st As New StackFrame
            Dim sf As System.Reflection.MethodBase = st.GetMethod
            Dim MsgTextError As String = ex.Message + vbCrLf + "(" + Me.Name + " - " + sf.Name() + ")"
            MsgBox(MsgTextError, MsgBoxStyle.Critical, "RalreNo error information ...")
            Clipboard.Clear()
            Clipboard.SetText(MsgTextError)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Prompts to save the parcel dataset, just as the main check does. It returns nothing, so
    ''' callers cannot tell a save from a refusal or a failure. The prompt appears only when the
    ''' parcel dataset has pending changes after EndEdit.
    ''' </summary>
    Public Sub Verifica_Modifiche_DataBASE_Particelle()
        Try
            Application.DoEvents()

            BindingSource2.EndEdit()
            Dim CONTA_BGA_dataset As DataSet
            CONTA_BGA_dataset = BGA_dataset_PARTICELLE.GetChanges()
            If Not IsNothing(CONTA_BGA_dataset) Then
                Dim result As System.Windows.Forms.DialogResult
                result = MessageBox.Show("The database has been modified, do you want to save it ? ", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                If result = Windows.Forms.DialogResult.Yes Then
                    ' On Yes, the parcel rows are accepted as they are written, so the next check
                    ' finds no changes for them.
                    BGA_dataadapter_PARTICELLE.AcceptChangesDuringUpdate = True
                    BGA_dataadapter_PARTICELLE.Update(BGA_dataset_PARTICELLE, "ZALDENIX_DATI_PARTICELLE")
                    BGA_dataadapter_PARTICELLE.UpdateCommand = BGA_builder_PARTICELLE.GetUpdateCommand()
                End If
            End If


            '------------------------------------- 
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
#Region "BGA_Zoom"
    ''' <summary>
    ''' Scales the grid from stored baseline values rather than from its current sizes, so zooms
    ''' never compound. For example, choosing 50% and then 200% gives twice the baseline, not the
    ''' baseline. CInt rounds halves to even: a baseline row height of 15 at 0.5 gives 7.5 and
    ''' becomes 8, while 13 gives 6.5 and becomes 6.
    ''' </summary>
    Private Sub BGA_Zoom(ByVal pcnt As Single)
        '
        ' Cambia le dimensioni delle colonne del Grid
        ' In base al valore scelto dal menu Zoom 
        '
        Try
            With C1TrueDBGrid1
                .RowHeight = CInt(BGA_Zoom_rowHeight * pcnt)
                .RecordSelectorWidth = CInt(BGA_Zoom_recSelWidth * pcnt)
                ' A new Font is built from the Normal style's current family at the scaled size.
                ' Only the size changes with the zoom.
                .Styles("Normal").Font = New Drawing.Font(.Styles("Normal").Font.FontFamily, BGA_Zoom_fontSize * pcnt)
                '
                ' Nota: usare .Splits[0] o .Splits[1]  se il Grid é diviso 
                '
                For iCol As Integer = 0 To .Splits(0).DisplayColumns.Count - 1
                    ' BGA_Zoom_colWidths is indexed by display-column position in split 0. If it
                    ' holds fewer entries than the grid has columns, indexing throws and the catch
                    ' below reports it.
                    .Splits(0).DisplayColumns(iCol).Width = CInt(CSng(BGA_Zoom_colWidths(iCol)) * pcnt)
                Next
            End With
            '-------------------------------------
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
#Region "Procedura Zoom 50% "
    ''' <summary>
    ''' Each of the nine zoom handlers checks its own item and clears the other eight, so the menu
    ''' behaves like a radio group. It then calls BGA_Zoom with its percentage as a fraction.
    ''' </summary>
    Private Sub Zoom50_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Zoom50.Click
        Try
            Zoom50.Checked = True
            Zoom60.Checked = False
            Zoom70.Checked = False
            Zoom80.Checked = False
            Zoom90.Checked = False
            Zoom100.Checked = False
            Zoom120.Checked = False
            Zoom150.Checked = False
            Zoom200.Checked = False
            BGA_Zoom(0.5)
            '------------------------------------- 
        Catch ex As Exception

            ' The zoom handlers use a shorter error path: the bare message goes to the clipboard
            ' first and is then shown with an exclamation icon, without the method name.
            Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)

        End Try
    End Sub
#End Region
#Region "Procedura Zoom 60% "
    Private Sub Zoom60_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Zoom60.Click
        Try
            Zoom50.Checked = False
            Zoom60.Checked = True
            Zoom70.Checked = False
            Zoom80.Checked = False
            Zoom90.Checked = False
            Zoom100.Checked = False
            Zoom120.Checked = False
            Zoom150.Checked = False
            Zoom200.Checked = False
            BGA_Zoom(0.6)
            '------------------------------------- 
        Catch ex As Exception

            Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)

        End Try
    End Sub
#End Region
#Region "Procedura Zoom 70% "
    Private Sub Zoom70_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Zoom70.Click
        Try
            Zoom50.Checked = False
            Zoom60.Checked = False
            Zoom70.Checked = True
            Zoom80.Checked = False
            Zoom90.Checked = False
            Zoom100.Checked = False
            Zoom120.Checked = False
            Zoom150.Checked = False
            Zoom200.Checked = False
            BGA_Zoom(0.7)
            '------------------------------------- 
        Catch ex As Exception

            Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)

        End Try
    End Sub
#End Region
#Region "Procedura Zoom 80% "
    Private Sub Zoom80_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Zoom80.Click
        Try
            Zoom50.Checked = False
            Zoom60.Checked = False
            Zoom70.Checked = False
            Zoom80.Checked = True
            Zoom90.Checked = False
            Zoom100.Checked = False
            Zoom120.Checked = False
            Zoom150.Checked = False
            Zoom200.Checked = False
            BGA_Zoom(0.8)
            '------------------------------------- 
        Catch ex As Exception

            Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)

        End Try
    End Sub
#End Region
#Region "Procedura Zoom 90% "
    Private Sub Zoom90_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Zoom90.Click
        Try
            Zoom50.Checked = False
            Zoom60.Checked = False
            Zoom70.Checked = False
            Zoom80.Checked = False
            Zoom90.Checked = True
            Zoom100.Checked = False
            Zoom120.Checked = False
            Zoom150.Checked = False
            Zoom200.Checked = False
            BGA_Zoom(0.9)
            '------------------------------------- 
        Catch ex As Exception

            Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)

        End Try


    End Sub
#End Region
#Region "Procedura Zoom 100% "
    Private Sub Zoom100_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Zoom100.Click
        Try
            Zoom50.Checked = False
            Zoom60.Checked = False
            Zoom70.Checked = False
            Zoom80.Checked = False
            Zoom90.Checked = False
            Zoom100.Checked = True
            Zoom120.Checked = False
            Zoom150.Checked = False
            Zoom200.Checked = False
            ' 100% restores the exact baseline sizes, apart from CInt rounding of the column
            ' widths.
            BGA_Zoom(1)
            '------------------------------------- 
        Catch ex As Exception

            Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)

        End Try
    End Sub
#End Region
#Region "Procedura Zoom 120% "
    Private Sub Zoom120_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Zoom120.Click
        Try
            Zoom50.Checked = False
            Zoom60.Checked = False
            Zoom70.Checked = False
            Zoom80.Checked = False
            Zoom90.Checked = False
            Zoom100.Checked = False
            Zoom120.Checked = True
            Zoom150.Checked = False
            Zoom200.Checked = False
            BGA_Zoom(1.2)
            '------------------------------------- 
        Catch ex As Exception

            Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)

        End Try
    End Sub
#End Region
#Region "Procedura Zoom 150% "
    Private Sub Zoom150_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Zoom150.Click
        Try
            Zoom50.Checked = False
            Zoom60.Checked = False
            Zoom70.Checked = False
            Zoom80.Checked = False
            Zoom90.Checked = False
            Zoom100.Checked = False
            Zoom120.Checked = False
            Zoom150.Checked = True
            Zoom200.Checked = False
            BGA_Zoom(1.5)
            '------------------------------------- 
        Catch ex As Exception

            Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)

        End Try
    End Sub
#End Region
#Region "Procedura Zoom 200% "
    Private Sub Zoom200_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Zoom200.Click
        Try
            Zoom50.Checked = False
            Zoom60.Checked = False
            Zoom70.Checked = False
            Zoom80.Checked = False
            Zoom90.Checked = False
            Zoom100.Checked = False
            Zoom120.Checked = False
            Zoom150.Checked = False
            Zoom200.Checked = True
            ' At 2 the font size doubles, and the row height and column widths double from their
            ' baselines.
            BGA_Zoom(2)
            '------------------------------------- 
        Catch ex As Exception

            Cursor = Cursors.Default
            Clipboard.Clear()
            Clipboard.SetText(ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)

        End Try
    End Sub
#End Region
    '-----------------------------------------------------------------------------
    Private Sub ViewAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewAllToolStripMenuItem.Click
        Try
            ' Exits only when the save check hit an error. After a Yes or a No, the reload below
            ' replaces the grid rows.
            If Not Verifica_Modifiche_DataBASE() Then Exit Sub
            Application.DoEvents()
            Cursor = Cursors.WaitCursor
            ' Clears every column's grid-side filter so none of them hides rows of the fresh full
            ' load.
            For icol As Integer = 0 To C1TrueDBGrid1.Columns.Count - 1
                C1TrueDBGrid1.Columns(icol).FilterText = ""
                C1TrueDBGrid1.Columns(icol).FilterApplyText = False
            Next
            Dim ZALDENIX_SQL_command_string As String

            ' Loads every row ordered by PROGRESSIVO_PROGETTO. Any exception in this handler ends
            ' it with no message.
            ZALDENIX_SQL_command_string = "SELECT * FROM ZALDENIX_LISTA_PROGETTO ORDER BY PROGRESSIVO_PROGETTO"

            Load_DataBASE(ZALDENIX_SQL_command_string)
            Cursor = Cursors.Default
        Catch ex As Exception

        End Try
    End Sub

    '-----------------------------------------------------------------------------
    Private Sub ColumnFilterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ColumnFilterToolStripMenuItem.Click
        '
        ' Mostra nelle colonne la possibilitá di applicare i filtri automatici alla 
        ' prima operazione di ricerca filtrata effettuata. 
        '
        Try
            ' Reads the menu item's Checked state at click time and sets or clears both the filter
            ' drop-down and multi-select on every column together.
            For i As Integer = 0 To C1TrueDBGrid1.Columns.Count - 1 Step 1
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
            ' Closing the form runs no save check in this handler.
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
    '-----------------------------------------------------------------------------
    Private Sub C1TrueDBGrid1_BeforeColUpdate(ByVal sender As Object, ByVal e As BeforeColUpdateEventArgs) Handles C1TrueDBGrid1.BeforeColUpdate
        Try
            ' Any cell edit about to be committed in the grid enables the save button.
            SaveDBbutton.Enabled = True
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
    Private Sub C1TrueDBGrid1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Click
    End Sub

    Private Sub C1TrueDBGrid1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyDown
        '   F3  inserisce un filtro e riordina la griglia
        '   F4  riordina la griglia
        '______________________________________________________________________
        Try
            ' F3 filters on the current column only. F4, below, searches every column. Both are
            ' ignored while Alt is held.
            If e.Alt = False And e.KeyCode = Keys.F3 Then
                If Not Verifica_Modifiche_DataBASE() Then Exit Sub
                Dim x As String
                Dim p As String
                Dim selector As String

                ' The prompt is prefilled with the current cell's value, and the filter uses the
                ' column's DataField, which is the database field name, not the caption.
                p = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).Value.ToString
                selector = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).DataField.ToString
                Dim col As Integer
                col = C1TrueDBGrid1.Col

                Dim Testo_std As String = "Enter text to search for in the current field." + vbCrLf _
                                            + vbCrLf + "Note: the use of the character '*' is allowed for partial selections: " _
                                                + "it allows all the characters between one or two parts of a searched text string to be omitted." + vbCrLf _
                                            + vbCrLf + "Digit a single asterisk to reorder the entire table according to the current field." + vbCrLf _
                                            + vbCrLf
                x = InputBox(Testo_std, "Zaldenix Info", p)

                ' Turns each '*' into the SQL LIKE wildcard '%'. A Count of -1 replaces all of
                ' them. A single '*' becomes '%', which matches every non-null value of the field,
                ' so the table is just reordered by it. Rows where the field is NULL do not match
                ' LIKE.
                x = Replace(x, "*", "%",, -1)         ' Find * and replace with %
                ' InputBox returns an empty string on Cancel. In VB an empty string compares equal
                ' to Nothing, so both Cancel and an empty entry end the search.
                If x = Nothing Then
                    Return
                End If
                ' Doubles single quotes so the text stays inside the quoted SQL literal. For
                ' example, O'Brien becomes O''Brien.
                x = Replace(x, "'", "''")
                '_______________________________________________________________________________________________________
                '
                '   Effettua la ricerca
                '_______________________________________________________________________________________________________
                '
                Cursor = Cursors.WaitCursor
                Dim ZALDENIX_SQL_command_string As String

                ' With field F and input Ro*, this gives: SELECT * FROM ZALDENIX_LISTA_PROGETTO
                ' WHERE [ZALDENIX_LISTA_PROGETTO.F] Like 'Ro%' ORDER BY F.
                ZALDENIX_SQL_command_string = "SELECT * FROM ZALDENIX_LISTA_PROGETTO WHERE [ZALDENIX_LISTA_PROGETTO." + selector + "] Like '" + x + "' ORDER BY " + selector

                Load_DataBASE(ZALDENIX_SQL_command_string)

                ' After the reload, Update_DataBASE and then
                ' Aggiorna_Particelle_Intestati_Indirizzi run in that order.
                Update_DataBASE()
                Aggiorna_Particelle_Intestati_Indirizzi()
                Cursor = Cursors.Default
            End If
            ' A separate If, not ElseIf. Since F3 and F4 are different keys, only one branch can
            ' run for a key press.
            If e.Alt = False And e.KeyCode = Keys.F4 Then
                If Not Verifica_Modifiche_DataBASE() Then Exit Sub
                Dim x As String
                Dim p As String
                Dim selector As String

                p = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).Value.ToString
                selector = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).DataField.ToString
                Dim col As Integer
                col = C1TrueDBGrid1.Col

                Dim Testo_std As String = "Enter text to search for all in the fields of table current ." + vbCrLf _
                                            + vbCrLf + "Note: the use of the character '*' is allowed for partial selections: it allows all the characters between " + "one or two parts of a searched text string to be omitted." + vbCrLf + vbCrLf + "Digit a single asterisk to reorder the entire table according to the current field." + vbCrLf + vbCrLf

                x = InputBox(Testo_std, "Zaldenix Info", p)

                ' Same wildcard, cancel and quote handling as F3. The one pattern x is then tested
                ' against every column, joined by OR.
                x = Replace(x, "*", "%",, -1)         ' Find * and replace with %
                If x = Nothing Then
                    Return
                End If
                x = Replace(x, "'", "''")

                Dim ZALDENIX_SQL_command_string As String
                ZALDENIX_SQL_command_string = "SELECT * FROM ZALDENIX_LISTA_PROGETTO "
                ZALDENIX_SQL_command_string = ZALDENIX_SQL_command_string + "WHERE "
                Dim stringa_LIKE As String
                stringa_LIKE = Nothing
                '------------------------------------                             
                For icol As Integer = 0 To C1TrueDBGrid1.Columns.Count - 1
                    '------------------------------------                
                    If icol = C1TrueDBGrid1.Columns.Count - 1 Then
                        ' The last column gets no trailing OR, so the condition closes cleanly
                        ' before ORDER BY. For example, with columns A and B:
                        ' "[ZALDENIX_LISTA_PROGETTO.A] LIKE 'x' OR [ZALDENIX_LISTA_PROGETTO.B] LIKE 'x' ".
                        stringa_LIKE = stringa_LIKE + "[ZALDENIX_LISTA_PROGETTO." + C1TrueDBGrid1.Columns(icol).DataField.ToString + "]" + " LIKE '" + x + "' "

                    Else

                        ' Every column except the last appends its LIKE test followed by OR.
                        stringa_LIKE = stringa_LIKE + "[ZALDENIX_LISTA_PROGETTO." + C1TrueDBGrid1.Columns(icol).DataField.ToString + "]" + " LIKE '" + x + "' OR "
                    End If
                    '------------------------------------
                Next
                '------------------------------------                             
                ZALDENIX_SQL_command_string = ZALDENIX_SQL_command_string + stringa_LIKE + "ORDER BY " + selector
                '_______________________________________________________________________________________________________
                '
                '   Effettua la ricerca
                '_______________________________________________________________________________________________________
                '
                Load_DataBASE(ZALDENIX_SQL_command_string)

                ' Unlike F3, this branch never sets the wait cursor.
                Update_DataBASE()
                Aggiorna_Particelle_Intestati_Indirizzi()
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

            ' Reacts on key release, so the grid has already moved to the new row or column when
            ' the refresh runs. Eight navigation keys are covered.
            If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up Or _
                    e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.PageDown Or _
                    e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or _
                    e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then

                ' Prompts to save the main dataset if it has pending changes. The refresh calls
                ' below run whatever it returns.
                Verifica_Modifiche_DataBASE()
                Aggiorna_Particelle_Intestati_Indirizzi()
                Aggiorna_Indirizzi()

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

    Private Sub C1TrueDBGrid1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles C1TrueDBGrid1.MouseClick
        '   Aggiorna la Griglia delle particelle sulla base del nuovo record selezionato 
        '
        Try
            ' A mouse click refreshes the related grids without the save prompt that keyboard
            ' navigation shows.
            Aggiorna_Particelle_Intestati_Indirizzi()
            Aggiorna_Indirizzi()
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
    Private Sub RibbonButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RibbonButton1.Click

        ' Copies the ribbon button's own caption to the clipboard. This handler has no error
        ' handling.
        Clipboard.Clear()
        Clipboard.SetText(RibbonButton1.Text)
    End Sub


End Class
