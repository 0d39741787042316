Namespace Users
    
    ''' <summary>
    ''' Outcome of an event-based GetUserID call. The constructor is Friend, so only code in this
    ''' assembly creates it, and other code can only read it. DebuggerStepThrough makes the debugger
    ''' step over these members. DesignerCategory "code" opens the file in the code editor instead
    ''' of a designer.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetUserIDCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw return values in the order the proxy unpacked them. The array is kept as passed, not
        ''' copied.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Only the proxy's completion callbacks build this object. They pass the results array
        ''' along with the error, the cancel flag and the caller's token from the finished call.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base class keeps these three values and exposes them as Error, Cancelled and
            ' UserState, which RaiseExceptionIfNecessary checks later.
            MyBase.New(exception, cancelled, userState)
            ' No length or null check happens here. The array is indexed only after the exception
            ' check in Result, so a failed or cancelled call never reaches that read.
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Each read repeats the check and the cast, and nothing is cached, so reading it twice
        ''' gives the same value or the same exception.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                ' Throws before any result is read. A cancelled call raises
                ' InvalidOperationException, and a failed one raises TargetInvocationException
                ' wrapping Error. Handlers should check Error and Cancelled before reading Result.
                Me.RaiseExceptionIfNecessary
                ' Slot 0 holds the operation's return value, and a Nothing there is returned as
                ' Nothing.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' The classes from here on share GetUserIDCompletedEventArgs's shape and exception rule. Only
    ''' the type of Result differs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetUserTokenByAzureADObjectIDCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Filled once by the constructor and read only by Result.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' OnGetUserTokenByAzureADObjectIDOperationCompleted in the proxy builds this object, and
        ''' only when a handler is attached to the event.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Returns the token string from slot 0 under the same rule: the exception check runs
        ''' first.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Carries the outcome of GetUserVarsAsync. Its Result is the single string the operation
    ''' returns.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetUserVarsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' The values arrive in the same order as the InvokeCompletedEventArgs fields the proxy
        ''' copies from: Results, Error, Cancelled and UserState.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                ' A handler that reads Result without checking Error first gets a
                ' TargetInvocationException here, not a Nothing string.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Serves ListContactsToSync. Unlike the string-returning classes above, its Result is a
    ''' DataSet.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ListContactsToSyncCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' If slot 0 holds an object that is not a DataSet, this cast throws InvalidCastException
        ''' instead of returning Nothing.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' A DataSet result can be Nothing, so check it before reading Tables.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Serves ListTreeUsers, with the same DataSet result shape as
    ''' ListContactsToSyncCompletedEventArgs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ListTreeUsersCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Has the same cast and the same Nothing case as
        ''' ListContactsToSyncCompletedEventArgs.Result.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Serves ListSignatures. The SignatureID and RoleID sent with the call do not appear here;
    ''' only the returned DataSet does.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ListSignaturesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' The DataSet is returned as received, and its tables and columns are not checked.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Serves ValidateLogin, and is the only class in this group whose Result is a value type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ValidateLoginCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' The caller's userState passes through unchanged, so a handler can match this completion
        ''' to the call that started it.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' A reply holding a boxed 3 gives 3. A successful reply with slot 0 empty gives 0, and a
        ''' failed call throws instead of giving a number.
        ''' </summary>
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' CType turns a Nothing in slot 0 into 0, so a result of 0 does not distinguish an
                ' empty reply from a real zero.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Serves ListEmailFolders, with the same DataSet result and exception rule as the other list
    ''' operations.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ListEmailFoldersCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Handlers should test Cancelled as well as Error, because a cancelled call throws here as
        ''' well.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Each delegate takes its own event args type, which fixes the Result type at compile time.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub GetUserIDCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserIDCompletedEventArgs)
    
    ''' <summary>
    ''' The Users proxy raises this with itself as sender. Any handler attached to
    ''' GetUserTokenByAzureADObjectIDCompleted must match this signature.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub GetUserTokenByAzureADObjectIDCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserTokenByAzureADObjectIDCompletedEventArgs)
    
    ''' <summary>
    ''' Paired with GetUserVarsCompletedEventArgs. The handler runs only if it is attached before
    ''' the async call completes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub GetUserVarsCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserVarsCompletedEventArgs)
    
    ''' <summary>
    ''' Paired with ListContactsToSyncCompletedEventArgs. The Users proxy passes itself as sender.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub ListContactsToSyncCompletedEventHandler(ByVal sender As Object, ByVal e As ListContactsToSyncCompletedEventArgs)
    
    ''' <summary>
    ''' Paired with ListTreeUsersCompletedEventArgs. Attach it before calling ListTreeUsersAsync, or
    ''' the result is dropped.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub ListTreeUsersCompletedEventHandler(ByVal sender As Object, ByVal e As ListTreeUsersCompletedEventArgs)
    
    ''' <summary>
    ''' Paired with ListSignaturesCompletedEventArgs. The Users proxy passes itself as sender.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub ListSignaturesCompletedEventHandler(ByVal sender As Object, ByVal e As ListSignaturesCompletedEventArgs)
    
    ''' <summary>
    ''' Paired with ValidateLoginCompletedEventArgs, whose Integer Result has the zero caveat noted
    ''' above.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub ValidateLoginCompletedEventHandler(ByVal sender As Object, ByVal e As ValidateLoginCompletedEventArgs)
    
    ''' <summary>
    ''' Paired with ListEmailFoldersCompletedEventArgs. The Users proxy passes itself as sender.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub ListEmailFoldersCompletedEventHandler(ByVal sender As Object, ByVal e As ListEmailFoldersCompletedEventArgs)
    
End Namespace
