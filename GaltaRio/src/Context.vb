Imports System.Linq
Imports Microsoft.Win32
Imports System.Web.Script.Serialization
Imports System.Net
Imports System
Imports System.Security.Principal
Imports System.Web.Services.Protocols

''' <summary>
''' Holds the signed-in user's session settings. Login takes the user name from the registry and
''' fills the fields from the JSON string returned by Services.GetUserVars.
''' </summary>
Public Class Context
	Private _Domain As String
	Private _Password As String
	Private _IP As String
	Private _UserID As Integer
	Private _UserName As String
	Private _DateFormat As String
	Private _DateTimeFormat As String
	Private _Name As String
	Private _LanguageKey As String

	Property Domain() As String
		Get
			Return _Domain
		End Get
		Set(ByVal value As String)
			_Domain = value
		End Set
	End Property
	Property Password() As String
		Get
			Return _Password
		End Get
		Set(ByVal value As String)
			_Password = value
		End Set
	End Property
	Property IP() As String
		Get
			Return _IP
		End Get
		Set(ByVal value As String)
			_IP = value
		End Set
	End Property
	Property UserID() As Integer
		Get
			Return _UserID
		End Get
		Set(ByVal value As Integer)
			_UserID = value
		End Set
	End Property
	Property UserName() As String
		Get
			Return _UserName
		End Get
		Set(ByVal value As String)
			_UserName = value
		End Set
	End Property
	Property DateFormat() As String
		Get
			Return _DateFormat
		End Get
		Set(ByVal value As String)
			_DateFormat = value
		End Set
	End Property
	Property DateTimeFormat() As String
		Get
			Return _DateTimeFormat
		End Get
		Set(ByVal value As String)
			_DateTimeFormat = value
		End Set
	End Property
	Property Name() As String
		Get
			Return _Name
		End Get
		Set(ByVal value As String)
			_Name = value
		End Set
	End Property
	Property LanguageKey() As String
		Get
			Return _LanguageKey
		End Get
		Set(ByVal value As String)
			_LanguageKey = value
		End Set
	End Property

	''' <summary>
	''' Returns false when the service reply is empty or carries an "Error" key, which is logged
	''' with the login name. Otherwise it copies the user fields and returns true. The timeout is
	''' passed straight through to the service call.
	''' </summary>
	Private Function LoadUserVars(ByVal loginName As String, ByVal loginPassword As String, Optional ByVal url As String = "", Optional ByVal timeout As Integer? = Nothing) As Boolean
		Dim serializer As New JavaScriptSerializer
		Dim json As String = Services.GetUserVars(loginName, "", loginPassword, "", True, "", timeout)

		If json <> "" Then

			' The reply must be a flat object of string values. Any key read below that is missing
			' throws KeyNotFoundException, and a non-numeric UserID makes CInt throw.
			Dim user As Dictionary(Of String, String) = serializer.Deserialize(Of Dictionary(Of String, String))(json)

			If user.ContainsKey("Error") Then
				BelroZoFunctions.ErrorLog(Nothing, "Context - Login - " & user("Error") & ". UserName =" & loginName)
				Return False
			Else

				_UserID = CInt(user("UserID"))
				_UserName = user("UserName")
				_DateFormat = user("DateFormat")
				_DateTimeFormat = user("DateTimeFormat")
				_Name = user("Name")
				' Keeps the value it was given. When called from Login, that is the fixed value
				' set there, not a typed password.
				_Password = loginPassword
				_LanguageKey = user("LanguageKey")
				' Takes the first address DNS lists for the local host name. This can be an IPv4
				' or an IPv6 address, depending on the order returned.
				_IP = Net.Dns.GetHostEntry(Dns.GetHostName()).AddressList(0).ToString
			End If

		Else
			Return False
		End If

		Return True

	End Function

	''' <summary>
	''' No credentials are requested from the user. The name comes from GetUserNameRegestry, and the
	''' password is a fixed value.
	''' </summary>
	Public Function Login(Optional ByVal timeout As Integer? = Nothing, Optional ByVal showconfig As Boolean = True) As Boolean

		Dim loginName As String = GetUserNameRegestry()
		Dim loginPassword As String = "§AD§"
		Return LoadUserVars(loginName, loginPassword, , timeout)

	End Function

	Public Shared Function GetUserNameWindows() As String
		Dim compUser As String
		Dim windowsUserName As String
		Dim UsernameStartPos As Integer

		compUser = WindowsIdentity.GetCurrent().Name
		UsernameStartPos = compUser.IndexOf("\")

		windowsUserName = ""
		If UsernameStartPos > 0 Then
			windowsUserName = compUser.Substring(UsernameStartPos + 1)
		End If

		Return windowsUserName
	End Function

	''' <summary>
	''' Makes sure a registry key exists and seeds its "username" value from the Windows account if
	''' absent, then returns that value. When the value cannot be read or is empty, it shows a
	''' message and returns an empty string.
	''' </summary>
	Public Function GetUserNameRegestry() As String
		Dim BelrozoUsername As String = ""
		Dim RegKey As RegistryKey = Nothing
		Dim exist As Boolean = False
		' Checks both key paths. Only when neither exists is the non-64 path created, so the
		' writable open below can succeed.
		Dim probe As RegistryKey = If(Registry.CurrentUser.OpenSubKey(My.Settings.KeyBelrozoDomain), Registry.CurrentUser.OpenSubKey(My.Settings.KeyBelrozoDomain64))
		If probe Is Nothing Then
			Registry.CurrentUser.CreateSubKey(My.Settings.KeyBelrozoDomain).Close()
		Else
			probe.Close()
		End If

		' Opened writable so the value can be seeded. The 64 path wins when both keys exist.
		RegKey = Registry.CurrentUser.OpenSubKey(My.Settings.KeyBelrozoDomain64, True)
		If RegKey Is Nothing Then
			RegKey = Registry.CurrentUser.OpenSubKey(My.Settings.KeyBelrozoDomain, True)
		End If

		If Not RegKey Is Nothing Then

			Dim valueNames() As String = RegKey.GetValueNames()
			exist = valueNames.Where(Function(kName) kName = "username").Any
			If Not RegKey Is Nothing AndAlso Not exist Then
				' Seeds only when the value is missing, so a stored name that differs from the
				' Windows login is preserved.
				RegKey.SetValue("username", GetUserNameWindows())
			End If
		End If

		' Read value from key if exist
		If Not RegKey Is Nothing AndAlso RegKey.GetValue("username") <> "" Then
			BelrozoUsername = CStr(RegKey.GetValue("username"))
		Else
			' An empty Windows name seeded above also ends up here. The empty result then reaches
			' LoadUserVars as the login name.
			MsgBox(Common.GetResource("Error_Reading_Registry_Key"))
		End If
		If RegKey IsNot Nothing Then RegKey.Close()

		Return BelrozoUsername
	End Function

End Class
