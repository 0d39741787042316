<Global.System.Runtime.InteropServices.GuidAttribute("1406C7AF-7010-4BD6-922D-B3BAC471D04A"), _
 Global.System.Runtime.InteropServices.ProgIdAttribute("RaldaRia.AddinModule")> _
Partial Public Class AddinModule
    Inherits AddinExpress.MSO.ADXAddinModule

    'NOTE: The following procedure is required by AddinDesigner
    'It can be modified using AddinDesigner.  
    'Do not modify it using the code editor.
    Private components As System.ComponentModel.IContainer
    Friend WithEvents ImageList As System.Windows.Forms.ImageList
    Friend WithEvents AdxOlFormsManager1 As AddinExpress.OL.ADXOlFormsManager
    Friend WithEvents ExplorerForm As AddinExpress.OL.ADXOlFormsCollectionItem
    Friend WithEvents adxOutlookEvents As AddinExpress.MSO.ADXOutlookAppEvents
    Friend WithEvents InspectorForm As AddinExpress.OL.ADXOlFormsCollectionItem
    Private WithEvents AdxRibbonTabMail As AddinExpress.MSO.ADXRibbonTab
    Friend WithEvents AdxRibbonGroupRegister As AddinExpress.MSO.ADXRibbonGroup
    Friend WithEvents AdxRibbonBoxRegister As AddinExpress.MSO.ADXRibbonBox
    Friend WithEvents AdxRibbonButtonInternal As AddinExpress.MSO.ADXRibbonButton
    Friend WithEvents AdxRibbonButtonIncoming As AddinExpress.MSO.ADXRibbonButton
    Friend WithEvents AdxRibbonButtonOutgoing As AddinExpress.MSO.ADXRibbonButton
    Friend WithEvents AdxRibbonGroupSend As AddinExpress.MSO.ADXRibbonGroup
    Friend WithEvents AdxRibbonBoxSend As AddinExpress.MSO.ADXRibbonBox
    Friend WithEvents AdxRibbonButtonSend As AddinExpress.MSO.ADXRibbonButton
    Friend WithEvents AdxRibbonGroupConfigurations As AddinExpress.MSO.ADXRibbonGroup
    Friend WithEvents AdxRibbonBoxConfigurations As AddinExpress.MSO.ADXRibbonBox
    Friend WithEvents AdxRibbonButtonConfigurations As AddinExpress.MSO.ADXRibbonButton
    Private WithEvents AdxRibbonTabContacts As AddinExpress.MSO.ADXRibbonTab
    Friend WithEvents AdxRibbonGroupImporteContacts As AddinExpress.MSO.ADXRibbonGroup
    Friend WithEvents AdxRibbonBoxImporteContacts As AddinExpress.MSO.ADXRibbonBox
    Friend WithEvents AdxRibbonButtonImporteContacts As AddinExpress.MSO.ADXRibbonButton
    Friend WithEvents AdxRibbonGroupConfigurationsContacts As AddinExpress.MSO.ADXRibbonGroup
    Friend WithEvents AdxRibbonBoxConfigurationsContacts As AddinExpress.MSO.ADXRibbonBox
    Friend WithEvents AdxRibbonButtonConfigurationsContacts As AddinExpress.MSO.ADXRibbonButton
    Private WithEvents AdxRibbonTabTasks As AddinExpress.MSO.ADXRibbonTab
    Friend WithEvents AdxRibbonGroupImportTasks As AddinExpress.MSO.ADXRibbonGroup
    Friend WithEvents AdxRibbonBoxImportTasks As AddinExpress.MSO.ADXRibbonBox
    Friend WithEvents AdxRibbonButtonImportTasks As AddinExpress.MSO.ADXRibbonButton
    Private WithEvents AdxRibbonTabWordExcelPowerPoint As AddinExpress.MSO.ADXRibbonTab
    Friend WithEvents AdxRibbonGroupWordExcelPowerPoint As AddinExpress.MSO.ADXRibbonGroup
    Friend WithEvents AdxRibbonBoxWordExcelPowerPoint As AddinExpress.MSO.ADXRibbonBox
    Friend WithEvents AdxRibbonButtonWordExcelPowerPointSend As AddinExpress.MSO.ADXRibbonButton
    Private WithEvents AdxRibbonTabMailRead As AddinExpress.MSO.ADXRibbonTab
    Friend WithEvents AdxRibbonGroupMailReadRegister As AddinExpress.MSO.ADXRibbonGroup
    Friend WithEvents AdxRibbonBoxMailReadRegister As AddinExpress.MSO.ADXRibbonBox
    Friend WithEvents AdxRibbonButtonMailReadInternal As AddinExpress.MSO.ADXRibbonButton
    Friend WithEvents AdxRibbonButtonMailReadOutgoing As AddinExpress.MSO.ADXRibbonButton
    Private WithEvents AdxRibbonContextMenuFolder As AddinExpress.MSO.ADXRibbonContextMenu
    Friend WithEvents AdxRibbonButtonFolder As AddinExpress.MSO.ADXRibbonButton
    Friend WithEvents FormFolderConfig As FolderConfig
    Friend WithEvents FormImportContactsConfig As ImportContactsConfig
    Friend WithEvents FormConfigurations As Configurations
    Friend WithEvents FormEmailTemplates As EmailTemplates
    Friend WithEvents AdxRibbonGroupMailReadEmailTemplates As AddinExpress.MSO.ADXRibbonGroup
    Friend WithEvents AdxRibbonBoxMailReadEmailTemplates As AddinExpress.MSO.ADXRibbonBox
    Friend WithEvents AdxRibbonButtonMailReadEmailTemplate As AddinExpress.MSO.ADXRibbonButton

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AddinModule))
        Me.ImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.AdxOlFormsManager1 = New AddinExpress.OL.ADXOlFormsManager(Me.components)
        Me.ExplorerForm = New AddinExpress.OL.ADXOlFormsCollectionItem(Me.components)
        Me.InspectorForm = New AddinExpress.OL.ADXOlFormsCollectionItem(Me.components)
        Me.adxOutlookEvents = New AddinExpress.MSO.ADXOutlookAppEvents(Me.components)
        Me.AdxRibbonTabMail = New AddinExpress.MSO.ADXRibbonTab(Me.components)
        Me.AdxRibbonGroupRegister = New AddinExpress.MSO.ADXRibbonGroup(Me.components)
        Me.AdxRibbonBoxRegister = New AddinExpress.MSO.ADXRibbonBox(Me.components)
        Me.AdxRibbonButtonIncoming = New AddinExpress.MSO.ADXRibbonButton(Me.components)
        Me.AdxRibbonButtonOutgoing = New AddinExpress.MSO.ADXRibbonButton(Me.components)
        Me.AdxRibbonButtonInternal = New AddinExpress.MSO.ADXRibbonButton(Me.components)
        Me.AdxRibbonGroupSend = New AddinExpress.MSO.ADXRibbonGroup(Me.components)
        Me.AdxRibbonBoxSend = New AddinExpress.MSO.ADXRibbonBox(Me.components)
        Me.AdxRibbonButtonSend = New AddinExpress.MSO.ADXRibbonButton(Me.components)
        Me.AdxRibbonGroupConfigurations = New AddinExpress.MSO.ADXRibbonGroup(Me.components)
        Me.AdxRibbonBoxConfigurations = New AddinExpress.MSO.ADXRibbonBox(Me.components)
        Me.AdxRibbonButtonConfigurations = New AddinExpress.MSO.ADXRibbonButton(Me.components)
        Me.AdxRibbonTabContacts = New AddinExpress.MSO.ADXRibbonTab(Me.components)
        Me.AdxRibbonGroupImporteContacts = New AddinExpress.MSO.ADXRibbonGroup(Me.components)
        Me.AdxRibbonBoxImporteContacts = New AddinExpress.MSO.ADXRibbonBox(Me.components)
        Me.AdxRibbonButtonImporteContacts = New AddinExpress.MSO.ADXRibbonButton(Me.components)
        Me.AdxRibbonGroupConfigurationsContacts = New AddinExpress.MSO.ADXRibbonGroup(Me.components)
        Me.AdxRibbonBoxConfigurationsContacts = New AddinExpress.MSO.ADXRibbonBox(Me.components)
        Me.AdxRibbonButtonConfigurationsContacts = New AddinExpress.MSO.ADXRibbonButton(Me.components)
        Me.AdxRibbonTabTasks = New AddinExpress.MSO.ADXRibbonTab(Me.components)
        Me.AdxRibbonGroupImportTasks = New AddinExpress.MSO.ADXRibbonGroup(Me.components)
        Me.AdxRibbonBoxImportTasks = New AddinExpress.MSO.ADXRibbonBox(Me.components)
        Me.AdxRibbonButtonImportTasks = New AddinExpress.MSO.ADXRibbonButton(Me.components)
        Me.AdxRibbonTabWordExcelPowerPoint = New AddinExpress.MSO.ADXRibbonTab(Me.components)
        Me.AdxRibbonGroupWordExcelPowerPoint = New AddinExpress.MSO.ADXRibbonGroup(Me.components)
        Me.AdxRibbonBoxWordExcelPowerPoint = New AddinExpress.MSO.ADXRibbonBox(Me.components)
        Me.AdxRibbonButtonWordExcelPowerPointSend = New AddinExpress.MSO.ADXRibbonButton(Me.components)
        Me.AdxRibbonTabMailRead = New AddinExpress.MSO.ADXRibbonTab(Me.components)
        Me.AdxRibbonGroupMailReadRegister = New AddinExpress.MSO.ADXRibbonGroup(Me.components)
        Me.AdxRibbonBoxMailReadRegister = New AddinExpress.MSO.ADXRibbonBox(Me.components)
        Me.AdxRibbonButtonMailReadInternal = New AddinExpress.MSO.ADXRibbonButton(Me.components)
        Me.AdxRibbonButtonMailReadOutgoing = New AddinExpress.MSO.ADXRibbonButton(Me.components)
        Me.AdxRibbonContextMenuFolder = New AddinExpress.MSO.ADXRibbonContextMenu(Me.components)
        Me.AdxRibbonButtonFolder = New AddinExpress.MSO.ADXRibbonButton(Me.components)
        Me.AdxRibbonGroupMailReadEmailTemplates = New AddinExpress.MSO.ADXRibbonGroup(Me.components)
        Me.AdxRibbonBoxMailReadEmailTemplates = New AddinExpress.MSO.ADXRibbonBox(Me.components)
        Me.AdxRibbonButtonMailReadEmailTemplate = New AddinExpress.MSO.ADXRibbonButton(Me.components)
        '
        'ImageList
        '
        Me.ImageList.ImageStream = CType(resources.GetObject("ImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList.Images.SetKeyName(0, "icon_white.png")
        Me.ImageList.Images.SetKeyName(1, "SaveIncoming_32x32.png")
        Me.ImageList.Images.SetKeyName(2, "SaveInternal_32x32.png")
        Me.ImageList.Images.SetKeyName(3, "SaveOutgoing_32x32.png")
        Me.ImageList.Images.SetKeyName(4, "SendToBelrozo_32x32.png")
        Me.ImageList.Images.SetKeyName(5, "Configuracoes_32x32.png")
        Me.ImageList.Images.SetKeyName(6, "ImportarContactos_32x32.png")
        Me.ImageList.Images.SetKeyName(7, "ImportarTarefas_32x32.png")
        '
        'AdxOlFormsManager1
        '
        Me.AdxOlFormsManager1.Items.Add(Me.ExplorerForm)
        Me.AdxOlFormsManager1.Items.Add(Me.InspectorForm)
        Me.AdxOlFormsManager1.SetOwner(Me)
        '
        'ExplorerForm
        '
        Me.ExplorerForm.AlwaysShowHeader = True
        Me.ExplorerForm.Cached = CType(2, AddinExpress.OL.ADXOlCachingStrategy)
        Me.ExplorerForm.ExplorerAllowedDropRegions = CType(131071, AddinExpress.OL.ADXOlExplorerAllowedDropRegions)
        Me.ExplorerForm.ExplorerItemTypes = CType(1, AddinExpress.OL.ADXOlExplorerItemTypes)
        Me.ExplorerForm.ExplorerLayout = CType(13, AddinExpress.OL.ADXOlExplorerLayout)
        Me.ExplorerForm.ExplorerMessageClass = "RaldaRia.NewDocExplorer"
        Me.ExplorerForm.FormClassName = "RaldaRia.NewDocExplorer"
        Me.ExplorerForm.InspectorAllowedDropRegions = CType(31, AddinExpress.OL.ADXOlInspectorAllowedDropRegions)
        Me.ExplorerForm.InspectorLayout = CType(2, AddinExpress.OL.ADXOlInspectorLayout)
        Me.ExplorerForm.IsDragDropAllowed = True
        Me.ExplorerForm.RestoreFromMinimizedState = True
        '
        'InspectorForm
        '
        Me.InspectorForm.AlwaysShowHeader = True
        Me.InspectorForm.Cached = CType(0, AddinExpress.OL.ADXOlCachingStrategy)
        Me.InspectorForm.FormClassName = "RaldaRia.NewDocInspector"
        Me.InspectorForm.InspectorAllowedDropRegions = CType(31, AddinExpress.OL.ADXOlInspectorAllowedDropRegions)
        Me.InspectorForm.InspectorItemTypes = CType(512, AddinExpress.OL.ADXOlInspectorItemTypes)
        Me.InspectorForm.InspectorLayout = CType(3, AddinExpress.OL.ADXOlInspectorLayout)
        Me.InspectorForm.InspectorMode = CType(2, AddinExpress.OL.ADXOlInspectorMode)
        Me.InspectorForm.IsDragDropAllowed = True
        Me.InspectorForm.RestoreFromMinimizedState = True
        '
        'AdxRibbonTabMail
        '
        Me.AdxRibbonTabMail.Caption = "Belrozo"
        Me.AdxRibbonTabMail.Controls.Add(Me.AdxRibbonGroupRegister)
        Me.AdxRibbonTabMail.Controls.Add(Me.AdxRibbonGroupSend)
        Me.AdxRibbonTabMail.Controls.Add(Me.AdxRibbonGroupConfigurations)
        Me.AdxRibbonTabMail.Id = "adxRibbonTab_235c1742433a4b88bb5742d0ba31839d"
        Me.AdxRibbonTabMail.Ribbons = CType(16777216L, AddinExpress.MSO.ADXRibbons)
        '
        'AdxRibbonGroupRegister
        '
        Me.AdxRibbonGroupRegister.Caption = "Registar"
        Me.AdxRibbonGroupRegister.Controls.Add(Me.AdxRibbonBoxRegister)
        Me.AdxRibbonGroupRegister.Id = "adxRibbonGroup_200e9027b44e46c1b96b0a47977e97a8"
        Me.AdxRibbonGroupRegister.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AdxRibbonGroupRegister.Ribbons = CType(16777216L, AddinExpress.MSO.ADXRibbons)
        '
        'AdxRibbonBoxRegister
        '
        Me.AdxRibbonBoxRegister.Controls.Add(Me.AdxRibbonButtonIncoming)
        Me.AdxRibbonBoxRegister.Controls.Add(Me.AdxRibbonButtonOutgoing)
        Me.AdxRibbonBoxRegister.Controls.Add(Me.AdxRibbonButtonInternal)
        Me.AdxRibbonBoxRegister.Id = "adxRibbonBox_853c217133d646979d33b5eaa3bd0a2a"
        Me.AdxRibbonBoxRegister.Ribbons = CType(16777216L, AddinExpress.MSO.ADXRibbons)
        '
        'AdxRibbonButtonIncoming
        '
        Me.AdxRibbonButtonIncoming.Caption = "Entrada"
        Me.AdxRibbonButtonIncoming.Id = "adxRibbonButton_d834f7aa63fe4e279bccb7665832bb50"
        Me.AdxRibbonButtonIncoming.Image = 1
        Me.AdxRibbonButtonIncoming.ImageList = Me.ImageList
        Me.AdxRibbonButtonIncoming.ImageTransparentColor = System.Drawing.Color.Gold
        Me.AdxRibbonButtonIncoming.Ribbons = CType(16777216L, AddinExpress.MSO.ADXRibbons)
        Me.AdxRibbonButtonIncoming.Size = AddinExpress.MSO.ADXRibbonXControlSize.RibbonXControlSizeLarge
        '
        'AdxRibbonButtonOutgoing
        '
        Me.AdxRibbonButtonOutgoing.Caption = "Saída"
        Me.AdxRibbonButtonOutgoing.Id = "adxRibbonButton_fad8024abb0c41638054ee8df0cb690a"
        Me.AdxRibbonButtonOutgoing.Image = 3
        Me.AdxRibbonButtonOutgoing.ImageList = Me.ImageList
        Me.AdxRibbonButtonOutgoing.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AdxRibbonButtonOutgoing.Ribbons = CType(16777216L, AddinExpress.MSO.ADXRibbons)
        Me.AdxRibbonButtonOutgoing.Size = AddinExpress.MSO.ADXRibbonXControlSize.RibbonXControlSizeLarge
        '
        'AdxRibbonButtonInternal
        '
        Me.AdxRibbonButtonInternal.Caption = "Interno"
        Me.AdxRibbonButtonInternal.Id = "adxRibbonButton_0011d7850c394667935165cd154b4794"
        Me.AdxRibbonButtonInternal.Image = 2
        Me.AdxRibbonButtonInternal.ImageList = Me.ImageList
        Me.AdxRibbonButtonInternal.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AdxRibbonButtonInternal.Ribbons = CType(16777216L, AddinExpress.MSO.ADXRibbons)
        Me.AdxRibbonButtonInternal.Size = AddinExpress.MSO.ADXRibbonXControlSize.RibbonXControlSizeLarge
        '
        'AdxRibbonGroupSend
        '
        Me.AdxRibbonGroupSend.Caption = "Enviar"
        Me.AdxRibbonGroupSend.Controls.Add(Me.AdxRibbonBoxSend)
        Me.AdxRibbonGroupSend.Id = "adxRibbonGroup_2d721688cd4a4936b0bdb36b3e48bab4"
        Me.AdxRibbonGroupSend.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AdxRibbonGroupSend.Ribbons = CType(16777216L, AddinExpress.MSO.ADXRibbons)
        '
        'AdxRibbonBoxSend
        '
        Me.AdxRibbonBoxSend.Controls.Add(Me.AdxRibbonButtonSend)
        Me.AdxRibbonBoxSend.Id = "adxRibbonBox_5f34b13597e6475895535b8ebc051603"
        Me.AdxRibbonBoxSend.Ribbons = CType(16777216L, AddinExpress.MSO.ADXRibbons)
        '
        'AdxRibbonButtonSend
        '
        Me.AdxRibbonButtonSend.Caption = "Enviar para o Belrozo"
        Me.AdxRibbonButtonSend.Id = "adxRibbonButton_2c4fd3348d6a4599829d355c62fe8b2a"
        Me.AdxRibbonButtonSend.Image = 4
        Me.AdxRibbonButtonSend.ImageList = Me.ImageList
        Me.AdxRibbonButtonSend.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AdxRibbonButtonSend.Ribbons = CType(16777216L, AddinExpress.MSO.ADXRibbons)
        Me.AdxRibbonButtonSend.Size = AddinExpress.MSO.ADXRibbonXControlSize.RibbonXControlSizeLarge
        '
        'AdxRibbonGroupConfigurations
        '
        Me.AdxRibbonGroupConfigurations.Caption = "Configurações"
        Me.AdxRibbonGroupConfigurations.Controls.Add(Me.AdxRibbonBoxConfigurations)
        Me.AdxRibbonGroupConfigurations.Id = "adxRibbonGroup_6b02574b2b334a8fbf849a0306cf2360"
        Me.AdxRibbonGroupConfigurations.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AdxRibbonGroupConfigurations.Ribbons = CType(16777216L, AddinExpress.MSO.ADXRibbons)
        '
        'AdxRibbonBoxConfigurations
        '
        Me.AdxRibbonBoxConfigurations.Controls.Add(Me.AdxRibbonButtonConfigurations)
        Me.AdxRibbonBoxConfigurations.Id = "adxRibbonBox_c4168c2c04f1438d822851bf7ba15672"
        Me.AdxRibbonBoxConfigurations.Ribbons = CType(16777216L, AddinExpress.MSO.ADXRibbons)
        '
        'AdxRibbonButtonConfigurations
        '
        Me.AdxRibbonButtonConfigurations.Caption = "Configurações"
        Me.AdxRibbonButtonConfigurations.Id = "adxRibbonButton_c3a5acc3e3754824a6d674e6e6d50ed3"
        Me.AdxRibbonButtonConfigurations.Image = 5
        Me.AdxRibbonButtonConfigurations.ImageList = Me.ImageList
        Me.AdxRibbonButtonConfigurations.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AdxRibbonButtonConfigurations.Ribbons = CType(16777216L, AddinExpress.MSO.ADXRibbons)
        Me.AdxRibbonButtonConfigurations.Size = AddinExpress.MSO.ADXRibbonXControlSize.RibbonXControlSizeLarge
        '
        'AdxRibbonTabContacts
        '
        Me.AdxRibbonTabContacts.Caption = "Belrozo"
        Me.AdxRibbonTabContacts.Controls.Add(Me.AdxRibbonGroupImporteContacts)
        Me.AdxRibbonTabContacts.Controls.Add(Me.AdxRibbonGroupConfigurationsContacts)
        Me.AdxRibbonTabContacts.Id = "adxRibbonTab_045bee095a344694b7d9df5f2634bdce"
        Me.AdxRibbonTabContacts.Ribbons = CType(16777216L, AddinExpress.MSO.ADXRibbons)
        '
        'AdxRibbonGroupImporteContacts
        '
        Me.AdxRibbonGroupImporteContacts.Caption = "Importar"
        Me.AdxRibbonGroupImporteContacts.Controls.Add(Me.AdxRibbonBoxImporteContacts)
        Me.AdxRibbonGroupImporteContacts.Id = "adxRibbonGroup_835cab66582647dd910e4f57b3767854"
        Me.AdxRibbonGroupImporteContacts.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AdxRibbonGroupImporteContacts.Ribbons = CType(16777216L, AddinExpress.MSO.ADXRibbons)
        '
        'AdxRibbonBoxImporteContacts
        '
        Me.AdxRibbonBoxImporteContacts.Controls.Add(Me.AdxRibbonButtonImporteContacts)
        Me.AdxRibbonBoxImporteContacts.Id = "adxRibbonBox_4aa97963c59a40d8acbdf6db95530de5"
        Me.AdxRibbonBoxImporteContacts.Ribbons = CType(16777216L, AddinExpress.MSO.ADXRibbons)
        '
        'AdxRibbonButtonImporteContacts
        '
        Me.AdxRibbonButtonImporteContacts.Caption = "Importar contactos do Belrozo"
        Me.AdxRibbonButtonImporteContacts.Id = "adxRibbonButton_844e78893d284dd1a577e7ce30f596c8"
        Me.AdxRibbonButtonImporteContacts.Image = 6
        Me.AdxRibbonButtonImporteContacts.ImageList = Me.ImageList
        Me.AdxRibbonButtonImporteContacts.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AdxRibbonButtonImporteContacts.Ribbons = CType(16777216L, AddinExpress.MSO.ADXRibbons)
        Me.AdxRibbonButtonImporteContacts.Size = AddinExpress.MSO.ADXRibbonXControlSize.RibbonXControlSizeLarge
        '
        'AdxRibbonGroupConfigurationsContacts
        '
        Me.AdxRibbonGroupConfigurationsContacts.Caption = "Definições"
        Me.AdxRibbonGroupConfigurationsContacts.Controls.Add(Me.AdxRibbonBoxConfigurationsContacts)
        Me.AdxRibbonGroupConfigurationsContacts.Id = "adxRibbonGroup_2bdb9c07bc8a4e4cb9141a4cf2117371"
        Me.AdxRibbonGroupConfigurationsContacts.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AdxRibbonGroupConfigurationsContacts.Ribbons = CType(16777216L, AddinExpress.MSO.ADXRibbons)
        '
        'AdxRibbonBoxConfigurationsContacts
        '
        Me.AdxRibbonBoxConfigurationsContacts.Controls.Add(Me.AdxRibbonButtonConfigurationsContacts)
        Me.AdxRibbonBoxConfigurationsContacts.Id = "adxRibbonBox_bfd2de1b527a4841aedd6629a1598bd1"
        Me.AdxRibbonBoxConfigurationsContacts.Ribbons = CType(16777216L, AddinExpress.MSO.ADXRibbons)
        '
        'AdxRibbonButtonConfigurationsContacts
        '
        Me.AdxRibbonButtonConfigurationsContacts.Caption = "Definições"
        Me.AdxRibbonButtonConfigurationsContacts.Id = "adxRibbonButton_f86a5bd40b1b4b419cd88dac65392ffa"
        Me.AdxRibbonButtonConfigurationsContacts.Image = 5
        Me.AdxRibbonButtonConfigurationsContacts.ImageList = Me.ImageList
        Me.AdxRibbonButtonConfigurationsContacts.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AdxRibbonButtonConfigurationsContacts.Ribbons = CType(16777216L, AddinExpress.MSO.ADXRibbons)
        Me.AdxRibbonButtonConfigurationsContacts.Size = AddinExpress.MSO.ADXRibbonXControlSize.RibbonXControlSizeLarge
        '
        'AdxRibbonTabTasks
        '
        Me.AdxRibbonTabTasks.Caption = "Belrozo"
        Me.AdxRibbonTabTasks.Controls.Add(Me.AdxRibbonGroupImportTasks)
        Me.AdxRibbonTabTasks.Id = "adxRibbonTab_cbef359f7ed148eabd4947ac5d4374bc"
        Me.AdxRibbonTabTasks.Ribbons = CType(16777216L, AddinExpress.MSO.ADXRibbons)
        '
        'AdxRibbonGroupImportTasks
        '
        Me.AdxRibbonGroupImportTasks.Caption = "Importar"
        Me.AdxRibbonGroupImportTasks.Controls.Add(Me.AdxRibbonBoxImportTasks)
        Me.AdxRibbonGroupImportTasks.Id = "adxRibbonGroup_07325aacdd75461cbd0c7fae5f981e71"
        Me.AdxRibbonGroupImportTasks.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AdxRibbonGroupImportTasks.Ribbons = CType(16777216L, AddinExpress.MSO.ADXRibbons)
        '
        'AdxRibbonBoxImportTasks
        '
        Me.AdxRibbonBoxImportTasks.Controls.Add(Me.AdxRibbonButtonImportTasks)
        Me.AdxRibbonBoxImportTasks.Id = "adxRibbonBox_2a48078e2c8b4d108a503df6fa2de711"
        Me.AdxRibbonBoxImportTasks.Ribbons = CType(16777216L, AddinExpress.MSO.ADXRibbons)
        '
        'AdxRibbonButtonImportTasks
        '
        Me.AdxRibbonButtonImportTasks.Caption = "Importar tarefas do Belrozo"
        Me.AdxRibbonButtonImportTasks.Id = "adxRibbonButton_013233c308b44f36867dc8ed3e21c27e"
        Me.AdxRibbonButtonImportTasks.Image = 7
        Me.AdxRibbonButtonImportTasks.ImageList = Me.ImageList
        Me.AdxRibbonButtonImportTasks.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AdxRibbonButtonImportTasks.Ribbons = CType(16777216L, AddinExpress.MSO.ADXRibbons)
        Me.AdxRibbonButtonImportTasks.Size = AddinExpress.MSO.ADXRibbonXControlSize.RibbonXControlSizeLarge
        '
        'AdxRibbonTabWordExcelPowerPoint
        '
        Me.AdxRibbonTabWordExcelPowerPoint.Caption = "Belrozo"
        Me.AdxRibbonTabWordExcelPowerPoint.Controls.Add(Me.AdxRibbonGroupWordExcelPowerPoint)
        Me.AdxRibbonTabWordExcelPowerPoint.Id = "adxRibbonTab_f9b83bb68f3d4371a4dcb126e5a154cf"
        Me.AdxRibbonTabWordExcelPowerPoint.Ribbons = CType(5767168L, AddinExpress.MSO.ADXRibbons)
        '
        'AdxRibbonGroupWordExcelPowerPoint
        '
        Me.AdxRibbonGroupWordExcelPowerPoint.Caption = "Enviar"
        Me.AdxRibbonGroupWordExcelPowerPoint.Controls.Add(Me.AdxRibbonBoxWordExcelPowerPoint)
        Me.AdxRibbonGroupWordExcelPowerPoint.Id = "adxRibbonGroup_24ca0a504d05411798867ee7254bb8a2"
        Me.AdxRibbonGroupWordExcelPowerPoint.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AdxRibbonGroupWordExcelPowerPoint.Ribbons = CType(5767168L, AddinExpress.MSO.ADXRibbons)
        '
        'AdxRibbonBoxWordExcelPowerPoint
        '
        Me.AdxRibbonBoxWordExcelPowerPoint.Controls.Add(Me.AdxRibbonButtonWordExcelPowerPointSend)
        Me.AdxRibbonBoxWordExcelPowerPoint.Id = "adxRibbonBox_1667a3b96c9e45ee8b91d669b5563f9e"
        Me.AdxRibbonBoxWordExcelPowerPoint.Ribbons = CType(5767168L, AddinExpress.MSO.ADXRibbons)
        '
        'AdxRibbonButtonWordExcelPowerPointSend
        '
        Me.AdxRibbonButtonWordExcelPowerPointSend.Caption = "Enviar para o Belrozo"
        Me.AdxRibbonButtonWordExcelPowerPointSend.Id = "adxRibbonButton_ae66d886b9db4666b4779282e429d6c5"
        Me.AdxRibbonButtonWordExcelPowerPointSend.Image = 4
        Me.AdxRibbonButtonWordExcelPowerPointSend.ImageList = Me.ImageList
        Me.AdxRibbonButtonWordExcelPowerPointSend.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AdxRibbonButtonWordExcelPowerPointSend.Ribbons = CType(5767168L, AddinExpress.MSO.ADXRibbons)
        Me.AdxRibbonButtonWordExcelPowerPointSend.Size = AddinExpress.MSO.ADXRibbonXControlSize.RibbonXControlSizeLarge
        '
        'AdxRibbonTabMailRead
        '
        Me.AdxRibbonTabMailRead.Caption = "Belrozo"
        Me.AdxRibbonTabMailRead.Controls.Add(Me.AdxRibbonGroupMailReadRegister)
        Me.AdxRibbonTabMailRead.Controls.Add(Me.AdxRibbonGroupMailReadEmailTemplates)
        Me.AdxRibbonTabMailRead.Id = "adxRibbonTab_1213513251b44098944175d5da1759b1"
        Me.AdxRibbonTabMailRead.Ribbons = CType(2L, AddinExpress.MSO.ADXRibbons)
        '
        'AdxRibbonGroupMailReadRegister
        '
        Me.AdxRibbonGroupMailReadRegister.Caption = "Registar"
        Me.AdxRibbonGroupMailReadRegister.Controls.Add(Me.AdxRibbonBoxMailReadRegister)
        Me.AdxRibbonGroupMailReadRegister.Id = "adxRibbonGroup_71985adc64f54c3aacab20c66e3eda74"
        Me.AdxRibbonGroupMailReadRegister.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AdxRibbonGroupMailReadRegister.Ribbons = CType(2L, AddinExpress.MSO.ADXRibbons)
        '
        'AdxRibbonBoxMailReadRegister
        '
        Me.AdxRibbonBoxMailReadRegister.Controls.Add(Me.AdxRibbonButtonMailReadInternal)
        Me.AdxRibbonBoxMailReadRegister.Controls.Add(Me.AdxRibbonButtonMailReadOutgoing)
        Me.AdxRibbonBoxMailReadRegister.Id = "adxRibbonBox_4c413027a2444e35a5ecf9bff92f889b"
        Me.AdxRibbonBoxMailReadRegister.Ribbons = CType(2L, AddinExpress.MSO.ADXRibbons)
        '
        'AdxRibbonButtonMailReadInternal
        '
        Me.AdxRibbonButtonMailReadInternal.Caption = "Registar Interno"
        Me.AdxRibbonButtonMailReadInternal.Id = "adxRibbonButton_dc824d36686f4276ab9c18f7f93534a7"
        Me.AdxRibbonButtonMailReadInternal.Image = 2
        Me.AdxRibbonButtonMailReadInternal.ImageList = Me.ImageList
        Me.AdxRibbonButtonMailReadInternal.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AdxRibbonButtonMailReadInternal.Ribbons = CType(2L, AddinExpress.MSO.ADXRibbons)
        Me.AdxRibbonButtonMailReadInternal.Size = AddinExpress.MSO.ADXRibbonXControlSize.RibbonXControlSizeLarge
        '
        'AdxRibbonButtonMailReadOutgoing
        '
        Me.AdxRibbonButtonMailReadOutgoing.Caption = "Registar Saída"
        Me.AdxRibbonButtonMailReadOutgoing.Id = "adxRibbonButton_9ef35a35ee844361a55c323c95275b7e"
        Me.AdxRibbonButtonMailReadOutgoing.Image = 3
        Me.AdxRibbonButtonMailReadOutgoing.ImageList = Me.ImageList
        Me.AdxRibbonButtonMailReadOutgoing.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AdxRibbonButtonMailReadOutgoing.Ribbons = CType(2L, AddinExpress.MSO.ADXRibbons)
        Me.AdxRibbonButtonMailReadOutgoing.Size = AddinExpress.MSO.ADXRibbonXControlSize.RibbonXControlSizeLarge
        '
        'AdxRibbonContextMenuFolder
        '
        Me.AdxRibbonContextMenuFolder.ContextMenuNames.AddRange(New String() {"Outlook.Explorer.ContextMenuFolder"})
        Me.AdxRibbonContextMenuFolder.Controls.Add(Me.AdxRibbonButtonFolder)
        Me.AdxRibbonContextMenuFolder.Ribbons = CType(16777216L, AddinExpress.MSO.ADXRibbons)
        '
        'AdxRibbonButtonFolder
        '
        Me.AdxRibbonButtonFolder.Caption = "Configurar em Belrozo"
        Me.AdxRibbonButtonFolder.Id = "adxRibbonButton_2c2ec94c756e47ca9ebc4ec88718c453"
        Me.AdxRibbonButtonFolder.Image = 4
        Me.AdxRibbonButtonFolder.ImageList = Me.ImageList
        Me.AdxRibbonButtonFolder.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AdxRibbonButtonFolder.Ribbons = CType(16777216L, AddinExpress.MSO.ADXRibbons)
        '
        'AdxRibbonGroupMailReadEmailTemplates
        '
        Me.AdxRibbonGroupMailReadEmailTemplates.Caption = "Templates de Email"
        Me.AdxRibbonGroupMailReadEmailTemplates.Controls.Add(Me.AdxRibbonBoxMailReadEmailTemplates)
        Me.AdxRibbonGroupMailReadEmailTemplates.Id = "adxRibbonGroup_73e2e160de0e4acf8a3985bab0279621"
        Me.AdxRibbonGroupMailReadEmailTemplates.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AdxRibbonGroupMailReadEmailTemplates.Ribbons = CType(2L, AddinExpress.MSO.ADXRibbons)
        '
        'AdxRibbonBoxMailReadEmailTemplates
        '
        Me.AdxRibbonBoxMailReadEmailTemplates.Controls.Add(Me.AdxRibbonButtonMailReadEmailTemplate)
        Me.AdxRibbonBoxMailReadEmailTemplates.Id = "adxRibbonBox_838f0ab2298043499eede170a1489355"
        Me.AdxRibbonBoxMailReadEmailTemplates.Ribbons = CType(2L, AddinExpress.MSO.ADXRibbons)
        '
        'AdxRibbonButtonMailReadEmailTemplate
        '
        Me.AdxRibbonButtonMailReadEmailTemplate.Caption = "Templates"
        Me.AdxRibbonButtonMailReadEmailTemplate.Id = "adxRibbonButton_0654be55073a493eb48bf176305292b3"
        Me.AdxRibbonButtonMailReadEmailTemplate.Image = 4
        Me.AdxRibbonButtonMailReadEmailTemplate.ImageList = Me.ImageList
        Me.AdxRibbonButtonMailReadEmailTemplate.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.AdxRibbonButtonMailReadEmailTemplate.Ribbons = CType(2L, AddinExpress.MSO.ADXRibbons)
        Me.AdxRibbonButtonMailReadEmailTemplate.Size = AddinExpress.MSO.ADXRibbonXControlSize.RibbonXControlSizeLarge
        '
        'AddinModule
        '
        Me.AddinName = "RaldaRia"
        Me.RegisterForAllUsers = True
        Me.SupportedApps = CType(15, AddinExpress.MSO.ADXOfficeHostApp)

    End Sub
    Public Overrides Function GetContainer() As System.ComponentModel.IContainer
        If components Is Nothing Then
            components = New System.ComponentModel.Container
        End If
        Return components
    End Function

    <System.Runtime.InteropServices.ComRegisterFunctionAttribute()> _
    Public Shared Sub AddinRegister(ByVal t As Type)
        AddinExpress.MSO.ADXAddinModule.ADXRegister(t)
    End Sub
    <System.Runtime.InteropServices.ComUnregisterFunctionAttribute()> _
    Public Shared Sub AddinUnregister(ByVal t As Type)
        AddinExpress.MSO.ADXAddinModule.ADXUnregister(t)
    End Sub

    Public Overrides Sub UninstallControls()
        MyBase.UninstallControls()
    End Sub
End Class
