' Declares the client-side WCF service contract for document operations: listing documents,
' binaries and group boxes as ADO.NET DataSets, saving pre-registration data, attachments and
' statuses, generating a counter string and registering an email reply. Every operation takes Auth
' first and is declared twice, once blocking and once returning a Task, and both forms are bound
' to the same Action and ReplyAction so they exchange identical messages. Only the blocking
' declarations carry the APIException fault contract. Results are loosely typed as DataSet,
' DataTable, Integer or String, so callers must know the table layout or value meaning that the
' service sends.
Namespace APIDocs
    
    ''' <summary>
    ''' ConfigurationName must match the contract name in the client endpoint configuration; it is
    ''' independent of the interface's declared name.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="APIDocs.IDocs")>  _
    Public Interface IDocs
        
        ''' <summary>
        ''' updateCircReadDate is a String rather than a Boolean, so whatever text is passed is sent
        ''' unchanged; the returned DataSet is deserialized from the reply, with tables and columns
        ''' defined by the service.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDocs/ListBinary", ReplyAction:="http://tempuri.org/IDocs/ListBinaryResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(APIException), Action:="http://tempuri.org/IDocs/ListBinaryAPIExceptionFault", Name:="APIException", [Namespace]:="http://schemas.datacontract.org/2004/07/Belrozo.Common")>  _
        Function ListBinary(ByVal Auth As Auth, ByVal strFileID As String, ByVal updateCircReadDate As String) As System.Data.DataSet
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDocs/ListBinary", ReplyAction:="http://tempuri.org/IDocs/ListBinaryResponse")>  _
        Function ListBinaryAsync(ByVal Auth As Auth, ByVal strFileID As String, ByVal updateCircReadDate As String) As System.Threading.Tasks.Task(Of System.Data.DataSet)
        
        ''' <summary>
        ''' Eight Boolean flags sit next to each other and are matched by position, so swapping two
        ''' of them still compiles but asks the service for different content; passing them as named
        ''' arguments guards against that.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDocs/ListDoc", ReplyAction:="http://tempuri.org/IDocs/ListDocResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(APIException), Action:="http://tempuri.org/IDocs/ListDocAPIExceptionFault", Name:="APIException", [Namespace]:="http://schemas.datacontract.org/2004/07/Belrozo.Common")>  _
        Function ListDoc(ByVal Auth As Auth, ByVal DocID As String, ByVal IncludeCompanyInfo As Boolean, ByVal IncludeSupportTypeInfo As Boolean, ByVal IncludeDynamicFields As Boolean, ByVal IncludeBinaries As Boolean, ByVal IgnorePerms As Boolean, ByVal ListFull As Boolean, ByVal ListFilters As Boolean, ByVal ListResults As Boolean) As System.Data.DataSet
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDocs/ListDoc", ReplyAction:="http://tempuri.org/IDocs/ListDocResponse")>  _
        Function ListDocAsync(ByVal Auth As Auth, ByVal DocID As String, ByVal IncludeCompanyInfo As Boolean, ByVal IncludeSupportTypeInfo As Boolean, ByVal IncludeDynamicFields As Boolean, ByVal IncludeBinaries As Boolean, ByVal IgnorePerms As Boolean, ByVal ListFull As Boolean, ByVal ListFilters As Boolean, ByVal ListResults As Boolean) As System.Threading.Tasks.Task(Of System.Data.DataSet)
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDocs/ListGroupBoxes", ReplyAction:="http://tempuri.org/IDocs/ListGroupBoxesResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(APIException), Action:="http://tempuri.org/IDocs/ListGroupBoxesAPIExceptionFault", Name:="APIException", [Namespace]:="http://schemas.datacontract.org/2004/07/Belrozo.Common")>  _
        Function ListGroupBoxes(ByVal Auth As Auth, ByVal OwnerUserID As String) As System.Data.DataSet
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDocs/ListGroupBoxes", ReplyAction:="http://tempuri.org/IDocs/ListGroupBoxesResponse")>  _
        Function ListGroupBoxesAsync(ByVal Auth As Auth, ByVal OwnerUserID As String) As System.Threading.Tasks.Task(Of System.Data.DataSet)
        
        ''' <summary>
        ''' FileIDList and DocBoxNumberIDList travel as two separate String arrays, and nothing in
        ''' this contract ties their lengths or order together.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDocs/SaveDocsPreRegisterInfo", ReplyAction:="http://tempuri.org/IDocs/SaveDocsPreRegisterInfoResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(APIException), Action:="http://tempuri.org/IDocs/SaveDocsPreRegisterInfoAPIExceptionFault", Name:="APIException", [Namespace]:="http://schemas.datacontract.org/2004/07/Belrozo.Common")>  _
        Function SaveDocsPreRegisterInfo(ByVal Auth As Auth, ByVal FileIDList() As String, ByVal DocBoxNumberIDList() As String, ByVal DocInfo As PreRegistrationDocInfo, ByVal CircInfo As PreRegistrationCircInfo) As Integer
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDocs/SaveDocsPreRegisterInfo", ReplyAction:="http://tempuri.org/IDocs/SaveDocsPreRegisterInfoResponse")>  _
        Function SaveDocsPreRegisterInfoAsync(ByVal Auth As Auth, ByVal FileIDList() As String, ByVal DocBoxNumberIDList() As String, ByVal DocInfo As PreRegistrationDocInfo, ByVal CircInfo As PreRegistrationCircInfo) As System.Threading.Tasks.Task(Of Integer)
        
        ''' <summary>
        ''' The counter comes back as text, not as a number; DocSubTypeID is sent as an Integer
        ''' while CompanyID is sent as a String.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDocs/GenerateCounter", ReplyAction:="http://tempuri.org/IDocs/GenerateCounterResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(APIException), Action:="http://tempuri.org/IDocs/GenerateCounterAPIExceptionFault", Name:="APIException", [Namespace]:="http://schemas.datacontract.org/2004/07/Belrozo.Common")>  _
        Function GenerateCounter(ByVal Auth As Auth, ByVal DocSubTypeID As Integer, ByVal WriteToLog As Boolean, ByVal CompanyID As String, ByVal IsSpecialNumbering As Boolean) As String
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDocs/GenerateCounter", ReplyAction:="http://tempuri.org/IDocs/GenerateCounterResponse")>  _
        Function GenerateCounterAsync(ByVal Auth As Auth, ByVal DocSubTypeID As Integer, ByVal WriteToLog As Boolean, ByVal CompanyID As String, ByVal IsSpecialNumbering As Boolean) As System.Threading.Tasks.Task(Of String)
        
        ''' <summary>
        ''' The whole file travels inside the request as a Byte array, so message size grows with
        ''' the file and is bounded by the configured message size limits; the reply is a single
        ''' DataTable rather than a DataSet.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDocs/SaveExpedientProfAttachmet", ReplyAction:="http://tempuri.org/IDocs/SaveExpedientProfAttachmetResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(APIException), Action:="http://tempuri.org/IDocs/SaveExpedientProfAttachmetAPIExceptionFault", Name:="APIException", [Namespace]:="http://schemas.datacontract.org/2004/07/Belrozo.Common")>  _
        Function SaveExpedientProfAttachmet(ByVal Auth As Auth, ByVal docID As String, ByVal attachFileName As String, ByVal attachFileBinary() As Byte) As System.Data.DataTable
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDocs/SaveExpedientProfAttachmet", ReplyAction:="http://tempuri.org/IDocs/SaveExpedientProfAttachmetResponse")>  _
        Function SaveExpedientProfAttachmetAsync(ByVal Auth As Auth, ByVal docID As String, ByVal attachFileName As String, ByVal attachFileBinary() As Byte) As System.Threading.Tasks.Task(Of System.Data.DataTable)
        
        ''' <summary>
        ''' Like the profile attachment call, this sends the file bytes inline; isMainFile and
        ''' IsMajorVersion are Strings, so this contract performs no check on their values before
        ''' sending.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDocs/SaveAttach", ReplyAction:="http://tempuri.org/IDocs/SaveAttachResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(APIException), Action:="http://tempuri.org/IDocs/SaveAttachAPIExceptionFault", Name:="APIException", [Namespace]:="http://schemas.datacontract.org/2004/07/Belrozo.Common")>  _
        Function SaveAttach(ByVal Auth As Auth, ByVal DocID As String, ByVal FileID As String, ByVal FileBin() As Byte, ByVal Name As String, ByVal FileName As String, ByVal Comments As String, ByVal isMainFile As String, ByVal IsMajorVersion As String) As Integer
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDocs/SaveAttach", ReplyAction:="http://tempuri.org/IDocs/SaveAttachResponse")>  _
        Function SaveAttachAsync(ByVal Auth As Auth, ByVal DocID As String, ByVal FileID As String, ByVal FileBin() As Byte, ByVal Name As String, ByVal FileName As String, ByVal Comments As String, ByVal isMainFile As String, ByVal IsMajorVersion As String) As System.Threading.Tasks.Task(Of Integer)
        
        ''' <summary>
        ''' All six arguments after Auth, including the two flag-like ones, are Strings matched by
        ''' position, so a misordered call compiles cleanly and sends the values to the wrong
        ''' fields.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDocs/SaveStatus", ReplyAction:="http://tempuri.org/IDocs/SaveStatusResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(APIException), Action:="http://tempuri.org/IDocs/SaveStatusAPIExceptionFault", Name:="APIException", [Namespace]:="http://schemas.datacontract.org/2004/07/Belrozo.Common")>  _
        Function SaveStatus(ByVal Auth As Auth, ByVal StatusID As String, ByVal DocID As String, ByVal DocStatusTypeID As String, ByVal Comments As String, ByVal AlertMeWhenSentFromExpedient As String, ByVal WithDeliverNote As String) As Integer
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDocs/SaveStatus", ReplyAction:="http://tempuri.org/IDocs/SaveStatusResponse")>  _
        Function SaveStatusAsync(ByVal Auth As Auth, ByVal StatusID As String, ByVal DocID As String, ByVal DocStatusTypeID As String, ByVal Comments As String, ByVal AlertMeWhenSentFromExpedient As String, ByVal WithDeliverNote As String) As System.Threading.Tasks.Task(Of Integer)
        
        ''' <summary>
        ''' Unlike the other save-style operations, here the identifiers are Integers and the two
        ''' switches are real Booleans, so no string conversion is needed before the call.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDocs/RegisterEmailReply", ReplyAction:="http://tempuri.org/IDocs/RegisterEmailReplyResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(APIException), Action:="http://tempuri.org/IDocs/RegisterEmailReplyAPIExceptionFault", Name:="APIException", [Namespace]:="http://schemas.datacontract.org/2004/07/Belrozo.Common")>  _
        Function RegisterEmailReply(ByVal Auth As Auth, ByVal MailDocID As Integer, ByVal EmailFileID As Integer, ByVal ReplyDocID As Integer, ByVal ReplyMainFileID As Integer, ByVal CreateRegister As Boolean, ByVal CheckIn As Boolean) As Integer
        
        ''' <summary>
        ''' The Task-based twin maps to the same RegisterEmailReply message, and awaiting it yields
        ''' the same Integer the blocking form returns.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDocs/RegisterEmailReply", ReplyAction:="http://tempuri.org/IDocs/RegisterEmailReplyResponse")>  _
        Function RegisterEmailReplyAsync(ByVal Auth As Auth, ByVal MailDocID As Integer, ByVal EmailFileID As Integer, ByVal ReplyDocID As Integer, ByVal ReplyMainFileID As Integer, ByVal CreateRegister As Boolean, ByVal CheckIn As Boolean) As System.Threading.Tasks.Task(Of Integer)
    End Interface
End Namespace
