Imports AddinExpress.MSO
Imports Outlook = Microsoft.Office.Interop.Outlook

Namespace OutlookActions

    ''' <summary>
    ''' Watches the sent folder for the copy of a mail registered through the inspector pane: the
    ''' copy becomes the document's main file and the document gets the sent status. It disconnects
    ''' after the first item.
    ''' </summary>
    Public Class SendNewDocument
        Inherits ADXOutlookItemsEvents

        Public Property DocId As String

        Public Sub New(outlookModule As ADXAddinModule)
            MyBase.New(outlookModule)
            GetContext.Login(Nothing, True)
        End Sub

        Public Overrides Sub ItemAdd(ByVal item As System.Object, ByVal sourceFolder As System.Object)
            Try
                Dim m As Outlook.MailItem = item
                If Not EmailActions.AddEmailToDocAsAttachment(m, DocId, "", True, True) Then
                    MsgBox(GetResource("Error_Email_AttachToDocument"), , "Belrozo")
                End If
                If EmailActions.SaveSentStatus(m, DocId) < 0 Then
                    MsgBox(GetResource("Error_Email_SaveStatus"), , "Belrozo")
                End If
            Catch ex As Exception
                BelroZoFunctions.ErrorLog(ex, "OutlookActions.SendNewDocument.ItemAdd")
            Finally
                RemoveConnection()
            End Try
        End Sub
    End Class

End Namespace
