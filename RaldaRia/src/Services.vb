Imports System.Web.Services.Protocols
Imports System.ServiceModel
Imports System.Net
Imports Microsoft.Win32

Module Services

    Private Const ClassName As String = "Office Plugins - Service"
    ''' <summary>
    ''' The context is fetched once when the module is first used. Every call below sends the same
    ''' Domain, UserName, Password and IP until clsContext is replaced.
    ''' </summary>
    Private _clsContext As Context = GetContext()
    Private Property clsContext As Context
        Get
            Return _clsContext
        End Get
        Set(value As Context)
            _clsContext = value
        End Set
    End Property

    ''' <summary>
    ''' Add the location of the web service on the config file for user or machine
    ''' </summary>
    ''' <param name="service">Web Service Docs</param>
    ''' <remarks></remarks>
    Public Sub Configure(ByRef service As Docs.Docs)
        service.Url = getServiceAddress(My.Settings.Docs)
        ' The proxy sends the Windows credentials of the current user on top of the user data
        ' passed in each call.
        service.UseDefaultCredentials = True
    End Sub

    ''' <summary>
    ''' Add the location of the web service on the config file for user or machine
    ''' </summary>
    ''' <param name="service">Web Service File</param>
    ''' <remarks></remarks>
    Public Sub Configure(ByRef service As File.File)
        service.Url = getServiceAddress(My.Settings.File)
        service.UseDefaultCredentials = True
    End Sub

    ''' <summary>
    ''' Add the location of the web service on the config file for user or machine
    ''' </summary>
    ''' <param name="service">Web Service Users</param>
    ''' <remarks></remarks>
    Public Sub Configure(ByRef service As Users.Users)
        service.Url = getServiceAddress(My.Settings.Users)
        service.UseDefaultCredentials = True
    End Sub

    ''' <summary>
    ''' Add the location of the web service on the config file for user or machine
    ''' </summary>
    ''' <param name="service">Web Service Inbox</param>
    ''' <remarks></remarks>
    Public Sub Configure(ByRef service As Inbox.Inbox)
        service.Url = getServiceAddress(My.Settings.Inbox)
        service.UseDefaultCredentials = True
    End Sub

    ''' <summary>
    ''' Add the location of the web service on the config file for user or machine
    ''' </summary>
    ''' <param name="service">Web Service Application</param>
    ''' <remarks></remarks>
    Public Sub Configure(ByRef service As App.Application)
        service.Url = getServiceAddress(My.Settings.Application)
        service.UseDefaultCredentials = True
    End Sub

    ''' <summary>
    ''' Add the location of the web service on the config file for user or machine
    ''' </summary>
    ''' <param name="service">Web Service Procs</param>
    ''' <remarks></remarks>
    Public Sub Configure(ByRef service As Procs.Procs)
        service.Url = getServiceAddress(My.Settings.Procs)
        service.UseDefaultCredentials = True
    End Sub

    ''' <summary>
    ''' Add the location of the web service on the config file for user or machine
    ''' </summary>
    ''' <param name="service">Web Service Generic</param>
    ''' <remarks></remarks>
    Public Sub Configure(ByRef service As Generic.Generic)
        service.Url = getServiceAddress(My.Settings.Generic)
        service.UseDefaultCredentials = True
    End Sub

    ''' <summary>
    ''' Add the location of the web service on the config file for user or machine
    ''' </summary>
    ''' <param name="service">Web Service Attachments</param>
    ''' <remarks></remarks>
    Private Sub Configure(ByRef service As APIAttachments.AttachmentsClient)
        ' The client is first built from the named endpoint configuration, and only its address is
        ' replaced here. Binding and security still come from that configuration.
        service.Endpoint.Address = New EndpointAddress(getServiceAddress(My.Settings.APIAttachments))
    End Sub

    ''' <summary>
    ''' Add the location of the web service on the config file for user or machine
    ''' </summary>
    ''' <param name="service">Web Service Docs</param>
    ''' <remarks></remarks>
    Private Sub Configure(ByRef service As APIDocs.DocsClient)
        service.Endpoint.Address = New EndpointAddress(getServiceAddress(My.Settings.APIDocs))
    End Sub

    Public Function getServiceAddress(serviceUrl As String) As String

        'Activate TLS 1.2 
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12

        Return serviceUrl.Replace("http://domaintoreplace", GetBelrozoUrl)

    End Function

    ''' <summary>
    ''' Get belrozo url from registry key
    ''' </summary>
    ''' <returns>string belrozo url</returns>
    ''' <remarks></remarks>
    Public Function GetBelrozoUrl() As String
        Dim url As String = ""
        Dim key As RegistryKey = Nothing

        If (key Is Nothing) Then
            'Check current user register
            key = Registry.CurrentUser.OpenSubKey(My.Settings.KeyBelrozoDomain64)
        End If

        If (key Is Nothing) Then
            'Check current user register
            key = Registry.CurrentUser.OpenSubKey(My.Settings.KeyBelrozoDomain)
        End If

        ' A current-user key whose belrozourl is missing or empty is dropped so the machine keys
        ' are tried next. In this late-bound comparison a missing value (Nothing) equals "".
        If key IsNot Nothing AndAlso key.GetValue("belrozourl") = "" Then
            key.Close()
            key = Nothing
        End If

        ' If the current-user 64 key exists but is empty, the plain current-user key is never
        ' tried; lookup moves straight to LocalMachine.
        If (key Is Nothing) Then
            'Check on machine register if not on current user
            key = Registry.LocalMachine.OpenSubKey(My.Settings.KeyBelrozoDomain64)
        End If

        If (key Is Nothing) Then
            'Check on machine register if not on current user
            key = Registry.LocalMachine.OpenSubKey(My.Settings.KeyBelrozoDomain)
        End If

        ' A LocalMachine key is not checked for an empty value until here. When nothing usable is
        ' found, the user sees a message box and "" is returned. An empty result turns the
        ' placeholder into nothing, leaving only the path part of the service URL.
        If Not (key Is Nothing) AndAlso key.GetValue("belrozourl") <> "" Then
            url = key.GetValue("belrozourl")
        Else
            MsgBox(Common.GetResource("Error_Reading_Registry_Key"))
        End If
        If key IsNot Nothing Then key.Close()

        Return url
    End Function

    Public Function GetSupportsWebView2() As Boolean
        Dim key As RegistryKey = Nothing
        Dim supportswebview2 As String = ""

        If (key Is Nothing) Then
            'Check current user register
            key = Registry.CurrentUser.OpenSubKey(My.Settings.KeyBelrozoDomain64)
        End If

        If (key Is Nothing) Then
            'Check current user register
            key = Registry.CurrentUser.OpenSubKey(My.Settings.KeyBelrozoDomain)
        End If

        ' Same fallback order as GetBelrozoUrl, but it tests the supportswebview2 value instead of
        ' belrozourl.
        If key IsNot Nothing AndAlso key.GetValue("supportswebview2") = "" Then
            key.Close()
            key = Nothing
        End If

        If (key Is Nothing) Then
            'Check on machine register if not on current user
            key = Registry.LocalMachine.OpenSubKey(My.Settings.KeyBelrozoDomain64)
        End If

        If (key Is Nothing) Then
            'Check on machine register if not on current user
            key = Registry.LocalMachine.OpenSubKey(My.Settings.KeyBelrozoDomain)
        End If

        ' A machine key without the value yields False with no message. The message is shown only
        ' when no key exists at all.
        If Not (key Is Nothing) Then
            supportswebview2 = key.GetValue("supportswebview2")
        Else
            MsgBox(Common.GetResource("Error_Reading_Registry_Key"))
        End If
        If key IsNot Nothing Then key.Close()

        ' Only the exact string "1" means supported. Anything else, including a missing value,
        ' gives False.
        Return supportswebview2 = "1"
    End Function

    ''' <summary>
    ''' The returned name ("HTTPS" or "HTTP") selects the WCF endpoint configuration for the API
    ''' clients, so those names must exist in the client config. It calls GetBelrozoUrl again, with
    ''' the same registry read and possible message box.
    ''' </summary>
    Public Function GetApiEndPointName() As String
        Dim endpointName As String
        If GetBelrozoUrl.ToLower.StartsWith("https://") Then
            endpointName = "HTTPS"
        Else
            endpointName = "HTTP"
        End If

        Return endpointName
    End Function

    ''' <summary>
    ''' get user vars from the web service
    ''' </summary>
    ''' <returns>string of user vars</returns>
    ''' <remarks></remarks>
    Public Function GetUserVars(UserName As String, UserID As String, Password As String, IP As String, LogAcess As Boolean, CultureKey As String, Optional ByVal timeout As Integer? = Nothing) As String

        ' Any failure is logged and returns "".
        Dim retCmd As String = ""

        Try
            Dim clsWS As New Users.Users

            Configure(clsWS)

            If timeout IsNot Nothing Then
                ' The timeout argument is in seconds and the proxy expects milliseconds, so 30
                ' becomes 30000. Nothing keeps the proxy default.
                clsWS.Timeout = timeout * 1000
            End If

            retCmd = clsWS.GetUserVars(UserName, UserID, Password, IP, LogAcess, CultureKey)

        Catch ex As Exception

            ErrorLog(ex, ClassName & " - GetUserVars")

        End Try

        Return retCmd

    End Function

    ''' <summary>
    ''' get url from current user register, storing it there if missing
    ''' </summary>
    ''' <remarks></remarks>
    Public Function GetUrlRegestry() As String
        Dim url As String = ""
        Dim key As RegistryKey = Nothing
        Dim flagUrl As Boolean = False

        ' If neither current-user key exists, only the plain-name key is created. The 64 name is
        ' still preferred when both exist.
        Dim probe As RegistryKey = If(Registry.CurrentUser.OpenSubKey(My.Settings.KeyBelrozoDomain), Registry.CurrentUser.OpenSubKey(My.Settings.KeyBelrozoDomain64))
        If probe Is Nothing Then
            Registry.CurrentUser.CreateSubKey(My.Settings.KeyBelrozoDomain).Close()
        Else
            probe.Close()
        End If

        key = Registry.CurrentUser.OpenSubKey(My.Settings.KeyBelrozoDomain64, True)

        If key Is Nothing Then
            key = Registry.CurrentUser.OpenSubKey(My.Settings.KeyBelrozoDomain, True)
        End If

        If Not (key Is Nothing) Then
            Dim valueNames = key.GetValueNames()

            ' Seeding depends only on whether the value name exists. Once belrozourl has been
            ' written, even as "", it is never reseeded from GetBelrozoUrl.
            flagUrl = valueNames.Where(Function(kName) kName = "belrozourl").Any

            If Not (key Is Nothing) AndAlso Not flagUrl Then
                ' GetBelrozoUrl may return a LocalMachine value. That value is copied into the
                ' current-user key, so later lookups find it under the current user.
                key.SetValue("belrozourl", GetBelrozoUrl())
            End If
        End If

        If Not (key Is Nothing) AndAlso key.GetValue("belrozourl") <> "" Then
            url = key.GetValue("belrozourl")
        Else
            MsgBox(Common.GetResource("Error_Reading_Registry_Key"))
        End If
        If key IsNot Nothing Then key.Close()

        Return url

    End Function

    ''' <summary>
    ''' set url on user register
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetUrlRegestry(url As String)

        Dim key As RegistryKey = Nothing

        key = Registry.CurrentUser.OpenSubKey(My.Settings.KeyBelrozoDomain64, True)

        If key Is Nothing Then
            key = Registry.CurrentUser.OpenSubKey(My.Settings.KeyBelrozoDomain, True)
        End If

        ' If neither current-user key exists, nothing is written and no error is raised.
        If Not (key Is Nothing) Then
            key.SetValue("belrozourl", url)
            key.Close()
        End If

    End Sub

    ''' <summary>
    ''' get username from regystry
    ''' </summary>
    ''' <returns>string</returns>
    ''' <remarks></remarks>
    Public Function GetUserNameRegestry() As String

        Dim username As String = ""
        Dim key As RegistryKey = Nothing
        Dim flagUsername As Boolean = False

        Dim probe As RegistryKey = If(Registry.CurrentUser.OpenSubKey(My.Settings.KeyBelrozoDomain), Registry.CurrentUser.OpenSubKey(My.Settings.KeyBelrozoDomain64))
        If probe Is Nothing Then
            Registry.CurrentUser.CreateSubKey(My.Settings.KeyBelrozoDomain).Close()
        Else
            probe.Close()
        End If

        key = Registry.CurrentUser.OpenSubKey(My.Settings.KeyBelrozoDomain64, True)

        If key Is Nothing Then
            key = Registry.CurrentUser.OpenSubKey(My.Settings.KeyBelrozoDomain, True)
        End If

        If Not (key Is Nothing) Then
            Dim valueNames = key.GetValueNames()

            ' As with the URL, a username value that exists but is empty is kept. The error box is
            ' then shown on every call.
            flagUsername = valueNames.Where(Function(kName) kName = "username").Any

            If Not (key Is Nothing) AndAlso Not flagUsername Then
                ' The first call seeds the value with the Windows user name.
                key.SetValue("username", Context.GetUserNameWindows)
            End If
        End If

        If Not (key Is Nothing) AndAlso key.GetValue("username") <> "" Then
            username = key.GetValue("username")
        Else
            MsgBox(Common.GetResource("Error_Reading_Registry_Key"))
        End If
        If key IsNot Nothing Then key.Close()

        Return username

    End Function

    ''' <summary>
    ''' set username in regestry
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetUserNameRegestry(username As String)
        Dim key As RegistryKey = Nothing

        key = Registry.CurrentUser.OpenSubKey(My.Settings.KeyBelrozoDomain64, True)

        If key Is Nothing Then
            key = Registry.CurrentUser.OpenSubKey(My.Settings.KeyBelrozoDomain, True)
        End If

        ' Nothing is written when neither current-user key exists.
        If Not (key Is Nothing) Then
            key.SetValue("username", username)
            key.Close()
        End If

    End Sub

    ''' <summary>
    ''' Validate user login 
    ''' </summary>
    ''' <param name="Domain">Domain</param>
    ''' <param name="UserName">Username</param>
    ''' <param name="Password">Password</param>
    ''' <param name="IP">IP</param>
    ''' <returns>-1 on error, 0 if user and password matches</returns>
    ''' <remarks></remarks>
    Public Function ValidateLogin(Domain As String, UserName As String, Password As String, IP As String, URL As String) As Integer

        ' Any exception, including an unreachable server, returns -1 just like a rejected login.
        Dim retCmd As Integer = -1

        Try
            Dim clsWS As New Users.Users

            Configure(clsWS)

            ' A non-empty URL overrides the registry address for this call only; nothing is
            ' stored. Configure has already read the registry by this point, so its error box can
            ' still appear.
            If Not String.IsNullOrEmpty(URL) Then
                clsWS.Url = My.Settings.Users.Replace("http://domaintoreplace", URL)
            End If

            retCmd = clsWS.ValidateLogin(Domain, UserName, Password, IP)

        Catch webExLogin As WebException

            ErrorLog(webExLogin, ClassName & " - GetUserVars")

        Catch ex As Exception

            ErrorLog(ex, ClassName & " - GetUserVars")

        End Try

        Return retCmd

    End Function

    ''' <summary>
    ''' Return the main Domain values
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ListAppVars() As DataSet

        Dim retCmd As New DataSet

        Try
            Dim clsWS As New App.Application
            Configure(clsWS)
            retCmd = clsWS.ListAppVars

            ' On an exception, or when DsValid rejects the result, callers get an empty DataSet.
            If Not DsValid(retCmd) Then
                retCmd = New DataSet
            End If

        Catch SoapEx As SoapException

            ErrorLog(SoapEx, ClassName & " - ListAppVars")

        Catch ex As Exception

            ErrorLog(ex, ClassName & " - ListAppVars")

        End Try

        Return retCmd

    End Function

    Public Function ListContactsToSync() As DataSet
        ' There is no DsValid check here. The service result is returned as is, and only an
        ' exception yields the initial empty DataSet.
        Dim retCmd As New DataSet

        Try
            Dim clsWS As New Users.Users

            Configure(clsWS)
            retCmd = clsWS.ListContactsToSync(clsContext.Domain, clsContext.UserName, clsContext.Password, clsContext.IP)

        Catch ex As Exception

            ErrorLog(ex, ClassName & " - ListContactsToSync")

        End Try

        Return retCmd
    End Function

    Public Function ListEmailFolders() As DataSet
        Dim retCmd As New DataSet

        Try
            Dim clsWS As New Users.Users

            Configure(clsWS)
            retCmd = clsWS.ListEmailFolders(clsContext.Domain, clsContext.UserName, clsContext.Password, clsContext.IP)

        Catch ex As Exception

            ErrorLog(ex, ClassName & " - ListEmailFolders")

        End Try

        Return retCmd
    End Function

    Public Function ListTasks() As DataSet
        Dim retCmd As New DataSet

        Try
            Dim clsWS As New Inbox.Inbox

            Configure(clsWS)
            retCmd = clsWS.ListTasks(clsContext.Domain, clsContext.UserName, clsContext.Password, clsContext.IP)

        Catch ex As Exception

            ErrorLog(ex, ClassName & " - ListTasks")

        End Try

        Return retCmd
    End Function

    ''' <summary>
    ''' Save email file to temporary area
    ''' </summary>
    ''' <returns>0 on sucess -1 on error</returns>
    ''' <remarks></remarks>
    Public Function SaveOutlookFileToTemporaryArea(item As OutlookItem) As Integer

        Dim retCmd As Integer = -1

        Try
            ' The endpoint name must be resolved before Configure runs, because Configure
            ' overrides only the address of that endpoint.
            Dim clsWS As New APIAttachments.AttachmentsClient(GetApiEndPointName)

            Configure(clsWS)

            ' This API authenticates by user name only. The password in the context is not sent.
            Dim authData As New APIAttachments.Auth() With {.UserName = clsContext.UserName}

            ' The file is always sent with extension "msg", and single quotes are removed from
            ' both addresses. If FromAddress or ToAddress is Nothing, the call throws; the error
            ' is logged and -1 is returned.
            retCmd = clsWS.SaveOutlookFileToTemporaryArea(authData, New APIAttachments.OutlookItem() With {.FileName = item.FileName, .FileExtension = "msg", .File = item.File, .Subject = item.Subject,
                .SentDate = item.SentDate, .FromName = item.FromName, .FromAddress = item.FromAddress.Replace("'", ""), .ToName = item.ToName, .ToAddress = item.ToAddress.Replace("'", ""),
                .FromEmailDocID = item.FromEmailDocID, .EmailStoreID = item.EmailStoreID, .EmailFolderID = item.EmailFolderID, .EmailID = item.EmailID})
            clsWS.Close()

        Catch ex As Exception

            ErrorLog(ex, ClassName & " - SaveOutlookFileToTemporaryArea")

        End Try

        Return retCmd

    End Function

    ''' <summary>
    ''' Save email file to register area
    ''' </summary>
    ''' <returns>0 on sucess -1 on error</returns>
    ''' <remarks></remarks>
    Public Function SaveOutlookFileToRegisterArea(item As OutlookItem) As Integer

        Dim retCmd As Integer = -1

        Try
            Dim clsWS As New APIAttachments.AttachmentsClient(GetApiEndPointName)

            Configure(clsWS)

            Dim authData As New APIAttachments.Auth() With {.UserName = clsContext.UserName}

            ' Same mapping as SaveOutlookFileToTemporaryArea; only the target area differs.
            retCmd = clsWS.SaveOutlookFileToRegisterArea(authData, New APIAttachments.OutlookItem() With {.FileName = item.FileName, .FileExtension = "msg", .File = item.File, .Subject = item.Subject,
                .SentDate = item.SentDate, .FromName = item.FromName, .FromAddress = item.FromAddress.Replace("'", ""), .ToName = item.ToName, .ToAddress = item.ToAddress.Replace("'", ""),
                .FromEmailDocID = item.FromEmailDocID, .EmailStoreID = item.EmailStoreID, .EmailFolderID = item.EmailFolderID, .EmailID = item.EmailID})
            clsWS.Close()

        Catch ex As Exception

            ErrorLog(ex, ClassName & " - SaveOutlookFileToRegisterArea")

        End Try

        Return retCmd

    End Function

    ''' <summary>
    ''' Returns the server result, or -1 on validation failure or any exception.
    ''' </summary>
    Public Function RegisterEmailReply(MailDocID As String, EmailFileID As String, Optional ReplyDocID As Integer = 0, Optional ReplyMainFileID As Integer = 0, Optional CreateRegister As Boolean = False, Optional CheckIn As Boolean = False) As Integer

        Dim retCmd As Integer = -1

        ' At least one of CreateRegister or CheckIn must be set. Otherwise the call returns -1
        ' before contacting the server.
        If Not CreateRegister AndAlso Not CheckIn Then

            MsgBox(Common.GetResource("Msg_Error_Undefined_Operation"), , "Belrozo")
            Return -1

        End If

        Try
            Dim clsWS As New APIDocs.DocsClient(GetApiEndPointName)

            Configure(clsWS)

            Dim authData As New APIDocs.Auth() With {.UserName = clsContext.UserName}

            retCmd = clsWS.RegisterEmailReply(authData, MailDocID, EmailFileID, ReplyDocID, ReplyMainFileID, CreateRegister, CheckIn)
            clsWS.Close()

            ' When both flags are set, only the create-document message is shown. A positive
            ' result counts as success.
            If CreateRegister Then
                If retCmd > 0 Then
                    MsgBox(Common.GetResource("Msg_Sucess_Create_Document"), , "Belrozo")
                Else
                    MsgBox(Common.GetResource("Msg_Error_Create_Document"), , "Belrozo")
                End If
            ElseIf CheckIn Then
                If retCmd > 0 Then
                    MsgBox(Common.GetResource("Msg_Sucess_Create_Version"), , "Belrozo")
                Else
                    MsgBox(Common.GetResource("Msg_Error_Create_Version"), , "Belrozo")
                End If
            End If

        Catch faultEx As FaultException(Of APIDocs.APIException)

            ' Server faults are shown to the user and not logged. retCmd stays -1 because the call
            ' never returned.
            MsgBox(String.Format(Common.GetResource("Msg_Generic_Error"), faultEx.Detail.Description), , "Belrozo")

        Catch ex As Exception

            ErrorLog(ex, ClassName & " - SaveDocEmailReply")

        End Try

        Return retCmd

    End Function

    ''' <summary>
    ''' Get Doc record
    ''' </summary>
    ''' <param name="DocID">Doc id</param>
    ''' <param name="IncludeCompanyInfo">True to the query result to include company info</param>
    ''' <param name="IncludeSupportTypeInfo">True to the query result to include support type info</param>
    ''' <param name="IncludeDynamicFields">True to the query result to include dynamic fields</param>
    ''' <param name="IncludeBinaries">True to the query result to include base 64 file field</param>
    ''' <param name="IgnorePerms">True to ignore permission</param>
    ''' <param name="ListFull">True will include all fields, if false only the minimal</param>
    ''' <param name="ListFilters">Include options of the page (used by the app)</param>
    ''' <param name="ListResults">Include result records of the page (used by the app)</param>
    ''' <returns>Dataset</returns>
    ''' <remarks></remarks>
    Public Function ListDocs(DocID As String, Optional IncludeCompanyInfo As Boolean = False, Optional IncludeSupportTypeInfo As Boolean = False, Optional IncludeDynamicFields As Boolean = False, Optional IncludeBinaries As Boolean = False, Optional IgnorePerms As Boolean = False, Optional ListFull As Boolean = False, Optional ListFilters As Boolean = False, Optional ListResults As Boolean = True) As DataSet

        Dim retCmd As New DataSet

        Try
            Dim clsWS As New Docs.Docs

            Configure(clsWS)
            retCmd = clsWS.ListDoc(clsContext.Domain, clsContext.UserName, clsContext.Password, clsContext.IP, DocID, IncludeCompanyInfo, IncludeSupportTypeInfo, IncludeDynamicFields, IncludeBinaries, IgnorePerms, ListFull, ListFilters, ListResults)

            ' Same empty-DataSet rule as ListAppVars.
            If Not DsValid(retCmd) Then
                retCmd = New DataSet
            End If

        Catch SoapEx As SoapException

            ErrorLog(SoapEx, ClassName & " - ListDocs")

        Catch ex As Exception

            ErrorLog(ex, ClassName & " - ListDocs")

        End Try

        Return retCmd

    End Function

    ''' <summary>
    ''' Return the Docs association
    ''' </summary>
    ''' <param name="DocID">Doc ID</param>
    ''' <returns>Dataset with Doc associations</returns>
    ''' <remarks></remarks>
    Public Function ListDocAssociations(DocID As String, Optional IgnorePerms As Boolean = False) As DataSet

        Dim retCmd As New DataSet

        Try
            Dim clsWS As New Docs.Docs

            Configure(clsWS)
            retCmd = clsWS.ListDocAssociations(clsContext.Domain, clsContext.UserName, clsContext.Password, clsContext.IP, DocID, IgnorePerms)

            ' Same empty-DataSet rule as ListAppVars.
            If Not DsValid(retCmd) Then
                retCmd = New DataSet
            End If

        Catch SoapEx As SoapException

            ErrorLog(SoapEx, ClassName & " - ListDocs")

        Catch ex As Exception

            ErrorLog(ex, ClassName & " - ListDocs")

        End Try

        Return retCmd

    End Function

    ''' <summary>
    ''' Check In a Doc
    ''' </summary>
    ''' <param name="DocID">docID</param>
    ''' <param name="FileID">File ID</param>
    ''' <param name="FileName">File Name</param>
    ''' <param name="FileBin">File bin (byte array)</param>
    ''' <returns>0 if sucess -1 if error</returns>
    ''' <remarks></remarks>
    Public Function CheckIn(DocID As String, FileID As String, FileName As String, FileBin As Byte()) As Integer

        Dim retCmd As Integer = -1

        Try
            Dim clsWS As New Docs.Docs
            Configure(clsWS)

            retCmd = clsWS.CheckIn(clsContext.Domain, clsContext.UserName, clsContext.Password, clsContext.IP, DocID, FileID, FileName, FileBin)

        Catch ex As Exception

            ErrorLog(ex, ClassName & " - CheckIn")

        End Try

        Return retCmd

    End Function

    ''' <summary>
    ''' Check out a doc 
    ''' </summary>
    ''' <param name="FileID">File ID</param>
    ''' <returns>0 on sucess -1 on error</returns>
    ''' <remarks></remarks>
    Private Function CheckOut(FileID As String) As Integer

        Dim retCmd As Integer = -1

        Try
            Dim clsWS As New Docs.Docs

            Configure(clsWS)
            retCmd = clsWS.CheckOut(clsContext.Domain, clsContext.UserName, clsContext.Password, clsContext.IP, FileID)

        Catch ex As Exception

            ErrorLog(ex, ClassName & " - CheckIn")

        End Try

        Return retCmd

    End Function

    ''' <summary>
    ''' Check Out and then Check In a document
    ''' </summary>
    ''' <param name="DocID">Doc ID</param>
    ''' <param name="FileID">File ID</param>
    ''' <param name="FileName">File Name</param>
    ''' <param name="FileBin">File bin (byte array)</param>
    ''' <returns>0 on sucess -1 on error</returns>
    ''' <remarks></remarks>
    Public Function CheckOutCheckIn(DocID As String, FileID As String, FileName As String, FileBin As Byte()) As Integer

        Dim retCmd As Integer = -1

        Try
            ' CheckOut catches its own errors and returns -1, so this Try only guards the call
            ' chain itself.
            retCmd = CheckOut(FileID)

            ' Check-in runs only after a positive check-out result. Otherwise the check-out result
            ' is returned unchanged.
            If (retCmd > 0) Then
                retCmd = CheckIn(DocID, FileID, FileName, FileBin)
            End If

        Catch ex As Exception

            ErrorLog(ex, ClassName & " - CheckIn")

        End Try

        Return retCmd

    End Function

    ''' <summary>
    ''' Save file to register area
    ''' </summary>
    ''' <param name="DocFileID">Doc File ID</param>
    ''' <returns>0 on sucess -1 on error</returns>
    ''' <remarks></remarks>
    Public Function SaveFileToRegisterArea(DocFileID As String, FileName As String, FileBin As Byte()) As Integer

        Dim retCmd As Integer = -1

        Try
            Dim clsWS As New File.File
            Configure(clsWS)

            retCmd = clsWS.SaveFileToRegisterArea(clsContext.Domain, clsContext.UserName, clsContext.Password, clsContext.IP, DocFileID, FileName, FileBin)

        Catch ex As Exception

            ErrorLog(ex, ClassName & " - SaveFileToRegisterArea")

        End Try

        Return retCmd

    End Function

    ''' <summary>
    ''' Save attachment to register area
    ''' </summary>
    ''' <param name="DocID">Doc id</param>
    ''' <param name="FileID">File id</param>
    ''' <param name="FileBin">File bin (byte array)</param>
    ''' <param name="Name">File Title</param>
    ''' <param name="FileName">File Name</param>
    ''' <param name="Comments">Comments</param>
    ''' <returns>0 on sucess -1 on error</returns>
    ''' <remarks></remarks>
    Public Function SaveAttachment(DocID As String, FileID As String, FileBin As Byte(), Name As String, FileName As String,
                                   Optional Comments As String = "", Optional isMainFile As String = "0", Optional IsMajorVersion As String = "0") As Integer

        ' This method starts at 0 rather than -1, so any exception returns 0.
        Dim retCmd As Integer = 0

        Try
            Dim clsWS As New Docs.Docs

            Configure(clsWS)
            retCmd = clsWS.SaveAttach(clsContext.Domain, clsContext.UserName, clsContext.Password, clsContext.IP, DocID, FileID, FileBin, Name, FileName, Comments, isMainFile, IsMajorVersion)

        Catch SoapEx As SoapException

            ErrorLog(SoapEx, ClassName & " - SaveAttachment")

        Catch ex As Exception

            ErrorLog(ex, ClassName & " - SaveAttachment")

        End Try


        Return retCmd


    End Function

    ''' <summary>
    ''' Add send by e-mail status
    ''' </summary>
    ''' <param name="docID">Doc id</param>
    ''' <param name="docStatusInfo">Status info</param>
    ''' <returns>true if sucess false if error</returns>
    ''' <remarks></remarks>
    Public Function AddSendByEmailStatus(docID As String, docStatusInfo As String) As Integer

        Dim retCmd As Integer = -1

        Try
            Dim clsWS As New Docs.Docs

            Configure(clsWS)
            ' The empty strings are passed to the service as they stand.
            retCmd = clsWS.SaveStatus(clsContext.Domain, clsContext.UserName, clsContext.Password, clsContext.IP, "", docID, CInt(DocStatusTypes.SentByEmail), docStatusInfo, "", "")

        Catch ex As Exception

            ErrorLog(ex, ClassName & " - AddSendByEmailStatus")

        End Try

        Return retCmd

    End Function

    ''' <summary>
    ''' Update Doc Subject
    ''' </summary>
    ''' <param name="docID">doc id</param>
    ''' <param name="subject">Doc subject</param>
    ''' <returns>true if sucess false if error</returns>
    ''' <remarks></remarks>
    Public Function UpdateDocSubject(docID As Integer, subject As String) As Integer

        Dim retCmd As Integer = -1

        Try
            Dim clsWS As New Docs.Docs

            Configure(clsWS)
            retCmd = clsWS.UpdateDocSubject(clsContext.Domain, clsContext.UserName, clsContext.Password, clsContext.IP, docID, subject)

        Catch ex As Exception

            ErrorLog(ex, ClassName & " - UpdateDocSubject")

        End Try

        Return retCmd

    End Function

    ''' <summary>
    ''' Get Procs record
    ''' </summary>
    ''' <param name="ProcID">Proc id</param>
    ''' <param name="IncludeCompanyInfo">True to the query result to include company info</param>
    ''' <param name="IncludeSupportTypeInfo">True to the query result to include support type info</param>
    ''' <param name="IncludeDynamicFields">True to the query result to include dynamic fields</param>
    ''' <param name="IncludeBinaries">True to the query result to include base 64 file field</param>
    ''' <param name="IgnorePerms">True to ignore permission</param>
    ''' <param name="ListFull">True will include all fields, if false only the minimal</param>
    ''' <param name="ListFilters">Include options of the page (used by the app)</param>
    ''' <param name="ListResults">Include result records of the page (used by the app)</param>
    ''' <returns>Dataset</returns>
    ''' <remarks></remarks>
    Public Function ListProcs(ProcID As String, Optional IncludeCompanyInfo As Boolean = False, Optional IncludeSupportTypeInfo As Boolean = False, Optional IncludeDynamicFields As Boolean = False, Optional IncludeBinaries As Boolean = False, Optional IgnorePerms As Boolean = False, Optional ListFull As Boolean = False, Optional ListFilters As Boolean = False, Optional ListResults As Boolean = True) As DataSet

        Dim retCmd As New DataSet

        Try
            Dim clsWS As New Procs.Procs

            Configure(clsWS)
            retCmd = clsWS.ListProc(clsContext.Domain, clsContext.UserName, clsContext.Password, clsContext.IP, ProcID, IncludeCompanyInfo, IncludeDynamicFields, IncludeBinaries, IgnorePerms, ListFull, ListFilters, ListResults)

            ' Same empty-DataSet rule as ListAppVars.
            If Not DsValid(retCmd) Then
                retCmd = New DataSet
            End If

        Catch SoapEx As SoapException

            ErrorLog(SoapEx, ClassName & " - ListDocs")

        Catch ex As Exception

            ErrorLog(ex, ClassName & " - ListDocs")

        End Try

        Return retCmd

    End Function

End Module
