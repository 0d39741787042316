' Wraps a remote SOAP file service so the program can call its operations either blocking or
' asynchronously. Each operation has three parts. The blocking method packs its arguments into an
' object array in the service's parameter order and unwraps the first returned value. Two Async
' overloads create a cached completion callback on first use and hand the call to InvokeAsync. A
' private handler turns the base class's InvokeCompletedEventArgs into the operation's event. All
' of them share one endpoint URL and one credentials flag, which the constructor and the shadowing
' Url and UseDefaultCredentials properties keep in step.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace File
    
    ''' <summary>
    ''' The binding name and namespace tie this class to the service's SOAP binding.
    ''' DebuggerStepThrough makes the debugger step over these members. All network work is
    ''' inherited from SoapHttpClientProtocol, so an instance holds connection settings such as Url,
    ''' credentials and timeout that every call below reuses.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="FileSoap", [Namespace]:="http://belrozo/belrozoservices/internal/")>  _
    Public Class File
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion callback for the SaveFileToRegisterArea async call. It stays Nothing until
        ''' the first async call creates it, and that one delegate is then reused by every later
        ''' call on this instance.
        ''' </summary>
        Private SaveFileToRegisterAreaOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion callback for SaveOutlookFileToRegisterArea, created on the first async
        ''' call and reused after that.
        ''' </summary>
        Private SaveOutlookFileToRegisterAreaOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion callback for the Extension variant of the register-area Outlook save.
        ''' It is kept apart from the plain variant so each raises its own event.
        ''' </summary>
        Private SaveOutlookFileToRegisterAreaExtensionOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion callback for SaveOutlookFileToTemporaryArea, filled in on first async
        ''' use.
        ''' </summary>
        Private SaveOutlookFileToTemporaryAreaOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion callback for SaveOutlookFileToTemporaryAreaExtension, filled in on
        ''' first async use.
        ''' </summary>
        Private SaveOutlookFileToTemporaryAreaExtensionOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion callback for SaveOutlookFileToTemporaryAreaEmail, filled in on first
        ''' async use.
        ''' </summary>
        Private SaveOutlookFileToTemporaryAreaEmailOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion callback for SaveWebmailToTemporaryArea, the one operation whose
        ''' result is a String rather than an Integer or bytes.
        ''' </summary>
        Private SaveWebmailToTemporaryAreaOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion callback for the one-way SaveScanningFileToPDF call. Its handler
        ''' reports only error, cancellation and user state, with no result.
        ''' </summary>
        Private SaveScanningFileToPDFOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion callback for the one-way SaveScanningFileToOcrPDF call.
        ''' </summary>
        Private SaveScanningFileToOcrPDFOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion callback for the one-way SaveScanningFileStampedTif call.
        ''' </summary>
        Private SaveScanningFileStampedTifOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion callback for StampPDFPage, whose result is a byte array.
        ''' </summary>
        Private StampPDFPageOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion callback for ConvertMsgToEML, whose result is a byte array.
        ''' </summary>
        Private ConvertMsgToEMLOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once credentials are known to be set by choice: either the shadowing
        ''' UseDefaultCredentials setter was used, or the constructor found a non-local endpoint.
        ''' While it is False, the Url setter may switch default credentials off again when the
        ''' endpoint leaves localhost.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            ' The base constructor must run first so that the base Url and UseDefaultCredentials
            ' exist before this constructor reads or changes them.
            MyBase.New
            ' The endpoint comes from application settings, so it can change per deployment
            ' without rebuilding. The assignment goes through the shadowing Url setter below. That
            ' setter can reset credentials only if the base URL already held a local address.
            Me.Url = My.MySettings.Default.RaldaRia_File_File
            ' A local endpoint here means host "localhost" on a port of 1024 or above, for example
            ' a development server on port 8080. Only such an endpoint is sent the current Windows
            ' identity automatically.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' This assignment goes through the shadowing setter, which also sets the flag to
                ' True. The next line must run after it to put the flag back to False. Swapped,
                ' the flag would stay True, and a later move to a remote URL would keep sending
                ' default credentials.
                Me.UseDefaultCredentials = true
                ' False marks these credentials as automatic, so the Url setter may take them back
                ' if the endpoint later moves off localhost.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a remote endpoint the credentials were never switched on automatically, so
                ' marking them explicit stops the Url setter from ever touching them.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows only hides the base property. Code that reaches this object through a
        ''' SoapHttpClientProtocol or WebClientProtocol reference sets the base Url directly and
        ''' skips the credential check below.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                ' Reads straight from the base, so the getter adds no behavior.
                Return MyBase.Url
            End Get
            Set
                ' All three tests must hold: the current base URL is local, credentials were
                ' switched on automatically, and the new URL is not local. For example, after
                ' construction with localhost:8080 the flag is False. Setting a remote host then
                ' turns default credentials off. Moving from localhost:8080 to localhost:9000
                ' leaves them on. The test reads MyBase.Url before the assignment below, so this
                ' order must be kept.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly rather than through the shadowing setter,
                    ' so the flag stays False and still records that no explicit choice was made.
                    MyBase.UseDefaultCredentials = false
                End If
                ' Assigned only after the check, because the check needs the old URL.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows the base property so that any assignment made through this class is remembered
        ''' as an explicit choice. Assignments through a base-class reference bypass this and leave
        ''' the flag unchanged.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                ' The base property holds the actual value. This setter only adds the bookkeeping
                ' on the next line.
                MyBase.UseDefaultCredentials = value
                ' Once True, the flag is never reset to False except by the constructor. From then
                ' on, Url changes never alter credentials.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event SaveFileToRegisterAreaCompleted As SaveFileToRegisterAreaCompletedEventHandler
        
        '''<remarks/>
        Public Event SaveOutlookFileToRegisterAreaCompleted As SaveOutlookFileToRegisterAreaCompletedEventHandler
        
        '''<remarks/>
        Public Event SaveOutlookFileToRegisterAreaExtensionCompleted As SaveOutlookFileToRegisterAreaExtensionCompletedEventHandler
        
        '''<remarks/>
        Public Event SaveOutlookFileToTemporaryAreaCompleted As SaveOutlookFileToTemporaryAreaCompletedEventHandler
        
        '''<remarks/>
        Public Event SaveOutlookFileToTemporaryAreaExtensionCompleted As SaveOutlookFileToTemporaryAreaExtensionCompletedEventHandler
        
        '''<remarks/>
        Public Event SaveOutlookFileToTemporaryAreaEmailCompleted As SaveOutlookFileToTemporaryAreaEmailCompletedEventHandler
        
        '''<remarks/>
        Public Event SaveWebmailToTemporaryAreaCompleted As SaveWebmailToTemporaryAreaCompletedEventHandler
        
        '''<remarks/>
        Public Event SaveScanningFileToPDFCompleted As SaveScanningFileToPDFCompletedEventHandler
        
        '''<remarks/>
        Public Event SaveScanningFileToOcrPDFCompleted As SaveScanningFileToOcrPDFCompletedEventHandler
        
        '''<remarks/>
        Public Event SaveScanningFileStampedTifCompleted As SaveScanningFileStampedTifCompletedEventHandler
        
        '''<remarks/>
        Public Event StampPDFPageCompleted As StampPDFPageCompletedEventHandler
        
        '''<remarks/>
        Public Event ConvertMsgToEMLCompleted As ConvertMsgToEMLCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belrozo/belrozoservices/internal/SaveFileToRegisterArea", RequestNamespace:="http://belrozo/belrozoservices/internal/", ResponseNamespace:="http://belrozo/belrozoservices/internal/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveFileToRegisterArea(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal DocFileID As String, ByVal FileName As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal FileBin() As Byte) As Integer
            ' Invoke serializes the array items by position against this method's parameters, so
            ' their order must match the signature exactly. FileBin travels as a base64 element
            ' because of its XmlElement attribute. A SOAP fault or transport failure is thrown
            ' from here as an exception, and no value is returned.
            Dim results() As Object = Me.Invoke("SaveFileToRegisterArea", New Object() {domain, UserName, Password, IP, DocFileID, FileName, FileBin})
            ' The wrapped response carries one return value at index 0. Its Integer meaning is
            ' defined by the service, not by this class.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SaveFileToRegisterAreaAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal DocFileID As String, ByVal FileName As String, ByVal FileBin() As Byte)
            ' Passes Nothing as userState. That call then cannot be singled out for CancelAsync,
            ' and two such calls may not be outstanding at once on one instance.
            Me.SaveFileToRegisterAreaAsync(domain, UserName, Password, IP, DocFileID, FileName, FileBin, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SaveFileToRegisterAreaAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal DocFileID As String, ByVal FileName As String, ByVal FileBin() As Byte, ByVal userState As Object)
            ' The delegate is created once and reused. Each call therefore routes to the same
            ' handler, which raises the public event.
            If (Me.SaveFileToRegisterAreaOperationCompleted Is Nothing) Then
                Me.SaveFileToRegisterAreaOperationCompleted = AddressOf Me.OnSaveFileToRegisterAreaOperationCompleted
            End If
            ' Returns at once. The base class completes the call in the background and runs the
            ' callback through the asynchronous operation it captured for this call, normally on
            ' the caller's synchronization context, such as a UI thread. userState is stored with
            ' the call and comes back in the event arguments.
            Me.InvokeAsync("SaveFileToRegisterArea", New Object() {domain, UserName, Password, IP, DocFileID, FileName, FileBin}, Me.SaveFileToRegisterAreaOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs once per finished async call, whether it succeeded, failed or was cancelled. arg is
        ''' always the InvokeCompletedEventArgs built by the base class for that call.
        ''' </summary>
        Private Sub OnSaveFileToRegisterAreaOperationCompleted(ByVal arg As Object)
            ' SaveFileToRegisterAreaCompletedEvent is the hidden field VB keeps for the event. It
            ' is Nothing while there are no handlers, and the check skips building the argument
            ' object in that case.
            If (Not (Me.SaveFileToRegisterAreaCompletedEvent) Is Nothing) Then
                ' The narrowing cast cannot fail here, because the base class always passes this
                ' type to callbacks registered through InvokeAsync.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results is the raw object array; it is not read here. Error and Cancelled must
                ' be checked by the handler before it reads any result from a failed or cancelled
                ' call.
                RaiseEvent SaveFileToRegisterAreaCompleted(Me, New SaveFileToRegisterAreaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belrozo/belrozoservices/internal/SaveOutlookFileToRegisterArea", RequestNamespace:="http://belrozo/belrozoservices/internal/", ResponseNamespace:="http://belrozo/belrozoservices/internal/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveOutlookFileToRegisterArea(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal FileName As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal FileBin() As Byte, ByVal Subject As String, ByVal SentDate As String, ByVal FromName As String, ByVal FromAddress As String, ByVal ToName As String, ByVal ToAddress As String) As Integer
            ' Twelve values go out in this order: domain, UserName, Password, IP, FileName,
            ' FileBin, Subject, SentDate, FromName, FromAddress, ToName, ToAddress. SentDate is
            ' sent as text, so its format is whatever the caller supplies. Reordering the array
            ' would silently swap message fields on the server.
            Dim results() As Object = Me.Invoke("SaveOutlookFileToRegisterArea", New Object() {domain, UserName, Password, IP, FileName, FileBin, Subject, SentDate, FromName, FromAddress, ToName, ToAddress})
            ' Unwraps the single Integer result at index 0. Faults surface as exceptions from
            ' Invoke above.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SaveOutlookFileToRegisterAreaAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal FileName As String, ByVal FileBin() As Byte, ByVal Subject As String, ByVal SentDate As String, ByVal FromName As String, ByVal FromAddress As String, ByVal ToName As String, ByVal ToAddress As String)
            ' Forwards with a Nothing userState, so only one such call should be pending at a
            ' time.
            Me.SaveOutlookFileToRegisterAreaAsync(domain, UserName, Password, IP, FileName, FileBin, Subject, SentDate, FromName, FromAddress, ToName, ToAddress, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SaveOutlookFileToRegisterAreaAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal FileName As String, ByVal FileBin() As Byte, ByVal Subject As String, ByVal SentDate As String, ByVal FromName As String, ByVal FromAddress As String, ByVal ToName As String, ByVal ToAddress As String, ByVal userState As Object)
            ' Creates the handler delegate on first use only, keeping a single callback per
            ' instance for this operation.
            If (Me.SaveOutlookFileToRegisterAreaOperationCompleted Is Nothing) Then
                Me.SaveOutlookFileToRegisterAreaOperationCompleted = AddressOf Me.OnSaveOutlookFileToRegisterAreaOperationCompleted
            End If
            ' Sends the same twelve values as the blocking call, in the same order, and returns
            ' immediately. The result arrives through SaveOutlookFileToRegisterAreaCompleted.
            Me.InvokeAsync("SaveOutlookFileToRegisterArea", New Object() {domain, UserName, Password, IP, FileName, FileBin, Subject, SentDate, FromName, FromAddress, ToName, ToAddress}, Me.SaveOutlookFileToRegisterAreaOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for the register-area Outlook save. It forwards the base class's
        ''' outcome data unchanged to the typed event.
        ''' </summary>
        Private Sub OnSaveOutlookFileToRegisterAreaOperationCompleted(ByVal arg As Object)
            ' Skips work when nobody listens. RaiseEvent would also do nothing in that case, so
            ' the check only saves building the argument object.
            If (Not (Me.SaveOutlookFileToRegisterAreaCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are passed in that order. Cancellation
                ' and errors reach subscribers through these arguments rather than as exceptions.
                RaiseEvent SaveOutlookFileToRegisterAreaCompleted(Me, New SaveOutlookFileToRegisterAreaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belrozo/belrozoservices/internal/SaveOutlookFileToRegisterAreaExtension", RequestNamespace:="http://belrozo/belrozoservices/internal/", ResponseNamespace:="http://belrozo/belrozoservices/internal/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveOutlookFileToRegisterAreaExtension(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal FileName As String, ByVal FileExtension As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal FileBin() As Byte, ByVal Subject As String, ByVal SentDate As String, ByVal FromName As String, ByVal FromAddress As String, ByVal ToName As String, ByVal ToAddress As String) As Integer
            ' Same as the plain register-area save, but with FileExtension inserted right after
            ' FileName, which moves every later value one slot along. The thirteen-item array must
            ' keep that layout.
            Dim results() As Object = Me.Invoke("SaveOutlookFileToRegisterAreaExtension", New Object() {domain, UserName, Password, IP, FileName, FileExtension, FileBin, Subject, SentDate, FromName, FromAddress, ToName, ToAddress})
            ' The return value is again a single Integer at index 0.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SaveOutlookFileToRegisterAreaExtensionAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal FileName As String, ByVal FileExtension As String, ByVal FileBin() As Byte, ByVal Subject As String, ByVal SentDate As String, ByVal FromName As String, ByVal FromAddress As String, ByVal ToName As String, ByVal ToAddress As String)
            ' Convenience overload with no user state.
            Me.SaveOutlookFileToRegisterAreaExtensionAsync(domain, UserName, Password, IP, FileName, FileExtension, FileBin, Subject, SentDate, FromName, FromAddress, ToName, ToAddress, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SaveOutlookFileToRegisterAreaExtensionAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal FileName As String, ByVal FileExtension As String, ByVal FileBin() As Byte, ByVal Subject As String, ByVal SentDate As String, ByVal FromName As String, ByVal FromAddress As String, ByVal ToName As String, ByVal ToAddress As String, ByVal userState As Object)
            ' Lazy one-time creation of the callback for the Extension variant.
            If (Me.SaveOutlookFileToRegisterAreaExtensionOperationCompleted Is Nothing) Then
                Me.SaveOutlookFileToRegisterAreaExtensionOperationCompleted = AddressOf Me.OnSaveOutlookFileToRegisterAreaExtensionOperationCompleted
            End If
            ' Thirteen values in the same order as the blocking call. The outcome is reported by
            ' SaveOutlookFileToRegisterAreaExtensionCompleted.
            Me.InvokeAsync("SaveOutlookFileToRegisterAreaExtension", New Object() {domain, UserName, Password, IP, FileName, FileExtension, FileBin, Subject, SentDate, FromName, FromAddress, ToName, ToAddress}, Me.SaveOutlookFileToRegisterAreaExtensionOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises the Extension variant's completed event from the base class's completion data.
        ''' </summary>
        Private Sub OnSaveOutlookFileToRegisterAreaExtensionOperationCompleted(ByVal arg As Object)
            ' No subscribers means no argument object is built and nothing is raised.
            If (Not (Me.SaveOutlookFileToRegisterAreaExtensionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Errors and cancellation are carried in the argument object; nothing is thrown on
                ' this path.
                RaiseEvent SaveOutlookFileToRegisterAreaExtensionCompleted(Me, New SaveOutlookFileToRegisterAreaExtensionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belrozo/belrozoservices/internal/SaveOutlookFileToTemporaryArea", RequestNamespace:="http://belrozo/belrozoservices/internal/", ResponseNamespace:="http://belrozo/belrozoservices/internal/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveOutlookFileToTemporaryArea(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal FileName As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal FileBin() As Byte, ByVal Subject As String, ByVal SentDate As String, ByVal FromName As String, ByVal FromAddress As String, ByVal ToName As String, ByVal ToAddress As String) As Integer
            ' Takes the same twelve arguments in the same order as SaveOutlookFileToRegisterArea
            ' and differs only in the operation name sent to the service. The two are easy to mix
            ' up, since the arguments alone do not tell them apart.
            Dim results() As Object = Me.Invoke("SaveOutlookFileToTemporaryArea", New Object() {domain, UserName, Password, IP, FileName, FileBin, Subject, SentDate, FromName, FromAddress, ToName, ToAddress})
            ' Unwraps the Integer result at index 0.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SaveOutlookFileToTemporaryAreaAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal FileName As String, ByVal FileBin() As Byte, ByVal Subject As String, ByVal SentDate As String, ByVal FromName As String, ByVal FromAddress As String, ByVal ToName As String, ByVal ToAddress As String)
            ' Forwards with a Nothing userState.
            Me.SaveOutlookFileToTemporaryAreaAsync(domain, UserName, Password, IP, FileName, FileBin, Subject, SentDate, FromName, FromAddress, ToName, ToAddress, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SaveOutlookFileToTemporaryAreaAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal FileName As String, ByVal FileBin() As Byte, ByVal Subject As String, ByVal SentDate As String, ByVal FromName As String, ByVal FromAddress As String, ByVal ToName As String, ByVal ToAddress As String, ByVal userState As Object)
            ' One delegate per instance, created on the first async call.
            If (Me.SaveOutlookFileToTemporaryAreaOperationCompleted Is Nothing) Then
                Me.SaveOutlookFileToTemporaryAreaOperationCompleted = AddressOf Me.OnSaveOutlookFileToTemporaryAreaOperationCompleted
            End If
            ' Non-blocking version of the temporary-area save. Its outcome is raised through
            ' SaveOutlookFileToTemporaryAreaCompleted.
            Me.InvokeAsync("SaveOutlookFileToTemporaryArea", New Object() {domain, UserName, Password, IP, FileName, FileBin, Subject, SentDate, FromName, FromAddress, ToName, ToAddress}, Me.SaveOutlookFileToTemporaryAreaOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for the temporary-area Outlook save.
        ''' </summary>
        Private Sub OnSaveOutlookFileToTemporaryAreaOperationCompleted(ByVal arg As Object)
            ' Guards against building arguments when no handler is attached.
            If (Not (Me.SaveOutlookFileToTemporaryAreaCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the outcome data through without reading it.
                RaiseEvent SaveOutlookFileToTemporaryAreaCompleted(Me, New SaveOutlookFileToTemporaryAreaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belrozo/belrozoservices/internal/SaveOutlookFileToTemporaryAreaExtension", RequestNamespace:="http://belrozo/belrozoservices/internal/", ResponseNamespace:="http://belrozo/belrozoservices/internal/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveOutlookFileToTemporaryAreaExtension(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal FileName As String, ByVal FileExtension As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal FileBin() As Byte, ByVal Subject As String, ByVal SentDate As String, ByVal FromName As String, ByVal FromAddress As String, ByVal ToName As String, ByVal ToAddress As String) As Integer
            ' Temporary-area counterpart of the Extension save. FileExtension again sits at
            ' position six, between FileName and FileBin, giving thirteen values in all.
            Dim results() As Object = Me.Invoke("SaveOutlookFileToTemporaryAreaExtension", New Object() {domain, UserName, Password, IP, FileName, FileExtension, FileBin, Subject, SentDate, FromName, FromAddress, ToName, ToAddress})
            ' Single Integer result at index 0.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SaveOutlookFileToTemporaryAreaExtensionAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal FileName As String, ByVal FileExtension As String, ByVal FileBin() As Byte, ByVal Subject As String, ByVal SentDate As String, ByVal FromName As String, ByVal FromAddress As String, ByVal ToName As String, ByVal ToAddress As String)
            ' Convenience overload with no user state.
            Me.SaveOutlookFileToTemporaryAreaExtensionAsync(domain, UserName, Password, IP, FileName, FileExtension, FileBin, Subject, SentDate, FromName, FromAddress, ToName, ToAddress, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SaveOutlookFileToTemporaryAreaExtensionAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal FileName As String, ByVal FileExtension As String, ByVal FileBin() As Byte, ByVal Subject As String, ByVal SentDate As String, ByVal FromName As String, ByVal FromAddress As String, ByVal ToName As String, ByVal ToAddress As String, ByVal userState As Object)
            ' Creates the callback once and keeps it in its field.
            If (Me.SaveOutlookFileToTemporaryAreaExtensionOperationCompleted Is Nothing) Then
                Me.SaveOutlookFileToTemporaryAreaExtensionOperationCompleted = AddressOf Me.OnSaveOutlookFileToTemporaryAreaExtensionOperationCompleted
            End If
            ' Sends the thirteen values asynchronously in signature order.
            Me.InvokeAsync("SaveOutlookFileToTemporaryAreaExtension", New Object() {domain, UserName, Password, IP, FileName, FileExtension, FileBin, Subject, SentDate, FromName, FromAddress, ToName, ToAddress}, Me.SaveOutlookFileToTemporaryAreaExtensionOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for the temporary-area Extension save.
        ''' </summary>
        Private Sub OnSaveOutlookFileToTemporaryAreaExtensionOperationCompleted(ByVal arg As Object)
            ' Does nothing when the event has no subscribers.
            If (Not (Me.SaveOutlookFileToTemporaryAreaExtensionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error, Cancelled and UserState reach the handler through these arguments.
                RaiseEvent SaveOutlookFileToTemporaryAreaExtensionCompleted(Me, New SaveOutlookFileToTemporaryAreaExtensionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belrozo/belrozoservices/internal/SaveOutlookFileToTemporaryAreaEmail", RequestNamespace:="http://belrozo/belrozoservices/internal/", ResponseNamespace:="http://belrozo/belrozoservices/internal/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveOutlookFileToTemporaryAreaEmail(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal FileName As String, ByVal FileExtension As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal FileBin() As Byte, ByVal Subject As String, ByVal SentDate As String, ByVal FromName As String, ByVal FromAddress As String, ByVal ToName As String, ByVal ToAddress As String, ByVal FromEmailDocID As String) As Integer
            ' The widest call here, with fourteen values: the Extension layout plus FromEmailDocID
            ' appended last. Because that parameter comes last, the earlier positions match
            ' SaveOutlookFileToTemporaryAreaExtension.
            Dim results() As Object = Me.Invoke("SaveOutlookFileToTemporaryAreaEmail", New Object() {domain, UserName, Password, IP, FileName, FileExtension, FileBin, Subject, SentDate, FromName, FromAddress, ToName, ToAddress, FromEmailDocID})
            ' Integer result at index 0, as with the other save operations.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SaveOutlookFileToTemporaryAreaEmailAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal FileName As String, ByVal FileExtension As String, ByVal FileBin() As Byte, ByVal Subject As String, ByVal SentDate As String, ByVal FromName As String, ByVal FromAddress As String, ByVal ToName As String, ByVal ToAddress As String, ByVal FromEmailDocID As String)
            ' Forwards with a Nothing userState, keeping FromEmailDocID in the fourteenth
            ' position.
            Me.SaveOutlookFileToTemporaryAreaEmailAsync(domain, UserName, Password, IP, FileName, FileExtension, FileBin, Subject, SentDate, FromName, FromAddress, ToName, ToAddress, FromEmailDocID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SaveOutlookFileToTemporaryAreaEmailAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal FileName As String, ByVal FileExtension As String, ByVal FileBin() As Byte, ByVal Subject As String, ByVal SentDate As String, ByVal FromName As String, ByVal FromAddress As String, ByVal ToName As String, ByVal ToAddress As String, ByVal FromEmailDocID As String, ByVal userState As Object)
            ' First async call creates the callback; later calls reuse it.
            If (Me.SaveOutlookFileToTemporaryAreaEmailOperationCompleted Is Nothing) Then
                Me.SaveOutlookFileToTemporaryAreaEmailOperationCompleted = AddressOf Me.OnSaveOutlookFileToTemporaryAreaEmailOperationCompleted
            End If
            ' Asynchronous send of all fourteen values, reported by
            ' SaveOutlookFileToTemporaryAreaEmailCompleted.
            Me.InvokeAsync("SaveOutlookFileToTemporaryAreaEmail", New Object() {domain, UserName, Password, IP, FileName, FileExtension, FileBin, Subject, SentDate, FromName, FromAddress, ToName, ToAddress, FromEmailDocID}, Me.SaveOutlookFileToTemporaryAreaEmailOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for the Email variant of the temporary-area save.
        ''' </summary>
        Private Sub OnSaveOutlookFileToTemporaryAreaEmailOperationCompleted(ByVal arg As Object)
            ' Skipped entirely when the event has no handlers.
            If (Not (Me.SaveOutlookFileToTemporaryAreaEmailCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Outcome data goes to subscribers unchanged.
                RaiseEvent SaveOutlookFileToTemporaryAreaEmailCompleted(Me, New SaveOutlookFileToTemporaryAreaEmailCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belrozo/belrozoservices/internal/SaveWebmailToTemporaryArea", RequestNamespace:="http://belrozo/belrozoservices/internal/", ResponseNamespace:="http://belrozo/belrozoservices/internal/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveWebmailToTemporaryArea(ByVal username As String, ByVal mailIdsList As String, ByVal accountID As String, ByVal folderKey As String, ByVal userIP As String, ByVal mailIndexOnServerList As String) As String
            ' Unlike the file saves, this call carries no domain, password or file bytes. The
            ' identifiers and indexes travel as single strings, so any list inside them must
            ' already be encoded by the caller in whatever form the service parses.
            Dim results() As Object = Me.Invoke("SaveWebmailToTemporaryArea", New Object() {username, mailIdsList, accountID, folderKey, userIP, mailIndexOnServerList})
            ' The only operation that returns a String. It is cast from index 0, and a missing
            ' value stays Nothing.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SaveWebmailToTemporaryAreaAsync(ByVal username As String, ByVal mailIdsList As String, ByVal accountID As String, ByVal folderKey As String, ByVal userIP As String, ByVal mailIndexOnServerList As String)
            ' Convenience overload with no user state.
            Me.SaveWebmailToTemporaryAreaAsync(username, mailIdsList, accountID, folderKey, userIP, mailIndexOnServerList, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SaveWebmailToTemporaryAreaAsync(ByVal username As String, ByVal mailIdsList As String, ByVal accountID As String, ByVal folderKey As String, ByVal userIP As String, ByVal mailIndexOnServerList As String, ByVal userState As Object)
            ' One-time creation of the webmail callback.
            If (Me.SaveWebmailToTemporaryAreaOperationCompleted Is Nothing) Then
                Me.SaveWebmailToTemporaryAreaOperationCompleted = AddressOf Me.OnSaveWebmailToTemporaryAreaOperationCompleted
            End If
            ' Six values, in the blocking call's order, sent without waiting.
            Me.InvokeAsync("SaveWebmailToTemporaryArea", New Object() {username, mailIdsList, accountID, folderKey, userIP, mailIndexOnServerList}, Me.SaveWebmailToTemporaryAreaOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for the webmail transfer.
        ''' </summary>
        Private Sub OnSaveWebmailToTemporaryAreaOperationCompleted(ByVal arg As Object)
            ' No handlers means no work.
            If (Not (Me.SaveWebmailToTemporaryAreaCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The caller's handler must check Error and Cancelled before reading the String
                ' result from these arguments.
                RaiseEvent SaveWebmailToTemporaryAreaCompleted(Me, New SaveWebmailToTemporaryAreaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belrozo/belrozoservices/internal/SaveScanningFileToPDF", RequestNamespace:="http://belrozo/belrozoservices/internal/", OneWay:=true, Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SaveScanningFileToPDF(ByVal Domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal LanguageKey As String, ByVal FileID As String, ByVal IncludeDocNumber As Boolean, ByVal IncludeDocDate As Boolean, ByVal IncludeDocDateAdd As Boolean, ByVal IncludeDocTypeName As Boolean)
            ' OneWay:=true with no ResponseNamespace means the client reads no SOAP response body.
            ' The return value of Invoke is therefore ignored, and only failures in sending the
            ' request can surface as exceptions here. The four Boolean flags follow FileID in
            ' fixed order.
            Me.Invoke("SaveScanningFileToPDF", New Object() {Domain, UserName, Password, IP, LanguageKey, FileID, IncludeDocNumber, IncludeDocDate, IncludeDocDateAdd, IncludeDocTypeName})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SaveScanningFileToPDFAsync(ByVal Domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal LanguageKey As String, ByVal FileID As String, ByVal IncludeDocNumber As Boolean, ByVal IncludeDocDate As Boolean, ByVal IncludeDocDateAdd As Boolean, ByVal IncludeDocTypeName As Boolean)
            ' Convenience overload with no user state.
            Me.SaveScanningFileToPDFAsync(Domain, UserName, Password, IP, LanguageKey, FileID, IncludeDocNumber, IncludeDocDate, IncludeDocDateAdd, IncludeDocTypeName, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SaveScanningFileToPDFAsync(ByVal Domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal LanguageKey As String, ByVal FileID As String, ByVal IncludeDocNumber As Boolean, ByVal IncludeDocDate As Boolean, ByVal IncludeDocDateAdd As Boolean, ByVal IncludeDocTypeName As Boolean, ByVal userState As Object)
            ' One-time creation of the PDF-conversion callback.
            If (Me.SaveScanningFileToPDFOperationCompleted Is Nothing) Then
                Me.SaveScanningFileToPDFOperationCompleted = AddressOf Me.OnSaveScanningFileToPDFOperationCompleted
            End If
            ' Asynchronous send of the ten values. Completion only confirms the request was
            ' delivered, since the call is one-way.
            Me.InvokeAsync("SaveScanningFileToPDF", New Object() {Domain, UserName, Password, IP, LanguageKey, FileID, IncludeDocNumber, IncludeDocDate, IncludeDocDateAdd, IncludeDocTypeName}, Me.SaveScanningFileToPDFOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for the one-way PDF request.
        ''' </summary>
        Private Sub OnSaveScanningFileToPDFOperationCompleted(ByVal arg As Object)
            ' Nothing is built when nobody subscribes.
            If (Not (Me.SaveScanningFileToPDFCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Plain AsyncCompletedEventArgs is used because a one-way call has no result to
                ' pass on; only Error, Cancelled and UserState are reported.
                RaiseEvent SaveScanningFileToPDFCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belrozo/belrozoservices/internal/SaveScanningFileToOcrPDF", RequestNamespace:="http://belrozo/belrozoservices/internal/", OneWay:=true, Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SaveScanningFileToOcrPDF(ByVal Domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal LanguageKey As String, ByVal FileID As String, ByVal IncludeDocNumber As Boolean, ByVal IncludeDocDate As Boolean, ByVal IncludeDocDateAdd As Boolean, ByVal IncludeDocTypeName As Boolean)
            ' Same ten parameters and one-way behavior as SaveScanningFileToPDF. Only the
            ' operation name sent to the service differs.
            Me.Invoke("SaveScanningFileToOcrPDF", New Object() {Domain, UserName, Password, IP, LanguageKey, FileID, IncludeDocNumber, IncludeDocDate, IncludeDocDateAdd, IncludeDocTypeName})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SaveScanningFileToOcrPDFAsync(ByVal Domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal LanguageKey As String, ByVal FileID As String, ByVal IncludeDocNumber As Boolean, ByVal IncludeDocDate As Boolean, ByVal IncludeDocDateAdd As Boolean, ByVal IncludeDocTypeName As Boolean)
            ' Convenience overload with no user state.
            Me.SaveScanningFileToOcrPDFAsync(Domain, UserName, Password, IP, LanguageKey, FileID, IncludeDocNumber, IncludeDocDate, IncludeDocDateAdd, IncludeDocTypeName, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SaveScanningFileToOcrPDFAsync(ByVal Domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal LanguageKey As String, ByVal FileID As String, ByVal IncludeDocNumber As Boolean, ByVal IncludeDocDate As Boolean, ByVal IncludeDocDateAdd As Boolean, ByVal IncludeDocTypeName As Boolean, ByVal userState As Object)
            ' Creates the OCR callback once per instance.
            If (Me.SaveScanningFileToOcrPDFOperationCompleted Is Nothing) Then
                Me.SaveScanningFileToOcrPDFOperationCompleted = AddressOf Me.OnSaveScanningFileToOcrPDFOperationCompleted
            End If
            ' Sends the OCR request without waiting. As with the other one-way calls, success
            ' means delivery only.
            Me.InvokeAsync("SaveScanningFileToOcrPDF", New Object() {Domain, UserName, Password, IP, LanguageKey, FileID, IncludeDocNumber, IncludeDocDate, IncludeDocDateAdd, IncludeDocTypeName}, Me.SaveScanningFileToOcrPDFOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for the one-way OCR request.
        ''' </summary>
        Private Sub OnSaveScanningFileToOcrPDFOperationCompleted(ByVal arg As Object)
            ' Skipped when no handler is attached.
            If (Not (Me.SaveScanningFileToOcrPDFCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Reports error, cancellation and state only, because there is no result.
                RaiseEvent SaveScanningFileToOcrPDFCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belrozo/belrozoservices/internal/SaveScanningFileStampedTif", RequestNamespace:="http://belrozo/belrozoservices/internal/", OneWay:=true, Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SaveScanningFileStampedTif(ByVal Domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal LanguageKey As String, ByVal FileID As String, ByVal IncludeDocNumber As Boolean, ByVal IncludeDocDate As Boolean, ByVal IncludeDocDateAdd As Boolean, ByVal IncludeDocTypeName As Boolean)
            ' Third one-way scanning call with the same ten-value layout. It differs from the PDF
            ' and OCR calls only in the operation name.
            Me.Invoke("SaveScanningFileStampedTif", New Object() {Domain, UserName, Password, IP, LanguageKey, FileID, IncludeDocNumber, IncludeDocDate, IncludeDocDateAdd, IncludeDocTypeName})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SaveScanningFileStampedTifAsync(ByVal Domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal LanguageKey As String, ByVal FileID As String, ByVal IncludeDocNumber As Boolean, ByVal IncludeDocDate As Boolean, ByVal IncludeDocDateAdd As Boolean, ByVal IncludeDocTypeName As Boolean)
            ' Convenience overload with no user state.
            Me.SaveScanningFileStampedTifAsync(Domain, UserName, Password, IP, LanguageKey, FileID, IncludeDocNumber, IncludeDocDate, IncludeDocDateAdd, IncludeDocTypeName, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SaveScanningFileStampedTifAsync(ByVal Domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal LanguageKey As String, ByVal FileID As String, ByVal IncludeDocNumber As Boolean, ByVal IncludeDocDate As Boolean, ByVal IncludeDocDateAdd As Boolean, ByVal IncludeDocTypeName As Boolean, ByVal userState As Object)
            ' One-time creation of the TIF callback.
            If (Me.SaveScanningFileStampedTifOperationCompleted Is Nothing) Then
                Me.SaveScanningFileStampedTifOperationCompleted = AddressOf Me.OnSaveScanningFileStampedTifOperationCompleted
            End If
            ' Non-blocking send; completion confirms delivery, not processing.
            Me.InvokeAsync("SaveScanningFileStampedTif", New Object() {Domain, UserName, Password, IP, LanguageKey, FileID, IncludeDocNumber, IncludeDocDate, IncludeDocDateAdd, IncludeDocTypeName}, Me.SaveScanningFileStampedTifOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for the one-way TIF request.
        ''' </summary>
        Private Sub OnSaveScanningFileStampedTifOperationCompleted(ByVal arg As Object)
            ' No subscribers, no work.
            If (Not (Me.SaveScanningFileStampedTifCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Result-free argument object, as for the other one-way operations.
                RaiseEvent SaveScanningFileStampedTifCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belrozo/belrozoservices/internal/StampPDFPage", RequestNamespace:="http://belrozo/belrozoservices/internal/", ResponseNamespace:="http://belrozo/belrozoservices/internal/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function StampPDFPage(ByVal Domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal LanguageKey As String, ByVal MainFileID As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal File() As Byte, ByVal PageIndex As Integer, ByVal IncludeDocNumber As Boolean, ByVal IncludeDocDate As Boolean, ByVal IncludeDocDateAdd As Boolean, ByVal IncludeDocTypeName As Boolean) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The page image bytes and the result both travel as base64 elements. PageIndex is
            ' sent as an Integer right after the bytes, and its range and base are decided by the
            ' service. The array order must match the signature.
            Dim results() As Object = Me.Invoke("StampPDFPage", New Object() {Domain, UserName, Password, IP, LanguageKey, MainFileID, File, PageIndex, IncludeDocNumber, IncludeDocDate, IncludeDocDateAdd, IncludeDocTypeName})
            ' The stamped output is returned as a byte array from index 0. A missing element
            ' leaves Nothing rather than an empty array.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub StampPDFPageAsync(ByVal Domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal LanguageKey As String, ByVal MainFileID As String, ByVal File() As Byte, ByVal PageIndex As Integer, ByVal IncludeDocNumber As Boolean, ByVal IncludeDocDate As Boolean, ByVal IncludeDocDateAdd As Boolean, ByVal IncludeDocTypeName As Boolean)
            ' Convenience overload with no user state.
            Me.StampPDFPageAsync(Domain, UserName, Password, IP, LanguageKey, MainFileID, File, PageIndex, IncludeDocNumber, IncludeDocDate, IncludeDocDateAdd, IncludeDocTypeName, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub StampPDFPageAsync(ByVal Domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal LanguageKey As String, ByVal MainFileID As String, ByVal File() As Byte, ByVal PageIndex As Integer, ByVal IncludeDocNumber As Boolean, ByVal IncludeDocDate As Boolean, ByVal IncludeDocDateAdd As Boolean, ByVal IncludeDocTypeName As Boolean, ByVal userState As Object)
            ' One-time creation of the stamping callback.
            If (Me.StampPDFPageOperationCompleted Is Nothing) Then
                Me.StampPDFPageOperationCompleted = AddressOf Me.OnStampPDFPageOperationCompleted
            End If
            ' Sends the twelve values without waiting. The stamped bytes are delivered through
            ' StampPDFPageCompleted.
            Me.InvokeAsync("StampPDFPage", New Object() {Domain, UserName, Password, IP, LanguageKey, MainFileID, File, PageIndex, IncludeDocNumber, IncludeDocDate, IncludeDocDateAdd, IncludeDocTypeName}, Me.StampPDFPageOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for page stamping.
        ''' </summary>
        Private Sub OnStampPDFPageOperationCompleted(ByVal arg As Object)
            ' Does nothing when the event has no subscribers.
            If (Not (Me.StampPDFPageCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The raw results array, with the byte result at index 0, is passed on unread
                ' along with Error, Cancelled and UserState.
                RaiseEvent StampPDFPageCompleted(Me, New StampPDFPageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belrozo/belrozoservices/internal/ConvertMsgToEML", RequestNamespace:="http://belrozo/belrozoservices/internal/", ResponseNamespace:="http://belrozo/belrozoservices/internal/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ConvertMsgToEML(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal File() As Byte) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Needs no login values: a single byte array goes out as base64, and the converted
            ' bytes come back the same way.
            Dim results() As Object = Me.Invoke("ConvertMsgToEML", New Object() {File})
            ' Converted bytes come from index 0. A SOAP fault is thrown by Invoke before this line
            ' is reached.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub ConvertMsgToEMLAsync(ByVal File() As Byte)
            ' Convenience overload with no user state.
            Me.ConvertMsgToEMLAsync(File, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ConvertMsgToEMLAsync(ByVal File() As Byte, ByVal userState As Object)
            ' Creates the conversion callback once and reuses it.
            If (Me.ConvertMsgToEMLOperationCompleted Is Nothing) Then
                Me.ConvertMsgToEMLOperationCompleted = AddressOf Me.OnConvertMsgToEMLOperationCompleted
            End If
            ' Sends the one-item array asynchronously. The result arrives through
            ' ConvertMsgToEMLCompleted.
            Me.InvokeAsync("ConvertMsgToEML", New Object() {File}, Me.ConvertMsgToEMLOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for the conversion call.
        ''' </summary>
        Private Sub OnConvertMsgToEMLOperationCompleted(ByVal arg As Object)
            ' Skipped when no handler is attached.
            If (Not (Me.ConvertMsgToEMLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the results array, error, cancellation flag and user state to
                ' subscribers.
                RaiseEvent ConvertMsgToEMLCompleted(Me, New ConvertMsgToEMLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Cancels only the pending call that was started with this same userState object. That
            ' call's completed event then reports Cancelled. Calls started through the overloads
            ' that pass Nothing cannot be told apart here.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Decides whether an endpoint counts as local for the automatic-credentials rule used by
        ''' the constructor and the Url setter. The answer depends only on the URL text, not on a
        ''' lookup.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                ' Nothing, or the String.Empty instance, is treated as not local, so the Url
                ' setter can compare against an unset base URL without error.
                Return false
            End If
            ' New Uri accepts only an absolute URL here; a relative or malformed string makes it
            ' throw UriFormatException, which propagates to the constructor or the Url setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            ' Any other host, or a port below 1024, is treated as remote, and credentials are then
            ' left as the caller set them.
            Return false
        End Function
    End Class
    
End Namespace
