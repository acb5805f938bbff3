Namespace My

    Partial Friend Class MyApplication

        Private Sub MyApplication_Startup(sender As Object, e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            Cartelle_Predefinite()
        End Sub

        'First start: each empty folder setting points at a folder that exists
        '(the EULA, grid layouts and report definitions ship in AppData beside the program).
        Friend Shared Sub Cartelle_Predefinite()
            Dim AppData As String = System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AppData")
            Dim Documenti As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            If My.Settings.User_MYDOCUMENT_APPDATA_FOLDER = "" Then My.Settings.User_MYDOCUMENT_APPDATA_FOLDER = AppData
            If My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER = "" Then My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER = System.IO.Path.Combine(AppData, "XMLGRID")
            If My.Settings.User_MYDOCUMENT_XMLREPORT_FOLDER = "" Then My.Settings.User_MYDOCUMENT_XMLREPORT_FOLDER = System.IO.Path.Combine(AppData, "XMLREPORT")
            If My.Settings.User_MYDOCUMENT_FOLDER = "" Then My.Settings.User_MYDOCUMENT_FOLDER = Documenti
            If My.Settings.User_MYDOCUMENT_DATABASE_FOLDER = "" Then My.Settings.User_MYDOCUMENT_DATABASE_FOLDER = Documenti
            System.IO.Directory.CreateDirectory(Documenti)
            PdfSharp.Fonts.GlobalFontSettings.FontResolver = New CaratteriPDF
        End Sub

    End Class
End Namespace
