' Shows a web page for configuring an Outlook folder inside a form. The constructor logs in and
' picks either the WebView2 control or the older WebBrowser control. Load builds the page URL from
' the signed-in user, the language and the folder's store ID, folder ID and path. With WebView2,
' navigation waits for the control's initialization-completed event, which reads the same URL. The
' caller must set FolderID, FolderPath and StoreID before the form loads.
Imports System.Security.Cryptography.Pkcs
Imports Microsoft.Office.Interop
Imports Microsoft.Win32

Public Class FolderConfig

    Public SucessLoggedIn As Boolean

    ' WebView
    Dim SupportsWebview2 As Boolean

    Dim URL As String


    ' Folder interop Outlook and Belrozo folder
    Public Property FolderID As String
    Public Property FolderPath As String
    Public Property StoreID As String

    Public Sub New()
        InitializeComponent()

        SucessLoggedIn = GetContext.Login(Nothing, True)

        SupportsWebview2 = GetSupportsWebView2()

        WebBrowser.Visible = Not SupportsWebview2
        WebViewer.Visible = SupportsWebview2
    End Sub

    Private Sub WebViewer_CoreWebView2InitializationCompleted(sender As Object, e As Microsoft.Web.WebView2.Core.CoreWebView2InitializationCompletedEventArgs) Handles WebViewer.CoreWebView2InitializationCompleted

        ' Closes instead of navigating if login failed, if Load returned before building the URL,
        ' or if WebView2 is not supported.
        If Not SucessLoggedIn OrElse String.IsNullOrEmpty(URL) OrElse Not SupportsWebview2 Then
            Me.Close()
            Return
        End If

        Me.Activate()
        WebViewer2.WebNavigate(WebViewer, URL)
    End Sub

    Private Sub FolderConfig_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        If SupportsWebview2 Then
            WebViewer.Size = Me.ClientSize
        End If
    End Sub

    Private Async Sub FolderConfig_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        If Not SucessLoggedIn Then
            Close()
            Return
        End If

        ' Only FolderPath is escaped. StoreID and FolderID are appended as they are.
        URL =
            GetBelrozoUrl() + "/App_Folder/Docs/FileScanner.aspx?userid=" + Helpers.UrlToken.GetEncryptUserID(GetContext.UserID) + "&lang=" + GetContext.LanguageKey +
            "&WebView2=" + If(SupportsWebview2, "1", "0") +
            "&OutlookFolder=1" +
            "&OutlookStoreID=" + StoreID +
            "&OutlookFolderID=" + FolderID +
            "&OutlookFolderPath=" + Uri.EscapeDataString(FolderPath)
        ' The initialization-completed handler reads URL, so URL must be assigned before this
        ' await.
        If SupportsWebview2 Then
            Await WebViewer2.InitializeAsyncTask(WebViewer, "Belrozo_OutlookFolders")
        Else
            WebBrowser.Url = New Uri(URL)
        End If


    End Sub


End Class
