Option Strict On
Option Explicit On

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class GlobalResources
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        Friend Sub New()
            MyBase.New()
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("RaldaRia.GlobalResources", GetType(GlobalResources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend Shared ReadOnly Property Access_Data_Saved_Successfully() As String
            Get
                Return ResourceManager.GetString("Access_Data_Saved_Successfully", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Button_Close() As String
            Get
                Return ResourceManager.GetString("Button_Close", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Button_Contacts_Definitions() As String
            Get
                Return ResourceManager.GetString("Button_Contacts_Definitions", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Button_Contacts_Definitions_Description() As String
            Get
                Return ResourceManager.GetString("Button_Contacts_Definitions_Description", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Button_Contacts_Import() As String
            Get
                Return ResourceManager.GetString("Button_Contacts_Import", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Button_Incoming() As String
            Get
                Return ResourceManager.GetString("Button_Incoming", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Button_Internal() As String
            Get
                Return ResourceManager.GetString("Button_Internal", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Button_Outgoing() As String
            Get
                Return ResourceManager.GetString("Button_Outgoing", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Button_Registar_Outgoing() As String
            Get
                Return ResourceManager.GetString("Button_Registar_Outgoing", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Button_Register() As String
            Get
                Return ResourceManager.GetString("Button_Register", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Button_Register_Internal() As String
            Get
                Return ResourceManager.GetString("Button_Register_Internal", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Button_Send_To_Belrozo() As String
            Get
                Return ResourceManager.GetString("Button_Send_To_Belrozo", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Button_Tasks_Import() As String
            Get
                Return ResourceManager.GetString("Button_Tasks_Import", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Button_Update() As String
            Get
                Return ResourceManager.GetString("Button_Update", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmailTemplates() As String
            Get
                Return ResourceManager.GetString("EmailTemplates", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Add_Email() As String
            Get
                Return ResourceManager.GetString("Error_Add_Email", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Connect_Server() As String
            Get
                Return ResourceManager.GetString("Error_Connect_Server", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Doc_IsClosed() As String
            Get
                Return ResourceManager.GetString("Error_Doc_IsClosed", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Email_AttachToDocument() As String
            Get
                Return ResourceManager.GetString("Error_Email_AttachToDocument", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Email_ChangeSubject() As String
            Get
                Return ResourceManager.GetString("Error_Email_ChangeSubject", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Email_SaveStatus() As String
            Get
                Return ResourceManager.GetString("Error_Email_SaveStatus", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_File_In_Checkout() As String
            Get
                Return ResourceManager.GetString("Error_File_In_Checkout", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_File_Not_In_Checkout() As String
            Get
                Return ResourceManager.GetString("Error_File_Not_In_Checkout", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_File_Not_In_Checkout_Docs() As String
            Get
                Return ResourceManager.GetString("Error_File_Not_In_Checkout_Docs", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_File_Not_In_Checkout_Entities() As String
            Get
                Return ResourceManager.GetString("Error_File_Not_In_Checkout_Entities", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_File_Not_In_Checkout_Procs() As String
            Get
                Return ResourceManager.GetString("Error_File_Not_In_Checkout_Procs", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Invalid_Operation() As String
            Get
                Return ResourceManager.GetString("Error_Invalid_Operation", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Login_Application() As String
            Get
                Return ResourceManager.GetString("Error_Login_Application", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Login_Authentication() As String
            Get
                Return ResourceManager.GetString("Error_Login_Authentication", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Login_EmptyUserName() As String
            Get
                Return ResourceManager.GetString("Error_Login_EmptyUserName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Login_Belrozo() As String
            Get
                Return ResourceManager.GetString("Error_Login_Belrozo", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Login_InvalidAccessData() As String
            Get
                Return ResourceManager.GetString("Error_Login_InvalidAccessData", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Login_NotConfigured() As String
            Get
                Return ResourceManager.GetString("Error_Login_NotConfigured", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Login_ReadConfiguration() As String
            Get
                Return ResourceManager.GetString("Error_Login_ReadConfiguration", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_No_Doc_Open() As String
            Get
                Return ResourceManager.GetString("Error_No_Doc_Open", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Reading_Registry_Key() As String
            Get
                Return ResourceManager.GetString("Error_Reading_Registry_Key", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Registering_The_Email_In_Fledoc() As String
            Get
                Return ResourceManager.GetString("Error_Registering_The_Email_In_Fledoc", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Saving_File() As String
            Get
                Return ResourceManager.GetString("Error_Saving_File", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Sending_To_Belrozo() As String
            Get
                Return ResourceManager.GetString("Error_Sending_To_Belrozo", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Sent_Items_Folder_Not_Found() As String
            Get
                Return ResourceManager.GetString("Error_Sent_Items_Folder_Not_Found", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Updating_File() As String
            Get
                Return ResourceManager.GetString("Error_Updating_File", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Import() As String
            Get
                Return ResourceManager.GetString("Import", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Label_AccessData() As String
            Get
                Return ResourceManager.GetString("Label_AccessData", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Label_Add_Emails() As String
            Get
                Return ResourceManager.GetString("Label_Add_Emails", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Label_Cancelled_Operation() As String
            Get
                Return ResourceManager.GetString("Label_Cancelled_Operation", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Label_Close() As String
            Get
                Return ResourceManager.GetString("Label_Close", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Label_Configuration() As String
            Get
                Return ResourceManager.GetString("Label_Configuration", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Label_Controled() As String
            Get
                Return ResourceManager.GetString("Label_Controled", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Label_Domain() As String
            Get
                Return ResourceManager.GetString("Label_Domain", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Label_Import_Contacts() As String
            Get
                Return ResourceManager.GetString("Label_Import_Contacts", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Label_Login() As String
            Get
                Return ResourceManager.GetString("Label_Login", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Label_No_Subject_Email() As String
            Get
                Return ResourceManager.GetString("Label_No_Subject_Email", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Label_Operation_Succeeded() As String
            Get
                Return ResourceManager.GetString("Label_Operation_Succeeded", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Label_Password() As String
            Get
                Return ResourceManager.GetString("Label_Password", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Label_Save() As String
            Get
                Return ResourceManager.GetString("Label_Save", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Label_Save_Answer() As String
            Get
                Return ResourceManager.GetString("Label_Save_Answer", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Label_Save_Data() As String
            Get
                Return ResourceManager.GetString("Label_Save_Data", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Label_Subject() As String
            Get
                Return ResourceManager.GetString("Label_Subject", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Label_Url() As String
            Get
                Return ResourceManager.GetString("Label_Url", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Label_UserName() As String
            Get
                Return ResourceManager.GetString("Label_UserName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Msg_Alert_Email_Log() As String
            Get
                Return ResourceManager.GetString("Msg_Alert_Email_Log", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Msg_Email_Already_Been_sent() As String
            Get
                Return ResourceManager.GetString("Msg_Email_Already_Been_sent", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Msg_Email_Not_Registered() As String
            Get
                Return ResourceManager.GetString("Msg_Email_Not_Registered", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Msg_Email_UserAddEmail() As String
            Get
                Return ResourceManager.GetString("Msg_Email_UserAddEmail", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Msg_Error_Create_Document() As String
            Get
                Return ResourceManager.GetString("Msg_Error_Create_Document", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Msg_Error_Create_Version() As String
            Get
                Return ResourceManager.GetString("Msg_Error_Create_Version", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Msg_Error_Load_Answer_Email() As String
            Get
                Return ResourceManager.GetString("Msg_Error_Load_Answer_Email", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Msg_Error_Load_Document() As String
            Get
                Return ResourceManager.GetString("Msg_Error_Load_Document", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Msg_Error_Load_Document_Attachments() As String
            Get
                Return ResourceManager.GetString("Msg_Error_Load_Document_Attachments", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Msg_Error_Undefined_Operation() As String
            Get
                Return ResourceManager.GetString("Msg_Error_Undefined_Operation", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Msg_Generic_Error() As String
            Get
                Return ResourceManager.GetString("Msg_Generic_Error", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Msg_Info_CheckIn_Email_Incoming() As String
            Get
                Return ResourceManager.GetString("Msg_Info_CheckIn_Email_Incoming", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Msg_Info_CheckIn_Email_Outgoing() As String
            Get
                Return ResourceManager.GetString("Msg_Info_CheckIn_Email_Outgoing", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Msg_Info_Update_Connections() As String
            Get
                Return ResourceManager.GetString("Msg_Info_Update_Connections", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Msg_Must_Save_word() As String
            Get
                Return ResourceManager.GetString("Msg_Must_Save_word", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Msg_New_Record_Email() As String
            Get
                Return ResourceManager.GetString("Msg_New_Record_Email", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Msg_One_Document_Per_Email() As String
            Get
                Return ResourceManager.GetString("Msg_One_Document_Per_Email", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Msg_Proceed_With_Sending() As String
            Get
                Return ResourceManager.GetString("Msg_Proceed_With_Sending", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Msg_Sucess_Create_Document() As String
            Get
                Return ResourceManager.GetString("Msg_Sucess_Create_Document", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Msg_Sucess_Create_Version() As String
            Get
                Return ResourceManager.GetString("Msg_Sucess_Create_Version", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NewRecord() As String
            Get
                Return ResourceManager.GetString("NewRecord", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property No() As String
            Get
                Return ResourceManager.GetString("No", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property No_Subject() As String
            Get
                Return ResourceManager.GetString("No_Subject", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Outlook_Reading_Pane_Alert() As String
            Get
                Return ResourceManager.GetString("Outlook_Reading_Pane_Alert", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Send() As String
            Get
                Return ResourceManager.GetString("Send", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Sucess_CheckIn() As String
            Get
                Return ResourceManager.GetString("Sucess_CheckIn", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Sucess_Save() As String
            Get
                Return ResourceManager.GetString("Sucess_Save", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Sucess_Update() As String
            Get
                Return ResourceManager.GetString("Sucess_Update", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Templates() As String
            Get
                Return ResourceManager.GetString("Templates", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Yes() As String
            Get
                Return ResourceManager.GetString("Yes", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
