' Stand-in for Microsoft Edge WebView2 (Microsoft.Web.WebView2.WinForms and .Core), which needs
' Edge and Windows. It hands on to AngleSharp and AngleSharp.Js: the page at Source or Navigate (a
' file or a loopback address) is loaded into a DOM and shown plainly as its text, with its links in a
' list below (double click follows a link; target="_blank" raises NewWindowRequested);
' ExecuteScriptAsync runs the script against the page's DOM and returns its result as JSON.
' Only the members that ProDATI_Sister uses are here.
Imports AngleSharp
Imports AngleSharp.Dom
Imports AngleSharp.Js

Namespace Global.Microsoft.Web.WebView2.WinForms

    Public Class WebView2
        Inherits System.Windows.Forms.Control

        Friend ReadOnly Testo As New System.Windows.Forms.TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = System.Windows.Forms.ScrollBars.Both, .Dock = System.Windows.Forms.DockStyle.Fill}
        Friend ReadOnly Collegamenti As New System.Windows.Forms.ListBox With {.Dock = System.Windows.Forms.DockStyle.Bottom, .Height = 80}
        Private _Source As Uri

        Public Event CoreWebView2InitializationCompleted As EventHandler(Of Core.CoreWebView2InitializationCompletedEventArgs)

        Public Sub New()
            Controls.Add(Testo)
            Controls.Add(Collegamenti)
            AddHandler Collegamenti.DoubleClick, Sub() If Collegamenti.SelectedItem IsNot Nothing Then CoreWebView2?.Segui(CType(Collegamenti.SelectedItem, Core.Collegamento))
        End Sub

        Public ReadOnly Property CoreWebView2 As Core.CoreWebView2

        ''' <summary>The page shown; set before the browser is ready, it is opened once it is.</summary>
        Public Property Source As Uri
            Get
                Return _Source
            End Get
            Set(value As Uri)
                _Source = value
                If CoreWebView2 IsNot Nothing AndAlso value IsNot Nothing Then CoreWebView2.Navigate(value.ToString())
            End Set
        End Property

        Public Async Function EnsureCoreWebView2Async(Optional environment As Core.CoreWebView2Environment = Nothing) As Task
            If CoreWebView2 Is Nothing Then
                _CoreWebView2 = New Core.CoreWebView2(Me)
                RaiseEvent CoreWebView2InitializationCompleted(Me, New Core.CoreWebView2InitializationCompletedEventArgs())
                If _Source IsNot Nothing Then Await CoreWebView2.Apri(_Source.ToString(), True)
            End If
        End Function

        Public Sub GoBack()
            CoreWebView2?.Sposta(-1)
        End Sub

        Public Sub GoForward()
            CoreWebView2?.Sposta(1)
        End Sub
    End Class

End Namespace

Namespace Global.Microsoft.Web.WebView2.Core

    Public Class CoreWebView2
        Private ReadOnly Vista As WinForms.WebView2
        Private ReadOnly Storia As New List(Of String)
        Private Posizione As Integer = -1
        Private Pagina As IDocument

        Public Event NewWindowRequested As EventHandler(Of CoreWebView2NewWindowRequestedEventArgs)

        Friend Sub New(Vista As WinForms.WebView2)
            Me.Vista = Vista
        End Sub

        Public Sub Navigate(uri As String)
            Dim Caricamento = Apri(uri, True)
        End Sub

        Public Async Function ExecuteScriptAsync(javaScript As String) As Task(Of String)
            If Pagina Is Nothing Then Return "null"
            ' As WebView2 does, the result is the script's value through JSON.stringify ("null" when
            ' undefined or when the script fails).
            Dim Json As String = "JSON.stringify(eval(" & System.Web.HttpUtility.JavaScriptStringEncode(javaScript, True) & "))"
            Dim Risultato As Object = Nothing
            Try
                Risultato = Await Task.Run(Function() Pagina.ExecuteScript(Json))
            Catch ex As Exception
            End Try
            If Risultato Is Nothing Then Return "null"
            Return Risultato.ToString()
        End Function

        Friend Sub Sposta(Passo As Integer)
            If Posizione + Passo < 0 OrElse Posizione + Passo >= Storia.Count Then Return
            Posizione += Passo
            Dim Caricamento = Apri(Storia(Posizione), False)
        End Sub

        Friend Sub Segui(Link As Collegamento)
            If Link.NuovaFinestra Then
                Dim Richiesta As New CoreWebView2NewWindowRequestedEventArgs(Link.Indirizzo)
                RaiseEvent NewWindowRequested(Me, Richiesta)
                If Richiesta.Handled Then Return
            End If
            Navigate(Link.Indirizzo)
        End Sub

        ''' <summary>Loads the page (a file is read from disk, a loopback address is fetched), shows it and adds it to the history.</summary>
        Friend Async Function Apri(Indirizzo As String, NuovaVoce As Boolean) As Task
            Dim Uri As New Uri(Indirizzo, UriKind.Absolute)
            Dim Contesto = BrowsingContext.[New](Configuration.Default.WithDefaultLoader().WithJs())
            If Uri.IsFile Then
                Dim Html As String = System.IO.File.ReadAllText(Uri.LocalPath)
                Pagina = Await Contesto.OpenAsync(Sub(r) r.Content(Html).Address(Uri.AbsoluteUri))
            Else
                Pagina = Await Contesto.OpenAsync(Uri.AbsoluteUri)
            End If
            ' AngleSharp.Js has textContent but no innerText: innerText reads textContent here.
            Pagina.ExecuteScript("(function(){var a=document.getElementsByTagName('*');for(var i=0;i<a.length;i++){var p=a[i];while(p&&!Object.getOwnPropertyDescriptor(p,'textContent'))p=Object.getPrototypeOf(p);if(p&&!Object.getOwnPropertyDescriptor(p,'innerText'))Object.defineProperty(p,'innerText',{get:function(){return this.textContent}});}})()")
            If NuovaVoce Then
                Storia.RemoveRange(Posizione + 1, Storia.Count - Posizione - 1)
                Storia.Add(Uri.AbsoluteUri)
                Posizione = Storia.Count - 1
            End If
            Vista.Testo.Text = Testo(Pagina.Body)
            Vista.Collegamenti.Items.Clear()
            For Each a In Pagina.QuerySelectorAll("a[href]")
                Vista.Collegamenti.Items.Add(New Collegamento(a.TextContent.Trim(), New Uri(Uri, a.GetAttribute("href")).AbsoluteUri, a.GetAttribute("target") = "_blank"))
            Next
        End Function

        ''' <summary>The page's text as shown: table cells apart, each row and block on its own line.</summary>
        Private Shared Function Testo(Nodo As INode) As String
            If Nodo.NodeType = NodeType.Text Then Return System.Text.RegularExpressions.Regex.Replace(Nodo.TextContent, "\s+", " ")
            Dim Dentro As String = String.Concat(Nodo.ChildNodes.Select(Function(n) Testo(n))).Trim(" "c)
            Select Case Nodo.NodeName
                Case "TD", "TH" : Return Dentro & vbTab
                Case "TR", "P", "DIV", "BR", "H1", "H2", "H3", "H4", "TABLE" : Return Dentro & vbCrLf
                Case Else : Return Dentro
            End Select
        End Function
    End Class

    Friend Class Collegamento
        Public ReadOnly Testo As String, Indirizzo As String, NuovaFinestra As Boolean

        Public Sub New(Testo As String, Indirizzo As String, NuovaFinestra As Boolean)
            Me.Testo = Testo : Me.Indirizzo = Indirizzo : Me.NuovaFinestra = NuovaFinestra
        End Sub

        Public Overrides Function ToString() As String
            Return Testo & "  (" & Indirizzo & ")"
        End Function
    End Class

    Public Class CoreWebView2Environment
        Public Shared Function CreateAsync(Optional browserExecutableFolder As String = Nothing, Optional userDataFolder As String = Nothing, Optional options As CoreWebView2EnvironmentOptions = Nothing) As Task(Of CoreWebView2Environment)
            Return Task.FromResult(New CoreWebView2Environment())
        End Function

        Public Shared Function GetAvailableBrowserVersionString(Optional browserExecutableFolder As String = Nothing) As String
            Return "AngleSharp " & GetType(BrowsingContext).Assembly.GetName().Version.ToString()
        End Function
    End Class

    Public Class CoreWebView2EnvironmentOptions
    End Class

    Public Class CoreWebView2InitializationCompletedEventArgs
        Inherits EventArgs
        Public ReadOnly Property IsSuccess As Boolean = True
    End Class

    Public Class CoreWebView2NewWindowRequestedEventArgs
        Inherits EventArgs
        Public ReadOnly Property Uri As String
        Public Property Handled As Boolean

        Friend Sub New(Uri As String)
            _Uri = Uri
        End Sub
    End Class

End Namespace
