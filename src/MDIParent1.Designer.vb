<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MDIParent1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NuovoProgettoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ApriProgettoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EsciToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BasiDatiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DatiProgettoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StampeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BasiCOD_CategorieColtivatoriToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BasiCOD_ComuniToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BasiCOD_DirittiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BasiCOD_NoteTerreniToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BasiCOD_NoteUrbanoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BasiCOD_ProvinciaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BasiCOD_QualitaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BasiCOD_RiserveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BasiCOD_ToponimiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProDATI_ListaPPCCToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProDATI_ParticelleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProDATI_ProprietariToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProDATI_ProprietariRAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProDATI_IndirizziToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProDATI_PorzioniToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProDATI_DeduzioniToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProDATI_RiserveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProDATI_TecniciToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProDATI_IndennitaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProDATI_SisterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProDATI_CADToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProDATI_CADSuperficiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProDATI_ImportZALDENIX4ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Print_AvvioProcedimentoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Print_ParticelleProprietariToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Print_OrdinanzaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Print_IndennitaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Print_IndennitaIndirizziToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.C1StatusBar1 = New C1.Win.C1Ribbon.C1StatusBar()
        Me.RibbonCheckBox1 = New C1.Win.C1Ribbon.RibbonCheckBox()
        Me.RibbonCheckBox2 = New C1.Win.C1Ribbon.RibbonCheckBox()
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.C1StatusBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.BasiDatiToolStripMenuItem, Me.DatiProgettoToolStripMenuItem, Me.StampeToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1024, 24)
        Me.MenuStrip1.TabIndex = 0
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NuovoProgettoToolStripMenuItem, Me.ApriProgettoToolStripMenuItem, Me.EsciToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Text = "&Progetto"
        '
        'NuovoProgettoToolStripMenuItem
        '
        Me.NuovoProgettoToolStripMenuItem.Name = "NuovoProgettoToolStripMenuItem"
        Me.NuovoProgettoToolStripMenuItem.Text = "&Nuovo progetto ..."
        '
        'ApriProgettoToolStripMenuItem
        '
        Me.ApriProgettoToolStripMenuItem.Name = "ApriProgettoToolStripMenuItem"
        Me.ApriProgettoToolStripMenuItem.Text = "&Apri progetto ..."
        '
        'EsciToolStripMenuItem
        '
        Me.EsciToolStripMenuItem.Name = "EsciToolStripMenuItem"
        Me.EsciToolStripMenuItem.Text = "&Esci"
        '
        'BasiDatiToolStripMenuItem
        '
        Me.BasiDatiToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BasiCOD_CategorieColtivatoriToolStripMenuItem, Me.BasiCOD_ComuniToolStripMenuItem, Me.BasiCOD_DirittiToolStripMenuItem, Me.BasiCOD_NoteTerreniToolStripMenuItem, Me.BasiCOD_NoteUrbanoToolStripMenuItem, Me.BasiCOD_ProvinciaToolStripMenuItem, Me.BasiCOD_QualitaToolStripMenuItem, Me.BasiCOD_RiserveToolStripMenuItem, Me.BasiCOD_ToponimiToolStripMenuItem})
        Me.BasiDatiToolStripMenuItem.Name = "BasiDatiToolStripMenuItem"
        Me.BasiDatiToolStripMenuItem.Text = "&Basi dati codificate"
        '
        'BasiCOD_CategorieColtivatoriToolStripMenuItem
        '
        Me.BasiCOD_CategorieColtivatoriToolStripMenuItem.Name = "BasiCOD_CategorieColtivatoriToolStripMenuItem"
        Me.BasiCOD_CategorieColtivatoriToolStripMenuItem.Text = "Codici Categorie Coltivatori"
        '
        'BasiCOD_ComuniToolStripMenuItem
        '
        Me.BasiCOD_ComuniToolStripMenuItem.Name = "BasiCOD_ComuniToolStripMenuItem"
        Me.BasiCOD_ComuniToolStripMenuItem.Text = "Codici Comuni"
        '
        'BasiCOD_DirittiToolStripMenuItem
        '
        Me.BasiCOD_DirittiToolStripMenuItem.Name = "BasiCOD_DirittiToolStripMenuItem"
        Me.BasiCOD_DirittiToolStripMenuItem.Text = "Codici Diritti"
        '
        'BasiCOD_NoteTerreniToolStripMenuItem
        '
        Me.BasiCOD_NoteTerreniToolStripMenuItem.Name = "BasiCOD_NoteTerreniToolStripMenuItem"
        Me.BasiCOD_NoteTerreniToolStripMenuItem.Text = "Codici Note Terreni"
        '
        'BasiCOD_NoteUrbanoToolStripMenuItem
        '
        Me.BasiCOD_NoteUrbanoToolStripMenuItem.Name = "BasiCOD_NoteUrbanoToolStripMenuItem"
        Me.BasiCOD_NoteUrbanoToolStripMenuItem.Text = "Codici Note Urbano"
        '
        'BasiCOD_ProvinciaToolStripMenuItem
        '
        Me.BasiCOD_ProvinciaToolStripMenuItem.Name = "BasiCOD_ProvinciaToolStripMenuItem"
        Me.BasiCOD_ProvinciaToolStripMenuItem.Text = "Codici Province"
        '
        'BasiCOD_QualitaToolStripMenuItem
        '
        Me.BasiCOD_QualitaToolStripMenuItem.Name = "BasiCOD_QualitaToolStripMenuItem"
        Me.BasiCOD_QualitaToolStripMenuItem.Text = "Codici Qualità"
        '
        'BasiCOD_RiserveToolStripMenuItem
        '
        Me.BasiCOD_RiserveToolStripMenuItem.Name = "BasiCOD_RiserveToolStripMenuItem"
        Me.BasiCOD_RiserveToolStripMenuItem.Text = "Codici Riserve"
        '
        'BasiCOD_ToponimiToolStripMenuItem
        '
        Me.BasiCOD_ToponimiToolStripMenuItem.Name = "BasiCOD_ToponimiToolStripMenuItem"
        Me.BasiCOD_ToponimiToolStripMenuItem.Text = "Codici Toponimi"
        '
        'DatiProgettoToolStripMenuItem
        '
        Me.DatiProgettoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ProDATI_ListaPPCCToolStripMenuItem, Me.ProDATI_ParticelleToolStripMenuItem, Me.ProDATI_ProprietariToolStripMenuItem, Me.ProDATI_ProprietariRAToolStripMenuItem, Me.ProDATI_IndirizziToolStripMenuItem, Me.ProDATI_PorzioniToolStripMenuItem, Me.ProDATI_DeduzioniToolStripMenuItem, Me.ProDATI_RiserveToolStripMenuItem, Me.ProDATI_TecniciToolStripMenuItem, Me.ProDATI_IndennitaToolStripMenuItem, Me.ProDATI_SisterToolStripMenuItem, Me.ProDATI_CADToolStripMenuItem, Me.ProDATI_CADSuperficiToolStripMenuItem, Me.ProDATI_ImportZALDENIX4ToolStripMenuItem})
        Me.DatiProgettoToolStripMenuItem.Name = "DatiProgettoToolStripMenuItem"
        Me.DatiProgettoToolStripMenuItem.Text = "&Dati di progetto"
        '
        'ProDATI_ListaPPCCToolStripMenuItem
        '
        Me.ProDATI_ListaPPCCToolStripMenuItem.Name = "ProDATI_ListaPPCCToolStripMenuItem"
        Me.ProDATI_ListaPPCCToolStripMenuItem.Text = "Lista ppcc di progetto"
        '
        'ProDATI_ParticelleToolStripMenuItem
        '
        Me.ProDATI_ParticelleToolStripMenuItem.Name = "ProDATI_ParticelleToolStripMenuItem"
        Me.ProDATI_ParticelleToolStripMenuItem.Text = "Particelle"
        '
        'ProDATI_ProprietariToolStripMenuItem
        '
        Me.ProDATI_ProprietariToolStripMenuItem.Name = "ProDATI_ProprietariToolStripMenuItem"
        Me.ProDATI_ProprietariToolStripMenuItem.Text = "Proprietari"
        '
        'ProDATI_ProprietariRAToolStripMenuItem
        '
        Me.ProDATI_ProprietariRAToolStripMenuItem.Name = "ProDATI_ProprietariRAToolStripMenuItem"
        Me.ProDATI_ProprietariRAToolStripMenuItem.Text = "Gestione Raccomandate Proprietari"
        '
        'ProDATI_IndirizziToolStripMenuItem
        '
        Me.ProDATI_IndirizziToolStripMenuItem.Name = "ProDATI_IndirizziToolStripMenuItem"
        Me.ProDATI_IndirizziToolStripMenuItem.Text = "Indirizzi"
        '
        'ProDATI_PorzioniToolStripMenuItem
        '
        Me.ProDATI_PorzioniToolStripMenuItem.Name = "ProDATI_PorzioniToolStripMenuItem"
        Me.ProDATI_PorzioniToolStripMenuItem.Text = "Porzioni"
        '
        'ProDATI_DeduzioniToolStripMenuItem
        '
        Me.ProDATI_DeduzioniToolStripMenuItem.Name = "ProDATI_DeduzioniToolStripMenuItem"
        Me.ProDATI_DeduzioniToolStripMenuItem.Text = "Deduzioni"
        '
        'ProDATI_RiserveToolStripMenuItem
        '
        Me.ProDATI_RiserveToolStripMenuItem.Name = "ProDATI_RiserveToolStripMenuItem"
        Me.ProDATI_RiserveToolStripMenuItem.Text = "Riserve"
        '
        'ProDATI_TecniciToolStripMenuItem
        '
        Me.ProDATI_TecniciToolStripMenuItem.Name = "ProDATI_TecniciToolStripMenuItem"
        Me.ProDATI_TecniciToolStripMenuItem.Text = "Lista Tecnici"
        '
        'ProDATI_IndennitaToolStripMenuItem
        '
        Me.ProDATI_IndennitaToolStripMenuItem.Name = "ProDATI_IndennitaToolStripMenuItem"
        Me.ProDATI_IndennitaToolStripMenuItem.Text = "Indennità"
        '
        'ProDATI_SisterToolStripMenuItem
        '
        Me.ProDATI_SisterToolStripMenuItem.Name = "ProDATI_SisterToolStripMenuItem"
        Me.ProDATI_SisterToolStripMenuItem.Text = "Sister"
        '
        'ProDATI_CADToolStripMenuItem
        '
        Me.ProDATI_CADToolStripMenuItem.Name = "ProDATI_CADToolStripMenuItem"
        Me.ProDATI_CADToolStripMenuItem.Text = "Convocazioni (CAD)"
        '
        'ProDATI_CADSuperficiToolStripMenuItem
        '
        Me.ProDATI_CADSuperficiToolStripMenuItem.Name = "ProDATI_CADSuperficiToolStripMenuItem"
        Me.ProDATI_CADSuperficiToolStripMenuItem.Text = "Cad Selection data"
        '
        'ProDATI_ImportZALDENIX4ToolStripMenuItem
        '
        Me.ProDATI_ImportZALDENIX4ToolStripMenuItem.Name = "ProDATI_ImportZALDENIX4ToolStripMenuItem"
        Me.ProDATI_ImportZALDENIX4ToolStripMenuItem.Text = "Import project"
        '
        'StampeToolStripMenuItem
        '
        Me.StampeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Print_AvvioProcedimentoToolStripMenuItem, Me.Print_ParticelleProprietariToolStripMenuItem, Me.Print_OrdinanzaToolStripMenuItem, Me.Print_IndennitaToolStripMenuItem, Me.Print_IndennitaIndirizziToolStripMenuItem})
        Me.StampeToolStripMenuItem.Name = "StampeToolStripMenuItem"
        Me.StampeToolStripMenuItem.Text = "&Stampe"
        '
        'Print_AvvioProcedimentoToolStripMenuItem
        '
        Me.Print_AvvioProcedimentoToolStripMenuItem.Name = "Print_AvvioProcedimentoToolStripMenuItem"
        Me.Print_AvvioProcedimentoToolStripMenuItem.Text = "Avvio del Procedimento"
        '
        'Print_ParticelleProprietariToolStripMenuItem
        '
        Me.Print_ParticelleProprietariToolStripMenuItem.Name = "Print_ParticelleProprietariToolStripMenuItem"
        Me.Print_ParticelleProprietariToolStripMenuItem.Text = "Particelle e Proprietari"
        '
        'Print_OrdinanzaToolStripMenuItem
        '
        Me.Print_OrdinanzaToolStripMenuItem.Name = "Print_OrdinanzaToolStripMenuItem"
        Me.Print_OrdinanzaToolStripMenuItem.Text = "Ordinanza"
        '
        'Print_IndennitaToolStripMenuItem
        '
        Me.Print_IndennitaToolStripMenuItem.Name = "Print_IndennitaToolStripMenuItem"
        Me.Print_IndennitaToolStripMenuItem.Text = "Schede Indennità"
        '
        'Print_IndennitaIndirizziToolStripMenuItem
        '
        Me.Print_IndennitaIndirizziToolStripMenuItem.Name = "Print_IndennitaIndirizziToolStripMenuItem"
        Me.Print_IndennitaIndirizziToolStripMenuItem.Text = "Schede Indennità con indirizzi"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel3})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 746)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1024, 22)
        Me.StatusStrip1.TabIndex = 1
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Text = "Utente:"
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Text = ""
        '
        'C1StatusBar1
        '
        Me.C1StatusBar1.Location = New System.Drawing.Point(0, 724)
        Me.C1StatusBar1.Name = "C1StatusBar1"
        Me.C1StatusBar1.RightPaneItems.Add(Me.RibbonCheckBox1)
        Me.C1StatusBar1.RightPaneItems.Add(Me.RibbonCheckBox2)
        Me.C1StatusBar1.Size = New System.Drawing.Size(1024, 22)
        '
        'RibbonCheckBox1
        '
        Me.RibbonCheckBox1.Name = "RibbonCheckBox1"
        Me.RibbonCheckBox1.Text = "Schede: una per ogni intestatario"
        '
        'RibbonCheckBox2
        '
        Me.RibbonCheckBox2.Name = "RibbonCheckBox2"
        Me.RibbonCheckBox2.Text = "Schede: indennità extra"
        '
        'MDIParent1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1024, 768)
        Me.Controls.Add(Me.C1StatusBar1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "MDIParent1"
        Me.Text = "RalreNo"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.C1StatusBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NuovoProgettoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ApriProgettoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EsciToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BasiDatiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DatiProgettoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StampeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents BasiCOD_CategorieColtivatoriToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BasiCOD_ComuniToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BasiCOD_DirittiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BasiCOD_NoteTerreniToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BasiCOD_NoteUrbanoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BasiCOD_ProvinciaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BasiCOD_QualitaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BasiCOD_RiserveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BasiCOD_ToponimiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProDATI_ListaPPCCToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProDATI_ParticelleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProDATI_ProprietariToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProDATI_ProprietariRAToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProDATI_IndirizziToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProDATI_PorzioniToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProDATI_DeduzioniToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProDATI_RiserveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProDATI_TecniciToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProDATI_IndennitaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProDATI_SisterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProDATI_CADToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProDATI_CADSuperficiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProDATI_ImportZALDENIX4ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Print_AvvioProcedimentoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Print_ParticelleProprietariToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Print_OrdinanzaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Print_IndennitaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Print_IndennitaIndirizziToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents C1StatusBar1 As C1.Win.C1Ribbon.C1StatusBar
    Friend WithEvents RibbonCheckBox1 As C1.Win.C1Ribbon.RibbonCheckBox
    Friend WithEvents RibbonCheckBox2 As C1.Win.C1Ribbon.RibbonCheckBox

End Class
