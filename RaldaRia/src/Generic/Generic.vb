' Acts as a client proxy for a SOAP web service. Each remote operation gets a blocking method that
' calls Invoke and casts the first result. It also gets two Async overloads that call InvokeAsync
' and later raise a matching Completed event. Every operation sends the caller's domain, user
' name, password and IP as its first four arguments. The constructor reads the service address
' from application settings. The shadowed Url and UseDefaultCredentials properties share one flag,
' and that flag decides whether default credentials stay on when the address changes. Async
' results go from InvokeAsync to a cached per-operation callback, then to a private handler that
' wraps them in typed event args.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace Generic
    
    ''' <summary>
    ''' The binding attribute sets the binding name and XML namespace that each operation's
    ''' SoapDocumentMethodAttribute refers to. DebuggerStepThrough makes the debugger step over
    ''' these members instead of into them. DesignerCategory("code") opens the class in the code
    ''' view rather than a designer.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="GenericSoap", [Namespace]:="http://belrozo/belrozoservices/internal/")>  _
    Public Class Generic
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each operation has one of these completion delegates. It is created on the first async
        ''' call of that operation and reused by every later call. It points at the matching private
        ''' On...OperationCompleted handler, which InvokeAsync calls when the request ends.
        ''' </summary>
        Private ListContentOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ListFilesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ListFilesVersionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveFileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveFileIMPrintOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ListColumnsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ListCompaniesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private LoadMessageInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveQueryStringOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The flag is False only when the constructor switched default credentials on for a local
        ''' address and no caller has assigned UseDefaultCredentials since then. The Url setter
        ''' reads it to decide whether it may turn default credentials off.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Assigning through Me.Url runs the shadowed setter, which tests the base address held at
        ''' that moment. The local check then picks the credential default. A localhost address on
        ''' port 1024 or higher gets default credentials switched on. Any other address keeps the
        ''' base class setting, and that setting is marked as deliberate.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' The address comes from the project's settings, so changing the target endpoint needs
            ' no code change. A malformed value there makes the local check below throw, and
            ' construction fails.
            Me.Url = My.MySettings.Default.RaldaRia_Generic_Generic
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' Assigning the shadowed UseDefaultCredentials property sets the flag to True, so
                ' it must be reset to False after that assignment. If these two steps were
                ' swapped, the flag would end up True, and the Url setter could never drop the
                ' credentials that were turned on automatically.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a non-local address, the constructor leaves default credentials as the base
                ' class has them and counts that as explicit. Later Url changes then never touch
                ' them.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base Url so that moving from a local address to a remote one can drop
        ''' default credentials that the constructor enabled automatically.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' All three conditions must hold: the current address is local, only the
                ' constructor has set default credentials, and the new address is not local.
                ' Example: a client built with a localhost address on port 8080 has the flag
                ' False, so setting Url to a remote host passes the test and default credentials
                ' go off. If the caller had assigned UseDefaultCredentials first, the flag would
                ' be True and they would stay on.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly, bypassing the shadowed setter, so the
                    ' flag stays False. Moving back to a local address later does not switch
                    ' default credentials on again, because nothing in this setter sets them to
                    ' True.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The new address is stored only after the test, because the test reads the old
                ' address from MyBase.Url. A malformed value makes the test throw before anything
                ' is stored.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows the base property so that every caller assignment, True or False, is marked
        ''' explicit. Later Url changes then never override it.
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
        ''' Each Completed event is raised for a finished InvokeAsync call of its operation. The
        ''' error and cancellation state arrive inside the event args, not as exceptions thrown to
        ''' the caller.
        ''' </summary>
        Public Event ListContentCompleted As ListContentCompletedEventHandler
        
        Public Event ListFilesCompleted As ListFilesCompletedEventHandler
        
        Public Event ListFilesVersionCompleted As ListFilesVersionCompletedEventHandler
        
        Public Event SaveFileCompleted As SaveFileCompletedEventHandler
        
        Public Event SaveFileIMPrintCompleted As SaveFileIMPrintCompletedEventHandler
        
        Public Event ListColumnsCompleted As ListColumnsCompletedEventHandler
        
        Public Event ListCompaniesCompleted As ListCompaniesCompletedEventHandler
        
        Public Event LoadMessageInfoCompleted As LoadMessageInfoCompletedEventHandler
        
        Public Event SaveQueryStringCompleted As SaveQueryStringCompletedEventHandler
        
        ''' <summary>
        ''' This call blocks. Invoke finds this method by the name given and reads its SOAP
        ''' attribute. It then serializes the argument array, matched by position to this signature,
        ''' as a wrapped literal request, and returns the response parts with the return value
        ''' first. Because matching is by position, swapping two string arguments would still
        ''' compile and send each value under the wrong element name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belrozo/belrozoservices/internal/ListContent", RequestNamespace:="http://belrozo/belrozoservices/internal/", ResponseNamespace:="http://belrozo/belrozoservices/internal/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ListContent(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal ObjectID As String, ByVal ObjectPath As String, ByVal RowID As String, ByVal ListColumns As String, ByVal SearchCriteria As String, ByVal SearchContent As String, ByVal OrderBy As String, ByVal IgnorePerms As Boolean, ByVal IncludeSystemColumns As Boolean, ByVal IncludeLogColumns As Boolean, ByVal IncludeObjectInfo As Boolean, ByVal ChangeLogInfo As Boolean) As System.Data.DataSet
            ' The array holds all 16 parameters in declaration order. The four Boolean switches at
            ' the end travel as XML Booleans, while the ID, path, column and search values go as
            ' plain text.
            Dim results() As Object = Me.Invoke("ListContent", New Object() {domain, UserName, Password, IP, ObjectID, ObjectPath, RowID, ListColumns, SearchCriteria, SearchContent, OrderBy, IgnorePerms, IncludeSystemColumns, IncludeLogColumns, IncludeObjectInfo, ChangeLogInfo})
            ' results(0) is the deserialized return value. If the response carries no data set,
            ' Nothing passes through the cast unchanged.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Convenience overload that passes Nothing as userState. Completed handlers then see
        ''' Nothing and cannot tell concurrent ListContent calls apart by state.
        ''' </summary>
        Public Overloads Sub ListContentAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal ObjectID As String, ByVal ObjectPath As String, ByVal RowID As String, ByVal ListColumns As String, ByVal SearchCriteria As String, ByVal SearchContent As String, ByVal OrderBy As String, ByVal IgnorePerms As Boolean, ByVal IncludeSystemColumns As Boolean, ByVal IncludeLogColumns As Boolean, ByVal IncludeObjectInfo As Boolean, ByVal ChangeLogInfo As Boolean)
            Me.ListContentAsync(domain, UserName, Password, IP, ObjectID, ObjectPath, RowID, ListColumns, SearchCriteria, SearchContent, OrderBy, IgnorePerms, IncludeSystemColumns, IncludeLogColumns, IncludeObjectInfo, ChangeLogInfo, Nothing)
        End Sub
        
        ''' <summary>
        ''' Creates the completion delegate once, starts the request, and returns without waiting.
        ''' The outcome arrives later through ListContentCompleted, with userState echoed back.
        ''' CancelAsync uses that same object to pick this call.
        ''' </summary>
        Public Overloads Sub ListContentAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal ObjectID As String, ByVal ObjectPath As String, ByVal RowID As String, ByVal ListColumns As String, ByVal SearchCriteria As String, ByVal SearchContent As String, ByVal OrderBy As String, ByVal IgnorePerms As Boolean, ByVal IncludeSystemColumns As Boolean, ByVal IncludeLogColumns As Boolean, ByVal IncludeObjectInfo As Boolean, ByVal ChangeLogInfo As Boolean, ByVal userState As Object)
            If (Me.ListContentOperationCompleted Is Nothing) Then
                Me.ListContentOperationCompleted = AddressOf Me.OnListContentOperationCompleted
            End If
            ' InvokeAsync serializes by the blocking ListContent method's signature, so this array
            ' must keep exactly that method's order.
            Me.InvokeAsync("ListContent", New Object() {domain, UserName, Password, IP, ObjectID, ObjectPath, RowID, ListColumns, SearchCriteria, SearchContent, OrderBy, IgnorePerms, IncludeSystemColumns, IncludeLogColumns, IncludeObjectInfo, ChangeLogInfo}, Me.ListContentOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when the ListContent request finishes, with arg cast to InvokeCompletedEventArgs.
        ''' ListContentCompletedEvent is the event's hidden backing field. When no handler is
        ''' attached it is Nothing, and the result, including any error, is discarded without
        ''' notice.
        ''' </summary>
        Private Sub OnListContentOperationCompleted(ByVal arg As Object)
            If (Not (Me.ListContentCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState pass unchanged into the typed args
                ' object that handlers receive.
                RaiseEvent ListContentCompleted(Me, New ListContentCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Blocking call with 25 arguments. IsPrivate, FilesOnly, FoldersOnly and OnlyMyAddFiles
        ''' are declared as String, not Boolean, so they go on the wire as whatever text the caller
        ''' passes. The five Boolean switches at the end are sent as XML Booleans.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belrozo/belrozoservices/internal/ListFiles", RequestNamespace:="http://belrozo/belrozoservices/internal/", ResponseNamespace:="http://belrozo/belrozoservices/internal/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ListFiles(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal FileID As String, ByVal ObjectID As String, ByVal ObjectPath As String, ByVal RowID As String, ByVal ColumnID As String, ByVal FolderID As String, ByVal Name As String, ByVal FileKey As String, ByVal Filename As String, ByVal Extension As String, ByVal IsPrivate As String, ByVal Path As String, ByVal DefaultColumnID As String, ByVal FilesOnly As String, ByVal FoldersOnly As String, ByVal OnlyMyAddFiles As String, ByVal IncludeSystemColumns As Boolean, ByVal IncludeLogColumns As Boolean, ByVal IncludeBinaries As Boolean, ByVal IgnorePerms As Boolean, ByVal IncludeEmailInfo As Boolean) As System.Data.DataSet
            ' The order here must match the signature above, position for position. Appending a
            ' parameter to the method without adding it to this array would shift nothing, but its
            ' value would never be sent.
            Dim results() As Object = Me.Invoke("ListFiles", New Object() {domain, UserName, Password, IP, FileID, ObjectID, ObjectPath, RowID, ColumnID, FolderID, Name, FileKey, Filename, Extension, IsPrivate, Path, DefaultColumnID, FilesOnly, FoldersOnly, OnlyMyAddFiles, IncludeSystemColumns, IncludeLogColumns, IncludeBinaries, IgnorePerms, IncludeEmailInfo})
            ' Returns the first response part as a DataSet. With IncludeBinaries set to True, this
            ' set may carry file contents and so grow large, since the whole response is read
            ' before the method returns.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards to the full overload with userState set to Nothing.
        ''' </summary>
        Public Overloads Sub ListFilesAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal FileID As String, ByVal ObjectID As String, ByVal ObjectPath As String, ByVal RowID As String, ByVal ColumnID As String, ByVal FolderID As String, ByVal Name As String, ByVal FileKey As String, ByVal Filename As String, ByVal Extension As String, ByVal IsPrivate As String, ByVal Path As String, ByVal DefaultColumnID As String, ByVal FilesOnly As String, ByVal FoldersOnly As String, ByVal OnlyMyAddFiles As String, ByVal IncludeSystemColumns As Boolean, ByVal IncludeLogColumns As Boolean, ByVal IncludeBinaries As Boolean, ByVal IgnorePerms As Boolean, ByVal IncludeEmailInfo As Boolean)
            Me.ListFilesAsync(domain, UserName, Password, IP, FileID, ObjectID, ObjectPath, RowID, ColumnID, FolderID, Name, FileKey, Filename, Extension, IsPrivate, Path, DefaultColumnID, FilesOnly, FoldersOnly, OnlyMyAddFiles, IncludeSystemColumns, IncludeLogColumns, IncludeBinaries, IgnorePerms, IncludeEmailInfo, Nothing)
        End Sub
        
        ''' <summary>
        ''' The delegate check runs on every call, but the field is assigned only the first time.
        ''' Repeated calls therefore share one callback instance for ListFiles.
        ''' </summary>
        Public Overloads Sub ListFilesAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal FileID As String, ByVal ObjectID As String, ByVal ObjectPath As String, ByVal RowID As String, ByVal ColumnID As String, ByVal FolderID As String, ByVal Name As String, ByVal FileKey As String, ByVal Filename As String, ByVal Extension As String, ByVal IsPrivate As String, ByVal Path As String, ByVal DefaultColumnID As String, ByVal FilesOnly As String, ByVal FoldersOnly As String, ByVal OnlyMyAddFiles As String, ByVal IncludeSystemColumns As Boolean, ByVal IncludeLogColumns As Boolean, ByVal IncludeBinaries As Boolean, ByVal IgnorePerms As Boolean, ByVal IncludeEmailInfo As Boolean, ByVal userState As Object)
            If (Me.ListFilesOperationCompleted Is Nothing) Then
                Me.ListFilesOperationCompleted = AddressOf Me.OnListFilesOperationCompleted
            End If
            ' Same 25 values in the same order as the blocking ListFiles, which InvokeAsync uses
            ' to serialize the request.
            Me.InvokeAsync("ListFiles", New Object() {domain, UserName, Password, IP, FileID, ObjectID, ObjectPath, RowID, ColumnID, FolderID, Name, FileKey, Filename, Extension, IsPrivate, Path, DefaultColumnID, FilesOnly, FoldersOnly, OnlyMyAddFiles, IncludeSystemColumns, IncludeLogColumns, IncludeBinaries, IgnorePerms, IncludeEmailInfo}, Me.ListFilesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises ListFilesCompleted only if a handler is attached. Otherwise the finished call
        ''' leaves no trace.
        ''' </summary>
        Private Sub OnListFilesOperationCompleted(ByVal arg As Object)
            If (Not (Me.ListFilesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The args object receives the raw Results array. The typed value, if any, is the
                ' first element of that array.
                RaiseEvent ListFilesCompleted(Me, New ListFilesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Blocking call that needs only a file ID and version string besides the four common
        ''' arguments. It returns a DataSet shaped by the same five Boolean switches that ListFiles
        ''' uses.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belrozo/belrozoservices/internal/ListFilesVersion", RequestNamespace:="http://belrozo/belrozoservices/internal/", ResponseNamespace:="http://belrozo/belrozoservices/internal/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ListFilesVersion(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal FileID As String, ByVal Version As String, ByVal IncludeSystemColumns As Boolean, ByVal IncludeLogColumns As Boolean, ByVal IncludeBinaries As Boolean, ByVal IgnorePerms As Boolean, ByVal IncludeEmailInfo As Boolean) As System.Data.DataSet
            ' Eleven arguments, in declaration order, which the serializer matches by position.
            Dim results() As Object = Me.Invoke("ListFilesVersion", New Object() {domain, UserName, Password, IP, FileID, Version, IncludeSystemColumns, IncludeLogColumns, IncludeBinaries, IgnorePerms, IncludeEmailInfo})
            ' The cast returns Nothing when the service gives back no data set.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Overload without state. It passes Nothing on to the full overload.
        ''' </summary>
        Public Overloads Sub ListFilesVersionAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal FileID As String, ByVal Version As String, ByVal IncludeSystemColumns As Boolean, ByVal IncludeLogColumns As Boolean, ByVal IncludeBinaries As Boolean, ByVal IgnorePerms As Boolean, ByVal IncludeEmailInfo As Boolean)
            Me.ListFilesVersionAsync(domain, UserName, Password, IP, FileID, Version, IncludeSystemColumns, IncludeLogColumns, IncludeBinaries, IgnorePerms, IncludeEmailInfo, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts ListFilesVersion in the background. Completion goes through the cached delegate
        ''' to ListFilesVersionCompleted.
        ''' </summary>
        Public Overloads Sub ListFilesVersionAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal FileID As String, ByVal Version As String, ByVal IncludeSystemColumns As Boolean, ByVal IncludeLogColumns As Boolean, ByVal IncludeBinaries As Boolean, ByVal IgnorePerms As Boolean, ByVal IncludeEmailInfo As Boolean, ByVal userState As Object)
            If (Me.ListFilesVersionOperationCompleted Is Nothing) Then
                Me.ListFilesVersionOperationCompleted = AddressOf Me.OnListFilesVersionOperationCompleted
            End If
            ' The array must stay in step with the blocking method's parameter list, because that
            ' method's SOAP mapping is what InvokeAsync applies.
            Me.InvokeAsync("ListFilesVersion", New Object() {domain, UserName, Password, IP, FileID, Version, IncludeSystemColumns, IncludeLogColumns, IncludeBinaries, IgnorePerms, IncludeEmailInfo}, Me.ListFilesVersionOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Checks the backing field of ListFilesVersionCompleted before casting, so nothing is
        ''' built when no one listens.
        ''' </summary>
        Private Sub OnListFilesVersionOperationCompleted(ByVal arg As Object)
            If (Not (Me.ListFilesVersionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the outcome through unchanged, including a server fault in Error.
                RaiseEvent ListFilesVersionCompleted(Me, New ListFilesVersionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Blocking upload with 31 arguments, the largest call here. The File byte array, fifteenth
        ''' in order, is marked base64Binary. It is encoded as base64 text in the XML, so every 3
        ''' bytes become 4 characters; a 3,000-byte file, for example, travels as 4,000 characters.
        ''' MailSentOn is a string, so any date format is sent as the caller writes it.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belrozo/belrozoservices/internal/SaveFile", RequestNamespace:="http://belrozo/belrozoservices/internal/", ResponseNamespace:="http://belrozo/belrozoservices/internal/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveFile(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal FileID As String, ByVal ObjectID As String, ByVal ObjectPath As String, ByVal RowID As String, ByVal ColumnID As String, ByVal FolderID As String, ByVal Name As String, ByVal FileKey As String, ByVal Filename As String, ByVal IsPrivate As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal File() As Byte, ByVal Path As String, ByVal UpdateOnlyMetaData As Boolean, ByVal UpdateOnlyBinary As Boolean, ByVal MailSubject As String, ByVal MailSentOn As String, ByVal MailFromName As String, ByVal MailFromAddress As String, ByVal MailToName As String, ByVal MailToAddress As String, ByVal FileComments As String, ByVal IsMajorVersion As Boolean, ByVal IncludeSystemColumns As Boolean, ByVal IncludeLogColumns As Boolean, ByVal IncludeBinaries As Boolean, ByVal IgnorePerms As Boolean, ByVal IncludeEmailInfo As Boolean) As Integer
            ' File must stay at position 15 of this array. Its XmlElementAttribute lives on the
            ' matching parameter, so moving it would encode another value as base64 or send the
            ' bytes unencoded.
            Dim results() As Object = Me.Invoke("SaveFile", New Object() {domain, UserName, Password, IP, FileID, ObjectID, ObjectPath, RowID, ColumnID, FolderID, Name, FileKey, Filename, IsPrivate, File, Path, UpdateOnlyMetaData, UpdateOnlyBinary, MailSubject, MailSentOn, MailFromName, MailFromAddress, MailToName, MailToAddress, FileComments, IsMajorVersion, IncludeSystemColumns, IncludeLogColumns, IncludeBinaries, IgnorePerms, IncludeEmailInfo})
            ' Casting to Integer: if results(0) were Nothing, Visual Basic's CType would yield 0
            ' rather than throw.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState. The byte array is handed on as a reference, not copied.
        ''' </summary>
        Public Overloads Sub SaveFileAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal FileID As String, ByVal ObjectID As String, ByVal ObjectPath As String, ByVal RowID As String, ByVal ColumnID As String, ByVal FolderID As String, ByVal Name As String, ByVal FileKey As String, ByVal Filename As String, ByVal IsPrivate As String, ByVal File() As Byte, ByVal Path As String, ByVal UpdateOnlyMetaData As Boolean, ByVal UpdateOnlyBinary As Boolean, ByVal MailSubject As String, ByVal MailSentOn As String, ByVal MailFromName As String, ByVal MailFromAddress As String, ByVal MailToName As String, ByVal MailToAddress As String, ByVal FileComments As String, ByVal IsMajorVersion As Boolean, ByVal IncludeSystemColumns As Boolean, ByVal IncludeLogColumns As Boolean, ByVal IncludeBinaries As Boolean, ByVal IgnorePerms As Boolean, ByVal IncludeEmailInfo As Boolean)
            Me.SaveFileAsync(domain, UserName, Password, IP, FileID, ObjectID, ObjectPath, RowID, ColumnID, FolderID, Name, FileKey, Filename, IsPrivate, File, Path, UpdateOnlyMetaData, UpdateOnlyBinary, MailSubject, MailSentOn, MailFromName, MailFromAddress, MailToName, MailToAddress, FileComments, IsMajorVersion, IncludeSystemColumns, IncludeLogColumns, IncludeBinaries, IgnorePerms, IncludeEmailInfo, Nothing)
        End Sub
        
        ''' <summary>
        ''' The async overload carries no base64 attribute itself. Encoding still follows the
        ''' blocking SaveFile signature, because InvokeAsync is given that method's name.
        ''' </summary>
        Public Overloads Sub SaveFileAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal FileID As String, ByVal ObjectID As String, ByVal ObjectPath As String, ByVal RowID As String, ByVal ColumnID As String, ByVal FolderID As String, ByVal Name As String, ByVal FileKey As String, ByVal Filename As String, ByVal IsPrivate As String, ByVal File() As Byte, ByVal Path As String, ByVal UpdateOnlyMetaData As Boolean, ByVal UpdateOnlyBinary As Boolean, ByVal MailSubject As String, ByVal MailSentOn As String, ByVal MailFromName As String, ByVal MailFromAddress As String, ByVal MailToName As String, ByVal MailToAddress As String, ByVal FileComments As String, ByVal IsMajorVersion As Boolean, ByVal IncludeSystemColumns As Boolean, ByVal IncludeLogColumns As Boolean, ByVal IncludeBinaries As Boolean, ByVal IgnorePerms As Boolean, ByVal IncludeEmailInfo As Boolean, ByVal userState As Object)
            If (Me.SaveFileOperationCompleted Is Nothing) Then
                Me.SaveFileOperationCompleted = AddressOf Me.OnSaveFileOperationCompleted
            End If
            ' Same 31 values in SaveFile's order. Keep the two arrays in this method and SaveFile
            ' identical when either changes.
            Me.InvokeAsync("SaveFile", New Object() {domain, UserName, Password, IP, FileID, ObjectID, ObjectPath, RowID, ColumnID, FolderID, Name, FileKey, Filename, IsPrivate, File, Path, UpdateOnlyMetaData, UpdateOnlyBinary, MailSubject, MailSentOn, MailFromName, MailFromAddress, MailToName, MailToAddress, FileComments, IsMajorVersion, IncludeSystemColumns, IncludeLogColumns, IncludeBinaries, IgnorePerms, IncludeEmailInfo}, Me.SaveFileOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises SaveFileCompleted for a finished upload. Handlers must check Error and Cancelled
        ''' before trusting the returned integer.
        ''' </summary>
        Private Sub OnSaveFileOperationCompleted(ByVal arg As Object)
            If (Not (Me.SaveFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the outcome in SaveFileCompletedEventArgs with UserState echoed back to
                ' the caller.
                RaiseEvent SaveFileCompleted(Me, New SaveFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Blocking call that sends identifiers only, with no file bytes. It takes a FileID,
        ''' document number, document subtype and company ID, plus the five Boolean switches, and
        ''' returns an Integer.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belrozo/belrozoservices/internal/SaveFileIMPrint", RequestNamespace:="http://belrozo/belrozoservices/internal/", ResponseNamespace:="http://belrozo/belrozoservices/internal/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveFileIMPrint(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal FileID As String, ByVal DocNumber As String, ByVal DocSubType As String, ByVal CompanyID As String, ByVal IncludeSystemColumns As Boolean, ByVal IncludeLogColumns As Boolean, ByVal IncludeBinaries As Boolean, ByVal IgnorePerms As Boolean, ByVal IncludeEmailInfo As Boolean) As Integer
            ' Thirteen arguments, serialized by position against the signature above.
            Dim results() As Object = Me.Invoke("SaveFileIMPrint", New Object() {domain, UserName, Password, IP, FileID, DocNumber, DocSubType, CompanyID, IncludeSystemColumns, IncludeLogColumns, IncludeBinaries, IgnorePerms, IncludeEmailInfo})
            ' As with SaveFile, a missing return value becomes 0 through CType.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Overload without state. It forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub SaveFileIMPrintAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal FileID As String, ByVal DocNumber As String, ByVal DocSubType As String, ByVal CompanyID As String, ByVal IncludeSystemColumns As Boolean, ByVal IncludeLogColumns As Boolean, ByVal IncludeBinaries As Boolean, ByVal IgnorePerms As Boolean, ByVal IncludeEmailInfo As Boolean)
            Me.SaveFileIMPrintAsync(domain, UserName, Password, IP, FileID, DocNumber, DocSubType, CompanyID, IncludeSystemColumns, IncludeLogColumns, IncludeBinaries, IgnorePerms, IncludeEmailInfo, Nothing)
        End Sub
        
        ''' <summary>
        ''' Caches the completion delegate on first use, then hands the call to InvokeAsync and
        ''' returns at once.
        ''' </summary>
        Public Overloads Sub SaveFileIMPrintAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal FileID As String, ByVal DocNumber As String, ByVal DocSubType As String, ByVal CompanyID As String, ByVal IncludeSystemColumns As Boolean, ByVal IncludeLogColumns As Boolean, ByVal IncludeBinaries As Boolean, ByVal IgnorePerms As Boolean, ByVal IncludeEmailInfo As Boolean, ByVal userState As Object)
            If (Me.SaveFileIMPrintOperationCompleted Is Nothing) Then
                Me.SaveFileIMPrintOperationCompleted = AddressOf Me.OnSaveFileIMPrintOperationCompleted
            End If
            ' Argument order mirrors the blocking SaveFileIMPrint, whose metadata drives the
            ' serialization.
            Me.InvokeAsync("SaveFileIMPrint", New Object() {domain, UserName, Password, IP, FileID, DocNumber, DocSubType, CompanyID, IncludeSystemColumns, IncludeLogColumns, IncludeBinaries, IgnorePerms, IncludeEmailInfo}, Me.SaveFileIMPrintOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises SaveFileIMPrintCompleted only when a handler is attached.
        ''' </summary>
        Private Sub OnSaveFileIMPrintOperationCompleted(ByVal arg As Object)
            If (Not (Me.SaveFileIMPrintCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are copied into the typed args
                ' unchanged.
                RaiseEvent SaveFileIMPrintCompleted(Me, New SaveFileIMPrintCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Blocking call that asks for column information for an object, filtered by column ID,
        ''' key, list info, group and column name. IncludeObjectInfo is its only Boolean.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belrozo/belrozoservices/internal/ListColumns", RequestNamespace:="http://belrozo/belrozoservices/internal/", ResponseNamespace:="http://belrozo/belrozoservices/internal/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ListColumns(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal ObjectID As String, ByVal ObjectPath As String, ByVal ColumnID As String, ByVal ColumnKey As String, ByVal ListInfo As String, ByVal GroupName As String, ByVal ColumnName As String, ByVal IncludeObjectInfo As Boolean) As System.Data.DataSet
            ' Twelve arguments, matched by position to this signature.
            Dim results() As Object = Me.Invoke("ListColumns", New Object() {domain, UserName, Password, IP, ObjectID, ObjectPath, ColumnID, ColumnKey, ListInfo, GroupName, ColumnName, IncludeObjectInfo})
            ' Returns the first response part as a DataSet, or Nothing if none came back.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards with userState set to Nothing.
        ''' </summary>
        Public Overloads Sub ListColumnsAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal ObjectID As String, ByVal ObjectPath As String, ByVal ColumnID As String, ByVal ColumnKey As String, ByVal ListInfo As String, ByVal GroupName As String, ByVal ColumnName As String, ByVal IncludeObjectInfo As Boolean)
            Me.ListColumnsAsync(domain, UserName, Password, IP, ObjectID, ObjectPath, ColumnID, ColumnKey, ListInfo, GroupName, ColumnName, IncludeObjectInfo, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts ListColumns asynchronously, with the result routed through the cached delegate.
        ''' </summary>
        Public Overloads Sub ListColumnsAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal ObjectID As String, ByVal ObjectPath As String, ByVal ColumnID As String, ByVal ColumnKey As String, ByVal ListInfo As String, ByVal GroupName As String, ByVal ColumnName As String, ByVal IncludeObjectInfo As Boolean, ByVal userState As Object)
            If (Me.ListColumnsOperationCompleted Is Nothing) Then
                Me.ListColumnsOperationCompleted = AddressOf Me.OnListColumnsOperationCompleted
            End If
            ' Must keep the blocking ListColumns order, which InvokeAsync uses to serialize.
            Me.InvokeAsync("ListColumns", New Object() {domain, UserName, Password, IP, ObjectID, ObjectPath, ColumnID, ColumnKey, ListInfo, GroupName, ColumnName, IncludeObjectInfo}, Me.ListColumnsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Invoked once the ListColumns request ends. With no subscriber, it returns without
        ''' building anything.
        ''' </summary>
        Private Sub OnListColumnsOperationCompleted(ByVal arg As Object)
            If (Not (Me.ListColumnsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args carry the raw Results array, where the DataSet sits first.
                RaiseEvent ListColumnsCompleted(Me, New ListColumnsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The shortest contract here: the four common arguments plus IgnorePerms. It returns a
        ''' DataSet.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belrozo/belrozoservices/internal/ListCompanies", RequestNamespace:="http://belrozo/belrozoservices/internal/", ResponseNamespace:="http://belrozo/belrozoservices/internal/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ListCompanies(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal IgnorePerms As Boolean) As System.Data.DataSet
            ' Five arguments, in declaration order.
            Dim results() As Object = Me.Invoke("ListCompanies", New Object() {domain, UserName, Password, IP, IgnorePerms})
            ' A missing data set comes back as Nothing.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Overload without state for ListCompanies.
        ''' </summary>
        Public Overloads Sub ListCompaniesAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal IgnorePerms As Boolean)
            Me.ListCompaniesAsync(domain, UserName, Password, IP, IgnorePerms, Nothing)
        End Sub
        
        ''' <summary>
        ''' Lazily creates the ListCompanies callback, then starts the request.
        ''' </summary>
        Public Overloads Sub ListCompaniesAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal IgnorePerms As Boolean, ByVal userState As Object)
            If (Me.ListCompaniesOperationCompleted Is Nothing) Then
                Me.ListCompaniesOperationCompleted = AddressOf Me.OnListCompaniesOperationCompleted
            End If
            ' Same five values and order as the blocking call.
            Me.InvokeAsync("ListCompanies", New Object() {domain, UserName, Password, IP, IgnorePerms}, Me.ListCompaniesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises ListCompaniesCompleted when a handler is attached. Otherwise the finished call is
        ''' discarded.
        ''' </summary>
        Private Sub OnListCompaniesOperationCompleted(ByVal arg As Object)
            If (Not (Me.ListCompaniesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the outcome for handlers, with Error set when the call failed.
                RaiseEvent ListCompaniesCompleted(Me, New ListCompaniesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Blocking call that returns a SimpleMailMessage rather than a DataSet. XmlSerializer
        ''' reads the response into that type, so its public members must match the response element
        ''' names.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belrozo/belrozoservices/internal/LoadMessageInfo", RequestNamespace:="http://belrozo/belrozoservices/internal/", ResponseNamespace:="http://belrozo/belrozoservices/internal/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LoadMessageInfo(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal DocID As String, ByVal ProcID As String, ByVal includeDigitalSignedAttachments As Boolean) As SimpleMailMessage
            ' Seven arguments. includeDigitalSignedAttachments is the only Boolean and comes last.
            Dim results() As Object = Me.Invoke("LoadMessageInfo", New Object() {domain, UserName, Password, IP, DocID, ProcID, includeDigitalSignedAttachments})
            ' The cast to SimpleMailMessage passes Nothing through if the response has no message.
            Return CType(results(0),SimpleMailMessage)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub LoadMessageInfoAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal DocID As String, ByVal ProcID As String, ByVal includeDigitalSignedAttachments As Boolean)
            Me.LoadMessageInfoAsync(domain, UserName, Password, IP, DocID, ProcID, includeDigitalSignedAttachments, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts LoadMessageInfo in the background, creating its callback on the first call.
        ''' </summary>
        Public Overloads Sub LoadMessageInfoAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal DocID As String, ByVal ProcID As String, ByVal includeDigitalSignedAttachments As Boolean, ByVal userState As Object)
            If (Me.LoadMessageInfoOperationCompleted Is Nothing) Then
                Me.LoadMessageInfoOperationCompleted = AddressOf Me.OnLoadMessageInfoOperationCompleted
            End If
            ' Order must match the blocking LoadMessageInfo, whose signature drives serialization.
            Me.InvokeAsync("LoadMessageInfo", New Object() {domain, UserName, Password, IP, DocID, ProcID, includeDigitalSignedAttachments}, Me.LoadMessageInfoOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises LoadMessageInfoCompleted only if someone listens.
        ''' </summary>
        Private Sub OnLoadMessageInfoOperationCompleted(ByVal arg As Object)
            If (Not (Me.LoadMessageInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState pass straight through to the handler's
                ' args.
                RaiseEvent LoadMessageInfoCompleted(Me, New LoadMessageInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Blocking call that sends one QueryString value along with the four common arguments and
        ''' returns an Integer.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belrozo/belrozoservices/internal/SaveQueryString", RequestNamespace:="http://belrozo/belrozoservices/internal/", ResponseNamespace:="http://belrozo/belrozoservices/internal/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveQueryString(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal QueryString As String) As Integer
            ' Five arguments, serialized by position.
            Dim results() As Object = Me.Invoke("SaveQueryString", New Object() {domain, UserName, Password, IP, QueryString})
            ' An absent return value becomes 0 through CType instead of raising an error.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Overload without state for SaveQueryString.
        ''' </summary>
        Public Overloads Sub SaveQueryStringAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal QueryString As String)
            Me.SaveQueryStringAsync(domain, UserName, Password, IP, QueryString, Nothing)
        End Sub
        
        ''' <summary>
        ''' Caches the SaveQueryString callback on first use and starts the request without waiting.
        ''' </summary>
        Public Overloads Sub SaveQueryStringAsync(ByVal domain As String, ByVal UserName As String, ByVal Password As String, ByVal IP As String, ByVal QueryString As String, ByVal userState As Object)
            If (Me.SaveQueryStringOperationCompleted Is Nothing) Then
                Me.SaveQueryStringOperationCompleted = AddressOf Me.OnSaveQueryStringOperationCompleted
            End If
            ' Same order as the blocking SaveQueryString method.
            Me.InvokeAsync("SaveQueryString", New Object() {domain, UserName, Password, IP, QueryString}, Me.SaveQueryStringOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises SaveQueryStringCompleted when a handler is attached. Otherwise the result is
        ''' discarded.
        ''' </summary>
        Private Sub OnSaveQueryStringOperationCompleted(ByVal arg As Object)
            If (Not (Me.SaveQueryStringCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args carry the Integer result as the first element of Results.
                RaiseEvent SaveQueryStringCompleted(Me, New SaveQueryStringCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base method and forwards unchanged. The base class finds the running call by
        ''' the userState object that was passed to an Async overload.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Treats an address as local only when its host is localhost, in any letter case, and its
        ''' port is 1024 or higher. Both the constructor and the Url setter call it to decide on
        ''' default credentials.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing, or the String.Empty instance itself, returns False before any parsing. Any
            ' other string goes to New Uri below.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' New Uri throws on a malformed or relative address. That exception then escapes from
            ' the constructor or the Url setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Examples: localhost on port 8080 passes both tests and gives True. LOCALHOST on port
            ' 5000 also gives True, because the comparison ignores case. Localhost with no port
            ' uses the scheme default, 80 for http, which fails the port test and gives False. A
            ' loopback address written as numbers gives False, because only the host text is
            ' compared.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            ' Every address that fails either test counts as remote.
            Return false
        End Function
    End Class
    
End Namespace
