''' <summary>
''' Entry points for registering emails in the archive. They return a neutral result instead of
''' throwing, so the caller can go on to its other registration paths.
''' </summary>
Public Module AutoRegister

    ''' <summary>
    ''' Returns True only when one selected email already carries a document ID, the user confirms,
    ''' and the check-in returns a positive result. Every other path, including errors, returns
    ''' False so other handlers can run.
    ''' </summary>
    Public Function TryCheckinEmailOnExistingDocument(HostApplication As Object) As Boolean

        If Not TypeOf HostApplication Is Microsoft.Office.Interop.Outlook.Application Then
            Return False
        End If

        Dim hostApp As Microsoft.Office.Interop.Outlook.Application = Nothing
        Dim selection As Microsoft.Office.Interop.Outlook.Selection = Nothing
        Dim item As Microsoft.Office.Interop.Outlook.MailItem = Nothing
        Dim savedItem As OutlookItem = Nothing
        Dim docID As String = ""
        Dim dsDoc As System.Data.DataSet = Nothing
        Dim rowDoc As System.Data.DataRow = Nothing
        Dim rowMainFile As System.Data.DataRow = Nothing
        Dim isTransfered As Boolean = False

        Try

            hostApp = CType(HostApplication, Microsoft.Office.Interop.Outlook.Application)
            If hostApp Is Nothing Then
                Return False
            End If

            'email is beeing viewed inside Outlook explorer - continue
            If TypeName(hostApp.ActiveWindow()) <> "Explorer" Then
                Return False
            End If


            ' ActiveExplorer is read only after the active window has been confirmed to be an
            ' explorer.
            selection = hostApp.ActiveExplorer().Selection
            If selection Is Nothing Then
                Return False
            End If


            ' No selection and a multiple selection both end here; only exactly one email is
            ' checked in.
            If selection.Count <> 1 Then
                Return False
            End If

            ' Outlook collections are 1-based. A non-mail item such as a meeting or contact stops
            ' here.
            If TypeOf selection(1) Is Microsoft.Office.Interop.Outlook.MailItem Then
                item = CType(selection(1), Microsoft.Office.Interop.Outlook.MailItem)
            Else
                Return False
            End If

            'get email docID
            docID = GetEmailDocID(item)
            If String.IsNullOrEmpty(docID) Then
                'email not registered, return false to check for additional registers
                Return False
            End If

            ' Table 0 must hold the document row and table 1 its files; both are used below.
            dsDoc = Services.ListDocs(docID, False, False, False, False, True, False, False, True)
            If Not BelroZoFunctions.DsValid(dsDoc) Then
                Throw New Exception(Common.GetResource("Msg_Error_Load_Document"))
            End If

            rowDoc = dsDoc.Tables(0).Rows(0)
            If rowDoc Is Nothing Then
                Throw New Exception(Common.GetResource("Msg_Error_Load_Document"))
            End If

            If dsDoc.Tables.Count < 2 Then
                Throw New Exception(Common.GetResource("Msg_Error_Load_Document_Attachments"))
            End If

            'we create the new version with a reply email
            If rowDoc("DocTypeID").ToString() = BelroZoFunctions.Application("ReplyEmailDocTypeID") Then
                ' Documents of the reply-email type are left to the reply registration path.
                Return False
            End If

            'obtain the main file row associed with document
            rowMainFile = (From row As System.Data.DataRow In dsDoc.Tables(1).Rows Where Not row("FileExtension") Is DBNull.Value AndAlso row("FileExtension") = ".msg" AndAlso Not row("MainFile") Is DBNull.Value AndAlso row("MainFile") = "1" Select row).FirstOrDefault()
            ' Only a file flagged as main with extension ".msg" qualifies. A document whose
            ' main file has another type is not re-checked in.
            If rowMainFile Is Nothing Then
                Return False
            End If

            ' Without a FileID there is no file for CheckOutCheckIn to version.
            If rowMainFile("FileID") Is DBNull.Value OrElse rowMainFile("FileID").ToString = "" Then
                Return False
            End If

            'ask user if he wants to create a new checkin to the document with the same reply email
            Dim msgBoxDialog As New MsgBoxRegisterExistingEmail With {
            .DocumentNumber = rowDoc("DocNumber").ToString,
            .FileName = rowMainFile("Name").ToString
            }

            With msgBoxDialog
                If .ShowDialog() <> DialogResult.Yes Then
                    Return False
                End If
            End With

            'create a new checkin with the same email. Create new version
            savedItem = OutlookItem.Load(item)
            If savedItem Is Nothing Then
                Throw New Exception(Common.GetResource("Msg_Error_Load_Answer_Email"))
            End If

            ' Any result above 0 counts as success. The email is then marked with the doc ID
            ' so GetEmailDocID finds it later.
            If Services.CheckOutCheckIn(docID, rowMainFile("FileID").ToString(), savedItem.FileName, savedItem.File) > 0 Then
                Common.MarkControledID(item, docID)
                MsgBox(Common.GetResource("Msg_Sucess_Create_Version"), , "Belrozo")
                isTransfered = True

            Else
                MsgBox(Common.GetResource("Msg_Error_Create_Version"), , "Belrozo")
            End If

        Catch ex As Exception
            ' Errors are logged, not shown. Returning False lets the caller carry on as if the
            ' email were unregistered.
            BelroZoFunctions.ErrorLog(ex, "AutoRegister - TryCheckinEmailOnExistingDocument")
            Return False
        End Try

        Return isTransfered

    End Function

    ''' <summary>
    ''' Looks for the doc ID on the email itself first, then on the first root item of its
    ''' conversation. The ByRef outputs receive the entry and store ID of whichever item held it,
    ''' for a later GetItemFromID. Returns an empty string when neither item has the ID.
    ''' </summary>
    Public Function GetEmailDocID(mailitem As Microsoft.Office.Interop.Outlook.MailItem,
    Optional ByRef mailEntryID As String = "", Optional ByRef mailStoreID As String = "") As String

        Dim docID As String = ""

        Try

            'Check if exists doc id in attachments path
            docID = RaldaRia.OutlookActions.EmailActions.GetUserProperty(mailitem, "BelrozoDocID")
            If Not String.IsNullOrEmpty(docID) Then
                ' StoreID comes from the parent folder; without it the entry and store ID pair is
                ' incomplete, so nothing is returned.
                Dim folder As Microsoft.Office.Interop.Outlook.MAPIFolder = CType(mailitem.Parent, Microsoft.Office.Interop.Outlook.MAPIFolder)
                If folder Is Nothing Then
                    Return ""
                End If

                mailEntryID = mailitem.EntryID
                mailStoreID = folder.StoreID
            Else
                'Check if exists doc id in attachments path in conversation
                Dim conv As Microsoft.Office.Interop.Outlook.Conversation = mailitem.GetConversation()
                If Not conv Is Nothing Then

                    Dim rootItems As Microsoft.Office.Interop.Outlook.SimpleItems = conv.GetRootItems()
                    ' Only the first root item is checked, even when a conversation has several.
                    If Not rootItems Is Nothing AndAlso rootItems.Count > 0 Then

                        Dim rootItem As Microsoft.Office.Interop.Outlook.MailItem = CType(rootItems.Item(1), Microsoft.Office.Interop.Outlook.MailItem)
                        If TypeOf (rootItem) Is Microsoft.Office.Interop.Outlook.MailItem Then

                            docID = RaldaRia.OutlookActions.EmailActions.GetUserProperty(rootItem, "BelrozoDocID")
                            If Not String.IsNullOrEmpty(docID) Then
                                Dim folder As Microsoft.Office.Interop.Outlook.MAPIFolder = CType(rootItem.Parent, Microsoft.Office.Interop.Outlook.MAPIFolder)
                                If folder Is Nothing Then
                                    Return ""
                                End If

                                mailEntryID = rootItem.EntryID
                                mailStoreID = folder.StoreID
                            End If
                        End If

                    End If
                End If
            End If

        Catch ex As Exception
            ' All three outputs are reset together, so a doc ID is never returned without its
            ' matching IDs.
            docID = ""
            mailEntryID = ""
            mailStoreID = ""
            BelroZoFunctions.ErrorLog(ex, "GetEmailDocID")
        End Try

        Return docID

    End Function

    'reply the email for the current selected email
    Public Function CreateDocReply(HostApplication As Object, mailitem As Microsoft.Office.Interop.Outlook.MailItem, originalEmailDocID As String,
    originalEmailEntryID As String, originalEmailStoreID As String) As Integer

        ' Returns -1 when it stops before registering (wrong host, missing IDs, no original mail,
        ' or declined), the new id when registered, and 0 when the registration fails or an
        ' exception is caught, so the caller's alert still fires.
        If Not TypeOf HostApplication Is Microsoft.Office.Interop.Outlook.Application Then
            Return -1
        End If

        If String.IsNullOrEmpty(originalEmailEntryID) OrElse String.IsNullOrEmpty(originalEmailStoreID) Then
            Return -1
        End If


        Dim hostApp As Microsoft.Office.Interop.Outlook.Application = Nothing
        Dim mailItemObject As Object = Nothing
        Dim originalMailItem As Microsoft.Office.Interop.Outlook.MailItem = Nothing
        Dim dsDoc As System.Data.DataSet = Nothing
        Dim dsDocAssoc As System.Data.DataSet = Nothing
        Dim rowReplyDoc As System.Data.DataRow = Nothing
        Dim replyDialog As MsgBoxRegisterReplyEmail = Nothing
        Dim registerid As Integer = 0
        Dim createDoc As Boolean = False
        Dim isNewVersion As Boolean = False

        Try

            'verify HostApplication is an instance of Outlook
            hostApp = CType(HostApplication, Microsoft.Office.Interop.Outlook.Application)
            If hostApp Is Nothing OrElse hostApp.Session Is Nothing Then
                Return -1
            End If

            'create an instance of the original email mailItem
            mailItemObject = hostApp.Session.GetItemFromID(originalEmailEntryID, originalEmailStoreID)
            ' GetItemFromID needs both the entry ID and the store ID, as produced by
            ' GetEmailDocID.
            If Not mailItemObject Is Nothing AndAlso TypeOf (mailItemObject) Is Microsoft.Office.Interop.Outlook.MailItem Then
                originalMailItem = CType(mailItemObject, Microsoft.Office.Interop.Outlook.MailItem)
            End If

            If originalMailItem Is Nothing OrElse Not TypeOf (originalMailItem) Is Microsoft.Office.Interop.Outlook.MailItem Then
                Return -1
            End If


            ' The dialog is shown only when no answer is stored on the original email under this
            ' property; a stored answer stands for the user's.
            Dim storedResult As String = RaldaRia.OutlookActions.EmailActions.GetUserProperty(originalMailItem, "BelrozoOriginalEmailRegisterEmailResult")

            'Obtain the original email document info
            dsDoc = Services.ListDocs(originalEmailDocID, False, False, False, False, True, False, False, True)
            If Not BelroZoFunctions.DsValid(dsDoc) Then
                Return 0
            End If

            'Obtain the doc associations to another docs. Get possible reply email docs associated to the main email
            dsDocAssoc = Services.ListDocAssociations(originalEmailDocID, True)
            ' Associations are optional. With none, rowReplyDoc stays Nothing and a new
            ' document is created. Only the first association of the reply type is used.
            If BelroZoFunctions.DsValid(dsDocAssoc) Then
                'get reply email documents associated to the main email
                rowReplyDoc = (From row As System.Data.DataRow In dsDocAssoc.Tables(0).Rows Where row("DocTypeID").ToString() = BelroZoFunctions.Application("ReplyEmailDocTypeID") Select row).FirstOrDefault()
            End If

            'ask for user confirmation to create a document or create a new version to an existing document
            replyDialog = New MsgBoxRegisterReplyEmail With {
            .DocumentNumber = dsDoc.Tables(0).Rows(0)("DocNumber"),
            .DocumentSubject = dsDoc.Tables(0).Rows(0)("Subject"),
            .ReplyDocumentNumber = If(rowReplyDoc IsNot Nothing, rowReplyDoc("DocNumber").ToString(), ""),
            .ReplyDocumentMainFileName = If(rowReplyDoc IsNot Nothing AndAlso rowReplyDoc("MainFileExtension").ToString() = ".msg", rowReplyDoc("MainFileName").ToString(), "")
            }

            If String.IsNullOrEmpty(storedResult) Then
                ' Modal; Result and SaveResult are read after it closes.
                replyDialog.ShowDialog()

                'lets check if the user marked the info in to not show the form again for the original email reply ('reply yes' register)
                If replyDialog.SaveResult Then
                    ' The stored answer stops this dialog from showing for later replies to the
                    ' same original email.
                    BelroZoFunctions.SetMailProperty(originalMailItem,
                        New MailProperty() With {
                            .Name = "BelrozoOriginalEmailRegisterEmailResult",
                            .Type = Microsoft.Office.Interop.Outlook.OlUserPropertyType.olText,
                            .Value = replyDialog.Result
                        }, False
                    )
                End If
            Else
                replyDialog.Result = [Enum].Parse(GetType(MsgBoxRegisterReplyEmail.MsxBoxReplyResult), storedResult)
            End If

            ' replyDialog holds the answer, given now or stored before.
            If replyDialog Is Nothing Then
                Return -1
            End If

            'user selected the option to don't create the reply doc
            If replyDialog.Result = MsgBoxRegisterReplyEmail.MsxBoxReplyResult.No Then
                Return -1
            End If


            'saves the original draft reply to the temp area
            Dim draftItem As OutlookItem = Nothing
            Dim idTempArea As Integer = 0

            draftItem = OutlookItem.Load(mailitem)
            If draftItem Is Nothing Then
                Return 0
            End If

            ' A draft may have no sender yet, so the sending account's SMTP address and display
            ' name fill it in. Failures are ignored and the save goes on with an empty sender.
            If draftItem.FromAddress = "" Then
                Try
                    Dim outlookAccount As Microsoft.Office.Interop.Outlook.Account = mailitem.SendUsingAccount
                    If Not outlookAccount Is Nothing Then draftItem.FromAddress = outlookAccount.SmtpAddress : draftItem.FromName = outlookAccount.DisplayName
                Catch ex As Exception
                End Try
            End If

            'Transfer the eml file to the temporary area table and consume the temporary IdFile
            'Save draft email to temporary area (the unique identifier is the email msg-id property)
            'The Outlook Item maight have the same msg-id but different informmation because this is the draft item. In the temp area, every outlook item is inserted or updated to the most updated info
            idTempArea = Services.SaveOutlookFileToTemporaryArea(draftItem)
            ' A temp-area ID below 1 means the save failed.
            If idTempArea < 1 Then
                Return 0
            End If

            'If rowReplyDoc is null, create a new doc, else create a new checkin
            If rowReplyDoc Is Nothing Then
                'createDoc to create a new document
                createDoc = True
            Else
                'user selected yes in the msgbox to register as a new version
                If replyDialog.Result = MsgBoxRegisterReplyEmail.MsxBoxReplyResult.Yes Then
                    isNewVersion = True
                End If

                'user selected new register
                If replyDialog.Result = MsgBoxRegisterReplyEmail.MsxBoxReplyResult.NewRegister Then
                    createDoc = True
                End If
            End If

            'new register
            registerid = Services.RegisterEmailReply(originalEmailDocID, CStr(idTempArea), CInt(If(rowReplyDoc IsNot Nothing, rowReplyDoc("DocID").ToString(), 0)), CInt(If(rowReplyDoc IsNot Nothing, rowReplyDoc("MainFileID").ToString(), 0)), createDoc, isNewVersion)
            If registerid < 0 Then registerid = 0

        Catch ex As Exception
            ' A caught error leaves registerid at 0, which is distinct from the -1 early exits.
            BelroZoFunctions.ErrorLog(ex, "AutoRegister - CreateDocReply")
        End Try

        Return registerid

    End Function

End Module
