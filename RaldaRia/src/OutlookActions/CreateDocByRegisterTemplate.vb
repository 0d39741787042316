Imports AddinExpress.MSO
Imports Outlook = Microsoft.Office.Interop.Outlook

Namespace OutlookActions

    ''' <summary>
    ''' Watches a folder configured on the server: each mail that arrives is kept, and the timer
    ''' takes them in turn, saves the mail to the temporary area and opens the registration page for
    ''' that folder and mail, which marks it through NewDocTemplateExternalFunctions.MarkSavedID.
    ''' </summary>
    Public Class CreateDocByRegisterTemplate
        Inherits ADXOutlookItemsEvents

        Private ReadOnly HostApplication As Object
        ''' <summary>
        ''' ItemAdd only enqueues mails, and each timer tick takes at most one, so three mails
        ''' arriving together are handled over about three seconds.
        ''' </summary>
        Private ReadOnly Arrived As New Queue(Of Outlook.MailItem)
        Private WithEvents RegisterTimer As New System.Windows.Forms.Timer With {.Interval = 1000}

        Public Sub New(outlookModule As ADXAddinModule, hostApplication As Object)
            MyBase.New(outlookModule)
            Me.HostApplication = hostApplication
        End Sub

        ''' <summary>
        ''' Until this is called, arriving mails only pile up in the queue.
        ''' </summary>
        Public Sub StartTimer()
            RegisterTimer.Start()
        End Sub

        Public Overrides Sub ItemAdd(ByVal item As System.Object, ByVal sourceFolder As System.Object)
            If TypeOf item Is Outlook.MailItem Then Arrived.Enqueue(item)
        End Sub

        Private Sub RegisterTimer_Tick(sender As Object, e As EventArgs) Handles RegisterTimer.Tick
            ' Stopping only prevents later ticks; this tick still goes on to handle one queued
            ' mail.
            If Not IsConnected Then RegisterTimer.Stop()
            If Arrived.Count = 0 Then Return

            Dim mail As Outlook.MailItem = Arrived.Dequeue()
            Try
                Dim itemID As Integer = Services.SaveOutlookFileToTemporaryArea(OutlookItem.Load(mail))
                ' The save call returns -1 on failure, and since the mail is already dequeued it
                ' is not retried.
                If itemID <= 0 Then Return

                ' The folder the mail sits in supplies the store id, entry id and path passed to
                ' the page.
                Dim folder As Outlook.MAPIFolder = mail.Parent
                Dim form As New NewDocTemplate With {.HostApplication = HostApplication}
                ' Only the folder path is escaped, and the WebView2 flag is "1" or "0" from the
                ' registry.
                form.URL = GetBelrozoUrl() & "/App_Folder/Docs/FileScanner.aspx?userid=" & Helpers.UrlToken.GetEncryptUserID(GetContext.UserID) & "&lang=" & GetContext.LanguageKey &
                    "&WebView2=" & If(GetSupportsWebView2(), "1", "0") & "&OutlookFolder=1&OutlookStoreID=" & folder.StoreID & "&OutlookFolderID=" & folder.EntryID &
                    "&OutlookFolderPath=" & Uri.EscapeDataString(folder.FolderPath) & "&assocFileID=" & itemID
                form.Show()
            Catch ex As Exception
                ' A failing mail is logged and dropped, and the timer keeps running.
                BelroZoFunctions.ErrorLog(ex, "OutlookActions.CreateDocByRegisterTemplate.Tick")
            End Try
        End Sub
    End Class

End Namespace
