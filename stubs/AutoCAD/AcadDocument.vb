' Stand-in for the AutoCAD drawing objects of the older interop namespace "AutoCAD" (AcadDocument with
' Utility, SelectionSets and ModelSpace, the text and polyline entities, ACAD_COLOR), used by
' ProDATI_CAD and ProDATI_CADSuperfici. The drawing is the plain text file that
' My.Settings.User_MYDOCUMENT_CAD_DRAWING names (a name without a folder is taken in
' User_MYDOCUMENT_FOLDER); a missing file is created with the header below and no entities.
' SelectOnScreen selects the entities marked picked in the file when it is called, GetPoint returns
' the file's POINT, and every change the panels make (colour, "%%U" underline, added text) is
' written back to the file.
Imports System.Globalization
Imports System.IO

Namespace Global.AutoCAD

    Public Enum ACAD_COLOR
        acRed = 1
        acYellow = 2
        acBlue = 5
    End Enum

    Public Class AcadDocument

        Friend Shared ReadOnly Intestazione() As String = {
            "# Drawing of the AutoCAD stand-in of RalreNo (stubs/AutoCAD): one entity per line, fields separated by "";"".",
            "#   TEXT;X;Y;height;colour;text        a single-line text with its insertion point X,Y",
            "#   POLYLINE;layer;area;colour         a closed lightweight polyline with its area",
            "#   POINT;X;Y                          the point that GetPoint (""Enter a point"") returns",
            "# SelectOnScreen selects the entities marked picked with a ""*"" before their first field (*TEXT, *POLYLINE).",
            "# Numbers use ""."" for decimals; colour is the AutoCAD colour index (1 red, 2 yellow, 5 blue, 256 by layer).",
            "# Colour changes, underlined texts (""%%U"") and added texts are written back to this file."}

        Friend ReadOnly FileDisegno As String
        Friend ReadOnly Righe As New List(Of String)
        Friend ReadOnly Entita As New List(Of AcadEntity)
        Private ReadOnly mUtility As New AcadUtility(Me)
        Private ReadOnly mSelectionSets As New AcadSelectionSets(Me)
        Private ReadOnly mModelSpace As New AcadModelSpace(Me)

        Friend Sub New()
            FileDisegno = Path.Combine(Global.RalreNo.My.Settings.User_MYDOCUMENT_FOLDER, Global.RalreNo.My.Settings.User_MYDOCUMENT_CAD_DRAWING)
            If Not File.Exists(FileDisegno) Then File.WriteAllLines(FileDisegno, Intestazione)
            Leggi()
        End Sub

        ' The drawing's lines and entities as the file holds them now (the user may have changed the picks).
        Friend Sub Leggi()
            Righe.Clear()
            Entita.Clear()
            Righe.AddRange(File.ReadAllLines(FileDisegno))
            For i As Integer = 0 To Righe.Count - 1
                Dim Campi() As String = Righe(i).TrimStart("*"c).Split(";"c)
                Dim e As AcadEntity = Nothing
                Select Case UCase(Campi(0).Trim())
                    Case "TEXT"
                        Campi = Righe(i).TrimStart("*"c).Split({";"c}, 6)
                        e = New AcadText(Numero(Campi(1)), Numero(Campi(2)), Numero(Campi(3)), Campi(5))
                        e.Colore = CInt(Numero(Campi(4)))
                    Case "POLYLINE"
                        e = New AcadLWPolyline(Campi(1), Numero(Campi(2)))
                        e.Colore = CInt(Numero(Campi(3)))
                End Select
                If e IsNot Nothing Then
                    e.Disegno = Me
                    e.Riga = i
                    e.Scelta = Righe(i).StartsWith("*")
                    Entita.Add(e)
                End If
            Next
        End Sub

        Friend Shared Function Numero(Testo As String) As Double
            Return Double.Parse(Testo.Trim(), CultureInfo.InvariantCulture)
        End Function

        Friend Sub Scrivi(e As AcadEntity)
            If e.Riga < 0 Then
                e.Riga = Righe.Count
                Righe.Add("")
                Entita.Add(e)
            End If
            Righe(e.Riga) = If(e.Scelta, "*", "") & e.Riga_Testo()
            File.WriteAllLines(FileDisegno, Righe)
            Global.Autodesk.AutoCAD.Interop.AcadApplication.FinestraAperta()
        End Sub

        Public ReadOnly Property Utility As AcadUtility
            Get
                Return mUtility
            End Get
        End Property

        Public ReadOnly Property SelectionSets As AcadSelectionSets
            Get
                Return mSelectionSets
            End Get
        End Property

        Public ReadOnly Property ModelSpace As AcadModelSpace
            Get
                Return mModelSpace
            End Get
        End Property

    End Class

    Public Class AcadUtility
        Private ReadOnly Disegno As AcadDocument

        Friend Sub New(d As AcadDocument)
            Disegno = d
        End Sub

        ' The command line of the stand-in is the bottom line of its window.
        Public Sub Prompt(Message As String)
            Global.Autodesk.AutoCAD.Interop.AcadApplication.FinestraAperta().Controls("Prompt").Text = Message
        End Sub

        ''' <summary>
        ''' Both arguments are ignored and nothing waits for the user. The first POINT line of the
        ''' file is returned at once, whereas AutoCAD shows the prompt and returns the point the
        ''' user picks.
        ''' </summary>
        Public Function GetPoint(Optional Point As Object = Nothing, Optional Prompt As Object = Nothing) As Object
            For Each Riga As String In Disegno.Righe
                Dim Campi() As String = Riga.Split(";"c)
                If UCase(Campi(0).Trim()) = "POINT" Then Return New Double() {AcadDocument.Numero(Campi(1)), AcadDocument.Numero(Campi(2)), 0}
            Next
            Throw New InvalidOperationException("No POINT line in the drawing " & Disegno.FileDisegno)
        End Function
    End Class

    Public Class AcadSelectionSets
        Implements IEnumerable
        Private ReadOnly Disegno As AcadDocument
        Friend ReadOnly Insiemi As New List(Of AcadSelectionSet)

        Friend Sub New(d As AcadDocument)
            Disegno = d
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Insiemi.Count
            End Get
        End Property

        Public Function Item(Index As Integer) As AcadSelectionSet
            Return Insiemi(Index)
        End Function

        Public Function Add(Name As String) As AcadSelectionSet
            If Insiemi.Exists(Function(i) i.Name = Name) Then Throw New ArgumentException("Duplicate record name: " & Name)
            Dim s As New AcadSelectionSet(Disegno, Me, Name)
            Insiemi.Add(s)
            Return s
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Insiemi.GetEnumerator()
        End Function
    End Class

    Public Class AcadSelectionSet
        Implements IEnumerable
        Private ReadOnly Disegno As AcadDocument
        Private ReadOnly Insiemi As AcadSelectionSets
        Private ReadOnly Scelte As New List(Of AcadEntity)
        Private ReadOnly mName As String

        Friend Sub New(d As AcadDocument, s As AcadSelectionSets, Nome As String)
            Disegno = d
            Insiemi = s
            mName = Nome
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return mName
            End Get
        End Property

        ' The user's pick on screen is the set of entities marked "*" in the drawing file when it is called.
        Public Sub SelectOnScreen()
            Disegno.Leggi()
            Scelte.AddRange(Disegno.Entita.Where(Function(e) e.Scelta))
        End Sub

        Public Sub Delete()
            Insiemi.Insiemi.Remove(Me)
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Scelte.GetEnumerator()
        End Function
    End Class

    Public Class AcadModelSpace
        Private ReadOnly Disegno As AcadDocument

        Friend Sub New(d As AcadDocument)
            Disegno = d
        End Sub

        Public Function AddText(TextString As String, InsertionPoint As Object, Height As Double) As AcadText
            Dim t As New AcadText(CDbl(InsertionPoint(0)), CDbl(InsertionPoint(1)), Height, TextString)
            t.Disegno = Disegno
            Disegno.Scrivi(t)
            Return t
        End Function
    End Class

    Public MustInherit Class AcadEntity
        Friend Disegno As AcadDocument
        Friend Riga As Integer = -1
        Friend Scelta As Boolean
        Friend Colore As Integer = 256

        Public MustOverride ReadOnly Property EntityName As String
        Friend MustOverride Function Riga_Testo() As String

        ''' <summary>
        ''' Color can only be set here, and each set rewrites the whole file and refreshes the
        ''' window. AutoCAD's entity Color can be read as well.
        ''' </summary>
        Public WriteOnly Property Color As ACAD_COLOR
            Set(value As ACAD_COLOR)
                Colore = value
                Disegno.Scrivi(Me)
            End Set
        End Property
    End Class

    Public Class AcadText
        Inherits AcadEntity
        Private ReadOnly X, Y, Altezza As Double
        Private Testo As String

        Friend Sub New(pX As Double, pY As Double, pAltezza As Double, pTesto As String)
            X = pX : Y = pY : Altezza = pAltezza : Testo = pTesto
        End Sub

        Public Overrides ReadOnly Property EntityName As String
            Get
                Return "AcDbText"
            End Get
        End Property

        ''' <summary>
        ''' Read-only here. In AutoCAD a text's InsertionPoint can also be set, which moves the
        ''' text.
        ''' </summary>
        Public ReadOnly Property InsertionPoint As Object
            Get
                Return New Double() {X, Y, 0}
            End Get
        End Property

        Public Property TextString As String
            Get
                Return Testo
            End Get
            Set(value As String)
                Testo = value
                Disegno.Scrivi(Me)
            End Set
        End Property

        Friend Overrides Function Riga_Testo() As String
            Return String.Join(";", "TEXT", X.ToString(CultureInfo.InvariantCulture), Y.ToString(CultureInfo.InvariantCulture), Altezza.ToString(CultureInfo.InvariantCulture), Colore.ToString(), Testo)
        End Function
    End Class

    Public Class AcadLWPolyline
        Inherits AcadEntity
        Private ReadOnly mLayer As String
        Private ReadOnly mArea As Double

        Friend Sub New(pLayer As String, pArea As Double)
            mLayer = pLayer : mArea = pArea
        End Sub

        Public Overrides ReadOnly Property EntityName As String
            Get
                Return "AcDbPolyline"
            End Get
        End Property

        ''' <summary>
        ''' Read-only here. AutoCAD lets an entity's Layer be set, which moves the entity to another
        ''' layer.
        ''' </summary>
        Public ReadOnly Property Layer As String
            Get
                Return mLayer
            End Get
        End Property

        Public ReadOnly Property Area As Double
            Get
                Return mArea
            End Get
        End Property

        Friend Overrides Function Riga_Testo() As String
            Return String.Join(";", "POLYLINE", mLayer, mArea.ToString(CultureInfo.InvariantCulture), Colore.ToString())
        End Function
    End Class

End Namespace
