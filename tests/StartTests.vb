' [E] The start: setup (Installer1), the Configurations form, startup and shutdown, module switch and
' the error report, through RaldaRia.AddinModule as the host joins it.
Imports System.Reflection
Imports AddinExpress.MSO
Imports Microsoft.Win32
Imports RaldaRia
Imports Outlook = Microsoft.Office.Interop.Outlook

''' <summary>
''' Each test gets a new mailbox that has an Inbox\Faturas folder. Teardown signs the default user
''' back in, because several tests sign in as another user or clear the context.
''' </summary>
<TestFixture>
Public Class StartTests

    Private app As Outlook.Application
    Private addin As AddinModule

    <SetUp>
    Public Sub NewMailboxWithTheSeedsFolder()
        ' A new mailbox per test, so selections and folders don't carry over between tests.
        app = NewMailbox()
        ' The seed's e-mail folder of ana: \\ana@belrozo.example\Inbox\Faturas.
        app.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox).Folders.Add("Faturas")
    End Sub

    <TearDown>
    Public Sub StopTheAddinAndSignAnaIn()
        StopAddin(addin)
        addin = Nothing
        Belrozo.SetValue("username", "ana")
        ' Signs in again only when the shared context no longer holds user 1.
        If Common.GetContext().UserID <> 1 Then Assert.IsTrue(Common.GetNewContext().Login(), "ana signs in again")
    End Sub

    Private Function OpenConfigurations() As Configurations
        Part(Of ADXRibbonButton)(addin, "AdxRibbonButtonConfigurations").Click(app.ActiveExplorer())
        Return Windows.Forms.Application.OpenForms.OfType(Of Configurations)().Single(Function(f) f.Visible)
    End Function

    Private Shared Sub Enter(form As Form, userName As String, password As String)
        Ctl(form, "txtUserName").Text = userName
        Ctl(form, "txtPassword").Text = password
    End Sub

    <Test>
    Public Sub SetupWritesTheServerUrlAndWebView2SupportUnderHKLM()
        ' Values there before the test are recorded and deleted. Finally restores them, or removes
        ' the whole tree if it was absent.
        Const path = "Software\Belrozo\Belrozo\OfficeAddIn"
        Dim hadTree = Registry.LocalMachine.OpenSubKey("Software\Belrozo") IsNot Nothing
        Dim before = Registry.LocalMachine.OpenSubKey(path)
        ' before is Nothing when the key is missing, and ?. then records Nothing for both values.
        Dim saved = {"belrozourl", "supportswebview2"}.ToDictionary(Function(n) n, Function(n) before?.GetValue(n))
        Try
            ' Only values that existed are deleted, so the assertion sees what Install itself
            ' wrote.
            For Each name In saved.Keys.Where(Function(n) saved(n) IsNot Nothing)
                Registry.LocalMachine.OpenSubKey(path, True).DeleteValue(name)
            Next
            ' As stubs/OfficeHost's Install: the parameters as InstallUtil passes them, then Install and
            ' Commit (late-bound: the tests don't reference System.Configuration.Install).
            Dim installerType = GetType(AddinModule).Assembly.GetType("RaldaRia.Installer1")
            ' InstallContext is taken from the assembly of Installer1's base type, so no direct
            ' reference is needed.
            Dim context = Activator.CreateInstance(installerType.BaseType.Assembly.GetType("System.Configuration.Install.InstallContext"))
            Dim parameters As Specialized.StringDictionary = context.Parameters
            parameters("targetdir") = TestContext.CurrentContext.TestDirectory
            ' param1 ends up as belrozourl and param2 as supportswebview2, as the assertion below
            ' checks.
            parameters("param1") = "http://127.0.0.1:8085"
            parameters("param2") = "1"
            Dim installer = Activator.CreateInstance(installerType)
            installer.Context = context
            ' The same state Hashtable is passed to Install and then to Commit.
            Dim state As New Hashtable()
            installer.Install(state)
            installer.Commit(state)
            Dim key = Registry.LocalMachine.OpenSubKey(path)
            Assert.AreEqual({"http://127.0.0.1:8085", "1"}, {key.GetValue("belrozourl"), key.GetValue("supportswebview2")})
        Finally
            ' If the tree existed, each saved value is written back, or deleted when it had been
            ' absent. Otherwise the whole tree this test created is removed.
            If hadTree Then
                Dim key = Registry.LocalMachine.CreateSubKey(path)
                For Each kv In saved
                    If kv.Value Is Nothing Then key.DeleteValue(kv.Key, False) Else key.SetValue(kv.Key, kv.Value)
                Next
                key.Flush()
            Else
                Registry.LocalMachine.DeleteSubKeyTree("Software\Belrozo", False)
                Registry.LocalMachine.Flush()
            End If
        End Try
    End Sub

    <Test>
    Public Sub ConfigurationsShowsTheRegistryAndSavesGoodAccessData()
        ' A user name stored beforehand, which the form must show.
        Belrozo.SetValue("username", "outro")
        addin = StartAddin(app)
        Dim form = OpenConfigurations()
        Assert.AreEqual({Belrozo.Url, "outro"}, {Ctl(form, "txtUrl").Text, Ctl(form, "txtUserName").Text})
        Enter(form, "ana", "ana123")
        ' Saving raises no dialog. The result goes to lblMessage.
        Assert.IsEmpty(Answer(AddressOf CType(Ctl(form, "btSave"), Button).PerformClick))
        Assert.AreEqual(Common.GetResource("Access_Data_Saved_Successfully"), Ctl(form, "lblMessage").Text)
        ' The registry now holds the typed user name next to the unchanged URL.
        Assert.AreEqual({Belrozo.Url, "ana"}, {Belrozo.Key().GetValue("belrozourl"), Belrozo.Key().GetValue("username")})
    End Sub

    <Test>
    Public Sub ConfigurationsRefusesAWrongPasswordAndAnEmptyUserName()
        addin = StartAddin(app)
        Dim form = OpenConfigurations()
        Dim save = CType(Ctl(form, "btSave"), Button)
        ' Each attempt is a user name, a password and the message expected in lblMessage.
        For Each attempt In {({"ana", "errada", "Dados de acesso inválidos."}), ({"", "ana123", "O nome de utilizador não pode ser vazio."})}
            Enter(form, attempt(0), attempt(1))
            Assert.IsEmpty(Answer(AddressOf save.PerformClick))
            Assert.AreEqual(attempt(2), Ctl(form, "lblMessage").Text, "user """ & attempt(0) & """")
        Next
        ' Neither refused attempt changed the stored user name.
        Assert.AreEqual("ana", Belrozo.Key().GetValue("username"), "nothing stored")
    End Sub

    <Test>
    Public Sub RefreshRebuildsTheFolderWatchersAndReplyTracking()
        addin = StartAddin(app)
        app.ActiveExplorer().SelectItems(ReceivedMail(app, "Pedido de orçamento"))
        ' Single holds because the default user has one configured e-mail folder.
        Dim watcher = addin.CreateDocByRegisterTemplateEvents.Single()
        Dim tracking = addin.CustomEmailEvents
        Assert.IsTrue(tracking.IsConnected, "tracking the selected mail")
        Dim form = OpenConfigurations()
        ' The designer names BtRefreshFoldersConnection "BtRefresh".
        Assert.IsEmpty(Answer(AddressOf CType(Ctl(form, "BtRefresh"), Button).PerformClick))
        Assert.AreEqual("Ligações atualizadas com sucesso", Ctl(form, "lblMessage").Text)
        ' Or evaluates both sides, so both old objects must be disconnected.
        Assert.IsFalse(watcher.IsConnected Or tracking.IsConnected, "the old ones are disconnected")
        Dim rebuilt = form.CreateDocByRegisterTemplateEvents.Single()
        Assert.IsTrue(rebuilt IsNot watcher AndAlso rebuilt.IsConnected, "a new watcher for Inbox\Faturas")
        Assert.IsTrue(form.CustomEmailEvents IsNot Nothing AndAlso form.CustomEmailEvents IsNot tracking, "new reply tracking")
        ' A user without e-mail folders (rui) keeps reply tracking too. The add-in's Services keep
        ' the context they started with, so that one signs in as rui.
        Dim services As GaltaRio.Context = GetType(AddinModule).Assembly.GetType("RaldaRia.Services").GetField("_clsContext", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        ' Stopped before the user switch, so the restart picks up the new user.
        StopAddin(addin)
        Belrozo.SetValue("username", "rui")
        Try
            Assert.IsTrue(services.Login())
            addin = StartAddin(app)
            form = OpenConfigurations()
            Assert.IsEmpty(Answer(AddressOf CType(Ctl(form, "BtRefresh"), Button).PerformClick))
            Assert.IsNotNull(form.CustomEmailEvents, "reply tracking without folders")
        Finally
            ' Back to the default user on the same context, even after a failure.
            Belrozo.SetValue("username", "ana")
            Assert.IsTrue(services.Login())
        End Try
    End Sub

    <Test>
    Public Sub StartupSignsInAndWatchesEachConfiguredFolderUntilShutdown()
        ' A new context, so startup itself has to sign in.
        Common.GetNewContext()
        addin = StartAddin(app)
        Assert.AreEqual(1, Common.GetContext().UserID, "ana signed in")
        Dim watchers = addin.CreateDocByRegisterTemplateEvents
        ' One watcher per folder the server lists for the user.
        Assert.AreEqual(CType(Svc("ListEmailFolders"), DataSet).Tables(0).Rows.Count, watchers.Count)
        Assert.IsTrue(watchers.All(Function(w) w.IsConnected), "watchers connected")
        app.ActiveExplorer().SelectItems(ReceivedMail(app, "Pedido de orçamento"))
        Dim tracking = addin.CustomEmailEvents
        Assert.IsTrue(tracking.IsConnected, "ReplyEmailDocTypeID is set: the selected mail is tracked")
        ' Shutdown raises no dialog.
        Assert.IsEmpty(Answer(AddressOf addin.RaiseBeginShutdown))
        Assert.IsFalse(watchers.Any(Function(w) w.IsConnected) Or tracking.IsConnected, "disconnected at shutdown")
        ' Reply tracking is dropped at shutdown, not only disconnected.
        Assert.IsNull(addin.CustomEmailEvents)
    End Sub

    <Test>
    Public Sub WithoutAUserNameNothingIsSetUpButTheRibbonLoads()
        ' With an empty user name, startup reports the registry error in one dialog and signs
        ' nobody in.
        Belrozo.SetValue("username", "")
        Common.GetNewContext()
        ' Built directly with the host set, so RaiseStartupComplete can run inside Answer and its
        ' dialog can be answered.
        addin = New AddinModule With {.HostApplication = app}
        Dim texts = Answer(AddressOf addin.RaiseStartupComplete, "OK")
        Assert.AreEqual({Common.GetResource("Error_Reading_Registry_Key")}, texts)
        Assert.AreEqual(0, Common.GetContext().UserID)
        Assert.IsNull(addin.CustomEmailEvents)
        Assert.IsNull(addin.CreateDocByRegisterTemplateEvents)
        ' The mail tab and its Configurations button stay available so a user name can still be
        ' entered.
        Assert.IsTrue(Part(Of ADXRibbonTab)(addin, "AdxRibbonTabMail").Visible)
        CollectionAssert.Contains(Part(Of ADXRibbonTab)(addin, "AdxRibbonTabMail").Buttons(), Part(Of ADXRibbonButton)(addin, "AdxRibbonButtonConfigurations"))
    End Sub

    <Test>
    Public Sub ModuleSwitchShowsOnlyThatModulesTabs()
        addin = StartAddin(app)
        Dim tabs = {"AdxRibbonTabMail", "AdxRibbonTabMailRead", "AdxRibbonTabContacts", "AdxRibbonTabTasks"}
        ' Expected visibility for each module, in the order of tabs. Mail shows both mail tabs,
        ' while contacts and tasks each show one tab.
        Dim shown As New Dictionary(Of Outlook.OlNavigationModuleType, Boolean()) From {
            {Outlook.OlNavigationModuleType.olModuleContacts, {False, False, True, False}},
            {Outlook.OlNavigationModuleType.olModuleTasks, {False, False, False, True}},
            {Outlook.OlNavigationModuleType.olModuleMail, {True, True, False, False}}}
        For Each kv In shown
            app.ActiveExplorer().SelectModule(kv.Key)
            Assert.AreEqual(kv.Value, tabs.Select(Function(t) Part(Of ADXRibbonTab)(addin, t).Visible), kv.Key.ToString())
        Next
    End Sub

    ''' <summary>
    ''' Matches the OnClick handler signature so it can be added to the button, and it always
    ''' throws.
    ''' </summary>
    Private Shared Sub FailingHandler(sender As Object, control As IRibbonControl, pressed As Boolean)
        Throw New InvalidOperationException("a handler fails")
    End Sub

    <Test>
    Public Sub AnExceptionInAClickHandlerIsReportedByOnError()
        addin = StartAddin(app)
        Dim button = Part(Of ADXRibbonButton)(addin, "AdxRibbonButtonConfigurations")
        AddHandler button.OnClick, AddressOf FailingHandler
        Dim texts = Answer(Sub() button.Click(app.ActiveExplorer()), "OK")
        Assert.AreEqual(1, texts.Count)
        ' The reported text contains the throwing method's name, so the message box carries the
        ' stack trace.
        StringAssert.Contains("FailingHandler", texts(0), "the stack trace in the message box")
    End Sub

End Class
