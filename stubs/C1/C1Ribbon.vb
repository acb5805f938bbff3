' Stands in for ComponentOne's ribbon status bar (namespace C1.Win.C1Ribbon), which no registry
' serves: C1StatusBar is a StatusStrip whose left pane items sit on the left and right pane items on
' the right; the ribbon items are the matching ToolStrip items (button, label, text box with its
' label, progress bar, check box).
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace Global.C1.Win.C1Ribbon

    Public Class C1StatusBar
        Inherits StatusStrip
        Implements ISupportInitialize

        Private ReadOnly _spring As New ToolStripStatusLabel With {.Spring = True}

        Public Sub New()
            SizingGrip = False
            Items.Add(_spring)
            LeftPaneItems = New RibbonItemCollection(Me, True)
            RightPaneItems = New RibbonItemCollection(Me, False)
        End Sub

        Public ReadOnly Property LeftPaneItems As RibbonItemCollection
        Public ReadOnly Property RightPaneItems As RibbonItemCollection

        Friend ReadOnly Property Spring As ToolStripItem
            Get
                Return _spring
            End Get
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>The items of one pane, shown in the order they are added.</summary>
    Public Class RibbonItemCollection
        Implements IEnumerable
        Private ReadOnly _bar As C1StatusBar
        Private ReadOnly _left As Boolean
        Private ReadOnly _list As New List(Of ToolStripItem)

        Friend Sub New(bar As C1StatusBar, left As Boolean)
            _bar = bar
            _left = left
        End Sub

        Public Sub Add(item As ToolStripItem)
            _list.Add(item)
            Dim box As RibbonTextBox = TryCast(item, RibbonTextBox)
            If box IsNot Nothing Then Insert(box.LabelItem)
            Insert(item)
        End Sub

        Private Sub Insert(item As ToolStripItem)
            If _left Then
                _bar.Items.Insert(_bar.Items.IndexOf(_bar.Spring), item)
            Else
                _bar.Items.Add(item)
            End If
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _list.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As ToolStripItem
            Get
                Return _list(index)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _list.GetEnumerator()
        End Function
    End Class

    ''' <summary>A clickable button showing its Text.</summary>
    Public Class RibbonButton
        Inherits ToolStripButton
    End Class

    ''' <summary>A label showing its Text.</summary>
    Public Class RibbonLabel
        Inherits ToolStripStatusLabel
    End Class

    ''' <summary>An editable text box, shown after its Label.</summary>
    Public Class RibbonTextBox
        Inherits ToolStripTextBox

        Friend ReadOnly LabelItem As New ToolStripLabel()

        Public Property Label As String
            Get
                Return LabelItem.Text
            End Get
            Set(value As String)
                LabelItem.Text = value
            End Set
        End Property

        Public Property TextAreaWidth As Integer
            Get
                Return Width
            End Get
            Set(value As Integer)
                Width = value
            End Set
        End Property
    End Class

    ''' <summary>A progress bar (Value between Minimum and Maximum).</summary>
    Public Class RibbonProgressBar
        Inherits ToolStripProgressBar
    End Class

    ''' <summary>A check box with its Text; Checked is its state.</summary>
    Public Class RibbonCheckBox
        Inherits ToolStripControlHost

        Public Event CheckedChanged As EventHandler

        Public Sub New()
            MyBase.New(New CheckBox With {.AutoSize = True, .BackColor = Drawing.Color.Transparent})
            AddHandler CheckBox.CheckedChanged, Sub(s, e) RaiseEvent CheckedChanged(Me, e)
        End Sub

        Public ReadOnly Property CheckBox As CheckBox
            Get
                Return CType(Control, CheckBox)
            End Get
        End Property

        Public Property Checked As Boolean
            Get
                Return CheckBox.Checked
            End Get
            Set(value As Boolean)
                CheckBox.Checked = value
            End Set
        End Property

        Public Overrides Property Text As String
            Get
                Return CheckBox.Text
            End Get
            Set(value As String)
                CheckBox.Text = value
                CheckBox.Size = CheckBox.PreferredSize ' Mono's AutoSize keeps a hosted check box at its box's width
            End Set
        End Property
    End Class

End Namespace
