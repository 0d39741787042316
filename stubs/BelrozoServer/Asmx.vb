' Part of the Belrozo document server stand-in (see Program.vb), which stands in for a server that can't be had here.
''' <summary>
''' The ASMX services under /belrozoservices/internal/ that the add-in calls: users, Application,
''' docs, file, inbox and Procs. Each call signs in with its UserName and Password (the user's own or
''' "§AD§"); calls answering a number give the sign-in code (-100, -103, -104) when that fails, the
''' ones answering a DataSet a SOAP fault.
''' </summary>
Public Module Asmx

    Public Const Ns As String = "http://belrozo/belrozoservices/internal/"
    ' The Procs proxy was generated against the service's default namespace.
    Private Const ProcsNs As String = "http://tempuri.org/"

    Private Class SoapFault
        Inherits Exception
        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
    End Class

    Public Sub Handle(ctx As HttpListenerContext, service As String, op As String, body As XElement)
        Dim result As Object
        Try
            result = Invoke(service, op, body)
        Catch ex As SoapFault
            SendFault(ctx, "soap", "Client", ex.Message)
            Return
        End Try
        If result Is Nothing Then
            SendFault(ctx, "soap", "Client", "Server did not recognize the value of HTTP Header SOAPAction: " & ctx.Request.Headers("SOAPAction") & ".")
        Else
            SendResult(ctx, "soap", If(service = "procs", ProcsNs, Ns), op, result)
        End If
    End Sub

    Public Function LoginMessage(code As Integer) As String
        Select Case code
            Case -100 : Return "O nome de utilizador não pode ser vazio"
            Case -104 : Return "O utilizador está inativo"
            Case Else : Return "Dados de acesso inválidos"
        End Select
    End Function

    ''' <summary>The signed-in user of a call that answers a DataSet; a SOAP fault otherwise.</summary>
    Private Function Require(b As XElement) As DataRow
        Dim u As DataRow = Nothing
        Dim code = SignIn(Arg(b, "UserName"), Arg(b, "Password"), u)
        If code < 0 Then Throw New SoapFault(LoginMessage(code))
        Return u
    End Function

    ''' <summary>Fills the table with the rows, column by column of the same name; <paramref name="fill"/> adds the rest.</summary>
    Public Function Copy(t As DataTable, rows As IEnumerable(Of DataRow), Optional fill As Action(Of DataRow, DataRow) = Nothing) As DataTable
        For Each s In rows
            Dim r = t.NewRow()
            For Each c As DataColumn In t.Columns
                If s.Table.Columns.Contains(c.ColumnName) Then r(c) = s(c.ColumnName)
            Next
            fill?.Invoke(s, r)
            t.Rows.Add(r)
        Next
        Return t
    End Function

    Public Function Pack(ParamArray tables As DataTable()) As DataSet
        Dim ds As New DataSet("NewDataSet")
        ds.Tables.AddRange(tables)
        Return ds
    End Function

    Private Function Invoke(service As String, op As String, b As XElement) As Object
        Dim u As DataRow = Nothing
        Select Case service & "/" & op
            Case "users/GetUserVars"
                Dim name = Arg(b, "UserName")
                If String.IsNullOrWhiteSpace(name) Then name = Txt(Find("Users", "UserID", Arg(b, "UserID")), "UserName")
                Dim code = SignIn(name, Arg(b, "Password"), u)
                Dim vars As New Dictionary(Of String, String)
                If code < 0 Then
                    vars("Error") = LoginMessage(code)
                Else
                    If ArgBool(b, "LogAcess") Then u("LastAccess") = Date.Now
                    For Each c In {"UserID", "UserName", "DateFormat", "DateTimeFormat", "Name", "LanguageKey"}
                        vars(c) = Txt(u, c)
                    Next
                End If
                Return New Web.Script.Serialization.JavaScriptSerializer().Serialize(vars)

            Case "users/ValidateLogin"
                Return SignIn(Arg(b, "UserName"), Arg(b, "Password"))

            Case "users/ListContactsToSync"
                u = Require(b)
                Dim groups = Rows("ContactSync").Where(Function(r) Num(r, "UserID") = Num(u, "UserID")).Select(Function(r) Txt(r, "GroupName")).ToList()
                Return Pack(Copy(NewTable("Contacts", "ContactID#, ContactName, FirstName, SurName, Role, Email, Telephone, MobilePhone, Fax, Comments, Company, AddressPhone, Address, PostalCode, PostalCodeDescription, City, Country, GroupName, DateEdit@"),
                    Rows("Contacts").Where(Function(r) groups.Contains(Txt(r, "GroupName"))),
                    Sub(s, r) r("ContactName") = (Txt(s, "FirstName") & " " & Txt(s, "SurName")).Trim()))

            Case "users/ListEmailFolders"
                u = Require(b)
                Return Pack(Copy(NewTable("EmailFolders", "EmailFolderID#, FolderID, StoreID, FolderPath, DocTypeID#, DocTypeName, DocSubTypeID#"),
                    Rows("EmailFolders").Where(Function(r) Num(r, "UserID") = Num(u, "UserID")),
                    Sub(s, r)
                        Dim t = Find("DocTypes", "DocTypeID", s("DocTypeID"))
                        r("DocTypeName") = Txt(t, "Name")
                        r("DocSubTypeID") = Num(t, "DocSubTypeID")
                    End Sub))

            Case "application/ListAppVars"
                Return Pack(Copy(NewTable("AppVars", "Name, Type, Value"), Rows("AppVars")))

            Case "docs/ListDoc"
                u = Require(b)
                Return ListDoc(Arg(b, "DocID"), ArgBool(b, "IncludeBinaries"))

            Case "docs/ListDocAssociations"
                u = Require(b)
                Dim doc = Find("Docs", "DocID", Arg(b, "DocID"))
                Dim others = If(doc Is Nothing, New List(Of Integer), AssociatedDocs(Num(doc, "DocID")))
                Return Pack(Copy(NewTable("Associations", "DocID#, DocNumber, Subject, DocTypeID#, MainFileID#, MainFileName, MainFileExtension"),
                    Rows("Docs").Where(Function(r) others.Contains(Num(r, "DocID"))).OrderBy(Function(r) Num(r, "DocID")),
                    Sub(s, r)
                        Dim f = MainFile(Num(s, "DocID"))
                        If f Is Nothing Then Return
                        r("MainFileID") = f("FileID")
                        r("MainFileName") = f("FileName")
                        r("MainFileExtension") = f("FileExtension")
                    End Sub))

            Case "docs/CheckOut"
                Dim code = SignIn(Arg(b, "UserName"), Arg(b, "Password"), u)
                If code < 0 Then Return code
                Dim f = Find("Files", "FileID", Arg(b, "FileID"))
                If f Is Nothing Then Return -1
                If Num(Find("Docs", "DocID", f("DocID")), "IsClosed") = 1 Then Return -57
                If Num(f, "CheckOutUserID") > 0 Then Return -56
                f("CheckOutUserID") = code
                Return Num(f, "FileID")

            Case "docs/CheckIn"
                Dim code = SignIn(Arg(b, "UserName"), Arg(b, "Password"), u)
                If code < 0 Then Return code
                Dim f = Find("Files", "FileID", Arg(b, "FileID"))
                If f Is Nothing OrElse (Not String.IsNullOrWhiteSpace(Arg(b, "DocID")) AndAlso Txt(f, "DocID") <> Arg(b, "DocID").Trim()) Then Return -1
                If Num(Find("Docs", "DocID", f("DocID")), "IsClosed") = 1 Then Return -57
                If Num(f, "CheckOutUserID") = 0 Then Return -55
                If Num(f, "CheckOutUserID") <> code Then Return -56
                f("CheckOutUserID") = DBNull.Value
                Return AddVersion(f, Arg(b, "FileName"), ArgBytes(b, "FileBin"), False, code, "Check-in")

            Case "docs/SaveAttach"
                Dim code = SignIn(Arg(b, "UserName"), Arg(b, "Password"), u)
                If code < 0 Then Return code
                Dim doc = Find("Docs", "DocID", Arg(b, "DocID"))
                If doc Is Nothing Then Return -1
                If Num(doc, "IsClosed") = 1 Then Return -57
                Dim isMain = Arg(b, "isMainFile") = "1", fileID = ArgInt(b, "FileID")
                If fileID <= 0 Then
                    Return Num(AddFile(Num(doc, "DocID"), Arg(b, "Name"), Arg(b, "FileName"), ArgBytes(b, "FileBin"), isMain, code, Arg(b, "Comments")), "FileID")
                End If
                Dim f = Find("Files", "FileID", fileID)
                If f Is Nothing OrElse Num(f, "DocID") <> Num(doc, "DocID") Then Return -1
                If Num(f, "CheckOutUserID") > 0 AndAlso Num(f, "CheckOutUserID") <> code Then Return -56
                AddVersion(f, Arg(b, "FileName"), ArgBytes(b, "FileBin"), Arg(b, "IsMajorVersion") = "1", code, Arg(b, "Comments"))
                If isMain Then SetMainFile(Num(doc, "DocID"), fileID)
                Return fileID

            Case "docs/SaveStatus"
                Dim code = SignIn(Arg(b, "UserName"), Arg(b, "Password"), u)
                If code < 0 Then Return code
                Dim doc = Find("Docs", "DocID", Arg(b, "DocID"))
                Dim type = Find("StatusTypes", "DocStatusTypeID", Arg(b, "DocStatusTypeID"))
                If doc Is Nothing OrElse type Is Nothing Then Return -1
                Dim status = Rows("Statuses").FirstOrDefault(Function(r) Txt(r, "StatusID") = If(Arg(b, "StatusID"), "").Trim() AndAlso Num(r, "DocID") = Num(doc, "DocID"))
                If status Is Nothing Then status = AddRow("Statuses", "StatusID", NextId("Statuses", "StatusID"), "DocID", doc("DocID"))
                status("DocStatusTypeID") = type("DocStatusTypeID")
                status("Comments") = Arg(b, "Comments")
                status("UserID") = code
                status("StatusDate") = Date.Now
                Return Num(status, "StatusID")

            Case "docs/UpdateDocSubject"
                Dim code = SignIn(Arg(b, "UserName"), Arg(b, "Password"), u)
                If code < 0 Then Return code
                Dim doc = Find("Docs", "DocID", Arg(b, "docId"))
                If doc Is Nothing Then Return -1
                doc("Subject") = Arg(b, "subject")
                Return 1

            Case "file/SaveFileToRegisterArea"
                ' Above 1 a new register-area file, 1 an update of DocFileID, 0 a failed update.
                Dim code = SignIn(Arg(b, "UserName"), Arg(b, "Password"), u)
                If code < 0 Then Return code
                Dim bin = ArgBytes(b, "FileBin"), fileName = Arg(b, "FileName")
                If String.IsNullOrWhiteSpace(Arg(b, "DocFileID")) OrElse Arg(b, "DocFileID").Trim() = "0" Then
                    If String.IsNullOrWhiteSpace(fileName) OrElse bin.Length = 0 Then Return -1
                    Dim id = NextId("RegisterArea", "RegisterID", 501)
                    AddRow("RegisterArea", "RegisterID", id, "UserID", code, "FileName", fileName, "FileExtension", Path.GetExtension(fileName).TrimStart("."c),
                           "Subject", Path.GetFileNameWithoutExtension(fileName), "Bin", Convert.ToBase64String(bin), "SaveDate", Date.Now)
                    Return id
                End If
                Dim item = Find("RegisterArea", "RegisterID", Arg(b, "DocFileID"))
                If item Is Nothing OrElse Num(item, "UserID") <> code OrElse bin.Length = 0 Then Return 0
                If Not String.IsNullOrWhiteSpace(fileName) Then item("FileName") = fileName
                item("Bin") = Convert.ToBase64String(bin)
                item("SaveDate") = Date.Now
                Return 1

            Case "inbox/ListTasks"
                u = Require(b)
                Return Pack(Copy(NewTable("Tasks", "TaskID#, Subject, StartDate@, EndDate@, AlertDate@, Comments, DateEdit@, ContactID#, ContactName, ContactPhone, ContactMobilePhone, ContactEmail, EntityID#, EntityExternalName, EntityPhone, EntityEmail"),
                    Rows("Tasks").Where(Function(r) Num(r, "UserID") = Num(u, "UserID")).OrderBy(Function(r) Num(r, "TaskID")),
                    Sub(s, r)
                        Dim c = Find("Contacts", "ContactID", s("ContactID"))
                        If c Is Nothing Then Return
                        r("ContactName") = (Txt(c, "FirstName") & " " & Txt(c, "SurName")).Trim()
                        If Txt(c, "Telephone") <> "" Then r("ContactPhone") = c("Telephone")
                        If Txt(c, "MobilePhone") <> "" Then r("ContactMobilePhone") = c("MobilePhone")
                        If Txt(c, "Email") <> "" Then r("ContactEmail") = c("Email")
                    End Sub))

            Case "procs/ListProc"
                u = Require(b)
                Return Pack(Copy(NewTable("Proc", "ProcID#, ProcNumber, Subject"), Rows("Procs").Where(Function(r) Txt(r, "ProcID") = If(Arg(b, "ProcID"), "").Trim())))
        End Select
        Return Nothing
    End Function

    ''' <summary>Table 0 the document (with its process and last status), table 1 its files.</summary>
    Private Function ListDoc(docID As String, includeBinaries As Boolean) As DataSet
        Dim docs = Rows("Docs").Where(Function(r) Txt(r, "DocID") = If(docID, "").Trim()).ToList()
        Dim doc = Copy(NewTable("Doc", "DocID#, DocNumber, Subject, DocTypeID#, DocTypeName, DocSubTypeID#, ProcID#, ProcNumber, IsClosed#, DocDate@, UserID#, StatusID#, DocStatusTypeID#, StatusName"), docs,
            Sub(s, r)
                Dim t = Find("DocTypes", "DocTypeID", s("DocTypeID"))
                r("DocTypeName") = Txt(t, "Name")
                r("DocSubTypeID") = Num(t, "DocSubTypeID")
                Dim p = Find("Procs", "ProcID", s("ProcID"))
                If p IsNot Nothing Then r("ProcNumber") = p("ProcNumber")
                Dim st = Rows("Statuses").Where(Function(x) Num(x, "DocID") = Num(s, "DocID")).OrderBy(Function(x) Num(x, "StatusID")).LastOrDefault()
                If st Is Nothing Then Return
                r("StatusID") = st("StatusID")
                r("DocStatusTypeID") = st("DocStatusTypeID")
                r("StatusName") = Txt(Find("StatusTypes", "DocStatusTypeID", st("DocStatusTypeID")), "Name")
            End Sub)
        Dim ids = docs.Select(Function(r) Num(r, "DocID")).ToList()
        Dim files = Copy(NewTable("Files", "FileID#, DocID#, Name, FileName, FileExtension, MainFile#, Version, CheckOutUserID#, CheckOutUserName" & If(includeBinaries, ", File%", "")),
            Rows("Files").Where(Function(r) ids.Contains(Num(r, "DocID"))).OrderBy(Function(r) Num(r, "FileID")),
            Sub(s, r)
                r("CheckOutUserName") = Txt(Find("Users", "UserID", s("CheckOutUserID")), "UserName")
                If includeBinaries Then r("File") = CurrentBin(Num(s, "FileID"))
            End Sub)
        Return Pack(doc, files)
    End Function

End Module
