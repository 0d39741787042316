Imports AddinExpress.MSO
Imports Outlook = Microsoft.Office.Interop.Outlook

Namespace OutlookActions

    ''' <summary>
    ''' Events of the one selected mail: a reply, reply-all or forward of a registered mail gets the
    ''' original's document id, entry id and store id, which ItemSend reads to create the reply
    ''' document.
    ''' </summary>
    Public Class OriginalEmailEvents
        Inherits ADXOutlookItemEvents

        Public Sub New(outlookModule As ADXAddinModule)
            MyBase.New(outlookModule)
        End Sub

        Public Overrides Sub ProcessReply(response As Object, e As ADXCancelEventArgs)
            MarkResponse(response)
        End Sub

        Public Overrides Sub ProcessReplyAll(response As Object, e As ADXCancelEventArgs)
            MarkResponse(response)
        End Sub

        Public Overrides Sub ProcessForward(forward As Object, e As ADXCancelEventArgs)
            MarkResponse(forward)
        End Sub

        Private Sub MarkResponse(response As Object)
            Dim original As Outlook.MailItem = TryCast(ItemObj, Outlook.MailItem)
            Dim answer As Outlook.MailItem = TryCast(response, Outlook.MailItem)
            If original Is Nothing OrElse answer Is Nothing Then Return

            Dim entryID As String = "", storeID As String = ""
            Dim docID As String = AutoRegister.GetEmailDocID(original, entryID, storeID)
            If String.IsNullOrEmpty(docID) Then Return

            answer.UserProperties.Add(AddinModule.BelrozoOriginalEmailDocID, Outlook.OlUserPropertyType.olText).Value = docID
            answer.UserProperties.Add(AddinModule.BelrozoOriginalEmailEntryID, Outlook.OlUserPropertyType.olText).Value = entryID
            answer.UserProperties.Add(AddinModule.BelrozoOriginalEmailStoreID, Outlook.OlUserPropertyType.olText).Value = storeID
        End Sub
    End Class

End Namespace
