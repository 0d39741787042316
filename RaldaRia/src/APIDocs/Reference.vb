' Declares the data contracts exchanged with the documents service: a credential pair, an error
' report with a status code, and two pre-registration records. One record holds a document support
' type identifier; the other holds circulation type, sender and recipient identifiers and a
' message. Every class follows the same pattern: private OptionalField fields, public DataMember
' properties, and an ExtensionData slot that keeps unknown members received from the service. Each
' setter stores the value and raises PropertyChanged only when it differs, by reference for
' strings and by value for integers. The classes share no state and call nothing outside
' themselves.
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace APIDocs
    
    ''' <summary>
    ''' Credentials passed with service calls. UserName and UserPassword are both plain String
    ''' members serialized with the object, so any protection on the wire comes from the binding in
    ''' use, not from this class.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="Auth", [Namespace]:="http://schemas.datacontract.org/2004/07/Belrozo.Common"),  _
     System.SerializableAttribute(),  _
     DebuggerStepThrough()>  _
    Public Class Auth
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Members of an incoming message that this class lacks are kept here and written back when
        ''' the same object is serialized again. Binary serialization skips this field.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UserNameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UserPasswordField As String
        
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
        Public Property UserName() As String
            Get
                Return Me.UserNameField
            End Get
            Set
                ' A new String instance with the same text counts as a change here, because only
                ' references are compared.
                If (Object.ReferenceEquals(Me.UserNameField, value) <> true) Then
                    Me.UserNameField = value
                    Me.RaisePropertyChanged("UserName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property UserPassword() As String
            Get
                Return Me.UserPasswordField
            End Get
            Set
                If (Object.ReferenceEquals(Me.UserPasswordField, value) <> true) Then
                    Me.UserPasswordField = value
                    Me.RaisePropertyChanged("UserPassword")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Each setter raises this event; with no subscribers, RaiseEvent has no effect.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Uses the same contract name and namespace as the APIException in the APIAttachments
    ''' namespace, so both classes map to one wire type. A change to that type's members has to be
    ''' made in both to keep them matching.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="APIException", [Namespace]:="http://schemas.datacontract.org/2004/07/Belrozo.Common"),  _
     System.SerializableAttribute(),  _
     DebuggerStepThrough()>  _
    Public Class APIException
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DescriptionField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MessageField As String
        
        ''' <summary>
        ''' Because this is an Integer, unset and 0 look identical after a round trip. The default
        ''' value is serialized like any other value.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private StatusCodeField As Integer
        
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
        Public Property Description() As String
            Get
                Return Me.DescriptionField
            End Get
            Set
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
                If (Me.StatusCodeField.Equals(value) <> true) Then
                    Me.StatusCodeField = value
                    Me.RaisePropertyChanged("StatusCode")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Carries a single DocSupportTypeID string. As in the other contracts, its element name comes
    ''' from the property name within the contract namespace.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="PreRegistrationDocInfo", [Namespace]:="http://schemas.datacontract.org/2004/07/BelroZoLib.Business"),  _
     System.SerializableAttribute(),  _
     DebuggerStepThrough()>  _
    Public Class PreRegistrationDocInfo
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DocSupportTypeIDField As String
        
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
        Public Property DocSupportTypeID() As String
            Get
                Return Me.DocSupportTypeIDField
            End Get
            Set
                ' Setting Nothing when the field already holds Nothing raises no event, while
                ' setting the first non-Nothing string does.
                If (Object.ReferenceEquals(Me.DocSupportTypeIDField, value) <> true) Then
                    Me.DocSupportTypeIDField = value
                    Me.RaisePropertyChanged("DocSupportTypeID")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Holds three integer identifiers and a message string. With no Order set, members are written
    ''' alphabetically (CircTypeID, FromID, Message, ToID), so a new member takes its place in that
    ''' order by name.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="PreRegistrationCircInfo", [Namespace]:="http://schemas.datacontract.org/2004/07/BelroZoLib.Business"),  _
     System.SerializableAttribute(),  _
     DebuggerStepThrough()>  _
    Public Class PreRegistrationCircInfo
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' All three integer IDs start at 0. A record sent without setting FromID or ToID carries 0
        ''' for them rather than leaving them out.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CircTypeIDField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FromIDField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MessageField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ToIDField As Integer
        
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
        Public Property CircTypeID() As Integer
            Get
                Return Me.CircTypeIDField
            End Get
            Set
                ' Compares by value: assigning 7 to a CircTypeID that already holds 7 leaves it
                ' untouched and raises nothing.
                If (Me.CircTypeIDField.Equals(value) <> true) Then
                    Me.CircTypeIDField = value
                    Me.RaisePropertyChanged("CircTypeID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FromID() As Integer
            Get
                Return Me.FromIDField
            End Get
            Set
                If (Me.FromIDField.Equals(value) <> true) Then
                    Me.FromIDField = value
                    Me.RaisePropertyChanged("FromID")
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
        Public Property ToID() As Integer
            Get
                Return Me.ToIDField
            End Get
            Set
                If (Me.ToIDField.Equals(value) <> true) Then
                    Me.ToIDField = value
                    Me.RaisePropertyChanged("ToID")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Every setter in this class routes here with its own property name, so listeners bound to
        ''' this object hear about each change by that name.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
End Namespace
