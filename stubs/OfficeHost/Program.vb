' The example host: it does Office's part, since Office can't run here. It starts one of the Office
' stand-ins (Outlook with the sample mailbox of mailbox.xml beside it, or Word, Excel or PowerPoint
' with a document file), loads the add-in (RaldaRia.AddinModule) as the add-in loader does, and then
' does the user's actions, read as typed commands, one a line ("help" lists them). The add-in's forms
' and message boxes are real windows (under Xvfb or on a real display).
'
'   mono OfficeHost.exe outlook
'   mono OfficeHost.exe word|excel|powerpoint PATH
'   mono OfficeHost.exe install /targetdir=DIR /param1=URL /param2=1    (setup, see Install)
'
' The commands run on the UI thread (posted through a hidden control by a reader thread), so the
' message loop never waits for the keyboard, and a command typed while a modal dialog is up runs in
' that dialog's loop: "dialog" shows it, "press BUTTON" answers it.
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports System.Threading
Imports Microsoft.Web.WebView2.WinForms

Public Module Program

    Private ui As Control
    Private addin As RaldaRia.AddinModule
    Private host As Object
    Private outlookApp As Outlook.Application
    Private ribbonNames As Dictionary(Of ADXRibbonItem, String)
    Private ReadOnly running As New List(Of Command)
    Private lastDialog As Form
    Private quitting As Boolean

    Private Class Command
        Public Title As String
        Public Waited As Boolean
    End Class

    ''' <summary>
    ''' The UI thread's synchronization context: what is posted to it runs on the UI thread, in order,
    ''' as with WinForms' own. Under Mono a WCF call made on the UI thread waits for a reply that the
    ''' HTTP stack may post to that same thread; so, unlike WinForms', it also runs what is posted to
    ''' it while the UI thread waits (Mono's WaitHandle.WaitOne calls Wait when it is set up so).
    ''' </summary>
    Private Class UIContext
        Inherits SynchronizationContext

        Private ReadOnly posted As New Concurrent.ConcurrentQueue(Of Action)

        Public Sub New()
            SetWaitNotificationRequired()
        End Sub

        Public Overrides Sub Post(d As SendOrPostCallback, state As Object)
            posted.Enqueue(Sub() d(state))
            ui.BeginInvoke(New MethodInvoker(AddressOf RunPosted))
        End Sub

        Public Overrides Sub Send(d As SendOrPostCallback, state As Object)
            If ui.InvokeRequired Then ui.Invoke(d, state) Else d(state)
        End Sub

        Public Overrides Function CreateCopy() As SynchronizationContext
            Return Me
        End Function

        ''' <summary>Runs the oldest posted action, unless a wait ran it already.</summary>
        Private Sub RunPosted()
            Dim action As Action = Nothing
            If posted.TryDequeue(action) Then action()
        End Sub

        Public Overrides Function Wait(waitHandles As IntPtr(), waitAll As Boolean, millisecondsTimeout As Integer) As Integer
            Dim until = Environment.TickCount + millisecondsTimeout
            Do
                Dim action As Action = Nothing
                Do While posted.TryDequeue(action)
                    action()
                Loop
                Dim slice = If(millisecondsTimeout = Timeout.Infinite, 10, Math.Max(0, Math.Min(10, until - Environment.TickCount)))
                Dim result = WaitHelper(waitHandles, waitAll, slice)
                If result <> WaitHandle.WaitTimeout OrElse (millisecondsTimeout <> Timeout.Infinite AndAlso Environment.TickCount - until >= 0) Then Return result
            Loop
        End Function
    End Class

    <STAThread>
    Public Function Main(args As String()) As Integer
        Dim here = AppDomain.CurrentDomain.BaseDirectory
        Dim addinConfig = Path.Combine(here, "RaldaRia.dll.config")
        If Not String.Equals(AppDomain.CurrentDomain.SetupInformation.ConfigurationFile, addinConfig, StringComparison.OrdinalIgnoreCase) Then
            ' As the add-in loader does: the add-in runs in an AppDomain of its own whose
            ' configuration file is the add-in's RaldaRia.dll.config (its WCF endpoints).
            Dim setup As New AppDomainSetup With {.ApplicationBase = here, .ConfigurationFile = addinConfig}
            Dim code = AppDomain.CreateDomain("RaldaRia", Nothing, setup).ExecuteAssembly(GetType(Program).Assembly.Location, args)
            Environment.Exit(code) ' also when a thread the add-in started is still running
            Return code
        End If

        Dim kind = If(args.Length > 0, args(0).ToLowerInvariant(), "")
        If kind = "install" Then Return Install(args.Skip(1).ToArray())
        ' On a terminal, Mono sets the console up (clearing the screen) when it is first read: now,
        ' before anything is printed.
        If Not Console.IsInputRedirected Then Console.KeyAvailable.ToString()
        Try
            If kind = "outlook" Then
                outlookApp = Office.LoadMailbox(Path.Combine(here, "mailbox.xml"))
                host = outlookApp
            ElseIf {"word", "excel", "powerpoint"}.Contains(kind) AndAlso args.Length > 1 Then
                host = Office.OpenDocument(kind, Path.GetFullPath(args(1)))
            Else
                Console.Error.WriteLine("usage: mono OfficeHost.exe outlook | word PATH | excel PATH | powerpoint PATH")
                Return 2
            End If
        Catch ex As Exception
            Console.Error.WriteLine("Cannot start " & kind & ": " & ex.Message)
            Return 1
        End Try

        ' As in Office, the UI thread has a synchronization context that posts to it (the add-in's
        ' workers report back there): the host's own UIContext rather than WinForms'.
        WindowsFormsSynchronizationContext.AutoInstall = False
        ui = New Control()
        Dim handle = ui.Handle ' made now, so that the reader thread can post to it from the start
        SynchronizationContext.SetSynchronizationContext(New UIContext())
        ' Loading the add-in: the module, then its host application; startup is the first command.
        addin = New RaldaRia.AddinModule()
        addin.HostApplication = host
        Say(String.Format("{0} stand-in with the add-in {1} loaded (configuration {2}). Type help for the commands.",
                          CallByName(host, "Name", CallType.Get), addin.AddinName, Path.GetFileName(AppDomain.CurrentDomain.SetupInformation.ConfigurationFile)))
        Dim reader As New Thread(AddressOf ReadCommands) With {.IsBackground = True}
        reader.Start()
        Application.Run()
        WaitForRegistry()
        Return 0
    End Function

    ''' <summary>
    ''' Mono's registry writes a changed key to disk 3 seconds after the change (or when the key is
    ''' closed, which the add-in doesn't do); so the program waits for that before it ends.
    ''' </summary>
    Private Sub WaitForRegistry()
        Thread.Sleep(3500)
    End Sub

    ''' <summary>
    ''' Setup, as Windows' InstallUtil runs it: each RunInstaller(True) installer of the add-in gets an
    ''' InstallContext with the /name=value parameters, then Install and Commit. (Mono's installutil
    ''' takes no such parameters and gives the installer no Context; Mono's InstallContext would keep
    ''' the "/" in the names and lower-case the values, turning "1" into "true".)
    ''' </summary>
    Private Function Install(parameters As String()) As Integer
        Dim context As New Configuration.Install.InstallContext()
        For Each p In parameters
            Dim eq = p.IndexOf("="c)
            context.Parameters(p.Substring(0, If(eq < 0, p.Length, eq)).TrimStart("/"c, "-"c)) = If(eq < 0, "true", p.Substring(eq + 1))
        Next
        For Each t In GetType(RaldaRia.AddinModule).Assembly.GetTypes().Where(Function(x) x.IsSubclassOf(GetType(Configuration.Install.Installer)))
            If Not t.GetCustomAttributes(GetType(ComponentModel.RunInstallerAttribute), False).Cast(Of ComponentModel.RunInstallerAttribute)().Any(Function(a) a.RunInstaller) Then Continue For
            Dim installer = DirectCast(Activator.CreateInstance(t), Configuration.Install.Installer)
            installer.Context = context
            Dim state As New Hashtable()
            installer.Install(state)
            installer.Commit(state)
            Console.WriteLine("Installed {0} with {1}", t.FullName, String.Join(" ", parameters))
        Next
        WaitForRegistry()
        Return 0
    End Function

    Private Const Help As String =
        "help                         this list" & vbLf &
        "tabs                         the ribbon's visible tabs, groups and buttons (name: caption)" & vbLf &
        "click NAME|CAPTION           click a ribbon button (context: the explorer, the active inspector or the document)" & vbLf &
        "forms                        the open windows" & vbLf &
        "dialog                       the open modal dialog, with its text and buttons" & vbLf &
        "press BUTTON                 press a button or tick a check box (by its text) of the open dialog, else of the top window" & vbLf &
        "close                        close the top window, as its title bar's X does" & vbLf &
        "page                         the text of the page of every visible add-in window" & vbLf &
        "pagescript METHOD ARG ...    call the page's host object, as its script would; also PageScript.M(""a"", ""b"")" & vbLf &
        "quit                         shut down (AddinBeginShutdown) and close" & vbLf &
        "Outlook:" & vbLf &
        "folders                      the folder tree" & vbLf &
        "module mail|contacts|tasks   switch module" & vbLf &
        "folder PATH                  show a folder (e.g. Inbox\Faturas)" & vbLf &
        "select N[,N...]              select items of the current folder by number" & vbLf &
        "list [PATH]                  the items of a folder" & vbLf &
        "open N                       open an item in an inspector" & vbLf &
        "explorer                     make the explorer the active window again" & vbLf &
        "new TO | SUBJECT | BODY      write a new mail (opens in an inspector)" & vbLf &
        "reply | replyall | forward   answer the open or selected mail (opens in an inspector)" & vbLf &
        "send                         send the open mail" & vbLf &
        "arrive PATH | FROM | SUBJECT | BODY   a mail arrives in that folder" & vbLf &
        "rightclick PATH              open a folder's context menu; then click NAME" & vbLf &
        "Word, Excel, PowerPoint:" & vbLf &
        "doc                          the active document's name and custom properties"

    ' ---- Commands, read on a thread of their own and run on the UI thread ----

    Private Sub ReadCommands()
        Post("startup", Sub()
                            addin.RaiseStartupComplete()
                            Say("AddinStartupComplete raised." & If(outlookApp Is Nothing, "", Office.StartupState(addin)))
                        End Sub)
        Settle()
        Do Until quitting
            Console.Write("> ")
            Console.Out.Flush()
            Dim line = Console.ReadLine()
            If line Is Nothing Then line = "quit"
            line = line.Trim()
            If Console.IsInputRedirected Then Console.WriteLine(line)
            If line = "" OrElse line.StartsWith("#") Then Continue Do
            Post(line, Sub() Execute(line))
            Settle()
        Loop
    End Sub

    ''' <summary>Runs the action on the UI thread; what it throws is printed.</summary>
    Private Sub Post(title As String, action As Action)
        Dim cmd As New Command With {.Title = title}
        SyncLock running
            running.Add(cmd)
        End SyncLock
        ui.BeginInvoke(New MethodInvoker(
            Sub()
                Dim before = VisibleForms()
                Try
                    action()
                Catch ex As Exception
                    If TypeOf ex Is TargetInvocationException AndAlso ex.InnerException IsNot Nothing Then ex = ex.InnerException
                    Say("error: " & ex.GetType().Name & ": " & ex.Message)
                End Try
                For Each f In VisibleForms().Except(before)
                    Say("window opened: " & FormTitle(f))
                Next
                For Each f In before.Except(VisibleForms())
                    Say("window closed: " & FormTitle(f))
                Next
                SyncLock running
                    running.Remove(cmd)
                    If cmd.Waited Then Say("(" & cmd.Title & ": done)")
                End SyncLock
            End Sub))
    End Sub

    ''' <summary>
    ''' Waits until the commands posted have finished, or until one of them waits for a modal dialog
    ''' (shown once); the next command then runs in the dialog's loop.
    ''' </summary>
    Private Sub Settle()
        Dim deadline = Date.Now.AddMinutes(2)
        Do
            SyncLock running
                If running.Count = 0 Then Return
            End SyncLock
            Dim dialog As Form = Nothing, text As String = Nothing
            Dim ran As New ManualResetEventSlim()
            ui.BeginInvoke(New MethodInvoker(
                Sub()
                    dialog = TopDialog()
                    If dialog IsNot Nothing AndAlso dialog IsNot lastDialog Then text = Describe(dialog)
                    ran.Set()
                End Sub))
            If ran.Wait(500) AndAlso dialog IsNot Nothing Then
                SyncLock running
                    running.ForEach(Sub(c) c.Waited = True)
                End SyncLock
                If text IsNot Nothing Then
                    lastDialog = dialog
                    Say(text & vbLf & "(waiting for the dialog: press BUTTON)")
                End If
                Return
            End If
            If Date.Now > deadline Then
                Say("(still running)")
                Return
            End If
            Thread.Sleep(100)
        Loop
    End Sub

    Private Sub Execute(line As String)
        Dim sp = line.IndexOf(" "c)
        Dim cmd = If(sp < 0, line, line.Substring(0, sp)).ToLowerInvariant()
        Dim rest = If(sp < 0, "", line.Substring(sp + 1).Trim())
        Dim menuFolder = Office.ContextFolder
        Office.ContextFolder = Nothing ' a context menu closes on anything but a click in it
        Select Case cmd
            Case "help" : Say(Help)
            Case "tabs" : ShowTabs()
            Case "click" : ClickButton(rest, menuFolder)
            Case "forms" : ShowForms()
            Case "dialog"
                Dim d = TopDialog()
                Say(If(d Is Nothing, "no dialog open", Describe(d)))
            Case "press" : Press(rest)
            Case "close"
                Dim top = VisibleForms().LastOrDefault()
                If top Is Nothing Then Say("no window open") Else top.Close()
            Case "page" : ShowPages()
            Case "pagescript" : CallPage(rest)
            Case "quit", "exit"
                Say("AddinBeginShutdown raised; closing.")
                addin.RaiseBeginShutdown()
                quitting = True
                Application.Exit()
                Application.ExitThread()
            Case Else
                Dim done = If(outlookApp IsNot Nothing, Office.RunOutlook(outlookApp, cmd, rest), Office.RunDocument(host, cmd, rest))
                If Not done Then Say("unknown command: " & cmd & " (type help)")
        End Select
    End Sub

    Public Sub Say(text As String)
        SyncLock Console.Out
            Console.WriteLine(text.Replace(vbCrLf, vbLf))
            Console.Out.Flush()
        End SyncLock
    End Sub

    ' ---- The ribbon ----

    ''' <summary>The ribbon of the active window: Outlook's explorer or inspector, Word, Excel or PowerPoint.</summary>
    Private Function CurrentRibbon() As ADXRibbons
        If outlookApp IsNot Nothing Then
            Return If(TypeOf outlookApp.ActiveWindow() Is Outlook.Inspector, ADXRibbons.OutlookMailRead, ADXRibbons.OutlookExplorer)
        End If
        Select Case CStr(CallByName(host, "Name", CallType.Get))
            Case "Microsoft Word" : Return ADXRibbons.Word
            Case "Microsoft Excel" : Return ADXRibbons.Excel
            Case Else : Return ADXRibbons.PowerPoint
        End Select
    End Function

    Private Function Shown(item As ADXRibbonItem, ribbon As ADXRibbons) As Boolean
        Return item.Visible AndAlso (item.Ribbons = 0 OrElse (item.Ribbons And ribbon) <> 0)
    End Function

    ''' <summary>The name of a ribbon control: the add-in module's field that holds it.</summary>
    Private Function RibbonName(item As ADXRibbonItem) As String
        If ribbonNames Is Nothing Then
            ribbonNames = New Dictionary(Of ADXRibbonItem, String)
            For Each f In addin.GetType().GetFields(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
                Dim value = TryCast(f.GetValue(addin), ADXRibbonItem)
                If value IsNot Nothing Then ribbonNames(value) = f.Name.TrimStart("_"c)
            Next
        End If
        Return If(ribbonNames.ContainsKey(item), ribbonNames(item), item.Id)
    End Function

    Private Sub ShowTabs()
        Dim ribbon = CurrentRibbon()
        Dim lines As New List(Of String) From {"ribbon: " & ribbon.ToString()}
        Dim walk As Action(Of ADXRibbonItem, String) = Nothing
        walk = Sub(item, indent)
                   If Not Shown(item, ribbon) Then Return
                   If TypeOf item Is ADXRibbonButton Then
                       lines.Add(indent & RibbonName(item) & ": " & item.Caption)
                       Return
                   End If
                   If TypeOf item IsNot ADXRibbonBox Then lines.Add(indent & item.GetType().Name.Replace("ADXRibbon", "").ToLowerInvariant() & " " & RibbonName(item) & ": " & item.Caption)
                   For Each child In item.Controls
                       walk(child, If(TypeOf item Is ADXRibbonBox, indent, indent & "  "))
                   Next
               End Sub
        For Each t In addin.RibbonTabs()
            walk(t, "")
        Next
        If lines.Count = 1 Then lines.Add("(no tab of the add-in on this ribbon)")
        Say(String.Join(vbLf, lines))
    End Sub

    Private Sub ClickButton(what As String, menuFolder As Outlook.MAPIFolder)
        Dim ribbon = CurrentRibbon()
        Dim buttons As IEnumerable(Of ADXRibbonButton)
        Dim context As Object
        If menuFolder IsNot Nothing Then
            buttons = addin.RibbonContextMenus().Where(Function(m) m.ContextMenuNames.Contains("Outlook.Explorer.ContextMenuFolder")).SelectMany(Function(m) m.Buttons())
            context = menuFolder
        Else
            buttons = addin.RibbonTabs().Where(Function(t) Shown(t, ribbon)).SelectMany(Function(t) t.Buttons())
            context = If(outlookApp IsNot Nothing, outlookApp.ActiveWindow(), Office.ActiveDocument(host))
        End If
        buttons = buttons.Where(Function(b) Shown(b, ribbon)).ToList()
        Dim button = buttons.FirstOrDefault(Function(b) {RibbonName(b), b.Id, b.Caption}.Any(Function(s) String.Equals(s, what, StringComparison.OrdinalIgnoreCase)))
        If button Is Nothing Then
            Say("no button """ & what & """ here; there are: " & String.Join(", ", buttons.Select(Function(b) RibbonName(b) & " (" & b.Caption & ")")))
            Return
        End If
        Say("click " & RibbonName(button) & " (" & button.Caption & "), context: " & Office.Describe(context))
        button.Click(context)
    End Sub

    ' ---- Windows and dialogs ----

    Private Function VisibleForms() As List(Of Form)
        Return Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible).ToList()
    End Function

    Private Function TopDialog() As Form
        Return VisibleForms().LastOrDefault(Function(f) f.Modal)
    End Function

    Private Function FormTitle(f As Form) As String
        Return """" & f.Text & """ (" & f.GetType().Name & If(f.Modal, ", modal", "") & ")"
    End Function

    Private Function AllControls(parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    ''' <summary>A window's title, message, labels, text boxes and buttons, as the user sees them.</summary>
    Private Function Describe(f As Form) As String
        Dim lines As New List(Of String) From {FormTitle(f)}
        ' Mono's message box draws its text itself.
        Dim message = f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
        If message IsNot Nothing Then lines.Add("  " & CStr(message.GetValue(f)).Replace(vbLf, vbLf & "  "))
        For Each c In AllControls(f).Where(Function(x) x.Visible)
            If TypeOf c Is Label AndAlso c.Text <> "" Then lines.Add("  " & c.Text)
            If TypeOf c Is TextBox AndAlso TypeOf c.Parent IsNot WebView2 Then lines.Add("  [" & c.Name & ": " & c.Text & "]")
            If TypeOf c Is CheckBox Then lines.Add("  [" & If(DirectCast(c, CheckBox).Checked, "x", " ") & "] " & c.Text.Replace("&", ""))
        Next
        Dim buttons = AllControls(f).OfType(Of Button)().Where(Function(b) b.Visible).Select(Function(b) "[" & b.Text.Replace("&", "") & "]")
        If buttons.Any() Then lines.Add("  buttons: " & String.Join(" ", buttons))
        Return String.Join(vbLf, lines)
    End Function

    Private Sub ShowForms()
        Dim forms = Application.OpenForms.Cast(Of Form)().ToList()
        If forms.Count = 0 Then Say("no windows open")
        For Each f In forms
            Say(If(f.Visible, Describe(f), FormTitle(f) & " hidden"))
        Next
    End Sub

    Private Sub Press(text As String)
        Dim target = TopDialog()
        Dim candidates = If(target IsNot Nothing, {target}, VisibleForms().AsEnumerable().Reverse())
        For Each f In candidates
            Dim box = AllControls(f).OfType(Of CheckBox)().FirstOrDefault(Function(b) b.Visible AndAlso String.Equals(b.Text.Replace("&", ""), text, StringComparison.OrdinalIgnoreCase))
            If box IsNot Nothing Then box.Checked = Not box.Checked : Say("[" & If(box.Checked, "x", " ") & "] " & text & " on " & FormTitle(f)) : Return
            Dim button = AllControls(f).OfType(Of Button)().FirstOrDefault(Function(b) b.Visible AndAlso String.Equals(b.Text.Replace("&", ""), text, StringComparison.OrdinalIgnoreCase))
            If button Is Nothing Then Continue For
            Say("press [" & text & "] on " & FormTitle(f))
            If target IsNot Nothing Then lastDialog = Nothing
            button.PerformClick()
            If f.Modal AndAlso f.Visible AndAlso button.DialogResult <> DialogResult.None Then f.DialogResult = button.DialogResult
            Return
        Next
        Say("no button [" & text & "] on " & If(target IsNot Nothing, FormTitle(target), "any open window"))
    End Sub

    ' ---- The pages the add-in's windows show ----

    Private Sub ShowPages()
        Dim any = False
        For Each f In VisibleForms()
            For Each c In AllControls(f).Where(Function(x) x.Visible)
                Dim text As String = Nothing
                If TypeOf c Is WebView2 Then
                    text = c.Text
                ElseIf TypeOf c Is WebBrowser Then
                    Try
                        text = DirectCast(c, WebBrowser).DocumentText
                    Catch ex As Exception
                        text = "(" & ex.Message & ")"
                    End Try
                End If
                If text Is Nothing Then Continue For
                any = True
                Say("page of " & FormTitle(f) & " (" & c.GetType().Name & "):" & vbLf & text)
            Next
        Next
        If Not any Then Say("no page open")
    End Sub

    ''' <summary>The host object of the page of the active (else the latest) window that shows one.</summary>
    Private Function PageObject(ByRef where As String) As Object
        Dim forms = VisibleForms()
        If Form.ActiveForm IsNot Nothing AndAlso forms.Remove(Form.ActiveForm) Then forms.Add(Form.ActiveForm)
        For Each f In forms.AsEnumerable().Reverse()
            For Each c In AllControls(f).Where(Function(x) x.Visible)
                Dim view = TryCast(c, WebView2)
                If view IsNot Nothing AndAlso view.CoreWebView2 IsNot Nothing AndAlso view.CoreWebView2.HostObjects.ContainsKey("PageScript") Then
                    where = FormTitle(f)
                    Return view.CoreWebView2.HostObjects("PageScript")
                End If
                Dim browser = TryCast(c, WebBrowser)
                If browser IsNot Nothing AndAlso browser.ObjectForScripting IsNot Nothing Then
                    where = FormTitle(f)
                    Return browser.ObjectForScripting
                End If
            Next
        Next
        Return Nothing
    End Function

    Private Sub CallPage(line As String)
        ' METHOD ARG ... or, as the page prints it, PageScript.METHOD("ARG", ...)
        Dim name As String, args As List(Of String)
        Dim m = Regex.Match(line, "^(?:PageScript\.)?(\w+)\s*\((.*)\)\s*;?$")
        If m.Success Then
            name = m.Groups(1).Value
            args = Regex.Matches(m.Groups(2).Value, """((?:[^""\\]|\\.)*)""|([^,\s]+)").Cast(Of Match)().
                Select(Function(a) If(a.Groups(1).Success, a.Groups(1).Value.Replace("\""", """"), a.Groups(2).Value)).ToList()
        Else
            Dim parts = Regex.Matches(line, """([^""]*)""|(\S+)").Cast(Of Match)().
                Select(Function(a) If(a.Groups(1).Success, a.Groups(1).Value, a.Groups(2).Value)).ToList()
            If parts.Count = 0 Then
                Say("usage: pagescript METHOD ARG ...")
                Return
            End If
            name = parts(0)
            args = parts.Skip(1).ToList()
        End If
        Dim where As String = Nothing
        Dim target = PageObject(where)
        If target Is Nothing Then
            Say("no open page has a host object")
            Return
        End If
        Dim method = target.GetType().GetMethods().FirstOrDefault(Function(x) String.Equals(x.Name, name, StringComparison.OrdinalIgnoreCase) AndAlso x.GetParameters().Length = args.Count)
        If method Is Nothing Then
            Say("the page's host object (" & target.GetType().Name & ") has no method " & name & " taking " & args.Count & " argument(s); it has: " &
                String.Join(", ", target.GetType().GetMethods(BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.DeclaredOnly).Where(Function(x) Not x.IsSpecialName).Select(Function(x) x.Name & "(" & String.Join(", ", x.GetParameters().Select(Function(p) p.Name)) & ")")))
            Return
        End If
        Dim values = method.GetParameters().Select(Function(p, i) Convert.ChangeType(args(i), p.ParameterType, CultureInfo.InvariantCulture)).ToArray()
        Say("PageScript." & method.Name & "(" & String.Join(", ", args.Select(Function(a) """" & a & """")) & ") on the page of " & where)
        Dim result = method.Invoke(target, values)
        If result IsNot Nothing Then Say("returned " & Convert.ToString(result, CultureInfo.InvariantCulture))
    End Sub

End Module
