<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Print_ParticelleProprietari_RPT
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Print_ParticelleProprietari_RPT))
        Me.C1FlexReport1 = New C1.Win.FlexReport.C1FlexReport()
        Me.C1FlexViewer1 = New C1.Win.FlexViewer.C1FlexViewer()
        Me.SuspendLayout()
        '
        'C1FlexViewer1
        '
        Me.C1FlexViewer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.C1FlexViewer1.Location = New System.Drawing.Point(0, 0)
        Me.C1FlexViewer1.Name = "C1FlexViewer1"
        Me.C1FlexViewer1.Size = New System.Drawing.Size(929, 531)
        Me.C1FlexViewer1.TabIndex = 0
        '
        'Print_ParticelleProprietari_RPT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(929, 531)
        Me.Controls.Add(Me.C1FlexViewer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Print_ParticelleProprietari_RPT"
        Me.Text = "Stampa - Particelle e Proprietari"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents C1FlexReport1 As C1.Win.FlexReport.C1FlexReport
    Friend WithEvents C1FlexViewer1 As C1.Win.FlexViewer.C1FlexViewer
End Class
