' Declares the client-side WCF service contract for attachment operations. Each operation takes an
' Auth value first and is declared twice: once as a blocking call and once as a Task-returning
' twin bound to the same Action and ReplyAction, so both forms exchange the same messages. Callers
' pick one form per call, and nothing in the contract imposes an order between operations. Only
' the blocking declarations name APIException as a fault contract, which lets a client catch that
' fault as a typed FaultException(Of APIException).
Namespace APIAttachments
    
    ''' <summary>
    ''' ConfigurationName is the key that a client endpoint's contract setting must use to bind this
    ''' interface, so renaming the interface or its namespace does not by itself change that
    ''' binding.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="APIAttachments.IAttachments")>  _
    Public Interface IAttachments
        
        ''' <summary>
        ''' Parameter names become the element names of the request message, so renaming Auth,
        ''' Attachment or recordType breaks the exchange with the service even though Visual Basic
        ''' callers that pass arguments by position still compile.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAttachments/CheckIn", ReplyAction:="http://tempuri.org/IAttachments/CheckInResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(APIException), Action:="http://tempuri.org/IAttachments/CheckInAPIExceptionFault", Name:="APIException", [Namespace]:="http://schemas.datacontract.org/2004/07/Belrozo.Common")>  _
        Function CheckIn(ByVal Auth As Auth, ByVal Attachment As Attachment, ByVal recordType As String) As Integer
        
        ''' <summary>
        ''' Shares CheckIn's Action and ReplyAction, so it is the same operation on the wire; the
        ''' Integer arrives as the task's result instead of a direct return value.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAttachments/CheckIn", ReplyAction:="http://tempuri.org/IAttachments/CheckInResponse")>  _
        Function CheckInAsync(ByVal Auth As Auth, ByVal Attachment As Attachment, ByVal recordType As String) As System.Threading.Tasks.Task(Of Integer)
        
        ''' <summary>
        ''' Identifies the file by a String FileID rather than by an Attachment object, and passes
        ''' recordType the same way CheckIn does.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAttachments/CheckOut", ReplyAction:="http://tempuri.org/IAttachments/CheckOutResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(APIException), Action:="http://tempuri.org/IAttachments/CheckOutAPIExceptionFault", Name:="APIException", [Namespace]:="http://schemas.datacontract.org/2004/07/Belrozo.Common")>  _
        Function CheckOut(ByVal Auth As Auth, ByVal FileID As String, ByVal recordType As String) As Integer
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAttachments/CheckOut", ReplyAction:="http://tempuri.org/IAttachments/CheckOutResponse")>  _
        Function CheckOutAsync(ByVal Auth As Auth, ByVal FileID As String, ByVal recordType As String) As System.Threading.Tasks.Task(Of Integer)
        
        ''' <summary>
        ''' The two save operations have identical parameters and differ only in their Action names,
        ''' so the target area is chosen by which method is called, not by any argument.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAttachments/SaveOutlookFileToTemporaryArea", ReplyAction:="http://tempuri.org/IAttachments/SaveOutlookFileToTemporaryAreaResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(APIException), Action:="http://tempuri.org/IAttachments/SaveOutlookFileToTemporaryAreaAPIExceptionFault", Name:="APIException", [Namespace]:="http://schemas.datacontract.org/2004/07/Belrozo.Common")>  _
        Function SaveOutlookFileToTemporaryArea(ByVal Auth As Auth, ByVal File As OutlookItem) As Integer
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAttachments/SaveOutlookFileToTemporaryArea", ReplyAction:="http://tempuri.org/IAttachments/SaveOutlookFileToTemporaryAreaResponse")>  _
        Function SaveOutlookFileToTemporaryAreaAsync(ByVal Auth As Auth, ByVal File As OutlookItem) As System.Threading.Tasks.Task(Of Integer)
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAttachments/SaveOutlookFileToRegisterArea", ReplyAction:="http://tempuri.org/IAttachments/SaveOutlookFileToRegisterAreaResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(APIException), Action:="http://tempuri.org/IAttachments/SaveOutlookFileToRegisterAreaAPIExceptionFault", Name:="APIException", [Namespace]:="http://schemas.datacontract.org/2004/07/Belrozo.Common")>  _
        Function SaveOutlookFileToRegisterArea(ByVal Auth As Auth, ByVal File As OutlookItem) As Integer
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAttachments/SaveOutlookFileToRegisterArea", ReplyAction:="http://tempuri.org/IAttachments/SaveOutlookFileToRegisterAreaResponse")>  _
        Function SaveOutlookFileToRegisterAreaAsync(ByVal Auth As Auth, ByVal File As OutlookItem) As System.Threading.Tasks.Task(Of Integer)
    End Interface
End Namespace
