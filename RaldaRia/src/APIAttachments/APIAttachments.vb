Imports System
Imports System.Runtime.Serialization



Namespace APIAttachments
    
    ''' <summary>
    ''' Login details sent to the web service. The contract name and namespace must match the
    ''' service's exactly, or the serializer will not map the element onto this class.
    ''' </summary>
    <System.Runtime.Serialization.DataContractAttribute(Name:="Auth", [Namespace]:="http://schemas.datacontract.org/2004/07/Belrozo.Common"),  _
     System.SerializableAttribute(),  _
     System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None),  _
     System.Runtime.InteropServices.ComSourceInterfacesAttribute(GetType(IAttachments)),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>  _
    Public Class Auth
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Excluded from Serializable-style serialization. The data contract serializer fills it
        ''' with members this class does not declare and writes them back when the object is sent
        ''' again, so they survive a round trip.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Lets Serializable-style deserialization accept data that lacks this field.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UserNameField As String
        
        ''' <summary>
        ''' No initializer, so the value is Nothing until a message or a caller supplies one, and a
        ''' received message without a UserPassword element leaves it that way.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UserPasswordField As String
        
        ''' <summary>
        ''' Hidden from property grids.
        ''' </summary>
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                ' Returns the stored object itself, not a copy, so what the serializer put here on
                ' reading is exactly what it writes back on the next send.
                Return Me.extensionDataField
            End Get
            Set
                ' Assigns without comparing and raises no PropertyChanged, unlike the data member
                ' setters; assigning Nothing drops any preserved unknown members, so they are not
                ' sent back.
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' With no Name or Order given, the wire name is the property name and members go in
        ''' ordinal order, so UserName comes before UserPassword. Renaming a property changes the
        ''' contract.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property UserName() As String
            Get
                ' Returns the field as stored, with no trimming or defaulting, so a caller may get
                ' Nothing.
                Return Me.UserNameField
            End Get
            Set
                ' Strings are compared by reference here. An equal but distinct string still
                ' raises PropertyChanged; only the same instance, or Nothing over Nothing, is
                ' skipped.
                If (Object.ReferenceEquals(Me.UserNameField, value) <> true) Then
                    ' The field is written before the event is raised, so a PropertyChanged
                    ' handler that reads UserName already sees the new value; swapping these two
                    ' lines would hand handlers the old one.
                    Me.UserNameField = value
                    ' The name passed must equal the property name exactly, since listeners match
                    ' on it.
                    Me.RaisePropertyChanged("UserName")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' UserPassword follows the same contract and change rules as UserName, and its wire
        ''' element name is the property name unchanged.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property UserPassword() As String
            Get
                ' Returns the stored reference; String is immutable, so a caller cannot alter the
                ' held value through it.
                Return Me.UserPasswordField
            End Get
            Set
                ' For example, assigning the literal "a" twice raises once, since equal literals
                ' share one interned instance, while assigning a string built at run time with the
                ' same text raises again.
                If (Object.ReferenceEquals(Me.UserPasswordField, value) <> true) Then
                    Me.UserPasswordField = value
                    ' Raised only after the field holds the new value, so the event arguments
                    ' carry just the name and handlers read the value back from the property.
                    Me.RaisePropertyChanged("UserPassword")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' The serializer fills data members through these setters when it reads a message, but the
        ''' object it creates has no handlers attached yet, so nothing is heard during that step.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' RaiseEvent does nothing when no handler is attached, so setters need no subscriber
        ''' check.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Handlers run synchronously on the calling thread before the setter returns, and each
            ' raise allocates a fresh PropertyChangedEventArgs carrying only the name.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' A file attachment as exchanged with the service. Its contract namespace differs from Auth's,
    ''' and each must match the service's own.
    ''' </summary>
    <System.Runtime.Serialization.DataContractAttribute(Name:="Attachment", [Namespace]:="http://schemas.datacontract.org/2004/07/Belrozo.Common.Business"),  _
     System.SerializableAttribute(),  _
     System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None),  _
     System.Runtime.InteropServices.ComSourceInterfacesAttribute(GetType(IAttachments)),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>  _
    Public Class Attachment
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Separate from Auth's field; each Attachment keeps its own unknown members, and copying
        ''' the declared properties into a new Attachment does not carry them over.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Members missing from a received message keep their defaults: 0 for Integer and Nothing
        ''' for String and Byte().
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CheckInUserIDField As Integer
        
        ''' <summary>
        ''' Nothing in this class ties the user name fields to the matching ID fields, so setting
        ''' one leaves its partner unchanged.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CheckInUserNameField As String
        
        ''' <summary>
        ''' A default of 0 is also what an absent element yields, so a 0 read from a message cannot
        ''' be told apart from a missing CheckOutUserID.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CheckOutUserIDField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CheckOutUserNameField As String
        
        ''' <summary>
        ''' Free text; this class applies no length or content check before it is sent.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CommentsField As String
        
        ''' <summary>
        ''' Stored as given; nothing here derives it from FileExtension or FileBinary.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ContentTypeField As String
        
        ''' <summary>
        ''' The date fields, FileSize and Version travel as strings; any parsing or formatting is
        ''' left to the caller.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DateAddField As String
        
        ''' <summary>
        ''' Travels as text alongside DateAdd, and neither is checked against the other.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DateEditField As String
        
        ''' <summary>
        ''' Like the ID fields, 0 here means either never set or absent from the message.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DocTemplateIDField As Integer
        
        ''' <summary>
        ''' Holds the whole file content. The data contract serializer writes Byte() as base64 in
        ''' XML, four characters per three bytes, so a 3 MB file becomes about 4 MB of text.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FileBinaryField() As Byte
        
        ''' <summary>
        ''' Kept apart from FileName; nothing here keeps the two in step, so callers set both.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FileExtensionField As String
        
        ''' <summary>
        ''' Starts at 0, so assigning 0 to the FileID of a new Attachment raises no FileID event,
        ''' because Equals finds the values already equal.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FileIDField As Integer
        
        ''' <summary>
        ''' Stored as given, with no path or extension handling.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FileNameField As String
        
        ''' <summary>
        ''' Not derived from FileBinary, so the two agree only if the caller sets FileSize after
        ''' changing the content.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FileSizeField As String
        
        ''' <summary>
        ''' These five members are Integer on the wire. The serialized type follows the declared
        ''' type, so changing one to Boolean changes the contract.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private GenerateInPdfFormatField As Integer
        
        ''' <summary>
        ''' Holds whatever Integer arrives; no check limits it to 0 or 1.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private HasVersionsField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsDigitalSignedField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsServerEditOnlyField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MainFileField As Integer
        
        ''' <summary>
        ''' Name is separate from FileName, and nothing here links them.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NameField As String
        
        ''' <summary>
        ''' NameAdd and NameEdit sit beside UserIDAdd and UserIDEdit as text, but no code here keeps
        ''' each pair in step.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NameAddField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NameEditField As String
        
        ''' <summary>
        ''' Stored with no check against CheckInUserID, CheckOutUserID or any other user ID field.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UserIDAddField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UserIDEditField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private VersionField As String
        
        ''' <summary>
        ''' Holds undeclared members for the round trip, as in Auth.
        ''' </summary>
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                ' The serializer calls this when it reads a message holding members this class
                ' lacks, and the object it passes is what the getter later returns.
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Wire order is ordinal by name, for example CheckInUserID, CheckInUserName,
        ''' CheckOutUserID, then FileBinary, FileExtension, FileID, FileName, FileSize, and later
        ''' MainFile, Name, NameAdd, NameEdit.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CheckInUserID() As Integer
            Get
                ' Plain field read, so the value is whichever came later, the last assignment or
                ' the received message.
                Return Me.CheckInUserIDField
            End Get
            Set
                ' Integers compare by value, so assigning the current number raises nothing.
                If (Me.CheckInUserIDField.Equals(value) <> true) Then
                    ' The new value is stored before the event, so handlers reading CheckInUserID
                    ' see it; for example, changing 5 to 7 raises once, and a second assignment of
                    ' 7 raises nothing.
                    Me.CheckInUserIDField = value
                    Me.RaisePropertyChanged("CheckInUserID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CheckInUserName() As String
            Get
                Return Me.CheckInUserNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CheckInUserNameField, value) <> true) Then
                    Me.CheckInUserNameField = value
                    Me.RaisePropertyChanged("CheckInUserName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CheckOutUserID() As Integer
            Get
                Return Me.CheckOutUserIDField
            End Get
            Set
                If (Me.CheckOutUserIDField.Equals(value) <> true) Then
                    Me.CheckOutUserIDField = value
                    Me.RaisePropertyChanged("CheckOutUserID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CheckOutUserName() As String
            Get
                Return Me.CheckOutUserNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CheckOutUserNameField, value) <> true) Then
                    Me.CheckOutUserNameField = value
                    Me.RaisePropertyChanged("CheckOutUserName")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Comments precedes ContentType on the wire: the two names first differ at the third
        ''' letter, and m sorts before n.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Comments() As String
            Get
                Return Me.CommentsField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CommentsField, value) <> true) Then
                    Me.CommentsField = value
                    Me.RaisePropertyChanged("Comments")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ContentType() As String
            Get
                Return Me.ContentTypeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ContentTypeField, value) <> true) Then
                    Me.ContentTypeField = value
                    Me.RaisePropertyChanged("ContentType")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' DateAdd sorts before DateEdit at the fifth letter, A before E, and both sort before
        ''' DocTemplateID because a sorts before o at the second letter.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DateAdd() As String
            Get
                Return Me.DateAddField
            End Get
            Set
                If (Object.ReferenceEquals(Me.DateAddField, value) <> true) Then
                    Me.DateAddField = value
                    Me.RaisePropertyChanged("DateAdd")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DateEdit() As String
            Get
                Return Me.DateEditField
            End Get
            Set
                If (Object.ReferenceEquals(Me.DateEditField, value) <> true) Then
                    Me.DateEditField = value
                    Me.RaisePropertyChanged("DateEdit")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DocTemplateID() As Integer
            Get
                Return Me.DocTemplateIDField
            End Get
            Set
                If (Me.DocTemplateIDField.Equals(value) <> true) Then
                    Me.DocTemplateIDField = value
                    Me.RaisePropertyChanged("DocTemplateID")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' The getter hands out the held array itself, so bytes a caller writes into it go out with
        ''' the next send.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FileBinary() As Byte()
            Get
                Return Me.FileBinaryField
            End Get
            Set
                ' Arrays compare by reference. Changing bytes inside the current array raises
                ' nothing, while assigning a new array with identical bytes raises FileBinary.
                If (Object.ReferenceEquals(Me.FileBinaryField, value) <> true) Then
                    ' Assigning Nothing clears the content and raises FileBinary if an array was
                    ' held, while Nothing over Nothing raises nothing.
                    Me.FileBinaryField = value
                    Me.RaisePropertyChanged("FileBinary")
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
                    ' Assigning Nothing after an extension was set raises FileExtension; assigning
                    ' Nothing again raises nothing, since Nothing equals Nothing by reference.
                    Me.FileExtensionField = value
                    Me.RaisePropertyChanged("FileExtension")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FileID() As Integer
            Get
                Return Me.FileIDField
            End Get
            Set
                If (Me.FileIDField.Equals(value) <> true) Then
                    Me.FileIDField = value
                    Me.RaisePropertyChanged("FileID")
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
        Public Property FileSize() As String
            Get
                ' Returns the text as stored, so Nothing or a non-numeric string must be handled
                ' before converting to a number.
                Return Me.FileSizeField
            End Get
            Set
                ' Compared as text, "900" sorts after "1000"; convert to a number before comparing
                ' sizes.
                If (Object.ReferenceEquals(Me.FileSizeField, value) <> true) Then
                    Me.FileSizeField = value
                    Me.RaisePropertyChanged("FileSize")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' GenerateInPdfFormat, HasVersions, IsDigitalSigned, IsServerEditOnly, then MainFile is
        ''' their wire order by first letters G, H, I, I, M; the two Is members split at the third
        ''' letter, D before S.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property GenerateInPdfFormat() As Integer
            Get
                Return Me.GenerateInPdfFormatField
            End Get
            Set
                If (Me.GenerateInPdfFormatField.Equals(value) <> true) Then
                    Me.GenerateInPdfFormatField = value
                    Me.RaisePropertyChanged("GenerateInPdfFormat")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property HasVersions() As Integer
            Get
                Return Me.HasVersionsField
            End Get
            Set
                If (Me.HasVersionsField.Equals(value) <> true) Then
                    ' HasVersions is stored as given, and no code here checks it against Version.
                    Me.HasVersionsField = value
                    Me.RaisePropertyChanged("HasVersions")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IsDigitalSigned() As Integer
            Get
                Return Me.IsDigitalSignedField
            End Get
            Set
                If (Me.IsDigitalSignedField.Equals(value) <> true) Then
                    Me.IsDigitalSignedField = value
                    Me.RaisePropertyChanged("IsDigitalSigned")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IsServerEditOnly() As Integer
            Get
                Return Me.IsServerEditOnlyField
            End Get
            Set
                If (Me.IsServerEditOnlyField.Equals(value) <> true) Then
                    Me.IsServerEditOnlyField = value
                    Me.RaisePropertyChanged("IsServerEditOnly")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property MainFile() As Integer
            Get
                Return Me.MainFileField
            End Get
            Set
                If (Me.MainFileField.Equals(value) <> true) Then
                    Me.MainFileField = value
                    Me.RaisePropertyChanged("MainFile")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Name sorts before NameAdd and NameEdit because a string that is a prefix of another
        ''' comes first in ordinal order.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Name() As String
            Get
                Return Me.NameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NameField, value) <> true) Then
                    ' Each string setter stores the reference it is given, so the Attachment and
                    ' the caller share that instance; since String is immutable, neither can
                    ' change it under the other.
                    Me.NameField = value
                    Me.RaisePropertyChanged("Name")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NameAdd() As String
            Get
                Return Me.NameAddField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NameAddField, value) <> true) Then
                    Me.NameAddField = value
                    Me.RaisePropertyChanged("NameAdd")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NameEdit() As String
            Get
                Return Me.NameEditField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NameEditField, value) <> true) Then
                    Me.NameEditField = value
                    Me.RaisePropertyChanged("NameEdit")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' UserIDAdd precedes UserIDEdit, A before E, and both come after NameEdit and before
        ''' Version.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property UserIDAdd() As Integer
            Get
                Return Me.UserIDAddField
            End Get
            Set
                If (Me.UserIDAddField.Equals(value) <> true) Then
                    Me.UserIDAddField = value
                    ' Each setter raises for its own name only, so changing UserIDAdd never raises
                    ' UserIDEdit or NameAdd, and a listener watching a pair must handle both
                    ' names.
                    Me.RaisePropertyChanged("UserIDAdd")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property UserIDEdit() As Integer
            Get
                Return Me.UserIDEditField
            End Get
            Set
                If (Me.UserIDEditField.Equals(value) <> true) Then
                    Me.UserIDEditField = value
                    Me.RaisePropertyChanged("UserIDEdit")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Version is the last member on the wire, since V sorts after every other leading letter
        ''' among these member names.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Version() As String
            Get
                Return Me.VersionField
            End Get
            Set
                ' Compared as text, "10" sorts before "9"; convert before comparing versions.
                If (Object.ReferenceEquals(Me.VersionField, value) <> true) Then
                    ' Assigning "10" where "9" was held raises Version even though "10" sorts
                    ' lower as text; the setters check identity only, never order.
                    Me.VersionField = value
                    Me.RaisePropertyChanged("Version")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Raised only from the setters, and only when the stored value actually changes by the
        ''' rules above.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected, so a derived class can raise PropertyChanged for any name it passes,
        ''' including names that are not properties here.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The sender is always this Attachment, so one handler attached to several Attachments
            ' can tell them apart by sender.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
End Namespace
