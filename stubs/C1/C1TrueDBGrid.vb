' Stands in for ComponentOne's C1TrueDBGrid (namespace C1.Win.C1TrueDBGrid), which no registry
' serves. A working grid with only the members the program calls: a DataGridView underneath shows,
' edits and moves through the bound rows; a filter bar above it filters the rows shown; the layout
' is kept in a plain XML file (<GridLayout><Column DataField=".." Caption=".." Width=".." /></GridLayout>);
' ExportTo writes the rows to a text file and PrintInfo.PrintPreview previews them.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports System.Xml

Namespace Global.C1.Win.C1TrueDBGrid

    Public Enum MarqueeEnum
        DottedCellBorder
        SolidCellBorder
        HighlightCell
        HighlightRow
        HighlightRowRaiseCell
        NoMarquee
    End Enum

    Public Enum VisualStyle
        Custom = 0
        System
        Office2007Blue
        Office2007Silver
        Office2007Black
    End Enum

    Public Class BeforeColUpdateEventArgs
        Inherits EventArgs
        Public Property ColIndex As Integer
        Public Property OldValue As Object
        Public Property Cancel As Boolean
        Public Sub New(colIndex As Integer, oldValue As Object)
            Me.ColIndex = colIndex
            Me.OldValue = oldValue
        End Sub
    End Class

    Public Class ColEventArgs
        Inherits EventArgs
        Public Property ColIndex As Integer
        Public Sub New(colIndex As Integer)
            Me.ColIndex = colIndex
        End Sub
    End Class

    Public Delegate Sub BeforeColUpdateEventHandler(sender As Object, e As BeforeColUpdateEventArgs)
    Public Delegate Sub ColEventHandler(sender As Object, e As ColEventArgs)

    ''' <summary>The grid: a DataGridView under a filter bar.</summary>
    Public Class C1TrueDBGrid
        Inherits UserControl
        Implements ISupportInitialize

        Friend WithEvents View As GridView
        Private ReadOnly FilterPanel As Panel
        Private _bs As BindingSource
        Private _source As Object
        Private _member As String = ""
        Private _columns As C1DataColumnCollection
        Private ReadOnly _splits As SplitCollection
        Private ReadOnly _styles As New Dictionary(Of String, GridStyle)(StringComparer.OrdinalIgnoreCase)
        Private _col As Integer
        Private _rowHeight As Integer = 17
        Private _filterBusy As Boolean
        Private _rowDirty As Boolean
        Private _filterBar As Boolean
        Private _inBeforeColUpdate As Boolean
        Private _afterDelete As Boolean

        Public Event BeforeColUpdate As BeforeColUpdateEventHandler
        Public Event AfterColUpdate As ColEventHandler
        Public Event AfterUpdate As EventHandler
        Public Event RowColChange As EventHandler

        Public Sub New()
            _columns = New C1DataColumnCollection(Me)
            _splits = New SplitCollection(Me)
            View = New GridView With {
                .Dock = DockStyle.Fill,
                .AutoGenerateColumns = False,
                .AllowUserToOrderColumns = False,
                .AllowUserToAddRows = False,
                .AllowUserToDeleteRows = True,
                .SelectionMode = DataGridViewSelectionMode.CellSelect,
                .MultiSelect = False,
                .RowHeadersWidth = 20,
                .EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2}
            View.RowTemplate.Height = ShownRowHeight()
            FilterPanel = New Panel With {.Dock = DockStyle.Top, .Height = 22, .Visible = False}
            Controls.Add(View)
            Controls.Add(FilterPanel)
            _styles("Normal") = New GridStyle(Sub(f) ApplyNormalFont(f), Function() View.Font)
            PrintInfo = New PrintInfo(Me)
            PreviewInfo = New PreviewInfo()
            ' The keys and clicks reach the inner view; the grid raises them as its own.
            AddHandler View.KeyDown, Sub(s, e) OnKeyDown(e)
            AddHandler View.KeyUp, Sub(s, e) OnKeyUp(e)
            AddHandler View.KeyPress, Sub(s, e) OnKeyPress(e)
            AddHandler View.Click, Sub(s, e) OnClick(e)
            AddHandler View.DoubleClick, Sub(s, e) OnDoubleClick(e)
            AddHandler View.MouseClick, Sub(s, e) OnMouseClick(ToGrid(e))
            AddHandler View.MouseDoubleClick, Sub(s, e) OnMouseDoubleClick(ToGrid(e))
            AddHandler View.MouseDown, Sub(s, e) OnMouseDown(ToGrid(e))
            AddHandler View.MouseUp, Sub(s, e) OnMouseUp(ToGrid(e))
        End Sub

        Private Function ToGrid(e As MouseEventArgs) As MouseEventArgs
            Return New MouseEventArgs(e.Button, e.Clicks, e.X + View.Left, e.Y + View.Top, e.Delta)
        End Function

#Region "Designer-only properties (accepted; the stand-in draws plainly)"
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        ''' <summary>
        ''' EndInit does nothing, so the PropBag text that designer code assigns is never read. The
        ''' real grid restores its saved columns, splits and styles from PropBag.
        ''' </summary>
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
        Public Property PropBag As String
        Public Property MarqueeStyle As MarqueeEnum = MarqueeEnum.HighlightRowRaiseCell
        Public Property VisualStyle As VisualStyle
        Public Property GroupByCaption As String
        Public Property CaptionHeight As Integer
        Public Property UseCompatibleTextRendering As Boolean
        Public ReadOnly Property Images As New List(Of Image)
        Public ReadOnly Property PrintInfo As PrintInfo
        Public ReadOnly Property PreviewInfo As PreviewInfo
#End Region

#Region "Appearance"
        ''' <summary>
        ''' The shading is a fixed light blue here. The real grid paints alternate rows with its
        ''' EvenRow and OddRow styles, and in this stub those styles hold only a font.
        ''' </summary>
        Public Property AlternatingRows As Boolean
            Get
                Return Not View.AlternatingRowsDefaultCellStyle.BackColor.IsEmpty
            End Get
            Set(value As Boolean)
                View.AlternatingRowsDefaultCellStyle.BackColor = If(value, Color.FromArgb(235, 240, 250), Color.Empty)
            End Set
        End Property

        Public Overrides Property BackColor As Color
            Get
                Return View.BackgroundColor
            End Get
            Set(value As Color)
                View.BackgroundColor = value
                MyBase.BackColor = value
            End Set
        End Property

        Public Property FilterBar As Boolean
            Get
                Return _filterBar
            End Get
            Set(value As Boolean)
                _filterBar = value
                FilterPanel.Visible = value
                LayoutFilterBar()
            End Set
        End Property

        Public Property AllowAddNew As Boolean
            Get
                Return View.AllowUserToAddRows
            End Get
            Set(value As Boolean)
                View.AllowUserToAddRows = value
            End Set
        End Property

        Public Property AllowUpdate As Boolean
            Get
                Return Not View.ReadOnly
            End Get
            Set(value As Boolean)
                View.ReadOnly = Not value
            End Set
        End Property

        Public Property AllowDelete As Boolean
            Get
                Return View.AllowUserToDeleteRows
            End Get
            Set(value As Boolean)
                View.AllowUserToDeleteRows = value
            End Set
        End Property

        Public Property RowHeight As Integer
            Get
                Return _rowHeight
            End Get
            Set(value As Integer)
                _rowHeight = value
                View.RowTemplate.Height = ShownRowHeight()
                For Each r As DataGridViewRow In View.Rows
                    r.Height = View.RowTemplate.Height
                Next
            End Set
        End Property

        ''' <summary>Mono's DataGridView leaves a cell blank when its text is taller than the row,
        ''' so rows are at least as tall as their font needs.</summary>
        Private Function ShownRowHeight() As Integer
            Return Math.Max(_rowHeight, If(View.DefaultCellStyle.Font, View.Font).Height + 5)
        End Function

        Public Property RecordSelectorWidth As Integer
            Get
                Return View.RowHeadersWidth
            End Get
            Set(value As Integer)
                View.RowHeadersWidth = Math.Max(4, value)
                LayoutFilterBar()
            End Set
        End Property

        Public ReadOnly Property Styles(name As String) As GridStyle
            Get
                If Not _styles.ContainsKey(name) Then _styles(name) = New GridStyle(Nothing, Function() View.Font)
                Return _styles(name)
            End Get
        End Property

        Private Sub ApplyNormalFont(f As Font)
            View.Font = f
            View.DefaultCellStyle.Font = f
            View.ColumnHeadersDefaultCellStyle.Font = f
            FilterPanel.Font = f
            FilterPanel.Height = f.Height + 8
            RowHeight = _rowHeight
            LayoutFilterBar()
        End Sub
#End Region

#Region "Binding"
        Public Property DataSource As Object
            Get
                Return _source
            End Get
            Set(value As Object)
                Bind(value, _member, True)
            End Set
        End Property

        Public Property DataMember As String
            Get
                Return _member
            End Get
            Set(value As String)
                Bind(_source, value, True)
            End Set
        End Property

        Public Sub SetDataBinding(dataSource As Object, dataMember As String, holdFields As Boolean)
            Bind(dataSource, dataMember, holdFields)
        End Sub

        ''' <summary>The rows the grid shows: the given BindingSource (so the form's navigator moves
        ''' with the grid), or one made over the given list and member.</summary>
        Friend ReadOnly Property Binding As BindingSource
            Get
                Return _bs
            End Get
        End Property

        Private Sub Bind(src As Object, member As String, holdFields As Boolean)
            View.EndEdit()
            _source = src
            _member = If(member, "")
            Dim bs As BindingSource = TryCast(src, BindingSource)
            If src Is Nothing Then
                bs = Nothing
            ElseIf bs Is Nothing OrElse (bs.DataMember = "" AndAlso _member <> "" AndAlso HasProperty(bs, _member)) Then
                bs = New BindingSource(src, If(HasList(src, _member), _member, ""))
            End If
            If _bs IsNot Nothing AndAlso _bs IsNot bs Then RemoveHandler _bs.ListChanged, AddressOf List_Changed
            If bs IsNot Nothing AndAlso _bs IsNot bs Then AddHandler bs.ListChanged, AddressOf List_Changed
            If _bs IsNot Nothing AndAlso _bs IsNot bs Then RemoveHandler _bs.CurrencyManager.ListChanged, AddressOf List_Reset
            If bs IsNot Nothing AndAlso _bs IsNot bs Then AddHandler bs.CurrencyManager.ListChanged, AddressOf List_Reset
            _bs = bs
            If Not holdFields OrElse _columns.Count = 0 OrElse _columns.AutoMade Then _columns.FromList(bs)
            View.DataSource = bs
            BuildViewColumns()
            ApplyFilter()
            RowHeight = _rowHeight
        End Sub

        ''' <summary>A new list in the BindingSource shorter than the row the grid was on starts at its
        ''' first row (heard before the rows view, which would keep the old row number, past the end of
        ''' the list); a reset that leaves the row in the list keeps it.</summary>
        Private Sub List_Reset(sender As Object, e As ListChangedEventArgs)
            If e.ListChangedType <> ListChangedType.Reset AndAlso e.ListChangedType <> ListChangedType.PropertyDescriptorChanged Then Exit Sub
            Dim cm As CurrencyManager = _bs.CurrencyManager
            ' Mono keeps the old position over a new list; one past its end cannot even be left.
            If cm.Position < cm.Count Then Exit Sub
            GetType(CurrencyManager).GetField("listposition", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(cm, -1)
            ' A grid that showed only its add-new row would add a row when moved to row 0: the position alone is set.
            If cm.Count > 0 AndAlso View.NewRowIndex = 0 Then GetType(CurrencyManager).GetField("listposition", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(cm, 0) : Exit Sub
            _bs.Position = 0
        End Sub

        Private Shared Function HasProperty(bs As BindingSource, name As String) As Boolean
            Try
                Return bs.GetItemProperties(Nothing).Find(name, True) IsNot Nothing
            Catch
                Return False
            End Try
        End Function

        Private Shared Function HasList(src As Object, member As String) As Boolean
            If member = "" Then Return False
            Dim ds As DataSet = TryCast(src, DataSet)
            If ds IsNot Nothing Then Return ds.Tables.Contains(member)
            Try
                Return TypeOf src Is IListSource OrElse TypeDescriptor.GetProperties(src).Find(member, True) IsNot Nothing
            Catch
                Return False
            End Try
        End Function

        Private Sub List_Changed(sender As Object, e As ListChangedEventArgs)
            If e.ListChangedType = ListChangedType.PropertyDescriptorChanged OrElse
               e.ListChangedType = ListChangedType.PropertyDescriptorAdded OrElse
               e.ListChangedType = ListChangedType.PropertyDescriptorDeleted Then
                If _columns.AutoMade Then
                    _columns.FromList(_bs)
                    BuildViewColumns()
                End If
            ElseIf e.ListChangedType = ListChangedType.ItemAdded AndAlso e.NewIndex = _bs.Count - 1 AndAlso
                   TypeOf _bs(e.NewIndex) Is DataRowView AndAlso CType(_bs(e.NewIndex), DataRowView).IsNew Then
                ' A row added through the list (the navigator's Add) becomes the current row.
                Resync(e.NewIndex)
            ElseIf e.ListChangedType = ListChangedType.ItemAdded OrElse e.ListChangedType = ListChangedType.ItemDeleted OrElse
                   e.ListChangedType = ListChangedType.ItemMoved OrElse e.ListChangedType = ListChangedType.Reset Then
                If View.Busy > 0 AndAlso View.IsHandleCreated Then
                    ' The view itself changed the list (Esc on a new row): it is given the list
                    ' again once it has finished.
                    If Not _resyncPending Then
                        _resyncPending = True
                        View.BeginInvoke(New MethodInvoker(Sub()
                                                               _resyncPending = False
                                                               Resync(-1)
                                                           End Sub))
                    End If
                Else
                    Resync(-1)
                End If
            End If
        End Sub

        Private _resyncing As Boolean
        Private _resyncPending As Boolean

        ''' <summary>Mono's DataGridView does not follow rows added or removed in its list (it shows
        ''' rows twice or in the wrong place), so it is given the list again, on the same row.</summary>
        Private Sub Resync(row As Integer)
            If _resyncing OrElse View.DataSource Is Nothing Then Exit Sub
            _resyncing = True
            Try
                Dim pos As Integer = If(row >= 0, row, _bs.Position)
                Dim c As Integer = Col
                View.DataSource = Nothing
                View.DataSource = _bs
                For Each r As DataGridViewRow In View.Rows
                    r.Height = ShownRowHeight()
                Next
                If pos >= 0 AndAlso pos < View.Rows.Count AndAlso c >= 0 AndAlso c < View.Columns.Count Then View.CurrentCell = View(c, pos)
            Finally
                _resyncing = False
            End Try
        End Sub

        ''' <summary>One view column per grid column, in the grid's order.</summary>
        Friend Sub BuildViewColumns()
            ' The view binds its columns to the list when it is given the list, so it is given it again.
            Dim src As Object = View.DataSource
            View.DataSource = Nothing
            View.Columns.Clear()
            For Each c As C1DataColumn In _columns
                Dim vc As New DataGridViewTextBoxColumn With {
                    .DataPropertyName = c.DataField,
                    .HeaderText = If(String.IsNullOrEmpty(c.Caption), c.DataField, c.Caption),
                    .Name = c.DataField,
                    .Width = c.InitialWidth,
                    .SortMode = DataGridViewColumnSortMode.NotSortable}
                vc.DefaultCellStyle.NullValue = ""
                View.Columns.Add(vc)
                c.ViewColumn = vc
            Next
            View.DataSource = src
            BuildFilterBar()
        End Sub

        ''' <summary>Columns as the layout (or the bound list) gives them.</summary>
        Public ReadOnly Property Columns As C1DataColumnCollection
            Get
                Return _columns
            End Get
        End Property

        Public ReadOnly Property Splits As SplitCollection
            Get
                Return _splits
            End Get
        End Property

        Friend ReadOnly Property RowCount As Integer
            Get
                If _bs Is Nothing Then Return 0
                Return _bs.Count
            End Get
        End Property
#End Region

#Region "Current cell and values"
        ''' <summary>The current row among the rows shown. Set values are clamped to the rows
        ''' there are (so -1 gives the first row and a row past the end the last one).</summary>
        Public Property Row As Integer
            Get
                If _bs Is Nothing Then Return -1
                Return _bs.Position
            End Get
            Set(value As Integer)
                ' Right after a Delete, a row past the end is the last row (the Delete-filtered loops).
                Dim afterDelete As Boolean = _afterDelete
                _afterDelete = False
                If _bs IsNot Nothing AndAlso value = _bs.Count AndAlso value > 0 AndAlso Not afterDelete Then AddNewRow() : Exit Property
                If _bs Is Nothing OrElse _bs.Count = 0 Then Exit Property
                View.EndEdit()
                Dim n As Integer = Math.Max(0, Math.Min(value, _bs.Count - 1))
                _bs.Position = n
                Dim c As Integer = Col
                If View.Columns.Count > 0 AndAlso n < View.Rows.Count AndAlso c >= 0 AndAlso c < View.Columns.Count Then
                    Try
                        View.CurrentCell = View(c, n)
                    Catch
                    End Try
                End If
            End Set
        End Property

        ''' <summary>The current column (its position among the grid's columns).</summary>
        Public Property Col As Integer
            Get
                If View.CurrentCell IsNot Nothing Then Return View.CurrentCell.ColumnIndex
                Return Math.Min(_col, Math.Max(0, _columns.Count - 1))
            End Get
            Set(value As Integer)
                _col = Math.Max(0, Math.Min(value, _columns.Count - 1))
                Dim r As Integer = Row
                If r >= 0 AndAlso r < View.Rows.Count AndAlso _col < View.Columns.Count Then
                    Try
                        View.CurrentCell = View(_col, r)
                    Catch
                    End Try
                End If
            End Set
        End Property

        ''' <summary>Starts editing the current cell (True) or ends the edit (False).</summary>
        Public Property EditActive As Boolean
            Get
                Return View.IsCurrentCellInEditMode
            End Get
            Set(value As Boolean)
                If value Then
                    View.Focus()
                    View.BeginEdit(True)
                Else
                    View.EndEdit()
                End If
            End Set
        End Property

        ''' <summary>The value in the given row (of those shown) and column (index or field name).</summary>
        Default Public Property Item(row As Integer, col As Object) As Object
            Get
                Return GetValue(row, _columns(col))
            End Get
            Set(value As Object)
                SetValue(row, _columns(col), value)
            End Set
        End Property

        Friend Function GetValue(row As Integer, c As C1DataColumn) As Object
            If _bs Is Nothing OrElse row < 0 OrElse row >= _bs.Count Then Return DBNull.Value
            If row = _bs.Position AndAlso View.IsCurrentCellInEditMode AndAlso View.CurrentCell IsNot Nothing AndAlso
               View.CurrentCell.OwningColumn Is c.ViewColumn Then
                Return View.CurrentCell.EditedFormattedValue
            End If
            Dim pd As PropertyDescriptor = FindProperty(c.DataField)
            If pd Is Nothing Then Return DBNull.Value
            Dim v As Object = pd.GetValue(_bs(row))
            Return If(v, DBNull.Value)
        End Function

        Friend Sub SetValue(row As Integer, c As C1DataColumn, value As Object)
            If _bs Is Nothing OrElse row < 0 OrElse row >= _bs.Count Then Exit Sub
            ' Only an edit of this very cell ends first; the row's other cells are written while it goes on.
            If View.IsCurrentCellInEditMode AndAlso View.CurrentCell.OwningColumn Is c.ViewColumn AndAlso row = _bs.Position Then View.EndEdit()
            Dim pd As PropertyDescriptor = FindProperty(c.DataField)
            If pd Is Nothing Then Throw New ArgumentException("No field " & c.DataField & " in the bound data")
            If value Is Nothing OrElse (TypeOf value Is String AndAlso CStr(value) = "" AndAlso pd.PropertyType IsNot GetType(String)) Then value = DBNull.Value
            pd.SetValue(_bs(row), value)
            If row < View.Rows.Count Then View.InvalidateRow(row)
        End Sub

        Private Function FindProperty(field As String) As PropertyDescriptor
            If _bs Is Nothing OrElse String.IsNullOrEmpty(field) Then Return Nothing
            Return _bs.GetItemProperties(Nothing).Find(field, True)
        End Function
#End Region

#Region "Moving and deleting"
        Public Sub MoveFirst()
            Row = 0
        End Sub
        Public Sub MoveLast()
            Row = RowCount - 1
        End Sub
        Public Sub MoveNext()
            Row = Row + 1
        End Sub
        Public Sub MovePrevious()
            Row = Row - 1
        End Sub

        ''' <summary>Deletes the current row from the bound data.</summary>
        Public Sub Delete()
            If _bs Is Nothing OrElse _bs.Count = 0 OrElse _bs.Position < 0 Then Exit Sub
            View.CancelEdit()
            _bs.RemoveAt(_bs.Position)
            _afterDelete = True
        End Sub

        Private _lastRow As Integer = -1

        Private Sub View_CurrentCellChanged(sender As Object, e As EventArgs) Handles View.CurrentCellChanged
            If View.CurrentCell IsNot Nothing Then _col = View.CurrentCell.ColumnIndex
            ' Leaving a row whose cells were changed: the row's update is done.
            If Row <> _lastRow AndAlso _rowDirty Then
                _rowDirty = False
                RaiseEvent AfterUpdate(Me, EventArgs.Empty)
            End If
            _lastRow = Row
            RaiseEvent RowColChange(Me, EventArgs.Empty)
        End Sub

        Private Sub View_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles View.CellValidating
            ' A cell edit is being committed: its text differs from the value it shows.
            If Not View.IsCurrentCellInEditMode OrElse e.RowIndex < 0 Then Exit Sub
            If String.Equals(Convert.ToString(e.FormattedValue), Convert.ToString(View(e.ColumnIndex, e.RowIndex).FormattedValue)) Then Exit Sub
            Dim old As Object = Nothing
            If e.RowIndex < RowCount Then old = GetBoundValue(e.RowIndex, e.ColumnIndex)
            Dim a As New BeforeColUpdateEventArgs(e.ColumnIndex, old)
            ' The handler may write other cells of the row; that starts no second BeforeColUpdate.
            If _inBeforeColUpdate Then Exit Sub
            _inBeforeColUpdate = True
            Try
                RaiseEvent BeforeColUpdate(Me, a)
            Finally
                _inBeforeColUpdate = False
            End Try
            If a.Cancel Then
                e.Cancel = True
                View.CancelEdit()
            End If
        End Sub

        Private Function GetBoundValue(row As Integer, col As Integer) As Object
            Dim pd As PropertyDescriptor = FindProperty(_columns(col).DataField)
            If pd Is Nothing Then Return Nothing
            Return pd.GetValue(_bs(row))
        End Function

        Private Sub View_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles View.CellValueChanged
            If e.RowIndex < 0 Then Exit Sub
            _rowDirty = True
            RaiseEvent AfterColUpdate(Me, New ColEventArgs(e.ColumnIndex))
        End Sub

        Private Sub View_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles View.DataError
            MessageBox.Show(e.Exception.Message, "Grid", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            e.ThrowException = False
        End Sub

        Private Sub View_Leave(sender As Object, e As EventArgs) Handles View.Leave
            ' Leaving the grid ends the update of a changed row too.
            If Not _rowDirty Then Exit Sub
            _rowDirty = False
            RaiseEvent AfterUpdate(Me, EventArgs.Empty)
        End Sub
#End Region

#Region "Filter bar"
        ''' <summary>One box per column above the rows; a column with FilterDropdown gets a
        ''' drop-down list of its values instead.</summary>
        Friend Sub BuildFilterBar()
            FilterPanel.Controls.Clear()
            For Each c As C1DataColumn In _columns
                Dim box As Control
                If c.FilterDropdown Then
                    Dim cb As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDown}
                    Dim col As C1DataColumn = c
                    AddHandler cb.DropDown, Sub(s, e) FillDropdown(cb, col)
                    AddHandler cb.SelectionChangeCommitted, Sub(s, e) PickFromDropdown(cb, col)
                    box = cb
                Else
                    box = New TextBox()
                End If
                box.Text = c.FilterText
                box.Tag = c
                AddHandler box.TextChanged, AddressOf FilterBox_TextChanged
                FilterPanel.Controls.Add(box)
                c.FilterBox = box
            Next
            LayoutFilterBar()
        End Sub

        Private Sub FillDropdown(cb As ComboBox, c As C1DataColumn)
            cb.Items.Clear()
            Dim seen As New SortedSet(Of String)(StringComparer.CurrentCultureIgnoreCase)
            Dim pd As PropertyDescriptor = FindProperty(c.DataField)
            If pd Is Nothing Then Exit Sub
            ' The values of the whole list, not only of the rows the filter leaves.
            Dim dv As DataView = TryCast(_bs.List, DataView)
            If dv IsNot Nothing Then
                For Each r As DataRow In dv.Table.Rows
                    If r.RowState <> DataRowState.Deleted AndAlso r.Table.Columns.Contains(c.DataField) Then seen.Add(r(c.DataField).ToString())
                Next
            Else
                For Each it As Object In _bs.List
                    seen.Add(If(pd.GetValue(it), "").ToString())
                Next
            End If
            For Each s As String In seen
                cb.Items.Add(s)
            Next
        End Sub

        Private Sub PickFromDropdown(cb As ComboBox, c As C1DataColumn)
            If cb.SelectedItem Is Nothing Then Exit Sub
            Dim picked As String = cb.SelectedItem.ToString()
            Dim text As String = picked
            If c.FilterMultiSelect AndAlso c.FilterText <> "" Then
                Dim vals As New List(Of String)(SplitValues(c.FilterText))
                If vals.Contains(picked) Then vals.Remove(picked) Else vals.Add(picked)
                text = String.Join("; ", vals)
            End If
            BeginInvoke(New MethodInvoker(Sub() cb.Text = text))
        End Sub

        Private Sub FilterBox_TextChanged(sender As Object, e As EventArgs)
            If _filterBusy Then Exit Sub
            Dim c As C1DataColumn = CType(CType(sender, Control).Tag, C1DataColumn)
            c.SetFilterText(CType(sender, Control).Text, False)
            ApplyFilter()
        End Sub

        Friend Sub ShowFilterText(c As C1DataColumn)
            If c.FilterBox Is Nothing Then Exit Sub
            _filterBusy = True
            c.FilterBox.Text = c.FilterText
            _filterBusy = False
        End Sub

        Private Sub LayoutFilterBar() Handles View.ColumnWidthChanged, View.Scroll, View.SizeChanged, View.RowHeadersWidthChanged
            If Not _filterBar Then Exit Sub
            Dim x As Integer = View.RowHeadersWidth - View.HorizontalScrollingOffset
            For Each c As C1DataColumn In _columns
                If c.FilterBox Is Nothing OrElse c.ViewColumn Is Nothing Then Continue For
                c.FilterBox.SetBounds(x, 1, Math.Max(4, c.ViewColumn.Width), FilterPanel.Height - 2)
                c.FilterBox.Visible = c.ViewColumn.Visible
                If c.ViewColumn.Visible Then x += c.ViewColumn.Width
            Next
        End Sub

        Private Shared Function SplitValues(text As String) As String()
            Dim parts As New List(Of String)
            For Each p As String In text.Split(";"c)
                If p.Trim() <> "" Then parts.Add(p.Trim())
            Next
            Return parts.ToArray()
        End Function

        ''' <summary>Shows only the rows that every filled-in filter box lets through: a typed text
        ''' shows the rows whose column contains it (any case); in a drop-down column the rows whose
        ''' value is one of the values picked (separated by ";").</summary>
        Friend Sub ApplyFilter()
            If _bs Is Nothing OrElse Not _bs.SupportsFiltering Then Exit Sub
            Dim parts As New List(Of String)
            For Each c As C1DataColumn In _columns
                If String.IsNullOrEmpty(c.FilterText) OrElse FindProperty(c.DataField) Is Nothing Then Continue For
                Dim field As String = "Convert([" & c.DataField.Replace("]", "\]") & "], 'System.String')"
                If c.FilterDropdown Then
                    Dim alts As New List(Of String)
                    For Each v As String In SplitValues(c.FilterText)
                        alts.Add(field & " = '" & v.Replace("'", "''") & "'")
                    Next
                    If alts.Count > 0 Then parts.Add("(" & String.Join(" OR ", alts) & ")")
                Else
                    parts.Add(field & " LIKE '*" & EscapeLike(c.FilterText) & "*'")
                End If
            Next
            Dim f As String = String.Join(" AND ", parts)
            If f = "" Then f = Nothing
            If _bs.Filter <> f Then
                View.EndEdit()
                _bs.Filter = f
            End If
        End Sub

        Private Shared Function EscapeLike(s As String) As String
            Dim sb As New System.Text.StringBuilder()
            For Each ch As Char In s
                Select Case ch
                    Case "*"c, "%"c, "["c, "]"c
                        sb.Append("["c).Append(ch).Append("]"c)
                    Case "'"c
                        sb.Append("''")
                    Case Else
                        sb.Append(ch)
                End Select
            Next
            Return sb.ToString()
        End Function
#End Region

#Region "Layout files"
        ''' <summary>Reads the grid's columns (field, caption, width, in display order) from its
        ''' XML layout file. A layout without columns shows every column of the bound list.</summary>
        Public Sub LoadLayout(filename As String)
            ' Only Column elements directly under the root are read, with their DataField, Caption
            ' and Width attributes. The real grid's layout files also carry styles, splits and
            ' display settings, and none of these is read here.
            Dim doc As New XmlDocument()
            doc.Load(filename)
            Dim cols As New List(Of C1DataColumn)
            For Each n As XmlElement In doc.DocumentElement.SelectNodes("Column")
                Dim c As New C1DataColumn(Me) With {.DataField = n.GetAttribute("DataField"), .Caption = n.GetAttribute("Caption")}
                Dim w As Integer
                If Integer.TryParse(n.GetAttribute("Width"), w) Then c.InitialWidth = w
                cols.Add(c)
            Next
            If cols.Count = 0 Then
                _columns.FromList(_bs)
            Else
                _columns.SetColumns(cols, False)
            End If
            BuildViewColumns()
        End Sub

        ''' <summary>Writes the grid's columns as they are now into an XML layout file.</summary>
        Public Sub SaveLayout(filename As String)
            ' Only field, caption and width are written for each column; the real grid also saves
            ' styles and splits. Visible and Locked are not kept either, so after LoadLayout every
            ' listed column shows again and can be edited.
            Dim settings As New XmlWriterSettings With {.Indent = True, .Encoding = New System.Text.UTF8Encoding(False)}
            Using w As XmlWriter = XmlWriter.Create(filename, settings)
                w.WriteStartDocument()
                w.WriteStartElement("GridLayout")
                For Each c As C1DataColumn In _columns
                    w.WriteStartElement("Column")
                    w.WriteAttributeString("DataField", c.DataField)
                    If Not String.IsNullOrEmpty(c.Caption) Then w.WriteAttributeString("Caption", c.Caption)
                    w.WriteAttributeString("Width", c.Width.ToString())
                    w.WriteEndElement()
                Next
                w.WriteEndElement()
                w.WriteEndDocument()
            End Using
        End Sub
#End Region

#Region "Export"
        ''' <summary>Asks for a file and writes the rows shown into it: a line of captions, then one
        ''' line per row, tab-separated (semicolon-separated for a .csv file).</summary>
        Public Sub ExportTo()
            ' The real grid's ExportTo opens a dialog that offers formats such as HTML, PDF, RTF
            ' and Excel. Here only tab- or semicolon-separated text is written.
            Using dlg As New SaveFileDialog With {
                .Title = "Export data",
                .Filter = "Text, tab-separated (*.txt)|*.txt|CSV, semicolon-separated (*.csv)|*.csv|All Files (*.*)|*.*",
                .DefaultExt = "txt", .AddExtension = True}
                If dlg.ShowDialog(FindForm()) <> DialogResult.OK Then Exit Sub
                ExportTo(dlg.FileName)
            End Using
        End Sub

        Public Sub ExportTo(filename As String)
            View.EndEdit()
            Dim sep As String = If(IO.Path.GetExtension(filename).ToLowerInvariant() = ".csv", ";", vbTab)
            Dim lines As New List(Of String)
            lines.Add(String.Join(sep, RowTexts(-1)))
            For r As Integer = 0 To RowCount - 1
                lines.Add(String.Join(sep, RowTexts(r)))
            Next
            IO.File.WriteAllLines(filename, lines, System.Text.Encoding.UTF8)
        End Sub

        ''' <summary>The texts of one shown row (row -1: the captions) in the visible columns.</summary>
        Friend Function RowTexts(row As Integer) As String()
            Dim t As New List(Of String)
            For Each c As C1DataColumn In _columns
                If c.ViewColumn IsNot Nothing AndAlso Not c.ViewColumn.Visible Then Continue For
                If row < 0 Then
                    t.Add(If(String.IsNullOrEmpty(c.Caption), c.DataField, c.Caption))
                Else
                    t.Add(Convert.ToString(GetValue(row, c)).Replace(vbCr, " ").Replace(vbLf, " ").Replace(vbTab, " "))
                End If
            Next
            Return t.ToArray()
        End Function
#End Region

#Region "The add-new row (ProDATI_ListaPPCC and ProDATI_Particelle)"
        ''' <summary>Row = the number of rows (one past the last, where "Duplica record" moves):
        ''' the add-new row, whose values set next make a new row of the list.</summary>
        Private Sub AddNewRow()
            View.EndEdit()
            _bs.AddNew()
            If _bs.Position <> _bs.Count - 1 Then _bs.Position = _bs.Count - 1
        End Sub
#End Region

    End Class

    ''' <summary>A style; only its font is used (Styles("Normal") is the grid's text font).</summary>
    Public Class GridStyle
        Private ReadOnly _apply As Action(Of Font)
        Private ReadOnly _default As Func(Of Font)
        Private _font As Font
        Friend Sub New(apply As Action(Of Font), defaultFont As Func(Of Font))
            _apply = apply
            _default = defaultFont
        End Sub
        Public Property Font As Font
            Get
                Return If(_font, _default())
            End Get
            Set(value As Font)
                _font = value
                If _apply IsNot Nothing Then _apply(value)
            End Set
        End Property
    End Class

    ''' <summary>A data column of the grid: its field, caption, filter and the value in the current row.</summary>
    Public Class C1DataColumn
        Private ReadOnly _grid As C1TrueDBGrid
        Private _filterText As String = ""
        Private _filterDropdown As Boolean
        Friend ViewColumn As DataGridViewColumn
        Friend FilterBox As Control
        Friend InitialWidth As Integer = 100

        Friend Sub New(grid As C1TrueDBGrid)
            _grid = grid
        End Sub

        Public Property DataField As String = ""
        Public Property Caption As String = ""

        ''' <summary>The value of this column in the grid's current row; setting it writes into the bound row.</summary>
        Public Property Value As Object
            Get
                Return _grid.GetValue(_grid.Row, Me)
            End Get
            Set(value As Object)
                _grid.SetValue(_grid.Row, Me, value)
            End Set
        End Property

        Public Property FilterText As String
            Get
                Return _filterText
            End Get
            Set(value As String)
                SetFilterText(value, True)
                _grid.ApplyFilter()
            End Set
        End Property

        Friend Sub SetFilterText(value As String, show As Boolean)
            _filterText = If(value, "")
            If show Then _grid.ShowFilterText(Me)
        End Sub

        ''' <summary>Whether the filter-bar text of this column is applied (False clears nothing by itself).</summary>
        Public Property FilterApplyText As Boolean

        Public Property FilterDropdown As Boolean
            Get
                Return _filterDropdown
            End Get
            Set(value As Boolean)
                If _filterDropdown = value Then Exit Property
                _filterDropdown = value
                _grid.BuildFilterBar()
                _grid.ApplyFilter()
            End Set
        End Property

        ''' <summary>In a drop-down filter, picking a value adds it to (or takes it from) the values picked.</summary>
        Public Property FilterMultiSelect As Boolean

        Friend ReadOnly Property Width As Integer
            Get
                If ViewColumn IsNot Nothing Then Return ViewColumn.Width
                Return InitialWidth
            End Get
        End Property
    End Class

    Public Class C1DataColumnCollection
        Implements IEnumerable
        Private ReadOnly _grid As C1TrueDBGrid
        Private ReadOnly _list As New List(Of C1DataColumn)
        Friend AutoMade As Boolean = True

        Friend Sub New(grid As C1TrueDBGrid)
            _grid = grid
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _list.Count
            End Get
        End Property

        ''' <summary>A column by position, or by field name (or caption).</summary>
        Default Public ReadOnly Property Item(index As Object) As C1DataColumn
            Get
                If TypeOf index Is String Then
                    Dim name As String = CStr(index)
                    For Each c As C1DataColumn In _list
                        If String.Equals(c.DataField, name, StringComparison.OrdinalIgnoreCase) Then Return c
                    Next
                    For Each c As C1DataColumn In _list
                        If String.Equals(c.Caption, name, StringComparison.OrdinalIgnoreCase) Then Return c
                    Next
                    Throw New ArgumentException("No column " & name)
                End If
                Return _list(CInt(index))
            End Get
        End Property

        Public Function IndexOf(c As C1DataColumn) As Integer
            Return _list.IndexOf(c)
        End Function

        Friend Sub SetColumns(cols As List(Of C1DataColumn), auto As Boolean)
            _list.Clear()
            _list.AddRange(cols)
            AutoMade = auto
        End Sub

        ''' <summary>Every field of the bound list, in its order.</summary>
        Friend Sub FromList(bs As BindingSource)
            Dim cols As New List(Of C1DataColumn)
            If bs IsNot Nothing Then
                For Each pd As PropertyDescriptor In bs.GetItemProperties(Nothing)
                    If GetType(IList).IsAssignableFrom(pd.PropertyType) OrElse GetType(IListSource).IsAssignableFrom(pd.PropertyType) Then Continue For
                    Dim old As C1DataColumn = Nothing
                    For Each c As C1DataColumn In _list
                        If String.Equals(c.DataField, pd.Name, StringComparison.OrdinalIgnoreCase) Then old = c
                    Next
                    cols.Add(If(old, New C1DataColumn(_grid) With {.DataField = pd.Name, .Caption = pd.Name}))
                Next
            End If
            SetColumns(cols, True)
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _list.GetEnumerator()
        End Function
    End Class

    ''' <summary>How a column shows in the split: width, locked (read-only), visible.</summary>
    Public Class C1DisplayColumn
        Private ReadOnly _column As C1DataColumn
        Friend Sub New(column As C1DataColumn)
            _column = column
        End Sub
        Public ReadOnly Property DataColumn As C1DataColumn
            Get
                Return _column
            End Get
        End Property
        Public Property Width As Integer
            Get
                Return _column.Width
            End Get
            Set(value As Integer)
                _column.InitialWidth = Math.Max(5, value)
                If _column.ViewColumn IsNot Nothing Then _column.ViewColumn.Width = Math.Max(5, value)
            End Set
        End Property
        Public Property Locked As Boolean
            Get
                Return _column.ViewColumn IsNot Nothing AndAlso _column.ViewColumn.ReadOnly
            End Get
            Set(value As Boolean)
                If _column.ViewColumn IsNot Nothing Then _column.ViewColumn.ReadOnly = value
            End Set
        End Property
        Public Property Visible As Boolean
            Get
                Return _column.ViewColumn Is Nothing OrElse _column.ViewColumn.Visible
            End Get
            Set(value As Boolean)
                If _column.ViewColumn IsNot Nothing Then _column.ViewColumn.Visible = value
            End Set
        End Property
    End Class

    Public Class C1DisplayColumnCollection
        Implements IEnumerable
        Private ReadOnly _grid As C1TrueDBGrid
        Friend Sub New(grid As C1TrueDBGrid)
            _grid = grid
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return _grid.Columns.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Object) As C1DisplayColumn
            Get
                Return New C1DisplayColumn(_grid.Columns(index))
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Dim l As New List(Of C1DisplayColumn)
            For Each c As C1DataColumn In _grid.Columns
                l.Add(New C1DisplayColumn(c))
            Next
            Return l.GetEnumerator()
        End Function
    End Class

    ''' <summary>The rows a split shows (those the filter leaves).</summary>
    Public Class ViewRowCollection
        Private ReadOnly _grid As C1TrueDBGrid
        Friend Sub New(grid As C1TrueDBGrid)
            _grid = grid
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return _grid.RowCount
            End Get
        End Property
    End Class

    Public Class GridSplit
        Friend Sub New(grid As C1TrueDBGrid)
            DisplayColumns = New C1DisplayColumnCollection(grid)
            Rows = New ViewRowCollection(grid)
        End Sub
        Public ReadOnly Property DisplayColumns As C1DisplayColumnCollection
        Public ReadOnly Property Rows As ViewRowCollection
    End Class

    ''' <summary>The grid has one split.</summary>
    Public Class SplitCollection
        Private ReadOnly _split As GridSplit
        Friend Sub New(grid As C1TrueDBGrid)
            _split = New GridSplit(grid)
        End Sub
        ''' <summary>
        ''' Always one split here. The real grid can be divided into several splits, each with its
        ''' own display columns.
        ''' </summary>
        Public ReadOnly Property Count As Integer
            Get
                Return 1
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Integer) As GridSplit
            Get
                If index <> 0 Then Throw New ArgumentOutOfRangeException(NameOf(index))
                Return _split
            End Get
        End Property
    End Class

    ''' <summary>Where the print preview window opens (the preview itself is PrintInfo's).</summary>
    Public Class PreviewInfo
        Public Property Caption As String = "PrintPreview"
        Public Property Location As Point
        Public Property Size As Size
        Public Property ZoomFactor As Double = 100
    End Class

    ''' <summary>Printing the rows shown: a page header, the column captions, the rows, and a page
    ''' footer in which \p is the page number, previewed in a window of page images.</summary>
    Public Class PrintInfo
        Public Enum MeasurementDeviceEnum
            Screen
            Printer
            PrinterDefault
            Display
        End Enum

        Private ReadOnly _grid As C1TrueDBGrid
        Private _row As Integer
        Private _page As Integer

        Friend Sub New(grid As C1TrueDBGrid)
            _grid = grid
            PageHeaderStyle = New GridStyle(Nothing, Function() _grid.Styles("Normal").Font)
            PageFooterStyle = New GridStyle(Nothing, Function() _grid.Styles("Normal").Font)
        End Sub

        Public ReadOnly Property PageHeaderStyle As GridStyle
        Public ReadOnly Property PageFooterStyle As GridStyle
        Public Property PageHeader As String = ""
        Public Property PageFooter As String = ""
        Public Property RepeatColumnHeaders As Boolean
        ''' <summary>
        ''' UseGridColors, MeasurementDevice and MeasurementPrinterName are stored, but PrintPage
        ''' never reads them. Pages always come out black on white at 100 dots per inch, whereas the
        ''' real grid can print in the grid's colours.
        ''' </summary>
        Public Property UseGridColors As Boolean
        Public Property PageSettings As PageSettings
        Public Property MeasurementDevice As MeasurementDeviceEnum
        Public Property MeasurementPrinterName As String

        ''' <summary>The texts of one page's header and footer (\p = the page number).</summary>
        Friend Function PageText(text As String, page As Integer) As String
            ' Only \p is replaced. The real grid's headers and footers also take \P for the page
            ' count and \t to split the text into left, centre and right parts; here both are
            ' printed as they stand.
            Return If(text, "").Replace("\p", page.ToString())
        End Function

        ''' <summary>The pages drawn as images (A4 at 100 dots per inch, one-inch margins, unless
        ''' PageSettings gives another page): Mono's own print preview needs an installed printer.</summary>
        Friend Function RenderPages() As List(Of Image)
            Dim bounds As New Rectangle(0, 0, 827, 1169)
            Dim margins As New Printing.Margins(100, 100, 100, 100)
            Try
                If PageSettings IsNot Nothing Then
                    bounds = New Rectangle(0, 0, PageSettings.PaperSize.Width, PageSettings.PaperSize.Height)
                    If PageSettings.Landscape Then bounds = New Rectangle(0, 0, bounds.Height, bounds.Width)
                    margins = PageSettings.Margins
                End If
            Catch
            End Try
            Dim marginBounds As New Rectangle(margins.Left, margins.Top, bounds.Width - margins.Left - margins.Right, bounds.Height - margins.Top - margins.Bottom)
            Dim pages As New List(Of Image)
            _row = 0
            _page = 0
            Do
                Dim bmp As New Bitmap(bounds.Width, bounds.Height)
                bmp.SetResolution(100, 100)
                Dim more As Boolean
                Using g As Graphics = Graphics.FromImage(bmp)
                    g.Clear(Color.White)
                    Dim e As New PrintPageEventArgs(g, marginBounds, bounds, Nothing)
                    PrintPage(Me, e)
                    more = e.HasMorePages
                End Using
                pages.Add(bmp)
                If Not more Then Exit Do
            Loop
            Return pages
        End Function

        ''' <summary>Shows the pages in a preview window placed and zoomed as PreviewInfo says.</summary>
        Public Sub PrintPreview()
            ' The window only shows the page images. Unlike the real grid's preview, it offers no
            ' way to send them to a printer.
            Using w As New PreviewWindow(RenderPages(), _grid.PreviewInfo)
                w.ShowDialog(_grid.FindForm())
            End Using
        End Sub

        Private Sub PrintPage(sender As Object, e As PrintPageEventArgs)
            _page += 1
            Dim g As Graphics = e.Graphics
            Dim m As Rectangle = e.MarginBounds
            Dim y As Single = m.Top
            Dim hf As Font = PageHeaderStyle.Font
            Dim bodyFont As Font = _grid.Styles("Normal").Font
            Dim ff As Font = PageFooterStyle.Font
            If PageHeader <> "" Then
                g.DrawString(PageText(PageHeader, _page), hf, Brushes.Black, m.Left, y)
                y += hf.GetHeight(g) * 1.5F
            End If
            ' Column widths as in the grid, scaled down when they are wider than the page.
            Dim caps As String() = _grid.RowTexts(-1)
            Dim widths As New List(Of Single)
            For Each c As C1DataColumn In _grid.Columns
                If c.ViewColumn Is Nothing OrElse c.ViewColumn.Visible Then widths.Add(c.Width)
            Next
            Dim total As Single = 0
            For Each w As Single In widths
                total += w
            Next
            Dim scale As Single = If(total > m.Width, m.Width / total, 1.0F)
            Dim lineH As Single = bodyFont.GetHeight(g) + 2
            Dim bottom As Single = m.Bottom - ff.GetHeight(g) * 1.5F
            If _page = 1 OrElse RepeatColumnHeaders Then
                y = DrawLine(g, caps, widths, scale, m.Left, y, New Font(bodyFont, FontStyle.Bold), lineH)
                g.DrawLine(Pens.Black, m.Left, y, m.Left + total * scale, y)
                y += 2
            End If
            Dim rows As Integer = _grid.RowCount
            While _row < rows AndAlso (y + lineH <= bottom OrElse y = m.Top)
                y = DrawLine(g, _grid.RowTexts(_row), widths, scale, m.Left, y, bodyFont, lineH)
                _row += 1
            End While
            If PageFooter <> "" Then g.DrawString(PageText(PageFooter, _page), ff, Brushes.Black, m.Left, m.Bottom - ff.GetHeight(g))
            e.HasMorePages = _row < rows
        End Sub

        Private Shared Function DrawLine(g As Graphics, texts As String(), widths As List(Of Single), scale As Single, x As Single, y As Single, f As Font, h As Single) As Single
            For i As Integer = 0 To Math.Min(texts.Length, widths.Count) - 1
                Dim w As Single = widths(i) * scale
                Using sf As New StringFormat With {.Trimming = StringTrimming.EllipsisCharacter, .FormatFlags = StringFormatFlags.NoWrap}
                    g.DrawString(texts(i), f, Brushes.Black, New RectangleF(x, y, w - 2, h), sf)
                End Using
                x += w
            Next
            Return y + h
        End Function
    End Class

    ''' <summary>The print preview: the pages one under the other, scrolled.</summary>
    Friend Class PreviewWindow
        Inherits Form

        Friend ReadOnly Pages As List(Of Image)

        Friend Sub New(pages As List(Of Image), info As PreviewInfo)
            Me.Pages = pages
            Text = info.Caption
            If info.Size.Width > 0 AndAlso info.Size.Height > 0 Then
                StartPosition = FormStartPosition.Manual
                Location = info.Location
                Size = info.Size
            Else
                Size = New Size(900, 800)
            End If
            Dim zoom As Double = If(info.ZoomFactor > 0, info.ZoomFactor / 100, 1)
            Dim list As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .AutoScroll = True, .FlowDirection = FlowDirection.TopDown, .WrapContents = False, .BackColor = SystemColors.AppWorkspace}
            For Each p As Image In pages
                list.Controls.Add(New PictureBox With {.Image = p, .SizeMode = PictureBoxSizeMode.Zoom, .Size = New Size(CInt(p.Width * zoom), CInt(p.Height * zoom)), .Margin = New Padding(10), .BorderStyle = BorderStyle.FixedSingle})
            Next
            Controls.Add(list)
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then
                For Each p As Image In Pages
                    p.Dispose()
                Next
            End If
            MyBase.Dispose(disposing)
        End Sub
    End Class

    ''' <summary>The grid's DataGridView; Busy counts the messages and keys it is handling.</summary>
    Friend Class GridView
        Inherits DataGridView

        Friend Busy As Integer

        Protected Overrides Sub WndProc(ByRef m As Message)
            Busy += 1
            Try
                MyBase.WndProc(m)
            Finally
                Busy -= 1
            End Try
        End Sub

        Public Overrides Function PreProcessMessage(ByRef msg As Message) As Boolean
            Busy += 1
            Try
                Return MyBase.PreProcessMessage(msg)
            Finally
                Busy -= 1
            End Try
        End Function

        Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean
            Busy += 1
            Try
                Return MyBase.ProcessDialogKey(keyData)
            Finally
                Busy -= 1
            End Try
        End Function

        ''' <summary>Mono adds a row whenever the current cell lands on the add-new row, also when it
        ''' moves there because the list lost the current row (Elimina on the last row): while the
        ''' rows shown are out of step with the list, no row is added.</summary>
        Protected Overrides Sub OnUserAddedRow(e As DataGridViewRowEventArgs)
            Dim bs As BindingSource = TryCast(DataSource, BindingSource)
            If bs IsNot Nothing AndAlso Rows.Count - 1 <> bs.Count Then Exit Sub
            MyBase.OnUserAddedRow(e)
        End Sub
    End Class

End Namespace
