Namespace Inbox
    
    ''' <summary>
    ''' Callbacks for the Inbox proxy. Each runs once per finished call, including failed or
    ''' cancelled ones.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub ListInboxCompletedEventHandler(ByVal sender As Object, ByVal e As ListInboxCompletedEventArgs)
    
    ''' <summary>
    ''' ListTasks results arrive in ListTasksCompletedEventArgs. The sender is typed as Object, so
    ''' cast it before calling back into the proxy.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub ListTasksCompletedEventHandler(ByVal sender As Object, ByVal e As ListTasksCompletedEventArgs)
    
    ''' <summary>
    ''' User filter listings come through their own args type, separate from the inbox and task
    ''' listings.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub ListUserFiltersCompletedEventHandler(ByVal sender As Object, ByVal e As ListUserFiltersCompletedEventArgs)
    
    ''' <summary>
    ''' RemoveCirc reports through RemoveCircCompletedEventArgs, so check that object for an error
    ''' before assuming the removal happened.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub RemoveCircCompletedEventHandler(ByVal sender As Object, ByVal e As RemoveCircCompletedEventArgs)
    
    ''' <summary>
    ''' Completion of a filter value update is delivered in
    ''' UpdateFilterValueDetailsCompletedEventArgs, its own args type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub UpdateFilterValueDetailsCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateFilterValueDetailsCompletedEventArgs)
    
End Namespace
