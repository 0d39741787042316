' Settings form where the user enters the server URL, user name and password, and where Outlook
' folder watchers can be rebuilt. The constructor and a successful Save both log in through
' GetContext and reveal the refresh button only if that works and either a valid folder list
' exists or ReplyEmailDocTypeID is set. The refresh handler disconnects the watchers and email
' events held in the public properties, then rebuilds them from ListEmailFolders. The caller must
' set AdxModule, HostApplication and OutlookApp before a refresh, because new watchers and folder
' lookups depend on them.
Imports System.Collections.Generic
Imports System.Windows.Forms
Imports System.Web.Script.Serialization
Imports AddinExpress.MSO
Imports AddinExpress.OL
Imports Microsoft.Office.Interop
Imports RaldaRia.OutlookActions
Imports System.Data

Public Class Configurations
    ''' <summary>
    ''' Holds the result of the most recent Login(2, False) call, made in the constructor and again
    ''' after each successful save.
    ''' </summary>
    Private SucessLoggedIn As Boolean

    Public Property AdxModule As ADXAddinModule
    Public Property HostApplication As Object
    Public Property OutlookApp As Outlook._Application
    Public Property CreateDocByRegisterTemplateEvents As List(Of CreateDocByRegisterTemplate)
    Public Property CustomEmailEvents As OriginalEmailEvents

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        LoadResources()
        SucessLoggedIn = GetContext().Login(2, False)
        If SucessLoggedIn Then
            If (DsValid(ListEmailFolders()) OrElse Not String.IsNullOrEmpty(CStr(Application("ReplyEmailDocTypeID")))) Then BtRefreshFoldersConnection.Visible = True
        End If
    End Sub
    Private Sub LoadResources()
        Text = GetResource("Label_Configuration")
        lblCab.Text = GetResource("Label_AccessData") & " - Belrozo"
        lblUrl.Text = GetResource("Label_Url")
        lblDomain.Text = GetResource("Label_Domain")
        lblUserName.Text = GetResource("Label_UserName")
        lblPassword.Text = GetResource("Label_Password")
        btSave.Text = GetResource("Label_Save")
        btClose.Text = GetResource("Label_Close")
        BtRefreshFoldersConnection.Text = GetResource("Button_Update")
        ToolTipBtRefeesh.SetToolTip(BtRefreshFoldersConnection, GetResource("Msg_Info_Update_Connections"))
    End Sub

    ''' <summary>
    ''' Fills the fields from the stored registry values. The password is always cleared, and with
    ''' FromLogin the login error message is formatted with the stored user name.
    ''' </summary>
    Public Sub Start(ByVal FromLogin As Boolean)
        txtUrl.Text = GetUrlRegestry()
        txtUserName.Text = GetUserNameRegestry()
        txtPassword.Text = ""
        lblMessage.Text = ""
        If FromLogin Then lblMessage.Text = String.Format(GetResource("Error_Login_Belrozo"), txtUserName.Text)
    End Sub

    Private Sub btSave_Click(sender As Object, e As EventArgs) Handles btSave.Click
        ' Save is disabled while the credentials are checked and enabled again after both success
        ' and failure.
        btSave.Enabled = False
        ' A result above zero counts as success; any other value goes to ProcessLoginError to
        ' become the message shown. The untrimmed text is validated, but the trimmed text is
        ' stored.
        Dim result As Integer = ValidateLogin(txtDomain.Text, txtUserName.Text, txtPassword.Text, "", txtUrl.Text)
        If result > 0 Then
            'if login successfull
            SetUrlRegestry(Trim(txtUrl.Text))
            SetUserNameRegestry(Trim(txtUserName.Text))
            lblMessage.Text = GetResource("Access_Data_Saved_Successfully")
            SucessLoggedIn = GetContext().Login(2, False)
            If SucessLoggedIn Then
                If (DsValid(ListEmailFolders()) OrElse Not String.IsNullOrEmpty(CStr(Application("ReplyEmailDocTypeID")))) Then BtRefreshFoldersConnection.Visible = True
            End If
        Else 'if error
            lblMessage.Text = ProcessLoginError(result)
        End If
        btSave.Enabled = True
    End Sub
    Private Sub btClose_Click(sender As Object, e As EventArgs) Handles btClose.Click
        Me.Close()
    End Sub

    Private Sub BtRefresh_Click(sender As Object, e As EventArgs) Handles BtRefreshFoldersConnection.Click
        ' Every connected watcher is disconnected first so that rebuilt watchers do not attach a
        ' second time to the same folders.
        If CreateDocByRegisterTemplateEvents IsNot Nothing Then
            For Each t As CreateDocByRegisterTemplate In CreateDocByRegisterTemplateEvents
                If t.IsConnected Then t.RemoveConnection()
            Next
        End If
        If CustomEmailEvents IsNot Nothing Then
            If CustomEmailEvents.IsConnected Then CustomEmailEvents.RemoveConnection()
            CustomEmailEvents = Nothing
        End If
        If GetContext().Login(2, False) Then
            Try
                ' Email events are created again only when ReplyEmailDocTypeID has a value;
                ' otherwise CustomEmailEvents stays Nothing after the teardown above.
                If Not String.IsNullOrEmpty(CStr(Application("ReplyEmailDocTypeID"))) Then CustomEmailEvents = New OriginalEmailEvents(AdxModule)
                Dim ds As DataSet = ListEmailFolders()
                ' With no valid folder list the handler leaves after every folder connection has
                ' been removed, and none are rebuilt.
                If Not DsValid(ds) Then Exit Sub
                CreateDocByRegisterTemplateEvents = New List(Of CreateDocByRegisterTemplate)
                Dim CreateByRegister As CreateDocByRegisterTemplate = Nothing
                Dim outlookFolder As Outlook.MAPIFolder = Nothing
                ' A folder that can't be found is logged and skipped; the others still get their
                ' watcher.
                For Each row As Object In ds.Tables(0).Rows
                    Try
                        ' FolderID is converted to a string, while StoreID is passed as the raw
                        ' row value.
                        outlookFolder = OutlookApp.Session.GetFolderFromID(CStr(row("FolderID")), row("StoreID"))
                    Catch ex As Exception
                        ErrorLog(ex, "Configurations - Refresh")
                        Continue For
                    End Try
                    If outlookFolder IsNot Nothing Then
                        ' Each watcher is connected and its timer started, then it is kept in the
                        ' list so the next refresh can disconnect it.
                        CreateByRegister = New CreateDocByRegisterTemplate(AdxModule, HostApplication)
                        CreateByRegister.ConnectTo(outlookFolder, True, True)
                        CreateByRegister.StartTimer()
                        CreateDocByRegisterTemplateEvents.Add(CreateByRegister)
                    End If
                Next
                ' This success text is reached only when the folder loop finishes. Failures
                ' outside the per-folder lookup are caught below and logged without a message to
                ' the user.
                lblMessage.Text = "Ligações atualizadas com sucesso"
            Catch ex As Exception
                ErrorLog(ex, "Configurations - Refresh")
            End Try
        End If
    End Sub
End Class
