' A SOAP client proxy for one remote operation, ListProc, which returns a DataSet. The constructor
' reads the endpoint URL from application settings and turns on default credentials when that URL
' points at localhost on a high port. The Url and UseDefaultCredentials properties share a flag
' that records whether credentials were set explicitly, so moving away from a local endpoint drops
' only the credentials the proxy enabled on its own. Calls run synchronously through Invoke, or
' asynchronously through InvokeAsync, where completion reaches the ListProcCompleted event through
' a cached callback.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace Procs
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="ProcsSoap", [Namespace]:="http://tempuri.org/")>  _
    Public Class Procs
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Created on the first async call and reused afterwards, so every later call shares one
        ''' delegate.
        ''' </summary>
        Private ListProcOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' This is false only when the constructor enabled credentials for a local URL. Any
        ''' assignment through UseDefaultCredentials sets it to true.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            Me.Url = Global.RaldaRia.My.MySettings.Default.RaldaRia_Procs_Procs
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a non-local URL the flag is set to true, so later Url changes never alter
                ' the credentials.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' This tests the old MyBase.Url before it is overwritten, so the order of steps
                ' matters. For example, a proxy built for localhost:8080 and then pointed at a
                ' remote host loses its credentials. If the caller had set UseDefaultCredentials
                ' themselves, the credentials are kept.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' This writes to MyBase directly, so the explicit flag is not set to true.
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
                MyBase.UseDefaultCredentials = value
                ' Marks the choice as explicit, so later Url changes leave this value alone.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        Public Event ListProcCompleted As ListProcCompletedEventHandler
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ListProc", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ListProc(ByVal Domain As String, ByVal Username As String, ByVal Password As String, ByVal IP As String, ByVal ProcID As String, ByVal IncludeCompanyInfo As Boolean, ByVal IncludeDynamicFields As Boolean, ByVal IncludeBinaries As Boolean, ByVal IgnorePerms As Boolean, ByVal ListFull As Boolean, ByVal ListFilters As Boolean, ByVal ListResults As Boolean) As System.Data.DataSet
            ' The array is positional and must follow the service's parameter order. The return
            ' value comes back as the first element of results.
            Dim results() As Object = Me.Invoke("ListProc", New Object() {Domain, Username, Password, IP, ProcID, IncludeCompanyInfo, IncludeDynamicFields, IncludeBinaries, IgnorePerms, ListFull, ListFilters, ListResults})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub ListProcAsync(ByVal Domain As String, ByVal Username As String, ByVal Password As String, ByVal IP As String, ByVal ProcID As String, ByVal IncludeCompanyInfo As Boolean, ByVal IncludeDynamicFields As Boolean, ByVal IncludeBinaries As Boolean, ByVal IgnorePerms As Boolean, ByVal ListFull As Boolean, ByVal ListFilters As Boolean, ByVal ListResults As Boolean)
            Me.ListProcAsync(Domain, Username, Password, IP, ProcID, IncludeCompanyInfo, IncludeDynamicFields, IncludeBinaries, IgnorePerms, ListFull, ListFilters, ListResults, Nothing)
        End Sub
        
        Public Overloads Sub ListProcAsync(ByVal Domain As String, ByVal Username As String, ByVal Password As String, ByVal IP As String, ByVal ProcID As String, ByVal IncludeCompanyInfo As Boolean, ByVal IncludeDynamicFields As Boolean, ByVal IncludeBinaries As Boolean, ByVal IgnorePerms As Boolean, ByVal ListFull As Boolean, ByVal ListFilters As Boolean, ByVal ListResults As Boolean, ByVal userState As Object)
            If (Me.ListProcOperationCompleted Is Nothing) Then
                Me.ListProcOperationCompleted = AddressOf Me.OnListProcOperationCompleted
            End If
            Me.InvokeAsync("ListProc", New Object() {Domain, Username, Password, IP, ProcID, IncludeCompanyInfo, IncludeDynamicFields, IncludeBinaries, IgnorePerms, ListFull, ListFilters, ListResults}, Me.ListProcOperationCompleted, userState)
        End Sub
        
        Private Sub OnListProcOperationCompleted(ByVal arg As Object)
            ' ListProcCompletedEvent is the event's implicit backing field. When there are no
            ' subscribers, no event arguments are built.
            If (Not (Me.ListProcCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes through the results, the error, the cancelled flag and the caller's
                ' userState unchanged.
                RaiseEvent ListProcCompleted(Me, New ListProcCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The userState identifies which pending call to cancel, so it must match the value given
        ''' to ListProcAsync.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' A null URL returns false here, before any attempt to parse it.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' The Uri constructor throws when given a relative or malformed string.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' A localhost URL on a port below 1024, such as port 80, is not treated as local.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
End Namespace
