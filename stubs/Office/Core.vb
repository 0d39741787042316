' Stand-in for the shared Office library (Microsoft.Office.Core), which comes with Office and cannot
' run here: the document property types and the document properties of a Word, Excel or PowerPoint
' file, read from and written back to the file's Office Open XML parts (docProps/custom.xml for the
' custom properties, docProps/core.xml for the built-in ones). OfficeDocument and OfficeDocuments
' are the file handling that the Word, Excel and PowerPoint stand-ins share (not Office type names).
Namespace Microsoft.Office.Core

    Public Enum MsoDocProperties
        msoPropertyTypeNumber = 1
        msoPropertyTypeBoolean = 2
        msoPropertyTypeDate = 3
        msoPropertyTypeString = 4
        msoPropertyTypeFloat = 5
    End Enum

    Public Class DocumentProperty
        Friend Sub New(name As String)
            Me.Name = name
        End Sub

        Public ReadOnly Property Name As String
        Public Property Type As MsoDocProperties = MsoDocProperties.msoPropertyTypeString
        Public Property Value As Object
        Public ReadOnly Property LinkToContent As Boolean
    End Class

    ''' <summary>
    ''' A document's CustomDocumentProperties or BuiltinDocumentProperties: Count, Item (1-based index
    ''' or name; an unknown name throws) and, for custom ones, Add. Public members only, so that
    ''' Type.InvokeMember reaches them as it reaches Office's own.
    ''' </summary>
    Public Class DocumentProperties
        Implements IEnumerable

        Private ReadOnly _list As New List(Of DocumentProperty)
        Private ReadOnly _custom As Boolean

        Friend Sub New(custom As Boolean)
            _custom = custom
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _list.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(Index As Object) As DocumentProperty
            Get
                If TypeOf Index Is String Then
                    Dim found = Find(CStr(Index))
                    If found Is Nothing Then Throw New ArgumentException("Invalid procedure call or argument: no document property named " & CStr(Index))
                    Return found
                End If
                Return _list(CInt(Index) - 1)
            End Get
        End Property

        ''' <summary>
        ''' Adds a custom property (one of the same name is replaced). Type is an MsoDocProperties
        ''' value, taken from Value when missing. Built-in properties cannot be added.
        ''' </summary>
        Public Function Add(Name As String, LinkToContent As Boolean, Optional Type As Object = Nothing, Optional Value As Object = Nothing, Optional LinkSource As Object = Nothing) As DocumentProperty
            If Not _custom Then Throw New InvalidOperationException("Built-in document properties cannot be added.")
            ' LinkToContent and LinkSource are ignored here, and the property always holds the
            ' Value given, whereas Office links a property added with LinkToContent True to the
            ' document content that LinkSource names.
            Return Put(Name, Value, If(Type Is Nothing, TypeOfValue(Value), CType(CInt(Type), MsoDocProperties)))
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _list.ToArray().GetEnumerator()
        End Function

        Friend Function Find(name As String) As DocumentProperty
            Return _list.FirstOrDefault(Function(p) String.Equals(p.Name, name, StringComparison.OrdinalIgnoreCase))
        End Function

        Friend Function Put(name As String, value As Object, type As MsoDocProperties) As DocumentProperty
            Dim p = Find(name)
            If p Is Nothing Then
                p = New DocumentProperty(name)
                _list.Add(p)
            End If
            p.Type = type
            p.Value = value
            Return p
        End Function

        Private Shared Function TypeOfValue(value As Object) As MsoDocProperties
            If TypeOf value Is Integer OrElse TypeOf value Is Short OrElse TypeOf value Is Long OrElse TypeOf value Is Byte Then Return MsoDocProperties.msoPropertyTypeNumber
            If TypeOf value Is Double OrElse TypeOf value Is Single OrElse TypeOf value Is Decimal Then Return MsoDocProperties.msoPropertyTypeFloat
            If TypeOf value Is Boolean Then Return MsoDocProperties.msoPropertyTypeBoolean
            If TypeOf value Is Date Then Return MsoDocProperties.msoPropertyTypeDate
            Return MsoDocProperties.msoPropertyTypeString
        End Function
    End Class

    ''' <summary>
    ''' A document opened from a file: its properties are read when it opens, and Save / SaveAs write
    ''' the file as it was opened with the properties put into it (docProps/custom.xml and its
    ''' content-type and relationship entries are created when missing). A file that is not an Office
    ''' Open XML zip keeps its properties in memory only. Close does not save unless SaveChanges is True.
    ''' </summary>
    Public MustInherit Class OfficeDocument
        Private Shared ReadOnly CustomNs As XNamespace = "http://schemas.openxmlformats.org/officeDocument/2006/custom-properties"
        Private Shared ReadOnly VtNs As XNamespace = "http://schemas.openxmlformats.org/officeDocument/2006/docPropsVTypes"
        Private Shared ReadOnly CpNs As XNamespace = "http://schemas.openxmlformats.org/package/2006/metadata/core-properties"
        Private Shared ReadOnly DcNs As XNamespace = "http://purl.org/dc/elements/1.1/"
        ''' <summary>
        ''' Only these seven built-in properties exist here, and only they are read from and written
        ''' to core.xml. Office's BuiltinDocumentProperties holds many more, such as Revision Number
        ''' or Last Save Time, so asking here for any other built-in name throws.
        ''' </summary>
        Private Shared ReadOnly BuiltinNames As String() = {"Title", "Subject", "Author", "Keywords", "Comments", "Category", "Last Author"}
        Private Shared ReadOnly BuiltinElements As XName() = {DcNs + "title", DcNs + "subject", DcNs + "creator", CpNs + "keywords", DcNs + "description", CpNs + "category", CpNs + "lastModifiedBy"}

        Private _bytes As Byte()
        Friend Closing As Action(Of OfficeDocument)

        Public ReadOnly Property CustomDocumentProperties As New DocumentProperties(True)
        Public ReadOnly Property BuiltinDocumentProperties As New DocumentProperties(False)
        Public ReadOnly Property FullName As String
        Public Property Saved As Boolean = True

        Public ReadOnly Property Name As String
            Get
                Return FullName.Substring(FullName.LastIndexOfAny({"/"c, "\"c}) + 1)
            End Get
        End Property

        Public ReadOnly Property Path As String
            Get
                Return FullName.Substring(0, Math.Max(0, FullName.LastIndexOfAny({"/"c, "\"c})))
            End Get
        End Property

        Public Sub Save()
            Write(FullName)
        End Sub

        ''' <summary>Writes the document to FileName, which becomes its FullName.</summary>
        Public Sub SaveAs(Optional FileName As Object = Nothing)
            Dim target = If(FileName Is Nothing, FullName, CStr(FileName))
            Write(target)
            _FullName = target
        End Sub

        Public Sub Close(Optional SaveChanges As Object = Nothing)
            ' With SaveChanges left out, the document closes unsaved here, whereas Word and Excel
            ' ask the user whether to save the changes.
            If SaveChanges IsNot Nothing AndAlso CBool(SaveChanges) Then Save()
            If Closing IsNot Nothing Then Closing(Me)
        End Sub

        Friend Sub Load(fileName As String)
            _bytes = File.ReadAllBytes(fileName)
            _FullName = fileName
            For Each n In BuiltinNames
                BuiltinDocumentProperties.Put(n, "", MsoDocProperties.msoPropertyTypeString)
            Next
            ' A file that is not an Office Open XML zip, such as a binary .doc or .xls, gets only
            ' the empty built-in properties and no custom ones here, while Office reads both kinds
            ' of property from such files.
            If Not IsZip(_bytes) Then Return
            Using zip As New ZipArchive(New MemoryStream(_bytes), ZipArchiveMode.Read)
                Dim core = ReadPart(zip, "docProps/core.xml")
                If core IsNot Nothing Then
                    For i = 0 To BuiltinNames.Length - 1
                        Dim el = core.Root.Element(BuiltinElements(i))
                        If el IsNot Nothing Then BuiltinDocumentProperties.Put(BuiltinNames(i), el.Value, MsoDocProperties.msoPropertyTypeString)
                    Next
                End If
                Dim custom = ReadPart(zip, "docProps/custom.xml")
                If custom IsNot Nothing Then
                    For Each p In custom.Root.Elements(CustomNs + "property")
                        Dim v = p.Elements().FirstOrDefault()
                        If v IsNot Nothing Then ReadValue(p.Attribute("name")?.Value, v)
                    Next
                End If
            End Using
        End Sub

        Private Sub ReadValue(name As String, v As XElement)
            Dim props = CustomDocumentProperties
            Dim n As Long, d As Double, t As Date
            Select Case v.Name.LocalName
                Case "i1", "i2", "i4", "i8", "int", "ui1", "ui2", "ui4", "ui8", "uint"
                    If Long.TryParse(v.Value, NumberStyles.Integer, CultureInfo.InvariantCulture, n) Then
                        props.Put(name, If(n >= Integer.MinValue AndAlso n <= Integer.MaxValue, CObj(CInt(n)), CObj(n)), MsoDocProperties.msoPropertyTypeNumber)
                        Return
                    End If
                Case "r4", "r8", "decimal"
                    If Double.TryParse(v.Value, NumberStyles.Float, CultureInfo.InvariantCulture, d) Then
                        props.Put(name, d, MsoDocProperties.msoPropertyTypeFloat)
                        Return
                    End If
                Case "bool"
                    props.Put(name, v.Value.Trim() = "true" OrElse v.Value.Trim() = "1", MsoDocProperties.msoPropertyTypeBoolean)
                    Return
                Case "filetime", "date"
                    If Date.TryParse(v.Value, CultureInfo.InvariantCulture, DateTimeStyles.RoundtripKind, t) Then
                        props.Put(name, t.ToLocalTime(), MsoDocProperties.msoPropertyTypeDate)
                        Return
                    End If
            End Select
            props.Put(name, v.Value, MsoDocProperties.msoPropertyTypeString)
        End Sub

        Private Sub Write(target As String)
            Dim bytes = _bytes
            If IsZip(bytes) Then
                Using ms As New MemoryStream()
                    ms.Write(bytes, 0, bytes.Length)
                    Using zip As New ZipArchive(ms, ZipArchiveMode.Update, True)
                        WriteCore(zip)
                        WriteCustom(zip)
                    End Using
                    bytes = ms.ToArray()
                End Using
            End If
            File.WriteAllBytes(target, bytes)
            _bytes = bytes
            Saved = True
        End Sub

        Private Sub WriteCustom(zip As ZipArchive)
            If CustomDocumentProperties.Count = 0 AndAlso zip.GetEntry("docProps/custom.xml") Is Nothing Then Return
            Dim root As New XElement(CustomNs + "Properties", New XAttribute(XNamespace.Xmlns + "vt", VtNs.NamespaceName))
            Dim pid = 2
            For Each p As DocumentProperty In CustomDocumentProperties
                root.Add(New XElement(CustomNs + "property", New XAttribute("fmtid", "{D5CDD505-2E9C-101B-9397-08002B2CF9AE}"),
                                      New XAttribute("pid", pid), New XAttribute("name", p.Name), ValueElement(p)))
                pid += 1
            Next
            WritePart(zip, "docProps/custom.xml", New XDocument(root), "application/vnd.openxmlformats-officedocument.custom-properties+xml",
                      "http://schemas.openxmlformats.org/officeDocument/2006/relationships/custom-properties")
        End Sub

        Private Sub WriteCore(zip As ZipArchive)
            Dim values = BuiltinNames.Select(Function(n) AsText(BuiltinDocumentProperties(n).Value)).ToArray()
            Dim core = ReadPart(zip, "docProps/core.xml")
            If core Is Nothing Then
                If values.All(Function(v) v = "") Then Return
                core = New XDocument(New XElement(CpNs + "coreProperties", New XAttribute(XNamespace.Xmlns + "cp", CpNs.NamespaceName), New XAttribute(XNamespace.Xmlns + "dc", DcNs.NamespaceName)))
            End If
            For i = 0 To BuiltinNames.Length - 1
                Dim el = core.Root.Element(BuiltinElements(i))
                If el IsNot Nothing Then
                    el.Value = values(i)
                ElseIf values(i) <> "" Then
                    core.Root.Add(New XElement(BuiltinElements(i), values(i)))
                End If
            Next
            WritePart(zip, "docProps/core.xml", core, "application/vnd.openxmlformats-package.core-properties+xml",
                      "http://schemas.openxmlformats.org/package/2006/relationships/metadata/core-properties")
        End Sub

        ''' <summary>The part, its content-type override and its package relationship.</summary>
        Private Shared Sub WritePart(zip As ZipArchive, partName As String, xml As XDocument, contentType As String, relationType As String)
            WriteEntry(zip, partName, xml)
            Dim ctNs As XNamespace = "http://schemas.openxmlformats.org/package/2006/content-types"
            Dim types = ReadPart(zip, "[Content_Types].xml")
            If types IsNot Nothing AndAlso Not types.Root.Elements(ctNs + "Override").Any(Function(e) e.Attribute("PartName")?.Value = "/" & partName) Then
                types.Root.Add(New XElement(ctNs + "Override", New XAttribute("PartName", "/" & partName), New XAttribute("ContentType", contentType)))
                WriteEntry(zip, "[Content_Types].xml", types)
            End If
            Dim relNs As XNamespace = "http://schemas.openxmlformats.org/package/2006/relationships"
            Dim rels = ReadPart(zip, "_rels/.rels")
            If rels IsNot Nothing AndAlso Not rels.Root.Elements(relNs + "Relationship").Any(Function(e) If(e.Attribute("Target")?.Value, "").TrimStart("/"c) = partName) Then
                rels.Root.Add(New XElement(relNs + "Relationship", New XAttribute("Id", "rId" & Guid.NewGuid().ToString("N").Substring(0, 8)),
                                           New XAttribute("Type", relationType), New XAttribute("Target", partName)))
                WriteEntry(zip, "_rels/.rels", rels)
            End If
        End Sub

        Private Shared Function ReadPart(zip As ZipArchive, name As String) As XDocument
            Dim entry = zip.GetEntry(name)
            If entry Is Nothing Then Return Nothing
            Using s = entry.Open()
                Return XDocument.Load(s)
            End Using
        End Function

        ''' <summary>Overwrites the entry in place (keeping the zip's order), or adds it.</summary>
        Private Shared Sub WriteEntry(zip As ZipArchive, name As String, xml As XDocument)
            Dim entry = If(zip.GetEntry(name), zip.CreateEntry(name))
            Using s = entry.Open()
                s.SetLength(0)
                xml.Save(s)
            End Using
        End Sub

        ''' <summary>The vt: element of a custom property; a value that does not fit its type is text.</summary>
        Private Shared Function ValueElement(p As DocumentProperty) As XElement
            Try
                Select Case p.Type
                    Case MsoDocProperties.msoPropertyTypeNumber : Return New XElement(VtNs + "i4", CInt(p.Value).ToString(CultureInfo.InvariantCulture))
                    Case MsoDocProperties.msoPropertyTypeFloat : Return New XElement(VtNs + "r8", CDbl(p.Value).ToString("R", CultureInfo.InvariantCulture))
                    Case MsoDocProperties.msoPropertyTypeBoolean : Return New XElement(VtNs + "bool", If(CBool(p.Value), "true", "false"))
                    Case MsoDocProperties.msoPropertyTypeDate : Return New XElement(VtNs + "filetime", CDate(p.Value).ToUniversalTime().ToString("yyyy-MM-ddTHH:mm:ssZ", CultureInfo.InvariantCulture))
                End Select
            Catch ex As Exception
            End Try
            Return New XElement(VtNs + "lpwstr", AsText(p.Value))
        End Function

        Private Shared Function AsText(value As Object) As String
            Return If(value Is Nothing, "", Convert.ToString(value, CultureInfo.InvariantCulture))
        End Function

        Private Shared Function IsZip(bytes As Byte()) As Boolean
            Return bytes IsNot Nothing AndAlso bytes.Length > 4 AndAlso bytes(0) = &H50 AndAlso bytes(1) = &H4B
        End Function
    End Class

    ''' <summary>
    ''' The open documents of one application, the last opened being the active one. Open makes the
    ''' document from the file (or brings forward the one already open from it); Close takes it out.
    ''' </summary>
    Public Class OfficeDocuments(Of T As {OfficeDocument, New})
        Implements IEnumerable

        Private ReadOnly _list As New List(Of T)

        Public ReadOnly Property Count As Integer
            Get
                Return _list.Count
            End Get
        End Property

        ''' <summary>By 1-based index or by name.</summary>
        Default Public ReadOnly Property Item(Index As Object) As T
            Get
                ' An unknown name gives Nothing here, whereas Word's Documents and Excel's
                ' Workbooks raise an error for a name that is not open.
                If TypeOf Index Is String Then Return _list.FirstOrDefault(Function(d) String.Equals(d.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                Return _list(CInt(Index) - 1)
            End Get
        End Property

        Public Function Open(FileName As Object) As T
            Dim full = CStr(FileName)
            If Not System.IO.Path.IsPathRooted(full) Then full = System.IO.Path.Combine(Environment.CurrentDirectory, full)
            Dim doc = _list.FirstOrDefault(Function(d) d.FullName = full)
            If doc Is Nothing Then
                doc = New T()
                doc.Load(full)
                doc.Closing = Sub(d) _list.Remove(DirectCast(d, T))
            Else
                _list.Remove(doc)
            End If
            _list.Add(doc)
            Return doc
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _list.ToArray().GetEnumerator()
        End Function

        Friend ReadOnly Property Active As T
            Get
                Return If(_list.Count = 0, Nothing, _list(_list.Count - 1))
            End Get
        End Property
    End Class

End Namespace
