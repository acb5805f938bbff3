' Stand-in for AutoCAD (Autodesk.AutoCAD.Interop, COM ProgIds AutoCAD.Application.19 ... 22), the
' CAD host program that ProDATI_CAD and ProDATI_CADSuperfici drive. AutoCAD is not rebuilt: the
' application is a plain window that shows the drawing, and the drawing is the text file that
' My.Settings.User_MYDOCUMENT_CAD_DRAWING names (see AcadDocument.vb for its format).
' CreateObject("AutoCAD.Application.NN") makes the class below whose ProgId fits.
Imports System.Runtime.InteropServices

Namespace Global.Autodesk.AutoCAD.Interop

    Public Class AcadApplication

        ' One window for every application object: each pick in the panels makes a new one.
        Private Shared Finestra As Form
        Private Shared Documento As Global.AutoCAD.AcadDocument

        Public Sub New()
            Documento = New Global.AutoCAD.AcadDocument()
        End Sub

        Friend Shared Function FinestraAperta() As Form
            If Finestra Is Nothing OrElse Finestra.IsDisposed Then
                Finestra = New Form With {.StartPosition = FormStartPosition.Manual}
                ' It closes with the program's main window (AutoCAD would be a program of its own).
                Dim Principale As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.IsMdiContainer)
                Dim Questa As Form = Finestra
                If Principale IsNot Nothing Then AddHandler Principale.FormClosed, Sub(s, e) Questa.Close()
                Finestra.Controls.Add(New TextBox With {.Name = "Disegno", .Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .WordWrap = False, .Dock = DockStyle.Fill, .Font = New Font(FontFamily.GenericMonospace, 9)})
                Finestra.Controls.Add(New Label With {.Name = "Prompt", .Dock = DockStyle.Bottom, .Height = 20})
            End If
            Finestra.Text = "AutoCAD - [" & IO.Path.GetFileName(Documento.FileDisegno) & "]"
            Finestra.Controls("Disegno").Text = If(IO.File.Exists(Documento.FileDisegno), IO.File.ReadAllText(Documento.FileDisegno), "")
            Return Finestra
        End Function

        Public WriteOnly Property Visible As Boolean
            Set(value As Boolean)
                FinestraAperta().Visible = value
            End Set
        End Property

        Public WriteOnly Property WindowState As Common.AcWindowState
            Set(value As Common.AcWindowState)
                FinestraAperta().WindowState = FormWindowState.Normal
            End Set
        End Property

        Public WriteOnly Property WindowLeft As Integer
            Set(value As Integer)
                FinestraAperta().Left = value
            End Set
        End Property

        Public WriteOnly Property WindowTop As Integer
            Set(value As Integer)
                FinestraAperta().Top = value
            End Set
        End Property

        Public WriteOnly Property Height As Integer
            Set(value As Integer)
                FinestraAperta().Height = value
            End Set
        End Property

        Public WriteOnly Property Width As Integer
            Set(value As Integer)
                FinestraAperta().Width = value
            End Set
        End Property

        Public ReadOnly Property Caption As String
            Get
                Return FinestraAperta().Text
            End Get
        End Property

        Public ReadOnly Property ActiveDocument As Global.AutoCAD.AcadDocument
            Get
                Return Documento
            End Get
        End Property

    End Class

    <ProgId("AutoCAD.Application.19")> Public Class AcadApplication19
        Inherits AcadApplication
    End Class

    <ProgId("AutoCAD.Application.19.1")> Public Class AcadApplication19_1
        Inherits AcadApplication
    End Class

    <ProgId("AutoCAD.Application.20")> Public Class AcadApplication20
        Inherits AcadApplication
    End Class

    <ProgId("AutoCAD.Application.20.1")> Public Class AcadApplication20_1
        Inherits AcadApplication
    End Class

    <ProgId("AutoCAD.Application.21")> Public Class AcadApplication21
        Inherits AcadApplication
    End Class

    <ProgId("AutoCAD.Application.22")> Public Class AcadApplication22
        Inherits AcadApplication
    End Class

End Namespace

Namespace Global.Autodesk.AutoCAD.Interop.Common

    Public Enum AcWindowState
        acNorm = 1
    End Enum

End Namespace
