Partial Class ProDATI_Indennita
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ProDATI_Indennita))
        Me.BindingNavigator1 = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.BindingNavigatorAddNewItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingSource1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.BindingSource2 = New System.Windows.Forms.BindingSource(Me.components)
        Me.BindingSource3 = New System.Windows.Forms.BindingSource(Me.components)
        Me.BindingSource4 = New System.Windows.Forms.BindingSource(Me.components)
        Me.BindingNavigatorMoveFirstItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMovePreviousItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorPositionItem = New System.Windows.Forms.ToolStripTextBox()
        Me.BindingNavigatorCountItem = New System.Windows.Forms.ToolStripLabel()
        Me.BindingNavigatorSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorMoveNextItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMoveLastItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorDeleteItem = New System.Windows.Forms.ToolStripButton()
        Me.DimH = New System.Windows.Forms.ToolStripLabel()
        Me.DimW = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.SaveDBbutton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.CreaParticellaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreaIntestatoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreaIndirizzoIntestatoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.CancellaFlagInvioDocToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CancellaConvocazioniToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.InsDateDiConvocazioneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.InsIndennitàBaseColturaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InsIDDittaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.InizializzazioneDbToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InizializzazioneParticelleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InizializzazioneIntestatiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ViewAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ColumnFilterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeleteFilteredDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.Zoom50 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Zoom60 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Zoom70 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Zoom80 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Zoom90 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Zoom100 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Zoom120 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Zoom150 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Zoom200 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.C1StatusBar1 = New C1.Win.C1Ribbon.C1StatusBar()
        Me.RibbonButton1 = New C1.Win.C1Ribbon.RibbonButton()
        Me.RibbonLabel1 = New C1.Win.C1Ribbon.RibbonLabel()
        Me.RibbonLabel2 = New C1.Win.C1Ribbon.RibbonLabel()
        Me.C1SplitContainer1 = New C1.Win.C1SplitContainer.C1SplitContainer()
        Me.C1SplitterPanel6 = New C1.Win.C1SplitContainer.C1SplitterPanel()
        Me.C1SplitContainer3 = New C1.Win.C1SplitContainer.C1SplitContainer()
        Me.C1SplitterPanel3 = New C1.Win.C1SplitContainer.C1SplitterPanel()
        Me.C1TrueDBGrid3 = New C1.Win.C1TrueDBGrid.C1TrueDBGrid()
        Me.C1SplitterPanel4 = New C1.Win.C1SplitContainer.C1SplitterPanel()
        Me.C1TrueDBGrid4 = New C1.Win.C1TrueDBGrid.C1TrueDBGrid()
        Me.C1SplitContainer4 = New C1.Win.C1SplitContainer.C1SplitContainer()
        Me.C1SplitterPanel7 = New C1.Win.C1SplitContainer.C1SplitterPanel()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TextBox15 = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TextBox16 = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TextBox17 = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TextBox14 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.C1SplitContainer2 = New C1.Win.C1SplitContainer.C1SplitContainer()
        Me.C1SplitterPanel1 = New C1.Win.C1SplitContainer.C1SplitterPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.C1TrueDBGrid1 = New C1.Win.C1TrueDBGrid.C1TrueDBGrid()
        Me.C1SplitterPanel2 = New C1.Win.C1SplitContainer.C1SplitterPanel()
        Me.C1TrueDBGrid2 = New C1.Win.C1TrueDBGrid.C1TrueDBGrid()
        CType(Me.BindingNavigator1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BindingNavigator1.SuspendLayout()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BindingSource2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BindingSource3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BindingSource4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1StatusBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1SplitContainer1.SuspendLayout()
        Me.C1SplitterPanel6.SuspendLayout()
        Me.C1SplitterPanel2.SuspendLayout()
        CType(Me.C1SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1SplitContainer3.SuspendLayout()
        Me.C1SplitterPanel3.SuspendLayout()
        Me.C1SplitterPanel4.SuspendLayout()
        CType(Me.C1TrueDBGrid3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1TrueDBGrid4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1SplitContainer4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1SplitContainer4.SuspendLayout()
        Me.C1SplitterPanel7.SuspendLayout()
        CType(Me.C1SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1SplitContainer2.SuspendLayout()
        Me.C1SplitterPanel1.SuspendLayout()
        CType(Me.C1TrueDBGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1TrueDBGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BindingNavigator1
        '
        Me.BindingNavigator1.AddNewItem = Me.BindingNavigatorAddNewItem
        Me.BindingNavigator1.BindingSource = Me.BindingSource1
        Me.BindingNavigator1.CountItem = Me.BindingNavigatorCountItem
        Me.BindingNavigator1.DeleteItem = Me.BindingNavigatorDeleteItem
        Me.BindingNavigator1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BindingNavigatorMoveFirstItem, Me.BindingNavigatorMovePreviousItem, Me.BindingNavigatorSeparator, Me.BindingNavigatorPositionItem, Me.BindingNavigatorCountItem, Me.BindingNavigatorSeparator1, Me.BindingNavigatorMoveNextItem, Me.BindingNavigatorMoveLastItem, Me.BindingNavigatorSeparator2, Me.BindingNavigatorAddNewItem, Me.BindingNavigatorDeleteItem, Me.DimH, Me.DimW, Me.ToolStripButton3, Me.SaveDBbutton, Me.ToolStripSeparator1, Me.ToolStripButton4, Me.ToolStripDropDownButton1, Me.ToolStripButton2, Me.ToolStripSeparator2, Me.ToolStripButton1})
        Me.BindingNavigator1.Location = New System.Drawing.Point(0, 0)
        Me.BindingNavigator1.MoveFirstItem = Me.BindingNavigatorMoveFirstItem
        Me.BindingNavigator1.MoveLastItem = Me.BindingNavigatorMoveLastItem
        Me.BindingNavigator1.MoveNextItem = Me.BindingNavigatorMoveNextItem
        Me.BindingNavigator1.MovePreviousItem = Me.BindingNavigatorMovePreviousItem
        Me.BindingNavigator1.Name = "BindingNavigator1"
        Me.BindingNavigator1.PositionItem = Me.BindingNavigatorPositionItem
        Me.BindingNavigator1.Size = New System.Drawing.Size(1100, 25)
        Me.BindingNavigator1.TabIndex = 0
        Me.BindingNavigator1.Text = "BindingNavigator1"
        '
        'BindingNavigatorMoveFirstItem
        '
        Me.BindingNavigatorMoveFirstItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveFirstItem.Image = CType(resources.GetObject("BindingNavigatorMoveFirstItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveFirstItem.Name = "BindingNavigatorMoveFirstItem"
        Me.BindingNavigatorMoveFirstItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveFirstItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveFirstItem.Text = "Sposta in prima posizione"
        '
        'BindingNavigatorMovePreviousItem
        '
        Me.BindingNavigatorMovePreviousItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMovePreviousItem.Image = CType(resources.GetObject("BindingNavigatorMovePreviousItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMovePreviousItem.Name = "BindingNavigatorMovePreviousItem"
        Me.BindingNavigatorMovePreviousItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMovePreviousItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMovePreviousItem.Text = "Sposta indietro"
        '
        'BindingNavigatorSeparator
        '
        Me.BindingNavigatorSeparator.Name = "BindingNavigatorSeparator"
        Me.BindingNavigatorSeparator.Size = New System.Drawing.Size(6, 25)
        '
        'BindingNavigatorPositionItem
        '
        Me.BindingNavigatorPositionItem.AccessibleName = "Posizione"
        Me.BindingNavigatorPositionItem.AutoSize = False
        Me.BindingNavigatorPositionItem.Name = "BindingNavigatorPositionItem"
        Me.BindingNavigatorPositionItem.Size = New System.Drawing.Size(50, 23)
        Me.BindingNavigatorPositionItem.Text = "0"
        Me.BindingNavigatorPositionItem.ToolTipText = "Posizione corrente"
        '
        'BindingNavigatorCountItem
        '
        Me.BindingNavigatorCountItem.Name = "BindingNavigatorCountItem"
        Me.BindingNavigatorCountItem.Size = New System.Drawing.Size(34, 22)
        Me.BindingNavigatorCountItem.Text = "di {0}"
        Me.BindingNavigatorCountItem.ToolTipText = "Numero totale di elementi"
        '
        'BindingNavigatorSeparator1
        '
        Me.BindingNavigatorSeparator1.Name = "BindingNavigatorSeparator1"
        Me.BindingNavigatorSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'BindingNavigatorMoveNextItem
        '
        Me.BindingNavigatorMoveNextItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveNextItem.Image = CType(resources.GetObject("BindingNavigatorMoveNextItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveNextItem.Name = "BindingNavigatorMoveNextItem"
        Me.BindingNavigatorMoveNextItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveNextItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveNextItem.Text = "Sposta avanti"
        '
        'BindingNavigatorMoveLastItem
        '
        Me.BindingNavigatorMoveLastItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveLastItem.Image = CType(resources.GetObject("BindingNavigatorMoveLastItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveLastItem.Name = "BindingNavigatorMoveLastItem"
        Me.BindingNavigatorMoveLastItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveLastItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveLastItem.Text = "Sposta in ultima posizione"
        '
        'BindingNavigatorSeparator2
        '
        Me.BindingNavigatorSeparator2.Name = "BindingNavigatorSeparator2"
        Me.BindingNavigatorSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'BindingNavigatorAddNewItem
        '
        Me.BindingNavigatorAddNewItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorAddNewItem.Image = CType(resources.GetObject("BindingNavigatorAddNewItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorAddNewItem.Name = "BindingNavigatorAddNewItem"
        Me.BindingNavigatorAddNewItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorAddNewItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorAddNewItem.Text = "Aggiungi nuovo"
        '
        'BindingNavigatorDeleteItem
        '
        Me.BindingNavigatorDeleteItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorDeleteItem.Image = CType(resources.GetObject("BindingNavigatorDeleteItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorDeleteItem.Name = "BindingNavigatorDeleteItem"
        Me.BindingNavigatorDeleteItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorDeleteItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorDeleteItem.Text = "Elimina"
        '
        'DimH
        '
        Me.DimH.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.DimH.Name = "DimH"
        Me.DimH.Size = New System.Drawing.Size(40, 22)
        Me.DimH.Text = "DimH"
        '
        'DimW
        '
        Me.DimW.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.DimW.Name = "DimW"
        Me.DimW.Size = New System.Drawing.Size(40, 22)
        Me.DimW.Text = "DimW"
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(52, 22)
        Me.ToolStripButton3.Text = "Print"
        '
        'SaveDBbutton
        '
        Me.SaveDBbutton.Image = CType(resources.GetObject("SaveDBbutton.Image"), System.Drawing.Image)
        Me.SaveDBbutton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SaveDBbutton.Name = "SaveDBbutton"
        Me.SaveDBbutton.Size = New System.Drawing.Size(51, 22)
        Me.SaveDBbutton.Text = "Save"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CreaParticellaToolStripMenuItem, Me.CreaIntestatoToolStripMenuItem, Me.CreaIndirizzoIntestatoToolStripMenuItem, Me.ToolStripSeparator4, Me.CancellaFlagInvioDocToolStripMenuItem, Me.CancellaConvocazioniToolStripMenuItem, Me.ToolStripSeparator5, Me.InsDateDiConvocazioneToolStripMenuItem, Me.ToolStripSeparator6, Me.InsIndennitàBaseColturaToolStripMenuItem, Me.InsIDDittaToolStripMenuItem, Me.ToolStripSeparator7, Me.InizializzazioneDbToolStripMenuItem})
        Me.ToolStripButton4.Image = CType(resources.GetObject("ToolStripButton4.Image"), System.Drawing.Image)
        Me.ToolStripButton4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.Size = New System.Drawing.Size(85, 22)
        Me.ToolStripButton4.Text = "Indennità"
        Me.ToolStripButton4.ToolTipText = "Procedure indennità, intestati e convocazioni"
        '
        'CreaParticellaToolStripMenuItem
        '
        Me.CreaParticellaToolStripMenuItem.Name = "CreaParticellaToolStripMenuItem"
        Me.CreaParticellaToolStripMenuItem.Size = New System.Drawing.Size(265, 22)
        Me.CreaParticellaToolStripMenuItem.Text = "Crea particella"
        '
        'CreaIntestatoToolStripMenuItem
        '
        Me.CreaIntestatoToolStripMenuItem.Name = "CreaIntestatoToolStripMenuItem"
        Me.CreaIntestatoToolStripMenuItem.Size = New System.Drawing.Size(265, 22)
        Me.CreaIntestatoToolStripMenuItem.Text = "Crea intestato (Shift+F11)"
        '
        'CreaIndirizzoIntestatoToolStripMenuItem
        '
        Me.CreaIndirizzoIntestatoToolStripMenuItem.Name = "CreaIndirizzoIntestatoToolStripMenuItem"
        Me.CreaIndirizzoIntestatoToolStripMenuItem.Size = New System.Drawing.Size(265, 22)
        Me.CreaIndirizzoIntestatoToolStripMenuItem.Text = "Crea indirizzo intestato (Shift+F12)"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(262, 6)
        '
        'CancellaFlagInvioDocToolStripMenuItem
        '
        Me.CancellaFlagInvioDocToolStripMenuItem.Name = "CancellaFlagInvioDocToolStripMenuItem"
        Me.CancellaFlagInvioDocToolStripMenuItem.Size = New System.Drawing.Size(265, 22)
        Me.CancellaFlagInvioDocToolStripMenuItem.Text = "Cancella flag invio doc."
        '
        'CancellaConvocazioniToolStripMenuItem
        '
        Me.CancellaConvocazioniToolStripMenuItem.Name = "CancellaConvocazioniToolStripMenuItem"
        Me.CancellaConvocazioniToolStripMenuItem.Size = New System.Drawing.Size(265, 22)
        Me.CancellaConvocazioniToolStripMenuItem.Text = "Cancella convocazioni"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(262, 6)
        '
        'InsDateDiConvocazioneToolStripMenuItem
        '
        Me.InsDateDiConvocazioneToolStripMenuItem.Name = "InsDateDiConvocazioneToolStripMenuItem"
        Me.InsDateDiConvocazioneToolStripMenuItem.Size = New System.Drawing.Size(265, 22)
        Me.InsDateDiConvocazioneToolStripMenuItem.Text = "Ins. data di convocazione"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(262, 6)
        '
        'InsIndennitàBaseColturaToolStripMenuItem
        '
        Me.InsIndennitàBaseColturaToolStripMenuItem.Name = "InsIndennitàBaseColturaToolStripMenuItem"
        Me.InsIndennitàBaseColturaToolStripMenuItem.Size = New System.Drawing.Size(265, 22)
        Me.InsIndennitàBaseColturaToolStripMenuItem.Text = "Ins. indennità base per coltura"
        '
        'InsIDDittaToolStripMenuItem
        '
        Me.InsIDDittaToolStripMenuItem.Name = "InsIDDittaToolStripMenuItem"
        Me.InsIDDittaToolStripMenuItem.Size = New System.Drawing.Size(265, 22)
        Me.InsIDDittaToolStripMenuItem.Text = "Ins. ID Ditta"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(262, 6)
        '
        'InizializzazioneDbToolStripMenuItem
        '
        Me.InizializzazioneDbToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InizializzazioneParticelleToolStripMenuItem, Me.InizializzazioneIntestatiToolStripMenuItem})
        Me.InizializzazioneDbToolStripMenuItem.Name = "InizializzazioneDbToolStripMenuItem"
        Me.InizializzazioneDbToolStripMenuItem.Size = New System.Drawing.Size(265, 22)
        Me.InizializzazioneDbToolStripMenuItem.Text = "Inizializzazione db"
        '
        'InizializzazioneParticelleToolStripMenuItem
        '
        Me.InizializzazioneParticelleToolStripMenuItem.Name = "InizializzazioneParticelleToolStripMenuItem"
        Me.InizializzazioneParticelleToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.InizializzazioneParticelleToolStripMenuItem.Text = "Inizializzazione particelle"
        '
        'InizializzazioneIntestatiToolStripMenuItem
        '
        Me.InizializzazioneIntestatiToolStripMenuItem.Name = "InizializzazioneIntestatiToolStripMenuItem"
        Me.InizializzazioneIntestatiToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.InizializzazioneIntestatiToolStripMenuItem.Text = "Inizializzazione intestati"
        '
        'ToolStripDropDownButton1
        '
        Me.ToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ViewAllToolStripMenuItem, Me.ColumnFilterToolStripMenuItem, Me.ToolStripSeparator3, Me.DeleteFilteredDataToolStripMenuItem})
        Me.ToolStripDropDownButton1.Image = CType(resources.GetObject("ToolStripDropDownButton1.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton1.Name = "ToolStripDropDownButton1"
        Me.ToolStripDropDownButton1.Size = New System.Drawing.Size(64, 22)
        Me.ToolStripDropDownButton1.Text = "Tools"
        '
        'ViewAllToolStripMenuItem
        '
        Me.ViewAllToolStripMenuItem.Name = "ViewAllToolStripMenuItem"
        Me.ViewAllToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.ViewAllToolStripMenuItem.Text = "View All"
        '
        'ColumnFilterToolStripMenuItem
        '
        Me.ColumnFilterToolStripMenuItem.CheckOnClick = True
        Me.ColumnFilterToolStripMenuItem.Name = "ColumnFilterToolStripMenuItem"
        Me.ColumnFilterToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.ColumnFilterToolStripMenuItem.Text = "Column Filter"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(182, 6)
        '
        'DeleteFilteredDataToolStripMenuItem
        '
        Me.DeleteFilteredDataToolStripMenuItem.Name = "DeleteFilteredDataToolStripMenuItem"
        Me.DeleteFilteredDataToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.DeleteFilteredDataToolStripMenuItem.Text = "Delete Filtered data"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Zoom50, Me.Zoom60, Me.Zoom70, Me.Zoom80, Me.Zoom90, Me.Zoom100, Me.Zoom120, Me.Zoom150, Me.Zoom200})
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(68, 22)
        Me.ToolStripButton2.Text = "Zoom"
        '
        'Zoom50
        '
        Me.Zoom50.Name = "Zoom50"
        Me.Zoom50.Size = New System.Drawing.Size(102, 22)
        Me.Zoom50.Text = "50%"
        '
        'Zoom60
        '
        Me.Zoom60.Name = "Zoom60"
        Me.Zoom60.Size = New System.Drawing.Size(102, 22)
        Me.Zoom60.Text = "60%"
        '
        'Zoom70
        '
        Me.Zoom70.Name = "Zoom70"
        Me.Zoom70.Size = New System.Drawing.Size(102, 22)
        Me.Zoom70.Text = "70%"
        '
        'Zoom80
        '
        Me.Zoom80.Name = "Zoom80"
        Me.Zoom80.Size = New System.Drawing.Size(102, 22)
        Me.Zoom80.Text = "80%"
        '
        'Zoom90
        '
        Me.Zoom90.Name = "Zoom90"
        Me.Zoom90.Size = New System.Drawing.Size(102, 22)
        Me.Zoom90.Text = "90%"
        '
        'Zoom100
        '
        Me.Zoom100.Checked = True
        Me.Zoom100.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Zoom100.Name = "Zoom100"
        Me.Zoom100.Size = New System.Drawing.Size(102, 22)
        Me.Zoom100.Text = "100%"
        '
        'Zoom120
        '
        Me.Zoom120.Name = "Zoom120"
        Me.Zoom120.Size = New System.Drawing.Size(102, 22)
        Me.Zoom120.Text = "120%"
        '
        'Zoom150
        '
        Me.Zoom150.Name = "Zoom150"
        Me.Zoom150.Size = New System.Drawing.Size(102, 22)
        Me.Zoom150.Text = "150%"
        '
        'Zoom200
        '
        Me.Zoom200.Name = "Zoom200"
        Me.Zoom200.Size = New System.Drawing.Size(102, 22)
        Me.Zoom200.Text = "200%"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(45, 22)
        Me.ToolStripButton1.Text = "Exit"
        '
        'C1StatusBar1
        '
        Me.C1StatusBar1.Location = New System.Drawing.Point(0, 618)
        Me.C1StatusBar1.Name = "C1StatusBar1"
        Me.C1StatusBar1.RightPaneItems.Add(Me.RibbonButton1)
        Me.C1StatusBar1.RightPaneItems.Add(Me.RibbonLabel1)
        Me.C1StatusBar1.RightPaneItems.Add(Me.RibbonLabel2)
        Me.C1StatusBar1.Size = New System.Drawing.Size(1100, 22)
        '
        'RibbonButton1
        '
        Me.RibbonButton1.Name = "RibbonButton1"
        Me.RibbonButton1.Text = "Current CELL"
        '
        'RibbonLabel1
        '
        Me.RibbonLabel1.Name = "RibbonLabel1"
        Me.RibbonLabel1.Text = "Row"
        '
        'RibbonLabel2
        '
        Me.RibbonLabel2.Name = "RibbonLabel2"
        Me.RibbonLabel2.Text = "Col"
        '
        'C1SplitContainer1
        '
        Me.C1SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.C1SplitContainer1.Location = New System.Drawing.Point(0, 25)
        Me.C1SplitContainer1.Name = "C1SplitContainer1"
        Me.C1SplitContainer1.Panels.Add(Me.C1SplitterPanel6)
        Me.C1SplitContainer1.Panels.Add(Me.C1SplitterPanel2)
        Me.C1SplitContainer1.Size = New System.Drawing.Size(1100, 593)
        Me.C1SplitContainer1.TabIndex = 1
        '
        'C1SplitterPanel6
        '
        Me.C1SplitterPanel6.Controls.Add(Me.C1SplitContainer3)
        Me.C1SplitterPanel6.Controls.Add(Me.C1SplitContainer4)
        Me.C1SplitterPanel6.Controls.Add(Me.C1SplitContainer2)
        Me.C1SplitterPanel6.Height = 470
        Me.C1SplitterPanel6.Location = New System.Drawing.Point(0, 0)
        Me.C1SplitterPanel6.Name = "C1SplitterPanel6"
        Me.C1SplitterPanel6.Size = New System.Drawing.Size(1100, 470)
        Me.C1SplitterPanel6.TabIndex = 0
        Me.C1SplitterPanel6.Text = "Lista ppcc di progetto - Intestati"
        '
        'C1SplitContainer3
        '
        Me.C1SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.C1SplitContainer3.Location = New System.Drawing.Point(420, 161)
        Me.C1SplitContainer3.Name = "C1SplitContainer3"
        Me.C1SplitContainer3.Panels.Add(Me.C1SplitterPanel3)
        Me.C1SplitContainer3.Panels.Add(Me.C1SplitterPanel4)
        Me.C1SplitContainer3.Size = New System.Drawing.Size(680, 309)
        Me.C1SplitContainer3.TabIndex = 2
        '
        'C1SplitterPanel3
        '
        Me.C1SplitterPanel3.Controls.Add(Me.C1TrueDBGrid3)
        Me.C1SplitterPanel3.Height = 240
        Me.C1SplitterPanel3.Location = New System.Drawing.Point(0, 0)
        Me.C1SplitterPanel3.Name = "C1SplitterPanel3"
        Me.C1SplitterPanel3.Size = New System.Drawing.Size(680, 240)
        Me.C1SplitterPanel3.TabIndex = 0
        Me.C1SplitterPanel3.Text = "Intestati"
        '
        'C1TrueDBGrid3
        '
        Me.C1TrueDBGrid3.AllowAddNew = False
        Me.C1TrueDBGrid3.AllowDelete = False
        Me.C1TrueDBGrid3.AlternatingRows = True
        Me.C1TrueDBGrid3.BackColor = System.Drawing.SystemColors.ControlDark
        Me.C1TrueDBGrid3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.C1TrueDBGrid3.Location = New System.Drawing.Point(0, 21)
        Me.C1TrueDBGrid3.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRowRaiseCell
        Me.C1TrueDBGrid3.Name = "C1TrueDBGrid3"
        Me.C1TrueDBGrid3.PreviewInfo.Caption = "PrintPreview"
        Me.C1TrueDBGrid3.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.C1TrueDBGrid3.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.C1TrueDBGrid3.PreviewInfo.ZoomFactor = 75.0R
        Me.C1TrueDBGrid3.RowHeight = 17
        Me.C1TrueDBGrid3.Size = New System.Drawing.Size(680, 219)
        Me.C1TrueDBGrid3.TabIndex = 0
        '
        'C1SplitterPanel4
        '
        Me.C1SplitterPanel4.Controls.Add(Me.C1TrueDBGrid4)
        Me.C1SplitterPanel4.Height = 65
        Me.C1SplitterPanel4.Location = New System.Drawing.Point(0, 244)
        Me.C1SplitterPanel4.Name = "C1SplitterPanel4"
        Me.C1SplitterPanel4.Size = New System.Drawing.Size(680, 65)
        Me.C1SplitterPanel4.TabIndex = 1
        Me.C1SplitterPanel4.Text = "Indirizzi intestato"
        '
        'C1TrueDBGrid4
        '
        Me.C1TrueDBGrid4.AllowAddNew = False
        Me.C1TrueDBGrid4.AllowDelete = False
        Me.C1TrueDBGrid4.AlternatingRows = True
        Me.C1TrueDBGrid4.BackColor = System.Drawing.SystemColors.ControlDark
        Me.C1TrueDBGrid4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.C1TrueDBGrid4.Location = New System.Drawing.Point(0, 21)
        Me.C1TrueDBGrid4.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRowRaiseCell
        Me.C1TrueDBGrid4.Name = "C1TrueDBGrid4"
        Me.C1TrueDBGrid4.PreviewInfo.Caption = "PrintPreview"
        Me.C1TrueDBGrid4.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.C1TrueDBGrid4.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.C1TrueDBGrid4.PreviewInfo.ZoomFactor = 75.0R
        Me.C1TrueDBGrid4.RowHeight = 17
        Me.C1TrueDBGrid4.Size = New System.Drawing.Size(680, 44)
        Me.C1TrueDBGrid4.TabIndex = 0
        '
        'C1SplitContainer4
        '
        Me.C1SplitContainer4.Dock = System.Windows.Forms.DockStyle.Top
        Me.C1SplitContainer4.Location = New System.Drawing.Point(420, 21)
        Me.C1SplitContainer4.Name = "C1SplitContainer4"
        Me.C1SplitContainer4.Panels.Add(Me.C1SplitterPanel7)
        Me.C1SplitContainer4.Size = New System.Drawing.Size(680, 140)
        Me.C1SplitContainer4.TabIndex = 1
        '
        'C1SplitterPanel7
        '
        Me.C1SplitterPanel7.Controls.Add(Me.CheckBox1)
        Me.C1SplitterPanel7.Controls.Add(Me.Label10)
        Me.C1SplitterPanel7.Controls.Add(Me.TextBox12)
        Me.C1SplitterPanel7.Controls.Add(Me.Label11)
        Me.C1SplitterPanel7.Controls.Add(Me.TextBox13)
        Me.C1SplitterPanel7.Controls.Add(Me.Label13)
        Me.C1SplitterPanel7.Controls.Add(Me.TextBox15)
        Me.C1SplitterPanel7.Controls.Add(Me.Label14)
        Me.C1SplitterPanel7.Controls.Add(Me.TextBox16)
        Me.C1SplitterPanel7.Controls.Add(Me.Label15)
        Me.C1SplitterPanel7.Controls.Add(Me.TextBox17)
        Me.C1SplitterPanel7.Controls.Add(Me.Label12)
        Me.C1SplitterPanel7.Controls.Add(Me.TextBox14)
        Me.C1SplitterPanel7.Controls.Add(Me.Label5)
        Me.C1SplitterPanel7.Controls.Add(Me.TextBox7)
        Me.C1SplitterPanel7.Controls.Add(Me.Label6)
        Me.C1SplitterPanel7.Controls.Add(Me.TextBox8)
        Me.C1SplitterPanel7.Controls.Add(Me.Label7)
        Me.C1SplitterPanel7.Controls.Add(Me.TextBox9)
        Me.C1SplitterPanel7.Controls.Add(Me.Label8)
        Me.C1SplitterPanel7.Controls.Add(Me.TextBox10)
        Me.C1SplitterPanel7.Controls.Add(Me.Label9)
        Me.C1SplitterPanel7.Controls.Add(Me.TextBox11)
        Me.C1SplitterPanel7.Controls.Add(Me.Label4)
        Me.C1SplitterPanel7.Controls.Add(Me.TextBox5)
        Me.C1SplitterPanel7.Controls.Add(Me.TextBox6)
        Me.C1SplitterPanel7.Height = 140
        Me.C1SplitterPanel7.Location = New System.Drawing.Point(0, 0)
        Me.C1SplitterPanel7.Name = "C1SplitterPanel7"
        Me.C1SplitterPanel7.Size = New System.Drawing.Size(680, 140)
        Me.C1SplitterPanel7.TabIndex = 0
        Me.C1SplitterPanel7.Text = "Intestato corrente"
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(352, 109)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(200, 17)
        Me.CheckBox1.TabIndex = 0
        Me.CheckBox1.Text = "Visualizza indirizzi intestato"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 32)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(126, 13)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "Cognome / Rag. sociale"
        '
        'TextBox12
        '
        Me.TextBox12.CausesValidation = False
        Me.TextBox12.Location = New System.Drawing.Point(136, 29)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.ReadOnly = True
        Me.TextBox12.Size = New System.Drawing.Size(150, 20)
        Me.TextBox12.TabIndex = 2
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(292, 32)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(41, 13)
        Me.Label11.TabIndex = 3
        Me.Label11.Text = "Nome"
        '
        'TextBox13
        '
        Me.TextBox13.CausesValidation = False
        Me.TextBox13.Location = New System.Drawing.Point(337, 29)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.ReadOnly = True
        Me.TextBox13.Size = New System.Drawing.Size(120, 20)
        Me.TextBox13.TabIndex = 4
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(463, 32)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(81, 13)
        Me.Label13.TabIndex = 5
        Me.Label13.Text = "Codice fiscale"
        '
        'TextBox15
        '
        Me.TextBox15.CausesValidation = False
        Me.TextBox15.Location = New System.Drawing.Point(548, 29)
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.ReadOnly = True
        Me.TextBox15.Size = New System.Drawing.Size(125, 20)
        Me.TextBox15.TabIndex = 6
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(6, 58)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(126, 13)
        Me.Label14.TabIndex = 7
        Me.Label14.Text = "Data di nascita"
        '
        'TextBox16
        '
        Me.TextBox16.CausesValidation = False
        Me.TextBox16.Location = New System.Drawing.Point(136, 55)
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.ReadOnly = True
        Me.TextBox16.Size = New System.Drawing.Size(100, 20)
        Me.TextBox16.TabIndex = 8
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(242, 58)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(91, 13)
        Me.Label15.TabIndex = 9
        Me.Label15.Text = "Luogo di nascita"
        '
        'TextBox17
        '
        Me.TextBox17.CausesValidation = False
        Me.TextBox17.Location = New System.Drawing.Point(337, 55)
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.ReadOnly = True
        Me.TextBox17.Size = New System.Drawing.Size(120, 20)
        Me.TextBox17.TabIndex = 10
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(463, 58)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(36, 13)
        Me.Label12.TabIndex = 11
        Me.Label12.Text = "Sede"
        '
        'TextBox14
        '
        Me.TextBox14.CausesValidation = False
        Me.TextBox14.Location = New System.Drawing.Point(503, 55)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.ReadOnly = True
        Me.TextBox14.Size = New System.Drawing.Size(170, 20)
        Me.TextBox14.TabIndex = 12
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 84)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(126, 13)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Diritto"
        '
        'TextBox7
        '
        Me.TextBox7.CausesValidation = False
        Me.TextBox7.Location = New System.Drawing.Point(136, 81)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.ReadOnly = True
        Me.TextBox7.Size = New System.Drawing.Size(50, 20)
        Me.TextBox7.TabIndex = 14
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(192, 84)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(61, 13)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "Quota num."
        '
        'TextBox8
        '
        Me.TextBox8.CausesValidation = False
        Me.TextBox8.Location = New System.Drawing.Point(257, 81)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.ReadOnly = True
        Me.TextBox8.Size = New System.Drawing.Size(45, 20)
        Me.TextBox8.TabIndex = 16
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(308, 84)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(61, 13)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "Quota den."
        '
        'TextBox9
        '
        Me.TextBox9.CausesValidation = False
        Me.TextBox9.Location = New System.Drawing.Point(373, 81)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.ReadOnly = True
        Me.TextBox9.Size = New System.Drawing.Size(45, 20)
        Me.TextBox9.TabIndex = 18
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(424, 84)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(41, 13)
        Me.Label8.TabIndex = 19
        Me.Label8.Text = "Regime"
        '
        'TextBox10
        '
        Me.TextBox10.CausesValidation = False
        Me.TextBox10.Location = New System.Drawing.Point(469, 81)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.ReadOnly = True
        Me.TextBox10.Size = New System.Drawing.Size(55, 20)
        Me.TextBox10.TabIndex = 20
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(530, 84)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(66, 13)
        Me.Label9.TabIndex = 21
        Me.Label9.Text = "Id soggetto"
        '
        'TextBox11
        '
        Me.TextBox11.CausesValidation = False
        Me.TextBox11.Location = New System.Drawing.Point(600, 81)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.ReadOnly = True
        Me.TextBox11.Size = New System.Drawing.Size(73, 20)
        Me.TextBox11.TabIndex = 22
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 110)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(126, 13)
        Me.Label4.TabIndex = 23
        Me.Label4.Text = "Id immobile"
        '
        'TextBox5
        '
        Me.TextBox5.CausesValidation = False
        Me.TextBox5.Location = New System.Drawing.Point(136, 107)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.ReadOnly = True
        Me.TextBox5.Size = New System.Drawing.Size(100, 20)
        Me.TextBox5.TabIndex = 24
        '
        'TextBox6
        '
        Me.TextBox6.CausesValidation = False
        Me.TextBox6.Location = New System.Drawing.Point(242, 107)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.ReadOnly = True
        Me.TextBox6.Size = New System.Drawing.Size(100, 20)
        Me.TextBox6.TabIndex = 25
        '
        'C1SplitContainer2
        '
        Me.C1SplitContainer2.Dock = System.Windows.Forms.DockStyle.Left
        Me.C1SplitContainer2.Location = New System.Drawing.Point(0, 21)
        Me.C1SplitContainer2.Name = "C1SplitContainer2"
        Me.C1SplitContainer2.Panels.Add(Me.C1SplitterPanel1)
        Me.C1SplitContainer2.Size = New System.Drawing.Size(420, 449)
        Me.C1SplitContainer2.TabIndex = 0
        '
        'C1SplitterPanel1
        '
        Me.C1SplitterPanel1.Controls.Add(Me.C1TrueDBGrid1)
        Me.C1SplitterPanel1.Controls.Add(Me.Label1)
        Me.C1SplitterPanel1.Controls.Add(Me.TextBox1)
        Me.C1SplitterPanel1.Controls.Add(Me.TextBox4)
        Me.C1SplitterPanel1.Controls.Add(Me.Label2)
        Me.C1SplitterPanel1.Controls.Add(Me.TextBox2)
        Me.C1SplitterPanel1.Controls.Add(Me.Label3)
        Me.C1SplitterPanel1.Controls.Add(Me.TextBox3)
        Me.C1SplitterPanel1.Height = 449
        Me.C1SplitterPanel1.Location = New System.Drawing.Point(0, 0)
        Me.C1SplitterPanel1.Name = "C1SplitterPanel1"
        Me.C1SplitterPanel1.Size = New System.Drawing.Size(420, 449)
        Me.C1SplitterPanel1.TabIndex = 0
        Me.C1SplitterPanel1.Text = "Lista ppcc di progetto"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(76, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Comune / Sez."
        '
        'TextBox1
        '
        Me.TextBox1.CausesValidation = False
        Me.TextBox1.Location = New System.Drawing.Point(86, 27)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(60, 20)
        Me.TextBox1.TabIndex = 2
        '
        'TextBox4
        '
        Me.TextBox4.CausesValidation = False
        Me.TextBox4.Location = New System.Drawing.Point(150, 27)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.ReadOnly = True
        Me.TextBox4.Size = New System.Drawing.Size(40, 20)
        Me.TextBox4.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(200, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(36, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Foglio"
        '
        'TextBox2
        '
        Me.TextBox2.CausesValidation = False
        Me.TextBox2.Location = New System.Drawing.Point(240, 27)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ReadOnly = True
        Me.TextBox2.Size = New System.Drawing.Size(50, 20)
        Me.TextBox2.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(300, 30)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(51, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Particella"
        '
        'TextBox3
        '
        Me.TextBox3.CausesValidation = False
        Me.TextBox3.Location = New System.Drawing.Point(355, 27)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.ReadOnly = True
        Me.TextBox3.Size = New System.Drawing.Size(60, 20)
        Me.TextBox3.TabIndex = 7
        '
        'C1TrueDBGrid1
        '
        Me.C1TrueDBGrid1.AllowAddNew = False
        Me.C1TrueDBGrid1.AllowDelete = False
        Me.C1TrueDBGrid1.AlternatingRows = True
        Me.C1TrueDBGrid1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.C1TrueDBGrid1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.C1TrueDBGrid1.FilterBar = True
        Me.C1TrueDBGrid1.Location = New System.Drawing.Point(0, 53)
        Me.C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRowRaiseCell
        Me.C1TrueDBGrid1.Name = "C1TrueDBGrid1"
        Me.C1TrueDBGrid1.PreviewInfo.Caption = "PrintPreview"
        Me.C1TrueDBGrid1.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.C1TrueDBGrid1.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.C1TrueDBGrid1.PreviewInfo.ZoomFactor = 75.0R
        Me.C1TrueDBGrid1.RowHeight = 17
        Me.C1TrueDBGrid1.Size = New System.Drawing.Size(420, 396)
        Me.C1TrueDBGrid1.TabIndex = 0
        '
        'C1SplitterPanel2
        '
        Me.C1SplitterPanel2.Controls.Add(Me.C1TrueDBGrid2)
        Me.C1SplitterPanel2.Height = 119
        Me.C1SplitterPanel2.Location = New System.Drawing.Point(0, 474)
        Me.C1SplitterPanel2.Name = "C1SplitterPanel2"
        Me.C1SplitterPanel2.Size = New System.Drawing.Size(1100, 119)
        Me.C1SplitterPanel2.TabIndex = 1
        Me.C1SplitterPanel2.Text = "Particella"
        '
        'C1TrueDBGrid2
        '
        Me.C1TrueDBGrid2.AllowAddNew = False
        Me.C1TrueDBGrid2.AllowDelete = False
        Me.C1TrueDBGrid2.AlternatingRows = True
        Me.C1TrueDBGrid2.BackColor = System.Drawing.SystemColors.ControlDark
        Me.C1TrueDBGrid2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.C1TrueDBGrid2.Location = New System.Drawing.Point(0, 21)
        Me.C1TrueDBGrid2.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRowRaiseCell
        Me.C1TrueDBGrid2.Name = "C1TrueDBGrid2"
        Me.C1TrueDBGrid2.PreviewInfo.Caption = "PrintPreview"
        Me.C1TrueDBGrid2.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.C1TrueDBGrid2.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.C1TrueDBGrid2.PreviewInfo.ZoomFactor = 75.0R
        Me.C1TrueDBGrid2.RowHeight = 17
        Me.C1TrueDBGrid2.Size = New System.Drawing.Size(1100, 98)
        Me.C1TrueDBGrid2.TabIndex = 0
        '
        'ProDATI_Indennita
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1100, 640)
        Me.Controls.Add(Me.C1SplitContainer1)
        Me.Controls.Add(Me.C1StatusBar1)
        Me.Controls.Add(Me.BindingNavigator1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ProDATI_Indennita"
        Me.Text = "Dati di Progetto - Indennità"
        CType(Me.BindingNavigator1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BindingNavigator1.ResumeLayout(False)
        Me.BindingNavigator1.PerformLayout()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BindingSource2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BindingSource3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BindingSource4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1StatusBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1SplitContainer1.ResumeLayout(False)
        Me.C1SplitterPanel6.ResumeLayout(False)
        Me.C1SplitterPanel2.ResumeLayout(False)
        CType(Me.C1SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1SplitContainer3.ResumeLayout(False)
        Me.C1SplitterPanel3.ResumeLayout(False)
        Me.C1SplitterPanel4.ResumeLayout(False)
        CType(Me.C1TrueDBGrid3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1TrueDBGrid4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1SplitContainer4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1SplitContainer4.ResumeLayout(False)
        Me.C1SplitterPanel7.ResumeLayout(False)
        Me.C1SplitterPanel7.PerformLayout()
        CType(Me.C1SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1SplitContainer2.ResumeLayout(False)
        Me.C1SplitterPanel1.ResumeLayout(False)
        Me.C1SplitterPanel1.PerformLayout()
        CType(Me.C1TrueDBGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1TrueDBGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents BindingNavigator1 As BindingNavigator
    Friend WithEvents BindingNavigatorAddNewItem As ToolStripButton
    Friend WithEvents BindingNavigatorCountItem As ToolStripLabel
    Friend WithEvents BindingNavigatorDeleteItem As ToolStripButton
    Friend WithEvents BindingNavigatorMoveFirstItem As ToolStripButton
    Friend WithEvents BindingNavigatorMovePreviousItem As ToolStripButton
    Friend WithEvents BindingNavigatorSeparator As ToolStripSeparator
    Friend WithEvents BindingNavigatorPositionItem As ToolStripTextBox
    Friend WithEvents BindingNavigatorSeparator1 As ToolStripSeparator
    Friend WithEvents BindingNavigatorMoveNextItem As ToolStripButton
    Friend WithEvents BindingNavigatorMoveLastItem As ToolStripButton
    Friend WithEvents BindingNavigatorSeparator2 As ToolStripSeparator
    Friend WithEvents DimH As ToolStripLabel
    Friend WithEvents DimW As ToolStripLabel
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripButton1 As ToolStripButton
    Friend WithEvents BindingSource1 As BindingSource
    Friend WithEvents C1StatusBar1 As C1.Win.C1Ribbon.C1StatusBar
    Friend WithEvents C1TrueDBGrid1 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents RibbonButton1 As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents RibbonLabel1 As C1.Win.C1Ribbon.RibbonLabel
    Friend WithEvents RibbonLabel2 As C1.Win.C1Ribbon.RibbonLabel
    Friend WithEvents ToolStripButton2 As ToolStripDropDownButton
    Friend WithEvents Zoom50 As ToolStripMenuItem
    Friend WithEvents Zoom60 As ToolStripMenuItem
    Friend WithEvents Zoom70 As ToolStripMenuItem
    Friend WithEvents Zoom80 As ToolStripMenuItem
    Friend WithEvents Zoom90 As ToolStripMenuItem
    Friend WithEvents Zoom100 As ToolStripMenuItem
    Friend WithEvents Zoom120 As ToolStripMenuItem
    Friend WithEvents Zoom150 As ToolStripMenuItem
    Friend WithEvents Zoom200 As ToolStripMenuItem
    Friend WithEvents ToolStripDropDownButton1 As ToolStripDropDownButton
    Friend WithEvents ViewAllToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ColumnFilterToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents SaveDBbutton As ToolStripButton
    Friend WithEvents DeleteFilteredDataToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripButton3 As ToolStripButton
    Friend WithEvents C1SplitContainer1 As C1.Win.C1SplitContainer.C1SplitContainer
    Friend WithEvents C1SplitterPanel1 As C1.Win.C1SplitContainer.C1SplitterPanel
    Friend WithEvents C1SplitContainer2 As C1.Win.C1SplitContainer.C1SplitContainer
    Friend WithEvents C1SplitterPanel2 As C1.Win.C1SplitContainer.C1SplitterPanel
    Friend WithEvents BindingSource2 As BindingSource
    Friend WithEvents BindingSource3 As BindingSource
    Friend WithEvents BindingSource4 As BindingSource
    Friend WithEvents C1TrueDBGrid2 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents C1SplitterPanel6 As C1.Win.C1SplitContainer.C1SplitterPanel
    Friend WithEvents TextBox4 As TextBox
End Class
