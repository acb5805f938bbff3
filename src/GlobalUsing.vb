Imports C1.Win.C1TrueDBGrid
Imports C1.Win.Ribbon
Imports C1.Win.C1SplitContainer
Imports C1.Win.FlexViewer
Imports TORMEDOR_cry
Imports TORMEDOR_db
Imports ADODB
Imports C1.C1Excel
Imports C1.Win
Imports System.Data.SqlClient
Imports C1.C1Report
Imports System.IO   'gestione file
Imports System.Windows

Imports System.Windows.Controls

Imports Microsoft.Office.Interop.Word 'Richiede Microsoft Office 2007 Primary Interop Assemblies or later and Microsoft.Office.Interop.Word
Imports C1.C1Report.Section

Imports C1.Win.FlexReport
Imports C1.C1PrintDocument
Imports C1.Win.C1Document

Imports Microsoft.Web.WebView2.Core
Imports Microsoft.Web.WebView2.WinForms
