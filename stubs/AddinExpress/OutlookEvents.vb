' Stand-in for the Add-in Express Outlook event classes (AddinExpress.MSO), which sink Outlook's COM
' events. Here they handle the .NET events of the Outlook stand-in (Microsoft.Office.Interop.Outlook)
' and pass them on; what an add-in handler throws goes to the module's OnError.
Namespace AddinExpress.MSO

    ''' <summary>
    ''' Application-level Outlook events. The module connects it to HostApplication when that is the
    ''' Outlook application: the application's ItemSend and NewInspector, the active explorer's
    ''' FolderSwitch, SelectionChange and Activate, and each inspector's Activate.
    ''' </summary>
    Public Class ADXOutlookAppEvents
        Inherits Component

        Private app As Outlook.Application
        Private explorer As Outlook.Explorer
        Private ReadOnly inspectors As New List(Of InspectorHook)

        Public Event ItemSend(sender As Object, e As ADXOlItemSendEventArgs)
        Public Event ExplorerFolderSwitch(sender As Object, explorer As Object)
        Public Event ExplorerSelectionChange(sender As Object, explorer As Object)
        Public Event ExplorerActivate(sender As Object, explorer As Object)
        ''' <summary>folderName is the name of the folder of the inspector's item ("" if none).</summary>
        Public Event InspectorActivate(sender As Object, inspector As Object, folderName As String)

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Friend Sub Connect(application As Outlook.Application)
            Disconnect()
            app = application
            AddHandler app.ItemSend, AddressOf OnItemSend
            AddHandler app.NewInspector, AddressOf OnNewInspector
            explorer = app.ActiveExplorer()
            If explorer IsNot Nothing Then
                AddHandler explorer.FolderSwitch, AddressOf OnFolderSwitch
                AddHandler explorer.SelectionChange, AddressOf OnSelectionChange
                AddHandler explorer.Activate, AddressOf OnExplorerActivate
            End If
            Dim openInspector = app.ActiveInspector()
            If openInspector IsNot Nothing Then OnNewInspector(openInspector)
        End Sub

        Friend Sub Disconnect()
            If app Is Nothing Then Return
            RemoveHandler app.ItemSend, AddressOf OnItemSend
            RemoveHandler app.NewInspector, AddressOf OnNewInspector
            If explorer IsNot Nothing Then
                RemoveHandler explorer.FolderSwitch, AddressOf OnFolderSwitch
                RemoveHandler explorer.SelectionChange, AddressOf OnSelectionChange
                RemoveHandler explorer.Activate, AddressOf OnExplorerActivate
            End If
            For Each hook In inspectors
                hook.Unhook()
            Next
            inspectors.Clear()
            app = Nothing
            explorer = Nothing
        End Sub

        Private Sub OnItemSend(item As Object, ByRef cancel As Boolean)
            Dim e As New ADXOlItemSendEventArgs(item, cancel)
            ADXAddinModule.Guard(Sub() RaiseEvent ItemSend(Me, e))
            cancel = e.Cancel
        End Sub

        Private Sub OnFolderSwitch()
            ADXAddinModule.Guard(Sub() RaiseEvent ExplorerFolderSwitch(Me, explorer))
        End Sub

        Private Sub OnSelectionChange()
            ADXAddinModule.Guard(Sub() RaiseEvent ExplorerSelectionChange(Me, explorer))
        End Sub

        Private Sub OnExplorerActivate()
            ADXAddinModule.Guard(Sub() RaiseEvent ExplorerActivate(Me, explorer))
        End Sub

        Private Sub OnNewInspector(inspector As Outlook.Inspector)
            If inspectors.Any(Function(h) h.Inspector Is inspector) Then Return
            inspectors.Add(New InspectorHook(Me, inspector))
        End Sub

        Private Sub OnInspectorActivate(inspector As Outlook.Inspector)
            Dim folderName As String = ""
            Try
                folderName = CStr(inspector.CurrentItem.Parent.Name)
            Catch
            End Try
            ADXAddinModule.Guard(Sub() RaiseEvent InspectorActivate(Me, inspector, folderName))
        End Sub

        ''' <summary>Ties one inspector's Activate (which has no arguments) to that inspector.</summary>
        Private Class InspectorHook
            Public ReadOnly Inspector As Outlook.Inspector
            Private ReadOnly owner As ADXOutlookAppEvents

            Public Sub New(owner As ADXOutlookAppEvents, inspector As Outlook.Inspector)
                Me.owner = owner
                Me.Inspector = inspector
                AddHandler inspector.Activate, AddressOf Activated
            End Sub

            Private Sub Activated()
                owner.OnInspectorActivate(Inspector)
            End Sub

            Public Sub Unhook()
                RemoveHandler Inspector.Activate, AddressOf Activated
            End Sub
        End Class
    End Class

    Public Class ADXOlItemSendEventArgs
        Inherits EventArgs

        Public Sub New(item As Object, cancel As Boolean)
            Me.Item = item
            Me.Cancel = cancel
        End Sub

        ''' <summary>The item being sent.</summary>
        Public ReadOnly Property Item As Object
        ''' <summary>Set to True to stop the send.</summary>
        Public Property Cancel As Boolean
    End Class

    ''' <summary>
    ''' Events of the items of one folder: derive from it and override ItemAdd, which is called when
    ''' an item is added to the folder that ConnectTo connected (the folder's Items.ItemAdd).
    ''' </summary>
    Public MustInherit Class ADXOutlookItemsEvents
        Private folder As Object
        Private items As Outlook.Items

        Protected Sub New(outlookModule As ADXAddinModule)
        End Sub

        ''' <summary>
        ''' Connects to an Outlook folder (anything with an Items property that is an Outlook Items).
        ''' With eventsOn False nothing is connected. folderEventsOn is accepted for the callers; the
        ''' stand-in has no folder-level events.
        ''' </summary>
        Public Sub ConnectTo(folder As Object, eventsOn As Boolean, Optional folderEventsOn As Boolean = False)
            RemoveConnection()
            If Not eventsOn Then Return
            Dim folderItems As Outlook.Items = folder.Items
            AddHandler folderItems.ItemAdd, AddressOf OnItemAdd
            Me.folder = folder
            items = folderItems
        End Sub

        Public ReadOnly Property IsConnected As Boolean
            Get
                Return items IsNot Nothing
            End Get
        End Property

        Public Sub RemoveConnection()
            If items IsNot Nothing Then RemoveHandler items.ItemAdd, AddressOf OnItemAdd
            items = Nothing
            folder = Nothing
        End Sub

        ''' <summary>An item was added to the connected folder (sourceFolder).</summary>
        Public Overridable Sub ItemAdd(item As Object, sourceFolder As Object)
        End Sub

        Private Sub OnItemAdd(item As Object)
            Dim sourceFolder = folder
            ADXAddinModule.Guard(Sub() ItemAdd(item, sourceFolder))
        End Sub
    End Class

    ''' <summary>
    ''' Events of one Outlook mail item: derive from it and override ProcessReply, ProcessReplyAll
    ''' and ProcessForward, called when the item that ConnectTo connected is replied to, replied to
    ''' all or forwarded (its Reply, ReplyAll and Forward events). Setting e.Cancel stops the action.
    ''' </summary>
    Public MustInherit Class ADXOutlookItemEvents
        Private mail As Outlook.MailItem

        Protected Sub New(outlookModule As ADXAddinModule)
        End Sub

        ''' <summary>The connected item, or Nothing.</summary>
        Public ReadOnly Property ItemObj As Object
            Get
                Return mail
            End Get
        End Property

        Public ReadOnly Property IsConnected As Boolean
            Get
                Return mail IsNot Nothing
            End Get
        End Property

        ''' <summary>Connects to a mail item; anything else, or eventsOn False, connects nothing.</summary>
        Public Sub ConnectTo(item As Object, eventsOn As Boolean)
            RemoveConnection()
            If Not eventsOn Then Return
            Dim mailItem = TryCast(item, Outlook.MailItem)
            If mailItem Is Nothing Then Return
            AddHandler mailItem.Reply, AddressOf OnReply
            AddHandler mailItem.ReplyAll, AddressOf OnReplyAll
            AddHandler mailItem.Forward, AddressOf OnForward
            mail = mailItem
        End Sub

        Public Sub RemoveConnection()
            If mail Is Nothing Then Return
            RemoveHandler mail.Reply, AddressOf OnReply
            RemoveHandler mail.ReplyAll, AddressOf OnReplyAll
            RemoveHandler mail.Forward, AddressOf OnForward
            mail = Nothing
        End Sub

        Public Overridable Sub ProcessReply(response As Object, e As ADXCancelEventArgs)
        End Sub

        Public Overridable Sub ProcessReplyAll(response As Object, e As ADXCancelEventArgs)
        End Sub

        Public Overridable Sub ProcessForward(forward As Object, e As ADXCancelEventArgs)
        End Sub

        Private Sub OnReply(response As Object, ByRef cancel As Boolean)
            Dim e As New ADXCancelEventArgs(cancel)
            ADXAddinModule.Guard(Sub() ProcessReply(response, e))
            cancel = e.Cancel
        End Sub

        Private Sub OnReplyAll(response As Object, ByRef cancel As Boolean)
            Dim e As New ADXCancelEventArgs(cancel)
            ADXAddinModule.Guard(Sub() ProcessReplyAll(response, e))
            cancel = e.Cancel
        End Sub

        Private Sub OnForward(forward As Object, ByRef cancel As Boolean)
            Dim e As New ADXCancelEventArgs(cancel)
            ADXAddinModule.Guard(Sub() ProcessForward(forward, e))
            cancel = e.Cancel
        End Sub
    End Class

    Public Class ADXCancelEventArgs
        Inherits EventArgs

        Public Sub New(cancel As Boolean)
            Me.Cancel = cancel
        End Sub

        Public Property Cancel As Boolean
    End Class

End Namespace
