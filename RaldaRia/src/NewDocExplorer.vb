' Hosts the page for filing the selected Outlook messages as new documents, inside an Outlook
' explorer form. The constructor chooses WebView2 or the legacy WebBrowser control once. ShowForm
' then logs in, saves the messages, builds the page URL and loads it in the chosen control,
' attaching a scripting object that wraps HostApplication. HostApplication and, optionally, Folder
' must be set before ShowForm is called.
Imports System.Runtime.InteropServices
Imports AddinExpress.OL
Imports Microsoft.Office.Interop
Imports RaldaRia.OutlookActions

<ComVisible(True)>
Public Class NewDocExplorer
    Inherits ADXOlForm
    Public HostApplicationTypeName As String
    Public HostApplication As Object
    Public SucessLoggedIn As Boolean
    Private SupportsWebview2 As Boolean
    Private URL As String
    Public Folder As Outlook.MAPIFolder

    Public Sub New()
        InitializeComponent()
        ' This is decided once per form, and only the matching control is shown, so each later
        ' navigation branches on the same flag.
        SupportsWebview2 = GetSupportsWebView2()
        WebBrowser.Visible = Not SupportsWebview2
        WebViewer.Visible = SupportsWebview2

        If SupportsWebview2 Then WebViewer2.InitializeAsync(WebViewer, "Belrozo_DocExplorer")
    End Sub

    Public Sub ShowForm(docsubtype As Common.DocSubTypes)
        SucessLoggedIn = GetContext.Login(Nothing, True)
        If SucessLoggedIn Then
            Me.Activate()
            ' If login fails or no message IDs come back, nothing is loaded and the form stays as
            ' it was.
            Dim ItemIDs = EmailActions.SaveMessagesToItemArea(HostApplication)
            If ItemIDs.Count > 0 Then
                Dim queryString = ""
                queryString = "&type=" & docsubtype
                URL = GetBelrozoUrl() & "/App_Folder/Docs/FileScanner.aspx?userid=" & Helpers.UrlToken.GetEncryptUserID(GetContext.UserID) & "&lang=" & GetContext.LanguageKey & queryString & "&callbackExternal=2&WebView2=" & If(SupportsWebview2, "1", "0") & "&assocFileID=" & ItemIDs(0)
                If Folder IsNot Nothing Then URL = URL & "&OutlookFolder=0&OutlookStoreID=" & Folder.StoreID & "&OutlookFolderID=" & Folder.EntryID & "&OutlookFolderPath=" & Uri.EscapeDataString(Folder.FolderPath)
                ' Example: IDs a, b, c give assocFileID=a and assocFilesID=b,c, because the first
                ' ID is removed from the list before the join.
                If ItemIDs.Count > 1 Then
                    ItemIDs.RemoveAt(0)
                    URL = URL & "&assocFilesID=" & String.Join(",", ItemIDs)
                    If MsgBox(GetResource("Msg_One_Document_Per_Email"), vbYesNo, "Belrozo") = vbYes Then
                        URL = URL & "&OneEmailPerDocument=1"
                    End If
                End If
                If SupportsWebview2 Then
                    WebViewer2.WebNavigate(WebViewer, URL)
                    WebViewer2.AddHostObject(WebViewer, New NewDocExplorerExternalFunctions(HostApplication))
                Else
                    ' The object is set before Url, so the page's script can reach it from its
                    ' first load.
                    WebBrowser.ObjectForScripting = New NewDocExplorerExternalFunctions(HostApplication)
                    WebBrowser.Url = New Uri(URL)
                End If
            End If
        End If
    End Sub

    Private Sub NewDocExplorer_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        WebViewer.Size = Me.ClientSize
    End Sub

End Class
