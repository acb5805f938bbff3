' Stand-in for Microsoft Word (ProgId "Word.Application"), which is a host program that is not
' rebuilt here. CreateObject("Word.Application") makes this class; it keeps the text that the
' program types into a document and writes it, as plain text, to the file the document is saved as.
' Only the members that Print_Ordinanza calls are here.
Imports System.Runtime.InteropServices
Imports System.Text

Namespace Global.Microsoft.Office.Interop.Word

    <ProgId("Word.Application"), ComVisible(True)>
    Public Class WordApplication
        Public ReadOnly Property Documents As New Documents(Me)
        Public ReadOnly Property Selection As New Selection(Me)
        Friend ActiveDocument As Document

        Public Sub Quit()
            ActiveDocument = Nothing
        End Sub
    End Class

    Public Class Documents
        Private ReadOnly Word As WordApplication

        Friend Sub New(Word As WordApplication)
            Me.Word = Word
        End Sub

        Public Function Add() As Document
            Word.ActiveDocument = New Document()
            Return Word.ActiveDocument
        End Function
    End Class

    Public Class Document
        Friend ReadOnly Testo As New StringBuilder()

        Public Sub SaveAs(FileName As Object)
            IO.File.WriteAllText(CStr(FileName), Testo.ToString(), Encoding.UTF8)
        End Sub

        Public Sub Close()
        End Sub
    End Class

    ''' <summary>The insertion point: text is typed at the end of the active document.</summary>
    Public Class Selection
        Private ReadOnly Word As WordApplication

        Friend Sub New(Word As WordApplication)
            Me.Word = Word
        End Sub

        Public Sub TypeText(Text As String)
            Word.ActiveDocument.Testo.Append(Text)
        End Sub

        Public Sub TypeParagraph()
            Word.ActiveDocument.Testo.AppendLine()
        End Sub
    End Class

End Namespace
