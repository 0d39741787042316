Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace Docs
    
    ''' <summary>
    ''' Client proxy for the document service. Every operation sends domain, user name, password and
    ''' IP as ordinary body elements on each call, on top of whatever HTTP credentials the base
    ''' class sends. Each operation has a blocking form and an Async form that reports through a
    ''' matching Completed event.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="DocsSoap", [Namespace]:="http://belrozo/belrozoservices/internal/")>  _
    Public Class Docs
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion callbacks, one per operation, each filled in lazily by the matching Async
        ''' method.
        ''' </summary>
        Private CheckInOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The blocking operations never read these fields. Only the Async overloads and the
        ''' matching On...OperationCompleted methods use them. ListDocAssociations has no field here
        ''' because it has no Async form.
        ''' </summary>
        Private CheckOutOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveNewAttachOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveAttachOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ListBinaryOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDocNumberOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ListDocOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SearchOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ListGroupBoxesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveExpedientProfAttachmetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveStatusOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GenerateCounterOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveDocsPreRegisterInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ListDocsStatusTypesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ListDocsTypesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateDocSubjectOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ListDigitalSignedFilesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only while default credentials are under this class's automatic control. Any
        ''' assignment through UseDefaultCredentials, or starting with a non-local Url, sets it
        ''' True, and nothing here sets it back to False afterwards.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            ' The base constructor runs first, so the shadowed Url setter below reads the base
            ' class's initial Url and UseDefaultCredentials when it runs for the first time.
            MyBase.New
            ' This assignment goes through the shadowed Url setter below. The endpoint comes from
            ' application settings, so pointing the add-in at another server is a settings change.
            Me.Url = Global.GaltaRio.My.MySettings.Default.GaltaRio_Docs_Docs
            ' This test decides who owns the credential setting. For a local endpoint this class
            ' manages it; otherwise it belongs to the caller from the start.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' For a local endpoint the current user's default credentials are switched on
                ' automatically. This is the only place they are switched on without the caller
                ' asking.
                Me.UseDefaultCredentials = true
                ' This reset must come after the assignment above, because the shadowed
                ' UseDefaultCredentials setter marks the flag as explicit. If the two lines were
                ' swapped, the flag would stay True and a later move to a non-local Url would keep
                ' sending default credentials.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' Setting the flag here means the Url setter never touches UseDefaultCredentials
                ' on an instance that started with a non-local endpoint.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows, not Overrides: the credential logic runs only when Url is set through a
        ''' reference typed as Docs. Setting it through a SoapHttpClientProtocol reference goes
        ''' straight to the base property and skips that logic.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                ' This reads the base value directly. It therefore shows the value written by the
                ' shadowed setter and the value written through a reference typed as the base
                ' class alike.
                Return MyBase.Url
            End Get
            Set
                ' The old Url is tested before it is overwritten. Credentials are dropped only
                ' when leaving a local endpoint for a non-local one, and only if the caller never
                ' set UseDefaultCredentials. Example: moving from localhost on port 8080 to a
                ' remote host turns them off. Moving from one remote host to another, or any move
                ' after an explicit assignment, leaves them as they are.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' This writes to the base property, not the shadowed one, so the flag stays
                    ' False. Moving back to a local Url later does not switch default credentials
                    ' on again; only the constructor does that.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The new value is parsed only when the first two conditions hold. Otherwise a
                ' string that is not an absolute URI is stored here without being parsed. When it
                ' is parsed and the Uri constructor throws, this line is not reached and the old
                ' Url stays in place.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Any assignment marks the setting as explicit, even one that repeats the value already in
        ''' effect. After that the Url setter no longer changes it.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                ' This also reports the False that the Url setter writes through MyBase, even
                ' though that write leaves useDefaultCredentialsSetExplicitly unchanged.
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                ' Assigning through MyBase rather than Me keeps this setter from calling itself.
                MyBase.UseDefaultCredentials = value
                ' The base property is assigned before the flag is set. The constructor relies on
                ' this order when it clears the flag right after its own assignment.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Each event is raised only from its matching On...OperationCompleted method, so only
        ''' calls started through an Async overload raise it. The blocking forms return their result
        ''' directly and raise no event.
        ''' </summary>
        Public Event CheckInCompleted As CheckInCompletedEventHandler
        
        Public Event CheckOutCompleted As CheckOutCompletedEventHandler
        
        Public Event SaveNewAttachCompleted As SaveNewAttachCompletedEventHandler
        
        Public Event SaveAttachCompleted As SaveAttachCompletedEventHandler
        
        Public Event ListBinaryCompleted As ListBinaryCompletedEventHandler
        
        Public Event GetDocNumberCompleted As GetDocNumberCompletedEventHandler
        
        Public Event ListDocCompleted As ListDocCompletedEventHandler
        
        Public Event SearchCompleted As SearchCompletedEventHandler
        
        Public Event ListGroupBoxesCompleted As ListGroupBoxesCompletedEventHandler
        
        Public Event SaveExpedientProfAttachmetCompleted As SaveExpedientProfAttachmetCompletedEventHandler
        
        Public Event SaveStatusCompleted As SaveStatusCompletedEventHandler
        
        Public Event GenerateCounterCompleted As GenerateCounterCompletedEventHandler
        
        Public Event SaveDocsPreRegisterInfoCompleted As SaveDocsPreRegisterInfoCompletedEventHandler
        
        Public Event ListDocsStatusTypesCompleted As ListDocsStatusTypesCompletedEventHandler
        
        Public Event ListDocsTypesCompleted As ListDocsTypesCompletedEventHandler
        
        Public Event UpdateDocSubjectCompleted As UpdateDocSubjectCompletedEventHandler
        
        ''' <summary>
        ''' The event field is read only when the completion callback runs. A handler attached while
        ''' a call is still pending therefore receives that call's outcome.
        ''' </summary>
        Public Event ListDigitalSignedFilesCompleted As ListDigitalSignedFilesCompletedEventHandler
        
        ''' <summary>
        ''' Document/literal, wrapped style: parameter names become the XML element names of the
        ''' request, and the action string must match the one the service expects. Renaming a
        ''' parameter or changing the action therefore changes the message the server receives.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belrozo/belrozoservices/internal/CheckIn", RequestNamespace:="http://belrozo/belrozoservices/internal/", ResponseNamespace:="http://belrozo/belrozoservices/internal/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckIn(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal DocID As String, ByVal FileID As String, ByVal FileName As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal FileBin() As Byte) As Integer
            ' The string must equal this method's name, because Invoke looks the method up by that
            ' name. The array must list the arguments in the same order as the parameters, since
            ' they are matched by position. The first element of the reply is the return value.
            Dim results() As Object = Me.Invoke("CheckIn", New Object() {domain, UserName, Password, IP, DocID, FileID, FileName, FileBin})
            ' With Option Strict Off the reply element is converted to Integer here. The client
            ' assigns no meaning to particular return values.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' This passes Nothing as userState. Completion handlers then see Nothing in UserState and
        ''' cannot tell concurrent CheckIn calls apart by it.
        ''' </summary>
        Public Overloads Sub CheckInAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal DocID As String, ByVal FileID As String, ByVal FileName As String, ByVal FileBin() As Byte)
            Me.CheckInAsync(domain, UserName, Password, IP, DocID, FileID, FileName, FileBin, Nothing)
        End Sub
        
        Public Overloads Sub CheckInAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal DocID As String, ByVal FileID As String, ByVal FileName As String, ByVal FileBin() As Byte, ByVal userState As Object)
            ' The callback delegate is created on first use and reused for every later
            ' asynchronous CheckIn on this instance.
            If (Me.CheckInOperationCompleted Is Nothing) Then
                Me.CheckInOperationCompleted = AddressOf Me.OnCheckInOperationCompleted
            End If
            ' A non-Nothing userState must differ from that of every call still pending on this
            ' instance, or InvokeAsync throws ArgumentException. The same userState is the key
            ' CancelAsync uses to find the call.
            Me.InvokeAsync("CheckIn", New Object() {domain, UserName, Password, IP, DocID, FileID, FileName, FileBin}, Me.CheckInOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' This runs through the SendOrPostCallback on the synchronization context that was current
        ''' when CheckInAsync was called. When started from a UI thread, the handler therefore runs
        ''' on that thread. With no handler attached, the outcome is discarded without notice,
        ''' including any error. The other completion methods below follow the same pattern.
        ''' </summary>
        Private Sub OnCheckInOperationCompleted(ByVal arg As Object)
            ' CheckInCompletedEvent is the hidden field VB declares for the CheckInCompleted
            ' event. It is Nothing while no handler is attached.
            If (Not (Me.CheckInCompletedEvent) Is Nothing) Then
                ' The base class passes this callback the InvokeCompletedEventArgs it built for
                ' the call, so this cast matches the object it receives.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are passed on unchanged. Handlers should
                ' check Error and Cancelled before reading the result.
                RaiseEvent CheckInCompleted(Me, New CheckInCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' CheckOut sends only the credentials and a FileID. Unlike CheckIn, it carries no DocID,
        ''' file name or file content.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belrozo/belrozoservices/internal/CheckOut", RequestNamespace:="http://belrozo/belrozoservices/internal/", ResponseNamespace:="http://belrozo/belrozoservices/internal/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckOut(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal FileID As String) As Integer
            ' results(0) is converted to Integer as in CheckIn. With Option Strict Off, a reply of
            ' Nothing converts to 0.
            Dim results() As Object = Me.Invoke("CheckOut", New Object() {domain, UserName, Password, IP, FileID})
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub CheckOutAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal FileID As String)
            Me.CheckOutAsync(domain, UserName, Password, IP, FileID, Nothing)
        End Sub
        
        Public Overloads Sub CheckOutAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal FileID As String, ByVal userState As Object)
            ' The test and the assignment are not locked. Two threads starting CheckOutAsync
            ' together may each create a delegate; either works, since both point at the same
            ' method on this instance.
            If (Me.CheckOutOperationCompleted Is Nothing) Then
                Me.CheckOutOperationCompleted = AddressOf Me.OnCheckOutOperationCompleted
            End If
            ' InvokeAsync looks up "CheckOut" among the blocking methods, so the attributes and
            ' parameter list of CheckOut also shape this asynchronous message. The array must list
            ' the same five values in the same order as that method's parameters.
            Me.InvokeAsync("CheckOut", New Object() {domain, UserName, Password, IP, FileID}, Me.CheckOutOperationCompleted, userState)
        End Sub
        
        Private Sub OnCheckOutOperationCompleted(ByVal arg As Object)
            If (Not (Me.CheckOutCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckOutCompleted(Me, New CheckOutCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' No FileID is sent, unlike SaveAttach. FileBin goes into the request as base64 text,
        ''' which takes four characters for every three bytes: a 3,000,000-byte file becomes a
        ''' 4,000,000-character element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belrozo/belrozoservices/internal/SaveNewAttach", RequestNamespace:="http://belrozo/belrozoservices/internal/", ResponseNamespace:="http://belrozo/belrozoservices/internal/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveNewAttach(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal DocID As String, ByVal FileName As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal FileBin() As Byte) As Integer
            Dim results() As Object = Me.Invoke("SaveNewAttach", New Object() {domain, UserName, Password, IP, DocID, FileName, FileBin})
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub SaveNewAttachAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal DocID As String, ByVal FileName As String, ByVal FileBin() As Byte)
            Me.SaveNewAttachAsync(domain, UserName, Password, IP, DocID, FileName, FileBin, Nothing)
        End Sub
        
        Public Overloads Sub SaveNewAttachAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal DocID As String, ByVal FileName As String, ByVal FileBin() As Byte, ByVal userState As Object)
            If (Me.SaveNewAttachOperationCompleted Is Nothing) Then
                Me.SaveNewAttachOperationCompleted = AddressOf Me.OnSaveNewAttachOperationCompleted
            End If
            Me.InvokeAsync("SaveNewAttach", New Object() {domain, UserName, Password, IP, DocID, FileName, FileBin}, Me.SaveNewAttachOperationCompleted, userState)
        End Sub
        
        Private Sub OnSaveNewAttachOperationCompleted(ByVal arg As Object)
            If (Not (Me.SaveNewAttachCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SaveNewAttachCompleted(Me, New SaveNewAttachCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' isMainFile and IsMajorVersion are typed as String, not Boolean. Whatever text the caller
        ''' passes reaches the server unchanged.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belrozo/belrozoservices/internal/SaveAttach", RequestNamespace:="http://belrozo/belrozoservices/internal/", ResponseNamespace:="http://belrozo/belrozoservices/internal/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveAttach(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal DocID As String, ByVal FileID As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal FileBin() As Byte, ByVal Name As String, ByVal FileName As String, ByVal Comments As String, ByVal isMainFile As String, ByVal IsMajorVersion As String) As Integer
            ' FileBin is seventh in this array, between FileID and Name, matching the parameter
            ' order. Moving it here without moving the parameter would put values under the wrong
            ' elements or make serialization fail on the type mismatch.
            Dim results() As Object = Me.Invoke("SaveAttach", New Object() {domain, UserName, Password, IP, DocID, FileID, FileBin, Name, FileName, Comments, isMainFile, IsMajorVersion})
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub SaveAttachAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal DocID As String, ByVal FileID As String, ByVal FileBin() As Byte, ByVal Name As String, ByVal FileName As String, ByVal Comments As String, ByVal isMainFile As String, ByVal IsMajorVersion As String)
            Me.SaveAttachAsync(domain, UserName, Password, IP, DocID, FileID, FileBin, Name, FileName, Comments, isMainFile, IsMajorVersion, Nothing)
        End Sub
        
        Public Overloads Sub SaveAttachAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal DocID As String, ByVal FileID As String, ByVal FileBin() As Byte, ByVal Name As String, ByVal FileName As String, ByVal Comments As String, ByVal isMainFile As String, ByVal IsMajorVersion As String, ByVal userState As Object)
            If (Me.SaveAttachOperationCompleted Is Nothing) Then
                Me.SaveAttachOperationCompleted = AddressOf Me.OnSaveAttachOperationCompleted
            End If
            Me.InvokeAsync("SaveAttach", New Object() {domain, UserName, Password, IP, DocID, FileID, FileBin, Name, FileName, Comments, isMainFile, IsMajorVersion}, Me.SaveAttachOperationCompleted, userState)
        End Sub
        
        Private Sub OnSaveAttachOperationCompleted(ByVal arg As Object)
            If (Not (Me.SaveAttachCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SaveAttachCompleted(Me, New SaveAttachCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' XML element names are case-sensitive. This operation sends elements named Domain,
        ''' Username and strFileID, while CheckIn and others send domain and UserName, because each
        ''' method's own parameter names are used.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belrozo/belrozoservices/internal/ListBinary", RequestNamespace:="http://belrozo/belrozoservices/internal/", ResponseNamespace:="http://belrozo/belrozoservices/internal/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ListBinary(ByVal Domain As String, ByVal Username As String, ByVal Password As String, ByVal IP As String, ByVal strFileID As String, ByVal updateCircReadDate As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("ListBinary", New Object() {Domain, Username, Password, IP, strFileID, updateCircReadDate})
            ' With Option Strict Off, a reply that is not a DataSet throws InvalidCastException
            ' here, while a reply of Nothing comes back as Nothing. DsValid in BelroZoFunctions
            ' returns False for Nothing and for a first table with no rows, so it covers both
            ' empty cases.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub ListBinaryAsync(ByVal Domain As String, ByVal Username As String, ByVal Password As String, ByVal IP As String, ByVal strFileID As String, ByVal updateCircReadDate As String)
            Me.ListBinaryAsync(Domain, Username, Password, IP, strFileID, updateCircReadDate, Nothing)
        End Sub
        
        Public Overloads Sub ListBinaryAsync(ByVal Domain As String, ByVal Username As String, ByVal Password As String, ByVal IP As String, ByVal strFileID As String, ByVal updateCircReadDate As String, ByVal userState As Object)
            If (Me.ListBinaryOperationCompleted Is Nothing) Then
                Me.ListBinaryOperationCompleted = AddressOf Me.OnListBinaryOperationCompleted
            End If
            Me.InvokeAsync("ListBinary", New Object() {Domain, Username, Password, IP, strFileID, updateCircReadDate}, Me.ListBinaryOperationCompleted, userState)
        End Sub
        
        Private Sub OnListBinaryOperationCompleted(ByVal arg As Object)
            If (Not (Me.ListBinaryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ListBinaryCompleted(Me, New ListBinaryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belrozo/belrozoservices/internal/GetDocNumber", RequestNamespace:="http://belrozo/belrozoservices/internal/", ResponseNamespace:="http://belrozo/belrozoservices/internal/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDocNumber(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal DocID As String) As Object
            Dim results() As Object = Me.Invoke("GetDocNumber", New Object() {domain, UserName, Password, IP, DocID})
            ' The reply element is returned without conversion. Callers receive whatever type the
            ' serializer produced for an untyped element and must check it themselves.
            Return results(0)
        End Function
        
        Public Overloads Sub GetDocNumberAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal DocID As String)
            Me.GetDocNumberAsync(domain, UserName, Password, IP, DocID, Nothing)
        End Sub
        
        Public Overloads Sub GetDocNumberAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal DocID As String, ByVal userState As Object)
            If (Me.GetDocNumberOperationCompleted Is Nothing) Then
                Me.GetDocNumberOperationCompleted = AddressOf Me.OnGetDocNumberOperationCompleted
            End If
            Me.InvokeAsync("GetDocNumber", New Object() {domain, UserName, Password, IP, DocID}, Me.GetDocNumberOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDocNumberOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDocNumberCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDocNumberCompleted(Me, New GetDocNumberCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Eight of the parameters are Boolean. Swapping two of them at a call site still compiles,
        ''' because their types match, but sends each value under the other's element name without
        ''' any error.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belrozo/belrozoservices/internal/ListDoc", RequestNamespace:="http://belrozo/belrozoservices/internal/", ResponseNamespace:="http://belrozo/belrozoservices/internal/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ListDoc(ByVal Domain As String, ByVal Username As String, ByVal Password As String, ByVal IP As String, ByVal DocID As String, ByVal IncludeCompanyInfo As Boolean, ByVal IncludeSupportTypeInfo As Boolean, ByVal IncludeDynamicFields As Boolean, ByVal IncludeBinaries As Boolean, ByVal IgnorePerms As Boolean, ByVal ListFull As Boolean, ByVal ListFilters As Boolean, ByVal ListResults As Boolean) As System.Data.DataSet
            ' Boolean arguments are value types, so each of them appears in the request even when
            ' it is False.
            Dim results() As Object = Me.Invoke("ListDoc", New Object() {Domain, Username, Password, IP, DocID, IncludeCompanyInfo, IncludeSupportTypeInfo, IncludeDynamicFields, IncludeBinaries, IgnorePerms, ListFull, ListFilters, ListResults})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub ListDocAsync(ByVal Domain As String, ByVal Username As String, ByVal Password As String, ByVal IP As String, ByVal DocID As String, ByVal IncludeCompanyInfo As Boolean, ByVal IncludeSupportTypeInfo As Boolean, ByVal IncludeDynamicFields As Boolean, ByVal IncludeBinaries As Boolean, ByVal IgnorePerms As Boolean, ByVal ListFull As Boolean, ByVal ListFilters As Boolean, ByVal ListResults As Boolean)
            Me.ListDocAsync(Domain, Username, Password, IP, DocID, IncludeCompanyInfo, IncludeSupportTypeInfo, IncludeDynamicFields, IncludeBinaries, IgnorePerms, ListFull, ListFilters, ListResults, Nothing)
        End Sub
        
        Public Overloads Sub ListDocAsync(ByVal Domain As String, ByVal Username As String, ByVal Password As String, ByVal IP As String, ByVal DocID As String, ByVal IncludeCompanyInfo As Boolean, ByVal IncludeSupportTypeInfo As Boolean, ByVal IncludeDynamicFields As Boolean, ByVal IncludeBinaries As Boolean, ByVal IgnorePerms As Boolean, ByVal ListFull As Boolean, ByVal ListFilters As Boolean, ByVal ListResults As Boolean, ByVal userState As Object)
            If (Me.ListDocOperationCompleted Is Nothing) Then
                Me.ListDocOperationCompleted = AddressOf Me.OnListDocOperationCompleted
            End If
            Me.InvokeAsync("ListDoc", New Object() {Domain, Username, Password, IP, DocID, IncludeCompanyInfo, IncludeSupportTypeInfo, IncludeDynamicFields, IncludeBinaries, IgnorePerms, ListFull, ListFilters, ListResults}, Me.ListDocOperationCompleted, userState)
        End Sub
        
        Private Sub OnListDocOperationCompleted(ByVal arg As Object)
            If (Not (Me.ListDocCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ListDocCompleted(Me, New ListDocCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' ListDocAssociations exists only as a blocking call. It has no Async overload, no
        ''' completion callback field and no Completed event.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belrozo/belrozoservices/internal/ListDocAssociations", RequestNamespace:="http://belrozo/belrozoservices/internal/", ResponseNamespace:="http://belrozo/belrozoservices/internal/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ListDocAssociations(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal DocID As String, ByVal IgnorePerms As Boolean) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("ListDocAssociations", New Object() {domain, UserName, Password, IP, DocID, IgnorePerms})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Every filter is a String, including the two dates and the paging values. The client
        ''' formats nothing, so DocDate and DocDateEnd reach the service exactly as the caller wrote
        ''' them.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belrozo/belrozoservices/internal/Search", RequestNamespace:="http://belrozo/belrozoservices/internal/", ResponseNamespace:="http://belrozo/belrozoservices/internal/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Search(ByVal Domain As String, ByVal Username As String, ByVal Password As String, ByVal IP As String, ByVal DocNumber As String, ByVal Subject As String, ByVal DocTypeID As String, ByVal DocDate As String, ByVal DocDateEnd As String, ByVal CompanyID As String, ByVal ExternalEntityName As String, ByVal PageSize As String, ByVal PageNumber As String) As System.Data.DataSet
            ' PageSize and PageNumber are sent as text too. A page size of 20 is passed as "20".
            Dim results() As Object = Me.Invoke("Search", New Object() {Domain, Username, Password, IP, DocNumber, Subject, DocTypeID, DocDate, DocDateEnd, CompanyID, ExternalEntityName, PageSize, PageNumber})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub SearchAsync(ByVal Domain As String, ByVal Username As String, ByVal Password As String, ByVal IP As String, ByVal DocNumber As String, ByVal Subject As String, ByVal DocTypeID As String, ByVal DocDate As String, ByVal DocDateEnd As String, ByVal CompanyID As String, ByVal ExternalEntityName As String, ByVal PageSize As String, ByVal PageNumber As String)
            Me.SearchAsync(Domain, Username, Password, IP, DocNumber, Subject, DocTypeID, DocDate, DocDateEnd, CompanyID, ExternalEntityName, PageSize, PageNumber, Nothing)
        End Sub
        
        Public Overloads Sub SearchAsync(ByVal Domain As String, ByVal Username As String, ByVal Password As String, ByVal IP As String, ByVal DocNumber As String, ByVal Subject As String, ByVal DocTypeID As String, ByVal DocDate As String, ByVal DocDateEnd As String, ByVal CompanyID As String, ByVal ExternalEntityName As String, ByVal PageSize As String, ByVal PageNumber As String, ByVal userState As Object)
            If (Me.SearchOperationCompleted Is Nothing) Then
                Me.SearchOperationCompleted = AddressOf Me.OnSearchOperationCompleted
            End If
            Me.InvokeAsync("Search", New Object() {Domain, Username, Password, IP, DocNumber, Subject, DocTypeID, DocDate, DocDateEnd, CompanyID, ExternalEntityName, PageSize, PageNumber}, Me.SearchOperationCompleted, userState)
        End Sub
        
        Private Sub OnSearchOperationCompleted(ByVal arg As Object)
            If (Not (Me.SearchCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SearchCompleted(Me, New SearchCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' OwnerUserID is the only argument here besides the credentials that every operation
        ''' sends.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belrozo/belrozoservices/internal/ListGroupBoxes", RequestNamespace:="http://belrozo/belrozoservices/internal/", ResponseNamespace:="http://belrozo/belrozoservices/internal/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ListGroupBoxes(ByVal Domain As String, ByVal Username As String, ByVal Password As String, ByVal IP As String, ByVal OwnerUserID As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("ListGroupBoxes", New Object() {Domain, Username, Password, IP, OwnerUserID})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub ListGroupBoxesAsync(ByVal Domain As String, ByVal Username As String, ByVal Password As String, ByVal IP As String, ByVal OwnerUserID As String)
            Me.ListGroupBoxesAsync(Domain, Username, Password, IP, OwnerUserID, Nothing)
        End Sub
        
        Public Overloads Sub ListGroupBoxesAsync(ByVal Domain As String, ByVal Username As String, ByVal Password As String, ByVal IP As String, ByVal OwnerUserID As String, ByVal userState As Object)
            If (Me.ListGroupBoxesOperationCompleted Is Nothing) Then
                Me.ListGroupBoxesOperationCompleted = AddressOf Me.OnListGroupBoxesOperationCompleted
            End If
            Me.InvokeAsync("ListGroupBoxes", New Object() {Domain, Username, Password, IP, OwnerUserID}, Me.ListGroupBoxesOperationCompleted, userState)
        End Sub
        
        Private Sub OnListGroupBoxesOperationCompleted(ByVal arg As Object)
            If (Not (Me.ListGroupBoxesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ListGroupBoxesCompleted(Me, New ListGroupBoxesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The string passed to Invoke, the action and this method's name must all keep exactly
        ''' this spelling. Invoke finds the method by name, and the action names the operation on
        ''' the server. This operation returns a DataTable, while the list operations return a
        ''' DataSet.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belrozo/belrozoservices/internal/SaveExpedientProfAttachmet", RequestNamespace:="http://belrozo/belrozoservices/internal/", ResponseNamespace:="http://belrozo/belrozoservices/internal/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveExpedientProfAttachmet(ByVal domain As String, ByVal userName As String, ByVal password As String, ByVal ip As String, ByVal docID As String, ByVal attachFileName As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal attachFileBinary() As Byte) As System.Data.DataTable
            ' This method's parameters are spelled userName, password, ip and docID. Its request
            ' elements therefore differ in case from those of CheckIn, which uses UserName,
            ' Password, IP and DocID.
            Dim results() As Object = Me.Invoke("SaveExpedientProfAttachmet", New Object() {domain, userName, password, ip, docID, attachFileName, attachFileBinary})
            ' The reply is converted to a DataTable, not a DataSet. DtValid in BelroZoFunctions is
            ' the matching check, returning False for Nothing or for a table with no rows.
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        Public Overloads Sub SaveExpedientProfAttachmetAsync(ByVal domain As String, ByVal userName As String, ByVal password As String, ByVal ip As String, ByVal docID As String, ByVal attachFileName As String, ByVal attachFileBinary() As Byte)
            Me.SaveExpedientProfAttachmetAsync(domain, userName, password, ip, docID, attachFileName, attachFileBinary, Nothing)
        End Sub
        
        Public Overloads Sub SaveExpedientProfAttachmetAsync(ByVal domain As String, ByVal userName As String, ByVal password As String, ByVal ip As String, ByVal docID As String, ByVal attachFileName As String, ByVal attachFileBinary() As Byte, ByVal userState As Object)
            If (Me.SaveExpedientProfAttachmetOperationCompleted Is Nothing) Then
                Me.SaveExpedientProfAttachmetOperationCompleted = AddressOf Me.OnSaveExpedientProfAttachmetOperationCompleted
            End If
            Me.InvokeAsync("SaveExpedientProfAttachmet", New Object() {domain, userName, password, ip, docID, attachFileName, attachFileBinary}, Me.SaveExpedientProfAttachmetOperationCompleted, userState)
        End Sub
        
        Private Sub OnSaveExpedientProfAttachmetOperationCompleted(ByVal arg As Object)
            If (Not (Me.SaveExpedientProfAttachmetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SaveExpedientProfAttachmetCompleted(Me, New SaveExpedientProfAttachmetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' StatusID comes before DocID here, while in the other operations DocID follows IP
        ''' directly. Code that builds arguments by copying from another call must keep this order.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belrozo/belrozoservices/internal/SaveStatus", RequestNamespace:="http://belrozo/belrozoservices/internal/", ResponseNamespace:="http://belrozo/belrozoservices/internal/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveStatus(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal StatusID As String, ByVal DocID As String, ByVal DocStatusTypeID As String, ByVal Comments As String, ByVal AlertMeWhenSentFromExpedient As String, ByVal WithDeliverNote As String) As Integer
            ' AlertMeWhenSentFromExpedient and WithDeliverNote are strings, so any flag values go
            ' as whatever text the caller chooses.
            Dim results() As Object = Me.Invoke("SaveStatus", New Object() {domain, UserName, Password, IP, StatusID, DocID, DocStatusTypeID, Comments, AlertMeWhenSentFromExpedient, WithDeliverNote})
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub SaveStatusAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal StatusID As String, ByVal DocID As String, ByVal DocStatusTypeID As String, ByVal Comments As String, ByVal AlertMeWhenSentFromExpedient As String, ByVal WithDeliverNote As String)
            Me.SaveStatusAsync(domain, UserName, Password, IP, StatusID, DocID, DocStatusTypeID, Comments, AlertMeWhenSentFromExpedient, WithDeliverNote, Nothing)
        End Sub
        
        Public Overloads Sub SaveStatusAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal StatusID As String, ByVal DocID As String, ByVal DocStatusTypeID As String, ByVal Comments As String, ByVal AlertMeWhenSentFromExpedient As String, ByVal WithDeliverNote As String, ByVal userState As Object)
            If (Me.SaveStatusOperationCompleted Is Nothing) Then
                Me.SaveStatusOperationCompleted = AddressOf Me.OnSaveStatusOperationCompleted
            End If
            Me.InvokeAsync("SaveStatus", New Object() {domain, UserName, Password, IP, StatusID, DocID, DocStatusTypeID, Comments, AlertMeWhenSentFromExpedient, WithDeliverNote}, Me.SaveStatusOperationCompleted, userState)
        End Sub
        
        Private Sub OnSaveStatusOperationCompleted(ByVal arg As Object)
            If (Not (Me.SaveStatusCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SaveStatusCompleted(Me, New SaveStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' DocSubTypeID is an Integer and WriteToLog and IsSpecialNumbering are Booleans, while
        ''' CompanyID stays a String. The reply is the only String reply among these operations.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belrozo/belrozoservices/internal/GenerateCounter", RequestNamespace:="http://belrozo/belrozoservices/internal/", ResponseNamespace:="http://belrozo/belrozoservices/internal/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GenerateCounter(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal DocSubTypeID As Integer, ByVal WriteToLog As Boolean, ByVal CompanyID As String, ByVal IsSpecialNumbering As Boolean) As String
            ' A reply of Nothing stays Nothing through this conversion to String, whereas the
            ' Integer operations turn it into 0.
            Dim results() As Object = Me.Invoke("GenerateCounter", New Object() {domain, UserName, Password, IP, DocSubTypeID, WriteToLog, CompanyID, IsSpecialNumbering})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GenerateCounterAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal DocSubTypeID As Integer, ByVal WriteToLog As Boolean, ByVal CompanyID As String, ByVal IsSpecialNumbering As Boolean)
            Me.GenerateCounterAsync(domain, UserName, Password, IP, DocSubTypeID, WriteToLog, CompanyID, IsSpecialNumbering, Nothing)
        End Sub
        
        Public Overloads Sub GenerateCounterAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal DocSubTypeID As Integer, ByVal WriteToLog As Boolean, ByVal CompanyID As String, ByVal IsSpecialNumbering As Boolean, ByVal userState As Object)
            If (Me.GenerateCounterOperationCompleted Is Nothing) Then
                Me.GenerateCounterOperationCompleted = AddressOf Me.OnGenerateCounterOperationCompleted
            End If
            Me.InvokeAsync("GenerateCounter", New Object() {domain, UserName, Password, IP, DocSubTypeID, WriteToLog, CompanyID, IsSpecialNumbering}, Me.GenerateCounterOperationCompleted, userState)
        End Sub
        
        Private Sub OnGenerateCounterOperationCompleted(ByVal arg As Object)
            If (Not (Me.GenerateCounterCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GenerateCounterCompleted(Me, New GenerateCounterCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' FileIDList and DocBoxNumberIDList are sent as two separate arrays. Nothing here checks
        ''' that they have equal length or that their items correspond.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belrozo/belrozoservices/internal/SaveDocsPreRegisterInfo", RequestNamespace:="http://belrozo/belrozoservices/internal/", ResponseNamespace:="http://belrozo/belrozoservices/internal/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveDocsPreRegisterInfo(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal FileIDList() As String, ByVal DocBoxNumberIDList() As String, ByVal DocInfo As PreRegistrationDocInfo, ByVal CircInfo As PreRegistrationCircInfo) As Integer
            Dim results() As Object = Me.Invoke("SaveDocsPreRegisterInfo", New Object() {domain, UserName, Password, IP, FileIDList, DocBoxNumberIDList, DocInfo, CircInfo})
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub SaveDocsPreRegisterInfoAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal FileIDList() As String, ByVal DocBoxNumberIDList() As String, ByVal DocInfo As PreRegistrationDocInfo, ByVal CircInfo As PreRegistrationCircInfo)
            Me.SaveDocsPreRegisterInfoAsync(domain, UserName, Password, IP, FileIDList, DocBoxNumberIDList, DocInfo, CircInfo, Nothing)
        End Sub
        
        Public Overloads Sub SaveDocsPreRegisterInfoAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal FileIDList() As String, ByVal DocBoxNumberIDList() As String, ByVal DocInfo As PreRegistrationDocInfo, ByVal CircInfo As PreRegistrationCircInfo, ByVal userState As Object)
            If (Me.SaveDocsPreRegisterInfoOperationCompleted Is Nothing) Then
                Me.SaveDocsPreRegisterInfoOperationCompleted = AddressOf Me.OnSaveDocsPreRegisterInfoOperationCompleted
            End If
            Me.InvokeAsync("SaveDocsPreRegisterInfo", New Object() {domain, UserName, Password, IP, FileIDList, DocBoxNumberIDList, DocInfo, CircInfo}, Me.SaveDocsPreRegisterInfoOperationCompleted, userState)
        End Sub
        
        Private Sub OnSaveDocsPreRegisterInfoOperationCompleted(ByVal arg As Object)
            If (Not (Me.SaveDocsPreRegisterInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SaveDocsPreRegisterInfoCompleted(Me, New SaveDocsPreRegisterInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Besides the credentials this operation takes no arguments, so its request carries only
        ''' the four credential elements.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belrozo/belrozoservices/internal/ListDocsStatusTypes", RequestNamespace:="http://belrozo/belrozoservices/internal/", ResponseNamespace:="http://belrozo/belrozoservices/internal/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ListDocsStatusTypes(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("ListDocsStatusTypes", New Object() {domain, UserName, Password, IP})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub ListDocsStatusTypesAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String)
            Me.ListDocsStatusTypesAsync(domain, UserName, Password, IP, Nothing)
        End Sub
        
        Public Overloads Sub ListDocsStatusTypesAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal userState As Object)
            If (Me.ListDocsStatusTypesOperationCompleted Is Nothing) Then
                Me.ListDocsStatusTypesOperationCompleted = AddressOf Me.OnListDocsStatusTypesOperationCompleted
            End If
            Me.InvokeAsync("ListDocsStatusTypes", New Object() {domain, UserName, Password, IP}, Me.ListDocsStatusTypesOperationCompleted, userState)
        End Sub
        
        Private Sub OnListDocsStatusTypesOperationCompleted(ByVal arg As Object)
            If (Not (Me.ListDocsStatusTypesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ListDocsStatusTypesCompleted(Me, New ListDocsStatusTypesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' ID, DocSubTypeID and OnlyActives are all strings. The client passes their text
        ''' unchanged, so any filter value must be written in the form the service reads.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belrozo/belrozoservices/internal/ListDocsTypes", RequestNamespace:="http://belrozo/belrozoservices/internal/", ResponseNamespace:="http://belrozo/belrozoservices/internal/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ListDocsTypes(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal ID As String, ByVal Name As String, ByVal DocSubTypeID As String, ByVal OnlyActives As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("ListDocsTypes", New Object() {domain, UserName, Password, IP, ID, Name, DocSubTypeID, OnlyActives})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub ListDocsTypesAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal ID As String, ByVal Name As String, ByVal DocSubTypeID As String, ByVal OnlyActives As String)
            Me.ListDocsTypesAsync(domain, UserName, Password, IP, ID, Name, DocSubTypeID, OnlyActives, Nothing)
        End Sub
        
        Public Overloads Sub ListDocsTypesAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal ID As String, ByVal Name As String, ByVal DocSubTypeID As String, ByVal OnlyActives As String, ByVal userState As Object)
            If (Me.ListDocsTypesOperationCompleted Is Nothing) Then
                Me.ListDocsTypesOperationCompleted = AddressOf Me.OnListDocsTypesOperationCompleted
            End If
            Me.InvokeAsync("ListDocsTypes", New Object() {domain, UserName, Password, IP, ID, Name, DocSubTypeID, OnlyActives}, Me.ListDocsTypesOperationCompleted, userState)
        End Sub
        
        Private Sub OnListDocsTypesOperationCompleted(ByVal arg As Object)
            If (Not (Me.ListDocsTypesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ListDocsTypesCompleted(Me, New ListDocsTypesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' docId is an Integer here, while the other operations take a DocID string. A caller
        ''' holding the identifier as text must convert it, and with Option Strict Off an implicit
        ''' conversion of non-numeric text throws at the call site.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belrozo/belrozoservices/internal/UpdateDocSubject", RequestNamespace:="http://belrozo/belrozoservices/internal/", ResponseNamespace:="http://belrozo/belrozoservices/internal/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateDocSubject(ByVal domain As String, ByVal username As String, ByVal password As String, ByVal ip As String, ByVal docId As Integer, ByVal subject As String) As Integer
            Dim results() As Object = Me.Invoke("UpdateDocSubject", New Object() {domain, username, password, ip, docId, subject})
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub UpdateDocSubjectAsync(ByVal domain As String, ByVal username As String, ByVal password As String, ByVal ip As String, ByVal docId As Integer, ByVal subject As String)
            Me.UpdateDocSubjectAsync(domain, username, password, ip, docId, subject, Nothing)
        End Sub
        
        Public Overloads Sub UpdateDocSubjectAsync(ByVal domain As String, ByVal username As String, ByVal password As String, ByVal ip As String, ByVal docId As Integer, ByVal subject As String, ByVal userState As Object)
            If (Me.UpdateDocSubjectOperationCompleted Is Nothing) Then
                Me.UpdateDocSubjectOperationCompleted = AddressOf Me.OnUpdateDocSubjectOperationCompleted
            End If
            Me.InvokeAsync("UpdateDocSubject", New Object() {domain, username, password, ip, docId, subject}, Me.UpdateDocSubjectOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateDocSubjectOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateDocSubjectCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateDocSubjectCompleted(Me, New UpdateDocSubjectCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' IncludeBinaries is sent as a Boolean element, which also appears in the request when
        ''' False.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belrozo/belrozoservices/internal/ListDigitalSignedFiles", RequestNamespace:="http://belrozo/belrozoservices/internal/", ResponseNamespace:="http://belrozo/belrozoservices/internal/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ListDigitalSignedFiles(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal DocID As String, ByVal FileID As String, ByVal IncludeBinaries As Boolean) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("ListDigitalSignedFiles", New Object() {domain, UserName, Password, IP, DocID, FileID, IncludeBinaries})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub ListDigitalSignedFilesAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal DocID As String, ByVal FileID As String, ByVal IncludeBinaries As Boolean)
            Me.ListDigitalSignedFilesAsync(domain, UserName, Password, IP, DocID, FileID, IncludeBinaries, Nothing)
        End Sub
        
        Public Overloads Sub ListDigitalSignedFilesAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal DocID As String, ByVal FileID As String, ByVal IncludeBinaries As Boolean, ByVal userState As Object)
            If (Me.ListDigitalSignedFilesOperationCompleted Is Nothing) Then
                Me.ListDigitalSignedFilesOperationCompleted = AddressOf Me.OnListDigitalSignedFilesOperationCompleted
            End If
            Me.InvokeAsync("ListDigitalSignedFiles", New Object() {domain, UserName, Password, IP, DocID, FileID, IncludeBinaries}, Me.ListDigitalSignedFilesOperationCompleted, userState)
        End Sub
        
        Private Sub OnListDigitalSignedFilesOperationCompleted(ByVal arg As Object)
            If (Not (Me.ListDigitalSignedFilesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ListDigitalSignedFilesCompleted(Me, New ListDigitalSignedFilesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base method without changing what it does. It cancels only the pending call
        ''' that was started with this exact userState, and that call's completion event then
        ''' reports Cancelled.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Passing an object that started no pending call on this instance finds nothing to
            ' cancel.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Returns True only for a host named localhost, in any letter case, on a port of 1024 or
        ''' above. Only such a URL gets the automatic credential handling in the constructor and the
        ''' Url setter.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing and the String.Empty instance return False before any parsing. Any other
            ' string goes to the Uri constructor, which throws UriFormatException for text that is
            ' not an absolute URI. That exception propagates out of the constructor or the Url
            ' setter.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' Only the port and host of the parsed URI are used. The scheme and path play no part
            ' in the test.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
End Namespace
