' Shows a web page for the mail open in Outlook, using a WebView2 control when supported and the
' older WebBrowser otherwise. The constructor logs in and picks the visible control. Load reads
' the mail from the active inspector, builds URL and either starts WebView2 setup or points
' WebBrowser at URL. For WebView2, navigation and script wiring wait for the
' initialization-completed event. A failed login, a missing mail or a missing URL closes the form,
' and HostApplication must be set before Load runs.
Imports Microsoft.Office.Interop
Imports RaldaRia.Helpers

Public Class EmailTemplates
    Public SucessLoggedIn As Boolean
    Dim SupportsWebview2 As Boolean
    Dim URL As String
    Dim MailItem As Outlook.MailItem
    Public HostApplication As Object

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        SucessLoggedIn = GetContext().Login(Nothing, True)
        SupportsWebview2 = GetSupportsWebView2()
        ' Exactly one of the two browser controls is shown.
        WebBrowser.Visible = Not SupportsWebview2
        WebViewer.Visible = SupportsWebview2
    End Sub

    Private Sub WebViewer_CoreWebView2InitializationCompleted(sender As Object, e As Microsoft.Web.WebView2.Core.CoreWebView2InitializationCompletedEventArgs) Handles WebViewer.CoreWebView2InitializationCompleted
        ' URL is built in Load, so an empty URL here means Load closed early.
        If SucessLoggedIn = False OrElse String.IsNullOrEmpty(URL) OrElse Not SupportsWebview2 Then
            Me.Close()
            Exit Sub
        End If

        Me.Activate()
        ' Both calls need CoreWebView2 to exist, which is why they run only here; otherwise they
        ' just log an error.
        WebViewer2.WebNavigate(WebViewer, URL)
        WebViewer2.AddHostObject(Me.WebViewer, New AddEmailTemplateExternalFunctions(Me, MailItem))
    End Sub

    Private Sub EmailTemplates_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        If SupportsWebview2 = True Then
            Me.WebViewer.Size = Me.ClientSize
        End If
    End Sub

    Private Async Sub EmailTemplates_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If SucessLoggedIn = False Then
            Me.Close()
            Exit Sub
        End If

        Dim outlookApp As Outlook.Application = CType(HostApplication, Outlook.Application)

        ' Without a mail there is no page to load, so the window closes.
        If outlookApp Is Nothing Then Me.Close() : Exit Sub
        Dim currentItem As Object = outlookApp.ActiveInspector.CurrentItem

        MailItem = TryCast(currentItem, Outlook.MailItem)
        If MailItem Is Nothing Then Me.Close() : Exit Sub

        ' The query carries the encrypted user ID, the language and WebView2=1 or 0 so the page
        ' knows which bridge it is using.
        URL = GetBelrozoUrl() & "/PluginsOffice/OutlookEmailTemplates.aspx?userid=" & UrlToken.GetEncryptUserID(GetContext().UserID) & "&lang=" & GetContext().LanguageKey & "&WebView2=" & If(SupportsWebview2, "1", "0")

        'Add the DocID to the url in case called from an emal already registed or converted to document via drag drop
        If MailItem.UserProperties.Find("DocID") IsNot Nothing Then
            URL &= "&DocID=" & MailItem.UserProperties.Find("DocID").Value
        End If

        If SupportsWebview2 Then
            ' Load returns at this Await, and the page itself loads later in the
            ' initialization-completed handler.
            Await WebViewer2.InitializeAsyncTask(WebViewer, "Belrozo_OutlookEmailTemplates")
        Else
            WebBrowser.ObjectForScripting = New AddEmailTemplateExternalFunctions(Me, MailItem)
            WebBrowser.Url = New Uri(URL)
        End If
    End Sub
End Class
