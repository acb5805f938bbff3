' Shows the ZALDENIX_DATI_PROPRIETARI table in a True DBGrid form, where the user can browse,
' search, zoom, edit, print and bulk-change it. Every data view comes from Load_DataBASE, which
' fills a fresh DataSet from a SELECT and binds it through BindingSource1. Saves go back through
' the adapter and command builder kept from that same call. Each reload replaces the dataset, so
' F3, F4, View all and closing first call Verifica_Modifiche_DataBASE, letting unsaved edits be
' written before they are dropped. Zoom scales the grid from sizes captured once at load, and the
' layout file is saved on close only at 100%. The delete-all, date-format and import commands run
' SQL on short-lived connections of their own and then reload, while the Null fill only runs its
' UPDATEs.
Imports C1.Win.C1TrueDBGrid
Imports System.Data.OleDb

''' <summary>
''' Window over ZALDENIX_DATI_PROPRIETARI. Grid edits go through TORMEDOR_dataset and the adapter built
''' in Load_DataBASE. The bulk commands (delete all, date format, Null fill, imports) write straight
''' to the database file and then reload the grid.
''' </summary>
Public Class ProDATI_Proprietari

  ''' <summary>
  ''' Connection used by Load_DataBASE. It is opened only for the Fill and closed again afterwards;
  ''' the adapter's Update opens and closes it by itself when saving.
  ''' </summary>
  Dim TORMEDOR_connection As OleDbConnection
  ''' <summary>
  ''' Adapter, dataset and builder from the latest successful Load_DataBASE call, always replaced
  ''' together. The builder derives the INSERT, UPDATE and DELETE commands from the adapter's
  ''' SELECT, which works only while that SELECT reads this single table and the table has a primary
  ''' key or unique column.
  ''' </summary>
  Dim TORMEDOR_dataadapter As OleDbDataAdapter
  Dim TORMEDOR_dataset As DataSet
  Dim TORMEDOR_builder As OleDbCommandBuilder
  Dim TORMEDOR_connection_db2 As OleDbConnection
  Dim TORMEDOR_dataadapter_db2 As OleDbDataAdapter
  Dim TORMEDOR_dataset_db2 As DataSet
  Dim TORMEDOR_builder_db2 As OleDbCommandBuilder

  Dim QRY_STRING_Order As String = Nothing


    ''' <summary>
    ''' Runs QRY_STRING against the project database and rebinds the grid to the result. The query
    ''' is stored in My.Settings.TORMEDOR_LastQRY first, so it is recorded even when the fill then
    ''' fails. The table name given to Fill, the DataMember and the SetDataBinding member are the
    ''' same string, and all three must stay in step for the grid to find its rows.
    ''' </summary>
    Public Sub Load_DataBASE(ByVal QRY_STRING As String)
    Try
      My.Settings.TORMEDOR_LastQRY = QRY_STRING
      Dim QRY_STRING_LOC As String
      QRY_STRING_LOC = QRY_STRING

      ' apro il databse
      TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
      TORMEDOR_connection.Open()
      ' costruisco il dataset 
      Dim new_dataset As DataSet = New DataSet()
      Dim new_dataadapter As OleDbDataAdapter = New OleDbDataAdapter(QRY_STRING_LOC, TORMEDOR_connection)
      ' Creating the builder attaches it to the new adapter, which is what lets a later Update
      ' produce commands for rows edited, added or deleted in the grid.
      Dim new_builder As OleDbCommandBuilder = New OleDbCommandBuilder(new_dataadapter)

      ' carico nel dataset
      new_dataadapter.Fill(new_dataset, "ZALDENIX_DATI_PROPRIETARI")
      ' If Open or Fill throws, control reaches the Catch before these assignments, so the
      ' previous dataset, adapter and builder stay bound and usable for saving.
      TORMEDOR_dataset = new_dataset
      TORMEDOR_dataadapter = new_dataadapter
      TORMEDOR_builder = new_builder

      ' collego la BindingSource al dataset
      BindingSource1.DataSource = TORMEDOR_dataset
      BindingSource1.DataMember = "ZALDENIX_DATI_PROPRIETARI"

      ' collego la griglia al dataset tramite la bindingsource 
      C1TrueDBGrid1.DataSource = BindingSource1
      C1TrueDBGrid1.SetDataBinding(BindingSource1, "ZALDENIX_DATI_PROPRIETARI", True)
      'chiudo il database 
      TORMEDOR_connection.Close()
    Catch ex As Exception
      ' Closes the connection when Open or Fill failed part way. Close on a connection that is
      ' already closed does nothing, so this is harmless whatever step failed.
      If TORMEDOR_connection IsNot Nothing Then TORMEDOR_connection.Close()
      Me.Cursor = Cursors.Default
      ' A StackFrame built with no arguments describes the method it is created in, so the text
      ' reads as the exception message, a line break, then "(form Name - Load_DataBASE)". The same
      ' text is shown in a message box and placed on the clipboard, and every handler below
      ' reports errors this way.
      Dim SF As New StackFrame()
      Dim MM_SubName As String = ex.Message + Chr(13) + Chr(10) + "(" + Me.Name + " - " + SF.GetMethod.Name() + ")"
      MsgBox(MM_SubName, MsgBoxStyle.Critical, "RalreNo  error information ...")
      Clipboard.Clear()
      Clipboard.SetText(MM_SubName)
    End Try
  End Sub

  ''' <summary>
  ''' Mirrors the grid cursor on the ribbon: the current cell's value goes onto RibbonButton1, and
  ''' the labels show the 1-based position. For example Row 0, Col 2 shows "Row 1" and "Col 3". It
  ''' is called after navigation keys, mouse clicks, searches, imports and the form load.
  ''' </summary>
  Public Sub Aggiorna_Dati_Griglia()

    Try
      ' A DBNull cell turns into an empty string here, so the button goes blank for empty fields.
      RibbonButton1.Text = C1TrueDBGrid1.Item(C1TrueDBGrid1.Row, C1TrueDBGrid1.Col).ToString
      RibbonLabel1.Text = "Row " & CStr(C1TrueDBGrid1.Row + 1)
      RibbonLabel2.Text = "Col " & CStr(C1TrueDBGrid1.Col + 1)
    Catch ex As Exception
      Me.Cursor = Cursors.Default
      Dim SF As New StackFrame()
      Dim MM_SubName As String = ex.Message + Chr(13) + Chr(10) + "(" + Me.Name + " - " + SF.GetMethod.Name() + ")"
      MsgBox(MM_SubName, MsgBoxStyle.Critical, "RalreNo error information ...")
      Clipboard.Clear()
      Clipboard.SetText(MM_SubName)
    End Try
  End Sub

  ''' <summary>
  ''' Commits the pending cell edit, then writes the dataset's added, changed and deleted rows
  ''' through the adapter. GetChanges returns Nothing when no row has changed, and that skips the
  ''' write. With AcceptChangesDuringUpdate set, each row written is marked unchanged, so an
  ''' immediate second call writes nothing.
  ''' </summary>
  Public Sub Update_DataBASE()

    Try
      ' DoEvents lets pending paint messages run before the wait cursor appears and the save
      ' blocks the UI thread.
      Application.DoEvents()
      Me.Cursor = Cursors.WaitCursor
      BindingSource1.EndEdit()
      If Not IsNothing(TORMEDOR_dataset.GetChanges()) Then
        TORMEDOR_dataadapter.AcceptChangesDuringUpdate = True
        TORMEDOR_dataadapter.Update(TORMEDOR_dataset, "ZALDENIX_DATI_PROPRIETARI")
        TORMEDOR_dataadapter.UpdateCommand = TORMEDOR_builder.GetUpdateCommand()
      End If
      Me.Cursor = Cursors.Default
    Catch ex As Exception
      Me.Cursor = Cursors.Default
      Dim SF As New StackFrame()
      Dim MM_SubName As String = ex.Message + Chr(13) + Chr(10) + "(" + Me.Name + " - " + SF.GetMethod.Name() + ")"
      MsgBox(MM_SubName, MsgBoxStyle.Critical, "RalreNo error information ...")
      Clipboard.Clear()
      Clipboard.SetText(MM_SubName)
    End Try
  End Sub

  ''' <summary>
  ''' Asks whether to save before edits would be lost. It returns False only when the check or the
  ''' save throws, so callers that stop on False keep both the grid and the unsaved edits. Answering
  ''' No returns True without saving, and the caller's reload then discards the edits along with the
  ''' old dataset. With no changes, no prompt is shown.
  ''' </summary>
  Public Function Verifica_Modifiche_DataBASE() As Boolean

    Try
      Dim risultato As DialogResult
      Application.DoEvents()

      BindingSource1.EndEdit()
      If Not IsNothing(TORMEDOR_dataset.GetChanges()) Then
        ' Yes is the default button, so pressing Enter saves.
        risultato = MessageBox.Show("The database has been modified, do you want to save it ? ", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
        If DialogResult.Yes = risultato Then
          TORMEDOR_dataadapter.AcceptChangesDuringUpdate = True
          TORMEDOR_dataadapter.Update(TORMEDOR_dataset, "ZALDENIX_DATI_PROPRIETARI")
          TORMEDOR_dataadapter.UpdateCommand = TORMEDOR_builder.GetUpdateCommand()
        End If
      End If
      Return True
    Catch ex As Exception
      Me.Cursor = Cursors.Default
      Dim SF As New StackFrame()
      Dim MM_SubName As String = ex.Message + Chr(13) + Chr(10) + "(" + Me.Name + " - " + SF.GetMethod.Name() + ")"
      MsgBox(MM_SubName, MsgBoxStyle.Critical, "RalreNo error information ...")
      Clipboard.Clear()
      Clipboard.SetText(MM_SubName)
      Return False
    End Try
  End Function

  Private Sub BasiCOD_Diritti_DragOver(sender As Object, e As DragEventArgs) Handles Me.DragOver

  End Sub

#Region "Gestione ZOOM griglia"
  ''' <summary>
  ''' Grid sizes captured once in the Load handler, after the saved layout was applied. Every zoom
  ''' level scales from these, not from the current sizes. For example, 150% followed by 50% gives
  ''' half the original size rather than 75% of it.
  ''' </summary>
  Dim TORMEDOR_Zoom_rowHeight As Integer
  Dim TORMEDOR_Zoom_recSelWidth As Integer
  Dim TORMEDOR_Zoom_fontSize As Single
  ''' <summary>
  ''' One width per display column of split 0, in the column order at load time. TORMEDOR_Zoom reads
  ''' it by the same index.
  ''' </summary>
  Dim TORMEDOR_Zoom_colWidths As New ArrayList

  ''' <summary>
  ''' Scales row height, record selector width, Normal font size and every column width by pcnt.
  ''' Integer properties round the product, with halves going to the even value: a row height of 25
  ''' at 0.5 gives 12.5 and is stored as 12. If the split has more display columns than were
  ''' captured, reading the list throws part way, after the earlier columns were already resized,
  ''' and the Catch reports it.
  ''' </summary>
  Private Sub TORMEDOR_Zoom(ByVal pcnt As Single)
    Try
      C1TrueDBGrid1.RowHeight = TORMEDOR_Zoom_rowHeight * pcnt
      C1TrueDBGrid1.RecordSelectorWidth = TORMEDOR_Zoom_recSelWidth * pcnt
      ' A new Font built from family and size only comes out in the regular style, so any bold or
      ' italic of the Normal style is not kept by zooming.
      C1TrueDBGrid1.Styles("Normal").Font = New Font(C1TrueDBGrid1.Styles("Normal").Font.FontFamily, TORMEDOR_Zoom_fontSize * pcnt)
      Dim i As Integer
      For i = 0 To C1TrueDBGrid1.Splits(0).DisplayColumns.Count - 1
        ' Column i takes the width captured for column i times the factor; a captured width of 100
        ' at pcnt 1.2 becomes 120.
        C1TrueDBGrid1.Splits(0).DisplayColumns(i).Width = CSng(TORMEDOR_Zoom_colWidths(i)) * pcnt
      Next i
    Catch ex As Exception
      Me.Cursor = Cursors.Default
      Dim SF As New StackFrame()
      Dim MM_SubName As String = ex.Message + Chr(13) + Chr(10) + "(" + Me.Name + " - " + SF.GetMethod.Name() + ")"
      MsgBox(MM_SubName, MsgBoxStyle.Critical, "RalreNo error information ...")
      Clipboard.Clear()
      Clipboard.SetText(MM_SubName)
    End Try
  End Sub

  ''' <summary>
  ''' Each zoom item unchecks the other eight and checks itself, so exactly one level stays marked.
  ''' The mark matters beyond the menu: the FormClosed handler saves the grid layout only while
  ''' Zoom100 is checked.
  ''' </summary>
  Private Sub Zoom50_Click(sender As Object, e As EventArgs) Handles Zoom50.Click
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
      TORMEDOR_Zoom(0.5)
    Catch ex As Exception
      ' Zoom handlers report only the exception message, without the form and method suffix the
      ' other handlers add.
      Me.Cursor = Cursors.Default
      Clipboard.Clear()
      Clipboard.SetText(ex.Message)
      MsgBox(ex.Message, MsgBoxStyle.Exclamation)
    End Try
  End Sub

  ''' <summary>
  ''' Same pattern with factor 0.6: a captured column width of 100 becomes 60.
  ''' </summary>
  Private Sub Zoom60_Click(sender As Object, e As EventArgs) Handles Zoom60.Click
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
      TORMEDOR_Zoom(0.6)
    Catch ex As Exception
      Me.Cursor = Cursors.Default
      Clipboard.Clear()
      Clipboard.SetText(ex.Message)
      MsgBox(ex.Message, MsgBoxStyle.Exclamation)
    End Try
  End Sub

  ''' <summary>
  ''' Same pattern with factor 0.7: a captured column width of 100 becomes 70.
  ''' </summary>
  Private Sub Zoom70_Click(sender As Object, e As EventArgs) Handles Zoom70.Click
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
      TORMEDOR_Zoom(0.7)
    Catch ex As Exception
      Me.Cursor = Cursors.Default
      Clipboard.Clear()
      Clipboard.SetText(ex.Message)
      MsgBox(ex.Message, MsgBoxStyle.Exclamation)
    End Try
  End Sub

  ''' <summary>
  ''' Same pattern with factor 0.8: a captured column width of 100 becomes 80.
  ''' </summary>
  Private Sub Zoom80_Click(sender As Object, e As EventArgs) Handles Zoom80.Click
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
      TORMEDOR_Zoom(0.8)
    Catch ex As Exception
      Me.Cursor = Cursors.Default
      Clipboard.Clear()
      Clipboard.SetText(ex.Message)
      MsgBox(ex.Message, MsgBoxStyle.Exclamation)
    End Try
  End Sub

  ''' <summary>
  ''' Same pattern with factor 0.9: a captured column width of 100 becomes 90.
  ''' </summary>
  Private Sub Zoom90_Click(sender As Object, e As EventArgs) Handles Zoom90.Click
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
      TORMEDOR_Zoom(0.9)
    Catch ex As Exception
      Me.Cursor = Cursors.Default
      Clipboard.Clear()
      Clipboard.SetText(ex.Message)
      MsgBox(ex.Message, MsgBoxStyle.Exclamation)
    End Try
  End Sub

  ''' <summary>
  ''' Factor 1 puts back exactly the sizes captured at load. Checking this item is also what lets
  ''' the layout be saved again on close.
  ''' </summary>
  Private Sub Zoom100_Click(sender As Object, e As EventArgs) Handles Zoom100.Click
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
      TORMEDOR_Zoom(1)
    Catch ex As Exception
      Me.Cursor = Cursors.Default
      Clipboard.Clear()
      Clipboard.SetText(ex.Message)
      MsgBox(ex.Message, MsgBoxStyle.Exclamation)
    End Try
  End Sub

  ''' <summary>
  ''' Same pattern with factor 1.2: a captured row height of 20 becomes 24.
  ''' </summary>
  Private Sub Zoom120_Click(sender As Object, e As EventArgs) Handles Zoom120.Click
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
      TORMEDOR_Zoom(1.2)
    Catch ex As Exception
      Me.Cursor = Cursors.Default
      Clipboard.Clear()
      Clipboard.SetText(ex.Message)
      MsgBox(ex.Message, MsgBoxStyle.Exclamation)
    End Try
  End Sub

  ''' <summary>
  ''' Same pattern with factor 1.5: a row height of 25 gives 37.5, stored as 38 because halves round
  ''' to the even value.
  ''' </summary>
  Private Sub Zoom150_Click(sender As Object, e As EventArgs) Handles Zoom150.Click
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
      TORMEDOR_Zoom(1.5)
    Catch ex As Exception
      Me.Cursor = Cursors.Default
      Clipboard.Clear()
      Clipboard.SetText(ex.Message)
      MsgBox(ex.Message, MsgBoxStyle.Exclamation)
    End Try
  End Sub

  ''' <summary>
  ''' Same pattern with factor 2, doubling every captured size; the font size is doubled too.
  ''' </summary>
  Private Sub Zoom200_Click(sender As Object, e As EventArgs) Handles Zoom200.Click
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
      TORMEDOR_Zoom(2)
    Catch ex As Exception
      Me.Cursor = Cursors.Default
      Clipboard.Clear()
      Clipboard.SetText(ex.Message)
      MsgBox(ex.Message, MsgBoxStyle.Exclamation)
    End Try
  End Sub
#End Region

  ''' <summary>
  ''' Clears every column filter and reloads the whole table, undoing an F3 or F4 search. If saving
  ''' pending edits fails, it returns before clearing or reloading anything.
  ''' </summary>
  Private Sub ViewAllToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewAllToolStripMenuItem.Click
    Try
      If Not Verifica_Modifiche_DataBASE() Then Exit Sub
      Dim QRY_STRING_LOC As String
      Application.DoEvents()
      Me.Cursor = Cursors.WaitCursor
      ' The filters are reset before the reload so that no column condition keeps hiding rows of
      ' the freshly loaded data.
      For i As Integer = 0 To Me.C1TrueDBGrid1.Columns.Count - 1
        C1TrueDBGrid1.Columns(i).FilterText = ""
        C1TrueDBGrid1.Columns(i).FilterApplyText = False
      Next
      QRY_STRING_LOC = "SELECT * FROM ZALDENIX_DATI_PROPRIETARI "
      Load_DataBASE(QRY_STRING_LOC)
      Me.Cursor = Cursors.Default
    Catch ex As Exception
    End Try
  End Sub

  ''' <summary>
  ''' Toggles the filter dropdown, with multi-select, on every column. The new state is the opposite
  ''' of the menu check mark as read before the loop. The mark is only set inside the loop, so with
  ''' zero columns it stays as it was.
  ''' </summary>
  Private Sub ColumnFilterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ColumnFilterToolStripMenuItem.Click
    Try
      Dim Filtro_Attivo As Boolean = Not ColumnFilterToolStripMenuItem.Checked
      For i As Integer = 0 To C1TrueDBGrid1.Columns.Count - 1
        If Filtro_Attivo Then
          C1TrueDBGrid1.Columns(i).FilterDropdown = True
          C1TrueDBGrid1.Columns(i).FilterMultiSelect = True
          ColumnFilterToolStripMenuItem.Checked = True
        Else
          C1TrueDBGrid1.Columns(i).FilterDropdown = False
          C1TrueDBGrid1.Columns(i).FilterMultiSelect = False
          ColumnFilterToolStripMenuItem.Checked = False
        End If
      Next
    Catch ex As Exception
      Me.Cursor = Cursors.Default
      Dim SF As New StackFrame()
      Dim MM_SubName As String = ex.Message + Chr(13) + Chr(10) + "(" + Me.Name + " - " + SF.GetMethod.Name() + ")"
      MsgBox(MM_SubName, MsgBoxStyle.Critical, "RalreNo error information ...")
      Clipboard.Clear()
      Clipboard.SetText(MM_SubName)
    End Try
  End Sub

  Private Sub ExportDataToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExportDataToolStripMenuItem.Click
    Try
      Me.C1TrueDBGrid1.ExportTo()
    Catch ex As Exception
      Me.Cursor = Cursors.Default
      Dim SF As New StackFrame()
      Dim MM_SubName As String = ex.Message + Chr(13) + Chr(10) + "(" + Me.Name + " - " + SF.GetMethod.Name() + ")"
      MsgBox(MM_SubName, MsgBoxStyle.Critical, "RalreNo error information ...")
      Clipboard.Clear()
      Clipboard.SetText(MM_SubName)
    End Try
  End Sub

  ''' <summary>
  ''' Closing raises FormClosed, which offers to save edits and stores the grid layout.
  ''' </summary>
  Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
    Try
      Me.Close()
    Catch ex As Exception
      Me.Cursor = Cursors.Default
      Dim SF As New StackFrame()
      Dim MM_SubName As String = ex.Message + Chr(13) + Chr(10) + "(" + Me.Name + " - " + SF.GetMethod.Name() + ")"
      MsgBox(MM_SubName, MsgBoxStyle.Critical, "RalreNo error information ...")
      Clipboard.Clear()
      Clipboard.SetText(MM_SubName)
    End Try
  End Sub

  ''' <summary>
  ''' Any cell edit the grid is about to commit enables the save button. SaveDBbutton_Click disables
  ''' it again after writing.
  ''' </summary>
  Private Sub C1TrueDBGrid1_BeforeColUpdate(sender As Object, e As BeforeColUpdateEventArgs) Handles C1TrueDBGrid1.BeforeColUpdate
    Try
      SaveDBbutton.Enabled = True
    Catch ex As Exception
      Me.Cursor = Cursors.Default
      Dim SF As New StackFrame()
      Dim MM_SubName As String = ex.Message + Chr(13) + Chr(10) + "(" + Me.Name + " - " + SF.GetMethod.Name() + ")"
      MsgBox(MM_SubName, MsgBoxStyle.Critical, "RalreNo error information ...")
      Clipboard.Clear()
      Clipboard.SetText(MM_SubName)
    End Try
  End Sub

  Private Sub C1TrueDBGrid1_Click(sender As Object, e As EventArgs) Handles C1TrueDBGrid1.Click
  End Sub

  ''' <summary>
  ''' F3 searches the current column and F4 searches every column; with Alt held, both keys are
  ''' ignored. Each first offers to save, because Load_DataBASE replaces the dataset. The input box
  ''' is prefilled with the current cell's value, so pressing OK without typing lists the rows whose
  ''' field equals that value.
  ''' </summary>
  Private Sub C1TrueDBGrid1_KeyDown(sender As Object, e As KeyEventArgs) Handles C1TrueDBGrid1.KeyDown
    Try
      Dim In_Data As String
      Dim Data As String
      Dim Data_fld As String
      Dim IntCol As Integer

      If e.Alt = False And e.KeyCode = Keys.F3 Then
        If Not Verifica_Modifiche_DataBASE() Then Exit Sub
        '          modifico su singolo elemento
        Data = C1TrueDBGrid1.Columns.Item(C1TrueDBGrid1.Col).Value.ToString
        Data_fld = C1TrueDBGrid1.Columns.Item(C1TrueDBGrid1.Col).DataField.ToString
        IntCol = C1TrueDBGrid1.Col
        In_Data = InputBox("Enter text to search for in the current field." + Chr(13) + Chr(10) + Chr(13) + Chr(10) + "Note: the use of the character '*' is allowed for partial selections: it allows all the characters between one or two parts of a searched text string to be omitted." + Chr(13) + Chr(10) + Chr(13) + Chr(10) + "Digit a single asterisk to reorder the entire table according to the current field." + Chr(13) + Chr(10) + Chr(13) + Chr(10), "Zaldenix Info", Data)
        ' The user's '*' becomes the SQL wildcard '%'. For example "ros*" becomes "ros%" and
        ' matches values starting with ros. A lone "*" becomes "%", which matches every non-null
        ' value and so only reorders the table by the current field.
        In_Data = Replace(In_Data, "*", "%")
        ' InputBox returns an empty string on Cancel, and VB string comparison treats that as
        ' equal to Nothing. So Cancel, or clearing the box, ends the search without reloading.
        If In_Data = Nothing Then
          Exit Sub
        End If
        ' Single quotes are doubled so they stay inside the SQL literal: an input of ab'c becomes
        ' ab''c.
        In_Data = Replace(In_Data, "'", "''")
        Me.Cursor = Cursors.WaitCursor
        ' For field NOME and input "ros%", this builds SELECT * ... WHERE
        ' [ZALDENIX_DATI_PROPRIETARI.NOME] Like 'ros%' ORDER BY NOME. The query still reads this
        ' one table, so the builder can still make save commands for the rows found.
        Dim QRY_STRING_LOC As String = "SELECT * FROM ZALDENIX_DATI_PROPRIETARI WHERE [ZALDENIX_DATI_PROPRIETARI." + Data_fld + "] Like '" + In_Data + "' ORDER BY " + Data_fld + ""
        Load_DataBASE(QRY_STRING_LOC)
        Update_DataBASE()
        Aggiorna_Dati_Griglia()
        Me.Cursor = Cursors.Default
      End If

      ' Same save prompt, prefilled input, wildcard and quote handling as F3, but the WHERE clause
      ' tests every grid column, joined with OR.
      If e.Alt = False And e.KeyCode = Keys.F4 Then
        If Not Verifica_Modifiche_DataBASE() Then Exit Sub
        '   modifico su singolo elemento
        Data = C1TrueDBGrid1.Columns.Item(C1TrueDBGrid1.Col).Value.ToString
        Data_fld = C1TrueDBGrid1.Columns.Item(C1TrueDBGrid1.Col).DataField.ToString
        IntCol = C1TrueDBGrid1.Col
        In_Data = InputBox("Enter text to search for all in the fields of table current ." + Chr(13) + Chr(10) + Chr(13) + Chr(10) + "Note: the use of the character '*' is allowed for partial selections: it allows all the characters between one or two parts of a searched text string to be omitted." + Chr(13) + Chr(10) + Chr(13) + Chr(10) + "Digit a single asterisk to reorder the entire table according to the current field." + Chr(13) + Chr(10) + Chr(13) + Chr(10), "Zaldenix Info", Data)
        In_Data = Replace(In_Data, "*", "%")
        If In_Data = Nothing Then
          Exit Sub
        End If
        In_Data = Replace(In_Data, "'", "''")

        Dim QRY_STRING_LOC As String = "SELECT * FROM ZALDENIX_DATI_PROPRIETARI "
        QRY_STRING_LOC = QRY_STRING_LOC + "WHERE "
        Dim Qry_Str As String = Nothing
        ' One LIKE per grid column joined by OR, the last one without a trailing OR. With columns
        ' A and B and input 'ros%', this gives "[ZALDENIX_DATI_PROPRIETARI.A] LIKE 'ros%' OR
        ' [ZALDENIX_DATI_PROPRIETARI.B] LIKE 'ros%' ". Results are ordered by the current column.
        For i As Integer = 0 To C1TrueDBGrid1.Columns.Count - 1
          If i = C1TrueDBGrid1.Columns.Count - 1 Then
            Qry_Str = Qry_Str + "[ZALDENIX_DATI_PROPRIETARI." + C1TrueDBGrid1.Columns(i).DataField.ToString + "] LIKE '" + In_Data + "' "
          Else
            Qry_Str = Qry_Str + "[ZALDENIX_DATI_PROPRIETARI." + C1TrueDBGrid1.Columns(i).DataField.ToString + "] LIKE '" + In_Data + "' OR "
          End If
        Next
        ' ORDER BY uses the column under the cursor, not the columns searched, so an all-field
        ' search is sorted by the field the user was on.
        QRY_STRING_LOC = QRY_STRING_LOC + Qry_Str + "ORDER BY " + Data_fld + ""
        Load_DataBASE(QRY_STRING_LOC)
        Update_DataBASE()
        Aggiorna_Dati_Griglia()
      End If
    Catch ex As Exception
      Me.Cursor = Cursors.Default
      Dim SF As New StackFrame()
      Dim MM_SubName As String = ex.Message + Chr(13) + Chr(10) + "(" + Me.Name + " - " + SF.GetMethod.Name() + ")"
      MsgBox(MM_SubName, MsgBoxStyle.Critical, "RalreNo error information ...")
      Clipboard.Clear()
      Clipboard.SetText(MM_SubName)
    End Try
  End Sub

  ''' <summary>
  ''' Only the navigation keys refresh the ribbon readout; typing inside a cell leaves it unchanged.
  ''' </summary>
  Private Sub C1TrueDBGrid1_KeyUp(sender As Object, e As KeyEventArgs) Handles C1TrueDBGrid1.KeyUp
    Try
      If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up Or e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.PageDown Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then
        Aggiorna_Dati_Griglia()
      End If
    Catch ex As Exception
      Me.Cursor = Cursors.Default
      Dim SF As New StackFrame()
      Dim MM_SubName As String = ex.Message + Chr(13) + Chr(10) + "(" + Me.Name + " - " + SF.GetMethod.Name() + ")"
      MsgBox(MM_SubName, MsgBoxStyle.Critical, "RalreNo error information ...")
      Clipboard.Clear()
      Clipboard.SetText(MM_SubName)
    End Try
  End Sub

  ''' <summary>
  ''' Refreshes the readout so it follows a cell chosen with the mouse.
  ''' </summary>
  Private Sub C1TrueDBGrid1_MouseClick(sender As Object, e As MouseEventArgs) Handles C1TrueDBGrid1.MouseClick
    Try
      Aggiorna_Dati_Griglia()
    Catch ex As Exception
      Me.Cursor = Cursors.Default
      Dim SF As New StackFrame()
      Dim MM_SubName As String = ex.Message + Chr(13) + Chr(10) + "(" + Me.Name + " - " + SF.GetMethod.Name() + ")"
      MsgBox(MM_SubName, MsgBoxStyle.Critical, "RalreNo error information ...")
      Clipboard.Clear()
      Clipboard.SetText(MM_SubName)
    End Try
  End Sub

  ''' <summary>
  ''' Copies the cell value shown on the button, as last set by Aggiorna_Dati_Griglia.
  ''' </summary>
  Private Sub RibbonButton1_Click(sender As Object, e As EventArgs) Handles RibbonButton1.Click
    Clipboard.Clear()
    Clipboard.SetText(RibbonButton1.Text)
  End Sub

  ''' <summary>
  ''' Fills the table from another Access file in two INSERT ... SELECT passes. The first pass takes
  ''' the rows of 2000_DATI_PERSONEFISICHE, the second those of 2000_DATI_PERSONEGIURIDICHE, each
  ''' joined with 2000_DATI_TITOLARITA on IDENTIFICATIVO_SOGGETTO. The commands run on a connection
  ''' to the chosen source file and write into the project file named in the INSERT target.
  ''' Afterwards the Null fill runs and the grid reloads.
  ''' </summary>
  Private Sub ImportFromXREFToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportFromXREFToolStripMenuItem.Click

    Try
      ' Rows.Count - 1 <> -1 is true when the grid shows at least one row, so the import runs only
      ' on an empty grid. The count reflects the last query loaded, not the whole table.
      If C1TrueDBGrid1.Splits(0).Rows.Count - 1 <> -1 Then
        MsgBox("Importazione possibile solo con base dati vuota ...", MsgBoxStyle.Exclamation, "Zaldenix Info")
        Exit Sub
      End If
      Dim objReader As New OpenFileDialog()
      objReader.RestoreDirectory = True
      objReader.AddExtension = True
      objReader.ValidateNames = True
      objReader.ShowHelp = True
      objReader.DefaultExt = "accdb"
      objReader.FileName = ""
      objReader.Title = "Open Microsoft database"
      objReader.Filter = "Microsoft db (*.accdb)|*.accdb|All Files (*.*)|*.*"
      objReader.FilterIndex = 1
      objReader.InitialDirectory = My.Settings.User_MYDOCUMENT_DATABASE_FOLDER
      If objReader.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()
        ' The chosen path becomes an ACE OLE DB connection string in
        ' My.Settings.TORMEDOR_PRJ_strConn_XREF, and both INSERT passes open that string.
        My.Settings.TORMEDOR_PRJ_strConn_XREF = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" + objReader.FileName
        Dim dataora As Date
        Dim risultato As String

        dataora = DateTime.Now
        ' Today's date goes as a text literal into DATA_ESTRAZIONEDATI_UTE of every imported row:
        ' day 5 of month 3 gives "05/03/" followed by the year. In a custom format the "/" is the
        ' current culture's date separator, so a culture that uses "." writes 05.03 and so on.
        risultato = dataora.ToString("dd/MM/yyyy")
        ' The bracketed prefix names the project file, so the engine, while connected to the
        ' source file, writes into that file's table. Columns are matched by position; the 15th
        ' selected value, COGNOME, fills COGNOME_RAGIONESOCIALE. RIGHT JOIN keeps every row of
        ' 2000_DATI_PERSONEFISICHE, so a row with no matching title row is still inserted, with
        ' the title fields Null.
        Dim TORMEDOR_Qry As String = "INSERT INTO [" & My.Settings.ProjectNAME_FOLDER & "\" & My.Settings.ProjectNAME_ACCDB & ";pwd=PASSWORD_PLACEHOLDER].ZALDENIX_DATI_PROPRIETARI " +
                        "( IDENTIFICATIVO_IMMOBILE, TIPO_IMMOBILE, CODICE_DIRITTO, TITOLO_NON_CODIFICATO, QUOTA_NUMERATORE, QUOTA_DENOMINATORE, REGIME, SOGGETTO_DI_RIFERIMENTO, PARTITA, DATA_ESTRAZIONEDATI_UTE, CODICE_AMMINISTRATIVO, " +
                        "SEZIONE, IDENTIFICATIVO_SOGGETTO, TIPO_SOGGETTO, COGNOME_RAGIONESOCIALE, NOME, SESSO, DATA_DI_NASCITA, LUOGO_DI_NASCITA,  CODICE_FISCALE, INDICAZIONI_SUPPLEMENTARI ) " +
                        "SELECT [2000_DATI_TITOLARITA.IDENTIFICATIVO_IMMOBILE], [2000_DATI_TITOLARITA.TIPO_IMMOBILE], [2000_DATI_TITOLARITA.CODICE_DIRITTO], [2000_DATI_TITOLARITA.TITOLO_NON_CODIFICATO], " +
                        "[2000_DATI_TITOLARITA.QUOTA_NUMERATORE], [2000_DATI_TITOLARITA.QUOTA_DENOMINATORE], [2000_DATI_TITOLARITA.REGIME], [2000_DATI_TITOLARITA.SOGGETTO_DI_RIFERIMENTO], [2000_DATI_TITOLARITA.PARTITA], " +
                        "'" & risultato & "', [2000_DATI_TITOLARITA.CODICE_AMMINISTRATIVO], [2000_DATI_TITOLARITA.SEZIONE], [2000_DATI_PERSONEFISICHE.IDENTIFICATIVO_SOGGETTO], [2000_DATI_PERSONEFISICHE.TIPO_SOGGETTO], " +
                        "[2000_DATI_PERSONEFISICHE.COGNOME], [2000_DATI_PERSONEFISICHE.NOME], [2000_DATI_PERSONEFISICHE.SESSO], [2000_DATI_PERSONEFISICHE.DATA_DI_NASCITA], [2000_DATI_PERSONEFISICHE.LUOGO_DI_NASCITA], " +
                        "[2000_DATI_PERSONEFISICHE.CODICE_FISCALE], [2000_DATI_PERSONEFISICHE.INDICAZIONI_SUPPLEMENTARI] " +
                        "FROM 2000_DATI_TITOLARITA RIGHT JOIN 2000_DATI_PERSONEFISICHE ON [2000_DATI_TITOLARITA].IDENTIFICATIVO_SOGGETTO = [2000_DATI_PERSONEFISICHE].IDENTIFICATIVO_SOGGETTO; "
        'apro il databse 
        Dim TORMEDOR_connection As OleDbConnection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn_XREF)
        ' The Finally closes the connection even if the INSERT throws. The exception then reaches
        ' the outer Catch, and the second pass, the Null fill and the reload do not run.
        TORMEDOR_connection.Open()
        Dim TORMEDOR_cmd As OleDbCommand = New OleDbCommand(TORMEDOR_Qry, TORMEDOR_connection)
        Try
          ' eseguo il comando sul database
          If TORMEDOR_cmd.ExecuteNonQuery = 0 Then
          End If
        Finally
          TORMEDOR_connection.Close()
        End Try

        '-----------------
        dataora = DateTime.Now
        ' The date is read again for the second pass, so it differs from the first pass only when
        ' the import runs across midnight.
        risultato = dataora.ToString("dd/MM/yyyy")
        ' Second pass, 17 values matched by position. The Espr aliases play no part in the insert.
        ' DENOMINAZIONE goes into COGNOME_RAGIONESOCIALE and SEDE into SEDE. NOME, SESSO,
        ' DATA_DI_NASCITA and the other first-pass fields are not set by this pass.
        TORMEDOR_Qry = "INSERT INTO [" & My.Settings.ProjectNAME_FOLDER & "\" & My.Settings.ProjectNAME_ACCDB & ";pwd=PASSWORD_PLACEHOLDER].ZALDENIX_DATI_PROPRIETARI " +
                  "( IDENTIFICATIVO_IMMOBILE, TIPO_IMMOBILE, CODICE_DIRITTO, TITOLO_NON_CODIFICATO, QUOTA_NUMERATORE, QUOTA_DENOMINATORE, REGIME, SOGGETTO_DI_RIFERIMENTO, PARTITA, DATA_ESTRAZIONEDATI_UTE, CODICE_AMMINISTRATIVO,  " +
                  "SEZIONE, COGNOME_RAGIONESOCIALE, SEDE, CODICE_FISCALE, IDENTIFICATIVO_SOGGETTO, TIPO_SOGGETTO ) " +
                  "SELECT [2000_DATI_TITOLARITA.IDENTIFICATIVO_IMMOBILE]  AS Espr1, [2000_DATI_TITOLARITA.TIPO_IMMOBILE]  AS Espr2, [2000_DATI_TITOLARITA.CODICE_DIRITTO]  AS Espr3, " +
                  "[2000_DATI_TITOLARITA.TITOLO_NON_CODIFICATO]  AS Espr4, [2000_DATI_TITOLARITA.QUOTA_NUMERATORE]  AS Espr5, [2000_DATI_TITOLARITA.QUOTA_DENOMINATORE] AS  Espr6, " +
                  "[2000_DATI_TITOLARITA.REGIME]  AS Espr7, [2000_DATI_TITOLARITA.SOGGETTO_DI_RIFERIMENTO]  AS Espr8, [2000_DATI_TITOLARITA.PARTITA]  AS Espr9, '" & risultato & "'  AS Espr10, " +
                  "[2000_DATI_TITOLARITA.CODICE_AMMINISTRATIVO]  AS Espr11, [2000_DATI_TITOLARITA.SEZIONE]  AS Espr12, [2000_DATI_PERSONEGIURIDICHE.DENOMINAZIONE]  AS Espr13, " +
                  "[2000_DATI_PERSONEGIURIDICHE.SEDE]  AS Espr14, [2000_DATI_PERSONEGIURIDICHE.CODICE_FISCALE]  AS Espr15, [2000_DATI_PERSONEGIURIDICHE.IDENTIFICATIVO_SOGGETTO]  AS Espr16, " +
                  "[2000_DATI_PERSONEGIURIDICHE.TIPO_SOGGETTO]  AS Espr17 " +
                  "FROM 2000_DATI_TITOLARITA RIGHT JOIN 2000_DATI_PERSONEGIURIDICHE ON [2000_DATI_TITOLARITA].IDENTIFICATIVO_SOGGETTO = [2000_DATI_PERSONEGIURIDICHE].IDENTIFICATIVO_SOGGETTO;"

        'apro il databse 
        TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn_XREF)
        ' Like the first pass, a failure here still closes the connection through the Finally, but
        ' the rows from the first pass stay inserted.
        TORMEDOR_connection.Open()
        TORMEDOR_cmd = New OleDbCommand(TORMEDOR_Qry, TORMEDOR_connection)
        Try
          ' eseguo il comando sul database
          If TORMEDOR_cmd.ExecuteNonQuery = 0 Then
          End If
        Finally
          TORMEDOR_connection.Close()
        End Try
        '----------------
        ClearNullCellValueToolStripMenuItem_Click(sender, e)
        ' The Null fill just called has already run on the project file, so this reload shows '0'
        ' in those columns for the imported rows.
        Dim QRY_STRING_LOC = "SELECT * FROM ZALDENIX_DATI_PROPRIETARI "
        Load_DataBASE(QRY_STRING_LOC)
        Aggiorna_Dati_Griglia()

        Me.Cursor = Cursors.Default
      End If
    Catch ex As Exception
      Me.Cursor = Cursors.Default
      Dim SF As New StackFrame()
      Dim MM_SubName As String = ex.Message + Chr(13) + Chr(10) + "(" + Me.Name + " - " + SF.GetMethod.Name() + ")"
      MsgBox(MM_SubName, MsgBoxStyle.Critical, "RalreNo error information ...")
      Clipboard.Clear()
      Clipboard.SetText(MM_SubName)
    End Try
  End Sub

  ''' <summary>
  ''' Saves the same way as Update_DataBASE and then disables the save button.
  ''' DeleteFilteredDataToolStripMenuItem_Click also calls it once per row. If a save fails, its
  ''' message box appears and the changes stay pending, which that loop detects.
  ''' </summary>
  Private Sub SaveDBbutton_Click(sender As Object, e As EventArgs) Handles SaveDBbutton.Click
    Try
      Application.DoEvents()
      Me.Cursor = Cursors.WaitCursor
      BindingSource1.EndEdit()
      If Not IsNothing(TORMEDOR_dataset.GetChanges()) Then
        TORMEDOR_dataadapter.AcceptChangesDuringUpdate = True
        TORMEDOR_dataadapter.Update(TORMEDOR_dataset, "ZALDENIX_DATI_PROPRIETARI")
        TORMEDOR_dataadapter.UpdateCommand = TORMEDOR_builder.GetUpdateCommand()
      End If
      ' Disabled even when there was nothing to write. BeforeColUpdate or the navigator's delete
      ' button turn it back on.
      SaveDBbutton.Enabled = False
      Me.Cursor = Cursors.Default
    Catch ex As Exception
      Me.Cursor = Cursors.Default
      Dim SF As New StackFrame()
      Dim MM_SubName As String = ex.Message + Chr(13) + Chr(10) + "(" + Me.Name + " - " + SF.GetMethod.Name() + ")"
      MsgBox(MM_SubName, MsgBoxStyle.Critical, "RalreNo error information ...")
      Clipboard.Clear()
      Clipboard.SetText(MM_SubName)
    End Try
  End Sub

  ''' <summary>
  ''' Deletes every row the grid shows, from last to first so that removing a row does not shift the
  ''' indexes still to visit: with 3 rows it deletes rows 2, 1 and 0. Each deletion is saved at
  ''' once. Pending changes after a save mean that save failed, so the loop stops there, and the
  ''' rows already deleted stay deleted in the database.
  ''' </summary>
  Private Sub DeleteFilteredDataToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteFilteredDataToolStripMenuItem.Click
    Try
      Application.DoEvents()
      Dim result As DialogResult
      ' No is the default button, so pressing Enter cancels.
      result = MessageBox.Show("Do you want to delete all filtered data ?", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
      Me.Cursor = Cursors.WaitCursor
      If result = DialogResult.Yes Then
        For i = C1TrueDBGrid1.Splits(0).Rows.Count - 1 To 0 Step -1
          C1TrueDBGrid1.Row = i
          C1TrueDBGrid1.Delete()
          SaveDBbutton_Click(sender, e)
          If Not IsNothing(TORMEDOR_dataset.Tables("ZALDENIX_DATI_PROPRIETARI").GetChanges()) Then
            Me.Cursor = Cursors.Default
            Exit Sub
          End If
        Next
        ' Reached only when every save succeeded. The grid is not reloaded, because the rows were
        ' already removed from the bound table one by one.
        Aggiorna_Dati_Griglia()
        Me.Cursor = Cursors.Default
        MsgBox("All data filtered deleted ... ", MsgBoxStyle.Information, "Zaldenix Info")
      End If
      Me.Cursor = Cursors.Default
    Catch ex As Exception
      Me.Cursor = Cursors.Default
      Dim SF As New StackFrame()
      Dim MM_SubName As String = ex.Message + Chr(13) + Chr(10) + "(" + Me.Name + " - " + SF.GetMethod.Name() + ")"
      MsgBox(MM_SubName, MsgBoxStyle.Critical, "RalreNo error information ...")
      Clipboard.Clear()
      Clipboard.SetText(MM_SubName)
    End Try
  End Sub

  ''' <summary>
  ''' The navigator's delete removes the row from the bound table only. It reaches the database when
  ''' the user saves, or answers Yes at the prompt before a reload or on close.
  ''' </summary>
  Private Sub BindingNavigatorDeleteItem_Click(sender As Object, e As EventArgs) Handles BindingNavigatorDeleteItem.Click
    SaveDBbutton.Enabled = True
  End Sub

  ''' <summary>
  ''' Opens a print preview of the grid. Column headers repeat on every page, grid colors are not
  ''' used, and the header font keeps its name and size but turns bold. These PrintInfo settings
  ''' stay on the grid for later previews.
  ''' </summary>
  Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripButton3.Click
    With Me.C1TrueDBGrid1.PrintInfo
      Dim f As New Font(.PageHeaderStyle.Font.Name, .PageHeaderStyle.Font.Size, FontStyle.Bold)
      .PageHeaderStyle.Font = f
      .PageHeader = "Zaldenix.Evo - Archivio Dati di progetto (ZALDENIX_DATI_PROPRIETARI)"
      .RepeatColumnHeaders = True
      .PageFooter = "Page: \p"
      .UseGridColors = False
      .PrintPreview()
    End With
  End Sub

  ''' <summary>
  ''' Offers to save edits, then writes the grid layout to the XML file that the Load handler reads
  ''' back. The layout is written only at 100% zoom, so scaled widths and fonts never become the
  ''' stored baseline.
  ''' </summary>
  Private Sub ProDATI_Proprietari_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
    Try
      Verifica_Modifiche_DataBASE()

      For i As Integer = 0 To Application.OpenForms.Count - 1
        If Application.OpenForms.Item(i).Name.ToString = "MDIParent1" Then

        End If
      Next

      If Zoom100.Checked Then
        C1TrueDBGrid1.SaveLayout(My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER + "\ProDATI_Proprietari.xml")
      End If
      Me.Visible = False
    Catch ex As Exception
      Me.Cursor = Cursors.Default
      Dim SF As New StackFrame()
      Dim MM_SubName As String = ex.Message + Chr(13) + Chr(10) + "(" + Me.Name + " - " + SF.GetMethod.Name() + ")"
      MsgBox(MM_SubName, MsgBoxStyle.Critical, "RalreNo error information ...")
      Clipboard.Clear()
      Clipboard.SetText(MM_SubName)
    End Try
  End Sub

  ''' <summary>
  ''' The order of steps matters. The saved layout is applied first, then the table is loaded, and
  ''' only after that are the zoom baselines captured, so they hold the restored layout at 100%. An
  ''' exception at any step skips the rest of the handler, including the data load and the
  ''' baselines.
  ''' </summary>
  Private Sub ProDATI_Proprietari_Load(sender As Object, e As EventArgs) Handles Me.Load
    Try
      Dim QRY_STRING_LOC As String
      Application.DoEvents()
      Me.Cursor = Cursors.WaitCursor

      ' collego la griglia al dataset tramite la bindingsource 
      C1TrueDBGrid1.DataSource = BindingSource1
      ' Reads the layout written by FormClosed, which is saved only at 100% zoom.
      C1TrueDBGrid1.LoadLayout(My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER + "\ProDATI_Proprietari.xml")

      C1TrueDBGrid1.PreviewInfo.ZoomFactor = 100
      ' The preview window is sized to the screen divided by 1.25, which is 80% each way: a
      ' 1920x1080 screen gives 1536x864.
      C1TrueDBGrid1.PreviewInfo.Size = New Size(My.Computer.Screen.Bounds.Width / 1.25, My.Computer.Screen.Bounds.Height / 1.25)

      QRY_STRING_LOC = "SELECT * FROM ZALDENIX_DATI_PROPRIETARI "
      Load_DataBASE(QRY_STRING_LOC)
      Aggiorna_Dati_Griglia()
      Dim DimFORMw As Integer = Me.Size.Width
      Dim DimFORMh As Integer = Me.Size.Height
      ' The form is undocked but keeps the size it had while docked, and moves to point (0,0).
      Me.Dock = DockStyle.None
      Me.Size = New Size(DimFORMw, DimFORMh)
      Me.Location = New Point(0, 0)
      Dim DimSCREENw As Integer = (Windows.Forms.SystemInformation.PrimaryMonitorSize.Width * 15) / 567 / 2.54

      DimW.Visible = False
      DimH.Visible = False

      C1TrueDBGrid1.VisualStyle = C1.Win.C1TrueDBGrid.VisualStyle.Custom
      ' Baselines for TORMEDOR_Zoom: one width per display column, then the row height, record
      ' selector width and Normal font size.
      For Each dc As C1.Win.C1TrueDBGrid.C1DisplayColumn In C1TrueDBGrid1.Splits(0).DisplayColumns
        TORMEDOR_Zoom_colWidths.Add(CSng(dc.Width))
      Next
      TORMEDOR_Zoom_rowHeight = C1TrueDBGrid1.RowHeight
      TORMEDOR_Zoom_recSelWidth = C1TrueDBGrid1.RecordSelectorWidth
      TORMEDOR_Zoom_fontSize = C1TrueDBGrid1.Styles("Normal").Font.Size

      Me.Cursor = Cursors.Default
    Catch ex As Exception
      Me.Cursor = Cursors.Default
      Dim SF As New StackFrame()
      Dim MM_SubName As String = ex.Message + Chr(13) + Chr(10) + "(" + Me.Name + " - " + SF.GetMethod.Name() + ")"
      MsgBox(MM_SubName, MsgBoxStyle.Critical, "RalreNo error information ...")
      Clipboard.Clear()
      Clipboard.SetText(MM_SubName)
    End Try
  End Sub

  ''' <summary>
  ''' Rewrites every non-empty DATA_DI_NASCITA from eight digits to a slashed form by taking
  ''' characters 1-2, 3-4 and 5-8. For example "12345678" becomes "12/34/5678", which is the form
  ''' the AGRI import leaves to be finished here. The current form of a value is not checked, so
  ''' running it twice turns "12/34/5678" into "12//3/4/56".
  ''' </summary>
  Private Sub ToolStripButton4_Click(sender As Object, e As EventArgs) Handles ToolStripButton4.Click
    Try
      Dim result As DialogResult
      result = MessageBox.Show("Si vuole aggiornare il formato della data di nascita ?", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
      If result = DialogResult.Yes Then
        Application.DoEvents()
        Me.Cursor = Cursors.WaitCursor
        ' The WHERE clause skips empty strings, and Null values too, since a comparison with Null
        ' is never true.
        Dim TORMEDOR_Qry As String = "UPDATE ZALDENIX_DATI_PROPRIETARI SET ZALDENIX_DATI_PROPRIETARI.DATA_DI_NASCITA = Mid$([ZALDENIX_DATI_PROPRIETARI]![DATA_DI_NASCITA],1,2)+ " +
          "'/' +Mid$([ZALDENIX_DATI_PROPRIETARI]![DATA_DI_NASCITA],3,2)+'/'+Mid$([ZALDENIX_DATI_PROPRIETARI]![DATA_DI_NASCITA],5,4) " +
          "WHERE (((ZALDENIX_DATI_PROPRIETARI.DATA_DI_NASCITA)<>''));"
        'apro il databse 
        Dim TORMEDOR_connection As OleDbConnection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
        TORMEDOR_connection.Open()
        Dim TORMEDOR_cmd As OleDbCommand = New OleDbCommand(TORMEDOR_Qry, TORMEDOR_connection)
        ' eseguo il comando sul database
        If TORMEDOR_cmd.ExecuteNonQuery = 0 Then
        End If
        TORMEDOR_connection.Close()
        Dim QRY_STRING_LOC = "SELECT * FROM ZALDENIX_DATI_PROPRIETARI "
        Load_DataBASE(QRY_STRING_LOC)
        Aggiorna_Dati_Griglia()
        Me.Cursor = Cursors.Default
        MsgBox("Aggiornamento dati eseguito ...", MsgBoxStyle.Information, "Zaldenix Info")
      End If
    Catch ex As Exception
      Me.Cursor = Cursors.Default
      Dim SF As New StackFrame()
      Dim MM_SubName As String = ex.Message + Chr(13) + Chr(10) + "(" + Me.Name + " - " + SF.GetMethod.Name() + ")"
      MsgBox(MM_SubName, MsgBoxStyle.Critical, "RalreNo error information ...")
      Clipboard.Clear()
      Clipboard.SetText(MM_SubName)
    End Try
  End Sub

  ''' <summary>
  ''' Deletes every row of the table in the database, whatever search or filter is active, then
  ''' reloads. There is no save prompt first, so unsaved grid edits are dropped with the old
  ''' dataset.
  ''' </summary>
  Private Sub DeleteAllDataToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteAllDataToolStripMenuItem.Click
    Try
      Dim result As DialogResult
      result = MessageBox.Show("Do you want to delete all data ?", "Zaldenix Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
      If result = DialogResult.Yes Then
        Application.DoEvents()
        Me.Cursor = Cursors.WaitCursor
        Dim TORMEDOR_Qry As String = "DELETE * FROM ZALDENIX_DATI_PROPRIETARI "
        'apro il databse 
        Dim TORMEDOR_connection As OleDbConnection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
        TORMEDOR_connection.Open()
        Dim TORMEDOR_cmd As OleDbCommand = New OleDbCommand(TORMEDOR_Qry, TORMEDOR_connection)
        ' eseguo il comando sul database
        If TORMEDOR_cmd.ExecuteNonQuery = 0 Then
        End If
        TORMEDOR_connection.Close()
        Dim QRY_STRING_LOC = "SELECT * FROM ZALDENIX_DATI_PROPRIETARI "
        Load_DataBASE(QRY_STRING_LOC)
        Aggiorna_Dati_Griglia()
        Me.Cursor = Cursors.Default
        MsgBox("All data deleted ... ", MsgBoxStyle.Information, "Zaldenix Info")
      End If
    Catch ex As Exception
      Me.Cursor = Cursors.Default
      Dim SF As New StackFrame()
      Dim MM_SubName As String = ex.Message + Chr(13) + Chr(10) + "(" + Me.Name + " - " + SF.GetMethod.Name() + ")"
      MsgBox(MM_SubName, MsgBoxStyle.Critical, "RalreNo error information ...")
      Clipboard.Clear()
      Clipboard.SetText(MM_SubName)
    End Try
  End Sub

  ''' <summary>
  ''' Sets eight columns to '0' wherever they are Null, one UPDATE per column on its own connection.
  ''' Rows that already hold a value, including an empty string, are left alone. It does not reload
  ''' the grid; both import handlers call it and then reload.
  ''' </summary>
  Private Sub ClearNullCellValueToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ClearNullCellValueToolStripMenuItem.Click
    ' Declared outside the Try so the Catch can close whichever connection was open when an UPDATE
    ' failed. The remaining UPDATEs are then skipped, while those already run stay applied.
    Dim TORMEDOR_connection As OleDbConnection = Nothing
    Try
      Me.Cursor = Cursors.WaitCursor

      Dim TORMEDOR_Qry As String = "UPDATE ZALDENIX_DATI_PROPRIETARI SET ZALDENIX_DATI_PROPRIETARI.OCCUPARE_MAGGIORAZIONIPERC = '0' WHERE (((ZALDENIX_DATI_PROPRIETARI.OCCUPARE_MAGGIORAZIONIPERC) Is Null));"
      'apro il databse 
      TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
      TORMEDOR_connection.Open()
      Dim TORMEDOR_cmd As OleDbCommand = New OleDbCommand(TORMEDOR_Qry, TORMEDOR_connection)
      ' eseguo il comando sul database
      If TORMEDOR_cmd.ExecuteNonQuery = 0 Then
      End If
      TORMEDOR_connection.Close()

      TORMEDOR_Qry = "UPDATE ZALDENIX_DATI_PROPRIETARI SET ZALDENIX_DATI_PROPRIETARI.ASSERVIRE_MAGGIORAZIONIPERC = '0' WHERE (((ZALDENIX_DATI_PROPRIETARI.ASSERVIRE_MAGGIORAZIONIPERC) Is Null));"
      'apro il databse 
      TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
      TORMEDOR_connection.Open()
      TORMEDOR_cmd = New OleDbCommand(TORMEDOR_Qry, TORMEDOR_connection)
      ' eseguo il comando sul database
      If TORMEDOR_cmd.ExecuteNonQuery = 0 Then
      End If
      TORMEDOR_connection.Close()

      TORMEDOR_Qry = "UPDATE ZALDENIX_DATI_PROPRIETARI SET ZALDENIX_DATI_PROPRIETARI.ESPROPRIARE_MAGGIORAZIONIPERC = '0' WHERE (((ZALDENIX_DATI_PROPRIETARI.ESPROPRIARE_MAGGIORAZIONIPERC) Is Null));"
      'apro il databse 
      TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
      TORMEDOR_connection.Open()
      TORMEDOR_cmd = New OleDbCommand(TORMEDOR_Qry, TORMEDOR_connection)
      ' eseguo il comando sul database
      If TORMEDOR_cmd.ExecuteNonQuery = 0 Then
      End If
      TORMEDOR_connection.Close()

      TORMEDOR_Qry = "UPDATE ZALDENIX_DATI_PROPRIETARI SET ZALDENIX_DATI_PROPRIETARI.IND_EXTRA1_MAGGIORAZIONIPERC = '0' WHERE (((ZALDENIX_DATI_PROPRIETARI.IND_EXTRA1_MAGGIORAZIONIPERC) Is Null));"
      'apro il databse 
      TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
      TORMEDOR_connection.Open()
      TORMEDOR_cmd = New OleDbCommand(TORMEDOR_Qry, TORMEDOR_connection)
      ' eseguo il comando sul database
      If TORMEDOR_cmd.ExecuteNonQuery = 0 Then
      End If
      TORMEDOR_connection.Close()

      TORMEDOR_Qry = "UPDATE ZALDENIX_DATI_PROPRIETARI SET ZALDENIX_DATI_PROPRIETARI.IND_EXTRA2_MAGGIORAZIONIPERC = '0' WHERE (((ZALDENIX_DATI_PROPRIETARI.IND_EXTRA2_MAGGIORAZIONIPERC) Is Null));"
      'apro il databse 
      TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
      TORMEDOR_connection.Open()
      TORMEDOR_cmd = New OleDbCommand(TORMEDOR_Qry, TORMEDOR_connection)
      ' eseguo il comando sul database
      If TORMEDOR_cmd.ExecuteNonQuery = 0 Then
      End If
      TORMEDOR_connection.Close()

      TORMEDOR_Qry = "UPDATE ZALDENIX_DATI_PROPRIETARI SET ZALDENIX_DATI_PROPRIETARI.IND_EXTRA3_MAGGIORAZIONIPERC = '0' WHERE (((ZALDENIX_DATI_PROPRIETARI.IND_EXTRA3_MAGGIORAZIONIPERC) Is Null));"
      'apro il databse 
      TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
      TORMEDOR_connection.Open()
      TORMEDOR_cmd = New OleDbCommand(TORMEDOR_Qry, TORMEDOR_connection)
      ' eseguo il comando sul database
      If TORMEDOR_cmd.ExecuteNonQuery = 0 Then
      End If
      TORMEDOR_connection.Close()

      TORMEDOR_Qry = "UPDATE ZALDENIX_DATI_PROPRIETARI SET ZALDENIX_DATI_PROPRIETARI.COD_RA = '0' WHERE (((ZALDENIX_DATI_PROPRIETARI.COD_RA) Is Null));"
      'apro il databse 
      TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
      TORMEDOR_connection.Open()
      TORMEDOR_cmd = New OleDbCommand(TORMEDOR_Qry, TORMEDOR_connection)
      ' eseguo il comando sul database
      If TORMEDOR_cmd.ExecuteNonQuery = 0 Then
      End If
      TORMEDOR_connection.Close()

      TORMEDOR_Qry = "UPDATE ZALDENIX_DATI_PROPRIETARI SET ZALDENIX_DATI_PROPRIETARI.PROG_MOD69_AGENZIAENTRATE = '0' WHERE (((ZALDENIX_DATI_PROPRIETARI.PROG_MOD69_AGENZIAENTRATE) Is Null));"
      'apro il databse 
      TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn)
      TORMEDOR_connection.Open()
      TORMEDOR_cmd = New OleDbCommand(TORMEDOR_Qry, TORMEDOR_connection)
      ' eseguo il comando sul database
      If TORMEDOR_cmd.ExecuteNonQuery = 0 Then
      End If
      TORMEDOR_connection.Close()
      Me.Cursor = Cursors.Default
    Catch ex As Exception
      If TORMEDOR_connection IsNot Nothing Then TORMEDOR_connection.Close()
      Me.Cursor = Cursors.Default
      Dim SF As New StackFrame()
      Dim MM_SubName As String = ex.Message + Chr(13) + Chr(10) + "(" + Me.Name + " - " + SF.GetMethod.Name() + ")"
      MsgBox(MM_SubName, MsgBoxStyle.Critical, "RalreNo error information ...")
      Clipboard.Clear()
      Clipboard.SetText(MM_SubName)
    End Try
  End Sub

  ''' <summary>
  ''' Imports from an .mdb source. It first rewrites that file's own BD_SOGGETTI table: NUMERO
  ''' values 'A' to 'E' become '99901' to '99905', and Null DATANASCITA_INT values are filled. Then
  ''' it inserts all BD_SOGGETTI rows into the project table. These UPDATEs change the chosen source
  ''' file, and a failed INSERT does not undo them.
  ''' </summary>
  Private Sub ImportFromAGRIDbToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportFromAGRIDbToolStripMenuItem.Click
    Try
      If C1TrueDBGrid1.Splits(0).Rows.Count - 1 <> -1 Then
        MsgBox("Importazione possibile solo con base dati vuota ...", MsgBoxStyle.Exclamation, "Zaldenix Info")
        Exit Sub
      End If
      Dim objReader As New OpenFileDialog()
      objReader.RestoreDirectory = True
      objReader.AddExtension = True
      objReader.ValidateNames = True
      objReader.ShowHelp = True
      objReader.DefaultExt = "accdb"
      objReader.FileName = ""
      objReader.Title = "Open Microsoft database"
      objReader.Filter = "Microsoft db (*.mdb)|*.mdb|All Files (*.*)|*.*"
      objReader.FilterIndex = 1
      objReader.InitialDirectory = My.Settings.User_MYDOCUMENT_DATABASE_FOLDER
      If objReader.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then

        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()
        My.Settings.TORMEDOR_PRJ_strConn_XREF = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" + objReader.FileName
        Dim dataora As Date
        Dim risultato As String

        dataora = DateTime.Now
        risultato = dataora.ToString("dd/MM/yyyy")
        ' The INSERT adds NUMERO into a numeric sum, so these letter values are replaced with
        ' digits first: 'A' becomes '99901'.
        Dim TORMEDOR_Qry As String = "UPDATE BD_SOGGETTI SET BD_SOGGETTI.NUMERO = '99901' WHERE (((BD_SOGGETTI.NUMERO)='A'));"
        Dim TORMEDOR_connection As OleDbConnection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn_XREF)
        TORMEDOR_connection.Open()
        Dim TORMEDOR_cmd As OleDbCommand = New OleDbCommand(TORMEDOR_Qry, TORMEDOR_connection)
        ' eseguo il comando sul database
        If TORMEDOR_cmd.ExecuteNonQuery = 0 Then
        End If
        TORMEDOR_connection.Close()

        TORMEDOR_Qry = "UPDATE BD_SOGGETTI SET BD_SOGGETTI.NUMERO = '99902' WHERE (((BD_SOGGETTI.NUMERO)='B'));"
        'apro il databse 
        TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn_XREF)
        TORMEDOR_connection.Open()
        TORMEDOR_cmd = New OleDbCommand(TORMEDOR_Qry, TORMEDOR_connection)
        ' eseguo il comando sul database
        If TORMEDOR_cmd.ExecuteNonQuery = 0 Then
        End If
        TORMEDOR_connection.Close()

        TORMEDOR_Qry = "UPDATE BD_SOGGETTI SET BD_SOGGETTI.NUMERO = '99903' WHERE (((BD_SOGGETTI.NUMERO)='C'));"
        'apro il databse 
        TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn_XREF)
        TORMEDOR_connection.Open()
        TORMEDOR_cmd = New OleDbCommand(TORMEDOR_Qry, TORMEDOR_connection)
        ' eseguo il comando sul database
        If TORMEDOR_cmd.ExecuteNonQuery = 0 Then
        End If
        TORMEDOR_connection.Close()

        TORMEDOR_Qry = "UPDATE BD_SOGGETTI SET BD_SOGGETTI.NUMERO = '99904' WHERE (((BD_SOGGETTI.NUMERO)='D'));"
        'apro il databse 
        TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn_XREF)
        TORMEDOR_connection.Open()
        TORMEDOR_cmd = New OleDbCommand(TORMEDOR_Qry, TORMEDOR_connection)
        ' eseguo il comando sul database
        If TORMEDOR_cmd.ExecuteNonQuery = 0 Then
        End If
        TORMEDOR_connection.Close()

        TORMEDOR_Qry = "UPDATE BD_SOGGETTI SET BD_SOGGETTI.NUMERO = '99905' WHERE (((BD_SOGGETTI.NUMERO)='E'));"
        'apro il databse 
        TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn_XREF)
        TORMEDOR_connection.Open()
        TORMEDOR_cmd = New OleDbCommand(TORMEDOR_Qry, TORMEDOR_connection)
        ' eseguo il comando sul database
        If TORMEDOR_cmd.ExecuteNonQuery = 0 Then
        End If
        TORMEDOR_connection.Close()

        ' With this text, the Mid$ slices in the INSERT give "00" + "00" + "0000", so those rows
        ' get "00000000" as DATA_DI_NASCITA.
        TORMEDOR_Qry = "UPDATE BD_SOGGETTI SET BD_SOGGETTI.DATANASCITA_INT = '0000-00-00 00:00:00' WHERE (((BD_SOGGETTI.DATANASCITA_INT) Is Null)); "
        TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn_XREF)
        TORMEDOR_connection.Open()
        TORMEDOR_cmd = New OleDbCommand(TORMEDOR_Qry, TORMEDOR_connection)
        ' eseguo il comando sul database
        If TORMEDOR_cmd.ExecuteNonQuery = 0 Then
        End If
        TORMEDOR_connection.Close()
        '--------
        TORMEDOR_Qry = "INSERT INTO [" & My.Settings.ProjectNAME_FOLDER & "\" & My.Settings.ProjectNAME_ACCDB & ";pwd=PASSWORD_PLACEHOLDER].ZALDENIX_DATI_PROPRIETARI " +
                        "( IDENTIFICATIVO_IMMOBILE, COGNOME_RAGIONESOCIALE, NOME, SESSO, DATA_DI_NASCITA, LUOGO_DI_NASCITA, CODICE_FISCALE, INDICAZIONI_SUPPLEMENTARI, CODICE_DIRITTO, " +
                        "QUOTA_NUMERATORE, QUOTA_DENOMINATORE, NOTE_GENERICHE_CON ) " +
                        "SELECT Int(Mid$([BD_SOGGETTI]![COMUNE],2,10))*1000000000+[BD_SOGGETTI]![FOGLIO]*100000+[BD_SOGGETTI]![NUMERO] AS Espr1, BD_SOGGETTI.DENOMINAZIONE_INT, BD_SOGGETTI.NOME_INT, BD_SOGGETTI.SESSO_INT, " +
                        " Mid$([BD_SOGGETTI]![DATANASCITA_INT],9,2)+Mid$([BD_SOGGETTI]![DATANASCITA_INT],6,2)+Mid$([BD_SOGGETTI]![DATANASCITA_INT],1,4) AS Espr2, BD_SOGGETTI.COMUNENASCITA_INT, " +
                        " BD_SOGGETTI.CODICEFISCALE_INT, BD_SOGGETTI.INDI_SUPP, BD_SOGGETTI.CODICE_DIRITTO, BD_SOGGETTI.QUOTA_DIVIDENDO, BD_SOGGETTI.QUOTA_DIVISORE, BD_SOGGETTI.DATA_ATTO " +
                        "FROM BD_SOGGETTI;"
        'apro il databse 
        TORMEDOR_connection = New OleDbConnection(My.Settings.TORMEDOR_PRJ_strConn_XREF)
        ' The INSERT built above sets IDENTIFICATIVO_IMMOBILE to the digits of COMUNE after its
        ' first character times 1,000,000,000, plus FOGLIO times 100,000, plus NUMERO. COMUNE
        ' "X123", FOGLIO 4, NUMERO 56 give 123000400056. The parts stay separate only while NUMERO
        ' is below 100,000 and FOGLIO below 10,000. A DATANASCITA_INT of "1234-56-78..." becomes
        ' "78561234", and DATA_ATTO goes into NOTE_GENERICHE_CON.
        TORMEDOR_connection.Open()
        TORMEDOR_cmd = New OleDbCommand(TORMEDOR_Qry, TORMEDOR_connection)
        ' eseguo il comando sul database
        If TORMEDOR_cmd.ExecuteNonQuery = 0 Then
        End If
        TORMEDOR_connection.Close()
        '----------------
        ClearNullCellValueToolStripMenuItem_Click(sender, e)
        ' Same finish as the other import: the Null fill just called has run on the project file,
        ' and the full table is reloaded.
        Dim QRY_STRING_LOC = "SELECT * FROM ZALDENIX_DATI_PROPRIETARI "
        Load_DataBASE(QRY_STRING_LOC)
        Aggiorna_Dati_Griglia()

        Me.Cursor = Cursors.Default
      End If
    Catch ex As Exception
      Me.Cursor = Cursors.Default
      Dim SF As New StackFrame()
      Dim MM_SubName As String = ex.Message + Chr(13) + Chr(10) + "(" + Me.Name + " - " + SF.GetMethod.Name() + ")"
      MsgBox(MM_SubName, MsgBoxStyle.Critical, "RalreNo error information ...")
      Clipboard.Clear()
      Clipboard.SetText(MM_SubName)
    End Try
  End Sub

End Class
