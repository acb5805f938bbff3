Namespace My

    Partial Friend Class MyApplication

        Private Sub MyApplication_Startup(sender As Object, e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            Cartelle_Predefinite()
        End Sub

        'First start: each empty folder setting points at a folder that exists
        '(the EULA, grid layouts and report definitions ship in AppData beside the program);
        'an empty start address of the cadastral service points at the page shipped there;
        'PdfSharp takes its fonts from the font files.
        Friend Shared Sub Cartelle_Predefinite()
            Dim AppData As String = System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AppData")
            Dim Documenti As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            If My.Settings.User_MYDOCUMENT_APPDATA_FOLDER = "" Then My.Settings.User_MYDOCUMENT_APPDATA_FOLDER = AppData
            If My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER = "" Then My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER = System.IO.Path.Combine(AppData, "XMLGRID")
            If My.Settings.User_MYDOCUMENT_XMLREPORT_FOLDER = "" Then My.Settings.User_MYDOCUMENT_XMLREPORT_FOLDER = System.IO.Path.Combine(AppData, "XMLREPORT")
            If My.Settings.User_MYDOCUMENT_FOLDER = "" Then My.Settings.User_MYDOCUMENT_FOLDER = Documenti
            If My.Settings.User_MYDOCUMENT_DATABASE_FOLDER = "" Then My.Settings.User_MYDOCUMENT_DATABASE_FOLDER = Documenti
            If My.Settings.User_WEBAccount_URL = "" Then My.Settings.User_WEBAccount_URL = New System.Uri(System.IO.Path.Combine(AppData, "Sister.html")).AbsoluteUri
            System.IO.Directory.CreateDirectory(Documenti)
            If PdfSharp.Fonts.GlobalFontSettings.FontResolver Is Nothing Then PdfSharp.Fonts.GlobalFontSettings.FontResolver = New CaratteriPDF
            'Settings with a default of their own (AutoCAD stand-in) are set to it while empty: Mono writes a default never set as empty
            For Each Nome As String In {"TORMEDOR_PRJ_CADVersion", "BGA_PRJ_CADVersion", "User_MYDOCUMENT_CAD_DRAWING"}
                My.Settings(Nome) = If(Trim(My.Settings(Nome)) = "", My.Settings.Properties(Nome).DefaultValue, My.Settings(Nome))
            Next
        End Sub

    End Class
End Namespace
