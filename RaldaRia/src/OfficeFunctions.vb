' Helpers for Office documents: three tests map a file extension to Word, Excel or PowerPoint, and
' the rest read and write document properties. Each property call reaches the document's
' CustomDocumentProperties or BuiltinDocumentProperties collection through late-bound
' Type.InvokeMember with an en-US culture. Because of that, any Office document object that
' exposes these collections can be passed. SetCustomProperty uses the count and name readers to
' decide between adding a custom property and updating an existing one.
Imports Microsoft.Office.Core
Public Module OfficeFunctions
    ''' <summary>
    ''' This culture is handed to every InvokeMember call here; it is fixed rather than taken from
    ''' the user's settings.
    ''' </summary>
    Const CultureInfoCode As String = "en-US"

    ''' <summary>
    ''' Matches only .doc and .docx, ignoring case, and the leading dot is required. An empty or
    ''' Nothing extension falls through to Return Nothing, which converts to False. The Excel and
    ''' PowerPoint tests below work the same way.
    ''' </summary>
    Public Function IsWordExtension(ByVal [extension] As String) As Boolean
        If [extension] <> "" Then
            If [extension].ToLower = ".doc" OrElse [extension].ToLower = ".docx" Then
                Return True
            Else
                Return False
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Other Excel formats, such as .xlsm or .csv, return False.
    ''' </summary>
    Public Function IsExcelExtension(ByVal [extension] As String) As Boolean
        If [extension] <> "" Then
            If [extension].ToLower = ".xls" OrElse [extension].ToLower = ".xlsx" Then
                Return True
            Else
                Return False
            End If
        End If
        Return Nothing
    End Function

    Public Function IsPowerPointExtension(ByVal [extension] As String) As Boolean
        If [extension] <> "" Then
            If [extension].ToLower = ".ppt" OrElse [extension].ToLower = ".pptx" Then
                Return True
            Else
                Return False
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Reads Count from the custom collection and parses its text form into an Integer.
    ''' </summary>
    Public Function CountingCustomProperties(ByRef doc As Object) As Integer
        Dim CultureInfo As New Globalization.CultureInfo(CultureInfoCode)

        Return Integer.Parse(doc.CustomDocumentProperties.GetType().InvokeMember("Count", Reflection.BindingFlags.GetProperty, Nothing, doc.CustomDocumentProperties, New Object() {}, Nothing, CultureInfo, Nothing).ToString())

    End Function

    ''' <summary>
    ''' SetCustomProperty passes indexes 1 through the count; the property's Name is then read by
    ''' the same late-bound call.
    ''' </summary>
    Public Function GetCustomPropertyName(ByRef Doc As Object, ByVal Index As Integer) As String
        Dim CultureInfo As New Globalization.CultureInfo(CultureInfoCode)
        Dim MyCustomDocumentProperty As Object = Doc.CustomDocumentProperties.GetType().InvokeMember("Item", Reflection.BindingFlags.GetProperty, Nothing, Doc.CustomDocumentProperties, New Object() {Index}, Nothing, CultureInfo, Nothing)

        Return MyCustomDocumentProperty.GetType().InvokeMember("Name", Reflection.BindingFlags.GetProperty, Nothing, MyCustomDocumentProperty, New Object() {}, Nothing, CultureInfo, Nothing).ToString()

    End Function

    Public Function GetCustomPropertyValue(ByRef Doc As Object, ByVal Name As String) As String
        Dim MyCustomDocumentProperty As Object
        Dim MyReturnString As String = ""
        Dim CultureInfo As New Globalization.CultureInfo(CultureInfoCode)

        ' Any exception in the lookup or the read yields the empty string.
        Try
            MyCustomDocumentProperty = Doc.CustomDocumentProperties.GetType().InvokeMember("Item", Reflection.BindingFlags.GetProperty, Nothing, Doc.CustomDocumentProperties, New Object() {Name}, Nothing, CultureInfo, Nothing)

            ' A property whose value comes back as Nothing throws on ToString, and that exception
            ' is caught, so the result is also the empty string.
            If Not MyCustomDocumentProperty Is Nothing Then
                MyReturnString = MyCustomDocumentProperty.GetType().InvokeMember("Value", Reflection.BindingFlags.GetProperty, Nothing, MyCustomDocumentProperty, New Object() {}, Nothing, CultureInfo, Nothing).ToString()
            End If
        Catch ex As Exception
        End Try

        Return MyReturnString

    End Function

    ''' <summary>
    ''' Only Integer maps to a number property. Long, Double, Date and Boolean are all typed as
    ''' string. A custom property is added when no property has that name, else updated. Built-in
    ''' names must already exist, and errors here are not caught.
    ''' </summary>
    Public Sub SetCustomProperty(Doc As Object, Name As String, Value As Object, isPropCustom As Boolean)
        Dim PropType As Long
        Dim objMyProp As Object
        Dim LinkToContent As Boolean = False
        Dim LinkSource As Object = Nothing
        Dim CultureInfo As New Globalization.CultureInfo(CultureInfoCode)

        'Bestimmen des eigenschaftstyps
        Select Case VarType(Value)
            Case VariantType.Integer
                PropType = MsoDocProperties.msoPropertyTypeNumber
            Case VariantType.String
                PropType = MsoDocProperties.msoPropertyTypeString
            Case Else
                PropType = MsoDocProperties.msoPropertyTypeString
        End Select

        If isPropCustom = True Then
            ' Each index from 1 to the count is read and compared by name until one matches. With
            ' no custom properties the range is empty, and the property is added.
            If Not Enumerable.Range(1, CountingCustomProperties(Doc)).Any(Function(i) GetCustomPropertyName(Doc, i) = Name) Then
                ' The arguments follow the Add order: name, link-to-content flag (False), type,
                ' value and link source (Nothing).
                Doc.CustomDocumentProperties.GetType().InvokeMember("Add", Reflection.BindingFlags.InvokeMethod, Nothing, Doc.CustomDocumentProperties, New Object() {Name, LinkToContent, PropType, Value, LinkSource}, Nothing, CultureInfo, Nothing)
            Else
                objMyProp = Doc.CustomDocumentProperties.GetType().InvokeMember("Item", Reflection.BindingFlags.GetProperty, Nothing, Doc.CustomDocumentProperties, New Object() {Name}, Nothing, CultureInfo, Nothing)
                objMyProp.GetType().InvokeMember("Value", Reflection.BindingFlags.SetProperty, Nothing, objMyProp, New Object() {Value}, Nothing, CultureInfo, Nothing)
            End If
        Else
            ' Built-in properties are only updated, never added.
            objMyProp = Doc.BuiltinDocumentProperties.GetType().InvokeMember("Item", Reflection.BindingFlags.GetProperty, Nothing, Doc.BuiltinDocumentProperties, New Object() {Name}, Nothing, CultureInfo, Nothing)
            objMyProp.GetType().InvokeMember("Value", Reflection.BindingFlags.SetProperty, Nothing, objMyProp, New Object() {Value}, Nothing, CultureInfo, Nothing)
        End If
    End Sub
End Module
