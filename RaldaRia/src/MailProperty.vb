''' <summary>
''' Name, Outlook user-property type and value of one mail-item property.
''' </summary>
Public Class MailProperty
    Public Property Name() As String
    Public Property Type() As Microsoft.Office.Interop.Outlook.OlUserPropertyType
    Public Property Value() As Object
End Class
