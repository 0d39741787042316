' Client for a SOAP user service: each operation has a blocking method, a pair of async overloads
' and a private completion handler. The blocking method hands Invoke the operation name and an
' argument array in parameter order, then casts the first result to the return type. The async
' overloads create a SendOrPostCallback on first use, start InvokeAsync with it, and the handler
' raises the matching Completed event when someone listens. The shadowed Url and
' UseDefaultCredentials share one flag, so a service on localhost gets the process credentials
' until the caller chooses otherwise or moves to a remote address.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace Users
    
    ''' <summary>
    ''' The binding name and namespace tie every operation's SOAP action below to the service
    ''' contract, and DebuggerStepThrough makes the debugger step over these members rather than
    ''' into them.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="UsersSoap", [Namespace]:="http://belrozo/belrozoservices/internal/")>  _
    Public Class Users
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each of these callbacks stays Nothing until the first async call of its operation, which
        ''' then stores it and reuses it for every later call on this instance.
        ''' </summary>
        Private GetUserIDOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUserTokenByAzureADObjectIDOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUserVarsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ListContactsToSyncOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ListTreeUsersOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ListSignaturesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ValidateLoginOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ListEmailFoldersOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once credentials count as chosen, either by a caller through the shadowed property
        ''' or by the constructor for a remote address; while False, the Url setter may turn default
        ''' credentials off again.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' The address comes from application settings and goes through the shadowed setter, so
            ' its credential rule runs here too.
            Me.Url = Global.RaldaRia.My.MySettings.Default.RaldaRia_Users_Users
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' Must follow the line above, because the shadowed UseDefaultCredentials setter
                ' has just set the flag to True; resetting it marks the credentials as automatic
                ' rather than chosen.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base Url so that changing the address can undo credentials that were
        ''' switched on only because the old address was local.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Every assignment here, even one that keeps the current value, counts as an explicit
        ''' choice and stops the Url setter from changing credentials later.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Each Completed event fires once for each finished async call of its operation, with the
        ''' call's results, error, cancel state and userState; with no handler attached the result
        ''' is dropped.
        ''' </summary>
        Public Event GetUserIDCompleted As GetUserIDCompletedEventHandler
        
        Public Event GetUserTokenByAzureADObjectIDCompleted As GetUserTokenByAzureADObjectIDCompletedEventHandler
        
        Public Event GetUserVarsCompleted As GetUserVarsCompletedEventHandler
        
        Public Event ListContactsToSyncCompleted As ListContactsToSyncCompletedEventHandler
        
        Public Event ListTreeUsersCompleted As ListTreeUsersCompletedEventHandler
        
        Public Event ListSignaturesCompleted As ListSignaturesCompletedEventHandler
        
        Public Event ValidateLoginCompleted As ValidateLoginCompletedEventHandler
        
        Public Event ListEmailFoldersCompleted As ListEmailFoldersCompletedEventHandler
        
        ''' <summary>
        ''' Blocks until the service answers; Invoke turns a SOAP fault or transport failure into an
        ''' exception, so a failed call never returns a value.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belrozo/belrozoservices/internal/GetUserID", RequestNamespace:="http://belrozo/belrozoservices/internal/", ResponseNamespace:="http://belrozo/belrozoservices/internal/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUserID(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String) As String
            ' The array must keep the order and count of the method's parameters, since Invoke
            ' maps them by position onto the request's elements.
            Dim results() As Object = Me.Invoke("GetUserID", New Object() {domain, UserName, Password, IP})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' The overload without userState passes Nothing, so its completion cannot be told apart
        ''' from other calls made the same way.
        ''' </summary>
        Public Overloads Sub GetUserIDAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String)
            Me.GetUserIDAsync(domain, UserName, Password, IP, Nothing)
        End Sub
        
        Public Overloads Sub GetUserIDAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal userState As Object)
            ' A race here between two threads at most builds two equal delegates, since both point
            ' at the same handler.
            If (Me.GetUserIDOperationCompleted Is Nothing) Then
                Me.GetUserIDOperationCompleted = AddressOf Me.OnGetUserIDOperationCompleted
            End If
            Me.InvokeAsync("GetUserID", New Object() {domain, UserName, Password, IP}, Me.GetUserIDOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' GetUserIDCompletedEvent is the hidden backing delegate of the GetUserIDCompleted event;
        ''' it is Nothing while no handler is attached, and the check skips building the event
        ''' arguments then.
        ''' </summary>
        Private Sub OnGetUserIDOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetUserIDCompletedEvent) Is Nothing) Then
                ' InvokeAsync always passes an InvokeCompletedEventArgs to this callback, so the
                ' cast holds for each call started through this class.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetUserIDCompleted(Me, New GetUserIDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same request pattern with a single argument; the answer is whatever string the service
        ''' returns for that object id, cast from the first result.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belrozo/belrozoservices/internal/GetUserTokenByAzureADObjectID", RequestNamespace:="http://belrozo/belrozoservices/internal/", ResponseNamespace:="http://belrozo/belrozoservices/internal/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUserTokenByAzureADObjectID(ByVal AzureADObjectID As String) As String
            Dim results() As Object = Me.Invoke("GetUserTokenByAzureADObjectID", New Object() {AzureADObjectID})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetUserTokenByAzureADObjectIDAsync(ByVal AzureADObjectID As String)
            Me.GetUserTokenByAzureADObjectIDAsync(AzureADObjectID, Nothing)
        End Sub
        
        Public Overloads Sub GetUserTokenByAzureADObjectIDAsync(ByVal AzureADObjectID As String, ByVal userState As Object)
            If (Me.GetUserTokenByAzureADObjectIDOperationCompleted Is Nothing) Then
                Me.GetUserTokenByAzureADObjectIDOperationCompleted = AddressOf Me.OnGetUserTokenByAzureADObjectIDOperationCompleted
            End If
            ' The userState given here comes back unchanged in the event arguments, letting a
            ' handler match the answer to its request.
            Me.InvokeAsync("GetUserTokenByAzureADObjectID", New Object() {AzureADObjectID}, Me.GetUserTokenByAzureADObjectIDOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetUserTokenByAzureADObjectIDOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetUserTokenByAzureADObjectIDCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetUserTokenByAzureADObjectIDCompleted(Me, New GetUserTokenByAzureADObjectIDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Six arguments in this order, including the Boolean LogAcess and the culture key; the
        ''' service's answer comes back as one string.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belrozo/belrozoservices/internal/GetUserVars", RequestNamespace:="http://belrozo/belrozoservices/internal/", ResponseNamespace:="http://belrozo/belrozoservices/internal/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUserVars(ByVal UserName As String, ByVal UserID As String, ByVal Password As String, ByVal IP As String, ByVal LogAcess As Boolean, ByVal CultureKey As String) As String
            Dim results() As Object = Me.Invoke("GetUserVars", New Object() {UserName, UserID, Password, IP, LogAcess, CultureKey})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetUserVarsAsync(ByVal UserName As String, ByVal UserID As String, ByVal Password As String, ByVal IP As String, ByVal LogAcess As Boolean, ByVal CultureKey As String)
            Me.GetUserVarsAsync(UserName, UserID, Password, IP, LogAcess, CultureKey, Nothing)
        End Sub
        
        Public Overloads Sub GetUserVarsAsync(ByVal UserName As String, ByVal UserID As String, ByVal Password As String, ByVal IP As String, ByVal LogAcess As Boolean, ByVal CultureKey As String, ByVal userState As Object)
            If (Me.GetUserVarsOperationCompleted Is Nothing) Then
                Me.GetUserVarsOperationCompleted = AddressOf Me.OnGetUserVarsOperationCompleted
            End If
            ' The Boolean travels in the argument array like the strings, and the serializer
            ' writes it by its declared parameter type.
            Me.InvokeAsync("GetUserVars", New Object() {UserName, UserID, Password, IP, LogAcess, CultureKey}, Me.GetUserVarsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetUserVarsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetUserVarsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetUserVarsCompleted(Me, New GetUserVarsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The answer deserializes into a DataSet, so its tables and columns are those the service
        ''' sends, with nothing checked on this side.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belrozo/belrozoservices/internal/ListContactsToSync", RequestNamespace:="http://belrozo/belrozoservices/internal/", ResponseNamespace:="http://belrozo/belrozoservices/internal/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ListContactsToSync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("ListContactsToSync", New Object() {domain, UserName, Password, IP})
            ' CType fails with an exception if the first result is not a DataSet; a null answer
            ' casts to Nothing and the caller must test for it.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub ListContactsToSyncAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String)
            Me.ListContactsToSyncAsync(domain, UserName, Password, IP, Nothing)
        End Sub
        
        Public Overloads Sub ListContactsToSyncAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal userState As Object)
            If (Me.ListContactsToSyncOperationCompleted Is Nothing) Then
                Me.ListContactsToSyncOperationCompleted = AddressOf Me.OnListContactsToSyncOperationCompleted
            End If
            Me.InvokeAsync("ListContactsToSync", New Object() {domain, UserName, Password, IP}, Me.ListContactsToSyncOperationCompleted, userState)
        End Sub
        
        Private Sub OnListContactsToSyncOperationCompleted(ByVal arg As Object)
            If (Not (Me.ListContactsToSyncCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ListContactsToSyncCompleted(Me, New ListContactsToSyncCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same four login arguments as ListContactsToSync, returning another DataSet cast from the
        ''' first result.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belrozo/belrozoservices/internal/ListTreeUsers", RequestNamespace:="http://belrozo/belrozoservices/internal/", ResponseNamespace:="http://belrozo/belrozoservices/internal/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ListTreeUsers(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("ListTreeUsers", New Object() {domain, UserName, Password, IP})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub ListTreeUsersAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String)
            Me.ListTreeUsersAsync(domain, UserName, Password, IP, Nothing)
        End Sub
        
        Public Overloads Sub ListTreeUsersAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal userState As Object)
            If (Me.ListTreeUsersOperationCompleted Is Nothing) Then
                Me.ListTreeUsersOperationCompleted = AddressOf Me.OnListTreeUsersOperationCompleted
            End If
            Me.InvokeAsync("ListTreeUsers", New Object() {domain, UserName, Password, IP}, Me.ListTreeUsersOperationCompleted, userState)
        End Sub
        
        Private Sub OnListTreeUsersOperationCompleted(ByVal arg As Object)
            If (Not (Me.ListTreeUsersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ListTreeUsersCompleted(Me, New ListTreeUsersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' SignatureID and RoleID follow the four login arguments; their meaning and accepted
        ''' values are decided by the service.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belrozo/belrozoservices/internal/ListSignatures", RequestNamespace:="http://belrozo/belrozoservices/internal/", ResponseNamespace:="http://belrozo/belrozoservices/internal/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ListSignatures(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal SignatureID As String, ByVal RoleID As String) As System.Data.DataSet
            ' Six positions, matched one for one with the parameters.
            Dim results() As Object = Me.Invoke("ListSignatures", New Object() {domain, UserName, Password, IP, SignatureID, RoleID})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub ListSignaturesAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal SignatureID As String, ByVal RoleID As String)
            Me.ListSignaturesAsync(domain, UserName, Password, IP, SignatureID, RoleID, Nothing)
        End Sub
        
        Public Overloads Sub ListSignaturesAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal SignatureID As String, ByVal RoleID As String, ByVal userState As Object)
            If (Me.ListSignaturesOperationCompleted Is Nothing) Then
                Me.ListSignaturesOperationCompleted = AddressOf Me.OnListSignaturesOperationCompleted
            End If
            Me.InvokeAsync("ListSignatures", New Object() {domain, UserName, Password, IP, SignatureID, RoleID}, Me.ListSignaturesOperationCompleted, userState)
        End Sub
        
        Private Sub OnListSignaturesOperationCompleted(ByVal arg As Object)
            If (Not (Me.ListSignaturesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ListSignaturesCompleted(Me, New ListSignaturesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The only operation here returning a number: the first result is cast to Integer, so a
        ''' missing value in the answer fails on the cast rather than returning zero.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belrozo/belrozoservices/internal/ValidateLogin", RequestNamespace:="http://belrozo/belrozoservices/internal/", ResponseNamespace:="http://belrozo/belrozoservices/internal/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ValidateLogin(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String) As Integer
            Dim results() As Object = Me.Invoke("ValidateLogin", New Object() {domain, UserName, Password, IP})
            ' Unlike the string and DataSet casts, Nothing converts to 0 under CType to Integer.
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub ValidateLoginAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String)
            Me.ValidateLoginAsync(domain, UserName, Password, IP, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same four arguments as the blocking call; the Integer reaches handlers through
        ''' ValidateLoginCompletedEventArgs.
        ''' </summary>
        Public Overloads Sub ValidateLoginAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal userState As Object)
            If (Me.ValidateLoginOperationCompleted Is Nothing) Then
                Me.ValidateLoginOperationCompleted = AddressOf Me.OnValidateLoginOperationCompleted
            End If
            Me.InvokeAsync("ValidateLogin", New Object() {domain, UserName, Password, IP}, Me.ValidateLoginOperationCompleted, userState)
        End Sub
        
        Private Sub OnValidateLoginOperationCompleted(ByVal arg As Object)
            If (Not (Me.ValidateLoginCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ValidateLoginCompleted(Me, New ValidateLoginCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns the folder list as a DataSet, cast from the first result like the other list
        ''' calls.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belrozo/belrozoservices/internal/ListEmailFolders", RequestNamespace:="http://belrozo/belrozoservices/internal/", ResponseNamespace:="http://belrozo/belrozoservices/internal/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ListEmailFolders(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("ListEmailFolders", New Object() {domain, UserName, Password, IP})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub ListEmailFoldersAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String)
            Me.ListEmailFoldersAsync(domain, UserName, Password, IP, Nothing)
        End Sub
        
        Public Overloads Sub ListEmailFoldersAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal userState As Object)
            If (Me.ListEmailFoldersOperationCompleted Is Nothing) Then
                Me.ListEmailFoldersOperationCompleted = AddressOf Me.OnListEmailFoldersOperationCompleted
            End If
            ' The callback field set just above is passed on each call, so every ListEmailFolders
            ' completion runs OnListEmailFoldersOperationCompleted.
            Me.InvokeAsync("ListEmailFolders", New Object() {domain, UserName, Password, IP}, Me.ListEmailFoldersOperationCompleted, userState)
        End Sub
        
        Private Sub OnListEmailFoldersOperationCompleted(ByVal arg As Object)
            If (Not (Me.ListEmailFoldersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ListEmailFoldersCompleted(Me, New ListEmailFoldersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Cancels the pending async call started with this same userState; its handler still runs,
        ''' with Cancelled set to True in the event arguments.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing or empty text ends here with False before any parsing; the comparison with
            ' String.Empty is by reference.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' New Uri throws UriFormatException for a relative or badly formed address, so such an
            ' address given to Url fails here, before the base property is changed.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
End Namespace
