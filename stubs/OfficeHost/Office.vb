' Part of the example host (see Program.vb): the Office side of it. The sample mailbox is read from
' mailbox.xml (its attributes are the items' Outlook property names), and the user's actions in
' Outlook (folders, selection, inspectors, mail arriving, sending) and in Word, Excel and PowerPoint
' (the open document) are done on the stand-ins.
Imports System.Globalization

''' <summary>
''' Sets up and drives the Office side of the host. LoadMailbox reads the XML mailbox and first
''' creates each folder path under the store's first folder. It then turns every other element into
''' a mail, contact or task item: attributes are set by reflection on the property of that name
''' (enums parsed, other types converted with the invariant culture), or else kept as text user
''' properties, and each item is filed in its named folder or in its type's default folder.
''' RunOutlook and RunDocument take a command word and its argument text, act through the active
''' explorer, inspector or document, and print through Say. They return False for a word they don't
''' handle, so the caller can report it as unknown. FindFolder and ItemAt resolve typed paths and
''' 1-based item numbers, throwing ArgumentException on no match, and ContextFolder keeps a
''' rightclick's folder for the next command.
''' </summary>
Public Module Office

    ''' <summary>The folder whose context menu is open (rightclick), until the next command.</summary>
    Public ContextFolder As Outlook.MAPIFolder

    ' ---- Outlook ----

    ''' <summary>
    ''' The mailbox of mailbox.xml: &lt;mailbox Name Address&gt; with &lt;folder path&gt; for the folders
    ''' to add and &lt;mail&gt;, &lt;contact&gt;, &lt;task&gt; items (attribute folder, else the default
    ''' one; the other attributes set the properties of those names, or else user properties; the
    ''' text is the body).
    ''' </summary>
    Public Function LoadMailbox(file As String) As Outlook.Application
        Dim x = XElement.Load(file)
        Dim app As New Outlook.Application(x.@name, x.@address)
        For Each f In x.Elements("folder")
            Dim parent = Root(app)
            For Each part In f.@path.Split("\"c)
                parent = If(parent.Folders(part), parent.Folders.Add(part))
            Next
        Next
        For Each el In x.Elements().Where(Function(e) e.Name <> "folder")
            Dim type = If(el.Name = "contact", Outlook.OlItemType.olContactItem, If(el.Name = "task", Outlook.OlItemType.olTaskItem, Outlook.OlItemType.olMailItem))
            Dim item = app.CreateItem(type)
            For Each a In el.Attributes().Where(Function(at) at.Name <> "folder")
                Dim p = item.GetType().GetProperty(a.Name.LocalName, BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
                If p Is Nothing Then item.UserProperties.Add(a.Name.LocalName, Outlook.OlUserPropertyType.olText).Value = a.Value : Continue For
                p.SetValue(item, If(p.PropertyType.IsEnum, [Enum].Parse(p.PropertyType, a.Value), Convert.ChangeType(a.Value, p.PropertyType, CultureInfo.InvariantCulture)), Nothing)
            Next
            If el.Value.Trim() <> "" Then item.Body = String.Join(vbCrLf, el.Value.Trim().Split({vbLf}, StringSplitOptions.None).Select(Function(l) l.Trim()))
            Dim folder = If(el.@folder IsNot Nothing, FindFolder(app, el.@folder),
                            app.Session.GetDefaultFolder(If(type = Outlook.OlItemType.olContactItem, Outlook.OlDefaultFolders.olFolderContacts,
                                                         If(type = Outlook.OlItemType.olTaskItem, Outlook.OlDefaultFolders.olFolderTasks, Outlook.OlDefaultFolders.olFolderInbox))))
            ' Here Items.Add takes an item that already exists and files it in the folder; in
            ' Outlook, Items.Add creates a new item of a given type instead.
            folder.Items.Add(item)
        Next
        Return app
    End Function

    Private Function Root(app As Outlook.Application) As Outlook.MAPIFolder
        Return app.Session.Folders(1)
    End Function

    ''' <summary>A folder by its path from the mailbox (Inbox\Faturas), its full FolderPath, or its name.</summary>
    Public Function FindFolder(app As Outlook.Application, path As String) As Outlook.MAPIFolder
        Dim top = Root(app)
        Dim parts = path.Replace("/"c, "\"c).Trim("\"c).Split({"\"c}, StringSplitOptions.RemoveEmptyEntries).ToList()
        If parts.Count > 0 AndAlso String.Equals(parts(0), top.Name, StringComparison.OrdinalIgnoreCase) Then parts.RemoveAt(0)
        Dim folder = top
        For Each part In parts
            folder = If(folder Is Nothing, Nothing, folder.Folders(part))
        Next
        If folder Is Nothing AndAlso parts.Count = 1 Then folder = AllFolders(top).FirstOrDefault(Function(f) String.Equals(f.Name, parts(0), StringComparison.OrdinalIgnoreCase))
        If folder Is Nothing Then Throw New ArgumentException("no folder " & path & " (type folders)")
        Return folder
    End Function

    Private Function AllFolders(folder As Outlook.MAPIFolder) As IEnumerable(Of Outlook.MAPIFolder)
        Return folder.Folders.Cast(Of Outlook.MAPIFolder)().SelectMany(Function(f) {f}.Concat(AllFolders(f)))
    End Function

    Private Function ItemsOf(folder As Outlook.MAPIFolder) As List(Of Object)
        Return folder.Items.Cast(Of Object)().ToList()
    End Function

    Private Function ItemAt(folder As Outlook.MAPIFolder, number As String) As Object
        Dim items = ItemsOf(folder)
        Dim n As Integer
        If Not Integer.TryParse(number.Trim(), n) OrElse n < 1 OrElse n > items.Count Then Throw New ArgumentException("no item " & number & " in " & folder.Name & " (" & items.Count & " items)")
        Return items(n - 1)
    End Function

    ''' <summary>What a ribbon click or a message gives as its object.</summary>
    Public Function Describe(o As Object) As String
        If o Is Nothing Then Return "none"
        If TypeOf o Is Outlook.MAPIFolder Then Return "folder " & DirectCast(o, Outlook.MAPIFolder).FolderPath
        If TypeOf o Is Outlook.Explorer Then Return "Explorer (" & DirectCast(o, Outlook.Explorer).CurrentFolder.FolderPath & ")"
        If TypeOf o Is Outlook.Inspector Then Return "Inspector (" & CStr(CallByName(DirectCast(o, Outlook.Inspector).CurrentItem, "Subject", CallType.Get)) & ")"
        If TypeOf o Is Microsoft.Office.Core.OfficeDocument Then Return "document " & DirectCast(o, Microsoft.Office.Core.OfficeDocument).Name
        Return TypeName(o)
    End Function

    ''' <summary>What startup set up: the user signed in, reply tracking, folder watchers.</summary>
    Public Function StartupState(addin As RaldaRia.AddinModule) As String
        Dim user = RaldaRia.Common.GetContext()
        Return String.Format(" Signed in: {0}; reply tracking (CustomEmailEvents): {1}; folder watchers: {2}",
                             If(user.UserID > 0, user.UserName & " (UserID " & user.UserID & ")", "no"),
                             If(addin.CustomEmailEvents Is Nothing, "no", "yes"),
                             If(addin.CreateDocByRegisterTemplateEvents Is Nothing, "none", String.Join(", ",
                                addin.CreateDocByRegisterTemplateEvents.Select(Function(w) If(w.IsConnected, "connected", "not connected")))))
    End Function

    Private Function Stamp(d As Date) As String
        Return If(d = Outlook.ItemBase.NoDate, "", d.ToString("yyyy-MM-dd HH:mm", CultureInfo.InvariantCulture))
    End Function

    Private Function Line(n As Integer, item As Object, selected As Boolean) As String
        Dim parts As New List(Of String)
        Dim mail = TryCast(item, Outlook._MailItem)
        Dim contact = TryCast(item, Outlook.ContactItem)
        Dim task = TryCast(item, Outlook.TaskItem)
        If mail IsNot Nothing Then
            parts.AddRange({mail.Subject, "from " & mail.SenderName & If(mail.SenderEmailAddress = "", "", " <" & mail.SenderEmailAddress & ">"), "to " & mail.To})
            If mail.CC <> "" Then parts.Add("cc " & mail.CC)
            parts.Add(If(mail.Sent, Stamp(mail.ReceivedTime) & If(mail.UnRead, " unread", ""), "not sent"))
        ElseIf contact IsNot Nothing Then
            parts.AddRange({contact.FullName, contact.Email1Address, contact.CompanyName, contact.JobTitle, contact.BusinessTelephoneNumber, contact.MobileTelephoneNumber})
        ElseIf task IsNot Nothing Then
            parts.AddRange({task.Subject, task.Status.ToString(), "start " & Stamp(task.StartDate), "due " & Stamp(task.DueDate), "reminder " & If(task.ReminderSet, Stamp(task.ReminderTime), "")})
        End If
        ' Empty fields, and labels left without a value ("due "), are left out.
        Dim text = If(selected, "* ", "  ") & n & ". " & String.Join(" | ", parts.Where(Function(p) p.Trim() <> "" AndAlso Not p.EndsWith(" ")))
        Dim common = DirectCast(item, Outlook.ItemBase)
        Dim props = common.UserProperties.Cast(Of Outlook.UserProperty)().Select(Function(p) p.Name & "=" & Convert.ToString(p.Value, CultureInfo.InvariantCulture))
        If common.Categories <> "" OrElse props.Any() Then text &= vbLf & "       categories: " & common.Categories & "; user properties: " & String.Join(", ", props)
        Return text
    End Function

    Private Function OpenMail(app As Outlook.Application) As Outlook._MailItem
        Dim insp = app.ActiveInspector()
        Dim mail = If(insp Is Nothing, Nothing, TryCast(insp.CurrentItem, Outlook._MailItem))
        If mail Is Nothing Then Throw New InvalidOperationException("no mail is open (open N, new, reply)")
        Return mail
    End Function

    ''' <summary>The Outlook commands; False when cmd is not one of them.</summary>
    Public Function RunOutlook(app As Outlook.Application, cmd As String, rest As String) As Boolean
        Dim explorer = app.ActiveExplorer()
        Select Case cmd
            Case "folders"
                Say(String.Join(vbLf, AllFolders(Root(app)).Select(Function(f) f.FolderPath & " (" & f.Items.Count & ")")))
            Case "module"
                Dim modules As New Dictionary(Of String, Outlook.OlNavigationModuleType) From {
                    {"mail", Outlook.OlNavigationModuleType.olModuleMail}, {"contacts", Outlook.OlNavigationModuleType.olModuleContacts}, {"tasks", Outlook.OlNavigationModuleType.olModuleTasks}}
                If Not modules.ContainsKey(rest.ToLowerInvariant()) Then Throw New ArgumentException("module mail|contacts|tasks")
                explorer.SelectModule(modules(rest.ToLowerInvariant()))
                Say("module " & rest.ToLowerInvariant() & ": " & explorer.CurrentFolder.FolderPath)
            Case "folder"
                explorer.SelectFolder(FindFolder(app, rest))
                Say("folder " & explorer.CurrentFolder.FolderPath & ", module " & explorer.NavigationPane.CurrentModule.NavigationModuleType.ToString())
            Case "select"
                Dim chosen = rest.Split({","c, " "c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(n) ItemAt(explorer.CurrentFolder, n)).ToArray()
                explorer.SelectItems(chosen)
                Say("selected in " & explorer.CurrentFolder.Name & ": " & String.Join("; ", chosen.Select(Function(i) CStr(CallByName(i, "Subject", CallType.Get)))))
            Case "list"
                Dim folder = If(rest = "", explorer.CurrentFolder, FindFolder(app, rest))
                Dim selection = explorer.Selection.Cast(Of Object)().ToList()
                Dim items = ItemsOf(folder)
                Say(folder.FolderPath & ": " & items.Count & " item(s)" & If(items.Count = 0, "", vbLf & String.Join(vbLf, items.Select(Function(i, n) Line(n + 1, i, selection.Contains(i))))))
            Case "open"
                Dim item = ItemAt(explorer.CurrentFolder, rest)
                explorer.SelectItems(item)
                Say("opened in an inspector: " & Describe(app.OpenInspector(item)) & vbLf & DirectCast(item, Outlook.ItemBase).Body)
            Case "explorer"
                DirectCast(explorer, Outlook._Explorer).Activate()
                Say("active window: " & Describe(app.ActiveWindow()))
            Case "new"
                Dim parts = rest.Split({"|"c}, 3).Select(Function(p) p.Trim()).ToArray()
                If parts.Length < 3 Then Throw New ArgumentException("new TO | SUBJECT | BODY")
                Dim mail = DirectCast(app.CreateItem(Outlook.OlItemType.olMailItem), Outlook.MailItem)
                mail.To = parts(0)
                mail.Subject = parts(1)
                mail.Body = parts(2)
                Say("new mail to " & mail.To & " in " & Describe(app.OpenInspector(mail)))
            Case "reply", "replyall", "forward"
                Dim original As Outlook._MailItem
                If TypeOf app.ActiveWindow() Is Outlook.Inspector Then
                    original = OpenMail(app)
                ElseIf explorer.Selection.Count = 1 AndAlso TypeOf explorer.Selection(1) Is Outlook._MailItem Then
                    original = DirectCast(explorer.Selection(1), Outlook._MailItem)
                Else
                    Throw New InvalidOperationException("select one mail or open it first")
                End If
                Dim response = If(cmd = "reply", original.Reply(), If(cmd = "replyall", original.ReplyAll(), original.Forward()))
                If response Is Nothing Then
                    Say(cmd & " cancelled by the add-in")
                Else
                    Say(cmd & ": """ & response.Subject & """ to " & response.To & ", user properties: " &
                        String.Join(", ", response.UserProperties.Cast(Of Outlook.UserProperty)().Select(Function(p) p.Name & "=" & Convert.ToString(p.Value, CultureInfo.InvariantCulture))) &
                        vbLf & "opened in " & Describe(app.OpenInspector(response)))
                End If
            Case "send"
                Dim mail = OpenMail(app)
                mail.Send()
                Say(If(mail.Sent, "sent """ & mail.Subject & """; now in " & Describe(mail.Parent), "not sent: the send was cancelled; the mail is still open"))
            Case "arrive"
                Dim parts = rest.Split({"|"c}, 4).Select(Function(p) p.Trim()).ToArray()
                If parts.Length < 4 Then Throw New ArgumentException("arrive FOLDERPATH | FROM | SUBJECT | BODY")
                Dim folder = FindFolder(app, parts(0))
                Dim mail = DirectCast(app.CreateItem(Outlook.OlItemType.olMailItem), Outlook.MailItem)
                Dim sender = System.Text.RegularExpressions.Regex.Match(parts(1), "^\s*""?(?<n>[^""<]*?)""?\s*<(?<a>[^>]+)>\s*$")
                mail.SenderName = If(sender.Success, sender.Groups("n").Value, parts(1))
                mail.SenderEmailAddress = If(sender.Success, sender.Groups("a").Value, parts(1))
                mail.To = app.Session.CurrentUser.Name & " <" & app.Session.CurrentUser.Address & ">"
                mail.Subject = parts(2)
                mail.Body = parts(3)
                Say("mail """ & mail.Subject & """ from " & parts(1) & " arrives in " & folder.FolderPath)
                folder.Items.Add(mail)
            Case "rightclick"
                ContextFolder = FindFolder(app, rest)
                Dim menu = RaldaRia.AddinModule.CurrentInstance.RibbonContextMenus().Where(Function(m) m.ContextMenuNames.Contains("Outlook.Explorer.ContextMenuFolder")).SelectMany(Function(m) m.Buttons()).Where(Function(b) b.Visible)
                Say("context menu of " & ContextFolder.FolderPath & ": " & String.Join(", ", menu.Select(Function(b) b.Caption)) & " (click NAME|CAPTION)")
            Case Else
                Return False
        End Select
        Return True
    End Function

    ' ---- Word, Excel, PowerPoint ----

    Public Function OpenDocument(kind As String, path As String) As Object
        Select Case kind
            Case "word"
                Dim app As New Microsoft.Office.Interop.Word.Application()
                app.Documents.Open(path)
                Return app
            Case "excel"
                Dim app As New Microsoft.Office.Interop.Excel.Application()
                app.Workbooks.Open(path)
                Return app
            Case Else
                Dim app As New Microsoft.Office.Interop.PowerPoint.Application()
                app.Presentations.Open(path)
                Return app
        End Select
    End Function

    ''' <summary>The active document, workbook or presentation, or Nothing.</summary>
    Public Function ActiveDocument(host As Object) As Object
        Try
            If TypeOf host Is Microsoft.Office.Interop.Word.Application Then Return DirectCast(host, Microsoft.Office.Interop.Word.Application).ActiveDocument
            If TypeOf host Is Microsoft.Office.Interop.Excel.Application Then Return DirectCast(host, Microsoft.Office.Interop.Excel.Application).ActiveWorkbook
            Return DirectCast(host, Microsoft.Office.Interop.PowerPoint.Application).ActivePresentation
        Catch ex As InvalidOperationException
            Return Nothing
        End Try
    End Function

    Public Function RunDocument(host As Object, cmd As String, rest As String) As Boolean
        If cmd <> "doc" Then Return False
        Dim doc = TryCast(ActiveDocument(host), Microsoft.Office.Core.OfficeDocument)
        If doc Is Nothing Then
            Say("no document open")
        Else
            Say(doc.FullName & vbLf & "custom properties: " & String.Join(", ", doc.CustomDocumentProperties.Cast(Of Microsoft.Office.Core.DocumentProperty)().
                Select(Function(p) p.Name & "=" & Convert.ToString(p.Value, CultureInfo.InvariantCulture))))
        End If
        Return True
    End Function

End Module
