' [F] The Outlook jobs: register from the explorer and from an open mail, check in again, sending,
' replies, the folder context menu and e-mail templates, through RaldaRia.AddinModule as the host
' joins it (ribbon clicks, the pages' host objects called as their script would).
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports AddinExpress.MSO
Imports Microsoft.Web.WebView2.WinForms
Imports RaldaRia
Imports RaldaRia.OutlookActions
Imports Outlook = Microsoft.Office.Interop.Outlook

''' <summary>
''' Every test gets a new mailbox holding Inbox\Faturas and a started add-in. Each teardown stops
''' the add-in and disposes the open forms.
''' </summary>
<TestFixture>
Public Class OutlookJobsTests

    Private app As Outlook.Application
    Private addin As AddinModule

    ' Registrations, check-ins and folders change the seed's data: fresh data here and after.
    <OneTimeSetUp>
    Public Sub FreshServer()
        Belrozo.Start()
    End Sub

    <OneTimeTearDown>
    Public Sub FreshServerAgain()
        Belrozo.Start()
    End Sub

    <SetUp>
    Public Sub NewMailboxAndAddin()
        app = NewMailbox()
        ' The seed's folder Inbox\Faturas, which the add-in watches.
        app.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox).Folders.Add("Faturas")
        ' Faturas is added before StartAddin so the folder already exists when the add-in starts.
        addin = StartAddin(app)
    End Sub

    <TearDown>
    Public Sub StopTheAddin()
        StopAddin(addin)
        addin = Nothing
    End Sub

    Private Function Click(button As String, context As Object, ParamArray answers As String()) As List(Of String)
        ' Fires the designer's ribbon button (field _ plus the name) with the given context, which
        ' is an explorer, an inspector or a folder, and returns the dialog texts in the order they
        ' were answered.
        Return Answer(Sub() Part(Of ADXRibbonButton)(addin, button).Click(context), answers)
    End Function

    ''' <summary>The browser of the add-in's open window of type T.</summary>
    Private Shared Function View(Of T As Form)() As WebView2
        ' Single fails the test unless exactly one such window is open and that window holds
        ' exactly one browser.
        Return AllControls(Windows.Forms.Application.OpenForms.OfType(Of T)().Single()).OfType(Of WebView2)().Single()
    End Function

    Private Shared Function Host(Of T As Form)() As Object
        Return View(Of T)().CoreWebView2.HostObjects("PageScript")
    End Function

    ''' <summary>The page's script: the PageScript calls it shows, the first n of them made on its host object.</summary>
    Private Shared Function Script(Of T As Form)(Optional n As Integer = Integer.MaxValue) As List(Of String())
        ' Each line of the browser's text of the form PageScript.Name(...) becomes the name
        ' followed by its double-quoted arguments. PageScript.MarkSavedID("7", "x", "9") gives
        ' {"MarkSavedID", "7", "x", "9"}, and unquoted arguments are lost.
        Dim calls = Regex.Matches(View(Of T)().Text, "^PageScript\.(\w+)\((.*)\)\s*$", RegexOptions.Multiline).Cast(Of Match)().
            Select(Function(m) {m.Groups(1).Value}.Concat(Regex.Matches(m.Groups(2).Value, """([^""]*)""").Cast(Of Match)().Select(Function(a) a.Groups(1).Value)).ToArray()).ToList()
        For Each c In calls.Take(n)
            ' Only the first n calls are replayed on the host, each argument passed as a string,
            ' but all parsed calls are returned.
            CallByName(Host(Of T)(), c(0), CallType.Method, c.Skip(1).Cast(Of Object)().ToArray())
        Next
        Return calls
    End Function

    Private Shared Function Prop(mail As Outlook.MailItem, name As String) As String
        Return EmailActions.GetUserProperty(mail, name)
    End Function

    Private Shared Function DocType(docID As String) As String
        Return ListDocs(docID).Tables(0).Rows(0)("DocTypeID").ToString()
    End Function

    <Test>
    Public Sub RegisteringTheSelectedMailFromTheExplorerMarksItThroughThePage()
        Assert.IsEmpty(Click("AdxRibbonButtonIncoming", app.ActiveExplorer()), "no selection")
        ' With no selection the click still opens the window, but no script is written into its
        ' page.
        Assert.AreEqual("", View(Of NewDocExplorer)().Text, "nothing registered without a selection")
        Dim mail = ReceivedMail(app, "Pedido de amostras")
        app.ActiveExplorer().SelectItems(mail)
        Assert.IsEmpty(Click("AdxRibbonButtonIncoming", app.ActiveExplorer()))
        ' The page marks the mail items of the selection, whatever else it holds.
        Dim contact As Outlook.ContactItem = app.CreateItem(Outlook.OlItemType.olContactItem)
        contact.Save()
        app.ActiveExplorer().SelectItems(contact, mail)
        ' The contact comes first in the selection, yet MarkSaved still marks the mail as
        ' controlled and categorised. Its document id stays empty until the page's own call sets
        ' it.
        Host(Of NewDocExplorer)().MarkSaved()
        Assert.AreEqual({"True", "", "Belrozo"}, {Prop(mail, "BelrozoControled"), Prop(mail, "BelrozoDocID"), mail.Categories}, "MarkSaved")
        ' The single script call has the new document's id as its first argument. Replaying it
        ' gives the mail that id and the document's number.
        Dim docID = Script(Of NewDocExplorer)().Single()(1)
        Assert.AreEqual({docID, ListDocs(docID).Tables(0).Rows(0)("DocNumber").ToString(), "1"}, {Prop(mail, "BelrozoDocID"), Prop(mail, "BelrozoDocNumber"), DocType(docID)})
    End Sub

    <Test>
    Public Sub TwoMailsRegisteredOneDocumentEachAreMarkedEachByItsOwnID()
        ' In a folder whose name the page's address must carry whole.
        Dim folder = app.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox).Folders.Add("Propostas #2025")
        Dim mails = {NewMail(app, "Proposta A"), NewMail(app, "Proposta B")}
        For Each m In mails
            folder.Items.Add(m)
        Next
        app.ActiveExplorer().SelectFolder(folder)
        app.ActiveExplorer().SelectItems(mails)
        ' Several mails sent to Outgoing bring one question about one document per mail. On Yes
        ' the page gets one MarkSavedIDFromID call per mail, in the same order as the mails, each
        ' with its document id as the third argument.
        Assert.AreEqual({Common.GetResource("Msg_One_Document_Per_Email")}, Click("AdxRibbonButtonOutgoing", app.ActiveExplorer(), "Yes"))
        Dim calls = Script(Of NewDocExplorer)()
        Assert.IsTrue(calls.All(Function(c) c(0) = "MarkSavedIDFromID"))
        Assert.AreEqual(calls.Select(Function(c) c(3)), mails.Select(Function(m) Prop(m, "BelrozoDocID")))
        Assert.AreEqual({"2", "2"}, calls.Select(Function(c) DocType(c(3))), "outgoing")
        CollectionAssert.AllItemsAreUnique(calls.Select(Function(c) c(3)))
    End Sub

    <Test>
    Public Sub ARegisteredMailIsCheckedInAgainOnYesAndRegisteredAsUsualOnNo()
        app.ActiveExplorer().SelectItems(ReceivedMail(app, "Pedido de orçamento", "BelrozoDocID", "101"))
        Dim version = Function() Files("101").Single(Function(f) f("FileID") = 1001)("Version").ToString()
        Dim before = version()
        ' Yes to the check-in question makes a new version of file 1001, and OK closes the success
        ' message, whose text is the last one recorded.
        Dim texts = Click("AdxRibbonButtonIncoming", app.ActiveExplorer(), Common.GetResource("Yes"), "OK")
        Assert.AreEqual(Common.GetResource("Msg_Sucess_Create_Version"), texts.Last())
        Dim after = version()
        Assert.AreNotEqual(before, after, "a new version")
        ' No gives exactly one dialog, leaves the version alone and opens the registration page
        ' instead.
        Assert.AreEqual(1, Click("AdxRibbonButtonIncoming", app.ActiveExplorer(), Common.GetResource("No")).Count)
        Assert.AreEqual(after, version(), "nothing changes on No")
        StringAssert.Contains("PageScript.MarkSavedID(", View(Of NewDocExplorer)().Text, "the registration page opens")
    End Sub

    <Test>
    Public Sub AMailRegisteredFromItsWindowIsSentUnderItsNumberAndProcess()
        Dim mail = NewMail(app, "Proposta de serviços")
        app.OpenInspector(mail)
        ' The inspector's button opens the page with the mail's subject. Replaying its single
        ' script call links the open mail to the new document.
        Assert.IsEmpty(Click("AdxRibbonButtonMailReadOutgoing", app.ActiveInspector()))
        StringAssert.Contains("Assunto: Proposta de serviços", View(Of NewDocInspector)().Text)
        Dim docID = Script(Of NewDocInspector)().Single()(1)
        ' With the mail linked, sending asks nothing. It appends " - " and the document number to
        ' the subject and sets status 15.
        Assert.IsEmpty(Answer(AddressOf mail.Send))
        Dim number = ListDocs(docID).Tables(0).Rows(0)("DocNumber").ToString()
        Assert.AreEqual({"Proposta de serviços - " & number, docID, "15"}, {mail.Subject, Prop(mail, "BelrozoDocID"), ListDocs(docID).Tables(0).Rows(0)("DocStatusTypeID").ToString()})
        ' The page's document 102 (INT/2025/1) is in process 2025/42.
        Dim other = NewMail(app, "Relatório anual revisto")
        ' Setting the last document number on the host makes the next send carry that document's
        ' number and process tag in its subject.
        Host(Of NewDocInspector)().SetLastDocNumber("102")
        Assert.IsEmpty(Answer(AddressOf other.Send))
        Assert.AreEqual("Relatório anual revisto - INT/2025/1 #PROC:2025/42#", other.Subject)
    End Sub

    <Test>
    Public Sub AnUnregisteredMailAsksFirstAndNoCancelsTheSend()
        Dim mail = NewMail(app, "Dúvida")
        ' No to the first question cancels the send: the mail is not sent and Sent Mail stays
        ' empty.
        Assert.AreEqual({Common.GetResource("Msg_Email_Not_Registered")}, Answer(AddressOf mail.Send, "No"))
        Assert.IsFalse(mail.Sent)
        Assert.AreEqual(0, app.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderSentMail).Items.Count)
    End Sub

    <Test>
    Public Sub AReplyToARegisteredMailBecomesAReplyDocumentThenItsNewVersion()
        Dim original = ReceivedMail(app, "Fatura 2025-03", "BelrozoDocID", "105")
        app.ActiveExplorer().SelectItems(original)
        Dim reply = CType(original, Outlook._MailItem).Reply()
        ' On the first reply, Yes creates a reply document of type 4 with the reply's subject, and
        ' OK closes the success message.
        Assert.AreEqual(Common.GetResource("Msg_Sucess_Create_Document"), Answer(AddressOf reply.Send, Common.GetResource("Yes"), "OK").Last())
        Dim replyDoc = Prop(reply, "BelrozoDocID")
        Assert.AreEqual({"4", "RE: Fatura 2025-03"}, {DocType(replyDoc), ListDocs(replyDoc).Tables(0).Rows(0)("Subject").ToString()})
        Dim version = Function() Files(replyDoc).Single(Function(f) f("MainFile") = 1)("Version").ToString()
        Dim before = version()
        reply = CType(original, Outlook._MailItem).Reply()
        ' Label_Save_Answer names the check box that Answer ticks before pressing the next button.
        ' Yes is therefore stored on the original, and this reply becomes a new version of the
        ' reply document.
        Assert.AreEqual(Common.GetResource("Msg_Sucess_Create_Version"), Answer(AddressOf reply.Send, Common.GetResource("Label_Save_Answer"), Common.GetResource("Yes"), "OK").Last())
        Assert.AreNotEqual(before, version())
        ' Yes was kept on the original: the next reply is a new version without asking.
        before = version()
        reply = CType(original, Outlook._MailItem).Reply()
        ' Only OK for the success message is given here. Any other dialog would be answered Cancel
        ' and break the comparison.
        Assert.AreEqual({Common.GetResource("Msg_Sucess_Create_Version")}, Answer(AddressOf reply.Send, "OK"))
        Assert.AreNotEqual(before, version())
    End Sub

    <Test>
    Public Sub NoToAReplySendsItUnregisteredAndDontAskAgainIsKeptOnTheOriginal()
        Dim original = ReceivedMail(app, "Pedido de orçamento", "BelrozoDocID", "101")
        app.ActiveExplorer().SelectItems(original)
        Dim reply = CType(original, Outlook._MailItem).Reply()
        ' With the check box ticked, No is stored on the original under
        ' BelrozoOriginalEmailRegisterEmailResult, and the reply is still sent without a document
        ' id.
        Assert.AreEqual(1, Answer(AddressOf reply.Send, Common.GetResource("Label_Save_Answer"), Common.GetResource("No")).Count)
        Assert.IsTrue(reply.Sent)
        Assert.AreEqual("", Prop(reply, "BelrozoDocID"))
        Assert.IsNotEmpty(Prop(original, "BelrozoOriginalEmailRegisterEmailResult"))
        reply = CType(original, Outlook._MailItem).Reply()
        Assert.IsEmpty(Answer(AddressOf reply.Send), "not asked again")
        Assert.IsTrue(reply.Sent)
        Assert.AreEqual("", Prop(reply, "BelrozoDocID"))
    End Sub

    <Test>
    Public Sub AFolderSetFromItsContextMenuRegistersMailArrivingAfterRefresh()
        ' A name with & and #, which the page's address must carry whole.
        Dim projetos = app.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox).Folders.Add("Obras & Projetos #2")
        ' The folder itself is the click's context. The server must then list it by EntryID and
        ' full path, with the & and # intact.
        Assert.IsEmpty(Click("AdxRibbonButtonFolder", projetos))
        Dim folders As DataSet = Svc("ListEmailFolders")
        Assert.IsTrue(folders.Tables(0).Rows.Cast(Of DataRow)().Any(Function(r) r("FolderID") = projetos.EntryID AndAlso r("FolderPath") = projetos.FullFolderPath), "stored on the server")
        ' A mailbox without the seed's Inbox\Faturas still watches this one, from the start and after Refresh.
        StopAddin(addin)
        ' The new mailbox holds only this folder, so the one registered template event comes from
        ' the server's list of folders.
        app = NewMailbox()
        projetos = app.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox).Folders.Add("Obras & Projetos #2")
        addin = StartAddin(app)
        Assert.AreEqual(1, addin.CreateDocByRegisterTemplateEvents.Count, "watched from the start")
        Assert.IsEmpty(Click("AdxRibbonButtonConfigurations", app.ActiveExplorer()))
        Dim form = Windows.Forms.Application.OpenForms.OfType(Of Configurations)().Single()
        ' After Refresh in Configurations the folder must stay watched, so the mail added next
        ' should open the template window.
        Assert.IsEmpty(Answer(AddressOf CType(Ctl(form, "BtRefresh"), Button).PerformClick))
        Dim mail = NewMail(app, "Plano de projeto")
        projetos.Items.Add(mail)
        Assert.IsTrue(Pump(Function() Windows.Forms.Application.OpenForms.OfType(Of NewDocTemplate)().Any()), "the registration page opens")
        ' The template page's single call is replayed. Its third argument is the new document id,
        ' which the mail now carries along with the controlled flag.
        Dim docID = Script(Of NewDocTemplate)().Single()(3)
        Assert.AreEqual({docID, "True"}, {Prop(mail, "BelrozoDocID"), Prop(mail, "BelrozoControled")})
    End Sub

    <Test>
    Public Sub ATemplateGoesAboveTheBodyOfTheOpenMailAndClosesItsWindow()
        Dim mail = ReceivedMail(app, "Envio do orçamento", "DocID", "101")
        Dim body = mail.HTMLBody
        app.OpenInspector(mail)
        ' The mail's DocID 101 decides which document's page opens, and the page shows that
        ' document's number ENT/2025/1.
        Assert.IsEmpty(Click("AdxRibbonButtonMailReadEmailTemplate", app.ActiveInspector()))
        StringAssert.Contains("DocNumber: ENT/2025/1", View(Of EmailTemplates)().Text, "the page of the mail's document")
        Dim form = Windows.Forms.Application.OpenForms.OfType(Of EmailTemplates)().Single()
        ' Replaying only the first script call applies the template: its text goes before the
        ' existing HTML body and the window is disposed.
        Script(Of EmailTemplates)(1)
        StringAssert.StartsWith("<p>Exmo.(a) Senhor(a),</p><p>Em resposta ao documento ENT/2025/1 (Pedido de orçamento)", mail.HTMLBody)
        StringAssert.EndsWith(body, mail.HTMLBody)
        Assert.IsTrue(form.IsDisposed, "the window closes")
    End Sub

End Class
