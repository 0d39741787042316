Imports Microsoft.Office.Interop
Imports System.Drawing.Printing
Imports System.Web.Script.Serialization
Imports System.Runtime.InteropServices

''' <summary>
''' Holds one mail's data. The MailItem field keeps a live reference to the source Outlook object
''' alongside the copied values.
''' </summary>
Public Class OutlookItem
    Private _FileName As String
    Private _FileExtension As String
    ''' <summary>
    ''' Raw bytes of the .msg file that SaveItem wrote and read back.
    ''' </summary>
    Private _File As Byte()
    Private _Subject As String
    ''' <summary>
    ''' Stored as text in dd-MM-yyyy HH:mm:ss form, not as a DateTime.
    ''' </summary>
    Private _SentDate As String
    Private _FromName As String
    Private _FromAddress As String
    ''' <summary>
    ''' ToName and ToAddress are pipe-separated lists, each built separately from the recipient
    ''' collection.
    ''' </summary>
    Private _ToName As String
    Private _ToAddress As String
    ''' <summary>
    ''' Value of the mail's "BelrozoDocID" user property, read in SaveItem.
    ''' </summary>
    Private _FromEmailDocID As String
    Private _EmailID As String
    ''' <summary>
    ''' Store and folder IDs are taken from the mail's parent folder; both stay Nothing when there
    ''' is no parent.
    ''' </summary>
    Private _EmailStoreID As String
    Private _EmailFolderID As String
    Private _MailItem As Outlook.MailItem

    Public Property FileName As String
        Get
            Return _FileName
        End Get
        Set(ByVal value As String)
            _FileName = value
        End Set
    End Property

    Public Property FileExtension As String
        Get
            Return _FileExtension
        End Get
        Set(ByVal value As String)
            _FileExtension = value
        End Set
    End Property

    Public Property File As Byte()
        Get
            Return _File
        End Get
        Set(ByVal value As Byte())
            _File = value
        End Set
    End Property

    Public Property Subject As String
        Get
            Return _Subject
        End Get
        Set(ByVal value As String)
            _Subject = value
        End Set
    End Property

    Public Property SentDate As String
        Get
            Return _SentDate
        End Get
        Set(ByVal value As String)
            _SentDate = value
        End Set
    End Property

    Public Property FromName As String
        Get
            Return _FromName
        End Get
        Set(ByVal value As String)
            _FromName = value
        End Set
    End Property

    Public Property FromAddress As String
        Get
            Return _FromAddress
        End Get
        Set(ByVal value As String)
            _FromAddress = value
        End Set
    End Property

    Public Property ToName As String
        Get
            Return _ToName
        End Get
        Set(ByVal value As String)
            _ToName = value
        End Set
    End Property

    Public Property ToAddress As String
        Get
            Return _ToAddress
        End Get
        Set(ByVal value As String)
            _ToAddress = value
        End Set
    End Property

    Public Property FromEmailDocID As String
        Get
            Return _FromEmailDocID
        End Get
        Set(ByVal value As String)
            _FromEmailDocID = value
        End Set
    End Property

    Public Property EmailID As String
        Get
            Return _EmailID
        End Get
        Set(ByVal value As String)
            _EmailID = value
        End Set
    End Property

    Public Property EmailStoreID As String
        Get
            Return _EmailStoreID
        End Get
        Set(ByVal value As String)
            _EmailStoreID = value
        End Set
    End Property

    Public Property EmailFolderID As String
        Get
            Return _EmailFolderID
        End Get
        Set(ByVal value As String)
            _EmailFolderID = value
        End Set
    End Property

    Public Property MailItem As Outlook.MailItem
        Get
            Return _MailItem
        End Get
        Set(ByVal value As Outlook.MailItem)
            _MailItem = value
        End Set
    End Property

    ''' <summary>
    ''' Load the items selected by the user on Outlook
    ''' </summary>
    ''' <param name="app">Outlook.Application</param>
    ''' <param name="strError">out variable with the error message (show to the user)</param>
    ''' <returns>List with the selected items</returns>
    Public Shared Function LoadSelectedFiles(app As Outlook.Application, ByRef strError As String) As List(Of OutlookItem)
        ' Reused for each mail; only non-Nothing results are added to the list.
        Dim outlookItem As OutlookItem = Nothing
        Dim outlookItemList As New List(Of OutlookItem)

        Try
            Dim selected As Object = Nothing

            ' TypeName of the COM window gives its interface name. "Inspector" means a single item
            ' opened in its own window. Any other window type is read as an explorer selection.
            Select Case TypeName(app.ActiveWindow)
                Case "Inspector"
                    selected = app.ActiveInspector.CurrentItem
                    Dim mailItem As Outlook.MailItem = TryCast(selected, Outlook.MailItem)

                    ' The Portuguese message is meant to be shown to the user, and the empty list
                    ' is returned so nothing is processed.
                    If mailItem Is Nothing Then
                        strError = "O(s) item(s) selecionado(s) deve(m) ser do tipo email."

                        Return outlookItemList
                    End If

                    outlookItem = SaveItem(mailItem)

                    ' SaveItem returns Nothing when filling the fields fails. That item is then
                    ' dropped without setting strError.
                    If outlookItem IsNot Nothing Then outlookItemList.Add(outlookItem)
                Case Else
                    selected = app.ActiveExplorer.Selection

                    ' The first pass only checks types, so one non-mail item in a mixed selection
                    ' rejects the whole selection before any temporary file is written.
                    For Each selectedItem As Object In selected
                        If Not (TypeOf selectedItem Is Outlook.MailItem) Then
                            strError = "O(s) item(s) selecionado(s) deve(m) ser do tipo email."

                            Return outlookItemList
                        End If
                    Next

                    ' This loop relies on the first pass having confirmed that every selected item
                    ' is a MailItem.
                    For Each selectedMail As Outlook.MailItem In selected
                        outlookItem = SaveItem(selectedMail)

                        ' The returned list can be shorter than the selection, because failed
                        ' items are skipped silently.
                        If outlookItem IsNot Nothing Then outlookItemList.Add(outlookItem)
                    Next
            End Select
        Catch ex As Exception
            ' Any exception here, including SaveAs failures from SaveItem, ends the processing.
            ' Items already added stay in the returned list, and strError receives the exception
            ' message.
            BelroZoFunctions.ErrorLog(ex, "Form NewDocExplorer - LoadSelectedFiles")
            strError = ex.Message
        End Try

        ' strError is left untouched on success, so the caller has to start it empty to detect
        ' errors.
        Return outlookItemList
    End Function

    ''' <summary>
    ''' Transforms a MailItem into an OutlookItem
    ''' </summary>
    ''' <param name="mailItem">Outlook.MailItem</param>
    ''' <returns>OutlookItem type</returns>
    Private Shared Function SaveItem(mailItem As Outlook.MailItem) As OutlookItem
        Dim outlookItem As OutlookItem = Nothing
        Dim tempStorePathFile As String
        Dim mailFolder As Outlook.MAPIFolder = Nothing

        ' Unsaved mails have no EntryID. The fallback is a 16-digit stamp of day, month, year,
        ' hours, minutes, seconds and hundredths, so two mails saved within the same hundredth of
        ' a second would share one temporary file name.
        Dim mailItemID As String = mailItem.EntryID

        If String.IsNullOrEmpty(mailItemID) Then
            mailItemID = DateTime.Now.ToString("ddMMyyyyHHmmssff")
        End If

        ' The file goes directly into the user's temp folder, named after the ID with a .msg
        ' extension.
        tempStorePathFile = System.IO.Path.GetTempPath() & mailItemID & ".msg"

        ' This runs before the Try block, so a save failure is not caught here and reaches the
        ' caller, and the Finally cleanup does not run.
        mailItem.SaveAs(tempStorePathFile, Outlook.OlSaveAsType.olMSG)

        mailFolder = mailItem.Parent

        Try
            outlookItem = New OutlookItem()

            With outlookItem
                .FromName = mailItem.SenderName
                .FromAddress = GetFromEmailAddress(mailItem)
                ' The constant date is the value Outlook reports when a mail has no sent time (for
                ' example, a draft). In that case the current time is recorded instead.
                .SentDate = If(IsDate(mailItem.SentOn) AndAlso mailItem.SentOn = New DateTime(4501, 1, 1), DateTime.Now.ToString("dd-MM-yyyy HH:mm:ss"), mailItem.SentOn.ToString("dd-MM-yyyy HH:mm:ss"))
                .ToName = GetToEmailName(mailItem)
                .ToAddress = GetToEmailAddress(mailItem)
                ' The real subject is kept only when it is non-empty and differs from the EntryID
                ' text. Otherwise the localized no-subject label is used, for example when the
                ' subject equals the EntryID string.
                .Subject = If(Not mailItem.Subject = "" AndAlso (mailItem.EntryID Is Nothing OrElse (mailItem.EntryID IsNot Nothing AndAlso Not mailItem.Subject = mailItem.EntryID.ToString())), mailItem.Subject, Common.GetResource("Label_No_Subject_Email"))

                ' The file is read here, inside the Try block, because the Finally block deletes
                ' it whatever happens.
                .File = System.IO.File.ReadAllBytes(tempStorePathFile)

                ' The file name follows the same subject test. A usable subject becomes a .msg
                ' name through ParseEmailSubjectToFileName; otherwise the name is the no-subject
                ' label plus ".msg".
                If Not mailItem.Subject = "" Then
                    If mailItem.EntryID Is Nothing OrElse (mailItem.EntryID IsNot Nothing AndAlso Not .Subject = mailItem.EntryID.ToString()) Then
                        .FileName = (If(Not .Subject = "", BelroZoFunctions.ParseEmailSubjectToFileName(.Subject, "msg"), mailItem.EntryID)).ToString()
                    Else
                        .FileName = Common.GetResource("Label_No_Subject_Email") & ".msg"
                    End If
                Else
                    .FileName = Common.GetResource("Label_No_Subject_Email") & ".msg"
                End If

                '-- email data
                .MailItem = mailItem
                ' Reads back a custom property stored on the mail under the name "BelrozoDocID".
                .FromEmailDocID = OutlookActions.EmailActions.GetUserProperty(mailItem, "BelrozoDocID")
                .EmailID = mailItem.EntryID
                If mailFolder IsNot Nothing Then
                    .EmailStoreID = mailFolder.StoreID
                    .EmailFolderID = mailFolder.EntryID
                End If
            End With

        Catch ex As Exception
            ' A failure after the object was created is logged and no item is returned.
            BelroZoFunctions.ErrorLog(ex, "Form NewDocExplorer - SaveItem")
            outlookItem = Nothing
        Finally
            Try
                ' Cleanup runs on both success and failure. A failed deletion is only logged, so
                ' it never discards an item that was already built.
                If My.Computer.FileSystem.FileExists(tempStorePathFile) Then
                    My.Computer.FileSystem.DeleteFile(tempStorePathFile)
                End If
            Catch ex As Exception
                BelroZoFunctions.ErrorLog(ex, "Form NewDocExplorer - SaveItem - Delete temp file: " & tempStorePathFile)
            End Try
        End Try

        Return outlookItem
    End Function

    ''' <summary>
    ''' Get the email from address
    ''' </summary>
    ''' <param name="mailItem">Outlook.MailItem value</param>
    ''' <returns>string with the email</returns>
    Private Shared Function GetFromEmailAddress(mailItem As Outlook.MailItem) As String
        Dim email As String = ""

        Try
            If mailItem IsNot Nothing Then
                ' "EX" marks an Exchange sender, whose SenderEmailAddress is not an SMTP address.
                ' The primary SMTP address is taken from the Exchange user instead, and the result
                ' stays empty if that cannot be resolved.
                If mailItem.SenderEmailType = "EX" Then
                    Dim addressEntry As Outlook.AddressEntry

                    ' Reading Sender can throw, so that failure is treated as having no address
                    ' entry.
                    Try
                        addressEntry = mailItem.Sender
                    Catch
                        addressEntry = Nothing
                    End Try

                    If (addressEntry IsNot Nothing) AndAlso (addressEntry.GetExchangeUser() IsNot Nothing) AndAlso Not String.IsNullOrEmpty(addressEntry.GetExchangeUser().PrimarySmtpAddress) Then
                        email = addressEntry.GetExchangeUser().PrimarySmtpAddress
                    End If
                Else
                    ' Any sender type other than "EX" uses SenderEmailAddress as given.
                    email = mailItem.SenderEmailAddress
                End If
            End If
        Catch ex As Exception
            BelroZoFunctions.ErrorLog(ex, "Form NewDocExplorer - GetFromEmailAddress. Erro a carregar o FromAddress.")
        End Try

        ' Normalised so callers always get a string, even when SenderEmailAddress returned
        ' Nothing.
        If email Is Nothing Then
            email = String.Empty
        End If

        Return email
    End Function

    ''' <summary>
    ''' Get the email address in the email recipients list
    ''' </summary>
    ''' <param name="mailItem">Outlook.MailItem value</param>
    ''' <returns>string with addresses separated by "|"</returns>
    Private Shared Function GetToEmailAddress(mailItem As Outlook.MailItem) As String
        Dim email As String = ""

        Try
            If mailItem.Recipients IsNot Nothing AndAlso mailItem.Recipients.Count > 0 Then

                ' Outlook collections are 1-based, so the loop runs from 1 to Count.
                For index As Integer = 1 To mailItem.Recipients.Count
                    If mailItem.Recipients(index) IsNot Nothing Then
                        Dim addressEntry As Outlook.AddressEntry = mailItem.Recipients(index).AddressEntry

                        ' A separator is added only when earlier text exists, so empty entries
                        ' break the positions. For addresses "", "b@x" the result is "b@x". For
                        ' "a@x", "", "c@x" it is "a@x||c@x".
                        If Not String.IsNullOrEmpty(email) Then email += "|"

                        ' An Exchange recipient with a primary SMTP address is written as that
                        ' address. Any other recipient falls back to the raw Recipient.Address.
                        If (addressEntry IsNot Nothing) AndAlso (addressEntry.GetExchangeUser() IsNot Nothing) AndAlso Not String.IsNullOrEmpty(addressEntry.GetExchangeUser().PrimarySmtpAddress) Then
                            email += addressEntry.GetExchangeUser().PrimarySmtpAddress
                        Else
                            email += If(mailItem.Recipients.Count > index - 1 AndAlso mailItem.Recipients(index) IsNot Nothing, mailItem.Recipients(index).Address, "")
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            BelroZoFunctions.ErrorLog(ex, "Form NewDocExplorer - GetToEmailAddress. Erro a carregar o ToAddress.")
        End Try

        If email Is Nothing Then
            email = String.Empty
        End If

        Return email
    End Function

    ''' <summary>
    ''' Get the email address name in the email recipients list
    ''' </summary>
    ''' <param name="mailItem">Outlook.MailItem value</param>
    ''' <returns>string</returns>
    Private Shared Function GetToEmailName(mailItem As Outlook.MailItem) As String
        Dim email As String = ""

        Try
            If mailItem.Recipients IsNot Nothing AndAlso mailItem.Recipients.Count > 0 Then

                For index As Integer = 1 To mailItem.Recipients.Count
                    If mailItem.Recipients(index) IsNot Nothing Then
                        ' Names use the same separator rule as addresses. Because the two lists
                        ' are built independently, an empty value in only one of them can shift
                        ' the entries so that positions no longer pair up.
                        If Not String.IsNullOrEmpty(email) Then email += "|"

                        email += If(mailItem.Recipients.Count > index - 1 AndAlso mailItem.Recipients(index) IsNot Nothing, mailItem.Recipients(index).Name, "")
                    End If
                Next
            End If
        Catch ex As Exception
            BelroZoFunctions.ErrorLog(ex, "Form NewDocExplorer - GetToEmailAddress. Erro a carregar o ToAddress.")
        End Try

        ' Normalised to an empty string in the same way as the address helpers.
        If email Is Nothing Then
            email = String.Empty
        End If

        Return email
    End Function

    ''' <summary>
    ''' Public entry for a single mail, with no selection or type checks. It returns Nothing when
    ''' filling the fields fails, and exceptions from SaveAs reach the caller.
    ''' </summary>
    Public Shared Function Load(mailItem As Outlook.MailItem) As OutlookItem
        Return SaveItem(mailItem)
    End Function

End Class
