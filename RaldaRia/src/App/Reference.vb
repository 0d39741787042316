' Calls a SOAP web service operation that lists application variables, either blocking or through
' an event raised when an asynchronous call completes. The constructor reads the service URL from
' application settings. When that URL points at localhost on a port of 1024 or higher, the
' constructor turns on default Windows credentials and records that the caller did not choose
' them. The shadowed Url and UseDefaultCredentials properties share that flag, so moving to a
' non-local URL drops credentials the caller never asked for.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols

Namespace App
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="ApplicationSoap", [Namespace]:="http://belrozo/belrozoservices/internal/")>  _
    Public Class Application
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Cached callback delegate, created on the first asynchronous call and reused for later
        ''' ones.
        ''' </summary>
        Private ListAppVarsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Becomes true once a caller assigns UseDefaultCredentials, or when the starting URL is
        ''' not local. The Url setter then leaves credentials alone.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            Me.Url = Global.RaldaRia.My.MySettings.Default.RaldaRia_App_Application
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' A non-local starting URL counts as an explicit choice, so later Url changes
                ' never touch credentials.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Credentials are cleared only in one case: the old URL was local, the caller
                ' never chose credentials, and the new URL is not local. For example, moving from
                ' localhost:8080 to a remote host turns them off.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                ' Recording the choice stops a later Url change from overriding what the caller
                ' set.
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        Public Event ListAppVarsCompleted As ListAppVarsCompletedEventHandler
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belrozo/belrozoservices/internal/ListAppVars", RequestNamespace:="http://belrozo/belrozoservices/internal/", ResponseNamespace:="http://belrozo/belrozoservices/internal/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ListAppVars() As System.Data.DataSet
            ' The operation takes no parameters, so an empty argument array is sent. The first
            ' element of the results array holds the DataSet.
            Dim results() As Object = Me.Invoke("ListAppVars", New Object(-1) {})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub ListAppVarsAsync()
            Me.ListAppVarsAsync(Nothing)
        End Sub
        
        Public Overloads Sub ListAppVarsAsync(ByVal userState As Object)
            ' Creates the delegate lazily so that repeated calls do not allocate a new one each
            ' time.
            If (Me.ListAppVarsOperationCompleted Is Nothing) Then
                Me.ListAppVarsOperationCompleted = AddressOf Me.OnListAppVarsOperationCompleted
            End If
            ' The completion callback runs on the synchronization context captured by InvokeAsync,
            ' for example the UI thread in a forms application.
            Me.InvokeAsync("ListAppVars", New Object(-1) {}, Me.ListAppVarsOperationCompleted, userState)
        End Sub
        
        Private Sub OnListAppVarsOperationCompleted(ByVal arg As Object)
            ' ListAppVarsCompletedEvent is the implicit backing field of the event. When no
            ' handler is attached, the outcome is discarded.
            If (Not (Me.ListAppVarsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ListAppVarsCompleted(Me, New ListAppVarsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Cancels only the pending call started with the same userState object.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' A null or empty URL counts as non-local instead of reaching the Uri constructor,
            ' which would throw on it.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A relative or malformed URL makes this constructor throw UriFormatException, which
            ' propagates to the constructor or the Url setter that called this method.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' The host comparison ignores case, and only ports of 1024 or higher qualify. For
            ' example, localhost:8080 gives true, while localhost on default port 80 gives false.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ListAppVarsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw results array from the SOAP call. Element 0 is the DataSet.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' Throws when the call failed or was cancelled, so reading Result never returns a
                ' value from a failed call.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
End Namespace
