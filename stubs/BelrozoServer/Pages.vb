' Part of the Belrozo document server stand-in (see Program.vb), which stands in for a server that can't be had here.
Imports System.Text
Imports System.Web

''' <summary>
''' The pages the add-in's forms open, as plain HTML: one fact a line, so that their text reads as
''' the forms show it. Each reads its user from the userid token (Helpers.UrlToken.GetEncryptUserID:
''' the user id as UTF-8 text in URL-safe Base64). The calls the page's script makes to the form's
''' host object ("PageScript") are run in a script and printed as lines "PageScript.Name(args)".
''' </summary>
Public Module Pages

    ''' <summary>A page being written: its lines and the host-object calls of its script.</summary>
    Private Class Page
        Public ReadOnly Html As New StringBuilder()
        Public ReadOnly Calls As New List(Of String)
        Public Portuguese As Boolean = True
        Public Function L(pt As String, en As String) As String
            Return If(Portuguese, pt, en)
        End Function
        Public Sub Line(text As String, Optional tag As String = "p")
            Html.Append("<").Append(tag).Append(">").Append(HttpUtility.HtmlEncode(text.Replace(vbCr, " ").Replace(vbLf, " "))).Append("</").Append(tag).Append(">").Append(vbLf)
        End Sub
        ''' <summary>A call of the page's script: shown as a line, and made by the script (on load, or by a button).</summary>
        Public Sub ScriptCall(name As String, onButton As String, ParamArray args As Object())
            Line("PageScript." & name & "(" & String.Join(", ", args.Select(Function(a) """" & Convert.ToString(a) & """")) & ")")
            Dim js = "host." & name & "(" & String.Join(", ", args.Select(Function(a) New Script.Serialization.JavaScriptSerializer().Serialize(Convert.ToString(a)))) & ");"
            If onButton Is Nothing Then
                Calls.Add(js)
            Else
                Html.Append("<button onclick='").Append(HttpUtility.HtmlAttributeEncode(js)).Append("'>").Append(HttpUtility.HtmlEncode(onButton)).Append("</button>").Append(vbLf)
            End If
        End Sub
    End Class

    Public Function Handle(ctx As HttpListenerContext, urlPath As String) As Boolean
        Dim q = Query(ctx.Request.RawUrl)
        Dim arg = Function(k As String) If(q.ContainsKey(k), q(k).Trim(), "")
        Dim title As String
        Select Case urlPath
            Case "/app_folder/docs/filescanner.aspx" : title = "Belrozo - Registo"
            Case "/pluginsoffice/outlookemailtemplates.aspx" : title = "Belrozo - Modelos de e-mail"
            Case "/app_folder/configuration/contacts/syncronizeconfig.aspx" : title = "Belrozo - Sincronização de contactos"
            Case Else : Return False
        End Select
        Dim user = UserFromToken(arg("userid"))
        Dim p As New Page()
        Dim lang = If(arg("lang") <> "", arg("lang"), Txt(user, "LanguageKey"))
        p.Portuguese = Not lang.StartsWith("en", StringComparison.OrdinalIgnoreCase)
        If user Is Nothing Then
            p.Line(p.L("Erro: utilizador desconhecido (userid inválido).", "Error: unknown user (invalid userid)."))
        ElseIf urlPath.EndsWith("filescanner.aspx") Then
            FileScanner(p, arg, user)
        ElseIf urlPath.EndsWith("outlookemailtemplates.aspx") Then
            Templates(p, arg, user)
        Else
            ContactSync(p, user)
        End If
        Dim host = If(arg("WebView2") = "1", "chrome.webview.hostObjects.PageScript", "window.external")
        Dim html = "<!DOCTYPE html>" & vbLf & "<html><head><meta charset=""utf-8""><title>" & HttpUtility.HtmlEncode(title) & "</title></head><body>" & vbLf &
                   p.Html.ToString() & "<script>var host = " & host & ";" & String.Join(" ", p.Calls) & "</script>" & vbLf & "</body></html>"
        Send(ctx, 200, "text/html; charset=utf-8", Encoding.UTF8.GetBytes(html))
        Return True
    End Function

    Private Function Query(rawUrl As String) As Dictionary(Of String, String)
        Dim q As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Dim i = rawUrl.IndexOf("?"c)
        If i < 0 Then Return q
        For Each part In rawUrl.Substring(i + 1).Split("&"c).Where(Function(s) s <> "")
            Dim kv = part.Split({"="c}, 2)
            q(Uri.UnescapeDataString(kv(0))) = If(kv.Length > 1, Uri.UnescapeDataString(kv(1)), "")
        Next
        Return q
    End Function

    ''' <summary>The active user whose id the userid token holds, or Nothing.</summary>
    Private Function UserFromToken(token As String) As DataRow
        Try
            Dim s = token.Replace("-"c, "+"c).Replace("_"c, "/"c)
            s = s.PadRight(s.Length + (4 - s.Length Mod 4) Mod 4, "="c)
            Dim id As Integer
            If Not Integer.TryParse(Encoding.UTF8.GetString(Convert.FromBase64String(s)), id) Then Return Nothing
            Dim u = Find("Users", "UserID", id)
            Return If(Num(u, "Active") = 1, u, Nothing)
        Catch ex As FormatException
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The document type of a registration: DocTypeID when given, else the folder's own type (when
    ''' it fits the type asked), else the first type of the sub-type in "type" (1 internal, 2 in, 3 out).
    ''' </summary>
    Private Function DocTypeFor(arg As Func(Of String, String), folder As DataRow) As DataRow
        Dim t = Find("DocTypes", "DocTypeID", arg("DocTypeID"))
        If t IsNot Nothing Then Return t
        Dim subType = arg("type")
        Select Case subType.ToLowerInvariant()
            Case "internal" : subType = "1"
            Case "in" : subType = "2"
            Case "out" : subType = "3"
        End Select
        t = Find("DocTypes", "DocTypeID", Txt(folder, "DocTypeID"))
        If t IsNot Nothing AndAlso (subType = "" OrElse Txt(t, "DocSubTypeID") = subType) Then Return t
        If subType = "" Then subType = "2"
        Return Rows("DocTypes").Where(Function(r) Txt(r, "DocSubTypeID") = subType).OrderBy(Function(r) Num(r, "DocTypeID")).FirstOrDefault()
    End Function

    ''' <summary>
    ''' Registers the temporary items of assocFileID and assocFilesID as one document (one per mail
    ''' with OneEmailPerDocument=1), or, with OutlookFolder=1 and no item, stores the Outlook folder
    ''' for registration by template (ListEmailFolders).
    ''' </summary>
    Private Sub FileScanner(p As Page, arg As Func(Of String, String), user As DataRow)
        Dim userID = Num(user, "UserID")
        Dim storeID = arg("OutlookStoreID"), folderID = arg("OutlookFolderID")
        Dim folder = Rows("EmailFolders").FirstOrDefault(Function(r) Num(r, "UserID") = userID AndAlso storeID <> "" AndAlso Txt(r, "StoreID") = storeID AndAlso Txt(r, "FolderID") = folderID)
        Dim ids = (arg("assocFileID") & "," & arg("assocFilesID")).Split(","c).Select(Function(s) s.Trim()).Where(Function(s) s <> "").Distinct().ToList()

        If ids.Count = 0 Then
            If arg("OutlookFolder") <> "1" Then
                p.Line(p.L("Erro: não há e-mails para registar.", "Error: no e-mail to register."))
            ElseIf storeID = "" OrElse folderID = "" Then
                p.Line(p.L("Erro: falta a pasta do Outlook (OutlookStoreID, OutlookFolderID).", "Error: the Outlook folder is missing (OutlookStoreID, OutlookFolderID)."))
            ElseIf DocTypeFor(arg, folder) Is Nothing Then
                p.Line(p.L("Erro: tipo de documento desconhecido.", "Error: unknown document type."))
            Else
                Dim docType = DocTypeFor(arg, folder)
                p.Line(If(folder Is Nothing, p.L("Pasta guardada para registo automático.", "Folder stored for automatic registration."), p.L("Pasta atualizada.", "Folder updated.")), "h2")
                If folder Is Nothing Then folder = AddRow("EmailFolders", "EmailFolderID", NextId("EmailFolders", "EmailFolderID"), "UserID", userID, "StoreID", storeID, "FolderID", folderID)
                folder("FolderPath") = arg("OutlookFolderPath")
                folder("DocTypeID") = docType("DocTypeID")
                For Each c In {"EmailFolderID", "FolderID", "StoreID", "FolderPath"}
                    p.Line(c & ": " & Txt(folder, c))
                Next
                p.Line("DocTypeID: " & Txt(docType, "DocTypeID") & " (" & Txt(docType, "Name") & ")")
            End If
            Return
        End If

        Dim items = ids.Select(Function(id) Find("TempItems", "TempID", id)).ToList()
        If items.Any(Function(i) i Is Nothing OrElse Num(i, "UserID") <> userID) Then
            p.Line(p.L("Erro: o e-mail não está na área temporária: ", "Error: the e-mail is not in the temporary area: ") & String.Join(", ", ids.Where(Function(id, n) items(n) Is Nothing OrElse Num(items(n), "UserID") <> userID)))
            Return
        End If
        Dim type = DocTypeFor(arg, folder)
        If type Is Nothing Then
            p.Line(p.L("Erro: tipo de documento desconhecido.", "Error: unknown document type."))
            Return
        End If
        Dim groups = If(arg("OneEmailPerDocument") = "1", items.Select(Function(i) New List(Of DataRow) From {i}).ToList(), New List(Of List(Of DataRow)) From {items})
        Dim docs As New List(Of DataRow)
        For Each group In groups
            ' Mails already registered together (the page loaded again) show their document.
            Dim doc = Find("Docs", "DocID", Txt(group(0), "DocID"))
            Dim again = doc IsNot Nothing AndAlso group.All(Function(i) Txt(i, "DocID") = Txt(doc, "DocID"))
            If Not again Then doc = RegisterMails(group, type, userID)
            docs.Add(doc)
            p.Line(If(again, p.L("Documento já registado", "Document already registered"), p.L("Documento registado", "Document registered")), "h2")
            p.Line("DocID: " & Txt(doc, "DocID"))
            p.Line("DocNumber: " & Txt(doc, "DocNumber"))
            p.Line(p.L("Assunto: ", "Subject: ") & Txt(doc, "Subject"))
            Dim docType = Find("DocTypes", "DocTypeID", doc("DocTypeID"))
            p.Line(p.L("Tipo: ", "Type: ") & Txt(docType, "Name") & " (" & Txt(docType, "DocTypeID") & ")")
            Dim proc = Find("Procs", "ProcID", Txt(doc, "ProcID"))
            If proc IsNot Nothing Then p.Line(p.L("Processo: ", "Process: ") & Txt(proc, "ProcNumber"))
            For Each f In Rows("Files").Where(Function(r) Num(r, "DocID") = Num(doc, "DocID"))
                p.Line(p.L("Ficheiro: ", "File: ") & Txt(f, "FileName") & " (FileID " & Txt(f, "FileID") & If(Num(f, "MainFile") = 1, p.L(", principal)", ", main)"), ")"))
            Next
            For Each i In group
                p.Line("E-mail: StoreID=" & Txt(i, "EmailStoreID") & " EmailID=" & Txt(i, "EmailID"))
            Next
        Next

        ' What the page's script then calls on the form that opened it.
        Select Case arg("callbackExternal")
            Case "1" ' inspector pane: the document the mail being written is sent under
                p.ScriptCall("SetLastDocNumber", Nothing, Txt(docs.Last(), "DocID"))
            Case "2" ' explorer pane: the selected mails
                If docs.Count = 1 Then
                    p.ScriptCall("MarkSavedID", Nothing, Txt(docs(0), "DocID"))
                Else
                    For Each i In items
                        p.ScriptCall("MarkSavedIDFromID", Nothing, Txt(i, "EmailStoreID"), Txt(i, "EmailID"), Txt(i, "DocID"))
                    Next
                End If
            Case Else ' registration by template (NewDocTemplate): each mail by its ids
                For Each i In items
                    p.ScriptCall("MarkSavedID", Nothing, Txt(i, "EmailStoreID"), Txt(i, "EmailID"), Txt(i, "DocID"))
                Next
        End Select
    End Sub

    ''' <summary>
    ''' The e-mail templates, their fields ({Name}, {UserName}, {DocNumber}, {Subject}, {DocDate})
    ''' filled from the user and the document of DocID; a button per template puts it into the mail
    ''' through SetHTMLBody, which takes the HTML encoded.
    ''' </summary>
    Private Sub Templates(p As Page, arg As Func(Of String, String), user As DataRow)
        Dim doc = Find("Docs", "DocID", arg("DocID"))
        If doc IsNot Nothing Then
            p.Line("DocID: " & Txt(doc, "DocID"))
            p.Line("DocNumber: " & Txt(doc, "DocNumber"))
            p.Line(p.L("Assunto: ", "Subject: ") & Txt(doc, "Subject"))
        ElseIf arg("DocID") <> "" Then
            p.Line(p.L("Documento não encontrado: ", "Document not found: ") & arg("DocID"))
        End If
        Dim docDate = If(doc Is Nothing OrElse IsDBNull(doc("DocDate")), "", CDate(doc("DocDate")).ToString(If(Txt(user, "DateFormat") = "", "d", Txt(user, "DateFormat"))))
        For Each t In Rows("Templates").OrderBy(Function(r) Num(r, "TemplateID"))
            Dim html = Txt(t, "Html").Replace("{Name}", Txt(user, "Name")).Replace("{UserName}", Txt(user, "UserName")).
                Replace("{DocNumber}", Txt(doc, "DocNumber")).Replace("{Subject}", Txt(doc, "Subject")).Replace("{DocDate}", docDate)
            p.Line(p.L("Modelo ", "Template ") & Txt(t, "TemplateID") & ": " & Txt(t, "Name"), "h2")
            p.ScriptCall("SetHTMLBody", p.L("Inserir", "Insert"), HttpUtility.HtmlEncode(html.Replace(vbCr, "").Replace(vbLf, "")))
        Next
    End Sub

    ''' <summary>The user's contact-sync settings: the groups synchronised and the contacts they hold.</summary>
    Private Sub ContactSync(p As Page, user As DataRow)
        Dim groups = Rows("ContactSync").Where(Function(r) Num(r, "UserID") = Num(user, "UserID")).Select(Function(r) Txt(r, "GroupName")).ToList()
        p.Line(p.L("Utilizador: ", "User: ") & Txt(user, "UserName") & " (" & Txt(user, "Name") & ")")
        p.Line(p.L("Grupos sincronizados: ", "Groups synchronised: ") & String.Join(", ", groups))
        p.Line(p.L("Grupos disponíveis: ", "Groups available: ") & String.Join(", ", Rows("Contacts").Select(Function(r) Txt(r, "GroupName")).Distinct()))
        Dim contacts = Rows("Contacts").Where(Function(r) groups.Contains(Txt(r, "GroupName"))).ToList()
        p.Line(p.L("Contactos a sincronizar: ", "Contacts to synchronise: ") & contacts.Count)
        For Each c In contacts
            p.Line(Txt(c, "ContactID") & ": " & Txt(c, "FirstName") & " " & Txt(c, "SurName") & " <" & Txt(c, "Email") & "> (" & Txt(c, "GroupName") & ")")
        Next
    End Sub

End Module
