' Holds the designer-side part of a Windows Forms print form: disposal of its component container,
' one button, two parallel sets of OleDb database objects, a query string and saved zoom
' measurements. The constructor only runs InitializeComponent, and no code here sets the database
' or zoom fields.
Imports C1.Win.FlexReport.Paint
Imports C1.Win.FlexReport
Imports System.Windows.Forms
Imports C1.C1Excel
Imports C1.Win.C1Report
Imports System.Data.OleDb
Imports C1.Win.FlexReport.Design
Imports PdfSharp.Pdf
Imports PdfSharp.Drawing
Imports PdfSharp.Charting
Imports C1.Win.C1TrueDBGrid
Imports System.ComponentModel
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Document
Imports PdfSharp
Imports TORMEDOR_db

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Print_Ordinanza
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is still disposed even if disposing the
        ' container throws.
        Try
            ' Managed components are released only on explicit disposal (disposing True) and only
            ' when the container was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Button4 As System.Windows.Forms.Button

    ' database
    Private TORMEDOR_connection As OleDb.OleDbConnection
    Private TORMEDOR_dataadapter As OleDb.OleDbDataAdapter
    Private TORMEDOR_dataset As DataSet
    Private TORMEDOR_builder As OleDb.OleDbCommandBuilder

    ''' <summary>
    ''' A second, independent set of the same four database objects, so two data sources can be held
    ''' at once.
    ''' </summary>
    Private TORMEDOR_connection_db2 As OleDb.OleDbConnection
    Private TORMEDOR_dataadapter_db2 As OleDb.OleDbDataAdapter
    Private TORMEDOR_dataset_db2 As DataSet
    Private TORMEDOR_builder_db2 As OleDb.OleDbCommandBuilder
    ''' <summary>
    ''' This starts as Nothing, so any reader must handle the unset case.
    ''' </summary>
    Private QRY_STRING_Order As String = Nothing

    Private TORMEDOR_Zoom_rowHeight As Integer
    Private TORMEDOR_Zoom_recSelWidth As Integer
    Private TORMEDOR_Zoom_fontSize As Single
    ''' <summary>
    ''' This is created with the form, so the column-width list starts empty but never Nothing.
    ''' </summary>
    Private TORMEDOR_Zoom_colWidths As New ArrayList()

    Public Sub New()
        InitializeComponent()
    End Sub
End Class
