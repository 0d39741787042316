' Logs in when the form is built, then shows a web-based contacts configuration page in either the
' WebView2 control or the older WebBrowser control, depending on whether WebView2 is supported.
' The Load handler builds the page URL with an encrypted user ID. For WebBrowser it navigates
' directly; for WebView2 it only starts initialization, and the InitializationCompleted handler
' then navigates. Closing is cancelled and the window is hidden instead, so the same instance can
' be shown again.
Imports System.ComponentModel
Public Class ImportContactsConfig

	Public SucessLoggedIn As Boolean
	Public Sub New()
		' This call is required by the designer.
		InitializeComponent()

		SucessLoggedIn = GetContext().Login()
		SupportsWebview2 = Services.GetSupportsWebView2()
		Me.WebBrowser.Visible = Not SupportsWebview2
		Me.WebViewer.Visible = SupportsWebview2
	End Sub
	Dim SupportsWebview2 As Boolean
	Dim URL As String
	Private Sub WebViewer_CoreWebView2InitializationCompleted(sender As Object, e As Microsoft.Web.WebView2.Core.CoreWebView2InitializationCompletedEventArgs) Handles WebViewer.CoreWebView2InitializationCompleted
		' URL is set in Load before WebView2 initialization starts, so it is available here; a
		' failed login or an empty URL closes the form instead of navigating.
		If Not SucessLoggedIn OrElse String.IsNullOrEmpty(URL) OrElse SupportsWebview2 = False Then
			Me.Close()
		Else
			WebViewer2.WebNavigate(WebViewer, URL)

		End If

	End Sub


	Private Sub ImportContactsConfig_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
		' Cancele a operação de fechamento
		e.Cancel = True

		' Em vez de fechar, oculte a janela
		Me.Hide()


	End Sub

	Private Async Sub ImportContactsConfig_Load(sender As Object, e As EventArgs) Handles Me.Load
		If Not SucessLoggedIn Then
			Me.Close()
			Exit Sub
		End If
		URL = Services.GetBelrozoUrl & "/App_Folder/Configuration/Contacts/SyncronizeConfig.aspx?userid=" & RaldaRia.Helpers.UrlToken.GetEncryptUserID(GetContext.UserID)
		If SupportsWebview2 Then
			Await WebViewer2.InitializeAsyncTask(WebViewer, "Belrozo_ImportContacts")
		Else
			WebBrowser.Url = New Uri(URL)
		End If

	End Sub

	Private Sub ImportContactsConfig_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
		WebViewer.Size = Me.ClientSize
	End Sub
End Class
