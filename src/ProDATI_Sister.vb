' Designer-side half of a Windows Forms window: it builds the form, releases its components and
' declares the control fields. It also declares four sets of OleDb data-access fields and a set of
' grid zoom fields that the form's other code shares. Each data set pairs a connection, a data
' adapter, a DataSet and a command builder.
Imports Microsoft.Web
Imports c1.Win.c1TrueDBGrid
Imports C1.Win.C1Report
Imports C1.C1Excel
Imports System.ComponentModel
Imports BGA_db
Imports BGA_cry

Imports System.Data.OleDb
Imports System.Net.Mail
Imports System.Drawing.Printing

Imports PdfSharp
Imports PdfSharp.Pdf
Imports PdfSharp.Drawing

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ProDATI_Sister
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base Dispose still runs if disposing the component container
        ' throws.
        Try
            ' The container is released only on explicit disposal, not on the finalizer path
            ' (disposing False), and only when it was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets event handlers bind to these controls through Handles clauses.
    ''' </summary>
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripButton6 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents Button17 As System.Windows.Forms.Button
    Friend WithEvents Button16 As System.Windows.Forms.Button
    Friend WithEvents Button18 As System.Windows.Forms.Button
    Friend WithEvents Button19 As System.Windows.Forms.Button
    Friend WithEvents Button20 As System.Windows.Forms.Button
    ''' <summary>
    ''' WebView2 control that hosts browser-rendered web content inside the form.
    ''' </summary>
    Friend WithEvents WebView21 As Microsoft.Web.WebView2.WinForms.WebView2
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents Button22 As System.Windows.Forms.Button
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents RibbonLabel3 As C1.Win.C1Ribbon.RibbonLabel
    Friend WithEvents ToolStripButton5 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Button21 As System.Windows.Forms.Button

    ''' <summary>
    ''' Main data set. An OleDbCommandBuilder generates the insert, update and delete commands for
    ''' its adapter from the adapter's select query, so that query must return a key column for
    ''' updates to work.
    ''' </summary>
    Dim BGA_connection As System.Data.OleDb.OleDbConnection
    Dim BGA_dataadapter As System.Data.OleDb.OleDbDataAdapter
    Dim BGA_dataset As System.Data.DataSet
    Dim BGA_builder As System.Data.OleDb.OleDbCommandBuilder

    ''' <summary>
    ''' Same four-part pattern, kept separate so this table has its own connection, adapter and
    ''' dataset.
    ''' </summary>
    Dim BGA_connection_PARTICELLE As System.Data.OleDb.OleDbConnection
    Dim BGA_dataadapter_PARTICELLE As System.Data.OleDb.OleDbDataAdapter
    Dim BGA_dataset_PARTICELLE As System.Data.DataSet
    Dim BGA_builder_PARTICELLE As System.Data.OleDb.OleDbCommandBuilder

    ''' <summary>
    ''' Independent four-part set for a second table.
    ''' </summary>
    Dim BGA_connection_PROPRIETARI As System.Data.OleDb.OleDbConnection
    Dim BGA_dataadapter_PROPRIETARI As System.Data.OleDb.OleDbDataAdapter
    Dim BGA_dataset_PROPRIETARI As System.Data.DataSet
    Dim BGA_builder_PROPRIETARI As System.Data.OleDb.OleDbCommandBuilder

    ''' <summary>
    ''' Independent four-part set for a third table.
    ''' </summary>
    Dim BGA_connection_INDIRIZZI As System.Data.OleDb.OleDbConnection
    Dim BGA_dataadapter_INDIRIZZI As System.Data.OleDb.OleDbDataAdapter
    Dim BGA_dataset_INDIRIZZI As System.Data.DataSet
    Dim BGA_builder_INDIRIZZI As System.Data.OleDb.OleDbCommandBuilder

    ''' <summary>
    ''' Starts as Nothing.
    ''' </summary>
    Dim QRY_STRING_Order As String = Nothing

    ' variabili zoom
    Dim BGA_Zoom_rowHeight As Integer
    ''' <summary>
    ''' The zoom fields sit with the row height and font size. The column-width list is created at
    ''' declaration, so it is never Nothing.
    ''' </summary>
    Dim BGA_Zoom_recSelWidth As Integer
    Dim BGA_Zoom_fontSize As Single
    Dim BGA_Zoom_colWidths As New ArrayList()

End Class
