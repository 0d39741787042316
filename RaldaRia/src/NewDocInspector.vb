' Runs the same login, save and load flow as the explorer form, but for an inspector window. The
' page is told callbackExternal=1, only the first saved message ID is sent, and the scripting
' object receives the form itself rather than HostApplication. LastDocID starts as an empty
' string, not Nothing.
Imports System.Runtime.InteropServices
Imports AddinExpress.OL
Imports Microsoft.Office.Interop
Imports RaldaRia.OutlookActions

<ComVisible(True)>
Public Class NewDocInspector
    Inherits ADXOlForm
    Public HostApplication As Object
    Public SucessLoggedIn As Boolean
    Private SupportsWebview2 As Boolean
    Public LastDocID As String = ""
    Public Folder As Outlook.MAPIFolder

    Public Sub New()
        InitializeComponent()
        SupportsWebview2 = GetSupportsWebView2()
        WebBrowser.Visible = Not SupportsWebview2
        WebViewer.Visible = SupportsWebview2

        If SupportsWebview2 Then WebViewer2.InitializeAsync(WebViewer, "Belrozo_DocInspector")
    End Sub

    Public Sub ShowForm(docsubtype As Common.DocSubTypes)
        SucessLoggedIn = GetContext.Login(Nothing, True)
        If SucessLoggedIn Then
            Me.Activate()
            Dim ItemIDs = EmailActions.SaveMessagesToItemArea(HostApplication)
            ' Any saved IDs after the first are not passed to the page here.
            If ItemIDs.Count > 0 Then
                Dim queryString = ""
                queryString = "&type=" & docsubtype
                Dim URL = GetBelrozoUrl() & "/App_Folder/Docs/FileScanner.aspx?userid=" & Helpers.UrlToken.GetEncryptUserID(GetContext.UserID) & "&lang=" & GetContext.LanguageKey & queryString & "&callbackExternal=1&WebView2=" & If(SupportsWebview2, "1", "0") & "&assocFileID=" & ItemIDs(0)
                If Folder IsNot Nothing Then URL = URL & "&OutlookFolder=0&OutlookStoreID=" & Folder.StoreID & "&OutlookFolderID=" & Folder.EntryID & "&OutlookFolderPath=" & Uri.EscapeDataString(Folder.FolderPath)
                If SupportsWebview2 Then
                    WebViewer2.WebNavigate(WebViewer, URL)
                    ' Passing Me rather than HostApplication gives the callback object this form
                    ' instance and its public fields.
                    WebViewer2.AddHostObject(WebViewer, New NewDocInspectorExternalFunctions(Me))
                Else
                    WebBrowser.ObjectForScripting = New NewDocInspectorExternalFunctions(Me)
                    WebBrowser.Url = New Uri(URL)
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Only the WebView2 control is sized to the client area here.
    ''' </summary>
    Private Sub NewDocInspector_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        WebViewer.Size = Me.ClientSize
    End Sub

End Class
