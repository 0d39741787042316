' Lets COM callers insert template HTML into one Outlook mail item and then close the template
' form that offered it. Both the mail item and the form are passed to the constructor and can be
' replaced through the properties before SetHTMLBody is called.
Imports System.Runtime.InteropServices
Imports System.Web

<ClassInterface(ClassInterfaceType.AutoDual), ComVisible(True)>
Public Class AddEmailTemplateExternalFunctions

    Private _MailItem As Microsoft.Office.Interop.Outlook.MailItem
    Public Property MailItem() As Microsoft.Office.Interop.Outlook.MailItem
        Get
            Return Me._MailItem
        End Get
        Set(ByVal value As Microsoft.Office.Interop.Outlook.MailItem)
            Me._MailItem = value
        End Set
    End Property


    Private _Form As EmailTemplates
    Public Property Form() As EmailTemplates
        Get
            Return Me._Form
        End Get
        Set(ByVal value As EmailTemplates)
            Me._Form = value
        End Set
    End Property

    Public Sub New(ByVal _form As EmailTemplates, ByVal _mailItem As Microsoft.Office.Interop.Outlook.MailItem)
        Me.MailItem = _mailItem
        Me.Form = _form
    End Sub

    Public Sub SetHTMLBody(htmltext As String)
        If MailItem IsNot Nothing Then
            ' The incoming text is HTML-encoded and is decoded before it goes in front of the
            ' current body, so "&lt;b&gt;Hi&lt;/b&gt;" is inserted as "<b>Hi</b>" ahead of the old
            ' content.
            MailItem.HTMLBody = HttpUtility.HtmlDecode(htmltext) + MailItem.HTMLBody
            ' The form is closed only after an insert; with no mail item nothing changes and the
            ' form stays open.
            If Form IsNot Nothing Then
                Form.Close()
                Form.Dispose()
            End If
        End If
    End Sub

End Class
