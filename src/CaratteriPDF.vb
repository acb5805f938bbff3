Imports PdfSharp.Fonts

''' <summary>
''' Font resolver for PdfSharp. Under Mono PdfSharp cannot read the font files through Windows GDI,
''' so every family the PDF prints ask for ("Arial", "Arial Narrow") is given the bytes of the
''' DejaVu Sans files of Debian's fonts-dejavu-core; italic is simulated.
''' </summary>
Friend Class CaratteriPDF
    Implements IFontResolver

    Const Cartella As String = "/usr/share/fonts/truetype/dejavu/"

    Public Function ResolveTypeface(familyName As String, isBold As Boolean, isItalic As Boolean) As FontResolverInfo Implements IFontResolver.ResolveTypeface
        Return New FontResolverInfo(If(isBold, "DejaVuSans-Bold", "DejaVuSans"), False, isItalic)
    End Function

    Public Function GetFont(faceName As String) As Byte() Implements IFontResolver.GetFont
        Return System.IO.File.ReadAllBytes(Cartella & faceName & ".ttf")
    End Function

End Class
