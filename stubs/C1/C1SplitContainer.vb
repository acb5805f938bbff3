' Stands in for ComponentOne's split container (namespace C1.Win.C1SplitContainer, and the
' C1.Framework.AutoSizeElement enumeration its designer code names), which no registry serves:
' C1SplitContainer stacks its panels from top to bottom, each under a caption bar showing its Text,
' with a thin gap between them; every panel but the last keeps its Height (at least MinHeight, or
' SizeRatio per cent of the container when KeepRelativeSize is set) and the last fills the rest.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace Global.C1.Framework
    Public Enum AutoSizeElement
        None
        Width
        Height
        Both
    End Enum
End Namespace

Namespace Global.C1.Win.C1SplitContainer

    Public Class C1SplitContainer
        Inherits Panel
        Implements ISupportInitialize

        Friend Const Gap As Integer = 4

        Public Sub New()
            Panels = New C1SplitterPanelCollection(Me)
        End Sub

        Public ReadOnly Property Panels As C1SplitterPanelCollection
        Public Property AutoSizeElement As C1.Framework.AutoSizeElement
        Public Property CollapsingCueColor As Color

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            PerformLayout()
        End Sub

        Private _inLayout As Boolean

        Protected Overrides Sub OnLayout(levent As LayoutEventArgs)
            MyBase.OnLayout(levent)
            If _inLayout Then Exit Sub
            _inLayout = True
            Dim inner As Rectangle = DisplayRectangle
            Dim y As Integer = inner.Top
            For i As Integer = 0 To Panels.Count - 1
                Dim p As C1SplitterPanel = Panels(i)
                Dim h As Integer
                If i = Panels.Count - 1 Then
                    h = Math.Max(0, inner.Bottom - y)
                Else
                    h = p.Height
                    If p.KeepRelativeSize AndAlso p.SizeRatio > 0 Then h = CInt(inner.Height * p.SizeRatio / 100)
                    h = Math.Max(h, p.MinHeight)
                End If
                p.SetBounds(inner.Left, y, inner.Width, h)
                y += h + Gap
            Next
            _inLayout = False
        End Sub
    End Class

    Public Class C1SplitterPanelCollection
        Implements IEnumerable
        Private ReadOnly _owner As C1SplitContainer
        Private ReadOnly _list As New List(Of C1SplitterPanel)
        Friend Sub New(owner As C1SplitContainer)
            _owner = owner
        End Sub
        Public Sub Add(panel As C1SplitterPanel)
            _list.Add(panel)
            _owner.Controls.Add(panel)
            _owner.PerformLayout()
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return _list.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Integer) As C1SplitterPanel
            Get
                Return _list(index)
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _list.GetEnumerator()
        End Function
    End Class

    ''' <summary>A panel with a caption bar showing its Text above the controls it holds.</summary>
    Public Class C1SplitterPanel
        Inherits Panel

        Friend Const CaptionHeight As Integer = 21

        Public Sub New()
            Padding = New Padding(0, CaptionHeight, 0, 0)
            SetStyle(ControlStyles.ResizeRedraw, True)
        End Sub

        Public Property MinHeight As Integer
        Public Property SizeRatio As Double
        Public Property KeepRelativeSize As Boolean

        Public Overrides Property Text As String
            Get
                Return MyBase.Text
            End Get
            Set(value As String)
                MyBase.Text = value
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnHandleCreated(e As EventArgs)
            MyBase.OnHandleCreated(e)
            Parent?.PerformLayout()
        End Sub

        Protected Overrides Sub OnSizeChanged(e As EventArgs)
            MyBase.OnSizeChanged(e)
            ' A height set by the program moves the panels below.
            If TypeOf Parent Is C1SplitContainer Then Parent.PerformLayout()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim r As New Rectangle(0, 0, Width, CaptionHeight)
            Using b As New SolidBrush(SystemColors.ControlDark)
                e.Graphics.FillRectangle(b, r)
            End Using
            TextRenderer.DrawText(e.Graphics, Text, Font, r, SystemColors.ControlLightLight, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left)
        End Sub
    End Class

End Namespace
