' Stand-in for ComponentOne's print preview control (C1.Win.C1Preview.C1PrintPreviewControl and
' what its designer sets), which no registry serves. Its pane draws the pages laid out by
' C1.C1Preview.C1PrintDocument.Reflow, one at a time, and the tool bar above it pages through
' them. (WinForms' own PrintPreviewControl needs an installed printer under Mono.)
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

    Public Class C1PreviewOutlineView
        Inherits Control
    End Class

    Public Class C1PreviewTextSearchPanel
        Inherits Control
    End Class

    Public Class C1PreviewThumbnailView
        Inherits Control
        Public Property UseImageAsThumbnail As Boolean
    End Class

    ''' <summary>The pane that shows the document: draws its page StartPage, scaled to fit.</summary>
    Public Class C1PreviewPane
        Inherits Control
        Implements ISupportInitialize

        Public ReadOnly Property ExportOptions As New ExportOptions
        Public Property IntegrateExternalTools As Boolean
        Friend Event PagesChanged As EventHandler
        Private WithEvents Doc As Global.C1.C1Preview.C1PrintDocument
        Private Pagina As Integer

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

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If PageCount = 0 Then Return
            Dim p As Global.C1.C1Preview.C1Page = Doc.Pages(Pagina)
            ' Pixels per mm, so that the page fits the pane with a 10 pixel border.
            Dim k As Single = Math.Min((ClientSize.Width - 20) / p.Size.Width, (ClientSize.Height - 20) / p.Size.Height)
            If k <= 0 Then Return
            Using bmp As New Bitmap(CInt(p.Size.Width * k), CInt(p.Size.Height * k))
                Using g As Graphics = Graphics.FromImage(bmp)
                    g.Clear(Color.White)
                    g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
                    p.Draw(g, k)
                End Using
                e.Graphics.DrawImage(bmp, (ClientSize.Width - bmp.Width) \ 2, (ClientSize.Height - bmp.Height) \ 2, bmp.Width, bmp.Height)
            End Using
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
        Public ReadOnly Property PreviewOutlineView As New C1PreviewOutlineView
        Public ReadOnly Property PreviewTextSearchPanel As New C1PreviewTextSearchPanel
        Public ReadOnly Property PreviewThumbnailView As New C1PreviewThumbnailView
        Private ReadOnly Bar As New ToolStrip
        Private WithEvents Primo, Indietro, Avanti, Ultimo As ToolStripButton
        Private ReadOnly Pagina As New ToolStripLabel

        Public Sub New()
            Primo = New ToolStripButton("|<")
            Indietro = New ToolStripButton("<")
            Avanti = New ToolStripButton(">")
            Ultimo = New ToolStripButton(">|")
            Bar.Items.AddRange(New ToolStripItem() {Primo, Indietro, Pagina, Avanti, Ultimo})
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

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
