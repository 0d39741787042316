Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace users
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="UsersSoap", [Namespace]:="http://belrozo/belrozoservices/internal/")>  _
    Partial Public Class Users
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each of the five callback fields starts as Nothing and is filled on the first async call
        ''' of its operation, then reused for every later call of that operation on this proxy
        ''' instance.
        ''' </summary>
        Private GetUserIDOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUserVarsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ListContactsToSyncOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ListTreeUsersOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ListSignaturesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False means default credentials were switched on only because the endpoint was on
        ''' localhost, so the Url setter may switch them off again; True means Url changes leave
        ''' credentials alone.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Reads the endpoint from the GaltaRio_users_Users setting. For a localhost endpoint on
        ''' port 1024 or above, default credentials are switched on but flagged as implicit, so
        ''' moving Url off localhost later turns them back off. Any other endpoint is flagged
        ''' explicit, so later Url changes never touch credentials.
        ''' </summary>
        Public Sub New()
            ' The base protocol constructor runs first, so Url and UseDefaultCredentials below go
            ' through its state with its defaults already in place.
            MyBase.New
            ' This goes through the shadowed Url setter; it only changes credentials when the
            ' previous base Url was already a localhost one.
            Me.Url = My.MySettings.Default.GaltaRio_users_Users
            ' A localhost endpoint on port 8080 passes this test; the same host on the default
            ' HTTP port 80 fails it, since the port must be 1024 or above.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' The shadowed setter sets the explicit flag to True, so the next line has to come
                ' after it; swapping the two would leave the credentials marked explicit and never
                ' reset.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' UseDefaultCredentials itself is not assigned here, so it keeps the base class
                ' default; only the flag changes.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base Url so that changing the endpoint can also reset credentials that were
        ''' only set implicitly.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                ' Because these members shadow rather than override, code that sets Url through a
                ' variable typed as the base class reaches the base property directly and skips
                ' the credential reset below.
                Return MyBase.Url
            End Get
            Set
                ' MyBase.Url still holds the old endpoint here. Trace: implicit flag, old
                ' localhost port 8080, new remote host gives True and credentials go off; old
                ' localhost 8080, new localhost 9090 gives False and they stay on.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' This writes the base property, not Me.UseDefaultCredentials, so the flag
                    ' stays False. Moving back to a localhost endpoint later does not switch the
                    ' credentials on again, since nothing here sets them True.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The old value must be read before this assignment, so the comparison above
                ' cannot move below it.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Any assignment marks the value as explicit, even False or the value it already had, and
        ''' later Url changes then leave it untouched.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                ' Reads straight from the base, so a value set through a base-typed reference
                ' shows here too, though it did not set the flag.
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Once True, no path in this class sets the flag back to False.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Each completion event fires at most once per async call, and only if a handler is
        ''' attached when the callback runs.
        ''' </summary>
        Public Event GetUserIDCompleted As GetUserIDCompletedEventHandler
        
        Public Event GetUserVarsCompleted As GetUserVarsCompletedEventHandler
        
        Public Event ListContactsToSyncCompleted As ListContactsToSyncCompletedEventHandler
        
        Public Event ListTreeUsersCompleted As ListTreeUsersCompletedEventHandler
        
        Public Event ListSignaturesCompleted As ListSignaturesCompletedEventHandler
        
        ''' <summary>
        ''' With literal use and wrapped parameter style, the request is one element named after the
        ''' operation, holding each parameter as a child element by name. The action and namespaces
        ''' must match the service's contract exactly.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belrozo/belrozoservices/internal/GetUserID", RequestNamespace:="http://belrozo/belrozoservices/internal/", ResponseNamespace:="http://belrozo/belrozoservices/internal/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUserID(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String) As String
            ' Invoke maps these values to the service parameters by position, so the array must
            ' keep the order of this method's parameters. A SOAP fault is raised here as an
            ' exception, not returned.
            Dim results() As Object = Me.Invoke("GetUserID", New Object() {domain, UserName, Password, IP})
            ' The sole return value sits in slot 0; a null return from the service comes back as
            ' Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Calls made through this overload complete with Nothing as UserState, so their handlers
        ''' cannot tell one such call from another.
        ''' </summary>
        Public Overloads Sub GetUserIDAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String)
            Me.GetUserIDAsync(domain, UserName, Password, IP, Nothing)
        End Sub
        
        ''' <summary>
        ''' The completion callback is created on the first call and reused by every later call.
        ''' Give each call that runs at the same time its own userState; the same object tells
        ''' completions apart and is what CancelAsync takes.
        ''' </summary>
        Public Overloads Sub GetUserIDAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal userState As Object)
            If (Me.GetUserIDOperationCompleted Is Nothing) Then
                ' The delegate is bound to this instance, so completions are raised as this
                ' proxy's events.
                Me.GetUserIDOperationCompleted = AddressOf Me.OnGetUserIDOperationCompleted
            End If
            ' Returns at once; the value arrives only through GetUserIDCompleted, never through a
            ' return value.
            Me.InvokeAsync("GetUserID", New Object() {domain, UserName, Password, IP}, Me.GetUserIDOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The callback runs on the synchronization context captured when InvokeAsync was called,
        ''' such as the UI thread in Windows Forms. With no handler attached, the result is dropped,
        ''' and so is any error.
        ''' </summary>
        Private Sub OnGetUserIDOperationCompleted(ByVal arg As Object)
            ' GetUserIDCompletedEvent is the backing field Visual Basic creates for the event; it
            ' is Nothing while no handler is attached, so no event args are built.
            If (Not (Me.GetUserIDCompletedEvent) Is Nothing) Then
                ' The base class passes its InvokeCompletedEventArgs as a plain Object, so the
                ' cast is needed to reach Results, Error, Cancelled and UserState.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results may hold no usable value for a failed or cancelled call, but the Result
                ' property throws before it indexes the array in those cases.
                RaiseEvent GetUserIDCompleted(Me, New GetUserIDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same wrapped literal binding as GetUserID, with the GetUserVars action.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belrozo/belrozoservices/internal/GetUserVars", RequestNamespace:="http://belrozo/belrozoservices/internal/", ResponseNamespace:="http://belrozo/belrozoservices/internal/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUserVars(ByVal UserName As String, ByVal UserID As String, ByVal Password As String, ByVal IP As String, ByVal LogAcess As Boolean, ByVal CultureKey As String) As String
            ' Same call shape as GetUserID. The values must stay in the declared order, including
            ' the LogAcess flag and CultureKey.
            Dim results() As Object = Me.Invoke("GetUserVars", New Object() {UserName, UserID, Password, IP, LogAcess, CultureKey})
            ' The string is returned as the service sent it; no parsing happens here.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState, as the GetUserID overload does.
        ''' </summary>
        Public Overloads Sub GetUserVarsAsync(ByVal UserName As String, ByVal UserID As String, ByVal Password As String, ByVal IP As String, ByVal LogAcess As Boolean, ByVal CultureKey As String)
            Me.GetUserVarsAsync(UserName, UserID, Password, IP, LogAcess, CultureKey, Nothing)
        End Sub
        
        Public Overloads Sub GetUserVarsAsync(ByVal UserName As String, ByVal UserID As String, ByVal Password As String, ByVal IP As String, ByVal LogAcess As Boolean, ByVal CultureKey As String, ByVal userState As Object)
            ' Lazy creation as in GetUserIDAsync, with its own field, so each operation keeps its
            ' own callback.
            If (Me.GetUserVarsOperationCompleted Is Nothing) Then
                Me.GetUserVarsOperationCompleted = AddressOf Me.OnGetUserVarsOperationCompleted
            End If
            ' Same six values in the same order as the synchronous GetUserVars.
            Me.InvokeAsync("GetUserVars", New Object() {UserName, UserID, Password, IP, LogAcess, CultureKey}, Me.GetUserVarsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetUserVarsOperationCompleted(ByVal arg As Object)
            ' With no handler attached, the result and any error are dropped.
            If (Not (Me.GetUserVarsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' All four completion values are passed on unchanged to the typed args.
                RaiseEvent GetUserVarsCompleted(Me, New GetUserVarsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same binding pattern, with the ListContactsToSync action.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belrozo/belrozoservices/internal/ListContactsToSync", RequestNamespace:="http://belrozo/belrozoservices/internal/", ResponseNamespace:="http://belrozo/belrozoservices/internal/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ListContactsToSync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String) As System.Data.DataSet
            ' The four sign-in values go in the same order as in GetUserID.
            Dim results() As Object = Me.Invoke("ListContactsToSync", New Object() {domain, UserName, Password, IP})
            ' If the service returns no data set, this returns Nothing rather than throwing, so
            ' callers must check before reading tables.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub ListContactsToSyncAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String)
            Me.ListContactsToSyncAsync(domain, UserName, Password, IP, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same pattern as GetUserIDAsync: one shared callback, and a userState to tell concurrent
        ''' calls apart.
        ''' </summary>
        Public Overloads Sub ListContactsToSyncAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal userState As Object)
            If (Me.ListContactsToSyncOperationCompleted Is Nothing) Then
                Me.ListContactsToSyncOperationCompleted = AddressOf Me.OnListContactsToSyncOperationCompleted
            End If
            ' The data set reaches handlers through ListContactsToSyncCompletedEventArgs.Result.
            Me.InvokeAsync("ListContactsToSync", New Object() {domain, UserName, Password, IP}, Me.ListContactsToSyncOperationCompleted, userState)
        End Sub
        
        Private Sub OnListContactsToSyncOperationCompleted(ByVal arg As Object)
            ' As with the other callbacks, no handler means the completion is dropped.
            If (Not (Me.ListContactsToSyncCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args cast slot 0 to a DataSet only when Result is read.
                RaiseEvent ListContactsToSyncCompleted(Me, New ListContactsToSyncCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same binding pattern, with the ListTreeUsers action.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belrozo/belrozoservices/internal/ListTreeUsers", RequestNamespace:="http://belrozo/belrozoservices/internal/", ResponseNamespace:="http://belrozo/belrozoservices/internal/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ListTreeUsers(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String) As System.Data.DataSet
            ' Like ListContactsToSync, the result may be Nothing.
            Dim results() As Object = Me.Invoke("ListTreeUsers", New Object() {domain, UserName, Password, IP})
            ' A payload of another type makes this cast throw InvalidCastException.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub ListTreeUsersAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String)
            Me.ListTreeUsersAsync(domain, UserName, Password, IP, Nothing)
        End Sub
        
        Public Overloads Sub ListTreeUsersAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal userState As Object)
            ' This field is separate from the others, so callbacks for different operations never
            ' cross.
            If (Me.ListTreeUsersOperationCompleted Is Nothing) Then
                Me.ListTreeUsersOperationCompleted = AddressOf Me.OnListTreeUsersOperationCompleted
            End If
            ' Same four values and order as the synchronous ListTreeUsers.
            Me.InvokeAsync("ListTreeUsers", New Object() {domain, UserName, Password, IP}, Me.ListTreeUsersOperationCompleted, userState)
        End Sub
        
        Private Sub OnListTreeUsersOperationCompleted(ByVal arg As Object)
            ' Skipped when no handler is attached.
            If (Not (Me.ListTreeUsersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised on the context captured when ListTreeUsersAsync was called.
                RaiseEvent ListTreeUsersCompleted(Me, New ListTreeUsersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same binding pattern, with the ListSignatures action; it takes six parameters instead of
        ''' four.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belrozo/belrozoservices/internal/ListSignatures", RequestNamespace:="http://belrozo/belrozoservices/internal/", ResponseNamespace:="http://belrozo/belrozoservices/internal/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ListSignatures(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal SignatureID As String, ByVal RoleID As String) As System.Data.DataSet
            ' SignatureID and RoleID are sent after the four sign-in values, in this order.
            Dim results() As Object = Me.Invoke("ListSignatures", New Object() {domain, UserName, Password, IP, SignatureID, RoleID})
            ' May return Nothing, like the other list operations.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub ListSignaturesAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal SignatureID As String, ByVal RoleID As String)
            Me.ListSignaturesAsync(domain, UserName, Password, IP, SignatureID, RoleID, Nothing)
        End Sub
        
        Public Overloads Sub ListSignaturesAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal SignatureID As String, ByVal RoleID As String, ByVal userState As Object)
            If (Me.ListSignaturesOperationCompleted Is Nothing) Then
                ' Created once and reused, as for the other operations.
                Me.ListSignaturesOperationCompleted = AddressOf Me.OnListSignaturesOperationCompleted
            End If
            ' SignatureID and RoleID stay in the fifth and sixth places, as in the synchronous
            ' call.
            Me.InvokeAsync("ListSignatures", New Object() {domain, UserName, Password, IP, SignatureID, RoleID}, Me.ListSignaturesOperationCompleted, userState)
        End Sub
        
        Private Sub OnListSignaturesOperationCompleted(ByVal arg As Object)
            ' Skipped when no handler is attached.
            If (Not (Me.ListSignaturesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the completion on unchanged as ListSignaturesCompletedEventArgs.
                RaiseEvent ListSignaturesCompleted(Me, New ListSignaturesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' A cancelled call still completes through its callback, with Cancelled set, and reading
        ''' Result then throws.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Cancels only the pending call started with this same userState object; calls that
            ' already finished are not affected.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Decides whether the endpoint counts as local, and so whether credentials are set
        ''' implicitly and may later be reset.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                ' An unset or empty endpoint counts as not local, so the constructor marks the
                ' credentials explicit for it.
                Return false
            End If
            ' A relative or malformed URL makes this throw UriFormatException, so the constructor
            ' and the Url setter throw on such a value instead of returning false.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Only the host name is compared: "LOCALHOST" on port 1024 matches because the
            ' comparison ignores case, but a loopback IP address or port 1023 returns False.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            ' Every other host or port falls through to here.
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' Handler signature for GetUserIDCompleted. The sender is the Users proxy that made the call.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub GetUserIDCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserIDCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetUserIDCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Slot 0 holds the service's return value.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The base constructor keeps the error, the cancelled flag and the userState that callers
        ''' read from Error, Cancelled and UserState.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' RaiseExceptionIfNecessary throws first if the call failed (TargetInvocationException
        ''' wrapping the error) or was cancelled (InvalidOperationException). Check Error and
        ''' Cancelled before reading Result.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 0 is cast only after the check passes; a null string from the service reads
                ' as Nothing.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' The handler receives the proxy as sender and typed args whose Result is a String.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub GetUserVarsCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserVarsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetUserVarsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Slot 0 holds the service's string result.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The same array that InvokeCompletedEventArgs.Results held is stored here.
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                ' Throws if the call failed or was cancelled, so check Error and Cancelled first.
                Me.RaiseExceptionIfNecessary
                ' Returns the string as sent, or Nothing for a null result.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' The handler receives typed args whose Result is a DataSet.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub ListContactsToSyncCompletedEventHandler(ByVal sender As Object, ByVal e As ListContactsToSyncCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class ListContactsToSyncCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Slot 0 holds the returned data set.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Same rule as GetUserIDCompletedEventArgs.Result: a failed or cancelled call throws here,
        ''' and a null data set comes back as Nothing.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' Throws TargetInvocationException or InvalidOperationException, as
                ' GetUserIDCompletedEventArgs.Result does.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Signature for ListTreeUsersCompleted handlers.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub ListTreeUsersCompletedEventHandler(ByVal sender As Object, ByVal e As ListTreeUsersCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class ListTreeUsersCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Slot 0 holds the returned data set.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' A failed or cancelled call throws here, so read Error and Cancelled first.
                Me.RaiseExceptionIfNecessary
                ' Nothing when the service returned no data set.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Signature for ListSignaturesCompleted handlers.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub ListSignaturesCompletedEventHandler(ByVal sender As Object, ByVal e As ListSignaturesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class ListSignaturesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Slot 0 holds the returned data set.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' A failed or cancelled call throws here, before the array is touched.
                Me.RaiseExceptionIfNecessary
                ' Nothing when the service returned no data set; check it before reading tables.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
End Namespace
