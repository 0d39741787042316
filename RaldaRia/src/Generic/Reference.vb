' Defines the data shapes exchanged with an XML web service and the event-argument types that
' carry the results of its asynchronous calls. The three serializable classes are plain property
' bags whose public properties map one-to-one to XML elements in a fixed service namespace; a mail
' message holds arrays of addresses and attachments. Each CompletedEventArgs class is built from a
' results array, an exception, a cancelled flag and caller state. Its Result getter first calls
' RaiseExceptionIfNecessary and only then casts the first slot of that array, so handlers should
' check Error and Cancelled before reading Result or expect it to throw.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace Generic

    ''' <summary>
    ''' The XML type namespace must match the one the service uses for this type, otherwise incoming
    ''' elements are not bound to these properties and come back empty.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://belrozo/belrozoservices/internal/")>  _
    Public Class SimpleMailMessage

        ''' <summary>
        ''' Nothing leaves the recipient list out of the serialized XML, while an empty array writes
        ''' an empty list element, so the receiver can tell the two apart.
        ''' </summary>
        Private emailAddressesToField() As SimpleEmailAddress

        Private subjectField As String

        Private attachmentsField() As GenericAttachment

        ''' <summary>
        ''' The getter hands back the stored array itself, not a copy, so changing its elements
        ''' changes this message.
        ''' </summary>
        Public Property EmailAddressesTo() As SimpleEmailAddress()
            Get
                Return Me.emailAddressesToField
            End Get
            Set
                Me.emailAddressesToField = value
            End Set
        End Property

        ''' <summary>
        ''' No length or content rules are applied here; any string, including Nothing, is accepted
        ''' as-is.
        ''' </summary>
        Public Property Subject() As String
            Get
                Return Me.subjectField
            End Get
            Set
                Me.subjectField = value
            End Set
        End Property

        ''' <summary>
        ''' Each attachment may carry its full file bytes, so message size grows with every
        ''' attachment added.
        ''' </summary>
        Public Property Attachments() As GenericAttachment()
            Get
                Return Me.attachmentsField
            End Get
            Set
                Me.attachmentsField = value
            End Set
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://belrozo/belrozoservices/internal/")>  _
    Public Class SimpleEmailAddress

        ''' <summary>
        ''' Address text is stored unvalidated; format checks, if any, happen outside these classes.
        ''' </summary>
        Private displayNameField As String

        Private emailField As String

        Public Property DisplayName() As String
            Get
                Return Me.displayNameField
            End Get
            Set
                Me.displayNameField = value
            End Set
        End Property

        Public Property Email() As String
            Get
                Return Me.emailField
            End Get
            Set
                Me.emailField = value
            End Set
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://belrozo/belrozoservices/internal/")>  _
    Public Class GenericAttachment

        ''' <summary>
        ''' Integer value types are always serialized, so an unset ID is still sent as 0 rather than
        ''' omitted.
        ''' </summary>
        Private fileIDField As Integer

        ''' <summary>
        ''' A server-side path string travels with the attachment; nothing here checks that it
        ''' exists or matches the other file fields.
        ''' </summary>
        Private fileFullPhysicalPathField As String

        Private nameField As String

        Private filenameField As String

        Private fileExtensionField As String

        Private versionField As String

        ''' <summary>
        ''' Kept independently of FileBinary; nothing ties it to the byte array's length, and the
        ''' Integer type caps it at Integer.MaxValue.
        ''' </summary>
        Private fileSizeField As Integer

        ''' <summary>
        ''' Holds the raw file content; Nothing means no bytes are sent with this attachment.
        ''' </summary>
        Private fileBinaryField() As Byte

        Private commentsField As String

        ''' <summary>
        ''' Typed as String rather than Boolean, so any text is accepted and interpreting it is left
        ''' to the caller and service.
        ''' </summary>
        Private isMainFileField As String

        Public Property FileID() As Integer
            Get
                Return Me.fileIDField
            End Get
            Set
                Me.fileIDField = value
            End Set
        End Property

        Public Property FileFullPhysicalPath() As String
            Get
                Return Me.fileFullPhysicalPathField
            End Get
            Set
                Me.fileFullPhysicalPathField = value
            End Set
        End Property

        Public Property Name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property

        Public Property Filename() As String
            Get
                Return Me.filenameField
            End Get
            Set
                Me.filenameField = value
            End Set
        End Property

        Public Property FileExtension() As String
            Get
                Return Me.fileExtensionField
            End Get
            Set
                Me.fileExtensionField = value
            End Set
        End Property

        Public Property Version() As String
            Get
                Return Me.versionField
            End Get
            Set
                Me.versionField = value
            End Set
        End Property

        Public Property FileSize() As Integer
            Get
                Return Me.fileSizeField
            End Get
            Set
                Me.fileSizeField = value
            End Set
        End Property

        ''' <summary>
        ''' The bytes travel as base64 text, which inflates size by about a third: 300 bytes become
        ''' 400 characters in the XML.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")>  _
        Public Property FileBinary() As Byte()
            Get
                Return Me.fileBinaryField
            End Get
            Set
                Me.fileBinaryField = value
            End Set
        End Property

        Public Property Comments() As String
            Get
                Return Me.commentsField
            End Get
            Set
                Me.commentsField = value
            End Set
        End Property

        Public Property IsMainFile() As String
            Get
                Return Me.isMainFileField
            End Get
            Set
                Me.isMainFileField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Carries the DataSet returned by the content-listing call; only code in this assembly can
    ''' construct it because the constructor is Friend.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ListContentCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Slot 0 holds the call's return value; further slots, if any, are not read by this class.
        ''' </summary>
        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base class stores the error, cancel flag and caller state that
            ' RaiseExceptionIfNecessary checks before any result is exposed.
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' Throws a TargetInvocationException wrapping Error when the call failed, or an
                ' InvalidOperationException when it was cancelled, so no result is read from a
                ' failed call.
                Me.RaiseExceptionIfNecessary
                ' A Nothing slot yields Nothing, a non-DataSet value throws InvalidCastException,
                ' and an empty results array throws IndexOutOfRangeException.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Same pattern as the content listing: the result is a DataSet taken from slot 0 after the
    ''' error check.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ListFilesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Result for the file-version listing, read the same way as the other DataSet results.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ListFilesVersionCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Result of a save is an Integer taken from slot 0.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SaveFileCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' VB converts a Nothing slot to 0 here, so a missing result reads the same as a
                ' real zero.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Same Integer result handling as the plain save, including Nothing reading as 0.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SaveFileIMPrintCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' DataSet result for the column listing; a failed or cancelled call throws on access instead
    ''' of returning data.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ListColumnsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' DataSet result for the company listing, guarded by the same exception check.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ListCompaniesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Unlike the other results, this one returns a mail message object built from the service's
    ''' XML.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class LoadMessageInfoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As SimpleMailMessage
            Get
                Me.RaiseExceptionIfNecessary
                ' If slot 0 holds another type the cast throws InvalidCastException; a Nothing
                ' slot gives a Nothing message whose arrays the caller must not assume are
                ' present.
                Return CType(Me.results(0),SimpleMailMessage)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Integer result for the query-string save, read from slot 0 after the error and cancel check.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SaveQueryStringCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' As with the other Integer results, a Nothing return value surfaces as 0, not as an
        ''' error.
        ''' </summary>
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class

End Namespace
