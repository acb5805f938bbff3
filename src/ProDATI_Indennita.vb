' A Windows Forms window class marked as designer-generated, declaring its labels, text boxes, a
' check box, toolbar menu items, nested ComponentOne split containers and two ComponentOne
' TrueDBGrid grids. It also holds four independent groups of OleDb connection, data adapter,
' DataSet and command builder, plus a sort string and saved zoom measurements. The constructor
' builds the controls, and the Dispose override releases the component container before handing
' off to the base form. All of these fields are instance state that any code in the other parts of
' this partial class can use.
Imports BGA_cry
Imports BGA_db

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ProDATI_Indennita
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend makes each control reachable from anywhere in the assembly. WithEvents means that
    ''' assigning a control to the field attaches every handler declared with a Handles clause for
    ''' it, and assigning a new instance moves those handlers across.
    ''' </summary>
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents CancellaFlagInvioDocToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CreaParticellaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CreaIntestatoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CreaIndirizzoIntestatoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CancellaConvocazioniToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents InsDateDiConvocazioneToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents InsIndennitàBaseColturaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents InsIDDittaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' These split containers and splitter panels come from the ComponentOne library and only act
    ''' as layout hosts for the two grids declared below.
    ''' </summary>
    Friend WithEvents C1SplitContainer4 As C1.Win.C1SplitContainer.C1SplitContainer
    Friend WithEvents C1SplitterPanel7 As C1.Win.C1SplitContainer.C1SplitterPanel
    Friend WithEvents C1SplitContainer3 As C1.Win.C1SplitContainer.C1SplitContainer
    Friend WithEvents C1SplitterPanel3 As C1.Win.C1SplitContainer.C1SplitterPanel
    Friend WithEvents C1TrueDBGrid3 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents C1SplitterPanel4 As C1.Win.C1SplitContainer.C1SplitterPanel
    Friend WithEvents C1TrueDBGrid4 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents InizializzazioneDbToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InizializzazioneParticelleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InizializzazioneIntestatiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Dim at class level makes these fields Private. Each block of four keeps its own connection,
    ''' adapter, DataSet and builder, so filling or saving one table set never disturbs another.
    ''' </summary>
    Dim BGA_connection As OleDb.OleDbConnection
    Dim BGA_dataadapter As OleDb.OleDbDataAdapter
    Dim BGA_dataset As DataSet
    Dim BGA_builder As OleDb.OleDbCommandBuilder
    '
    Dim BGA_connection_PARTICELLE As OleDb.OleDbConnection
    Dim BGA_dataadapter_PARTICELLE As OleDb.OleDbDataAdapter
    Dim BGA_dataset_PARTICELLE As DataSet
    Dim BGA_builder_PARTICELLE As OleDb.OleDbCommandBuilder
    '
    Dim BGA_connection_PROPRIETARI As OleDb.OleDbConnection
    Dim BGA_dataadapter_PROPRIETARI As OleDb.OleDbDataAdapter
    Dim BGA_dataset_PROPRIETARI As DataSet
    Dim BGA_builder_PROPRIETARI As OleDb.OleDbCommandBuilder
    '
    Dim BGA_connection_INDIRIZZI As OleDb.OleDbConnection
    Dim BGA_dataadapter_INDIRIZZI As OleDb.OleDbDataAdapter
    Dim BGA_dataset_INDIRIZZI As DataSet
    Dim BGA_builder_INDIRIZZI As OleDb.OleDbCommandBuilder
    '
    Dim QRY_STRING_Order As String = Nothing
    ''' <summary>
    ''' These three values start at zero and 0.0 until something assigns them, so zero means no
    ''' measurement has been stored yet.
    ''' </summary>
    Dim BGA_Zoom_rowHeight As Integer
    Dim BGA_Zoom_recSelWidth As Integer
    Dim BGA_Zoom_fontSize As Single
    ''' <summary>
    ''' The list is created with the form and so is never Nothing at first. ArrayList holds Object
    ''' items, so values read back need a cast to their numeric type.
    ''' </summary>
    Dim BGA_Zoom_colWidths As New ArrayList

    ''' <summary>
    ''' The control fields stay Nothing until InitializeComponent runs, so any setup that touches
    ''' controls must come after this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form still disposes its handle and child controls
        ' even when freeing the container throws.
        Try
            ' disposing is False when this runs from the finalizer, and then managed objects must
            ' not be touched. components stays Nothing when no container-owned components were
            ' ever created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
