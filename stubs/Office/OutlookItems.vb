' Stand-in for the items of Microsoft Outlook's object model (Microsoft.Office.Interop.Outlook), which
' needs Outlook itself and cannot run here: mail, contact and task items kept in memory, with their
' user properties, recipients, sender and conversation. Mail is sent, replied to and saved as a
' plain RFC 822 style text file.
Namespace Microsoft.Office.Interop.Outlook

    ''' <summary>What mail, contact and task items share (not an Outlook type of its own).</summary>
    Public MustInherit Class ItemBase
        ''' <summary>Outlook's "none" date, e.g. the SentOn of an unsent mail.</summary>
        Public Shared ReadOnly NoDate As New Date(4501, 1, 1)

        Friend ReadOnly App As _Application
        Friend Folder As MAPIFolder
        Friend SaveFolder As MAPIFolder
        Private _entryID As String = ""

        Friend Sub New(app As _Application)
            Me.App = app
        End Sub

        ''' <summary>Empty until the item is first stored in a folder.</summary>
        Public Property EntryID As String
            Get
                Return _entryID
            End Get
            Friend Set(value As String)
                _entryID = value
            End Set
        End Property
        Public Overridable Property Subject As String = ""
        Public Overridable Property Body As String = ""
        Public Property Categories As String = ""
        Public ReadOnly Property CreationTime As Date = Now
        Public ReadOnly Property UserProperties As New UserProperties()

        ''' <summary>The folder the item is in, or Nothing before it is stored.</summary>
        Public ReadOnly Property Parent As Object
            Get
                Return Folder
            End Get
        End Property

        Friend MustOverride ReadOnly Property DefaultFolder As OlDefaultFolders

        ''' <summary>Stores a new item in its folder (Drafts, Contacts or Tasks by default), raising ItemAdd.</summary>
        Public Sub Save()
            If Folder Is Nothing Then
                Dim target = If(SaveFolder, App.Session.GetDefaultFolder(DefaultFolder))
                target.Items.Place(Me)
            End If
        End Sub

        Public Function Move(DestFldr As MAPIFolder) As Object
            DestFldr.Items.Place(Me)
            Return Me
        End Function

        Public Sub Delete()
            App.CloseInspectors(Me)
            If Folder IsNot Nothing Then Folder.Items.Remove(Me)
        End Sub

        ''' <summary>Opens the item in an inspector (Application.OpenInspector).</summary>
        Public Sub Display(Optional Modal As Object = Nothing)
            App.OpenInspector(Me)
        End Sub

        ''' <summary>Closes the item's inspector; olSave saves the item first.</summary>
        Public Sub Close(SaveMode As OlInspectorClose)
            If SaveMode = OlInspectorClose.olSave Then Save()
            App.CloseInspectors(Me)
        End Sub

        Friend Shared Function AsText(value As Object) As String
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return ""
            Return Convert.ToString(value, CultureInfo.InvariantCulture)
        End Function
    End Class

    ''' <summary>
    ''' The mail item's members. MailItem (what CreateItem gives) adds the Reply, ReplyAll and Forward
    ''' events; the methods of those names are reached through this type, as with Outlook's _MailItem.
    ''' </summary>
    Public MustInherit Class _MailItem
        Inherits ItemBase

        Private _html As String
        Private _senderSmtp As String
        Private _account As Account
        Private _sentFolder As MAPIFolder

        Friend Sub New(app As _Application)
            MyBase.New(app)
            ConversationIndex = NewHex(12) & Guid.NewGuid().ToString("N").ToUpperInvariant()
        End Sub

        Friend Overrides ReadOnly Property DefaultFolder As OlDefaultFolders
            Get
                Return OlDefaultFolders.olFolderDrafts
            End Get
        End Property

        Public Overrides Property Body As String
            Get
                Return MyBase.Body
            End Get
            Set(value As String)
                MyBase.Body = value
                _html = Nothing
            End Set
        End Property

        ''' <summary>Setting it also sets Body to its text; a plain-text mail gives its Body as HTML.</summary>
        Public Property HTMLBody As String
            Get
                If _html IsNot Nothing Then Return _html
                Return "<html><body>" & Net.WebUtility.HtmlEncode(Body).Replace(vbCrLf, "<br>") & "</body></html>"
            End Get
            Set(value As String)
                Dim text = Regex.Replace(If(value, ""), "<br\s*/?>|</p>", vbCrLf, RegexOptions.IgnoreCase)
                MyBase.Body = Net.WebUtility.HtmlDecode(Regex.Replace(text, "<[^>]*>", ""))
                _html = value
            End Set
        End Property

        Public ReadOnly Property Recipients As New Recipients()

        ''' <summary>The names of the To recipients, "; " between; setting it replaces them.</summary>
        Public Property [To] As String
            Get
                Return Recipients.Names(OlMailRecipientType.olTo)
            End Get
            Set(value As String)
                Recipients.Replace(OlMailRecipientType.olTo, value)
            End Set
        End Property

        Public Property CC As String
            Get
                Return Recipients.Names(OlMailRecipientType.olCC)
            End Get
            Set(value As String)
                Recipients.Replace(OlMailRecipientType.olCC, value)
            End Set
        End Property

        Public Property BCC As String
            Get
                Return Recipients.Names(OlMailRecipientType.olBCC)
            End Get
            Set(value As String)
                Recipients.Replace(OlMailRecipientType.olBCC, value)
            End Set
        End Property

        Public Property SenderName As String = ""
        Public Property SenderEmailAddress As String = ""
        ''' <summary>"SMTP", or "EX" for an Exchange sender (whose Sender gives an ExchangeUser).</summary>
        Public Property SenderEmailType As String = "SMTP"

        ''' <summary>The sender as an address entry; setting it sets SenderName, -EmailAddress and -EmailType.</summary>
        Public Property Sender As AddressEntry
            Get
                If SenderName = "" AndAlso SenderEmailAddress = "" Then Return Nothing
                Return New AddressEntry(SenderName, SenderEmailAddress, SenderEmailType, _senderSmtp)
            End Get
            Set(value As AddressEntry)
                SenderName = value.Name
                SenderEmailAddress = value.Address
                SenderEmailType = value.Type
                _senderSmtp = value.PrimarySmtpAddress
            End Set
        End Property

        Public Property SentOn As Date = NoDate
        Public Property ReceivedTime As Date = NoDate
        Public Property Sent As Boolean
        Public Property UnRead As Boolean

        ''' <summary>Hex text; a reply's index is its original's plus 10 characters.</summary>
        Public Property ConversationIndex As String

        Public ReadOnly Property ConversationID As String
            Get
                Return If(ConversationIndex.Length >= 44, ConversationIndex.Substring(12, 32), ConversationIndex)
            End Get
        End Property

        ''' <summary>The mailbox owner's account unless set.</summary>
        Public Property SendUsingAccount As Account
            Get
                If _account Is Nothing Then _account = New Account(App.Session.CurrentUser.Name, App.Session.CurrentUser.Address)
                Return _account
            End Get
            Set(value As Account)
                _account = value
            End Set
        End Property

        ''' <summary>Where Send puts the sent mail: Sent Items unless set.</summary>
        Public Property SaveSentMessageFolder As MAPIFolder
            Get
                Return If(_sentFolder, App.Session.GetDefaultFolder(OlDefaultFolders.olFolderSentMail))
            End Get
            Set(value As MAPIFolder)
                _sentFolder = value
            End Set
        End Property

        ''' <summary>
        ''' Writes the message to the file as RFC 822 style text: From, To, Cc, Subject, Date, the
        ''' entry id, categories and user properties as headers, then the body (HTML if it has one).
        ''' </summary>
        Public Sub SaveAs(Path As String, Optional Type As Object = Nothing)
            Dim sb As New Text.StringBuilder()
            Dim header = Sub(name As String, value As String)
                             If Not String.IsNullOrEmpty(value) Then sb.Append(name).Append(": ").Append(value.Replace(vbCr, " ").Replace(vbLf, " ")).Append(vbCrLf)
                         End Sub
            header("From", If(SenderEmailAddress = "", SenderName, String.Format("""{0}"" <{1}>", SenderName, SenderEmailAddress)))
            header("To", Recipients.Addresses(OlMailRecipientType.olTo))
            header("Cc", Recipients.Addresses(OlMailRecipientType.olCC))
            header("Subject", Subject)
            header("Date", If(Sent, SentOn, CreationTime).ToUniversalTime().ToString("r", CultureInfo.InvariantCulture))
            header("X-Entry-ID", EntryID)
            header("Keywords", Categories)
            For Each p As UserProperty In UserProperties
                header("X-User-Property", p.Name & "=" & AsText(p.Value))
            Next
            header("MIME-Version", "1.0")
            header("Content-Type", If(_html Is Nothing, "text/plain", "text/html") & "; charset=utf-8")
            sb.Append(vbCrLf).Append(If(_html, Body))
            File.WriteAllText(Path, sb.ToString(), New Text.UTF8Encoding(False))
        End Sub

        ''' <summary>
        ''' Raises the application's ItemSend; unless cancelled the mail gets its sender and sent
        ''' time, its inspector closes, and it moves to SaveSentMessageFolder (raising ItemAdd there).
        ''' </summary>
        Public Sub Send()
            If Not App.RaiseItemSend(Me) Then Return
            SenderName = SendUsingAccount.DisplayName
            SenderEmailAddress = SendUsingAccount.SmtpAddress
            SenderEmailType = "SMTP"
            Sent = True
            SentOn = Now
            ReceivedTime = SentOn
            App.CloseInspectors(Me)
            SaveSentMessageFolder.Items.Place(Me)
        End Sub

        ''' <summary>A new mail "RE: subject" to the sender; Nothing if the Reply event cancels it.</summary>
        Public Function Reply() As MailItem
            Return Respond(0)
        End Function

        ''' <summary>Like Reply, also to the other To and Cc recipients.</summary>
        Public Function ReplyAll() As MailItem
            Return Respond(1)
        End Function

        ''' <summary>A new mail "FW: subject" without recipients.</summary>
        Public Function Forward() As MailItem
            Return Respond(2)
        End Function

        Public Function GetConversation() As Conversation
            Return New Conversation(App.Session, ConversationID)
        End Function

        ''' <summary>Raises Reply (0), ReplyAll (1) or Forward (2); True when cancelled.</summary>
        Friend MustOverride Function RaiseResponse(kind As Integer, response As MailItem) As Boolean

        Private Function Respond(kind As Integer) As MailItem
            Dim response As New MailItem(App)
            response.Subject = If(kind = 2, "FW: ", "RE: ") & Subject
            response.ConversationIndex = ConversationIndex & NewHex(10)
            response.Body = vbCrLf & vbCrLf & "From: " & SenderName & vbCrLf & "Sent: " & SentOn.ToString(CultureInfo.InvariantCulture) & vbCrLf &
                "To: " & [To] & vbCrLf & "Subject: " & Subject & vbCrLf & vbCrLf & Body
            If kind <> 2 Then response.Recipients.AddEntry(SenderName, SenderEmailAddress, OlMailRecipientType.olTo)
            If kind = 1 Then
                For Each r As Recipient In Recipients
                    If r.Type <> OlMailRecipientType.olBCC AndAlso Not String.Equals(r.Address, App.Session.CurrentUser.Address, StringComparison.OrdinalIgnoreCase) Then
                        response.Recipients.AddEntry(r.Name, r.Address, r.Type)
                    End If
                Next
            End If
            Return If(RaiseResponse(kind, response), Nothing, response)
        End Function

        Private Shared Function NewHex(length As Integer) As String
            Return Guid.NewGuid().ToString("N").ToUpperInvariant().Substring(0, length)
        End Function
    End Class

    Public NotInheritable Class MailItem
        Inherits _MailItem

        Public Shadows Event Reply(ByVal Response As Object, ByRef Cancel As Boolean)
        Public Shadows Event ReplyAll(ByVal Response As Object, ByRef Cancel As Boolean)
        Public Shadows Event Forward(ByVal Forward As Object, ByRef Cancel As Boolean)

        Friend Sub New(app As _Application)
            MyBase.New(app)
        End Sub

        Friend Overrides Function RaiseResponse(kind As Integer, response As MailItem) As Boolean
            Dim cancel As Boolean = False
            Select Case kind
                Case 0 : RaiseEvent Reply(response, cancel)
                Case 1 : RaiseEvent ReplyAll(response, cancel)
                Case Else : RaiseEvent Forward(response, cancel)
            End Select
            Return cancel
        End Function
    End Class

    Public Class ContactItem
        Inherits ItemBase

        Private _fullName As String = ""

        Friend Sub New(app As _Application)
            MyBase.New(app)
        End Sub

        Friend Overrides ReadOnly Property DefaultFolder As OlDefaultFolders
            Get
                Return OlDefaultFolders.olFolderContacts
            End Get
        End Property

        ''' <summary>Also the contact's Subject.</summary>
        Public Property FullName As String
            Get
                Return _fullName
            End Get
            Set(value As String)
                _fullName = value
                Subject = value
            End Set
        End Property

        Public Property JobTitle As String = ""
        Public Property CompanyName As String = ""
        Public Property Email1Address As String = ""
        Public Property BusinessTelephoneNumber As String = ""
        Public Property MobileTelephoneNumber As String = ""
        Public Property BusinessFaxNumber As String = ""
        Public Property HomeTelephoneNumber As String = ""
        Public Property BusinessAddressStreet As String = ""
        Public Property BusinessAddressPostalCode As String = ""
        Public Property BusinessAddressCity As String = ""
        Public Property BusinessAddressCountry As String = ""
    End Class

    Public Class TaskItem
        Inherits ItemBase

        Friend Sub New(app As _Application)
            MyBase.New(app)
        End Sub

        Friend Overrides ReadOnly Property DefaultFolder As OlDefaultFolders
            Get
                Return OlDefaultFolders.olFolderTasks
            End Get
        End Property

        Public Property Status As OlTaskStatus = OlTaskStatus.olTaskNotStarted
        Public Property StartDate As Date = NoDate
        Public Property DueDate As Date = NoDate
        Public Property ReminderSet As Boolean
        Public Property ReminderTime As Date = NoDate
        Public Property ReminderPlaySound As Boolean
    End Class

    Public Class UserProperties
        Implements IEnumerable

        Private ReadOnly _list As New List(Of UserProperty)

        Public ReadOnly Property Count As Integer
            Get
                Return _list.Count
            End Get
        End Property

        ''' <summary>By name (Nothing when absent) or by 1-based index.</summary>
        Default Public ReadOnly Property Item(Index As Object) As UserProperty
            Get
                If TypeOf Index Is String Then Return Find(CStr(Index))
                Return _list(CInt(Index) - 1)
            End Get
        End Property

        ''' <summary>Adds the property, or gives the one of that name if the item has it already.</summary>
        Public Function Add(Name As String, Type As OlUserPropertyType, Optional AddToFolderFields As Object = Nothing, Optional DisplayFormat As Object = Nothing) As UserProperty
            Dim p = Find(Name)
            If p Is Nothing Then
                p = New UserProperty(Name, Type)
                _list.Add(p)
            End If
            Return p
        End Function

        ''' <summary>The property of that name (ignoring case), or Nothing.</summary>
        Public Function Find(Name As String, Optional Custom As Object = Nothing) As UserProperty
            Return _list.FirstOrDefault(Function(p) String.Equals(p.Name, Name, StringComparison.OrdinalIgnoreCase))
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _list.ToArray().GetEnumerator()
        End Function
    End Class

    Public Class UserProperty
        Private _value As Object

        Friend Sub New(name As String, type As OlUserPropertyType)
            Me.Name = name
            Me.Type = type
        End Sub

        Public ReadOnly Property Name As String
        Public ReadOnly Property Type As OlUserPropertyType

        ''' <summary>Kept as the property's type (Double, Boolean, Date, String) when it converts.</summary>
        Public Property Value As Object
            Get
                Return _value
            End Get
            Set(value As Object)
                _value = value
                If value Is Nothing OrElse TypeOf value Is DBNull Then Return
                Select Case Type
                    Case OlUserPropertyType.olText : _value = ItemBase.AsText(value)
                    Case OlUserPropertyType.olNumber : If IsNumeric(value) Then _value = CDbl(value)
                    Case OlUserPropertyType.olDateTime : If IsDate(value) Then _value = CDate(value)
                    Case OlUserPropertyType.olYesNo
                        Dim yes As Boolean
                        If TypeOf value Is Boolean OrElse IsNumeric(value) Then
                            _value = CBool(value)
                        ElseIf Boolean.TryParse(CStr(value), yes) Then
                            _value = yes
                        End If
                End Select
            End Set
        End Property
    End Class

    Public Class Recipients
        Implements IEnumerable

        Private ReadOnly _list As New List(Of Recipient)

        Public ReadOnly Property Count As Integer
            Get
                Return _list.Count
            End Get
        End Property

        ''' <summary>By 1-based index or by name.</summary>
        Default Public ReadOnly Property Item(Index As Object) As Recipient
            Get
                If TypeOf Index Is String Then Return _list.FirstOrDefault(Function(r) r.Name = CStr(Index))
                Return _list(CInt(Index) - 1)
            End Get
        End Property

        ''' <summary>A To recipient from "Name &lt;address&gt;" or a bare address.</summary>
        Public Function Add(Name As String) As Recipient
            Dim m = Regex.Match(If(Name, ""), "^\s*""?(?<n>[^""<]*?)""?\s*<(?<a>[^>]+)>\s*$")
            If m.Success Then Return AddEntry(If(m.Groups("n").Value = "", m.Groups("a").Value, m.Groups("n").Value), m.Groups("a").Value, OlMailRecipientType.olTo)
            Return AddEntry(Name.Trim(), Name.Trim(), OlMailRecipientType.olTo)
        End Function

        Public Sub Remove(Index As Integer)
            _list.RemoveAt(Index - 1)
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _list.ToArray().GetEnumerator()
        End Function

        Friend Function AddEntry(name As String, address As String, type As OlMailRecipientType) As Recipient
            Dim r As New Recipient(name, address) With {.Type = type}
            _list.Add(r)
            Return r
        End Function

        Friend Sub Replace(type As OlMailRecipientType, names As String)
            _list.RemoveAll(Function(r) r.Type = type)
            For Each part In If(names, "").Split({";"c, ","c}, StringSplitOptions.RemoveEmptyEntries)
                If part.Trim() <> "" Then Add(part).Type = type
            Next
        End Sub

        Friend Function Names(type As OlMailRecipientType) As String
            Return String.Join("; ", _list.Where(Function(r) r.Type = type).Select(Function(r) r.Name))
        End Function

        Friend Function Addresses(type As OlMailRecipientType) As String
            Return String.Join(", ", _list.Where(Function(r) r.Type = type).Select(Function(r) If(r.Name = r.Address, r.Address, String.Format("""{0}"" <{1}>", r.Name, r.Address))))
        End Function
    End Class

    Public Class Recipient
        Public Sub New(name As String, address As String)
            Me.Name = name
            Me.Address = address
        End Sub

        Public ReadOnly Property Name As String
        Public ReadOnly Property Address As String
        ''' <summary>An OlMailRecipientType value (olTo unless set).</summary>
        Public Property Type As Integer = OlMailRecipientType.olTo

        Public ReadOnly Property AddressEntry As AddressEntry
            Get
                Return New AddressEntry(Name, Address)
            End Get
        End Property
    End Class

    Public Class AddressEntry
        Private ReadOnly _smtp As String

        ''' <summary>Type "EX" makes an Exchange entry whose ExchangeUser has primarySmtpAddress.</summary>
        Public Sub New(name As String, address As String, Optional type As String = "SMTP", Optional primarySmtpAddress As String = Nothing)
            Me.Name = name
            Me.Address = address
            Me.Type = type
            _smtp = primarySmtpAddress
        End Sub

        Public ReadOnly Property Name As String
        Public ReadOnly Property Address As String
        Public ReadOnly Property Type As String

        Friend ReadOnly Property PrimarySmtpAddress As String
            Get
                Return _smtp
            End Get
        End Property

        ''' <summary>Nothing unless the entry is an Exchange one (Type "EX").</summary>
        Public Function GetExchangeUser() As ExchangeUser
            If Type <> "EX" Then Return Nothing
            Return New ExchangeUser(Name, If(_smtp, ""))
        End Function
    End Class

    Public Class ExchangeUser
        Friend Sub New(name As String, primarySmtpAddress As String)
            Me.Name = name
            Me.PrimarySmtpAddress = primarySmtpAddress
        End Sub

        Public ReadOnly Property Name As String
        Public ReadOnly Property PrimarySmtpAddress As String
    End Class

    ''' <summary>The stored mails that share a ConversationID.</summary>
    Public Class Conversation
        Private ReadOnly _session As [NameSpace]

        Friend Sub New(session As [NameSpace], conversationID As String)
            _session = session
            Me.ConversationID = conversationID
        End Sub

        Public ReadOnly Property ConversationID As String

        ''' <summary>The stored mails of the conversation that answer none of its other mails.</summary>
        Public Function GetRootItems() As SimpleItems
            Dim mails = _session.AllFolders().SelectMany(Function(f) f.Items.Snapshot()).OfType(Of _MailItem)().Where(Function(m) m.ConversationID = ConversationID).ToList()
            Return New SimpleItems(mails.Where(Function(m) Not mails.Any(Function(o) m.ConversationIndex.Length > o.ConversationIndex.Length AndAlso m.ConversationIndex.StartsWith(o.ConversationIndex))).ToArray())
        End Function
    End Class

    ''' <summary>The root items of a conversation: a selection of mail, 1-based.</summary>
    Public Class SimpleItems
        Inherits Selection

        Friend Sub New(items As Object())
            MyBase.New(items)
        End Sub
    End Class

End Namespace
