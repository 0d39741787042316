' Handler shape for the completion event of the ListProc asynchronous web-service call.
Namespace Procs
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub ListProcCompletedEventHandler(ByVal sender As Object, ByVal e As ListProcCompletedEventArgs)
    
End Namespace
