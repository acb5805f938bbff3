' Stand-in for ComponentOne FlexViewer (C1.Win.FlexViewer.C1FlexViewer), the preview control of the
' FlexReport renderer that no registry serves. Setting DocumentSource renders the report (see
' C1FlexReport.vb) and shows its pages one under the other in a scrolling pane.
Imports System.Windows.Forms

Namespace Global.C1.Win.FlexViewer

    Public Class C1FlexViewer
        Inherits UserControl

        Private _DocumentSource As C1.Win.FlexReport.C1FlexReport

        Public Sub New()
            Me.AutoScroll = True
            Me.BackColor = System.Drawing.Color.DimGray
        End Sub

        Public Property DocumentSource As C1.Win.FlexReport.C1FlexReport
            Get
                Return _DocumentSource
            End Get
            Set(value As C1.Win.FlexReport.C1FlexReport)
                _DocumentSource = value
                Me.Controls.Clear()
                If value Is Nothing Then Return
                value.Render()
                Dim y As Integer = 10
                For Each Pagina As System.Drawing.Bitmap In value.Pagine
                    Me.Controls.Add(New PictureBox With {.Image = Pagina, .Size = Pagina.Size, .Location = New System.Drawing.Point(10, y)})
                    y += Pagina.Height + 10
                Next
            End Set
        End Property

    End Class

End Namespace
