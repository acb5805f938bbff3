' Stand-in for ComponentOne's print document (C1.C1Preview: C1PrintDocument, RenderText,
' RenderTable and their styles), which no registry serves. Only the members that the code calls.
' Reflow() really lays the body's texts and tables out on pages (in mm, measured by System.Drawing);
' Pages holds the laid-out pages and C1.Win.C1Preview.C1PrintPreviewControl draws them.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Globalization

Namespace Global.C1.C1Preview

    ''' <summary>
    ''' Classes mirroring a print-document API keep sparse, layout-free models: cells are stored by
    ''' (column, row), and touching a cell grows the table's Rows and Cols so the table spans the
    ''' highest index used. Reflow keeps its cursor (current page, Y, margins, body width) in
    ''' instance fields, so NewPage, Room, LayText and LayTable work only inside a Reflow pass. The
    ''' pass records fills, lines and text boxes in millimetres on each C1Page, and C1Page.Draw
    ''' scales them to pixels later. PagesChanged fires after Reflow and after Clear, and only then.
    ''' </summary>
    Public Enum AlignHorzEnum
        Left
        Center
        Right
    End Enum

    Public Enum AlignVertEnum
        Top
        Center
        Bottom
    End Enum

    Public Enum TableSizingModeEnum
        Fixed
        Auto
    End Enum

    Public Enum BreakEnum
        None
        Page
    End Enum

    ''' <summary>A length such as "10mm" or "1pt", or Auto; kept in millimetres.</summary>
    Public Class Unit
        Public ReadOnly Property IsAuto As Boolean
        Public ReadOnly Property Millimeters As Single

        Public Shared ReadOnly Auto As New Unit()

        Private Sub New()
            IsAuto = True
        End Sub

        Public Sub New(s As String)
            Dim t As String = s.Trim().ToLowerInvariant()
            Dim i As Integer = t.Length
            While i > 0 AndAlso Char.IsLetter(t(i - 1))
                i -= 1
            End While
            ' A unit made only of letters, such as "auto", leaves an empty number, so Single.Parse
            ' throws a FormatException, whereas the library's Unit accepts the string "auto"; in
            ' this stub Unit.Auto is the only automatic length.
            Dim v As Single = Single.Parse(t.Substring(0, i), CultureInfo.InvariantCulture)
            Select Case t.Substring(i)
                Case "mm" : Millimeters = v
                Case "cm" : Millimeters = v * 10
                Case "in" : Millimeters = v * 25.4F
                Case "pt" : Millimeters = v * 25.4F / 72
                Case "px" : Millimeters = v * 25.4F / 96
                Case Else : Throw New FormatException("Unit: " & s)
            End Select
        End Sub

        Public Shared Widening Operator CType(s As String) As Unit
            Return New Unit(s)
        End Operator
    End Class

    Public Class LineDef
        Public ReadOnly Property Width As Unit
        Public ReadOnly Property Color As Color

        Public Sub New(width As Unit, color As Color)
            Me.Width = width
            Me.Color = color
        End Sub
    End Class

    Public Class Padding
        Public Property All As Unit
    End Class

    ''' <summary>All sets the frame and the inner lines; Horz and Vert then set the inner lines.</summary>
    Public Class GridLines
        Friend Frame, Inner_Horz, Inner_Vert As LineDef

        Public Property All As LineDef
            Get
                Return Frame
            End Get
            Set(value As LineDef)
                Frame = value : Inner_Horz = value : Inner_Vert = value
            End Set
        End Property

        Public Property Horz As LineDef
            Get
                Return Inner_Horz
            End Get
            Set(value As LineDef)
                Inner_Horz = value
            End Set
        End Property

        Public Property Vert As LineDef
            Get
                Return Inner_Vert
            End Get
            Set(value As LineDef)
                Inner_Vert = value
            End Set
        End Property
    End Class

    Public Class Style
        Public Property Font As Font
        Public Property TextColor As Color = Color.Empty
        Public Property BackColor As Color = Color.Empty
        Public Property TextAlignHorz As AlignHorzEnum = AlignHorzEnum.Left
        Public Property TextAlignVert As AlignVertEnum = AlignVertEnum.Top
        Public ReadOnly Property Padding As New Padding
        Public ReadOnly Property GridLines As New GridLines
    End Class

    Public MustInherit Class RenderObject
        Public ReadOnly Property Style As New Style
        Public Property BreakAfter As BreakEnum = BreakEnum.None
        Friend ReadOnly Document As C1PrintDocument

        Protected Sub New(doc As C1PrintDocument)
            Document = doc
        End Sub
    End Class

    Public Class RenderText
        Inherits RenderObject
        Public Property Text As String = ""

        Public Sub New(doc As C1PrintDocument)
            MyBase.New(doc)
        End Sub
    End Class

    Public Class TableCell
        ' The cell's content is a RenderText, so Cells(r, c).Text and the RenderObject's Text agree.
        Public ReadOnly Property RenderObject As RenderObject
        Public Property SpanCols As Integer = 1
        Public Property SpanRows As Integer = 1

        Friend Sub New(doc As C1PrintDocument)
            RenderObject = New RenderText(doc)
        End Sub

        Public Property Text As String
            Get
                Return CType(RenderObject, RenderText).Text
            End Get
            Set(value As String)
                CType(RenderObject, RenderText).Text = value
            End Set
        End Property
    End Class

    Public Class TableCellCollection
        Private ReadOnly Table As RenderTable
        Friend ReadOnly Items As New Dictionary(Of Point, TableCell)

        Friend Sub New(t As RenderTable)
            Table = t
        End Sub

        Default Public ReadOnly Property Item(row As Integer, col As Integer) As TableCell
            Get
                Dim k As New Point(col, row)
                If Not Items.ContainsKey(k) Then
                    Items(k) = New TableCell(Table.Document)
                    Table.Rows.Ensure(row)
                    Table.Cols.Ensure(col)
                End If
                Return Items(k)
            End Get
        End Property
    End Class

    Public Class TableRow
        Public Property Height As Unit
        Public ReadOnly Property Style As New Style
    End Class

    Public Class TableCol
        Public Property Width As Unit
    End Class

    ''' <summary>Rows(n) / Cols(n): created on first use; the table is as long as the highest index used.</summary>
    Public Class TableVectorCollection(Of T As New)
        Friend ReadOnly Items As New List(Of T)

        Default Public ReadOnly Property Item(index As Integer) As T
            Get
                Ensure(index)
                Return Items(index)
            End Get
        End Property

        Friend Sub Ensure(index As Integer)
            While Items.Count <= index
                Items.Add(New T())
            End While
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property
    End Class

    ''' <summary>A rectangle of cells (X = first column, Y = first row, Width columns, Height rows) with its own style.</summary>
    Public Class UserCellGroup
        Public ReadOnly Property Cells As Rectangle
        Public ReadOnly Property Style As New Style

        Public Sub New(cells As Rectangle)
            Me.Cells = cells
        End Sub
    End Class

    Public Class RenderTable
        Inherits RenderObject
        Public ReadOnly Property Cells As TableCellCollection
        Public ReadOnly Property Rows As New TableVectorCollection(Of TableRow)
        Public ReadOnly Property Cols As New TableVectorCollection(Of TableCol)
        Public ReadOnly Property UserCellGroups As New List(Of UserCellGroup)
        Public Property RowSizingMode As TableSizingModeEnum = TableSizingModeEnum.Auto
        Public Property ColumnSizingMode As TableSizingModeEnum = TableSizingModeEnum.Auto
        ' Nothing: as wide as the page body; Unit.Auto: the sum of its columns.
        Public Property Width As Unit

        Public Sub New(doc As C1PrintDocument)
            MyBase.New(doc)
            Cells = New TableCellCollection(Me)
        End Sub
    End Class

    Public Class PageSettings
        Public Property Landscape As Boolean
        Public Property TopMargin As Unit = "20mm"
        Public Property LeftMargin As Unit = "20mm"
        Public Property RightMargin As Unit = "20mm"
        Public Property BottomMargin As Unit = "20mm"

        ' A4
        Friend ReadOnly Property Size As SizeF
            Get
                Return If(Landscape, New SizeF(297, 210), New SizeF(210, 297))
            End Get
        End Property
    End Class

    Public Class PageLayout
        Public ReadOnly Property PageSettings As New PageSettings
    End Class

    Public Class RenderArea
        Public ReadOnly Property Children As New List(Of RenderObject)
    End Class

    ''' <summary>One laid-out page: what is drawn on it, in mm from the page's top left corner.</summary>
    Public Class C1Page
        Public ReadOnly Property Size As SizeF
        Friend ReadOnly Fills As New List(Of KeyValuePair(Of RectangleF, Color))
        Friend ReadOnly Lines As New List(Of Tuple(Of LineDef, PointF, PointF))
        Friend ReadOnly TextItems As New List(Of Tuple(Of String, Font, Color, RectangleF, StringFormat))

        Friend Sub New(size As SizeF)
            Me.Size = size
        End Sub

        ''' <summary>The texts on the page, in the order they were laid out (a table row by row).</summary>
        Public ReadOnly Property Texts As List(Of String)
            Get
                Return TextItems.Select(Function(t) t.Item1).ToList()
            End Get
        End Property

        ' Draws the page at pxPerMm pixels per mm. All in pixels (PageUnit Pixel): libgdiplus
        ' measures and draws fonts wrongly under PageUnit Millimeter.
        Friend Sub Draw(g As Graphics, pxPerMm As Single)
            Dim k As Single = pxPerMm
            For Each f In Fills
                Using b As New SolidBrush(f.Value)
                    g.FillRectangle(b, f.Key.X * k, f.Key.Y * k, f.Key.Width * k, f.Key.Height * k)
                End Using
            Next
            For Each l In Lines
                Using p As New Pen(l.Item1.Color, Math.Max(1, l.Item1.Width.Millimeters * k))
                    g.DrawLine(p, l.Item2.X * k, l.Item2.Y * k, l.Item3.X * k, l.Item3.Y * k)
                End Using
            Next
            For Each t In TextItems
                Using b As New SolidBrush(t.Item3), f As Font = C1PrintDocument.Scaled(t.Item2, k)
                    g.DrawString(t.Item1, f, b, New RectangleF(t.Item4.X * k, t.Item4.Y * k, t.Item4.Width * k, t.Item4.Height * k), t.Item5)
                End Using
            Next
        End Sub
    End Class

    Public Class C1PrintDocument
        Inherits Component
        Implements ISupportInitialize

        Public ReadOnly Property PageLayout As New PageLayout
        Public ReadOnly Property Body As New RenderArea
        Public ReadOnly Property Pages As New List(Of C1Page)
        ' Raised by Reflow so that a preview showing this document redraws it.
        Friend Event PagesChanged As EventHandler

        Private Shared ReadOnly Measure As Graphics = Graphics.FromImage(New Bitmap(1, 1))
        ' Texts are measured at this many pixels per mm.
        Private Const K As Single = 10
        Private Shared ReadOnly DefaultFont As New Font("Arial", 10)
        Private Page As C1Page
        Private Y, Top, Bottom, Left, BodyWidth As Single

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Public Sub Clear()
            Body.Children.Clear()
            Pages.Clear()
            RaiseEvent PagesChanged(Me, EventArgs.Empty)
        End Sub

        ''' <summary>Lays the body out on pages, top to bottom, breaking pages where content does not fit and after BreakAfter = Page.</summary>
        Public Sub Reflow()
            Pages.Clear()
            Dim ps = PageLayout.PageSettings
            Top = ps.TopMargin.Millimeters
            Left = ps.LeftMargin.Millimeters
            Bottom = ps.Size.Height - ps.BottomMargin.Millimeters
            BodyWidth = ps.Size.Width - Left - ps.RightMargin.Millimeters
            NewPage()
            For n As Integer = 0 To Body.Children.Count - 1
                Dim o As RenderObject = Body.Children(n)
                If TypeOf o Is RenderTable Then
                    LayTable(CType(o, RenderTable))
                Else
                    LayText(CType(o, RenderText))
                End If
                If o.BreakAfter = BreakEnum.Page AndAlso n < Body.Children.Count - 1 Then NewPage()
            Next
            RaiseEvent PagesChanged(Me, EventArgs.Empty)
        End Sub

        Private Sub NewPage()
            Page = New C1Page(PageLayout.PageSettings.Size)
            Pages.Add(Page)
            Y = Top
        End Sub

        ' Makes room for a block of the given height, on a new page if it does not fit here.
        Private Sub Room(height As Single)
            If Y + height > Bottom AndAlso Y > Top Then NewPage()
        End Sub

        ' Sizes in pixels are taken at 96 per inch, so that text measures the same on every device.
        Private Shared Function PrintFont(f As Font) As Font
            If f Is Nothing Then Return DefaultFont
            If f.Unit = GraphicsUnit.Point Then Return f
            Dim pt As Single = If(f.Unit = GraphicsUnit.Pixel, f.Size * 72 / 96, f.SizeInPoints)
            Return New Font(f.FontFamily, pt, f.Style, GraphicsUnit.Point)
        End Function

        Friend Shared Function Scaled(f As Font, pxPerMm As Single) As Font
            Return New Font(f.FontFamily, f.SizeInPoints * 25.4F / 72 * pxPerMm, f.Style, GraphicsUnit.Pixel)
        End Function

        ' Size in mm of a text wrapped at the given width in mm (0 = no wrapping).
        Private Shared Function MeasureMm(text As String, f As Font, Optional widthMm As Single = 0) As SizeF
            Using sf As Font = Scaled(f, K)
                Dim s As SizeF = If(widthMm > 0, Measure.MeasureString(text, sf, CInt(Math.Ceiling(widthMm * K))), Measure.MeasureString(text, sf))
                Return New SizeF(s.Width / K, Math.Max(s.Height, sf.GetHeight(Measure)) / K)
            End Using
        End Function

        Private Shared Function TextFormat(h As AlignHorzEnum, v As AlignVertEnum) As StringFormat
            Dim sf As New StringFormat(StringFormatFlags.NoClip)
            sf.Alignment = CType(CInt(h), StringAlignment)
            sf.LineAlignment = CType(CInt(v), StringAlignment)
            Return sf
        End Function

        Private Sub LayText(t As RenderText)
            Dim f As Font = PrintFont(t.Style.Font)
            Dim col As Color = If(t.Style.TextColor.IsEmpty, Color.Black, t.Style.TextColor)
            Dim lines() As String = t.Text.Replace(vbCrLf, vbLf).Split(CChar(vbLf))
            For Each l As String In lines
                Dim h As Single = MeasureMm(l, f, BodyWidth).Height
                Room(h)
                If l <> "" Then Page.TextItems.Add(Tuple.Create(l, f, col, New RectangleF(Left, Y, BodyWidth, h), TextFormat(t.Style.TextAlignHorz, AlignVertEnum.Top)))
                Y += h
            Next
        End Sub

        Private Sub LayTable(t As RenderTable)
            Dim nr As Integer = t.Rows.Count, nc As Integer = t.Cols.Count
            If nr = 0 OrElse nc = 0 Then Return
            Dim f As Font = PrintFont(t.Style.Font)
            Dim pad As Single = If(t.Style.Padding.All Is Nothing, 0, t.Style.Padding.All.Millimeters)
            Dim gap As Single = 2 * pad + 1

            ' Cells hidden under another cell's span.
            Dim covered As New HashSet(Of Point)
            For Each kv In t.Cells.Items
                For r As Integer = kv.Key.Y To kv.Key.Y + kv.Value.SpanRows - 1
                    For c As Integer = kv.Key.X To kv.Key.X + kv.Value.SpanCols - 1
                        If r <> kv.Key.Y OrElse c <> kv.Key.X Then covered.Add(New Point(c, r))
                    Next
                Next
            Next

            ' Column widths: fixed where set, else the widest single-column text; a table without
            ' Width = Auto spreads the body width left over across its content-sized columns.
            Dim w(nc - 1) As Single
            Dim fixedSum As Single = 0, autoSum As Single = 0
            For c As Integer = 0 To nc - 1
                Dim cw As Unit = t.Cols(c).Width
                If cw IsNot Nothing AndAlso Not cw.IsAuto Then
                    w(c) = cw.Millimeters : fixedSum += w(c)
                Else
                    For Each kv In t.Cells.Items
                        If kv.Key.X = c AndAlso kv.Value.SpanCols = 1 AndAlso Not covered.Contains(kv.Key) AndAlso kv.Value.Text <> "" Then
                            w(c) = Math.Max(w(c), MeasureMm(kv.Value.Text, f).Width + gap)
                        End If
                    Next
                    autoSum += w(c)
                End If
            Next
            If t.Width Is Nothing OrElse Not t.Width.IsAuto Then
                Dim target As Single = If(t.Width Is Nothing, BodyWidth, t.Width.Millimeters) - fixedSum
                If target > 0 AndAlso autoSum > 0 Then
                    For c As Integer = 0 To nc - 1
                        Dim cw As Unit = t.Cols(c).Width
                        If cw Is Nothing OrElse cw.IsAuto Then w(c) = w(c) * target / autoSum
                    Next
                End If
            End If
            Dim x(nc) As Single
            x(0) = Left
            For c As Integer = 0 To nc - 1
                x(c + 1) = x(c) + w(c)
            Next

            ' Row heights: at least the set height, and tall enough for the wrapped texts.
            Dim h(nr - 1) As Single
            For r As Integer = 0 To nr - 1
                h(r) = If(t.Rows(r).Height Is Nothing, MeasureMm("", f).Height + 2 * pad, t.Rows(r).Height.Millimeters)
                For Each kv In t.Cells.Items
                    If kv.Key.Y = r AndAlso kv.Value.SpanRows = 1 AndAlso Not covered.Contains(kv.Key) Then
                        Dim cx As Integer = Math.Min(nc, kv.Key.X + kv.Value.SpanCols)
                        Dim tw As Single = Math.Max(1, x(cx) - x(kv.Key.X) - 2 * pad)
                        h(r) = Math.Max(h(r), MeasureMm(kv.Value.Text, f, tw).Height + 2 * pad + 0.5F)
                    End If
                Next
            Next

            Dim g As GridLines = t.Style.GridLines
            Dim first As Integer = 0
            For r As Integer = 0 To nr - 1
                Room(h(r))
                If Y = Top Then first = r
                For c As Integer = 0 To nc - 1
                    Dim k As New Point(c, r)
                    If covered.Contains(k) Then Continue For
                    Dim cell As TableCell = Nothing
                    t.Cells.Items.TryGetValue(k, cell)
                    Dim sc As Integer = If(cell Is Nothing, 1, Math.Min(cell.SpanCols, nc - c))
                    Dim sr As Integer = If(cell Is Nothing, 1, Math.Min(cell.SpanRows, nr - r))
                    Dim ch As Single = 0
                    For rr As Integer = r To r + sr - 1
                        ch += h(rr)
                    Next
                    Dim rc As New RectangleF(x(c), Y, x(c + sc) - x(c), ch)
                    Dim back As Color = t.Rows(r).Style.BackColor
                    For Each ug In t.UserCellGroups
                        If ug.Cells.Contains(k) AndAlso Not ug.Style.BackColor.IsEmpty Then back = ug.Style.BackColor
                    Next
                    If back.IsEmpty Then back = t.Style.BackColor
                    If Not back.IsEmpty Then Page.Fills.Add(New KeyValuePair(Of RectangleF, Color)(rc, back))
                    Dim isLast As Boolean = (r + sr = nr)
                    AddLine(If(r = first, g.Frame, g.Inner_Horz), rc.Left, rc.Top, rc.Right, rc.Top)
                    AddLine(If(isLast OrElse Y + ch + h(Math.Min(r + sr, nr - 1)) > Bottom, g.Frame, g.Inner_Horz), rc.Left, rc.Bottom, rc.Right, rc.Bottom)
                    AddLine(If(c = 0, g.Frame, g.Inner_Vert), rc.Left, rc.Top, rc.Left, rc.Bottom)
                    AddLine(If(c + sc = nc, g.Frame, g.Inner_Vert), rc.Right, rc.Top, rc.Right, rc.Bottom)
                    If cell IsNot Nothing AndAlso cell.Text <> "" Then
                        Dim col As Color = t.Rows(r).Style.TextColor
                        If col.IsEmpty Then col = If(t.Style.TextColor.IsEmpty, Color.Black, t.Style.TextColor)
                        rc.Inflate(-pad, -pad)
                        Page.TextItems.Add(Tuple.Create(cell.Text, f, col, rc, TextFormat(t.Style.TextAlignHorz, t.Style.TextAlignVert)))
                    End If
                Next
                Y += h(r)
            Next
        End Sub

        Private Sub AddLine(l As LineDef, x1 As Single, y1 As Single, x2 As Single, y2 As Single)
            If l IsNot Nothing Then Page.Lines.Add(Tuple.Create(l, New PointF(x1, y1), New PointF(x2, y2)))
        End Sub
    End Class

End Namespace
