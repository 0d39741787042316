Namespace Docs
    
    ''' <summary>
    ''' Delegates for the event-based asynchronous pattern of an ASMX proxy. Each handler gets the
    ''' matching CompletedEventArgs once per finished call, including failed or cancelled ones. If
    ''' the call was started on the Windows Forms UI thread, the handler runs on that thread, so it
    ''' must not block.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub CheckInCompletedEventHandler(ByVal sender As Object, ByVal e As CheckInCompletedEventArgs)
    
    ''' <summary>
    ''' These CheckIn and CheckOut callbacks belong to the ASMX proxy. Completions of the WCF
    ''' operations in APIAttachments never reach them.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub CheckOutCompletedEventHandler(ByVal sender As Object, ByVal e As CheckOutCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub GenerateCounterCompletedEventHandler(ByVal sender As Object, ByVal e As GenerateCounterCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub GetDocNumberCompletedEventHandler(ByVal sender As Object, ByVal e As GetDocNumberCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub ListBinaryCompletedEventHandler(ByVal sender As Object, ByVal e As ListBinaryCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub ListDigitalSignedFilesCompletedEventHandler(ByVal sender As Object, ByVal e As ListDigitalSignedFilesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub ListDocAssociationsCompletedEventHandler(ByVal sender As Object, ByVal e As ListDocAssociationsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub ListDocCompletedEventHandler(ByVal sender As Object, ByVal e As ListDocCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub ListDocsStatusTypesCompletedEventHandler(ByVal sender As Object, ByVal e As ListDocsStatusTypesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub ListDocsTypesCompletedEventHandler(ByVal sender As Object, ByVal e As ListDocsTypesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub ListGroupBoxesCompletedEventHandler(ByVal sender As Object, ByVal e As ListGroupBoxesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub ListMeetingPointsCompletedEventHandler(ByVal sender As Object, ByVal e As ListMeetingPointsCompletedEventArgs)
    
    ''' <summary>
    ''' Attaching the same handler twice makes it run twice per completed call, because events are
    ''' multicast.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub SaveAttachCompletedEventHandler(ByVal sender As Object, ByVal e As SaveAttachCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub SaveDocsPreRegisterInfoCompletedEventHandler(ByVal sender As Object, ByVal e As SaveDocsPreRegisterInfoCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub SaveExpedientProfAttachmetCompletedEventHandler(ByVal sender As Object, ByVal e As SaveExpedientProfAttachmetCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub SaveNewAttachCompletedEventHandler(ByVal sender As Object, ByVal e As SaveNewAttachCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub SaveStatusCompletedEventHandler(ByVal sender As Object, ByVal e As SaveStatusCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub SearchCompletedEventHandler(ByVal sender As Object, ByVal e As SearchCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub UpdateDocSubjectCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateDocSubjectCompletedEventArgs)
    
End Namespace
