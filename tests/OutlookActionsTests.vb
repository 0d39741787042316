' [D] The add-in's OutlookActions and helpers as the Outlook stand-in and the add-in module join
' them, against the running server stand-in.
Imports System.Text.RegularExpressions
Imports RaldaRia
Imports RaldaRia.OutlookActions
Imports Outlook = Microsoft.Office.Interop.Outlook

''' <summary>
''' Each test gets a new empty mailbox, but only some tests start the add-in, so addin stays Nothing
''' in the others and teardown has to allow that.
''' </summary>
<TestFixture>
Public Class OutlookActionsTests

    Private app As Outlook.Application
    Private addin As AddinModule

    <SetUp>
    Public Sub NewMailboxAndAddin()
        app = NewMailbox()
    End Sub

    <TearDown>
    Public Sub StopTheAddin()
        ' StopAddin returns at once on Nothing. Clearing the field keeps a later test that never
        ' starts the add-in from stopping this module a second time.
        StopAddin(addin)
        addin = Nothing
    End Sub

    <Test>
    Public Sub SelectedMailIsSavedToTheTemporaryArea()
        Dim mail = ReceivedMail(app, "Pedido de amostras")
        app.ActiveExplorer().SelectItems(mail)
        ' One selected mail gives one id. The server page looks the item up by that id as
        ' assocFileID and must show the subject as a .msg file name and the mail's EntryID.
        Dim ids = EmailActions.SaveMessagesToItemArea(app)
        Assert.AreEqual(1, ids.Count)
        ' The registration page finds the item by its id: that mail, under its file name.
        Dim page = New Net.WebClient With {.Encoding = Text.Encoding.UTF8}.DownloadString(Belrozo.Url & "/App_Folder/Docs/FileScanner.aspx?userid=" &
            Helpers.UrlToken.GetEncryptUserID(1) & "&assocFileID=" & ids(0))
        StringAssert.Contains("Pedido de amostras.msg", page)
        StringAssert.Contains("EmailID=" & mail.EntryID, page)
    End Sub

    <Test>
    Public Sub ASelectionWithOtherThanMailIsRefused()
        Dim contact As Outlook.ContactItem = app.CreateItem(Outlook.OlItemType.olContactItem)
        contact.Save()
        app.ActiveExplorer().SelectItems(ReceivedMail(app, "Pedido"), contact)
        Dim ids As List(Of Integer) = Nothing
        ' The lone message box is answered OK. The list must come back empty rather than Nothing
        ' for IsEmpty to pass.
        Dim texts = Answer(Sub() ids = EmailActions.SaveMessagesToItemArea(app), "OK")
        Assert.IsEmpty(ids)
        Assert.AreEqual({"O(s) item(s) selecionado(s) deve(m) ser do tipo email."}, texts)
    End Sub

    <Test>
    Public Sub SentCopyOfANewDocumentBecomesItsMainFileWithSentStatus()
        addin = StartAddin(app)
        ' The inspector form item is found by its form class name among the module's components.
        ' With LastDocID set to 105, the send below goes to that document with no dialog.
        Dim inspector = addin.GetContainer().Components.OfType(Of AddinExpress.OL.ADXOlFormsCollectionItem)().
            First(Function(i) i.FormClassName = "RaldaRia.NewDocInspector")
        CType(inspector.GetCurrentForm(), NewDocInspector).LastDocID = "105"
        Dim mail = NewMail(app, "Proposta de serviços")
        Assert.IsEmpty(Answer(AddressOf mail.Send))
        ' The sent copy must be the one main file, named from the subject, a dash and the document
        ' number, and the document's status must become 15.
        Dim main = Files("105").Single(Function(f) f("MainFile") = 1)
        Assert.AreEqual({"Proposta de serviços - ENT/2025/2", ".msg"}, {main("Name"), main("FileExtension")})
        Assert.AreEqual("15", ListDocs("105").Tables(0).Rows(0)("DocStatusTypeID").ToString())
    End Sub

    <Test>
    Public Sub SentCopyOfAnExistingDocumentGetsSentStatusAndIsAttachedOnYes()
        addin = StartAddin(app)
        Dim before = Files("101").Count
        Dim mail = NewMail(app, "Envio do orçamento", "DocID", "101", "AddSentStatus", "1")
        ' The first Yes answers the not-registered question and the second agrees to add the mail.
        ' The recorded texts are checked against the add-in's resources in that order.
        Dim texts = Answer(AddressOf mail.Send, "Yes", "Yes")
        Assert.AreEqual({Common.GetResource("Msg_Email_Not_Registered"), Common.GetResource("Msg_Email_UserAddEmail")}, texts)
        ' Skip(before) keeps only the rows added by the send, which relies on new files coming
        ' after the existing ones in ListDocs.
        Dim added = Files("101").Skip(before).Single()
        Assert.AreEqual({"Envio do orçamento.msg", "0"}, {added("FileName"), added("MainFile").ToString()})
        Assert.AreEqual("15", ListDocs("101").Tables(0).Rows(0)("DocStatusTypeID").ToString())
        ' The watcher waits for its document's mail: another mail landing first leaves it connected.
        Dim watcher As New SendExistingDocument(addin) With {.DocId = "101"}
        Dim sent = app.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderSentMail)
        watcher.ConnectTo(sent, True)
        sent.Items.Add(NewMail(app, "Outro assunto"))
        Assert.IsTrue(watcher.IsConnected)
    End Sub

    <Test>
    Public Sub SentCopyOfAnExistingEmailBecomesAMajorVersion()
        addin = StartAddin(app)
        Dim before As String = Files("104").Single(Function(f) f("FileID") = 1005)("Version")
        Dim mail = NewMail(app, "RE: Pedido de orçamento (revisto)", "DocID", "104", "FileID", "1005")
        Assert.AreEqual({Common.GetResource("Msg_Email_Not_Registered")}, Answer(AddressOf mail.Send, "Yes"))
        Dim file = Files("104").Single(Function(f) f("FileID") = 1005)
        ' Val reads the numeric start of the version, so "1.0" before means "2.0" is expected, and
        ' "1.3" would also give "2.0". The file must also become the main one.
        Assert.AreEqual({CInt(Val(before)) + 1 & ".0", "1"}, {file("Version"), file("MainFile").ToString()})
        Assert.AreEqual("15", ListDocs("104").Tables(0).Rows(0)("DocStatusTypeID").ToString())
    End Sub

    <Test>
    Public Sub AReplyToTheSelectedRegisteredMailCarriesTheOriginal()
        addin = StartAddin(app)
        Dim names = {"BelrozoOriginalEmailDocID", "BelrozoOriginalEmailEntryID", "BelrozoOriginalEmailStoreID"}
        Dim registered = ReceivedMail(app, "Pedido de orçamento", "BelrozoDocID", "101")
        app.ActiveExplorer().SelectItems(registered)
        ' Reply is reached through _MailItem because on MailItem that name also belongs to an
        ' event. The reply carries the original's document id, EntryID and store only because the
        ' registered mail is the selection.
        Dim reply = CType(registered, Outlook._MailItem).Reply()
        Assert.AreEqual({"101", registered.EntryID, registered.Parent.StoreID}, names.Select(Function(n) EmailActions.GetUserProperty(reply, n)))
        Dim other = ReceivedMail(app, "Outro assunto")
        app.ActiveExplorer().SelectItems(other)
        Assert.AreEqual(0, CType(other, Outlook._MailItem).Reply().UserProperties.Count, "not registered")
    End Sub

    <Test>
    Public Sub MailArrivingInAWatchedFolderIsRegisteredByTemplate()
        ' The seed's e-mail folder of ana: \\ana@belrozo.example\Inbox\Faturas.
        Dim faturas = app.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox).Folders.Add("Faturas")
        addin = StartAddin(app)
        Dim mail = NewMail(app, "Fatura 2025-04")
        faturas.Items.Add(mail)
        Dim view As Microsoft.Web.WebView2.WinForms.WebView2 = Nothing
        ' Pump keeps the message loop turning until a template window's browser shows a
        ' MarkSavedID call. That call is the sign that the add-in noticed the mail dropped into
        ' Faturas.
        Assert.IsTrue(Pump(Function()
                               view = Windows.Forms.Application.OpenForms.OfType(Of NewDocTemplate)().SelectMany(Function(f) AllControls(f)).
                                   OfType(Of Microsoft.Web.WebView2.WinForms.WebView2)().FirstOrDefault(Function(v) v.Text.Contains("PageScript.MarkSavedID("))
                               Return view IsNot Nothing
                           End Function), "the registration page opens")
        Dim args = Regex.Match(view.Text, "PageScript\.MarkSavedID\(""([^""]*)"", ""([^""]*)"", ""([^""]*)""\)").Groups
        ' The three captured arguments are passed back to the host object as the page's script
        ' would pass them. The second must be the mail's EntryID and the third is the new document
        ' id.
        view.CoreWebView2.HostObjects("PageScript").MarkSavedID(args(1).Value, args(2).Value, args(3).Value)
        Assert.AreEqual({mail.EntryID, args(3).Value, "True"}, {args(2).Value, EmailActions.GetUserProperty(mail, "BelrozoDocID"), EmailActions.GetUserProperty(mail, "BelrozoControled")})
        Assert.AreEqual("1", ListDocs(args(3).Value).Tables(0).Rows(0)("DocTypeID").ToString(), "the folder's document type")
    End Sub

    <Test>
    Public Sub SubjectBecomesAFileName()
        ' The colon, slashes, angle brackets and question mark are dropped while spaces stay, and
        ' then the given extension is appended.
        Assert.AreEqual("RE Fatura 202503 urgente.msg", BelroZoFunctions.ParseEmailSubjectToFileName("RE: Fatura 2025/03 <urgente>?", "msg"))
        ' The text after the last dot counts as an extension.
        Assert.AreEqual("Proposta v2.msg", BelroZoFunctions.ParseEmailSubjectToFileName("Proposta v2.5", "msg"))
    End Sub

End Class
