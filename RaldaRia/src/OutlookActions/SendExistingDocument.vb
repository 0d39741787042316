' Two Outlook folder-item listeners that act on one added mail and then remove their connection.
' Each logs in when built, and the caller must set DocId, plus FileID for SendExistingEmail,
' before the item arrives. SendExistingEmail attaches the first added item to the document and
' saves the sent status. SendExistingDocument waits for a mail whose DocID user property matches,
' saves the status, then asks the user before attaching it.
Imports AddinExpress
Imports AddinExpress.MSO
Imports Outlook = Microsoft.Office.Interop.Outlook

Namespace OutlookActions
    Public Class SendExistingEmail
        Inherits ADXOutlookItemsEvents

        Private _DocId As String
        Public Property DocId() As String
            Get
                Return _DocId
            End Get
            Set(ByVal value As String)
                _DocId = value
            End Set
        End Property

        Private _FileID As String
        Public Property FileID() As String
            Get
                Return _FileID
            End Get
            Set(ByVal value As String)
                _FileID = value
            End Set
        End Property

        Public Sub New(outlookModule As ADXAddinModule)
            MyBase.New(outlookModule)
            ' The login result is not checked; the handlers call the service either way.
            GetContext.Login(Nothing, True)
        End Sub

        Public Overrides Sub ItemAdd(ByVal item As System.Object, ByVal sourceFolder As System.Object)
            Try
                ' An item that is not a mail item fails this conversion, and the exception is
                ' logged.
                Dim m As Outlook.MailItem = item
                ' A failed attach still lets the sent status be saved below.
                If Not EmailActions.AddEmailToDocAsAttachment(m, DocId, FileID, True, True) Then
                    MsgBox(GetResource("Error_Email_AttachToDocument"), , "Belrozo")
                End If
                If EmailActions.SaveSentStatus(m, DocId) < 0 Then
                    MsgBox(GetResource("Error_Email_SaveStatus"), , "Belrozo")
                End If
            Catch ex As Exception
                BelroZoFunctions.ErrorLog(ex, "OutlookActions.SendNewDocument.ItemAdd")
            Finally
                ' Removing the connection in Finally means this listener handles one item only,
                ' whatever the outcome.
                RemoveConnection()
            End Try
        End Sub
    End Class

    Public Class SendExistingDocument
        Inherits ADXOutlookItemsEvents

        Private _DocId As String
        Public Property DocId() As String
            Get
                Return _DocId
            End Get
            Set(ByVal value As String)
                _DocId = value
            End Set
        End Property

        Public Sub New(outlookModule As ADXAddinModule)
            MyBase.New(outlookModule)
            GetContext.Login(Nothing, True)
        End Sub

        Public Overrides Sub ItemAdd(ByVal item As System.Object, ByVal sourceFolder As System.Object)
            ' Without a DocId no item can match, so the item is skipped and the listener stays
            ' connected.
            If String.IsNullOrEmpty(DocId) Then
                Return
            End If

            ' This is set only after a match, so Finally disconnects for this document's mail and
            ' not for unrelated items or failed conversions.
            Dim isDocumentMail As Boolean = False
            Try
                Dim m As Outlook.MailItem = item
                ' Check if this is a Belrozo email
                Dim id As String = EmailActions.GetUserProperty(m, "DocID")
                ' An item for another document leaves the subscription in place for this
                ' document's mail.
                If String.IsNullOrEmpty(id) OrElse id <> DocId Then
                    Return
                End If
                isDocumentMail = True

                ' Status entry
                If EmailActions.SaveSentStatus(m, DocId) < 0 Then
                    MsgBox(GetResource("Error_Email_SaveStatus"), , "Belrozo")
                    ' A status failure skips the attach prompt, but because the mail matched, the
                    ' connection is still removed.
                    Return
                End If

                ' Attach email to doc
                Dim dr As MsgBoxResult = MsgBox(GetResource("Msg_Email_UserAddEmail"), MsgBoxStyle.YesNo, "Belrozo")
                If dr = MsgBoxResult.Yes Then
                    ' No FileID is passed here and both flags are False, unlike in
                    ' SendExistingEmail.
                    If Not EmailActions.AddEmailToDocAsAttachment(m, DocId, "", False, False) Then
                        MsgBox(GetResource("Error_Email_AttachToDocument"), , "Belrozo")
                    End If
                End If
            Catch ex As Exception
                BelroZoFunctions.ErrorLog(ex, "OutlookActions.SendExistingDocument.ItemAdd")
            Finally
                If isDocumentMail Then RemoveConnection()
            End Try
        End Sub
    End Class


End Namespace
