' Handler shape for the completion event of the ListAppVars asynchronous web-service call.
Namespace App
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub ListAppVarsCompletedEventHandler(ByVal sender As Object, ByVal e As ListAppVarsCompletedEventArgs)
    
End Namespace
