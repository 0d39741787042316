Imports Outlook = Microsoft.Office.Interop.Outlook

Namespace OutlookActions

    ''' <summary>
    ''' What the add-in does with a mail on the server: reads its user properties, saves the
    ''' selection to the temporary area, attaches a mail to a document and saves its sent status.
    ''' </summary>
    Public Class EmailActions

        ''' <summary>An action a mail carries as a user property of that name.</summary>
        Public Enum EmailAction
            AddSentStatus
        End Enum

        ''' <summary>The user property's value as text, "" when the mail has none.</summary>
        Public Shared Function GetUserProperty(mail As Outlook.MailItem, name As String) As String
            Dim prop As Outlook.UserProperty = If(mail Is Nothing, Nothing, mail.UserProperties.Find(name))
            If prop Is Nothing OrElse prop.Value Is Nothing Then Return ""
            Return CStr(prop.Value)
        End Function

        Public Shared Function Contains(mail As Outlook.MailItem, action As EmailAction) As Boolean
            Return GetUserProperty(mail, action.ToString()) <> ""
        End Function

        ''' <summary>
        ''' Saves the selected mail (or the open one) to the temporary area and returns the ids the
        ''' server gave back; a selection that can't be saved is reported to the user.
        ''' </summary>
        Public Shared Function SaveMessagesToItemArea(hostApplication As Object) As List(Of Integer)
            Dim ids As New List(Of Integer)
            Dim strError As String = ""
            For Each item As OutlookItem In OutlookItem.LoadSelectedFiles(hostApplication, strError)
                Dim id As Integer = Services.SaveOutlookFileToTemporaryArea(item)
                If id > 0 Then ids.Add(id)
            Next
            If strError <> "" Then MsgBox(strError, , "Belrozo")
            Return ids
        End Function

        ''' <summary>Adds the mail to the document, as a new version of fileID when one is given.</summary>
        Public Shared Function AddEmailToDocAsAttachment(mail As Outlook.MailItem, docID As String, fileID As String, isMainFile As Boolean, isMajorVersion As Boolean) As Boolean
            Dim item As OutlookItem = OutlookItem.Load(mail)
            Return Services.SaveAttachment(docID, fileID, item.File, item.Subject, item.FileName, "", If(isMainFile, "1", "0"), If(isMajorVersion, "1", "0")) > 0
        End Function

        ''' <summary>The "sent by e-mail" status of the document, with the recipients and subject.</summary>
        Public Shared Function SaveSentStatus(mail As Outlook.MailItem, docID As String) As Integer
            Return Services.AddSendByEmailStatus(docID, mail.To & " - " & mail.Subject)
        End Function

    End Class

End Namespace
