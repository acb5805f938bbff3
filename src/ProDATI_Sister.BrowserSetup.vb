' Builds a WebView2 environment over a user data folder and binds the form's WebView21 control to
' it, so the control's browser core is ready once the returned task completes.
Imports System.Data.SqlClient

Partial Public Class ProDATI_Sister
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Crea la webview con i controlli messi nel form
    ''' </summary>
    Private Async Function InitializeCoreWebView2Async(Optional userDataFolder As String = "") As Task


        Dim EnvironmentOptions As Microsoft.Web.WebView2.Core.CoreWebView2EnvironmentOptions = Nothing
        Dim env As Microsoft.Web.WebView2.Core.CoreWebView2Environment = Nothing
        ' An empty or omitted folder falls back to the system temp path.
        If String.IsNullOrEmpty(userDataFolder) Then userDataFolder = IO.Path.GetTempPath

        ' Passing Nothing for the browser folder and options uses the installed runtime with
        ' default settings.
        env = Await Microsoft.Web.WebView2.Core.CoreWebView2Environment.CreateAsync(Nothing, userDataFolder, EnvironmentOptions)


        Await WebView21.EnsureCoreWebView2Async(env)


    End Function
End Class
