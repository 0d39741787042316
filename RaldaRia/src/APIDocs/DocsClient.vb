' Wraps a remote document service behind a typed client, so callers can list documents, binaries
' and group boxes, save attachments, statuses and pre-registration data, generate counters and
' register email replies. Each operation comes as a blocking call and a Task-returning call, and
' every one forwards its arguments unchanged to the channel that the base ClientBase class builds
' from the chosen endpoint. The client keeps no state of its own beyond that channel. Credentials
' travel in the Auth argument of each call, not on the client, so one instance can serve calls
' made for different Auth values. With Option Strict Off, implicit narrowing conversions and late
' binding compile here without errors.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace APIDocs
    
    ''' <summary>
    ''' The debugger steps over these members, so a breakpoint inside the service call is never
    ''' reached through them. The IDocs interface fixes the operation names and signatures.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class DocsClient
        Inherits System.ServiceModel.ClientBase(Of RaldaRia.APIDocs.IDocs)
        Implements RaldaRia.APIDocs.IDocs
        
        ''' <summary>
        ''' Takes the binding and address from the configuration file. ClientBase throws when the
        ''' configuration holds no endpoint for the IDocs contract, or more than one, because it
        ''' cannot choose.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Selects one named endpoint element from configuration, which is the way to resolve the
        ''' ambiguity when several endpoints exist for the contract.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Keeps the binding of the named configuration but replaces its address, for example to
        ''' point the same settings at another server.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Needs no configuration file at all: the binding and address given here fully define the
        ''' channel.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' The first call through MyBase.Channel opens the channel. Later calls reuse it until the
        ''' client is closed or faults, and a faulted ClientBase must be replaced rather than
        ''' reused. updateCircReadDate is text rather than a Boolean, and the service alone decides
        ''' which strings it accepts.
        ''' </summary>
        Public Function ListBinary(ByVal Auth As RaldaRia.APIDocs.Auth, ByVal strFileID As String, ByVal updateCircReadDate As String) As System.Data.DataSet Implements RaldaRia.APIDocs.IDocs.ListBinary
            Return MyBase.Channel.ListBinary(Auth, strFileID, updateCircReadDate)
        End Function
        
        ''' <summary>
        ''' Returns at once with a Task. A transport failure or service fault comes out when the
        ''' task is awaited, not at this call.
        ''' </summary>
        Public Function ListBinaryAsync(ByVal Auth As RaldaRia.APIDocs.Auth, ByVal strFileID As String, ByVal updateCircReadDate As String) As System.Threading.Tasks.Task(Of System.Data.DataSet) Implements RaldaRia.APIDocs.IDocs.ListBinaryAsync
            Return MyBase.Channel.ListBinaryAsync(Auth, strFileID, updateCircReadDate)
        End Function
        
        ''' <summary>
        ''' The eight Boolean switches go to the service positionally. Swapping two adjacent
        ''' arguments still compiles, so keep the order exactly as in IDocs.
        ''' </summary>
        Public Function ListDoc(ByVal Auth As RaldaRia.APIDocs.Auth, ByVal DocID As String, ByVal IncludeCompanyInfo As Boolean, ByVal IncludeSupportTypeInfo As Boolean, ByVal IncludeDynamicFields As Boolean, ByVal IncludeBinaries As Boolean, ByVal IgnorePerms As Boolean, ByVal ListFull As Boolean, ByVal ListFilters As Boolean, ByVal ListResults As Boolean) As System.Data.DataSet Implements RaldaRia.APIDocs.IDocs.ListDoc
            Return MyBase.Channel.ListDoc(Auth, DocID, IncludeCompanyInfo, IncludeSupportTypeInfo, IncludeDynamicFields, IncludeBinaries, IgnorePerms, ListFull, ListFilters, ListResults)
        End Function
        
        ''' <summary>
        ''' Same argument order as ListDoc, with the DataSet delivered through the Task.
        ''' </summary>
        Public Function ListDocAsync(ByVal Auth As RaldaRia.APIDocs.Auth, ByVal DocID As String, ByVal IncludeCompanyInfo As Boolean, ByVal IncludeSupportTypeInfo As Boolean, ByVal IncludeDynamicFields As Boolean, ByVal IncludeBinaries As Boolean, ByVal IgnorePerms As Boolean, ByVal ListFull As Boolean, ByVal ListFilters As Boolean, ByVal ListResults As Boolean) As System.Threading.Tasks.Task(Of System.Data.DataSet) Implements RaldaRia.APIDocs.IDocs.ListDocAsync
            Return MyBase.Channel.ListDocAsync(Auth, DocID, IncludeCompanyInfo, IncludeSupportTypeInfo, IncludeDynamicFields, IncludeBinaries, IgnorePerms, ListFull, ListFilters, ListResults)
        End Function
        
        ''' <summary>
        ''' Passes OwnerUserID as text. Any filtering by owner happens on the service side.
        ''' </summary>
        Public Function ListGroupBoxes(ByVal Auth As RaldaRia.APIDocs.Auth, ByVal OwnerUserID As String) As System.Data.DataSet Implements RaldaRia.APIDocs.IDocs.ListGroupBoxes
            Return MyBase.Channel.ListGroupBoxes(Auth, OwnerUserID)
        End Function
        
        Public Function ListGroupBoxesAsync(ByVal Auth As RaldaRia.APIDocs.Auth, ByVal OwnerUserID As String) As System.Threading.Tasks.Task(Of System.Data.DataSet) Implements RaldaRia.APIDocs.IDocs.ListGroupBoxesAsync
            Return MyBase.Channel.ListGroupBoxesAsync(Auth, OwnerUserID)
        End Function
        
        ''' <summary>
        ''' Both ID arrays go out as they are. Nothing here checks their lengths, their contents or
        ''' null, so any pairing between files and box numbers is up to the caller and the service.
        ''' The Integer result is whatever the service reports.
        ''' </summary>
        Public Function SaveDocsPreRegisterInfo(ByVal Auth As RaldaRia.APIDocs.Auth, ByVal FileIDList() As String, ByVal DocBoxNumberIDList() As String, ByVal DocInfo As RaldaRia.APIDocs.PreRegistrationDocInfo, ByVal CircInfo As RaldaRia.APIDocs.PreRegistrationCircInfo) As Integer Implements RaldaRia.APIDocs.IDocs.SaveDocsPreRegisterInfo
            Return MyBase.Channel.SaveDocsPreRegisterInfo(Auth, FileIDList, DocBoxNumberIDList, DocInfo, CircInfo)
        End Function
        
        Public Function SaveDocsPreRegisterInfoAsync(ByVal Auth As RaldaRia.APIDocs.Auth, ByVal FileIDList() As String, ByVal DocBoxNumberIDList() As String, ByVal DocInfo As RaldaRia.APIDocs.PreRegistrationDocInfo, ByVal CircInfo As RaldaRia.APIDocs.PreRegistrationCircInfo) As System.Threading.Tasks.Task(Of Integer) Implements RaldaRia.APIDocs.IDocs.SaveDocsPreRegisterInfoAsync
            Return MyBase.Channel.SaveDocsPreRegisterInfoAsync(Auth, FileIDList, DocBoxNumberIDList, DocInfo, CircInfo)
        End Function
        
        ''' <summary>
        ''' Returns the counter as a string built by the service. DocSubTypeID, CompanyID and
        ''' IsSpecialNumbering only select which sequence is used there.
        ''' </summary>
        Public Function GenerateCounter(ByVal Auth As RaldaRia.APIDocs.Auth, ByVal DocSubTypeID As Integer, ByVal WriteToLog As Boolean, ByVal CompanyID As String, ByVal IsSpecialNumbering As Boolean) As String Implements RaldaRia.APIDocs.IDocs.GenerateCounter
            Return MyBase.Channel.GenerateCounter(Auth, DocSubTypeID, WriteToLog, CompanyID, IsSpecialNumbering)
        End Function
        
        Public Function GenerateCounterAsync(ByVal Auth As RaldaRia.APIDocs.Auth, ByVal DocSubTypeID As Integer, ByVal WriteToLog As Boolean, ByVal CompanyID As String, ByVal IsSpecialNumbering As Boolean) As System.Threading.Tasks.Task(Of String) Implements RaldaRia.APIDocs.IDocs.GenerateCounterAsync
            Return MyBase.Channel.GenerateCounterAsync(Auth, DocSubTypeID, WriteToLog, CompanyID, IsSpecialNumbering)
        End Function
        
        ''' <summary>
        ''' The whole attachment is serialized into a single message, so its size is bounded by the
        ''' message size limits of the configured binding, not by this method.
        ''' </summary>
        Public Function SaveExpedientProfAttachmet(ByVal Auth As RaldaRia.APIDocs.Auth, ByVal docID As String, ByVal attachFileName As String, ByVal attachFileBinary() As Byte) As System.Data.DataTable Implements RaldaRia.APIDocs.IDocs.SaveExpedientProfAttachmet
            Return MyBase.Channel.SaveExpedientProfAttachmet(Auth, docID, attachFileName, attachFileBinary)
        End Function
        
        Public Function SaveExpedientProfAttachmetAsync(ByVal Auth As RaldaRia.APIDocs.Auth, ByVal docID As String, ByVal attachFileName As String, ByVal attachFileBinary() As Byte) As System.Threading.Tasks.Task(Of System.Data.DataTable) Implements RaldaRia.APIDocs.IDocs.SaveExpedientProfAttachmetAsync
            Return MyBase.Channel.SaveExpedientProfAttachmetAsync(Auth, docID, attachFileName, attachFileBinary)
        End Function
        
        ''' <summary>
        ''' isMainFile and IsMajorVersion are strings, not Booleans, and pass through untouched.
        ''' FileBin rides in the same message as the metadata, so the binding's size limits apply.
        ''' </summary>
        Public Function SaveAttach(ByVal Auth As RaldaRia.APIDocs.Auth, ByVal DocID As String, ByVal FileID As String, ByVal FileBin() As Byte, ByVal Name As String, ByVal FileName As String, ByVal Comments As String, ByVal isMainFile As String, ByVal IsMajorVersion As String) As Integer Implements RaldaRia.APIDocs.IDocs.SaveAttach
            Return MyBase.Channel.SaveAttach(Auth, DocID, FileID, FileBin, Name, FileName, Comments, isMainFile, IsMajorVersion)
        End Function
        
        Public Function SaveAttachAsync(ByVal Auth As RaldaRia.APIDocs.Auth, ByVal DocID As String, ByVal FileID As String, ByVal FileBin() As Byte, ByVal Name As String, ByVal FileName As String, ByVal Comments As String, ByVal isMainFile As String, ByVal IsMajorVersion As String) As System.Threading.Tasks.Task(Of Integer) Implements RaldaRia.APIDocs.IDocs.SaveAttachAsync
            Return MyBase.Channel.SaveAttachAsync(Auth, DocID, FileID, FileBin, Name, FileName, Comments, isMainFile, IsMajorVersion)
        End Function
        
        ''' <summary>
        ''' Every argument after Auth is text, including the two flag-like ones. Their accepted
        ''' forms are defined by the service, not checked here.
        ''' </summary>
        Public Function SaveStatus(ByVal Auth As RaldaRia.APIDocs.Auth, ByVal StatusID As String, ByVal DocID As String, ByVal DocStatusTypeID As String, ByVal Comments As String, ByVal AlertMeWhenSentFromExpedient As String, ByVal WithDeliverNote As String) As Integer Implements RaldaRia.APIDocs.IDocs.SaveStatus
            Return MyBase.Channel.SaveStatus(Auth, StatusID, DocID, DocStatusTypeID, Comments, AlertMeWhenSentFromExpedient, WithDeliverNote)
        End Function
        
        Public Function SaveStatusAsync(ByVal Auth As RaldaRia.APIDocs.Auth, ByVal StatusID As String, ByVal DocID As String, ByVal DocStatusTypeID As String, ByVal Comments As String, ByVal AlertMeWhenSentFromExpedient As String, ByVal WithDeliverNote As String) As System.Threading.Tasks.Task(Of Integer) Implements RaldaRia.APIDocs.IDocs.SaveStatusAsync
            Return MyBase.Channel.SaveStatusAsync(Auth, StatusID, DocID, DocStatusTypeID, Comments, AlertMeWhenSentFromExpedient, WithDeliverNote)
        End Function
        
        ''' <summary>
        ''' Unlike most operations here, the IDs are typed as Integer. CreateRegister and CheckIn
        ''' are passed as real Booleans.
        ''' </summary>
        Public Function RegisterEmailReply(ByVal Auth As RaldaRia.APIDocs.Auth, ByVal MailDocID As Integer, ByVal EmailFileID As Integer, ByVal ReplyDocID As Integer, ByVal ReplyMainFileID As Integer, ByVal CreateRegister As Boolean, ByVal CheckIn As Boolean) As Integer Implements RaldaRia.APIDocs.IDocs.RegisterEmailReply
            Return MyBase.Channel.RegisterEmailReply(Auth, MailDocID, EmailFileID, ReplyDocID, ReplyMainFileID, CreateRegister, CheckIn)
        End Function
        
        ''' <summary>
        ''' Task-based form of RegisterEmailReply with the same arguments and the same Integer
        ''' result.
        ''' </summary>
        Public Function RegisterEmailReplyAsync(ByVal Auth As RaldaRia.APIDocs.Auth, ByVal MailDocID As Integer, ByVal EmailFileID As Integer, ByVal ReplyDocID As Integer, ByVal ReplyMainFileID As Integer, ByVal CreateRegister As Boolean, ByVal CheckIn As Boolean) As System.Threading.Tasks.Task(Of Integer) Implements RaldaRia.APIDocs.IDocs.RegisterEmailReplyAsync
            Return MyBase.Channel.RegisterEmailReplyAsync(Auth, MailDocID, EmailFileID, ReplyDocID, ReplyMainFileID, CreateRegister, CheckIn)
        End Function
    End Class
End Namespace
