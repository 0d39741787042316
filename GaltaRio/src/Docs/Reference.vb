Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace Docs
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://belrozo/belrozoservices/internal/")>  _
    Public Class PreRegistrationCircInfo
        
        ''' <summary>
        ''' Sent to the service as XML. XmlSerializer writes the public read/write properties, not
        ''' these private fields, under the XmlType namespace above, and that namespace has to match
        ''' the service's schema for the element to be recognised. The Integer fields start at 0, so
        ''' an ID that is never set is sent as 0.
        ''' </summary>
        Private circTypeIDField As Integer
        
        ''' <summary>
        ''' Backing field for FromID. The class has no constructor and no validation, so any
        ''' Integer, including a negative one, is kept and later serialized unchanged.
        ''' </summary>
        Private fromIDField As Integer
        
        ''' <summary>
        ''' Backing field for ToID. Nothing here relates it to FromID, so equal or reversed values
        ''' are accepted as they are.
        ''' </summary>
        Private toIDField As Integer
        
        ''' <summary>
        ''' Unlike the Integer fields, this starts as Nothing. XmlSerializer leaves out a string
        ''' element whose value is Nothing, so Nothing and an empty string reach the service
        ''' differently.
        ''' </summary>
        Private messageField As String
        
        '''<remarks/>
        Public Property CircTypeID() As Integer
            Get
                ' Returns the stored value unchanged, so reading after a set gives back exactly
                ' what was assigned.
                Return Me.circTypeIDField
            End Get
            Set
                ' There is no range check here. XmlSerializer also goes through this setter when
                ' it reads the element back from XML.
                Me.circTypeIDField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property FromID() As Integer
            Get
                ' Reads the backing field directly, with no conversion.
                Return Me.fromIDField
            End Get
            Set
                ' Stores the caller's value. A stored 0 cannot be told apart from a value that was
                ' never assigned.
                Me.fromIDField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ToID() As Integer
            Get
                ' Reads the backing field directly, with no conversion.
                Return Me.toIDField
            End Get
            Set
                ' Stores the value as given. Whether it must differ from FromID is left to the
                ' caller and the service.
                Me.toIDField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Message() As String
            Get
                ' Returns the reference that is held, which is Nothing if Message was never set.
                Return Me.messageField
            End Get
            Set
                ' Strings are immutable, so later changes in the caller cannot alter the text
                ' stored here.
                Me.messageField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://belrozo/belrozoservices/internal/")>  _
    Public Class PreRegistrationDocInfo
        
        ''' <summary>
        ''' DocSupportTypeID is a String on the wire, although the other IDs here are Integer.
        ''' Changing its type changes the serialized contract with the service.
        ''' </summary>
        Private docSupportTypeIDField As String
        
        '''<remarks/>
        Public Property DocSupportTypeID() As String
            Get
                ' Returns Nothing until a value is set, because String fields start as Nothing.
                Return Me.docSupportTypeIDField
            End Get
            Set
                ' Any text is accepted. A caller holding a number must convert it first; for
                ' example, 12.ToString() stores "12".
                Me.docSupportTypeIDField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class CheckInCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the reply array as it was passed in. Result reads element 0 on every access, so
        ''' the error and cancellation check also repeats on every read.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' This constructor is Friend, so only code inside this assembly can create these
        ''' arguments. The base constructor keeps exception, cancelled and userState for the Error,
        ''' Cancelled and UserState properties.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base class keeps userState, so a handler can match this completion to the call
            ' that started it. That matters when several calls of the same kind overlap.
            MyBase.New(exception, cancelled, userState)
            ' Array assignment shares the reference instead of copying the array. Writing into the
            ' caller's array later would change what Result reads.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Integer
            Get
                ' RaiseExceptionIfNecessary must run before results is read. It throws a
                ' TargetInvocationException wrapping Error when the call failed, and an
                ' InvalidOperationException when it was cancelled. In those cases results may be
                ' Nothing or empty, so indexing it first would fail with an unrelated error that
                ' hides the real cause.
                Me.RaiseExceptionIfNecessary
                ' Only the first element carries the return value. Under VB conversion rules a
                ' Nothing element becomes 0, so a result of 0 does not by itself prove that the
                ' service sent a value.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class CheckOutCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the reply values of the check-out call. Result reads only element 0.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Nothing checks results here. A Nothing array raises NullReferenceException and an empty
        ''' one raises IndexOutOfRangeException, but only when Result is read after a successful
        ''' call.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' RaiseExceptionIfNecessary later tests the error and cancelled values passed here.
            MyBase.New(exception, cancelled, userState)
            ' Shares the reference to the reply array, as the check-in arguments do.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Integer
            Get
                ' As with check-in, an error or cancellation is raised here before element 0 is
                ' read.
                Me.RaiseExceptionIfNecessary
                ' Uses VB's Object-to-Integer conversion. A boxed 7 gives 7, the string "7" also
                ' gives 7, and "x" throws InvalidCastException.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SaveNewAttachCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the reply values for saving a new attachment. Only index 0 is used.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Follows the same contract as the other constructors here: the arguments are stored, not
        ''' validated.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base constructor records the outcome. Error stays Nothing when the call
            ' succeeded.
            MyBase.New(exception, cancelled, userState)
            ' Keeps the reply array so Result can convert it when read.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Integer
            Get
                ' Throws before any conversion when the call failed or was cancelled. A handler
                ' that reads Result without first checking Error or Cancelled must be ready to
                ' catch.
                Me.RaiseExceptionIfNecessary
                ' The conversion runs on every read. Reading Result twice converts element 0 twice
                ' and gives the same Integer both times.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SaveAttachCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the reply values for saving an existing attachment.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The proxy calls this with the reply, the outcome and the caller's state of one finished
        ''' call.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' Passes the outcome to AsyncCompletedEventArgs, which exposes it as Error, Cancelled
            ' and UserState.
            MyBase.New(exception, cancelled, userState)
            ' Stored as received. Nothing is read from it until Result is requested.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Integer
            Get
                ' Turns a recorded failure or cancellation into an exception.
                Me.RaiseExceptionIfNecessary
                ' Converts element 0 to Integer. A boxed Long too large for Integer, such as
                ' 3000000000, throws OverflowException.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ListBinaryCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the reply values of the binary listing call. Element 0 holds the DataSet.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The outcome and the reply arrive together, and this class does not decide which one to
        ''' trust.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' Records the outcome for the base class properties.
            MyBase.New(exception, cancelled, userState)
            ' Keeps the reply for Result.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' This check comes first so that a failed call shows its own exception instead of
                ' a cast error.
                Me.RaiseExceptionIfNecessary
                ' This is a reference cast, so Nothing passes through as Nothing. An element of
                ' any other type throws InvalidCastException instead of returning Nothing.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetDocNumberCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the reply values of the document-number call. Element 0 is returned without a
        ''' type.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Stores the finished call's reply and outcome without inspecting them.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base class holds Error, Cancelled and UserState.
            MyBase.New(exception, cancelled, userState)
            ' Keeps the reference as passed.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Object
            Get
                ' Result is typed Object and is returned without conversion, so callers have to
                ' test the runtime type themselves. Unlike the Integer results, a Nothing reply
                ' stays Nothing here.
                Me.RaiseExceptionIfNecessary
                ' Every read returns the same element. If the reply is a reference type, all
                ' readers of Result share one instance and see each other's changes.
                Return Me.results(0)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ListDocCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the reply values of the document listing call.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Follows the same constructor pattern as the other completion argument classes.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' Passes the outcome to the base class.
            MyBase.New(exception, cancelled, userState)
            ' Keeps the reply for Result.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' Must stay ahead of the cast, for the same reason as in the other Result getters.
                Me.RaiseExceptionIfNecessary
                ' The same reference cast as in ListBinary: Nothing passes through, and any other
                ' type throws InvalidCastException.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SearchCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the reply values of the search call. Element 0 holds the DataSet.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Stores the reply and the outcome of one search.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' AsyncCompletedEventArgs records the outcome.
            MyBase.New(exception, cancelled, userState)
            ' Keeps the reply by reference.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' Rethrows for a failed or cancelled search before the reply is touched.
                Me.RaiseExceptionIfNecessary
                ' Every read returns the same DataSet instance, so changes a handler makes to its
                ' tables are visible on later reads.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ListGroupBoxesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the reply values of the group box listing call.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Works like the other constructors: it stores and does not validate.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' Passes the outcome to the base class.
            MyBase.New(exception, cancelled, userState)
            ' Keeps the reply for Result.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' Checks for an error or a cancellation before element 0 is read.
                Me.RaiseExceptionIfNecessary
                ' Casts the reference to DataSet. A Nothing reply gives Nothing, so callers should
                ' test for it before using Tables.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SaveExpedientProfAttachmetCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the reply values of the attachment save that returns a table.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Stores the reply and the outcome without checks.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base class keeps the outcome.
            MyBase.New(exception, cancelled, userState)
            ' Keeps the reply by reference.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                ' A failure or cancellation is raised before the DataTable cast.
                Me.RaiseExceptionIfNecessary
                ' This call yields a DataTable, not a DataSet like the listing and search calls.
                ' Code that handles both kinds of result cannot treat them alike.
                Return CType(Me.results(0),System.Data.DataTable)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SaveStatusCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the reply values of the status save call.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Follows the same pattern as the other constructors.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' Passes the outcome on for Error and Cancelled.
            MyBase.New(exception, cancelled, userState)
            ' Keeps the reply for Result.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Integer
            Get
                ' Must run first so that a cancelled save does not look like a result of 0.
                Me.RaiseExceptionIfNecessary
                ' A Nothing element converts to 0, the same as in the other Integer results.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GenerateCounterCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the reply values of the counter call. Element 0 is read as text.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Stores the counter reply and its outcome.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' Passes the outcome to the base class.
            MyBase.New(exception, cancelled, userState)
            ' Keeps the reply by reference.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Throws for a failed or cancelled call before the string conversion.
                Me.RaiseExceptionIfNecessary
                ' A Nothing element comes back as Nothing, not as an empty string, so callers must
                ' check for both.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SaveDocsPreRegisterInfoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the reply values for saving pre-registration info.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Follows the same constructor contract as the other classes here.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base class records the outcome.
            MyBase.New(exception, cancelled, userState)
            ' Keeps the reply for Result.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Integer
            Get
                ' Raised before the conversion, so a failure is not read as a result.
                Me.RaiseExceptionIfNecessary
                ' A boxed Double would be rounded under VB rules, which round halves to even: 2.5
                ' gives 2 and 3.5 gives 4.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ListDocsStatusTypesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the reply values of the status types listing.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Stores the reply and the outcome of the listing call.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base class keeps Error, Cancelled and UserState.
            MyBase.New(exception, cancelled, userState)
            ' Keeps the reply for Result.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' Checked first, as in every Result getter in this namespace.
                Me.RaiseExceptionIfNecessary
                ' Returns the reference stored in element 0. The cast makes no copy of the
                ' DataSet.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ListDocsTypesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the reply values of the document types listing.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Stores the reply and the outcome without checks.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' Passes the outcome to the base class.
            MyBase.New(exception, cancelled, userState)
            ' Keeps the reply by reference.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' Raises a recorded failure or cancellation before the cast.
                Me.RaiseExceptionIfNecessary
                ' Casts element 0 to DataSet. Reading twice yields the same instance.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class UpdateDocSubjectCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the reply values of the subject update call.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Follows the same constructor pattern as the others.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base class records the outcome.
            MyBase.New(exception, cancelled, userState)
            ' Keeps the reply for Result.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Integer
            Get
                ' Checked before the conversion, so an error is not mistaken for a value.
                Me.RaiseExceptionIfNecessary
                ' CType from Object uses VB string parsing, so a String element such as "1" also
                ' converts to 1.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ListDigitalSignedFilesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the reply values of the signed files listing.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Stores the reply and the outcome of one listing call.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' Passes the outcome to the base class.
            MyBase.New(exception, cancelled, userState)
            ' Keeps the reply by reference.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' The cast and the error check follow the same rules as the other DataSet results.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ListDocAssociationsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the reply values of the association listing.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Stores the reply and the outcome without validation.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base class keeps the outcome.
            MyBase.New(exception, cancelled, userState)
            ' Keeps the reply for Result.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' Raises a failure or cancellation before element 0 is read.
                Me.RaiseExceptionIfNecessary
                ' Casts the reference to DataSet. A Nothing reply gives Nothing, and the same
                ' instance comes back on every read.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ListMeetingPointsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the reply values of the meeting points listing.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Follows the same constructor pattern as the other completion classes.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' Passes the outcome on for Error, Cancelled and UserState.
            MyBase.New(exception, cancelled, userState)
            ' Keeps the reply by reference.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' Checked first, so a failed listing raises its own exception.
                Me.RaiseExceptionIfNecessary
                ' Returns the DataSet from element 0 without copying it.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
End Namespace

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
    
    ''' <summary>
    ''' The handler receives the counter arguments. Their Result is a String that can be Nothing,
    ''' and reading it after a failure rethrows.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub GenerateCounterCompletedEventHandler(ByVal sender As Object, ByVal e As GenerateCounterCompletedEventArgs)
    
    ''' <summary>
    ''' The handler receives the document-number arguments. Their Result is an untyped Object, so
    ''' the handler must check its runtime type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub GetDocNumberCompletedEventHandler(ByVal sender As Object, ByVal e As GetDocNumberCompletedEventArgs)
    
    ''' <summary>
    ''' The handler receives the binary listing arguments. Test e.Error and e.Cancelled before
    ''' reading e.Result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub ListBinaryCompletedEventHandler(ByVal sender As Object, ByVal e As ListBinaryCompletedEventArgs)
    
    ''' <summary>
    ''' The handler receives the signed files listing arguments, whose Result is a DataSet.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub ListDigitalSignedFilesCompletedEventHandler(ByVal sender As Object, ByVal e As ListDigitalSignedFilesCompletedEventArgs)
    
    ''' <summary>
    ''' The handler receives the association listing arguments, whose Result is a DataSet that may
    ''' be Nothing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub ListDocAssociationsCompletedEventHandler(ByVal sender As Object, ByVal e As ListDocAssociationsCompletedEventArgs)
    
    ''' <summary>
    ''' The handler receives the document listing arguments. Reading e.Result on a cancelled call
    ''' throws InvalidOperationException.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub ListDocCompletedEventHandler(ByVal sender As Object, ByVal e As ListDocCompletedEventArgs)
    
    ''' <summary>
    ''' The handler receives the status types listing arguments, whose Result is a DataSet.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub ListDocsStatusTypesCompletedEventHandler(ByVal sender As Object, ByVal e As ListDocsStatusTypesCompletedEventArgs)
    
    ''' <summary>
    ''' The handler receives the document types listing arguments, whose Result is a DataSet.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub ListDocsTypesCompletedEventHandler(ByVal sender As Object, ByVal e As ListDocsTypesCompletedEventArgs)
    
    ''' <summary>
    ''' The handler receives the group box listing arguments. e.UserState identifies which call
    ''' finished.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub ListGroupBoxesCompletedEventHandler(ByVal sender As Object, ByVal e As ListGroupBoxesCompletedEventArgs)
    
    ''' <summary>
    ''' The handler receives the meeting points listing arguments, whose Result is a DataSet.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub ListMeetingPointsCompletedEventHandler(ByVal sender As Object, ByVal e As ListMeetingPointsCompletedEventArgs)
    
    ''' <summary>
    ''' Attaching the same handler twice makes it run twice per completed call, because events are
    ''' multicast.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub SaveAttachCompletedEventHandler(ByVal sender As Object, ByVal e As SaveAttachCompletedEventArgs)
    
    ''' <summary>
    ''' The handler receives the pre-registration save arguments. A Result of 0 can also come from a
    ''' Nothing reply.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub SaveDocsPreRegisterInfoCompletedEventHandler(ByVal sender As Object, ByVal e As SaveDocsPreRegisterInfoCompletedEventArgs)
    
    ''' <summary>
    ''' The handler receives the table-returning attachment save arguments. Their Result is a
    ''' DataTable, not a DataSet.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub SaveExpedientProfAttachmetCompletedEventHandler(ByVal sender As Object, ByVal e As SaveExpedientProfAttachmetCompletedEventArgs)
    
    ''' <summary>
    ''' The handler receives the new attachment save arguments, whose Result is an Integer.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub SaveNewAttachCompletedEventHandler(ByVal sender As Object, ByVal e As SaveNewAttachCompletedEventArgs)
    
    ''' <summary>
    ''' The handler receives the status save arguments. Check e.Error before trusting e.Result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub SaveStatusCompletedEventHandler(ByVal sender As Object, ByVal e As SaveStatusCompletedEventArgs)
    
    ''' <summary>
    ''' The handler receives the search arguments. The returned DataSet instance is shared across
    ''' reads of e.Result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub SearchCompletedEventHandler(ByVal sender As Object, ByVal e As SearchCompletedEventArgs)
    
    ''' <summary>
    ''' The handler receives the subject update arguments, whose Result is an Integer converted from
    ''' element 0.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub UpdateDocSubjectCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateDocSubjectCompletedEventArgs)
    
End Namespace
