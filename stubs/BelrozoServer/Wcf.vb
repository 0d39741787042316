' Part of the Belrozo document server stand-in (see Program.vb), which stands in for a server that can't be had here.
''' <summary>
''' The WCF services under /belrozoapiinternal/ (basicHttpBinding, SOAP 1.1 text) that the add-in
''' calls: attachments.svc (IAttachments) and docs.svc (IDocs). They sign in by the user name of the
''' Auth data only; a refused call answers the APIException fault that the contracts declare.
''' </summary>
Public Module Wcf

    Private Const Ns As String = "http://tempuri.org/"
    Private Const CommonNs As String = "http://schemas.datacontract.org/2004/07/Belrozo.Common"
    Private ReadOnly MailFields As String() = {"EmailID", "EmailStoreID", "EmailFolderID", "FileName", "FileExtension", "Subject", "SentDate", "FromName", "FromAddress", "ToName", "ToAddress", "FromEmailDocID"}

    ''' <summary>The APIException fault: Description and Message the text, StatusCode an HTTP-like code.</summary>
    Private Class ApiFault
        Inherits Exception
        Public ReadOnly StatusCode As Integer
        Public Sub New(statusCode As Integer, message As String)
            MyBase.New(message)
            Me.StatusCode = statusCode
        End Sub
    End Class

    Public Sub Handle(ctx As HttpListenerContext, service As String, op As String, body As XElement)
        Try
            Dim result = Invoke(service, op, body)
            If result Is Nothing Then
                SendFault(ctx, "s", "Client", "The message with Action '" & ctx.Request.Headers("SOAPAction") & "' cannot be processed at the receiver.")
            Else
                SendResult(ctx, "s", Ns, op, result)
            End If
        Catch ex As ApiFault
            SendFault(ctx, "s", "Client", ex.Message,
                Sub(w)
                    w.WriteStartElement("APIException", CommonNs)
                    w.WriteAttributeString("xmlns", "i", Nothing, "http://www.w3.org/2001/XMLSchema-instance")
                    w.WriteElementString("Description", CommonNs, ex.Message)
                    w.WriteElementString("Message", CommonNs, ex.Message)
                    w.WriteElementString("StatusCode", CommonNs, ex.StatusCode.ToString())
                    w.WriteEndElement()
                End Sub)
        End Try
    End Sub

    Private Function Invoke(service As String, op As String, b As XElement) As Object
        Dim userName = Arg(ArgElement(b, "Auth"), "UserName")
        Dim u = UserByName(userName)
        If u Is Nothing OrElse Num(u, "Active") <> 1 Then Throw New ApiFault(401, "Utilizador desconhecido ou inativo: " & userName)
        Dim userID = Num(u, "UserID")

        Select Case service & "/" & op
            Case "attachments/SaveOutlookFileToTemporaryArea", "attachments/SaveOutlookFileToRegisterArea"
                Dim mail = ArgElement(b, "File")
                Dim bin = ArgBytes(mail, "File")
                If bin.Length = 0 Then Throw New ApiFault(400, "O ficheiro do e-mail está vazio.")
                Dim item As DataRow
                If op = "SaveOutlookFileToRegisterArea" Then
                    item = AddRow("RegisterArea", "RegisterID", NextId("RegisterArea", "RegisterID", 501), "UserID", userID)
                Else
                    ' One temporary item per mail (by its EmailID): saved again, it is brought up to date.
                    Dim emailID = If(Arg(mail, "EmailID"), "")
                    item = Rows("TempItems").FirstOrDefault(Function(r) emailID <> "" AndAlso Num(r, "UserID") = userID AndAlso Txt(r, "EmailID") = emailID)
                    If item Is Nothing Then item = AddRow("TempItems", "TempID", NextId("TempItems", "TempID"), "UserID", userID)
                    item("DocID") = DBNull.Value
                End If
                For Each f In MailFields
                    item(f) = If(CObj(Arg(mail, f)), DBNull.Value)
                Next
                item("Bin") = Convert.ToBase64String(bin)
                item("SaveDate") = Date.Now
                Return item(0)

            Case "docs/RegisterEmailReply"
                Dim mailDoc = Find("Docs", "DocID", Arg(b, "MailDocID"))
                If mailDoc Is Nothing Then Throw New ApiFault(404, "O documento do e-mail original (" & Arg(b, "MailDocID") & ") não existe.")
                Dim temp = Find("TempItems", "TempID", Arg(b, "EmailFileID"))
                If temp Is Nothing OrElse Num(temp, "UserID") <> userID Then Throw New ApiFault(404, "O e-mail de resposta (" & Arg(b, "EmailFileID") & ") não está na área temporária.")
                Dim bin = Convert.FromBase64String(Txt(temp, "Bin"))
                If ArgBool(b, "CreateRegister") Then
                    Dim replyType = Find("DocTypes", "DocTypeID", Txt(Find("AppVars", "Name", "ReplyEmailDocTypeID"), "Value"))
                    If replyType Is Nothing Then Throw New ApiFault(400, "O tipo de documento de resposta a e-mail (ReplyEmailDocTypeID) não está configurado.")
                    Dim doc = RegisterMails({temp}, replyType, userID)
                    Associate(Num(doc, "DocID"), Num(mailDoc, "DocID"))
                    Return doc("DocID")
                ElseIf ArgBool(b, "CheckIn") Then
                    Dim f = Find("Files", "FileID", Arg(b, "ReplyMainFileID"))
                    If f Is Nothing OrElse Txt(f, "DocID") <> Arg(b, "ReplyDocID") Then Throw New ApiFault(404, "O ficheiro " & Arg(b, "ReplyMainFileID") & " não pertence ao documento " & Arg(b, "ReplyDocID") & ".")
                    If Num(Find("Docs", "DocID", f("DocID")), "IsClosed") = 1 Then Throw New ApiFault(409, "O documento " & Arg(b, "ReplyDocID") & " está fechado.")
                    If Num(f, "CheckOutUserID") > 0 AndAlso Num(f, "CheckOutUserID") <> userID Then Throw New ApiFault(409, "O ficheiro " & Txt(f, "FileName") & " está em check-out por outro utilizador.")
                    temp("DocID") = f("DocID")
                    Return AddVersion(f, MailFileName(temp), bin, False, userID, Txt(temp, "Subject"))
                End If
                Throw New ApiFault(400, "Operação não definida: nem CreateRegister nem CheckIn.")
        End Select
        Return Nothing
    End Function

End Module
