' Part of the Belrozo document server stand-in (see Program.vb), which stands in for a server that can't be had here.
''' <summary>
''' The server's data: one DataSet whose tables are laid out here, filled from seed.xml (an element
''' per row, named after its table, a child element per column) and then changed by the calls.
''' </summary>
Public Module Store

    Public ReadOnly Db As New DataSet("Belrozo")

    ''' <summary>The Windows sign-in: accepted as the password of any known, active user.</summary>
    Public Const ADPassword As String = "§AD§"

    ' The fields of a mail saved by the add-in (APIAttachments.OutlookItem) and its file (Base64).
    Private Const MailColumns As String = "EmailID, EmailStoreID, EmailFolderID, FileName, FileExtension, Subject, SentDate, FromName, FromAddress, ToName, ToAddress, FromEmailDocID, Bin"

    ' "Table: columns"; a column ending in # holds an Integer, in @ a date, any other text.
    Private ReadOnly Layout As String() = {
        "Users: UserID#, UserName, Password, Name, LanguageKey, DateFormat, DateTimeFormat, Active#, LastAccess@",
        "AppVars: Name, Type, Value",
        "DocTypes: DocTypeID#, Name, DocSubTypeID#, Prefix, Counter#",
        "StatusTypes: DocStatusTypeID#, Name",
        "Procs: ProcID#, ProcNumber, Subject",
        "Docs: DocID#, DocNumber, Subject, DocTypeID#, ProcID#, IsClosed#, DocDate@, UserID#",
        "Files: FileID#, DocID#, Name, FileName, FileExtension, MainFile#, Version, CheckOutUserID#",
        "Versions: VersionID#, FileID#, Version, FileName, IsMajor#, UserID#, VersionDate@, Comments, Bin",
        "Statuses: StatusID#, DocID#, DocStatusTypeID#, Comments, UserID#, StatusDate@",
        "Associations: DocID#, AssocDocID#",
        "TempItems: TempID#, UserID#, " & MailColumns & ", DocID#, SaveDate@",
        "RegisterArea: RegisterID#, UserID#, " & MailColumns & ", SaveDate@",
        "Contacts: ContactID#, FirstName, SurName, Role, Email, Telephone, MobilePhone, Fax, Comments, Company, AddressPhone, Address, PostalCode, PostalCodeDescription, City, Country, GroupName, DateEdit@",
        "ContactSync: UserID#, GroupName",
        "Tasks: TaskID#, UserID#, Subject, StartDate@, EndDate@, AlertDate@, Comments, ContactID#, EntityID#, EntityExternalName, EntityPhone, EntityEmail, DateEdit@",
        "EmailFolders: EmailFolderID#, UserID#, StoreID, FolderID, FolderPath, DocTypeID#",
        "Templates: TemplateID#, Name, Html"}

    Public Sub Load(seedFile As String)
        For Each line In Layout
            Dim parts = line.Split(":"c)
            Db.Tables.Add(NewTable(parts(0), parts(1)))
        Next
        Db.ReadXml(seedFile, XmlReadMode.IgnoreSchema)
        Db.AcceptChanges()
    End Sub

    ''' <summary>A table with the columns of <paramref name="columns"/> (see Layout); "%" ends a binary column.</summary>
    Public Function NewTable(name As String, columns As String) As DataTable
        Dim t As New DataTable(name)
        For Each c In columns.Split(","c).Select(Function(s) s.Trim())
            Select Case c.Last()
                Case "#"c : t.Columns.Add(c.TrimEnd("#"c), GetType(Integer))
                Case "@"c : t.Columns.Add(c.TrimEnd("@"c), GetType(DateTime))
                Case "%"c : t.Columns.Add(c.TrimEnd("%"c), GetType(Byte()))
                Case Else : t.Columns.Add(c, GetType(String))
            End Select
        Next
        Return t
    End Function

    Public Function Rows(table As String) As IEnumerable(Of DataRow)
        Return Db.Tables(table).Rows.Cast(Of DataRow)()
    End Function

    ''' <summary>The first row of the table whose column holds the value (compared as text), or Nothing.</summary>
    Public Function Find(table As String, column As String, value As Object) As DataRow
        Dim text = Convert.ToString(value).Trim()
        If text = "" Then Return Nothing
        Return Rows(table).FirstOrDefault(Function(r) Txt(r, column) = text)
    End Function

    Public Function Txt(row As DataRow, column As String) As String
        Return If(row Is Nothing OrElse IsDBNull(row(column)), "", Convert.ToString(row(column), Globalization.CultureInfo.InvariantCulture))
    End Function

    Public Function Num(row As DataRow, column As String) As Integer
        Return If(row Is Nothing OrElse IsDBNull(row(column)), 0, CInt(row(column)))
    End Function

    ''' <summary>Appends a row with the given column values and returns it.</summary>
    Public Function AddRow(table As String, ParamArray values As Object()) As DataRow
        Dim r = Db.Tables(table).NewRow()
        For i = 0 To values.Length - 2 Step 2
            r(CStr(values(i))) = If(values(i + 1), DBNull.Value)
        Next
        Db.Tables(table).Rows.Add(r)
        Return r
    End Function

    ''' <summary>One more than the highest id of the table, and never below <paramref name="first"/>.</summary>
    Public Function NextId(table As String, column As String, Optional first As Integer = 1) As Integer
        Return Math.Max(first, Rows(table).Select(Function(r) Num(r, column)).DefaultIfEmpty(0).Max() + 1)
    End Function

    Public Function UserByName(userName As String) As DataRow
        Dim name = If(userName, "").Trim()
        Return Rows("Users").FirstOrDefault(Function(r) String.Equals(Txt(r, "UserName"), name, StringComparison.OrdinalIgnoreCase))
    End Function

    ''' <summary>
    ''' Signs a call in: the user id (> 0) for a known, active user name with its own password or
    ''' "§AD§"; -100 for an empty user name, -103 for an unknown name or a wrong password, -104 for
    ''' an inactive user.
    ''' </summary>
    Public Function SignIn(userName As String, password As String, Optional ByRef user As DataRow = Nothing) As Integer
        user = Nothing
        If String.IsNullOrWhiteSpace(userName) Then Return -100
        Dim u = UserByName(userName)
        If u Is Nothing OrElse (password <> ADPassword AndAlso password <> Txt(u, "Password")) Then Return -103
        If Num(u, "Active") <> 1 Then Return -104
        user = u
        Return Num(u, "UserID")
    End Function

    ' ---- Documents, files and versions ----

    ''' <summary>A new document of the type, numbered Prefix/Year/Counter with the type's next counter.</summary>
    Public Function NewDoc(docType As DataRow, subject As String, userID As Integer) As DataRow
        docType("Counter") = Num(docType, "Counter") + 1
        Dim number = String.Format("{0}/{1}/{2}", Txt(docType, "Prefix"), Date.Now.Year, docType("Counter"))
        ' A subject that carries the "#PROC:n#" mark of a process's mail puts the document in it.
        Dim proc = Rows("Procs").FirstOrDefault(Function(p) If(subject, "").Contains("#PROC:" & Txt(p, "ProcNumber") & "#"))
        Return AddRow("Docs", "DocID", NextId("Docs", "DocID", 101), "DocNumber", number, "Subject", subject,
                      "DocTypeID", docType("DocTypeID"), "ProcID", If(proc Is Nothing, Nothing, proc("ProcID")),
                      "IsClosed", 0, "DocDate", Date.Now, "UserID", userID)
    End Function

    ''' <summary>A new file of the document, at version 1.0; as main file the others stop being main.</summary>
    Public Function AddFile(docID As Integer, name As String, fileName As String, bin As Byte(), isMain As Boolean, userID As Integer, comments As String) As DataRow
        If isMain Then SetMainFile(docID, 0)
        Dim f = AddRow("Files", "FileID", NextId("Files", "FileID", 1001), "DocID", docID, "Name", If(String.IsNullOrEmpty(name), fileName, name),
                       "FileName", fileName, "FileExtension", Path.GetExtension(fileName).ToLowerInvariant(), "MainFile", If(isMain, 1, 0), "Version", "1.0")
        AddRow("Versions", "VersionID", NextId("Versions", "VersionID"), "FileID", f("FileID"), "Version", "1.0", "FileName", fileName,
               "IsMajor", 1, "UserID", userID, "VersionDate", Date.Now, "Comments", comments, "Bin", Convert.ToBase64String(bin))
        Return f
    End Function

    ''' <summary>A new version of the file (x.y+1, or x+1.0 when major); the new version id.</summary>
    Public Function AddVersion(file As DataRow, fileName As String, bin As Byte(), major As Boolean, userID As Integer, comments As String) As Integer
        Dim parts = Txt(file, "Version").Split("."c)
        Dim hi = CInt(Val(parts(0))), lo = If(parts.Length > 1, CInt(Val(parts(1))), 0)
        Dim version = If(major, (hi + 1) & ".0", hi & "." & (lo + 1))
        file("Version") = version
        If Not String.IsNullOrEmpty(fileName) Then
            file("FileName") = fileName
            file("FileExtension") = Path.GetExtension(fileName).ToLowerInvariant()
        End If
        Dim id = NextId("Versions", "VersionID")
        AddRow("Versions", "VersionID", id, "FileID", file("FileID"), "Version", version, "FileName", Txt(file, "FileName"),
               "IsMajor", If(major, 1, 0), "UserID", userID, "VersionDate", Date.Now, "Comments", comments, "Bin", Convert.ToBase64String(bin))
        Return id
    End Function

    Public Sub SetMainFile(docID As Integer, fileID As Integer)
        For Each f In Rows("Files").Where(Function(r) Num(r, "DocID") = docID)
            f("MainFile") = If(Num(f, "FileID") = fileID, 1, 0)
        Next
    End Sub

    Public Function CurrentBin(fileID As Integer) As Byte()
        Dim v = Rows("Versions").Where(Function(r) Num(r, "FileID") = fileID).OrderBy(Function(r) Num(r, "VersionID")).LastOrDefault()
        Return If(v Is Nothing, New Byte() {}, Convert.FromBase64String(Txt(v, "Bin")))
    End Function

    Public Function MainFile(docID As Integer) As DataRow
        Return Rows("Files").FirstOrDefault(Function(r) Num(r, "DocID") = docID AndAlso Num(r, "MainFile") = 1)
    End Function

    Public Sub Associate(docID As Integer, otherDocID As Integer)
        If docID = otherDocID OrElse AssociatedDocs(docID).Contains(otherDocID) Then Return
        AddRow("Associations", "DocID", docID, "AssocDocID", otherDocID)
    End Sub

    ''' <summary>The documents associated to the document, either way round.</summary>
    Public Function AssociatedDocs(docID As Integer) As List(Of Integer)
        Return Rows("Associations").Where(Function(r) Num(r, "DocID") = docID).Select(Function(r) Num(r, "AssocDocID")).Concat(
               Rows("Associations").Where(Function(r) Num(r, "AssocDocID") = docID).Select(Function(r) Num(r, "DocID"))).Distinct().ToList()
    End Function

    ''' <summary>The file name of a saved mail, with the extension it was sent with.</summary>
    Public Function MailFileName(item As DataRow) As String
        Dim name = Txt(item, "FileName"), ext = Txt(item, "FileExtension").TrimStart("."c)
        If name = "" Then name = If(Txt(item, "Subject") = "", "email", Txt(item, "Subject"))
        If ext <> "" AndAlso Not name.EndsWith("." & ext, StringComparison.OrdinalIgnoreCase) Then name &= "." & ext
        Return name
    End Function

    ''' <summary>A new document of the type whose files are the saved mails, the first one the main file.</summary>
    Public Function RegisterMails(items As IList(Of DataRow), docType As DataRow, userID As Integer) As DataRow
        Dim first = items(0)
        Dim subject = If(Txt(first, "Subject") <> "", Txt(first, "Subject"), Path.GetFileNameWithoutExtension(MailFileName(first)))
        Dim doc = NewDoc(docType, subject, userID)
        For Each item In items
            Dim fileName = MailFileName(item)
            AddFile(Num(doc, "DocID"), fileName, fileName, Convert.FromBase64String(Txt(item, "Bin")), item Is first, userID, Txt(item, "Subject"))
            item("DocID") = doc("DocID")
            ' A mail that came from a registered document is tied to it.
            Dim fromDoc = Find("Docs", "DocID", Txt(item, "FromEmailDocID"))
            If fromDoc IsNot Nothing Then Associate(Num(doc, "DocID"), Num(fromDoc, "DocID"))
        Next
        Return doc
    End Function

End Module
