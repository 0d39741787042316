''' <summary>
''' A window that logs in when it is built and then shows the page at URL in a WebView2 control if
''' the machine supports it, or else in a WebBrowser control. On load it closes if login failed.
''' Otherwise WebView2 is initialized, and its completion handler navigates to the page and exposes
''' host functions to it. The WebBrowser path sets those things directly instead. Callers must set
''' URL and HostApplication before the form loads.
''' </summary>
Public Class NewDocTemplate
    Public SucessLoggedIn As Boolean
    Public HostApplication As Object
    Dim SupportsWebview2 As Boolean
    Public URL As String
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        SucessLoggedIn = Common.GetContext().Login(Nothing, True)

        ' Exactly one of the two browser controls is shown, chosen by this flag.
        SupportsWebview2 = Services.GetSupportsWebView2()
        WebBrowser.Visible = Not SupportsWebview2
        WebViewer.Visible = SupportsWebview2
    End Sub

    Private Sub WebViewer_CoreWebView2InitializationCompleted(sender As Object, e As Microsoft.Web.WebView2.Core.CoreWebView2InitializationCompletedEventArgs) Handles WebViewer.CoreWebView2InitializationCompleted

        ' Closes when login failed, URL is empty or WebView2 is unavailable.
        If Not SucessLoggedIn OrElse String.IsNullOrEmpty(URL) OrElse Not SupportsWebview2 Then Me.Close() : Exit Sub

        WebViewer2.WebNavigate(WebViewer, URL)

        ' Gives the page's script an object built around HostApplication.
        WebViewer2.AddHostObject(WebViewer, New NewDocTemplateExternalFunctions(HostApplication))

    End Sub

    Private Sub NewDocTemplate_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        If SupportsWebview2 Then
            ' Only the WebView2 control is kept filling the client area.
            WebViewer.Size = ClientSize
        End If
    End Sub

    Private Async Sub NewDocTemplate_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Not SucessLoggedIn Then
            Me.Close()
        Else
            If SupportsWebview2 Then
                ' Navigation waits for the initialization-completed handler.
                Await WebViewer2.InitializeAsyncTask(WebViewer, "Belrozo_NewDocTemplate")
            Else 'Initialize WebBrowser control for non Webview2 Environments
                WebBrowser.ObjectForScripting = New NewDocTemplateExternalFunctions(HostApplication)
                WebBrowser.Url = New Uri(URL)
            End If
        End If
    End Sub

End Class
