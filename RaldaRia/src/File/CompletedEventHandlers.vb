Namespace File
    
    ''' <summary>
    ''' Each handler is tied to one operation of the File proxy, so a handler only sees completions
    ''' of that operation.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub ConvertMsgToEMLCompletedEventHandler(ByVal sender As Object, ByVal e As ConvertMsgToEMLCompletedEventArgs)
    
    ''' <summary>
    ''' Receives the outcome of SaveFileToRegisterArea through its own event-args type. The sender
    ''' arrives typed as Object, so a handler that needs the raising object must cast it first.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub SaveFileToRegisterAreaCompletedEventHandler(ByVal sender As Object, ByVal e As SaveFileToRegisterAreaCompletedEventArgs)
    
    ''' <summary>
    ''' Outlook items saved to the register area report here, with a result type distinct from the
    ''' plain file save above.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub SaveOutlookFileToRegisterAreaCompletedEventHandler(ByVal sender As Object, ByVal e As SaveOutlookFileToRegisterAreaCompletedEventArgs)
    
    ''' <summary>
    ''' The Extension variant has its own delegate and args type, so its result is read from
    ''' SaveOutlookFileToRegisterAreaExtensionCompletedEventArgs rather than from the plain Outlook
    ''' register-area args.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub SaveOutlookFileToRegisterAreaExtensionCompletedEventHandler(ByVal sender As Object, ByVal e As SaveOutlookFileToRegisterAreaExtensionCompletedEventArgs)
    
    ''' <summary>
    ''' Outlook items and webmail use separate operations and handlers. This handler does not
    ''' receive SaveWebmailToTemporaryArea completions.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub SaveOutlookFileToTemporaryAreaCompletedEventHandler(ByVal sender As Object, ByVal e As SaveOutlookFileToTemporaryAreaCompletedEventArgs)
    
    ''' <summary>
    ''' The Email variant of the Outlook temporary-area save carries its result in
    ''' SaveOutlookFileToTemporaryAreaEmailCompletedEventArgs, separate from the plain
    ''' temporary-area args.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub SaveOutlookFileToTemporaryAreaEmailCompletedEventHandler(ByVal sender As Object, ByVal e As SaveOutlookFileToTemporaryAreaEmailCompletedEventArgs)
    
    ''' <summary>
    ''' The Extension variant follows the same split: its own delegate and its own args type for the
    ''' temporary-area save.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub SaveOutlookFileToTemporaryAreaExtensionCompletedEventHandler(ByVal sender As Object, ByVal e As SaveOutlookFileToTemporaryAreaExtensionCompletedEventArgs)
    
    ''' <summary>
    ''' These three scanning handlers take plain AsyncCompletedEventArgs because the operations
    ''' return no value. Completion only reports success, an error or cancellation.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub SaveScanningFileStampedTifCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    ''' <summary>
    ''' This shares its exact signature with the other two scanning handlers. One method taking
    ''' (Object, AsyncCompletedEventArgs) can be attached to any of them, but the three delegate
    ''' types stay distinct, so a variable of one cannot hold an instance of another.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub SaveScanningFileToOcrPDFCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    ''' <summary>
    ''' There is no result property to inspect, so a handler should check e.Error and e.Cancelled
    ''' before treating the PDF save as done.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub SaveScanningFileToPDFCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    ''' <summary>
    ''' Webmail completions arrive through this delegate, and their result is read from
    ''' SaveWebmailToTemporaryAreaCompletedEventArgs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub SaveWebmailToTemporaryAreaCompletedEventHandler(ByVal sender As Object, ByVal e As SaveWebmailToTemporaryAreaCompletedEventArgs)
    
    ''' <summary>
    ''' The StampPDFPage outcome is delivered in StampPDFPageCompletedEventArgs, its own args type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub StampPDFPageCompletedEventHandler(ByVal sender As Object, ByVal e As StampPDFPageCompletedEventArgs)
    
End Namespace
