' Stand-in for ComponentOne FlexReport (C1.Win.FlexReport.C1FlexReport), a report renderer that no
' registry serves. It loads a report definition in a plain XML of its own (not the vendor's .flxr):
'     <?xml version="1.0" encoding="utf-8"?>
'     <Report Title="Avvio del Procedimento - Lista Proprietari">
'       <Field DataField="PROP_COGNOME_RAGIONESOCIALE" Caption="Cognome" Width="150" />
'     </Report>
' Field elements are the columns of each printed row, in order (Caption and Width optional); a
' <Report /> with no Field prints every column of the data. Render lays the title, the captions and
' one line per row of DataSource.Recordset (a DataTable) out on landscape A4 page images, which the
' C1FlexViewer stand-in shows.
Imports System.Drawing
Imports System.Xml.Linq

Namespace Global.C1.Win.FlexReport

    Public Class C1FlexReport
        Inherits System.ComponentModel.Component

        Private ReadOnly _DataSource As New DataSource
        Private Titolo As String = ""
        Private ReadOnly Campi As New List(Of XElement)
        Friend ReadOnly Pagine As New List(Of Bitmap)

        Public ReadOnly Property DataSource As DataSource
            Get
                Return _DataSource
            End Get
        End Property

        Public Property ReportName As String

        Public ReadOnly Property PageCount As Integer
            Get
                Return Pagine.Count
            End Get
        End Property

        ' Reads the definition file; the file is opened as a path (not a URI) so that "\" paths work.
        Public Sub Load(fileName As String, reportName As String)
            Dim Definizione As XElement = XDocument.Parse(System.IO.File.ReadAllText(fileName)).Root
            Me.ReportName = reportName
            Titolo = CStr(Definizione.Attribute("Title"))
            If Titolo Is Nothing Then Titolo = reportName
            Campi.Clear()
            Campi.AddRange(Definizione.Elements("Field"))
        End Sub

        ' Lays the rows out on pages of 1123 x 794 pixels (A4 landscape at 96 dpi).
        Public Sub Render()
            Pagine.Clear()
            Dim Tabella As DataTable = If(TypeOf DataSource.Recordset Is DataView, CType(DataSource.Recordset, DataView).ToTable(), CType(DataSource.Recordset, DataTable))
            Dim Colonne As New List(Of String), Intestazioni As New List(Of String), Larghezze As New List(Of Integer)
            If Campi.Count = 0 Then
                For Each c As DataColumn In Tabella.Columns
                    Colonne.Add(c.ColumnName) : Intestazioni.Add(c.ColumnName) : Larghezze.Add(0)
                Next
            Else
                For Each f As XElement In Campi
                    Colonne.Add(CStr(f.Attribute("DataField")))
                    Intestazioni.Add(If(CStr(f.Attribute("Caption")), CStr(f.Attribute("DataField"))))
                    Larghezze.Add(If(f.Attribute("Width") Is Nothing, 0, CInt(f.Attribute("Width"))))
                Next
            End If
            Const Larghezza As Integer = 1123, Altezza As Integer = 794, Margine As Integer = 40
            Dim Libere As Integer = Larghezze.FindAll(Function(w) w = 0).Count
            Dim Resto As Integer = Larghezza - 2 * Margine - Larghezze.Sum()
            For i As Integer = 0 To Larghezze.Count - 1
                If Larghezze(i) = 0 Then Larghezze(i) = Math.Max(20, Resto \ Libere)
            Next

            Using FontTitolo As New Font("DejaVu Sans", 12, FontStyle.Bold), FontIntestazione As New Font("DejaVu Sans", 7, FontStyle.Bold), FontRiga As New Font("DejaVu Sans", 7)
                Dim Formato As New StringFormat(StringFormatFlags.NoWrap) With {.Trimming = StringTrimming.EllipsisCharacter}
                Dim Passo As Integer = FontRiga.Height + 4
                Dim g As Graphics = Nothing
                Dim y As Integer = Altezza
                Dim Riga As Integer = 0
                Do
                    If y + Passo > Altezza - Margine Then
                        If g IsNot Nothing Then g.Dispose()
                        Dim Pagina As New Bitmap(Larghezza, Altezza)
                        Pagine.Add(Pagina)
                        g = Graphics.FromImage(Pagina)
                        g.Clear(Color.White)
                        g.DrawString(Titolo, FontTitolo, Brushes.Black, Margine, Margine)
                        g.DrawString("Page " & Pagine.Count, FontRiga, Brushes.Black, Larghezza - Margine - 60, Altezza - Margine + 10)
                        y = Margine + FontTitolo.Height + 10
                        Dim x As Integer = Margine
                        For i As Integer = 0 To Colonne.Count - 1
                            g.DrawString(Intestazioni(i), FontIntestazione, Brushes.Black, New RectangleF(x, y, Larghezze(i) - 4, Passo), Formato)
                            x += Larghezze(i)
                        Next
                        y += Passo
                        g.DrawLine(Pens.Black, Margine, y, Larghezza - Margine, y)
                        y += 2
                    End If
                    If Riga >= Tabella.Rows.Count Then Exit Do
                    Dim xr As Integer = Margine
                    For i As Integer = 0 To Colonne.Count - 1
                        g.DrawString(Tabella.Rows(Riga)(Colonne(i)).ToString, FontRiga, Brushes.Black, New RectangleF(xr, y, Larghezze(i) - 4, Passo), Formato)
                        xr += Larghezze(i)
                    Next
                    y += Passo
                    Riga += 1
                Loop
                g.Dispose()
            End Using
        End Sub

    End Class

    Public Class DataSource
        ' A DataTable or DataView whose rows the report prints.
        Public Property Recordset As Object
    End Class

End Namespace
