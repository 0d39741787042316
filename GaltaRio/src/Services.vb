Imports System
Imports System.Web.Services.Protocols
Imports System.Net
Imports Microsoft.Win32

Module Services

	''' <summary>
	''' Evaluated once, when the module is first used, and later read by ListDocs for the domain,
	''' user name, password and IP it sends.
	''' </summary>
	Private _clsContext As Context = GetContext()
	Const ClassName As String = "Office Plugins - Service"

	Private Property clsContext() As Context
		Get
			Return _clsContext
		End Get
		Set(ByVal value As Context)
			_clsContext = value
		End Set
	End Property

	''' <summary>
	''' Each overload points a proxy at its URL from settings, with the host placeholder resolved,
	''' and makes it send the current Windows credentials.
	''' </summary>
	Public Sub Configure(ByRef service As Docs.Docs)
		service.Url = getServiceAddress(My.Settings.Docs)
		service.UseDefaultCredentials = True
	End Sub

	Public Sub Configure(ByRef service As Users.Users)
		service.Url = getServiceAddress(My.Settings.Users)
		service.UseDefaultCredentials = True
	End Sub

	Public Sub Configure(ByRef service As App.Application)
		service.Url = getServiceAddress(My.Settings.Application)
		service.UseDefaultCredentials = True
	End Sub

	Public Function getServiceAddress(ByVal serviceUrl As String) As String
		' Sets the protocols process-wide on every call, so all later connections in the process
		' are affected, not just this proxy.
		ServicePointManager.SecurityProtocol = SecurityProtocolType.Ssl3 Or SecurityProtocolType.Tls Or SecurityProtocolType.Tls11 Or SecurityProtocolType.Tls12
		Return serviceUrl.Replace("http://domaintoreplace", GetBelrozoUrl)
	End Function

	''' <summary>
	''' Lookup order is the current-user 64-bit key, then the current-user 32-bit key, then the same
	''' two under the local machine; a current-user key with an empty value is dropped so the
	''' machine keys are tried.
	''' </summary>
	Public Function GetBelrozoUrl() As String
		Dim BelrozoURL As String = ""
		Dim RegKey As RegistryKey = Nothing
		If RegKey Is Nothing Then
			RegKey = Registry.CurrentUser.OpenSubKey(My.Settings.KeyBelrozoDomain64)
		End If
		If RegKey Is Nothing Then
			RegKey = Registry.CurrentUser.OpenSubKey(My.Settings.KeyBelrozoDomain)
		End If

		' In Visual Basic a missing value, Nothing, compares equal to "", so a key lacking the
		' value is discarded as well.
		If RegKey IsNot Nothing AndAlso RegKey.GetValue("belrozourl") = "" Then
			RegKey.Close()
			RegKey = Nothing
		End If

		If RegKey Is Nothing Then
			RegKey = Registry.LocalMachine.OpenSubKey(My.Settings.KeyBelrozoDomain64)
		End If

		If RegKey Is Nothing Then
			' If 64-bit subkey doesn't exist, try checking 32-bit
			RegKey = Registry.LocalMachine.OpenSubKey(My.Settings.KeyBelrozoDomain)
		End If

		' Read value from key if exist
		If Not RegKey Is Nothing AndAlso RegKey.GetValue("belrozourl") <> "" Then
			BelrozoURL = CStr(RegKey.GetValue("belrozourl"))
		Else
			' Failure shows a dialog and returns an empty string; because Configure calls this,
			' the dialog can appear once for each proxy configured.
			MsgBox(Common.GetResource("Error_Reading_Registry_Key"))
		End If
		' Closed on both the success and failure paths.
		If RegKey IsNot Nothing Then RegKey.Close()
		Return BelrozoURL
	End Function

	Public Function GetUserVars(ByVal UserName As String, ByVal UserID As String, ByVal Password As String, ByVal IP As String, ByVal LogAcess As Boolean, ByVal CultureKey As String, Optional ByVal timeout As Integer? = Nothing) As String

		GetUserVars = ""
		Try
			Dim MyService As New Users.Users
			Configure(MyService)
			' The timeout is taken in seconds and scaled to the milliseconds the proxy expects, so
			' 30 gives 30000.
			If timeout IsNot Nothing Then
				MyService.Timeout = timeout * 1000
			End If
			GetUserVars = MyService.GetUserVars(UserName, UserID, Password, IP, LogAcess, CultureKey)
		Catch ex As Exception
			' Errors are logged and swallowed, so the caller gets "" rather than an exception.
			ErrorLog(ex, ClassName & " - GetUserVars")
		End Try

	End Function

	Public Function ListAppVars() As DataSet
		Dim ds As New DataSet
		Try
			Dim serviceApp As New App.Application
			Configure(serviceApp)
			ds = serviceApp.ListAppVars()
			' A result rejected by DsValid is replaced with an empty DataSet, and any exception
			' returns the initial empty one.
			If Not DsValid(ds) Then
				ds = New DataSet
			End If
		Catch ex As SoapException
			ErrorLog(ex, ClassName & " - ListAppVars")
		Catch ex As Exception
			ErrorLog(ex, ClassName & " - ListAppVars")
		End Try
		Return ds
	End Function

	Public Function ListDocs(ByVal DocID As String, Optional ByVal IncludeCompanyInfo As Boolean = False, Optional ByVal IncludeSupportTypeInfo As Boolean = False, Optional ByVal IncludeDynamicFields As Boolean = False, Optional ByVal IncludeBinaries As Boolean = False, Optional ByVal IgnorePerms As Boolean = False, Optional ByVal ListFull As Boolean = False, Optional ByVal ListFilters As Boolean = False, Optional ByVal ListResults As Boolean = True) As DataSet
		Dim ds As New DataSet
		Try
			Dim serviceDoc As New Docs.Docs
			Configure(serviceDoc)
			' The context's credentials go in the call itself, alongside the Windows credentials
			' set by Configure.
			ds = serviceDoc.ListDoc(clsContext.Domain, clsContext.UserName, clsContext.Password, clsContext.IP, DocID, IncludeCompanyInfo, IncludeSupportTypeInfo, IncludeDynamicFields, IncludeBinaries, IgnorePerms, ListFull, ListFilters, ListResults)

			If Not DsValid(ds) Then
				ds = New DataSet
			End If
		Catch ex As SoapException
			ErrorLog(ex, ClassName & " - ListDocs")
		Catch ex As Exception
			ErrorLog(ex, ClassName & " - ListDocs")
		End Try
		Return ds
	End Function

End Module
