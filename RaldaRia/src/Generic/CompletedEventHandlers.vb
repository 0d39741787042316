' These delegates are handler types for the event-based asynchronous pattern of a
' System.Web.Services proxy. Each is the signature a listener uses when the matching list, load or
' save call finishes, and it receives the sender and a call-specific event-args object carrying
' that call's outcome. All nine share the same shape and differ only in the args type, so a
' handler must be declared with the args type of the exact call it listens to in order to read
' that call's typed result.
Namespace Generic
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub ListColumnsCompletedEventHandler(ByVal sender As Object, ByVal e As ListColumnsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub ListCompaniesCompletedEventHandler(ByVal sender As Object, ByVal e As ListCompaniesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub ListContentCompletedEventHandler(ByVal sender As Object, ByVal e As ListContentCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub ListFilesCompletedEventHandler(ByVal sender As Object, ByVal e As ListFilesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub ListFilesVersionCompletedEventHandler(ByVal sender As Object, ByVal e As ListFilesVersionCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub LoadMessageInfoCompletedEventHandler(ByVal sender As Object, ByVal e As LoadMessageInfoCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub SaveFileCompletedEventHandler(ByVal sender As Object, ByVal e As SaveFileCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub SaveFileIMPrintCompletedEventHandler(ByVal sender As Object, ByVal e As SaveFileIMPrintCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub SaveQueryStringCompletedEventHandler(ByVal sender As Object, ByVal e As SaveQueryStringCompletedEventArgs)
    
End Namespace
