' Add-in entry point for the Office hosts. It captions the ribbon from resources, and its ribbon
' handlers open the forms that register mail, import contacts or tasks, configure folders and
' templates, or send the open Office document. In Outlook, startup logs in, may create the reply
' watcher, and attaches one template watcher per folder the service lists; shutdown disconnects
' these, including any the configuration form holds. Selection and activation events keep the
' reply watcher on the single selected mail. ItemSend decides before a mail leaves whether it
' belongs to a new document, an existing one or a reply, and connects a handler to its sent
' folder.
Imports AddinExpress.MSO
Imports Microsoft.Office.Interop
Imports RaldaRia.OutlookActions
Imports Newtonsoft.Json
Imports RaldaRia.Services
Imports System.Runtime.InteropServices

Public Class AddinModule
    ''' <summary>
    ''' Only the latest progress form is kept; SendToBelroZo closes and disposes the previous one
    ''' before replacing it.
    ''' </summary>
    Private frmProgress As Progress
    Private LastEntryID As String = ""
    ''' <summary>
    ''' Names of the user properties stamped on a reply mail; ItemSend reads all three to create the
    ''' reply document for the mail being answered.
    ''' </summary>
    Friend Const BelrozoOriginalEmailDocID As String = "BelrozoOriginalEmailDocID"
    Friend Const BelrozoOriginalEmailEntryID As String = "BelrozoOriginalEmailEntryID"
    Friend Const BelrozoOriginalEmailStoreID As String = "BelrozoOriginalEmailStoreID"

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Captions are set after InitializeComponent because the ribbon controls exist only once
        ' it has run.
        LoadResources()
    End Sub

    Public Shared ReadOnly Property CurrentInstance() As AddinModule
        Get
            ' Returns the running add-in module cast to this class, so other code can reach its
            ' properties.
            Return CType(AddinExpress.MSO.ADXAddinModule.CurrentInstance, AddinModule)
        End Get
    End Property
    ''' <summary>
    ''' All four host properties cast the same HostApplication, so only the one matching the running
    ''' Office program can be used; calling another fails the cast.
    ''' </summary>
    Public ReadOnly Property ExcelApp() As Microsoft.Office.Interop.Excel._Application
        Get
            Return CType(HostApplication, Microsoft.Office.Interop.Excel._Application)
        End Get
    End Property
    Public ReadOnly Property WordApp() As Microsoft.Office.Interop.Word._Application
        Get
            Return CType(HostApplication, Microsoft.Office.Interop.Word._Application)
        End Get
    End Property
    Public ReadOnly Property OutlookApp() As Microsoft.Office.Interop.Outlook._Application
        Get
            Return CType(HostApplication, Microsoft.Office.Interop.Outlook._Application)
        End Get
    End Property
    Public ReadOnly Property PowerPointApp() As Microsoft.Office.Interop.PowerPoint._Application
        Get
            Return CType(HostApplication, Microsoft.Office.Interop.PowerPoint._Application)
        End Get
    End Property
    ''' <summary>
    ''' Template watchers created at startup, one per folder found; Nothing until
    ''' AddinStartupComplete gets a valid folder list, and handed as the same list to the
    ''' configuration form.
    ''' </summary>
    Public Property CreateDocByRegisterTemplateEvents As List(Of CreateDocByRegisterTemplate)
    ''' <summary>
    ''' Reply watcher; Nothing unless a reply document type is configured, and then re-aimed at the
    ''' selected mail by the explorer events.
    ''' </summary>
    Public Property CustomEmailEvents As OriginalEmailEvents

    ''' <summary>
    ''' Captions come from resource keys, so one key can serve several controls, e.g. Send for both
    ''' the Outlook and the Office send groups.
    ''' </summary>
    Private Sub LoadResources()
        AdxRibbonGroupRegister.Caption = Common.GetResourceApp("Button_Register")
        AdxRibbonButtonIncoming.Caption = Common.GetResourceApp("Button_Incoming")
        AdxRibbonButtonOutgoing.Caption = Common.GetResourceApp("Button_Outgoing")
        AdxRibbonButtonInternal.Caption = Common.GetResourceApp("Button_Internal")
        AdxRibbonGroupSend.Caption = Common.GetResourceApp("Send")
        AdxRibbonButtonSend.Caption = Common.GetResourceApp("Button_Send_To_Belrozo")
        AdxRibbonGroupConfigurations.Caption = Common.GetResourceApp("Label_Configuration")
        AdxRibbonButtonConfigurations.Caption = Common.GetResourceApp("Label_Configuration")
        AdxRibbonButtonImporteContacts.Caption = Common.GetResourceApp("Button_Contacts_Import")
        AdxRibbonGroupConfigurationsContacts.Caption = Common.GetResourceApp("Button_Contacts_Definitions")
        AdxRibbonButtonConfigurationsContacts.Caption = Common.GetResourceApp("Button_Contacts_Definitions")
        AdxRibbonGroupImportTasks.Caption = Common.GetResourceApp("Import")
        AdxRibbonButtonImportTasks.Caption = Common.GetResourceApp("Button_Tasks_Import")
        AdxRibbonGroupWordExcelPowerPoint.Caption = Common.GetResourceApp("Send")
        AdxRibbonButtonWordExcelPowerPointSend.Caption = Common.GetResourceApp("Button_Send_To_Belrozo")
        AdxRibbonGroupMailReadRegister.Caption = Common.GetResourceApp("Button_Register")
        AdxRibbonButtonMailReadInternal.Caption = Common.GetResourceApp("Button_Register_Internal")
        AdxRibbonButtonMailReadOutgoing.Caption = Common.GetResourceApp("Button_Registar_Outgoing")
        AdxRibbonGroupMailReadEmailTemplates.Caption = Common.GetResourceApp("Templates")
        AdxRibbonButtonMailReadEmailTemplate.Caption = Common.GetResourceApp("EmailTemplates")
    End Sub

#Region "  Outlook"

    Private Sub AdxRibbonButtonIncoming_OnClick() Handles AdxRibbonButtonIncoming.OnClick
        NewDocExplorer(Common.DocSubTypes.In)
    End Sub

    Private Sub AdxRibbonButtonInternal_Click() Handles AdxRibbonButtonInternal.OnClick
        NewDocExplorer(Common.DocSubTypes.Internal)
    End Sub

    Private Sub AdxRibbonButtonOutgoing_Click() Handles AdxRibbonButtonOutgoing.OnClick
        NewDocExplorer(Common.DocSubTypes.Out)
    End Sub

    Private Sub AdxRibbonButtonSend_Click() Handles AdxRibbonButtonSend.OnClick
        SendToBelroZo()
    End Sub

    ''' <summary>
    ''' Registers the mail selected in the explorer. The pane form must exist, and if the mail can
    ''' be checked in on an existing document the form is never shown.
    ''' </summary>
    Private Sub NewDocExplorer(ByVal docsubtype As Common.DocSubTypes)
        Dim formEdit As NewDocExplorer
        ' Item 0 of the forms manager is the explorer pane; GetCurrentForm gives Nothing when it
        ' is not displayed, and the user gets the reading-pane alert.
        formEdit = CType(Me.AdxOlFormsManager1.Items(0).GetCurrentForm, NewDocExplorer)

        If formEdit Is Nothing Then
            MsgBox(Common.GetResource("Outlook_Reading_Pane_Alert"), , "Belrozo")
            Exit Sub
        End If

        If AutoRegister.TryCheckinEmailOnExistingDocument(MyBase.HostApplication) Then
            Exit Sub
        End If

        ' The region state is set before ApplyTo so the pane opens in it in the active explorer.
        Me.AdxOlFormsManager1.Items(0).DefaultRegionState = CType(1, AddinExpress.OL.ADXRegionState)
        Me.AdxOlFormsManager1.Items(0).ApplyTo(Me.OutlookApp.ActiveExplorer)
        ' Host and current folder must be set before ShowForm, which receives the chosen sub type:
        ' in, internal or out.
        formEdit.HostApplication = MyBase.HostApplication
        formEdit.Folder = Me.OutlookApp.ActiveExplorer.CurrentFolder
        formEdit.ShowForm(docsubtype)
    End Sub

    '  Registar Interno de documentos no Belrozo
    Private Sub AdxRibbonButtonMailReadInternal_Click() Handles AdxRibbonButtonMailReadInternal.OnClick
        NewDocInspector(Common.DocSubTypes.Internal)
    End Sub

    '  Registar Saída do documento no Belrozo
    Private Sub AdxRibbonButtonMailReadOutgoing_Click() Handles AdxRibbonButtonMailReadOutgoing.OnClick
        NewDocInspector(Common.DocSubTypes.Out)
    End Sub

    ''' <summary>
    ''' Any failure while preparing or showing the inspector form is logged and reported to the
    ''' user as the mail already having been sent.
    ''' </summary>
    Private Sub NewDocInspector(ByVal docsubtype As Common.DocSubTypes)
        Try
            Dim formEdit As NewDocInspector
            ' Item 1 is the inspector form; there is no Nothing check here, so a missing form
            ' raises inside the Try and ends in the catch.
            formEdit = CType(Me.AdxOlFormsManager1.Items(1).GetCurrentForm, NewDocInspector)
            Me.AdxOlFormsManager1.Items(1).DefaultRegionState = CType(1, AddinExpress.OL.ADXRegionState)
            Me.AdxOlFormsManager1.Items(1).ApplyTo(Me.OutlookApp.ActiveExplorer)
            formEdit.HostApplication = MyBase.HostApplication
            formEdit.Enabled = False
            formEdit.Enabled = True
            formEdit.RegionState = CType(1, AddinExpress.OL.ADXRegionState)
            formEdit.Folder = Me.OutlookApp.ActiveExplorer.CurrentFolder
            formEdit.ShowForm(docsubtype)

        Catch ex As Exception
            BelroZoFunctions.ErrorLog(ex, "NewDocInspector")
            MsgBox(Common.GetResource("Msg_Email_Already_Been_sent"), , "Belrozo")
        End Try
    End Sub

    Private Sub AdxRibbonButtonMailReadEmailTemplate_OnClick(sender As Object, control As AddinExpress.MSO.IRibbonControl, pressed As Boolean) Handles AdxRibbonButtonMailReadEmailTemplate.OnClick
        ' A Nothing control means no ribbon context, and nothing opens; the form is shown only
        ' after it reports a successful login.
        If control Is Nothing Then Exit Sub

        FormEmailTemplates = New EmailTemplates
        FormEmailTemplates.HostApplication = MyBase.HostApplication

        If Not FormEmailTemplates.SucessLoggedIn Then Exit Sub

        FormEmailTemplates.Show()
        FormEmailTemplates.Focus()
    End Sub

    Private Sub AdxRibbonButtonConfigurations_Click() Handles AdxRibbonButtonConfigurations.OnClick
        ' The configuration form receives this module, the live watcher list and the reply
        ' watcher, so work done there acts on the same objects; Start(False) runs before Show.
        FormConfigurations = New Configurations
        FormConfigurations.AdxModule = Me
        FormConfigurations.HostApplication = MyBase.HostApplication
        FormConfigurations.OutlookApp = Me.OutlookApp
        FormConfigurations.CreateDocByRegisterTemplateEvents = Me.CreateDocByRegisterTemplateEvents
        FormConfigurations.CustomEmailEvents = Me.CustomEmailEvents
        FormConfigurations.Start(False)
        FormConfigurations.Show()
        FormConfigurations.Focus()
    End Sub

    Private Sub AdxRibbonButtonImporteContacts_Click() Handles AdxRibbonButtonImporteContacts.OnClick
        ' HostApplication is typed Object, so the host's Name is read late-bound and passed on so
        ' the form knows which Office program it runs in.
        Dim hostApplicationTypeName As Object = (MyBase.HostApplication.GetType().InvokeMember("Name", System.Reflection.BindingFlags.GetProperty, Nothing, MyBase.HostApplication, Nothing))
        Dim frmInternalContacts As ImportContacts = New ImportContacts()
        frmInternalContacts.HostApplicationTypeName = hostApplicationTypeName.ToString()
        frmInternalContacts.HostApplication = MyBase.HostApplication

        If frmInternalContacts.SucessLoggedIn Then
            frmInternalContacts.Start()
            frmInternalContacts.Show()
            frmInternalContacts.Focus()
        End If
    End Sub

    Private Sub AdxRibbonButtonConfigurationsContacts_Click() Handles AdxRibbonButtonConfigurationsContacts.OnClick
        ' Unlike the import handlers, this form gets no host and no Start call; it is shown only
        ' after login succeeds.
        FormImportContactsConfig = New ImportContactsConfig
        If FormImportContactsConfig.SucessLoggedIn Then
            FormImportContactsConfig.Show()
            FormImportContactsConfig.Focus()
        End If
    End Sub

    Private Sub AdxRibbonButtonImportTasks_Click() Handles AdxRibbonButtonImportTasks.OnClick
        Dim hostApplicationTypeName As Object = (MyBase.HostApplication.GetType().InvokeMember("Name", System.Reflection.BindingFlags.GetProperty, Nothing, MyBase.HostApplication, Nothing))
        Dim frmInternalTasks As ImportTasks = New ImportTasks()
        frmInternalTasks.HostApplicationTypeName = hostApplicationTypeName.ToString()
        frmInternalTasks.HostApplication = MyBase.HostApplication

        If frmInternalTasks.SucessLoggedIn Then
            frmInternalTasks.Start()
            frmInternalTasks.Show()
            frmInternalTasks.Focus()
        End If
    End Sub

    Private Sub AdxRibbonButtonFolder_OnClick(sender As Object, control As AddinExpress.MSO.IRibbonControl, pressed As Boolean) Handles AdxRibbonButtonFolder.OnClick
        ' The context is the folder the ribbon was invoked on; its entry ID, full path and store
        ' ID are passed to the folder configuration.
        If control Is Nothing Then Exit Sub

        FormFolderConfig = New FolderConfig()
        If FormFolderConfig.SucessLoggedIn Then
            FormFolderConfig.FolderID = control.Context.EntryID
            FormFolderConfig.FolderPath = control.Context.FullFolderPath
            FormFolderConfig.StoreID = control.Context.StoreID
            FormFolderConfig.Show()
            FormFolderConfig.Focus()
        End If
    End Sub
#End Region


#Region "  Word, Excel, Power Point"
    Private Sub AdxRibbonButtonWordExcelPowerPointSend_Click() Handles AdxRibbonButtonWordExcelPowerPointSend.OnClick
        SendToBelroZo()
    End Sub

    ''' <summary>
    ''' Shared by the Outlook and Office send buttons. The new progress form is created before the
    ''' old one is closed, then takes its place in frmProgress.
    ''' </summary>
    Private Sub SendToBelroZo()
        Dim hostApplicationTypeName As Object = (MyBase.HostApplication.GetType().InvokeMember("Name", System.Reflection.BindingFlags.GetProperty, Nothing, MyBase.HostApplication, Nothing))
        Dim newFrmProgress = New Progress()
        If frmProgress IsNot Nothing Then
            frmProgress.Close()
            frmProgress.Dispose()
        End If
        frmProgress = newFrmProgress
        frmProgress.HostApplicationTypeName = hostApplicationTypeName.ToString()
        frmProgress.HostApplication = MyBase.HostApplication

        If frmProgress.SucessLoggedIn Then
            frmProgress.Start() 'Tem que ser antes do Show() e Focus()
            frmProgress.Show()
            frmProgress.Focus()
        End If
    End Sub
#End Region

#Region "Outlook Events"

    ''' <summary>
    ''' Runs before each outgoing item is sent. The document ID comes first from the inspector pane,
    ''' otherwise from the reply path; the alert may cancel the send, and the branch that matches
    ''' the mail connects a handler to its sent folder.
    ''' </summary>
    Private Sub adxOutlookEvents_ItemSend(sender As Object, e As ADXOlItemSendEventArgs) Handles adxOutlookEvents.ItemSend
        Dim newDocInspector As NewDocInspector = Nothing
        Dim nItem As Microsoft.Office.Interop.Outlook.MailItem
        Dim sentFolder As Outlook.MAPIFolder
        Dim docId As String = String.Empty
        Dim replyDocTypeDocId As Integer = 0
        Dim originalDocId As String = String.Empty

        Try
            Try
                ' Items that are not mail fail the cast and leave the handler without any change.
                nItem = CType(e.Item, Outlook.MailItem)
            Catch ex As Exception
                Exit Sub
            End Try

            If nItem Is Nothing OrElse Not TypeOf nItem Is Outlook.MailItem Then Exit Sub

            Dim ctrl As AddinExpress.OL.ADXOlForm = Nothing
            ' The inspector pane is found by form name across all forms-manager items; its
            ' LastDocID, when set, ties this mail to a new document.
            For Each frm As AddinExpress.OL.ADXOlFormsCollectionItem In Me.AdxOlFormsManager1.Items
                ctrl = frm.GetCurrentForm
                If ctrl IsNot Nothing AndAlso ctrl.Name = "NewDocInspector" Then
                    newDocInspector = CType(ctrl, NewDocInspector)
                    Exit For
                End If
            Next

            If newDocInspector IsNot Nothing Then
                docId = newDocInspector.LastDocID
            End If

            ' The reply path runs only when the pane gave no ID and a reply document type is
            ' configured. It needs the original document ID stamped on the mail, and a positive
            ' result is marked on the item.
            If String.IsNullOrEmpty(docId) AndAlso Not String.IsNullOrEmpty(BelroZoFunctions.Application("ReplyEmailDocTypeID")) Then
                originalDocId = EmailActions.GetUserProperty(nItem, AddinModule.BelrozoOriginalEmailDocID)
                If Not String.IsNullOrEmpty(originalDocId) Then
                    replyDocTypeDocId = AutoRegister.CreateDocReply(HostApplication, nItem, originalDocId, EmailActions.GetUserProperty(nItem, AddinModule.BelrozoOriginalEmailEntryID), EmailActions.GetUserProperty(nItem, AddinModule.BelrozoOriginalEmailStoreID))
                    If replyDocTypeDocId > 0 Then
                        Common.MarkControledID(nItem, replyDocTypeDocId)
                    End If
                End If
            End If

            ' The alert fires when the pane produced no document and the reply path was not taken
            ' or failed (0); a declined reply (-1) goes out without it.
            ' Answering No cancels the send.
            If BelroZoFunctions.Application("AlertUserToRegisterEmailOnSent") = 1 AndAlso docId = "" AndAlso replyDocTypeDocId = 0 Then
                If MsgBox(Common.GetResource("Msg_Email_Not_Registered"), vbYesNo, Common.GetResource("Msg_Alert_Email_Log")) = vbNo Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If

            ' A positive pane ID takes priority over the user-property branches; e.g. docId "42"
            ' changes the subject, marks the mail and hands 42 to SendNewDocument. A negative
            ' ChangeSubject result lets the user cancel or send anyway.
            If Not String.IsNullOrEmpty(docId) AndAlso CInt(docId) > 0 Then
                If BelroZoFunctions.ChangeSubject(nItem, docId) < 0 Then
                    If MsgBox(String.Format("{0}. {1}", Common.GetResource("Error_Registering_The_Email_In_Fledoc"), Common.GetResource("Msg_Proceed_With_Sending")), vbOKCancel, "Belrozo") = vbCancel Then
                        e.Cancel = True
                        Exit Sub
                    End If
                End If

                Dim frm As New SendNewDocument(Me)
                frm.DocId = docId
                Try
                    Common.MarkControledID(nItem, docId)
                    ' Any failure marking the mail or reaching its sent folder is rethrown as a
                    ' folder-not-found message, which the outer catch shows and logs; the send
                    ' itself is not cancelled.
                    sentFolder = nItem.SaveSentMessageFolder
                    frm.ConnectTo(sentFolder, True)
                Catch ex As Exception
                    Throw New Exception(Common.GetResource("Error_Sent_Items_Folder_Not_Found"))
                End Try
            ElseIf EmailActions.Contains(nItem, EmailActions.EmailAction.AddSentStatus) Then
                Dim frm As New SendExistingDocument(Me)
                frm.DocId = EmailActions.GetUserProperty(nItem, "DocID")
                Try
                    Common.MarkControledID(nItem, frm.DocId)
                    sentFolder = nItem.SaveSentMessageFolder
                    frm.ConnectTo(sentFolder, True)
                Catch ex As Exception
                    Throw New Exception(Common.GetResource("Error_Sent_Items_Folder_Not_Found"))
                End Try
            ElseIf Not String.IsNullOrEmpty(EmailActions.GetUserProperty(nItem, "DocID")) AndAlso Not String.IsNullOrEmpty(EmailActions.GetUserProperty(nItem, "FileID")) Then
                Dim frm As New SendExistingEmail(Me)
                frm.DocId = EmailActions.GetUserProperty(nItem, "DocID")
                frm.FileID = EmailActions.GetUserProperty(nItem, "FileID")
                Try
                    Common.MarkControledID(nItem, frm.DocId)
                    sentFolder = nItem.SaveSentMessageFolder
                    frm.ConnectTo(sentFolder, True)
                Catch ex As Exception
                    Throw New Exception(Common.GetResource("Error_Sent_Items_Folder_Not_Found"))
                End Try
            End If

        Catch ex As Exception
            MsgBox(ex.Message, , "Belrozo")
            BelroZoFunctions.ErrorLog(ex, "Button Send")
        Finally

            ' LastDocID is cleared in every case, including a cancelled send, so the next send
            ' does not reuse this document ID.
            Try
                'Clean belrozoNewDocInspector
                If newDocInspector IsNot Nothing Then
                    newDocInspector.LastDocID = String.Empty
                End If
                newDocInspector = Nothing
            Catch ex As Exception
                BelroZoFunctions.ErrorLog(ex, "Clean belrozoNewDocInspector.")
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Shows each ribbon tab only in its module: both mail tabs in Mail, the contacts and tasks
    ''' tabs in theirs; any other module hides all four. The checks exit when no explorer or module
    ''' is available.
    ''' </summary>
    Private Sub adxOutlookEvents_ExplorerFolderSwitch(sender As Object, explorer As Object) Handles adxOutlookEvents.ExplorerFolderSwitch
        Try
            If OutlookApp Is Nothing OrElse OutlookApp.ActiveExplorer Is Nothing OrElse OutlookApp.ActiveExplorer.NavigationPane Is Nothing OrElse OutlookApp.ActiveExplorer.NavigationPane.CurrentModule Is Nothing Then Exit Sub

            AdxRibbonTabMail.Visible = (OutlookApp.ActiveExplorer.NavigationPane.CurrentModule.NavigationModuleType = Microsoft.Office.Interop.Outlook.OlNavigationModuleType.olModuleMail)
            AdxRibbonTabMailRead.Visible = (OutlookApp.ActiveExplorer.NavigationPane.CurrentModule.NavigationModuleType = Microsoft.Office.Interop.Outlook.OlNavigationModuleType.olModuleMail)
            AdxRibbonTabContacts.Visible = (OutlookApp.ActiveExplorer.NavigationPane.CurrentModule.NavigationModuleType = Microsoft.Office.Interop.Outlook.OlNavigationModuleType.olModuleContacts)
            AdxRibbonTabTasks.Visible = (OutlookApp.ActiveExplorer.NavigationPane.CurrentModule.NavigationModuleType = Microsoft.Office.Interop.Outlook.OlNavigationModuleType.olModuleTasks)

        Catch ex As Exception
            BelroZoFunctions.ErrorLog(ex, "adxOutlookEvents_ExplorerFolderSwitch")
        End Try
    End Sub

    ''' <summary>
    ''' Both selection change and explorer activation re-aim the reply watcher, and only when a
    ''' reply document type is configured.
    ''' </summary>
    Private Sub adxOutlookEvents_ExplorerSelectionChange_Activate(sender As Object, explorer As Object) Handles adxOutlookEvents.ExplorerSelectionChange, adxOutlookEvents.ExplorerActivate
        Try
            If String.IsNullOrEmpty(BelroZoFunctions.Application("ReplyEmailDocTypeID")) Then Exit Sub

            Dim exp As Outlook.Explorer
            exp = TryCast(explorer, Outlook.Explorer)
            If exp Is Nothing Then Exit Sub

            Dim selection As Outlook.Selection = Nothing
            ' Any error reading Selection is swallowed and treated as no selection.
            Try
                selection = exp.Selection
            Catch
            End Try

            If selection Is Nothing Then Exit Sub

            ConnectToSelectedItem(selection)
            ' The Selection COM object is released only after ConnectToSelectedItem is done with
            ' it.
            Marshal.ReleaseComObject(selection)

        Catch ex As Exception
            BelroZoFunctions.ErrorLog(ex, "adxOutlookEvents_ExplorerSelectionChange_Activate")
        End Try
    End Sub

    Private Sub adxOutlookEvents_InspectorActivate(sender As Object, inspector As Object, folderName As String) Handles adxOutlookEvents.InspectorActivate

    End Sub

#End Region


    ''' <summary>
    ''' Startup runs only in Outlook and after a successful login. The reply watcher is created
    ''' before the folder list is read, so it exists even when that list is invalid, while the
    ''' template watcher list then stays Nothing.
    ''' </summary>
    Private Sub AddinModule_AddinStartupComplete(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.AddinStartupComplete
        Try
            If HostApplication Is Nothing OrElse HostApplication.GetType Is Nothing Then Exit Sub

            If HostApplication.GetType().InvokeMember("Name", System.Reflection.BindingFlags.GetProperty, Nothing, HostApplication, Nothing) <> "Outlook" Then
                Exit Sub
            End If

            If Not Common.GetContext().Login(2, False) Then Exit Sub

            If Not String.IsNullOrEmpty(BelroZoFunctions.Application("ReplyEmailDocTypeID")) Then
                CustomEmailEvents = New OriginalEmailEvents(Me)
            End If

            Dim ds As DataSet = Services.ListEmailFolders()
            If Not BelroZoFunctions.DsValid(ds) Then Exit Sub

            CreateDocByRegisterTemplateEvents = New List(Of CreateDocByRegisterTemplate)

            Dim createDocByRegisterTemplate As CreateDocByRegisterTemplate = Nothing
            Dim folder As Outlook.MAPIFolder = Nothing
            For Each row As DataRow In ds.Tables(0).Rows
                ' A folder that can't be found is logged and skipped; the others still get their
                ' watcher.
                Try
                    folder = OutlookApp.Session.GetFolderFromID(row("FolderID"), row("StoreID"))
                Catch ex As Exception
                    BelroZoFunctions.ErrorLog(ex, "AddinStartupComplete")
                    Continue For
                End Try
                If folder Is Nothing Then Continue For

                ' Each watcher is connected to its folder and has its timer started before it
                ' joins the list that shutdown walks.
                createDocByRegisterTemplate = New CreateDocByRegisterTemplate(Me, HostApplication)
                createDocByRegisterTemplate.ConnectTo(folder, True, True)
                createDocByRegisterTemplate.StartTimer()
                CreateDocByRegisterTemplateEvents.Add(createDocByRegisterTemplate)
            Next
        Catch ex As Exception
            BelroZoFunctions.ErrorLog(ex, "AddinStartupComplete")
        End Try
    End Sub

    ''' <summary>
    ''' Disconnects every watcher still connected, both this module's and those the configuration
    ''' form holds; the reply watchers are cleared, while the template lists stay in place.
    ''' </summary>
    Private Sub AddinModule_AddinBeginShutdown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.AddinBeginShutdown
        Try
            If CustomEmailEvents IsNot Nothing Then
                If CustomEmailEvents.IsConnected Then CustomEmailEvents.RemoveConnection()
                CustomEmailEvents = Nothing
            End If

            If CreateDocByRegisterTemplateEvents IsNot Nothing Then
                For Each createDocByRegister As CreateDocByRegisterTemplate In CreateDocByRegisterTemplateEvents
                    If createDocByRegister.IsConnected Then createDocByRegister.RemoveConnection()
                Next
            End If

            If FormConfigurations IsNot Nothing AndAlso FormConfigurations.CreateDocByRegisterTemplateEvents IsNot Nothing Then
                For Each createDocByRegister As CreateDocByRegisterTemplate In FormConfigurations.CreateDocByRegisterTemplateEvents
                    If createDocByRegister.IsConnected Then createDocByRegister.RemoveConnection()
                Next
            End If

            If FormConfigurations IsNot Nothing AndAlso FormConfigurations.CustomEmailEvents IsNot Nothing Then
                If FormConfigurations.CustomEmailEvents.IsConnected Then FormConfigurations.CustomEmailEvents.RemoveConnection()
                FormConfigurations.CustomEmailEvents = Nothing
            End If

        Catch ex As Exception
            BelroZoFunctions.ErrorLog(ex, "AddinModule_AddinBeginShutdown")
        End Try
    End Sub

    'Customize your error handling code here
    Private Sub AddinModule_OnError(ByVal e As AddinExpress.MSO.ADXErrorEventArgs) Handles Me.OnError
        ' Shows the stack trace of errors the add-in framework reports; a failure while showing it
        ' is logged.
        Try
            MsgBox(e.ADXError.StackTrace)
        Catch ex As Exception
            BelroZoFunctions.ErrorLog(ex, "AddinModule_AddinBeginShutdown")
        End Try
    End Sub

    Private Sub ConnectToSelectedItem(selection As Outlook.Selection)
        Try
            ' Attaches the reply watcher only when exactly one item is selected and it is mail;
            ' the previous connection is removed first, so one mail at a time is watched. A
            ' selected item that is not mail is released at once.
            If CustomEmailEvents Is Nothing OrElse selection Is Nothing OrElse selection.Count <> 1 Then Exit Sub

            Dim selectedItem = selection.Item(1)
            If TypeOf selectedItem Is Outlook.MailItem Then
                If CustomEmailEvents.IsConnected Then CustomEmailEvents.RemoveConnection()
                CustomEmailEvents.ConnectTo(selectedItem, True)
            Else
                Marshal.ReleaseComObject(selectedItem)
            End If

        Catch ex As Exception
            BelroZoFunctions.ErrorLog(ex, "AddinModule_AddinBeginShutdown")
        End Try
    End Sub
 
End Class
