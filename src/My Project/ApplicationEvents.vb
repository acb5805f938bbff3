Namespace My

    Partial Friend Class MyApplication

        'First start: each empty folder setting points at a folder that exists
        '(the EULA, grid layouts and report definitions ship in AppData beside the program);
        'an empty start address of the cadastral service points at the page shipped there.
        Private Sub MyApplication_Startup(sender As Object, e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            Dim AppData As String = System.IO.Path.Combine(Windows.Forms.Application.StartupPath, "AppData")
            Dim Documenti As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            If My.Settings.User_MYDOCUMENT_APPDATA_FOLDER = "" Then My.Settings.User_MYDOCUMENT_APPDATA_FOLDER = AppData
            If My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER = "" Then My.Settings.User_MYDOCUMENT_XMLGRID_FOLDER = System.IO.Path.Combine(AppData, "XMLGRID")
            If My.Settings.User_MYDOCUMENT_XMLREPORT_FOLDER = "" Then My.Settings.User_MYDOCUMENT_XMLREPORT_FOLDER = System.IO.Path.Combine(AppData, "XMLREPORT")
            If My.Settings.User_MYDOCUMENT_FOLDER = "" Then My.Settings.User_MYDOCUMENT_FOLDER = Documenti
            If My.Settings.User_MYDOCUMENT_DATABASE_FOLDER = "" Then My.Settings.User_MYDOCUMENT_DATABASE_FOLDER = Documenti
            If My.Settings.User_WEBAccount_URL = "" Then My.Settings.User_WEBAccount_URL = New System.Uri(System.IO.Path.Combine(AppData, "Sister.html")).AbsoluteUri
            System.IO.Directory.CreateDirectory(Documenti)
        End Sub

    End Class
End Namespace
