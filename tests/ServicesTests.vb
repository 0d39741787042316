' [B] The add-in's and its library's own calls against the running server stand-in.
Imports RaldaRia
Imports GR = GaltaRio

''' <summary>
''' Calls go straight to the library and the add-in's service wrappers against the running server,
''' with no Office UI. Tests that change the registry or cached values put them back in Finally.
''' </summary>
<TestFixture>
Public Class ServicesTests

    ''' <summary>
    ''' Any non-empty payload will do. The tests check the returned ids and codes, not the stored
    ''' content.
    ''' </summary>
    Private Shared ReadOnly Bin As Byte() = Text.Encoding.UTF8.GetBytes("conteúdo")

    <Test>
    Public Sub LoginSignsInTheRegistryUserAndRefusesAnUnknownOne()
        Dim ctx As New GR.Context
        ' Login depends on the registry username value, so changing it to an unknown name makes a
        ' new Context refuse to sign in.
        Assert.IsTrue(ctx.Login())
        Assert.AreEqual({1, "ana", "Ana Silva", "pt-PT"}, {ctx.UserID, ctx.UserName, ctx.Name, ctx.LanguageKey})
        Belrozo.SetValue("username", "nobody")
        Try
            Assert.IsFalse(New GR.Context().Login())
        Finally
            ' Restored in Finally so later tests sign in as before.
            Belrozo.SetValue("username", "ana")
        End Try
    End Sub

    <Test>
    Public Sub ValidateLoginGivesTheUserIdOrTheRefusalCode()
        ' A positive result is the user id. Refusals are negative codes: -100 for an empty user
        ' name and -103 for a wrong password.
        Assert.AreEqual(1, Svc("ValidateLogin", "", "ana", "ana123", "", ""))
        Assert.AreEqual(-100, Svc("ValidateLogin", "", "", "ana123", "", ""))
        Assert.AreEqual(-103, Svc("ValidateLogin", "", "ana", "errada", "", ""))
    End Sub

    <Test>
    Public Sub ApplicationVarsAreTypedLoadedOnceAndAgainAfterAFailedLoad()
        ' The library's cache of application variables is cleared by reflection, so the next call
        ' loads it from the server.
        GetType(GR.Context).Assembly.GetType("GaltaRio.Common").GetField("ColApplicationVars").SetValue(Nothing, Nothing)
        Assert.AreEqual(4, GR.BelroZoFunctions.Application("ReplyEmailDocTypeID"))
        ' Values come back typed: numeric ones as Integer and the rest as strings, such as "true".
        Assert.IsInstanceOf(Of Integer)(GR.BelroZoFunctions.Application("AlertUserToRegisterEmailOnSent"))
        Assert.AreEqual("Belrozo", GR.BelroZoFunctions.Application("ApplicationName"))
        Assert.AreEqual("true", GR.BelroZoFunctions.Application("ShowDocPreview"))
        ' Loaded once: with the server out of reach the values are still there.
        Belrozo.SetValue("belrozourl", "http://127.0.0.1:9")
        Try
            Assert.AreEqual(4, GR.BelroZoFunctions.Application("ReplyEmailDocTypeID"))
            ' An unknown variable name gives Nothing rather than an error.
            Assert.IsNull(GR.BelroZoFunctions.Application("NoSuchVariable"))
            ' A first load that fails is tried again on the next call, in the library and in the add-in.
            GetType(GR.Context).Assembly.GetType("GaltaRio.Common").GetField("ColApplicationVars").SetValue(Nothing, Nothing)
            Common.ColApplicationVars = Nothing
            ' The load fails, so Nothing comes back and the cache stays empty.
            Assert.IsNull(GR.BelroZoFunctions.Application("ReplyEmailDocTypeID"))
            Assert.IsNull(BelroZoFunctions.Application("ReplyEmailDocTypeID"))
        Finally
            Belrozo.SetValue("belrozourl", Belrozo.Url)
        End Try
        ' With the URL restored, the next call loads again in both, so a failed load is not
        ' cached.
        Assert.AreEqual({4, 4}, {GR.BelroZoFunctions.Application("ReplyEmailDocTypeID"), BelroZoFunctions.Application("ReplyEmailDocTypeID")})
    End Sub

    <Test>
    Public Sub ListDocsGivesTheDocumentAndItsFiles()
        Dim ds = ListDocs("103")
        Dim doc = ds.Tables(0).Rows(0)
        Assert.AreEqual({"SAI/2025/1", "Contrato assinado", "2", "1"}, {doc("DocNumber"), doc("Subject"), doc("DocTypeID").ToString(), doc("IsClosed").ToString()})
        Assert.AreEqual({"1004 contrato.docx .docx 1"}, Files("103").Select(Function(f) String.Join(" ", f("FileID"), f("Name"), f("FileExtension"), f("MainFile"))))
        ' An unknown document gives a DataSet with no tables at all, not an empty table.
        Assert.AreEqual(0, ListDocs("999").Tables.Count)
    End Sub

    <Test>
    Public Sub CheckInNeedsTheUsersOwnCheckOut()
        ' CheckOutCheckIn checks the file out and in again in one call, which moves it to version
        ' 1.1.
        Assert.That(Svc("CheckOutCheckIn", "102", "1007", "anexo.pptx", Bin), Iz.GreaterThan(0))
        Assert.AreEqual("1.1", Files("102").Single(Function(f) f("FileID") = 1007)("Version"))
        ' -56 means another user holds the check-out, and -55 that nobody does.
        Assert.AreEqual(-56, Svc("CheckOutCheckIn", "102", "1003", "relatorio.docx", Bin), "checked out by rui")
        Assert.That(Svc("CheckIn", "105", "1006", "fatura.xlsx", Bin), Iz.GreaterThan(0), "checked out by ana")
        Assert.AreEqual(-55, Svc("CheckIn", "101", "1002", "orcamento.pdf", Bin), "not checked out")
        Assert.AreEqual(-56, Svc("CheckIn", "102", "1003", "relatorio.docx", Bin), "checked out by rui")
    End Sub

    <Test>
    Public Sub SaveFileToRegisterAreaAddsUpdatesOrRefuses()
        ' Id 0 asks for a new register item. The returned id is the new item's, above 1.
        Dim id As Integer = Svc("SaveFileToRegisterArea", "0", "digitalizacao.pdf", Bin)
        Assert.That(id, Iz.GreaterThan(1))
        ' An existing id gives 1 (updated), an unknown id gives 0, and an empty payload gives a
        ' negative code.
        Assert.AreEqual(1, Svc("SaveFileToRegisterArea", id.ToString(), "digitalizacao2.pdf", Bin))
        Assert.AreEqual(0, Svc("SaveFileToRegisterArea", "99999", "outro.pdf", Bin))
        Assert.That(Svc("SaveFileToRegisterArea", "0", "vazio.pdf", New Byte() {}), Iz.LessThan(0))
    End Sub

    <Test>
    Public Sub SaveAttachmentAddsAFileThenAVersionOfIt()
        ' An empty file id adds a new file to document 102. Its first version is 1.0 and it is not
        ' the main file.
        Dim fileID As Integer = Svc("SaveAttachment", "102", "", Bin, "Ata", "ata.pdf")
        Assert.AreEqual("ata.pdf 1.0 0", FileText("102", fileID))
        ' With the file id passed back and the extra arguments, the same id is returned, the
        ' version becomes 2.0 and MainFile becomes 1.
        Assert.AreEqual(fileID, Svc("SaveAttachment", "102", fileID.ToString(), Bin, "Ata", "ata.pdf", "", "1", "1"))
        Assert.AreEqual("ata.pdf 2.0 1", FileText("102", fileID))
        ' Document 103 is closed, so the attachment is refused with a negative code.
        Assert.That(Svc("SaveAttachment", "103", "", Bin, "Ata", "ata.pdf"), Iz.LessThan(0), "closed document")
    End Sub

    ''' <summary>
    ''' Name, version and main flag of one file joined by spaces, e.g. "ata.pdf 1.0 0".
    ''' </summary>
    Private Shared Function FileText(docID As String, fileID As Integer) As String
        Dim f = Files(docID).Single(Function(r) r("FileID") = fileID)
        Return String.Join(" ", f("FileName"), f("Version"), f("MainFile"))
    End Function

    <Test>
    Public Sub AddSendByEmailStatusSavesStatus15()
        Assert.That(Svc("AddSendByEmailStatus", "102", "maria.santos@cliente.example - Relatório"), Iz.GreaterThan(0))
        Dim doc = ListDocs("102").Tables(0).Rows(0)
        Assert.AreEqual({"15", "Enviado por e-mail"}, {doc("DocStatusTypeID").ToString(), doc("StatusName")})
        ' An unknown document gives -1.
        Assert.AreEqual(-1, Svc("AddSendByEmailStatus", "999", "x"))
    End Sub

    <Test>
    Public Sub ListProcsGivesTheProcess()
        Dim row = CType(Svc("ListProcs", "1"), DataSet).Tables(0).Rows(0)
        Assert.AreEqual({"2025/42", "Contrato de manutenção"}, {row("ProcNumber"), row("Subject")})
    End Sub

    <Test>
    Public Sub TemporaryAreaKeepsOneItemPerMail()
        Dim mail = ReceivedMail(NewMailbox(), "Pedido de informação")
        ' OutlookItem.Load packs the mail for upload. Saving the same mail again returns the same
        ' id instead of adding an item.
        Dim id As Integer = Svc("SaveOutlookFileToTemporaryArea", OutlookItem.Load(mail))
        Assert.That(id, Iz.GreaterThan(0))
        Assert.AreEqual(id, Svc("SaveOutlookFileToTemporaryArea", OutlookItem.Load(mail)), "saved again: the same item")
    End Sub

    <Test>
    Public Sub RegisterEmailReplyCreatesOrChecksInAndShowsTheFault()
        ' RegisterEmailReply takes the temporary item's id as a string.
        Dim temp = CStr(Svc("SaveOutlookFileToTemporaryArea", OutlookItem.Load(ReceivedMail(NewMailbox(), "RE: Pedido de orçamento"))))
        Dim docID, versionID, fault, none As Integer
        ' All four calls run inside Answer, each raising one message box answered with OK, and the
        ' four texts are checked in order.
        Dim texts = Answer(Sub()
                               ' The two flags pick the operation. The first set creates a reply
                               ' document, the second (with document 104 and file 1005) adds a
                               ' version, and with neither set the call gives -1.
                               docID = Svc("RegisterEmailReply", "101", temp, 0, 0, True, False)
                               versionID = Svc("RegisterEmailReply", "101", temp, 104, 1005, False, True)
                               ' An unknown original document gives -1 and puts the server's fault
                               ' text inside the generic error message.
                               fault = Svc("RegisterEmailReply", "999", temp, 0, 0, True, False)
                               none = Svc("RegisterEmailReply", "101", temp, 0, 0, False, False)
                           End Sub, "OK", "OK", "OK", "OK")
        Assert.That(docID, Iz.GreaterThan(0))
        Assert.AreEqual("4", ListDocs(docID.ToString()).Tables(0).Rows(0)("DocTypeID").ToString(), "the reply type")
        Assert.That(versionID, Iz.GreaterThan(0))
        Assert.AreEqual({-1, -1}, {fault, none})
        Assert.AreEqual({Common.GetResource("Msg_Sucess_Create_Document"), Common.GetResource("Msg_Sucess_Create_Version"),
                         String.Format(Common.GetResource("Msg_Generic_Error"), "O documento do e-mail original (999) não existe."),
                         Common.GetResource("Msg_Error_Undefined_Operation")}, texts)
    End Sub

End Class
