' Defines the client side of an attachments service: an error report contract, a mail-item
' contract, and a proxy class for the IAttachments contract. The mail-item contract carries one
' file's bytes, name and extension along with sender, recipient, subject, sent date and store,
' folder and item identifiers. A caller fills a data object and passes it, with an Auth, to one of
' the proxy's methods. Each proxy method forwards its arguments to the channel and returns the
' service's integer result. The data classes share no state with the proxy. Each data object
' raises its own PropertyChanged from its setters.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.ServiceModel


Namespace APIAttachments
    
    ''' <summary>
    ''' Holds a status code, message and description. The contract name and namespace decide which
    ''' serialized element maps to this class, not the class name, so changing either stops it
    ''' matching the service's messages.
    ''' </summary>
    <System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None),  _
     System.Runtime.InteropServices.ComSourceInterfacesAttribute(GetType(IAttachments)),  _
     DebuggerStepThrough(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="APIException", [Namespace]:="http://schemas.datacontract.org/2004/07/Belrozo.Common"),  _
     System.SerializableAttribute()>  _
    Public Class APIException
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Holds members from a received message that this class does not declare, so they are
        ''' written back out if the same instance is serialized again. NonSerialized keeps this
        ''' field out of binary serialization under the Serializable attribute.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets binary deserialization succeed when the stream lacks this field; in
        ''' that case the field stays Nothing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DescriptionField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MessageField As String
        
        ''' <summary>
        ''' Starts at 0, so an instance that never had StatusCode set cannot be told apart from one
        ''' set to 0.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private StatusCodeField As Integer
        
        ''' <summary>
        ''' Browsable(False) hides this property from property grids and designers. The serializer
        ''' still reads and writes it, so clearing it on an instance that will be sent back drops
        ''' the unknown members.
        ''' </summary>
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Each DataMember property is serialized under the property's name, so renaming a property
        ''' changes the element name on the wire. No Order is given, so members are written
        ''' alphabetically.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Description() As String
            Get
                Return Me.DescriptionField
            End Get
            Set
                ' The test is reference identity, not text. Assigning a different String instance
                ' with the same text still stores it and raises PropertyChanged. Assigning the
                ' same instance, or Nothing when the field is already Nothing, does nothing.
                If (Object.ReferenceEquals(Me.DescriptionField, value) <> true) Then
                    Me.DescriptionField = value
                    Me.RaisePropertyChanged("Description")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Message() As String
            Get
                Return Me.MessageField
            End Get
            Set
                If (Object.ReferenceEquals(Me.MessageField, value) <> true) Then
                    Me.MessageField = value
                    Me.RaisePropertyChanged("Message")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property StatusCode() As Integer
            Get
                Return Me.StatusCodeField
            End Get
            Set
                ' Integer.Equals compares values. Setting 404 twice raises PropertyChanged only
                ' the first time, and setting 0 on a fresh instance raises nothing because the
                ' field already holds 0.
                If (Me.StatusCodeField.Equals(value) <> true) Then
                    Me.StatusCodeField = value
                    Me.RaisePropertyChanged("StatusCode")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' RaiseEvent does nothing when no handler is attached, so the setters work without
        ''' subscribers.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Each setter calls this after storing its field and passes its property name as text. The
        ''' text must match the property's name for bound listeners to refresh that property.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Payload for the two SaveOutlookFile calls of AttachmentsClient: one file's content, name and
    ''' extension, plus the mail metadata that accompanies it. Every member is optional and may be
    ''' left Nothing.
    ''' </summary>
    <System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None),  _
     System.Runtime.InteropServices.ComSourceInterfacesAttribute(GetType(IAttachments)),  _
     DebuggerStepThrough(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="OutlookItem", [Namespace]:="http://schemas.datacontract.org/2004/07/Belrozo_API_Internal"),  _
     System.SerializableAttribute()>  _
    Public Class OutlookItem
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EmailFolderIDField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EmailIDField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EmailStoreIDField As String
        
        ''' <summary>
        ''' The file content travels as a byte array inside the message body, so the size it may
        ''' reach is set by the binding's message limits, not by this class.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FileField() As Byte
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FileExtensionField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FileNameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FromAddressField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FromEmailDocIDField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FromNameField As String
        
        ''' <summary>
        ''' SentDate is held as a String. Nothing here parses or checks its format, so the text is
        ''' sent exactly as assigned.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SentDateField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SubjectField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ToAddressField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ToNameField As String
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property EmailFolderID() As String
            Get
                Return Me.EmailFolderIDField
            End Get
            Set
                If (Object.ReferenceEquals(Me.EmailFolderIDField, value) <> true) Then
                    Me.EmailFolderIDField = value
                    Me.RaisePropertyChanged("EmailFolderID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property EmailID() As String
            Get
                Return Me.EmailIDField
            End Get
            Set
                If (Object.ReferenceEquals(Me.EmailIDField, value) <> true) Then
                    Me.EmailIDField = value
                    Me.RaisePropertyChanged("EmailID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property EmailStoreID() As String
            Get
                Return Me.EmailStoreIDField
            End Get
            Set
                If (Object.ReferenceEquals(Me.EmailStoreIDField, value) <> true) Then
                    Me.EmailStoreIDField = value
                    Me.RaisePropertyChanged("EmailStoreID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property File() As Byte()
            Get
                Return Me.FileField
            End Get
            Set
                ' Compares array references, not contents. Changing bytes inside the current array
                ' raises no event, while assigning a new array with identical bytes does. Example:
                ' after File = b, b(0) = 1 stays silent, but File = CType(b.Clone(), Byte())
                ' raises PropertyChanged.
                If (Object.ReferenceEquals(Me.FileField, value) <> true) Then
                    Me.FileField = value
                    Me.RaisePropertyChanged("File")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FileExtension() As String
            Get
                Return Me.FileExtensionField
            End Get
            Set
                If (Object.ReferenceEquals(Me.FileExtensionField, value) <> true) Then
                    Me.FileExtensionField = value
                    Me.RaisePropertyChanged("FileExtension")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FileName() As String
            Get
                Return Me.FileNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.FileNameField, value) <> true) Then
                    Me.FileNameField = value
                    Me.RaisePropertyChanged("FileName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FromAddress() As String
            Get
                Return Me.FromAddressField
            End Get
            Set
                If (Object.ReferenceEquals(Me.FromAddressField, value) <> true) Then
                    Me.FromAddressField = value
                    Me.RaisePropertyChanged("FromAddress")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FromEmailDocID() As String
            Get
                Return Me.FromEmailDocIDField
            End Get
            Set
                If (Object.ReferenceEquals(Me.FromEmailDocIDField, value) <> true) Then
                    Me.FromEmailDocIDField = value
                    Me.RaisePropertyChanged("FromEmailDocID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FromName() As String
            Get
                Return Me.FromNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.FromNameField, value) <> true) Then
                    Me.FromNameField = value
                    Me.RaisePropertyChanged("FromName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SentDate() As String
            Get
                Return Me.SentDateField
            End Get
            Set
                If (Object.ReferenceEquals(Me.SentDateField, value) <> true) Then
                    Me.SentDateField = value
                    Me.RaisePropertyChanged("SentDate")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Subject() As String
            Get
                Return Me.SubjectField
            End Get
            Set
                If (Object.ReferenceEquals(Me.SubjectField, value) <> true) Then
                    Me.SubjectField = value
                    Me.RaisePropertyChanged("Subject")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ToAddress() As String
            Get
                Return Me.ToAddressField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ToAddressField, value) <> true) Then
                    Me.ToAddressField = value
                    Me.RaisePropertyChanged("ToAddress")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ToName() As String
            Get
                Return Me.ToNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ToNameField, value) <> true) Then
                    Me.ToNameField = value
                    Me.RaisePropertyChanged("ToName")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Proxy built on ClientBase. The base class creates and opens the channel on first use, and
    ''' each method here only forwards to MyBase.Channel and returns the channel's result unchanged.
    ''' After a communication fault the channel stays faulted, so the instance has to be aborted and
    ''' replaced. Closing the client when done releases the connection.
    ''' </summary>
    <System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None),  _
     System.Runtime.InteropServices.ComSourceInterfacesAttribute(GetType(IAttachments)),  _
     DebuggerStepThrough(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class AttachmentsClient
        Inherits System.ServiceModel.ClientBase(Of RaldaRia.APIAttachments.IAttachments)
        Implements RaldaRia.APIAttachments.IAttachments
        
        ''' <summary>
        ''' Uses the one endpoint configured for IAttachments in the application configuration.
        ''' Construction fails if none is configured or more than one matches.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Selects the named endpoint element from configuration, which supplies both the binding
        ''' and the address.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Takes the binding and behaviors from the named endpoint but sends to remoteAddress
        ''' instead of the configured address.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Builds the client entirely from the given binding and address, with no lookup in the
        ''' configuration file.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Blocks until the service replies and returns its integer. A service fault surfaces as an
        ''' exception thrown from this call rather than as a return value.
        ''' </summary>
        Public Overloads Function CheckIn(ByVal Auth As RaldaRia.APIAttachments.Auth, ByVal Attachment As RaldaRia.APIAttachments.Attachment, ByVal recordType As String) As Integer Implements RaldaRia.APIAttachments.IAttachments.CheckIn
            Return MyBase.Channel.CheckIn(Auth, Attachment, recordType)
        End Function
        
        ''' <summary>
        ''' Task-based form of CheckIn over the same channel. The completed task yields the same
        ''' integer the blocking call would return.
        ''' </summary>
        Public Overloads Function CheckInAsync(ByVal Auth As RaldaRia.APIAttachments.Auth, ByVal Attachment As RaldaRia.APIAttachments.Attachment, ByVal recordType As String) As System.Threading.Tasks.Task(Of Integer) Implements RaldaRia.APIAttachments.IAttachments.CheckInAsync
            Return MyBase.Channel.CheckInAsync(Auth, Attachment, recordType)
        End Function
        
        ''' <summary>
        ''' Sends only the file identifier string and the record type along with Auth. recordType is
        ''' passed through untouched here, as it is in CheckIn.
        ''' </summary>
        Public Overloads Function CheckOut(ByVal Auth As RaldaRia.APIAttachments.Auth, ByVal FileID As String, ByVal recordType As String) As Integer Implements RaldaRia.APIAttachments.IAttachments.CheckOut
            Return MyBase.Channel.CheckOut(Auth, FileID, recordType)
        End Function
        
        Public Overloads Function CheckOutAsync(ByVal Auth As RaldaRia.APIAttachments.Auth, ByVal FileID As String, ByVal recordType As String) As System.Threading.Tasks.Task(Of Integer) Implements RaldaRia.APIAttachments.IAttachments.CheckOutAsync
            Return MyBase.Channel.CheckOutAsync(Auth, FileID, recordType)
        End Function
        
        ''' <summary>
        ''' Sends the whole item, File bytes included, in one message. The Temporary and Register
        ''' variants take identical arguments and differ only in which service operation they
        ''' invoke.
        ''' </summary>
        Public Overloads Function SaveOutlookFileToTemporaryArea(ByVal Auth As RaldaRia.APIAttachments.Auth, ByVal File As RaldaRia.APIAttachments.OutlookItem) As Integer Implements RaldaRia.APIAttachments.IAttachments.SaveOutlookFileToTemporaryArea
            Return MyBase.Channel.SaveOutlookFileToTemporaryArea(Auth, File)
        End Function
        
        Public Overloads Function SaveOutlookFileToTemporaryAreaAsync(ByVal Auth As RaldaRia.APIAttachments.Auth, ByVal File As RaldaRia.APIAttachments.OutlookItem) As System.Threading.Tasks.Task(Of Integer) Implements RaldaRia.APIAttachments.IAttachments.SaveOutlookFileToTemporaryAreaAsync
            Return MyBase.Channel.SaveOutlookFileToTemporaryAreaAsync(Auth, File)
        End Function
        
        Public Overloads Function SaveOutlookFileToRegisterArea(ByVal Auth As RaldaRia.APIAttachments.Auth, ByVal File As RaldaRia.APIAttachments.OutlookItem) As Integer Implements RaldaRia.APIAttachments.IAttachments.SaveOutlookFileToRegisterArea
            Return MyBase.Channel.SaveOutlookFileToRegisterArea(Auth, File)
        End Function
        
        Public Overloads Function SaveOutlookFileToRegisterAreaAsync(ByVal Auth As RaldaRia.APIAttachments.Auth, ByVal File As RaldaRia.APIAttachments.OutlookItem) As System.Threading.Tasks.Task(Of Integer) Implements RaldaRia.APIAttachments.IAttachments.SaveOutlookFileToRegisterAreaAsync
            Return MyBase.Channel.SaveOutlookFileToRegisterAreaAsync(Auth, File)
        End Function
    End Class
End Namespace
