' Stand-in for ComponentOne's print preview control (C1.Win.C1Preview.C1PrintPreviewControl and
' what its designer sets), which no registry serves. Its pane draws the pages laid out by
' C1.C1Preview.C1PrintDocument.Reflow, one at a time, and the tool bar above it pages through
' them and zooms. (WinForms' own PrintPreviewControl needs an installed printer under Mono.)
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace Global.C1.Win.C1Preview

    Public Class ExporterOptions
        Public Sub New(provider As String, optionsForm As String, a As Boolean, b As Boolean, c As Boolean)
        End Sub
    End Class

    Public Class ExportOptions
        Public Property Content As ExporterOptions()
    End Class

    ''' <summary>
    ''' An empty control in this stub, unlike ComponentOne's outline view, which lists the
    ''' document's outline entries.
    ''' </summary>
    Public Class C1PreviewOutlineView
        Inherits Control
    End Class

    ''' <summary>
    ''' An empty control here; ComponentOne's panel searches the text of the previewed document.
    ''' </summary>
    Public Class C1PreviewTextSearchPanel
        Inherits Control
    End Class

    ''' <summary>
    ''' Draws no thumbnails in this stub, and nothing reads UseImageAsThumbnail; ComponentOne's view
    ''' shows small images of the pages.
    ''' </summary>
    Public Class C1PreviewThumbnailView
        Inherits Control
        Public Property UseImageAsThumbnail As Boolean
    End Class

    ''' <summary>The pane that shows the document: draws its page StartPage, scaled to fit.</summary>
    Public Class C1PreviewPane
        Inherits ScrollableControl
        Implements ISupportInitialize

        Public ReadOnly Property ExportOptions As New ExportOptions
        Public Property IntegrateExternalTools As Boolean
        Friend Event PagesChanged As EventHandler
        Private WithEvents Doc As Global.C1.C1Preview.C1PrintDocument
        Private Pagina As Integer
        Private Ingrandimento As Single = 1

        Public Sub New()
            DoubleBuffered = True
            ResizeRedraw = True
            BackColor = SystemColors.AppWorkspace
        End Sub

        Public Property Document As Global.C1.C1Preview.C1PrintDocument
            Get
                Return Doc
            End Get
            Set(value As Global.C1.C1Preview.C1PrintDocument)
                Doc = value
                StartPage = 0
            End Set
        End Property

        Public ReadOnly Property PageCount As Integer
            Get
                Return If(Doc Is Nothing, 0, Doc.Pages.Count)
            End Get
        End Property

        ''' <summary>The page shown (0 = first).</summary>
        Public Property StartPage As Integer
            Get
                Return Pagina
            End Get
            Set(value As Integer)
                Pagina = Math.Max(0, Math.Min(PageCount - 1, value))
                Invalidate()
                RaiseEvent PagesChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Private Sub Doc_PagesChanged(sender As Object, e As EventArgs) Handles Doc.PagesChanged
            StartPage = 0
        End Sub

        ''' <summary>1 = the whole page fits the pane; larger values scroll.</summary>
        Friend Property Zoom As Single
            Get
                Return Ingrandimento
            End Get
            Set(value As Single)
                Ingrandimento = Math.Max(1, Math.Min(4, value))
                AutoScrollMinSize = If(PageCount = 0 OrElse Ingrandimento = 1, Size.Empty, New Size(CInt(Width * Ingrandimento), CInt(Height * Ingrandimento)))
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If PageCount = 0 Then Return
            Dim p As Global.C1.C1Preview.C1Page = Doc.Pages(Pagina)
            ' Pixels per mm, so that at zoom 1 the page fits the pane with a 10 pixel border.
            Dim k As Single = Math.Min((Width - 20) / p.Size.Width, (Height - 20) / p.Size.Height) * Ingrandimento
            If k <= 0 Then Return
            Dim w As Single = p.Size.Width * k, h As Single = p.Size.Height * k
            e.Graphics.TranslateTransform(Math.Max(10, (ClientSize.Width - w) / 2) + AutoScrollPosition.X, Math.Max(10, (ClientSize.Height - h) / 2) + AutoScrollPosition.Y)
            e.Graphics.FillRectangle(Brushes.White, 0, 0, w, h)
            e.Graphics.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
            p.Draw(e.Graphics, k)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class C1PrintPreviewControl
        Inherits UserControl
        Implements ISupportInitialize

        Public ReadOnly Property PreviewPane As New C1PreviewPane
        ''' <summary>
        ''' The outline, search and thumbnail views are created but never added to Controls, so none
        ''' of them is shown, unlike ComponentOne's control, which places them in its navigation and
        ''' search panels.
        ''' </summary>
        Public ReadOnly Property PreviewOutlineView As New C1PreviewOutlineView
        Public ReadOnly Property PreviewTextSearchPanel As New C1PreviewTextSearchPanel
        Public ReadOnly Property PreviewThumbnailView As New C1PreviewThumbnailView
        Private ReadOnly Bar As New ToolStrip
        Private WithEvents Primo, Indietro, Avanti, Ultimo, Piu, Meno As ToolStripButton
        Private ReadOnly Pagina As New ToolStripLabel

        Public Sub New()
            Primo = New ToolStripButton("|<")
            Indietro = New ToolStripButton("<")
            Avanti = New ToolStripButton(">")
            Ultimo = New ToolStripButton(">|")
            Piu = New ToolStripButton("+")
            Meno = New ToolStripButton("-")
            Bar.Items.AddRange(New ToolStripItem() {Primo, Indietro, Pagina, Avanti, Ultimo, New ToolStripSeparator, Meno, Piu})
            PreviewPane.Dock = DockStyle.Fill
            Controls.Add(PreviewPane)
            Controls.Add(Bar)
            AddHandler PreviewPane.PagesChanged, AddressOf MostraPagina
            MostraPagina(Me, EventArgs.Empty)
        End Sub

        Private Sub MostraPagina(sender As Object, e As EventArgs)
            Pagina.Text = "Pagina " & If(PreviewPane.PageCount = 0, 0, PreviewPane.StartPage + 1) & " di " & PreviewPane.PageCount
        End Sub

        Private Sub Primo_Click(sender As Object, e As EventArgs) Handles Primo.Click
            PreviewPane.StartPage = 0
        End Sub

        Private Sub Indietro_Click(sender As Object, e As EventArgs) Handles Indietro.Click
            PreviewPane.StartPage -= 1
        End Sub

        Private Sub Avanti_Click(sender As Object, e As EventArgs) Handles Avanti.Click
            PreviewPane.StartPage += 1
        End Sub

        Private Sub Ultimo_Click(sender As Object, e As EventArgs) Handles Ultimo.Click
            PreviewPane.StartPage = PreviewPane.PageCount - 1
        End Sub

        Private Sub Piu_Click(sender As Object, e As EventArgs) Handles Piu.Click
            PreviewPane.Zoom *= 1.5F
        End Sub

        Private Sub Meno_Click(sender As Object, e As EventArgs) Handles Meno.Click
            PreviewPane.Zoom /= 1.5F
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
