Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace Inbox
    
    ''' <summary>
    ''' Client for the Inbox SOAP service. Each operation has a blocking form and an event-based
    ''' Async form, and Windows credentials are used by default only for local endpoints.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="InboxSoap", [Namespace]:="http://belrozo/belrozoservices/internal/")>  _
    Public Class Inbox
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Callback passed to InvokeAsync for ListTasks. It stays Nothing until the first
        ''' ListTasksAsync call that takes a userState creates it, and that same instance then
        ''' serves every later call.
        ''' </summary>
        Private ListTasksOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion callback for ListInbox, created lazily on the first asynchronous call and
        ''' reused in the same way as the ListTasks one.
        ''' </summary>
        Private ListInboxOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion callback for RemoveCirc, created on first use by the RemoveCircAsync overload
        ''' that takes a userState.
        ''' </summary>
        Private RemoveCircOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion callback for ListUserFilters, created on first use and then reused.
        ''' </summary>
        Private ListUserFiltersOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion callback for UpdateFilterValueDetails, created on first use and then reused.
        ''' </summary>
        Private UpdateFilterValueDetailsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once the credential setting was chosen by a caller, or by the constructor for a
        ''' non-local endpoint. While False, moving to a non-local Url turns default credentials
        ''' off.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' The starting address comes from application settings, so the endpoint in use is whatever
        ''' configuration holds until a caller assigns Url.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' Assigns through the shadowed Url setter before the credential decision, so the check
            ' below sees the configured address.
            Me.Url = Global.RaldaRia.My.MySettings.Default.RaldaRia_inbox_Inbox
            ' A local endpoint gets the current Windows credentials by default. Any other endpoint
            ' is marked as already decided, so later Url changes leave the credentials alone.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' This goes through the shadowed property rather than MyBase, and that is why the
                ' flag must be cleared on the next line.
                Me.UseDefaultCredentials = true
                ' This must follow the line above. The UseDefaultCredentials setter sets the flag
                ' to True, and resetting it here records the choice as implicit so the Url setter
                ' may later revert it.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' Marking a non-local endpoint as decided means default credentials keep whatever
                ' value the base class starts with, and later Url changes never touch them.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows rather than overrides, so only calls made through an Inbox reference reach this
        ''' check. Code holding the object as a SoapHttpClientProtocol sets the base Url directly
        ''' and bypasses the credential logic.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                ' Reading has no side effects and simply returns the base address.
                Return MyBase.Url
            End Get
            Set
                ' The old address must be tested before it is overwritten below. Default
                ' credentials are dropped only when they were switched on implicitly for a local
                ' address and the new address is not local. A caller's explicit choice is never
                ' undone here.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' This writes to MyBase directly so the flag stays False. The setter only ever
                    ' clears credentials and never turns them back on. Trace: a localhost address
                    ' on port 8080 gives credentials on; moving to another host clears them;
                    ' moving back to localhost on port 8080 finds the old address not local, so
                    ' they stay off.
                    MyBase.UseDefaultCredentials = false
                End If
                ' Assigned only after the test, so the test compares the previous address with the
                ' incoming one.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadowed so that assignments can be recorded in the flag. An assignment made through a
        ''' base-typed reference changes the credentials without marking them as explicit.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                ' Any assignment, even of the current value, counts as explicit and stops the Url
                ' setter from changing credentials afterwards.
                MyBase.UseDefaultCredentials = value
                ' Once this is True, nothing in the class sets it back to False. Only the
                ' constructor's local branch ever clears it, and that happens before any caller
                ' can assign.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Raised only from OnListTasksOperationCompleted, and handlers are looked up when the
        ''' reply arrives. A handler attached after ListTasksAsync starts, but before completion,
        ''' still receives the result.
        ''' </summary>
        Public Event ListTasksCompleted As ListTasksCompletedEventHandler
        
        ''' <summary>
        ''' Raised from OnListInboxOperationCompleted, with handlers looked up at completion time.
        ''' </summary>
        Public Event ListInboxCompleted As ListInboxCompletedEventHandler
        
        ''' <summary>
        ''' Raised from OnRemoveCircOperationCompleted. Handlers read the integer reply through
        ''' RemoveCircCompletedEventArgs.Result.
        ''' </summary>
        Public Event RemoveCircCompleted As RemoveCircCompletedEventHandler
        
        ''' <summary>
        ''' Raised from OnListUserFiltersOperationCompleted, with handlers looked up at completion
        ''' time.
        ''' </summary>
        Public Event ListUserFiltersCompleted As ListUserFiltersCompletedEventHandler
        
        ''' <summary>
        ''' Raised from OnUpdateFilterValueDetailsOperationCompleted. Handlers read the integer
        ''' reply through Result.
        ''' </summary>
        Public Event UpdateFilterValueDetailsCompleted As UpdateFilterValueDetailsCompletedEventHandler
        
        ''' <summary>
        ''' The SOAP action and namespaces must match the server's contract exactly. With wrapped
        ''' literal style the parameter names become the XML element names, so renaming a parameter
        ''' changes the request on the wire.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belrozo/belrozoservices/internal/ListTasks", RequestNamespace:="http://belrozo/belrozoservices/internal/", ResponseNamespace:="http://belrozo/belrozoservices/internal/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ListTasks(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String) As System.Data.DataSet
            ' Invoke serializes the array by position, so its order must match this method's
            ' parameter list. The first four values are the login fields every operation takes,
            ' and the reply's return value arrives in results(0).
            Dim results() As Object = Me.Invoke("ListTasks", New Object() {domain, UserName, Password, IP})
            ' Invoke throws on a SOAP fault or a transport failure, so this line runs only after a
            ' reply was deserialized. The cast happens late-bound, because Option Strict is Off.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState, so handlers see Nothing in UserState and cannot tell
        ''' concurrent ListTasks calls apart by it.
        ''' </summary>
        Public Overloads Sub ListTasksAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String)
            Me.ListTasksAsync(domain, UserName, Password, IP, Nothing)
        End Sub
        
        ''' <summary>
        ''' The array here repeats the blocking method's order. A parameter added to ListTasks must
        ''' go into both arrays at the same position.
        ''' </summary>
        Public Overloads Sub ListTasksAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal userState As Object)
            ' The callback delegate is built once and reused by every later call.
            If (Me.ListTasksOperationCompleted Is Nothing) Then
                Me.ListTasksOperationCompleted = AddressOf Me.OnListTasksOperationCompleted
            End If
            ' userState is what CancelAsync matches against to cancel this particular call.
            Me.InvokeAsync("ListTasks", New Object() {domain, UserName, Password, IP}, Me.ListTasksOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs through the SendOrPostCallback, so handlers see it on the context where the call
        ''' started, which is the UI thread when started from a form. With no subscriber the result,
        ''' including any error, is discarded.
        ''' </summary>
        Private Sub OnListTasksOperationCompleted(ByVal arg As Object)
            ' ListTasksCompletedEvent is the hidden field Visual Basic creates for the
            ' ListTasksCompleted event. It is Nothing while no handler is attached, and in that
            ' case no event args are built at all.
            If (Not (Me.ListTasksCompletedEvent) Is Nothing) Then
                ' arg is the object InvokeAsync posts to the callback. Its Results, Error,
                ' Cancelled and UserState are copied unchanged into the typed args on the next
                ' line.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers run one after another inside RaiseEvent, on the context captured when
                ' the call started.
                RaiseEvent ListTasksCompleted(Me, New ListTasksCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Apart from CircSubTypeID and the three Boolean flags, every filter and paging value goes
        ''' over as a string, including Top, PageSize and PageNumber. Callers must format numbers
        ''' themselves.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belrozo/belrozoservices/internal/ListInbox", RequestNamespace:="http://belrozo/belrozoservices/internal/", ResponseNamespace:="http://belrozo/belrozoservices/internal/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ListInbox(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal CircSubTypeID As Integer, ByVal FilterType As String, ByVal FilterValue As String, ByVal FilterSubValue As String, ByVal HasReturn As String, ByVal Top As String, ByVal FilterStatus As String, ByVal FilterKeyword As String, ByVal CompanyID As String, ByVal SortOrder As String, ByVal SharedUsers As Boolean, ByVal FilterCircTo As String, ByVal FilterDate As String, ByVal SchedulerCircDate As String, ByVal DocCounterStart As String, ByVal DocCounterEnd As String, ByVal GroupByCirc As Boolean, ByVal IsSchedule As Boolean, ByVal PageSize As String, ByVal PageNumber As String) As System.Data.DataSet
            ' Values are matched to element names by position. Swapping two adjacent strings, such
            ' as FilterValue and FilterSubValue, still compiles but sends each value under the
            ' other's name.
            Dim results() As Object = Me.Invoke("ListInbox", New Object() {domain, UserName, Password, IP, CircSubTypeID, FilterType, FilterValue, FilterSubValue, HasReturn, Top, FilterStatus, FilterKeyword, CompanyID, SortOrder, SharedUsers, FilterCircTo, FilterDate, SchedulerCircDate, DocCounterStart, DocCounterEnd, GroupByCirc, IsSchedule, PageSize, PageNumber})
            ' Like ListTasks, this line is reached only on success, and results(0) is the
            ' deserialized DataSet.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards with a userState of Nothing, so completions of concurrent ListInbox calls carry
        ''' no identifying state.
        ''' </summary>
        Public Overloads Sub ListInboxAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal CircSubTypeID As Integer, ByVal FilterType As String, ByVal FilterValue As String, ByVal FilterSubValue As String, ByVal HasReturn As String, ByVal Top As String, ByVal FilterStatus As String, ByVal FilterKeyword As String, ByVal CompanyID As String, ByVal SortOrder As String, ByVal SharedUsers As Boolean, ByVal FilterCircTo As String, ByVal FilterDate As String, ByVal SchedulerCircDate As String, ByVal DocCounterStart As String, ByVal DocCounterEnd As String, ByVal GroupByCirc As Boolean, ByVal IsSchedule As Boolean, ByVal PageSize As String, ByVal PageNumber As String)
            Me.ListInboxAsync(domain, UserName, Password, IP, CircSubTypeID, FilterType, FilterValue, FilterSubValue, HasReturn, Top, FilterStatus, FilterKeyword, CompanyID, SortOrder, SharedUsers, FilterCircTo, FilterDate, SchedulerCircDate, DocCounterStart, DocCounterEnd, GroupByCirc, IsSchedule, PageSize, PageNumber, Nothing)
        End Sub
        
        ''' <summary>
        ''' The 24-element array below must stay in step with both this signature and the array in
        ''' the blocking ListInbox.
        ''' </summary>
        Public Overloads Sub ListInboxAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal CircSubTypeID As Integer, ByVal FilterType As String, ByVal FilterValue As String, ByVal FilterSubValue As String, ByVal HasReturn As String, ByVal Top As String, ByVal FilterStatus As String, ByVal FilterKeyword As String, ByVal CompanyID As String, ByVal SortOrder As String, ByVal SharedUsers As Boolean, ByVal FilterCircTo As String, ByVal FilterDate As String, ByVal SchedulerCircDate As String, ByVal DocCounterStart As String, ByVal DocCounterEnd As String, ByVal GroupByCirc As Boolean, ByVal IsSchedule As Boolean, ByVal PageSize As String, ByVal PageNumber As String, ByVal userState As Object)
            If (Me.ListInboxOperationCompleted Is Nothing) Then
                Me.ListInboxOperationCompleted = AddressOf Me.OnListInboxOperationCompleted
            End If
            Me.InvokeAsync("ListInbox", New Object() {domain, UserName, Password, IP, CircSubTypeID, FilterType, FilterValue, FilterSubValue, HasReturn, Top, FilterStatus, FilterKeyword, CompanyID, SortOrder, SharedUsers, FilterCircTo, FilterDate, SchedulerCircDate, DocCounterStart, DocCounterEnd, GroupByCirc, IsSchedule, PageSize, PageNumber}, Me.ListInboxOperationCompleted, userState)
        End Sub
        
        Private Sub OnListInboxOperationCompleted(ByVal arg As Object)
            ' Skips building the event args when nobody has subscribed to ListInboxCompleted.
            If (Not (Me.ListInboxCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState pass through unchanged. Any failure
                ' surfaces only when a handler reads Result.
                RaiseEvent ListInboxCompleted(Me, New ListInboxCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' RemoveCirc takes CircSubTypeID as a string, whereas ListInbox takes it as an Integer.
        ''' The method returns the server's integer result code.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belrozo/belrozoservices/internal/RemoveCirc", RequestNamespace:="http://belrozo/belrozoservices/internal/", ResponseNamespace:="http://belrozo/belrozoservices/internal/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RemoveCirc(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal CircSubTypeID As String, ByVal RelID As String, ByVal CircID As String) As Integer
            ' Seven values, with CircSubTypeID, RelID and CircID all sent as strings.
            Dim results() As Object = Me.Invoke("RemoveCirc", New Object() {domain, UserName, Password, IP, CircSubTypeID, RelID, CircID})
            ' The integer comes straight from the reply. Its meaning is defined by the server, and
            ' this client does not check it.
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub RemoveCircAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal CircSubTypeID As String, ByVal RelID As String, ByVal CircID As String)
            ' Forwards with a userState of Nothing.
            Me.RemoveCircAsync(domain, UserName, Password, IP, CircSubTypeID, RelID, CircID, Nothing)
        End Sub
        
        Public Overloads Sub RemoveCircAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal CircSubTypeID As String, ByVal RelID As String, ByVal CircID As String, ByVal userState As Object)
            ' The delegate is built once and then reused by every later RemoveCircAsync call.
            If (Me.RemoveCircOperationCompleted Is Nothing) Then
                Me.RemoveCircOperationCompleted = AddressOf Me.OnRemoveCircOperationCompleted
            End If
            Me.InvokeAsync("RemoveCirc", New Object() {domain, UserName, Password, IP, CircSubTypeID, RelID, CircID}, Me.RemoveCircOperationCompleted, userState)
        End Sub
        
        Private Sub OnRemoveCircOperationCompleted(ByVal arg As Object)
            ' Skips building the event args when no handler is attached to RemoveCircCompleted.
            If (Not (Me.RemoveCircCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RemoveCircCompleted(Me, New RemoveCircCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belrozo/belrozoservices/internal/ListUserFilters", RequestNamespace:="http://belrozo/belrozoservices/internal/", ResponseNamespace:="http://belrozo/belrozoservices/internal/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ListUserFilters(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal UserFilterID As Integer) As System.Data.DataSet
            ' Five values, with UserFilterID sent as an integer after the four login fields.
            Dim results() As Object = Me.Invoke("ListUserFilters", New Object() {domain, UserName, Password, IP, UserFilterID})
            ' Reached only when Invoke did not throw, and it casts the returned element to a
            ' DataSet.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub ListUserFiltersAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal UserFilterID As Integer)
            ' Forwards with a userState of Nothing.
            Me.ListUserFiltersAsync(domain, UserName, Password, IP, UserFilterID, Nothing)
        End Sub
        
        Public Overloads Sub ListUserFiltersAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal UserFilterID As Integer, ByVal userState As Object)
            ' The delegate is built once and then reused by every later ListUserFiltersAsync call.
            If (Me.ListUserFiltersOperationCompleted Is Nothing) Then
                Me.ListUserFiltersOperationCompleted = AddressOf Me.OnListUserFiltersOperationCompleted
            End If
            Me.InvokeAsync("ListUserFilters", New Object() {domain, UserName, Password, IP, UserFilterID}, Me.ListUserFiltersOperationCompleted, userState)
        End Sub
        
        Private Sub OnListUserFiltersOperationCompleted(ByVal arg As Object)
            ' Skips building the event args when no handler is attached to
            ' ListUserFiltersCompleted.
            If (Not (Me.ListUserFiltersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ListUserFiltersCompleted(Me, New ListUserFiltersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belrozo/belrozoservices/internal/UpdateFilterValueDetails", RequestNamespace:="http://belrozo/belrozoservices/internal/", ResponseNamespace:="http://belrozo/belrozoservices/internal/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateFilterValueDetails(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal UserFilterID As Integer, ByVal filterTypeID As Integer, ByVal newFilterValue As String, ByVal newFilterSubValue As String) As Integer
            ' Eight values in parameter order. UserFilterID and filterTypeID go as integers, and
            ' the new value and sub-value go as strings.
            Dim results() As Object = Me.Invoke("UpdateFilterValueDetails", New Object() {domain, UserName, Password, IP, UserFilterID, filterTypeID, newFilterValue, newFilterSubValue})
            ' Returns the server's integer reply unchanged.
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub UpdateFilterValueDetailsAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal UserFilterID As Integer, ByVal filterTypeID As Integer, ByVal newFilterValue As String, ByVal newFilterSubValue As String)
            ' Forwards with a userState of Nothing.
            Me.UpdateFilterValueDetailsAsync(domain, UserName, Password, IP, UserFilterID, filterTypeID, newFilterValue, newFilterSubValue, Nothing)
        End Sub
        
        Public Overloads Sub UpdateFilterValueDetailsAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal UserFilterID As Integer, ByVal filterTypeID As Integer, ByVal newFilterValue As String, ByVal newFilterSubValue As String, ByVal userState As Object)
            ' The delegate is built once and then reused by every later
            ' UpdateFilterValueDetailsAsync call.
            If (Me.UpdateFilterValueDetailsOperationCompleted Is Nothing) Then
                Me.UpdateFilterValueDetailsOperationCompleted = AddressOf Me.OnUpdateFilterValueDetailsOperationCompleted
            End If
            Me.InvokeAsync("UpdateFilterValueDetails", New Object() {domain, UserName, Password, IP, UserFilterID, filterTypeID, newFilterValue, newFilterSubValue}, Me.UpdateFilterValueDetailsOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateFilterValueDetailsOperationCompleted(ByVal arg As Object)
            ' Skips building the event args when no handler is attached to
            ' UpdateFilterValueDetailsCompleted.
            If (Not (Me.UpdateFilterValueDetailsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateFilterValueDetailsCompleted(Me, New UpdateFilterValueDetailsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards to the base method, which cancels only the pending call started with this
        ''' userState.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Shadowing changes nothing in behaviour. Calls through either an Inbox or a
            ' base-typed reference reach the same base method.
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                ' A missing address never counts as local, so the constructor and the Url setter
                ' can test an unset base Url without parsing it.
                Return false
            End If
            ' New Uri throws UriFormatException for a string that is not an absolute URI. A
            ' malformed configured address therefore makes the constructor throw, and a malformed
            ' new address makes the Url setter throw before anything is assigned.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Uri.Port reports the scheme's default port when none is written, such as 80 for http
            ' or 443 for https. Both are below 1024, so addresses without an explicit high port
            ' are never local.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' Carries the outcome of ListTasksAsync to ListTasksCompleted handlers, including error,
    ''' cancellation and userState.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ListTasksCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the array taken from the completed invocation. Only element 0 is ever read.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly creates these args, and the client does so when
        ''' ListTasks completes.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base class stores the three values and exposes them as Error, Cancelled and
            ' UserState.
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' RaiseExceptionIfNecessary throws when the call failed or was cancelled, so handlers
        ''' should check Error and Cancelled before reading Result.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' A failed or cancelled call has already thrown on the line above, so this cast
                ' runs only on success.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ListInboxCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the reply array from the completed invocation. Only element 0 is ever read.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly creates these args, and the client does so when
        ''' ListInbox completes.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' RaiseExceptionIfNecessary throws InvalidOperationException when Cancelled is
                ' True. When the call failed, it throws TargetInvocationException with Error as
                ' the inner exception.
                Me.RaiseExceptionIfNecessary
                ' Runs only after both checks above pass, and casts the stored element to a
                ' DataSet.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class RemoveCircCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the reply array. Element 0 is the server's integer result.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly creates these args, and the client does so when
        ''' RemoveCirc completes.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' The reply is converted to Integer only after the failure and cancellation checks have
        ''' passed.
        ''' </summary>
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' Casts the stored element to Integer, the same conversion the blocking RemoveCirc
                ' applies.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ListUserFiltersCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the reply array. Only element 0 is ever read.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly creates these args, and the client does so when
        ''' ListUserFilters completes.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' Throws InvalidOperationException when the call was cancelled. When it failed, it
                ' throws TargetInvocationException wrapping Error.
                Me.RaiseExceptionIfNecessary
                ' Reached only on success, and it casts the stored element to a DataSet.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class UpdateFilterValueDetailsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the reply array. Element 0 is the server's integer result.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly creates these args, and the client does so when
        ''' UpdateFilterValueDetails completes.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Integer
            Get
                ' Throws InvalidOperationException when the call was cancelled. When it failed, it
                ' throws TargetInvocationException wrapping Error.
                Me.RaiseExceptionIfNecessary
                ' Casts the stored element to Integer, the same conversion the blocking
                ' UpdateFilterValueDetails applies.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
End Namespace
