' Stand-in for Microsoft Outlook's object model (Microsoft.Office.Interop.Outlook), which needs
' Outlook itself and cannot run here: a plain in-memory mailbox (one store with its default folders),
' one explorer, inspectors, and the events the add-in listens to. The host drives it the way a user
' would: it chooses a folder or module, selects items, opens an item and lets mail arrive.
Namespace Microsoft.Office.Interop.Outlook

    Public Enum OlItemType
        olMailItem = 0
        olContactItem = 2
        olTaskItem = 3
    End Enum

    Public Enum OlDefaultFolders
        olFolderSentMail = 5
        olFolderInbox = 6
        olFolderContacts = 10
        olFolderTasks = 13
        olFolderDrafts = 16
    End Enum

    Public Enum OlUserPropertyType
        olText = 1
        olNumber = 3
        olDateTime = 5
        olYesNo = 6
    End Enum

    Public Enum OlSaveAsType
        olMSG = 3
    End Enum

    Public Enum OlTaskStatus
        olTaskNotStarted = 0
        olTaskInProgress = 1
        olTaskComplete = 2
        olTaskWaiting = 3
        olTaskDeferred = 4
    End Enum

    Public Enum OlNavigationModuleType
        olModuleMail = 0
        olModuleContacts = 2
        olModuleTasks = 3
    End Enum

    Public Enum OlInspectorClose
        olSave = 0
        olDiscard = 1
        olPromptForSave = 2
    End Enum

    Public Enum OlMailRecipientType
        olOriginator = 0
        olTo = 1
        olCC = 2
        olBCC = 3
    End Enum

    ''' <summary>
    ''' The Outlook application. Application is the class to create; the members live here so that
    ''' both Outlook.Application and Outlook._Application reach them.
    ''' </summary>
    Public MustInherit Class _Application
        Private ReadOnly _explorer As Explorer
        Private ReadOnly _inspectors As New List(Of Inspector)
        Private _inspectorActive As Boolean

        ''' <summary>Raised by MailItem.Send before the mail goes; Cancel = True stops it.</summary>
        Public Event ItemSend(ByVal Item As Object, ByRef Cancel As Boolean)
        ''' <summary>Raised when OpenInspector (or an item's Display) opens a new inspector.</summary>
        Public Event NewInspector(ByVal Inspector As Inspector)

        Protected Sub New(userName As String, userAddress As String)
            Session = New [NameSpace](Me, userName, userAddress)
            _explorer = New Explorer(Me, Session.GetDefaultFolder(OlDefaultFolders.olFolderInbox))
        End Sub

        Public ReadOnly Property Name As String = "Outlook"
        Public ReadOnly Property Session As [NameSpace]

        Public Function ActiveExplorer() As Explorer
            Return _explorer
        End Function

        ''' <summary>The most recently activated open inspector, or Nothing.</summary>
        Public Function ActiveInspector() As Inspector
            Return _inspectors.LastOrDefault()
        End Function

        ''' <summary>The active inspector if an inspector has the focus, else the explorer.</summary>
        Public Function ActiveWindow() As Object
            If _inspectorActive AndAlso _inspectors.Count > 0 Then Return ActiveInspector()
            Return _explorer
        End Function

        Public Function CreateItem(ItemType As OlItemType) As Object
            Select Case ItemType
                Case OlItemType.olContactItem : Return New ContactItem(Me)
                Case OlItemType.olTaskItem : Return New TaskItem(Me)
                Case Else : Return New MailItem(Me)
            End Select
        End Function

        ''' <summary>
        ''' Host side: opens the item in an inspector (or brings its open one forward), makes it the
        ''' active window, raises NewInspector for a new one and then the inspector's Activate.
        ''' </summary>
        Public Function OpenInspector(item As Object) As Inspector
            Dim insp = _inspectors.FirstOrDefault(Function(i) i.CurrentItem Is item)
            If insp Is Nothing Then
                insp = New Inspector(Me, item)
                _inspectors.Add(insp)
                _inspectorActive = True
                RaiseEvent NewInspector(insp)
            End If
            DirectCast(insp, _Inspector).Activate()
            Return insp
        End Function

        Friend Sub ActivateInspector(insp As Inspector)
            _inspectors.Remove(insp)
            _inspectors.Add(insp)
            _inspectorActive = True
        End Sub

        Friend Sub ActivateExplorer()
            _inspectorActive = False
        End Sub

        Friend Sub CloseInspectors(item As Object)
            _inspectors.RemoveAll(Function(i) i.CurrentItem Is item)
            If _inspectors.Count = 0 Then _inspectorActive = False
        End Sub

        ''' <summary>Raises ItemSend; True when the send may go on.</summary>
        Friend Function RaiseItemSend(item As Object) As Boolean
            Dim cancel As Boolean = False
            RaiseEvent ItemSend(item, cancel)
            Return Not cancel
        End Function
    End Class

    ''' <summary>
    ''' Outlook. New Application(userName, userAddress) builds an empty mailbox for that user with
    ''' Inbox, Sent Items, Drafts, Contacts and Tasks; the explorer shows the Inbox.
    ''' </summary>
    Public NotInheritable Class Application
        Inherits _Application

        Public Sub New(Optional userName As String = "Outlook User", Optional userAddress As String = "user@example.com")
            MyBase.New(userName, userAddress)
        End Sub
    End Class

    ''' <summary>The MAPI session: the one store, its folders and the items in them.</summary>
    Public Class [NameSpace]
        Private ReadOnly _defaults As New Dictionary(Of OlDefaultFolders, MAPIFolder)
        Private _lastId As Integer

        Friend Sub New(app As _Application, userName As String, userAddress As String)
            Me.App = app
            StoreID = "0000000038A1BB10" & HashHex(userAddress)
            CurrentUser = New Recipient(userName, userAddress)
            Folders = New Folders(Me, Me)
            Dim root = Folders.Add(userAddress)
            _defaults(OlDefaultFolders.olFolderInbox) = root.Folders.Add("Inbox")
            _defaults(OlDefaultFolders.olFolderSentMail) = root.Folders.Add("Sent Items")
            _defaults(OlDefaultFolders.olFolderDrafts) = root.Folders.Add("Drafts")
            _defaults(OlDefaultFolders.olFolderContacts) = root.Folders.Add("Contacts", OlDefaultFolders.olFolderContacts)
            _defaults(OlDefaultFolders.olFolderTasks) = root.Folders.Add("Tasks", OlDefaultFolders.olFolderTasks)
        End Sub

        Friend ReadOnly Property App As _Application
        Friend ReadOnly Property StoreID As String
        ''' <summary>The mailbox owner (Name, Address): the sender of the mail sent here.</summary>
        Public ReadOnly Property CurrentUser As Recipient
        ''' <summary>Holds the store's one root folder (named by the user's address), which holds the default folders.</summary>
        Public ReadOnly Property Folders As Folders

        Public Function GetDefaultFolder(FolderType As OlDefaultFolders) As MAPIFolder
            Return _defaults(FolderType)
        End Function

        ''' <summary>Throws, as Outlook does, when no folder has that id.</summary>
        Public Function GetFolderFromID(EntryIDFolder As String, Optional EntryIDStore As Object = Nothing) As MAPIFolder
            Dim found = If(IsThisStore(EntryIDStore), AllFolders().FirstOrDefault(Function(f) f.EntryID = EntryIDFolder), Nothing)
            If found Is Nothing Then Throw New Exception("The operation failed. An object could not be found.")
            Return found
        End Function

        ''' <summary>Throws, as Outlook does, when no stored item has that id.</summary>
        Public Function GetItemFromID(EntryIDItem As String, Optional EntryIDStore As Object = Nothing) As Object
            Dim found As ItemBase = Nothing
            If IsThisStore(EntryIDStore) Then
                found = AllFolders().SelectMany(Function(f) f.Items.Snapshot()).FirstOrDefault(Function(i) i.EntryID = EntryIDItem)
            End If
            If found Is Nothing Then Throw New Exception("The operation failed. An object could not be found.")
            Return found
        End Function

        Private Function IsThisStore(storeId As Object) As Boolean
            Return storeId Is Nothing OrElse CStr(storeId) = "" OrElse CStr(storeId) = Me.StoreID
        End Function

        ''' <summary>Item ids: the store's, then a counter, so a mailbox built the same way gets the same ids.</summary>
        Friend Function NewEntryID() As String
            Return "00000000" & StoreID.Substring(16, 24) & Threading.Interlocked.Increment(_lastId).ToString("X8")
        End Function

        ''' <summary>32 hex digits from the text, for ids that stay the same from run to run.</summary>
        Friend Shared Function HashHex(text As String) As String
            Using md5 = Security.Cryptography.MD5.Create()
                Return String.Concat(md5.ComputeHash(Global.System.Text.Encoding.UTF8.GetBytes(text)).Select(Function(b) b.ToString("X2")))
            End Using
        End Function

        Friend Function AllFolders() As List(Of MAPIFolder)
            Dim result As New List(Of MAPIFolder)
            Dim walk As Action(Of Folders) = Nothing
            walk = Sub(fs)
                       For Each f As MAPIFolder In fs
                           result.Add(f)
                           walk(f.Folders)
                       Next
                   End Sub
            walk(Folders)
            Return result
        End Function
    End Class

    Public Class MAPIFolder
        Friend Sub New(session As [NameSpace], parent As Object, name As String, itemType As OlItemType)
            Me.Session = session
            Me.Parent = parent
            Me.Name = name
            DefaultItemType = itemType
            EntryID = "00000000" & [NameSpace].HashHex(FolderPath)
            Folders = New Folders(session, Me)
            Items = New Items(Me)
        End Sub

        Friend ReadOnly Property Session As [NameSpace]
        Public ReadOnly Property Name As String
        ''' <summary>Made from the folder's path, so the same folder has the same id in every run.</summary>
        Public ReadOnly Property EntryID As String
        ''' <summary>The parent folder, or the NameSpace for the store's root folder.</summary>
        Public ReadOnly Property Parent As Object
        Public ReadOnly Property DefaultItemType As OlItemType
        Public ReadOnly Property Folders As Folders
        Public ReadOnly Property Items As Items

        Public ReadOnly Property StoreID As String
            Get
                Return Session.StoreID
            End Get
        End Property

        ''' <summary>"\\user@example.com\Inbox\Projects".</summary>
        Public ReadOnly Property FolderPath As String
            Get
                Dim up = TryCast(Parent, MAPIFolder)
                Return If(up Is Nothing, "\\" & Name, up.FolderPath & "\" & Name)
            End Get
        End Property

        Public ReadOnly Property FullFolderPath As String
            Get
                Return FolderPath
            End Get
        End Property
    End Class

    Public Class Folders
        Implements IEnumerable

        Private ReadOnly _session As [NameSpace]
        Private ReadOnly _parent As Object
        Private ReadOnly _list As New List(Of MAPIFolder)

        Friend Sub New(session As [NameSpace], parent As Object)
            _session = session
            _parent = parent
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _list.Count
            End Get
        End Property

        ''' <summary>By 1-based index or by name (Nothing when no folder has that name).</summary>
        Default Public ReadOnly Property Item(Index As Object) As MAPIFolder
            Get
                If TypeOf Index Is String Then Return _list.FirstOrDefault(Function(f) String.Equals(f.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                Return _list(CInt(Index) - 1)
            End Get
        End Property

        ''' <summary>
        ''' Adds a sub-folder. Type olFolderContacts or olFolderTasks makes a contact or task folder;
        ''' otherwise it holds the same kind of items as its parent (mail at the top). A name already
        ''' there throws, as in Outlook.
        ''' </summary>
        Public Function Add(Name As String, Optional Type As Object = Nothing) As MAPIFolder
            If Item(Name) IsNot Nothing Then Throw New ArgumentException("Cannot create the folder: a folder named " & Name & " already exists.")
            Dim kind As OlItemType = If(TypeOf _parent Is MAPIFolder, CType(_parent, MAPIFolder).DefaultItemType, OlItemType.olMailItem)
            If Type IsNot Nothing Then
                Select Case CType(Type, OlDefaultFolders)
                    Case OlDefaultFolders.olFolderContacts : kind = OlItemType.olContactItem
                    Case OlDefaultFolders.olFolderTasks : kind = OlItemType.olTaskItem
                    Case Else : kind = OlItemType.olMailItem
                End Select
            End If
            Dim folder As New MAPIFolder(_session, _parent, Name, kind)
            _list.Add(folder)
            Return folder
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _list.ToArray().GetEnumerator()
        End Function
    End Class

    ''' <summary>The items of one folder. Every item placed in it raises ItemAdd.</summary>
    Public Class Items
        Implements IEnumerable

        Private ReadOnly _folder As MAPIFolder
        Private ReadOnly _list As New List(Of ItemBase)

        Public Event ItemAdd(ByVal Item As Object)

        Friend Sub New(folder As MAPIFolder)
            _folder = folder
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Snapshot().Length
            End Get
        End Property

        ''' <summary>By 1-based index, or by subject.</summary>
        Default Public ReadOnly Property Item(Index As Object) As Object
            Get
                If TypeOf Index Is String Then Return Snapshot().FirstOrDefault(Function(i) i.Subject = CStr(Index))
                Return Snapshot()(CInt(Index) - 1)
            End Get
        End Property

        ''' <summary>
        ''' Host side, "mail arrives": given an item, moves it into this folder and raises ItemAdd;
        ''' an unsent mail put anywhere but Drafts becomes a received one (Sent, UnRead, SentOn and
        ''' ReceivedTime now unless set). Given an OlItemType (or nothing), creates a new item of
        ''' that type (the folder's own by default) that its Save stores here.
        ''' </summary>
        Public Function Add(Optional Type As Object = Nothing) As Object
            Dim existing = TryCast(Type, ItemBase)
            If existing IsNot Nothing Then
                Dim mail = TryCast(existing, _MailItem)
                If mail IsNot Nothing AndAlso Not mail.Sent AndAlso _folder IsNot _folder.Session.GetDefaultFolder(OlDefaultFolders.olFolderDrafts) Then
                    mail.Sent = True
                    mail.UnRead = True
                    If mail.SentOn = ItemBase.NoDate Then mail.SentOn = Now
                    If mail.ReceivedTime = ItemBase.NoDate Then mail.ReceivedTime = Now
                End If
                Place(existing)
                Return existing
            End If
            Dim created As ItemBase = _folder.Session.App.CreateItem(If(Type Is Nothing, _folder.DefaultItemType, CType(Type, OlItemType)))
            created.SaveFolder = _folder
            Return created
        End Function

        ''' <summary>
        ''' The first item matching "[Name]=""value""" (also 'value' or a bare value): a user property
        ''' of that name, else an ordinary property; text compared ignoring case. Nothing if none.
        ''' </summary>
        Public Function Find(Filter As String) As Object
            Dim m = Regex.Match(Filter, "^\s*\[(?<n>[^\]]+)\]\s*=\s*(?:""(?<v>[^""]*)""|'(?<v>[^']*)'|(?<v>.*?))\s*$")
            If Not m.Success Then Throw New ArgumentException("Cannot parse condition: " & Filter)
            Dim name = m.Groups("n").Value
            For Each it In Snapshot()
                Dim value As Object
                Dim up = it.UserProperties.Find(name)
                If up IsNot Nothing Then
                    value = up.Value
                Else
                    Dim pi = it.GetType().GetProperty(name, System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.IgnoreCase)
                    If pi Is Nothing OrElse pi.GetIndexParameters().Length > 0 Then Continue For
                    value = pi.GetValue(it, Nothing)
                End If
                If String.Equals(ItemBase.AsText(value), m.Groups("v").Value, StringComparison.OrdinalIgnoreCase) Then Return it
            Next
            Return Nothing
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Snapshot().GetEnumerator()
        End Function

        Friend Function Snapshot() As ItemBase()
            SyncLock _list
                Return _list.ToArray()
            End SyncLock
        End Function

        ''' <summary>Puts the item here (out of its old folder), gives it an EntryID, raises ItemAdd.</summary>
        Friend Sub Place(item As ItemBase)
            If item.Folder Is _folder Then Return
            If item.Folder IsNot Nothing Then item.Folder.Items.Remove(item)
            SyncLock _list
                _list.Add(item)
            End SyncLock
            item.Folder = _folder
            If String.IsNullOrEmpty(item.EntryID) Then item.EntryID = _folder.Session.NewEntryID()
            RaiseEvent ItemAdd(item)
        End Sub

        Friend Sub Remove(item As ItemBase)
            SyncLock _list
                _list.Remove(item)
            End SyncLock
            item.Folder = Nothing
        End Sub
    End Class

    ''' <summary>
    ''' The explorer's members. Explorer (the object the application gives) adds the events; Activate
    ''' the method is reached through this type, as with Outlook's own _Explorer.
    ''' </summary>
    Public MustInherit Class _Explorer
        Private ReadOnly _app As _Application
        Private _folder As MAPIFolder

        Friend Sub New(app As _Application, folder As MAPIFolder)
            _app = app
            _folder = folder
            Selection = New Selection(New Object() {})
            NavigationPane = New NavigationPane()
        End Sub

        Public ReadOnly Property Selection As Selection
        Public ReadOnly Property NavigationPane As NavigationPane

        ''' <summary>Setting it is SelectFolder.</summary>
        Public Property CurrentFolder As MAPIFolder
            Get
                Return _folder
            End Get
            Set(value As MAPIFolder)
                SelectFolder(value)
            End Set
        End Property

        ''' <summary>Host side: the explorer gets the focus (ActiveWindow) and raises Activate.</summary>
        Public Sub Activate()
            _app.ActivateExplorer()
            Raise("Activate")
        End Sub

        ''' <summary>
        ''' Host side: shows the folder. The module follows the folder's kind (mail, contacts, tasks);
        ''' raises FolderSwitch, then empties the selection and raises SelectionChange.
        ''' </summary>
        Public Sub SelectFolder(folder As MAPIFolder)
            _folder = folder
            Select Case folder.DefaultItemType
                Case OlItemType.olContactItem : NavigationPane.CurrentModule = New NavigationModule(OlNavigationModuleType.olModuleContacts)
                Case OlItemType.olTaskItem : NavigationPane.CurrentModule = New NavigationModule(OlNavigationModuleType.olModuleTasks)
                Case Else : NavigationPane.CurrentModule = New NavigationModule(OlNavigationModuleType.olModuleMail)
            End Select
            Raise("FolderSwitch")
            SelectItems()
        End Sub

        ''' <summary>
        ''' Host side: switches module, which shows its default folder (Inbox, Contacts or Tasks)
        ''' the way SelectFolder does, so it raises FolderSwitch and SelectionChange.
        ''' </summary>
        Public Sub SelectModule(moduleType As OlNavigationModuleType)
            Select Case moduleType
                Case OlNavigationModuleType.olModuleContacts : SelectFolder(_app.Session.GetDefaultFolder(OlDefaultFolders.olFolderContacts))
                Case OlNavigationModuleType.olModuleTasks : SelectFolder(_app.Session.GetDefaultFolder(OlDefaultFolders.olFolderTasks))
                Case Else : SelectFolder(_app.Session.GetDefaultFolder(OlDefaultFolders.olFolderInbox))
            End Select
        End Sub

        ''' <summary>Host side: the selection becomes these items; raises SelectionChange.</summary>
        Public Sub SelectItems(ParamArray items() As Object)
            _Selection = New Selection(items)
            Raise("SelectionChange")
        End Sub

        Friend MustOverride Sub Raise(eventName As String)
    End Class

    Public NotInheritable Class Explorer
        Inherits _Explorer

        Public Event FolderSwitch()
        Public Event SelectionChange()
        Public Shadows Event Activate()

        Friend Sub New(app As _Application, folder As MAPIFolder)
            MyBase.New(app, folder)
        End Sub

        Friend Overrides Sub Raise(eventName As String)
            Select Case eventName
                Case "FolderSwitch" : RaiseEvent FolderSwitch()
                Case "SelectionChange" : RaiseEvent SelectionChange()
                Case "Activate" : RaiseEvent Activate()
            End Select
        End Sub
    End Class

    Public Class Selection
        Implements IEnumerable

        Private ReadOnly _items As Object()

        Friend Sub New(items As Object())
            _items = items
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Length
            End Get
        End Property

        ''' <summary>1-based.</summary>
        Default Public ReadOnly Property Item(Index As Object) As Object
            Get
                Return _items(CInt(Index) - 1)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _items.GetEnumerator()
        End Function
    End Class

    Public Class NavigationPane
        Public Property CurrentModule As NavigationModule = New NavigationModule(OlNavigationModuleType.olModuleMail)
    End Class

    Public Class NavigationModule
        Public Sub New(type As OlNavigationModuleType)
            NavigationModuleType = type
        End Sub

        Public ReadOnly Property NavigationModuleType As OlNavigationModuleType
    End Class

    ''' <summary>
    ''' The inspector's members (a window showing one item). Inspector adds the Activate event;
    ''' Activate the method is reached through this type, as with Outlook's own _Inspector.
    ''' </summary>
    Public MustInherit Class _Inspector
        Private ReadOnly _app As _Application

        Friend Sub New(app As _Application, item As Object)
            _app = app
            CurrentItem = item
        End Sub

        Public ReadOnly Property CurrentItem As Object

        ''' <summary>Host side: the inspector gets the focus (ActiveInspector, ActiveWindow); raises Activate.</summary>
        Public Sub Activate()
            _app.ActivateInspector(CType(Me, Inspector))
            Raise()
        End Sub

        ''' <summary>Closes the window; olSave saves the item first.</summary>
        Public Sub Close(SaveMode As OlInspectorClose)
            Dim item = TryCast(CurrentItem, ItemBase)
            If item IsNot Nothing Then
                item.Close(SaveMode)
            Else
                _app.CloseInspectors(CurrentItem)
            End If
        End Sub

        Friend MustOverride Sub Raise()
    End Class

    Public NotInheritable Class Inspector
        Inherits _Inspector

        Public Shadows Event Activate()

        Friend Sub New(app As _Application, item As Object)
            MyBase.New(app, item)
        End Sub

        Friend Overrides Sub Raise()
            RaiseEvent Activate()
        End Sub
    End Class

    ''' <summary>The account mail is sent with.</summary>
    Public Class Account
        Public Sub New(displayName As String, smtpAddress As String)
            Me.DisplayName = displayName
            Me.SmtpAddress = smtpAddress
        End Sub

        Public ReadOnly Property DisplayName As String
        Public ReadOnly Property SmtpAddress As String
    End Class

End Namespace
