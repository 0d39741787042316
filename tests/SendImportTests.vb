' [G] Send to Belrozo from Word, Excel, PowerPoint and Outlook (the Progress window), the contact and
' task imports and the contact-sync settings page, through RaldaRia.AddinModule as the host joins it.
Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports AddinExpress.MSO
Imports Microsoft.Office.Core
Imports RaldaRia
Imports Outlook = Microsoft.Office.Interop.Outlook

''' <summary>
''' Each test starts the add-in on a new Office application object and clicks a ribbon button. It
''' then runs the form's background worker to its end and checks the form's label and the server's
''' records. The started add-in is kept in addin so TearDown can stop it even after a failed
''' assertion.
''' </summary>
<TestFixture>
Public Class SendImportTests

    ''' <summary>
    ''' Set by Send or by the test itself. StopTheAddin passes it to StopAddin after every test and
    ''' then clears it, so a test that starts no add-in hands Nothing on.
    ''' </summary>
    Private addin As AddinModule
    ''' <summary>
    ''' A per-test temporary folder that holds the sample copies. At teardown its file names also
    ''' pick out which files to remove from myDocs.
    ''' </summary>
    Private folder As String
    ''' <summary>
    ''' The Belrozo folder under the user's Documents. After each test, files there with the same
    ''' name as a sample are deleted. The folder itself is removed after the fixture only if it was
    ''' absent at the start.
    ''' </summary>
    Private ReadOnly myDocs As String = Path.Combine(My.Computer.FileSystem.SpecialDirectories.MyDocuments, "Belrozo")
    Private hadMyDocs As Boolean

    ' Check-ins change the seed's files (which ServicesTests also checks in): fresh data here and after.
    <OneTimeSetUp>
    Public Sub FreshServer()
        ' Read before the server restarts and before any test runs, so a folder that was already
        ' there is never deleted by FreshServerAgain.
        hadMyDocs = Directory.Exists(myDocs)
        Belrozo.Start()
    End Sub

    <OneTimeTearDown>
    Public Sub FreshServerAgain()
        ' Restarted again so the next fixture starts from the seed, whatever this fixture checked
        ' in.
        Belrozo.Start()
        If Not hadMyDocs AndAlso Directory.Exists(myDocs) Then Directory.Delete(myDocs, True)
    End Sub

    ' As in Office, the forms' workers report back on the UI thread (this one, while it pumps).
    <SetUp>
    Public Sub TempFolderAndUIContext()
        ' A GUID in N format (32 hex digits, no dashes) gives each test its own folder name.
        folder = Path.Combine(Path.GetTempPath(), "sendimport-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        ' BackgroundWorker posts its progress and completion callbacks to the context current when
        ' it starts. Installing this context makes them run on the test thread, and only while
        ' Finish pumps messages.
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
    End Sub

    <TearDown>
    Public Sub StopTheAddin()
        ' Stops whichever add-in the test started. Resetting the field keeps a later test that
        ' starts none from passing the old one again.
        StopAddin(addin)
        addin = Nothing
        ' Cleared so the next test installs its own context instead of inheriting this one.
        SynchronizationContext.SetSynchronizationContext(Nothing)
        ' For each sample in the temp folder, the file of the same name in myDocs is deleted if it
        ' exists. Files in myDocs with other names are left alone.
        For Each f In Directory.GetFiles(folder).Select(Function(x) Path.Combine(myDocs, Path.GetFileName(x))).Where(AddressOf File.Exists)
            File.Delete(f)
        Next
        ' The recursive delete removes the folder together with the saved samples.
        Directory.Delete(folder, True)
    End Sub

    ''' <summary>A copy of the host's sample (docx, xlsx, pptx) named name, with BelroZo_ properties added (Name, Value pairs).</summary>
    Private Function Sample(ext As String, name As String, ParamArray props As String()) As String
        Dim file = Path.Combine(folder, name)
        ' The sample is found by extension four levels above the test directory, under
        ' stubs/OfficeHost. File.Copy without overwrite throws if name already exists in this
        ' test's folder.
        IO.File.Copy(Path.Combine(TestContext.CurrentContext.TestDirectory, "..", "..", "..", "..", "stubs", "OfficeHost", "sample." & ext), file)
        Dim doc = New Microsoft.Office.Interop.Word.Application().Documents.Open(file) ' the stand-ins open any of the three alike
        ' props is read in pairs. With {"DocFileID","1004","DocID","103"}, i takes 0 and then 2,
        ' adding BelroZo_DocFileID=1004 and BelroZo_DocID=103. A trailing odd name is ignored
        ' because the loop stops at Length - 2, and no props means no iteration.
        For i = 0 To props.Length - 2 Step 2
            ' The second argument, LinkToContent, is False, so each value is stored as a plain
            ' string property.
            doc.CustomDocumentProperties.Add("BelroZo_" & props(i), False, MsoDocProperties.msoPropertyTypeString, props(i + 1))
        Next
        ' Saved so the added properties are in the file on disk, where the add-in reads the
        ' document from.
        doc.Save()
        Return file
    End Function

    ''' <summary>Lets the form's worker run to its end, answering the dialogs on the way; their texts.</summary>
    Private Shared Function Finish(form As Form, ParamArray buttons As String()) As List(Of String)
        ' The worker is read by reflection from the form's private field _BackgroundWorker1.
        ' GetField returns Nothing for a form without that field, and GetValue then throws.
        Dim worker As BackgroundWorker = form.GetType().GetField("_BackgroundWorker1", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form)
        ' A 20-second cap keeps a stuck worker from hanging the run. The IsBusy assertion after
        ' the wait then fails instead.
        Dim until = Date.Now.AddSeconds(20)
        ' Answer runs the wait loop and is handed the button texts to press in order. The texts of
        ' the dialogs it met are what Finish returns.
        Dim texts = Answer(Sub()
                               Do While worker.IsBusy AndAlso Date.Now < until
                                   ' DoEvents lets the posted ProgressChanged and
                                   ' RunWorkerCompleted callbacks run here. IsBusy only turns
                                   ' False once completion has been handled on this thread, so
                                   ' without pumping the loop would run until the cap.
                                   Windows.Forms.Application.DoEvents()
                                   ' The 20 ms pause keeps the wait from spinning, which gives at
                                   ' most about 1000 rounds before the cap.
                                   Thread.Sleep(20)
                               Loop
                           End Sub, buttons)
        Assert.IsFalse(worker.IsBusy, "the work ends")
        Return texts
    End Function

    ''' <summary>Send to Belrozo clicked on the open document; the Progress window, run to its end.</summary>
    Private Function Send(app As Object, doc As Object) As Form
        addin = StartAddin(app)
        ' One ribbon button serves Word, Excel and PowerPoint. It is clicked with the open
        ' document as its context.
        Part(Of ADXRibbonButton)(addin, "AdxRibbonButtonWordExcelPowerPointSend").Click(doc)
        ' Single with Visible takes the one Progress form on screen. It throws when none is
        ' visible, or when one from an earlier send is still showing.
        Dim form = Windows.Forms.Application.OpenForms.OfType(Of Progress)().Single(Function(f) f.Visible)
        ' A send that raises no dialog gives an empty list. Its outcome is then read from Label2
        ' by the caller.
        Assert.IsEmpty(Finish(form))
        Return form
    End Function

    ''' <summary>
    ''' Formats a resource with its placeholders. Text("Sucess_CheckIn", "fatura.xlsx") puts the
    ''' file name in place of {0}.
    ''' </summary>
    Private Shared Function Text(key As String, ParamArray args As Object()) As String
        Return String.Format(Common.GetResource(key), args)
    End Function

    ''' <summary>
    ''' The version of one file of a document as the server lists it. Single fails when that file id
    ''' is missing or repeated.
    ''' </summary>
    Private Shared Function Version(docID As String, fileID As Integer) As String
        Return Files(docID).Single(Function(f) f("FileID") = fileID)("Version")
    End Function

    <Test>
    Public Sub ExcelChecksInTheDocumentAndClosesIt()
        Dim excel As New Microsoft.Office.Interop.Excel.Application()
        ' The sample names file 1006 of document 105, checked out by ana.
        Dim book = excel.Workbooks.Open(Sample("xlsx", "fatura.xlsx"))
        Dim form = Send(excel, book)
        Assert.AreEqual(Text("Sucess_CheckIn", "fatura.xlsx"), Ctl(form, "Label2").Text)
        Assert.AreEqual("1.1", Version("105", 1006))
        ' A count of 0 shows the add-in closed the workbook after the check-in.
        Assert.AreEqual(0, excel.Workbooks.Count, "closed")
    End Sub

    <Test>
    Public Sub PowerPointNotCheckedOutIsOpenAgainAndTheSecondButtonChecksOutAndIn()
        Dim ppt As New Microsoft.Office.Interop.PowerPoint.Application()
        ' The properties point at file 1007 of document 102, which the user has not checked out,
        ' so the first send is refused.
        Dim file = Sample("pptx", "anexo.pptx", "DocFileID", "1007", "DocID", "102")
        Dim form = Send(ppt, ppt.Presentations.Open(file))
        Assert.AreEqual(Text("Error_File_Not_In_Checkout_Docs", "anexo.pptx", "INT/2025/1 - Relatório anual"), Ctl(form, "Label2").Text)
        ' After the refusal, the presentation is opened again from the same path.
        Assert.AreEqual(file, ppt.ActivePresentation.FullName, "open again")
        Dim create = CType(Ctl(form, "BtCreate"), Button)
        Assert.IsTrue(create.Visible)
        ' BtCreate starts the same worker a second time (check out, then check in), so Finish is
        ' called again on the same form.
        create.PerformClick()
        Assert.IsEmpty(Finish(form))
        Assert.AreEqual(Text("Sucess_CheckIn", "anexo.pptx"), Ctl(form, "Label2").Text)
        Assert.AreEqual("1.1", Version("102", 1007))
        ' The button is hidden again once the second run has succeeded.
        Assert.IsFalse(create.Visible)
    End Sub

    <Test>
    Public Sub WordDocumentOfAClosedRecordIsRefusedAndOpenAgain()
        Dim word As New Microsoft.Office.Interop.Word.Application()
        ' Document 103 is listed by the server as closed (IsClosed 1), so the check-in is refused.
        Dim file = Sample("docx", "contrato.docx", "DocFileID", "1004", "DocID", "103", "RecordType", "DOCS")
        Dim form = Send(word, word.Documents.Open(file))
        Assert.AreEqual(Text("Error_Doc_IsClosed", "contrato.docx", "SAI/2025/1 - Contrato assinado"), Ctl(form, "Label2").Text)
        ' The version stays at 1.0 because nothing was checked in.
        Assert.AreEqual("1.0", Version("103", 1004))
        Assert.AreEqual(file, word.ActiveDocument.FullName, "open again")
        ' Unlike the not-checked-out case, no second button is offered for a closed document.
        Assert.IsFalse(Ctl(form, "BtCreate").Visible)
    End Sub

    <Test>
    Public Sub WordDocumentWithoutFileIDGoesToTheRegisterArea()
        Dim word As New Microsoft.Office.Interop.Word.Application()
        ' Without DocFileID, the document goes to the register area instead of being checked in,
        ' and the add-in then closes it.
        Dim form = Send(word, word.Documents.Open(Sample("docx", "carta.docx")))
        Assert.AreEqual(Common.GetResource("Sucess_Save"), Ctl(form, "Label2").Text)
        Assert.AreEqual(0, word.Documents.Count, "closed")
    End Sub

    <Test>
    Public Sub AnUnsavedDocumentMustBeSavedFirstAndIsLeftAsItWas()
        Dim word As New Microsoft.Office.Interop.Word.Application()
        ' A new document's FullName has no extension (Documento1).
        Dim file = Path.Combine(folder, "Documento1")
        ' A file with no extension makes the opened document's FullName look like that of one
        ' never saved.
        IO.File.WriteAllText(file, "novo")
        Dim doc = word.Documents.Open(file)
        Dim form = Send(word, doc)
        ' The label joins the general send error and the must-save message with a CRLF.
        Assert.AreEqual(Common.GetResource("Error_Sending_To_Belrozo") & vbCrLf & Common.GetResource("Msg_Must_Save_word"), Ctl(form, "Label2").Text)
        ' The same document object is still active, so it was neither closed nor opened again.
        Assert.AreSame(doc, word.ActiveDocument)
        ' The content on disk is unchanged, so the add-in did not save the document.
        Assert.AreEqual("novo", IO.File.ReadAllText(file))
    End Sub

    <Test>
    Public Sub OutlookSendsTheSelectedMailToTheRegisterAreaButNotWithAContact()
        Dim app = NewMailbox()
        addin = StartAddin(app)
        Dim mail = ReceivedMail(app, "Pedido de amostras")
        Dim contact As Outlook.ContactItem = app.CreateItem(Outlook.OlItemType.olContactItem)
        ' Added to the Inbox so it can be selected together with the mail.
        app.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox).Items.Add(contact)
        ' Two rounds on the same mail. First a mixed selection that must be refused without
        ' sending anything, then the mail alone.
        For Each selection In {New Object() {mail, contact}, New Object() {mail}}
            app.ActiveExplorer().SelectItems(selection)
            Part(Of ADXRibbonButton)(addin, "AdxRibbonButtonSend").Click(app.ActiveExplorer())
            Dim form = Windows.Forms.Application.OpenForms.OfType(Of Progress)().Single(Function(f) f.Visible)
            If selection.Length = 2 Then
                ' The refusal is a single dialog, answered with OK.
                Assert.AreEqual({"O(s) item(s) selecionado(s) deve(m) ser do tipo email."}, Finish(form, "OK"))
                Assert.IsNull(mail.UserProperties.Find("BelrozoControled"), "nothing sent")
            Else
                Assert.IsEmpty(Finish(form))
                ' Label_Add_Emails is formatted with 1, the number of mails sent.
                Assert.AreEqual(Text("Label_Add_Emails", 1), Ctl(form, "Label2").Text)
            End If
        Next
        ' Only the second round marks the mail, with the BelrozoControled property set to True and
        ' the Belrozo category.
        Assert.AreEqual({"True", "Belrozo"}, {mail.UserProperties.Find("BelrozoControled").Value.ToString(), mail.Categories})
    End Sub

    <Test>
    Public Sub ImportContactsShowsNameAndPercentageClosesAndUpdatesOnTheSecondRun()
        Dim app = NewMailbox()
        addin = StartAddin(app)
        Dim contacts = app.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderContacts).Items
        ' Runs twice. The first run adds the contacts, and the second must update them in place
        ' rather than add copies.
        For run = 1 To 2
            Part(Of ADXRibbonButton)(addin, "AdxRibbonButtonImporteContacts").Click(app.ActiveExplorer())
            Dim form = Windows.Forms.Application.OpenForms.OfType(Of ImportContacts)().Single(Function(f) f.Visible)
            Dim shown As New List(Of String)
            ' Every text Label1 shows is recorded. Two contacts give 50% and 100%, each with the
            ' contact's full name, followed by the success text.
            AddHandler Ctl(form, "Label1").TextChanged, Sub(s, e) shown.Add(CType(s, Control).Text)
            Assert.IsEmpty(Finish(form))
            Assert.AreEqual({"50% (Maria Santos)", "100% (João Ferreira)", Common.GetResource("Label_Operation_Succeeded")}, shown)
            ' On success the form disposes itself.
            Assert.IsTrue(form.IsDisposed, "closed when done")
            ' Ana's group (Clientes): contacts 1 and 2.
            Dim maria As Outlook.ContactItem = contacts.Find("[BelroZoContactID]=1")
            Assert.AreEqual({"Maria Santos", "Diretora", "maria.santos@cliente.example", "Cliente Exemplo, Lda", "1100-048 Lisboa"},
                            {maria.FullName, maria.JobTitle, maria.Email1Address, maria.CompanyName, maria.BusinessAddressPostalCode})
            ' A local change made between runs. The second run finds the server's job title again,
            ' so the import overwrites local edits.
            maria.JobTitle = "mudado no Outlook"
        Next
        Assert.AreEqual(2, contacts.Count, "updated, not added again")
    End Sub

    <Test>
    Public Sub ImportTasksCarriesDatesReminderContactAndEntityAndUpdatesOnTheSecondRun()
        Dim app = NewMailbox()
        addin = StartAddin(app)
        Dim tasks = app.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderTasks).Items
        For run = 1 To 2
            Part(Of ADXRibbonButton)(addin, "AdxRibbonButtonImportTasks").Click(app.ActiveExplorer())
            ' Last picks the most recently opened visible ImportTasks form, so a form still open
            ' from the first run doesn't make the lookup throw.
            Assert.IsEmpty(Finish(Windows.Forms.Application.OpenForms.OfType(Of ImportTasks)().Last(Function(f) f.Visible)))
            ' Ana's tasks 1 (with a contact) and 2 (with an entity).
            Dim answer As Outlook.TaskItem = tasks.Find("[BelroZoTaskID]=1")
            Assert.AreEqual({#2025-03-04 09:00#, #2025-03-07 18:00#, #2025-03-06 09:00#}, {answer.StartDate, answer.DueDate, answer.ReminderTime})
            Assert.AreEqual({"Responder ao pedido de orçamento", "True"}, {answer.Subject, answer.ReminderSet.ToString()})
            ' The body is built as the task's description, a blank line, then a contact block with
            ' name and phone, each on its own CRLF line.
            StringAssert.StartsWith("Enviar a proposta ao cliente." & vbCrLf & vbCrLf & "Dados do Contacto " & vbCrLf & "Nome: Maria Santos" & vbCrLf & "Telefone: +351 210 000 001", answer.Body)
            ' For task 2, the entity block follows the same Nome/Telefone layout.
            StringAssert.Contains(vbCrLf & "Dados da Entidade " & vbCrLf & "Nome: (7) Fornecedor XPTO, SA" & vbCrLf & "Telefone: +351 220 000 000", CType(tasks.Find("[BelroZoTaskID]=2"), Outlook.TaskItem).Body)
            ' Overwritten by the second run, whose subject assertion would fail otherwise.
            answer.Subject = "mudado no Outlook"
        Next
        Assert.AreEqual(2, tasks.Count, "updated, not added again")
    End Sub

    <Test>
    Public Sub ImportsReportAFailureAndStayOpen()
        Dim app = NewMailbox()
        addin = StartAddin(app)
        ' A contact with the server's id but without its edit date fails to update: shown, not done.
        Dim old As Outlook.ContactItem = app.CreateItem(Outlook.OlItemType.olContactItem)
        old.UserProperties.Add("BelroZoContactID", Outlook.OlUserPropertyType.olNumber).Value = "1"
        old.Save()
        Part(Of ADXRibbonButton)(addin, "AdxRibbonButtonImporteContacts").Click(app.ActiveExplorer())
        Dim contacts = Windows.Forms.Application.OpenForms.OfType(Of ImportContacts)().Single(Function(f) f.Visible)
        ' Exactly one dialog, the failure report, answered with OK.
        Assert.AreEqual(1, Finish(contacts, "OK").Count)
        ' Or evaluates both sides. The form must be neither disposed nor showing the success text.
        Assert.IsFalse(contacts.IsDisposed Or Ctl(contacts, "Label1").Text = Common.GetResource("Label_Operation_Succeeded"))
        ' The server goes away after the sign-in: nothing is imported and the form stays on the connection error.
        Dim forms As Form() = {New ImportContacts With {.HostApplicationTypeName = "Outlook", .HostApplication = app},
                               New ImportTasks With {.HostApplicationTypeName = "Outlook", .HostApplication = app}}
        ' Stopped after the forms are built and before their work starts.
        Belrozo.StopServer()
        Try
            For Each form In forms
                ' Start is called late-bound so one loop serves both form types.
                CallByName(form, "Start", CallType.Method)
                form.Show()
                ' A connection failure raises no dialog. It is shown in Label1 instead.
                Assert.IsEmpty(Finish(form), form.Name)
                Assert.AreEqual(Common.GetResource("Error_Connect_Server"), Ctl(form, "Label1").Text, form.Name)
                Assert.IsFalse(form.IsDisposed, form.Name)
            Next
        Finally
            ' Restarted even when an assertion fails, so later tests have a server.
            Belrozo.Start()
        End Try
    End Sub

    <Test>
    Public Sub ContactSyncSettingsOpenForTheSignedInUserAndClosingHidesThem()
        Dim app = NewMailbox()
        addin = StartAddin(app)
        Part(Of ADXRibbonButton)(addin, "AdxRibbonButtonConfigurationsContacts").Click(app.ActiveExplorer())
        Dim form = Windows.Forms.Application.OpenForms.OfType(Of ImportContactsConfig)().Single(Function(f) f.Visible)
        ' The page loads asynchronously, so Pump waits until the viewer's text names the signed-in
        ' user.
        Assert.IsTrue(Pump(Function() Ctl(form, "WebViewer").Text.Contains("Utilizador: ana (Ana Silva)")), "the page of ana")
        form.Close()
        ' Or evaluates both sides. Close only hides this form, so it is neither visible nor
        ' disposed.
        Assert.IsFalse(form.Visible Or form.IsDisposed, "hidden, not closed")
    End Sub

End Class
