Namespace My

	<Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
	 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "11.0.0.0"), _
	 Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
	Partial Friend NotInheritable Class MySettings
		Inherits Global.System.Configuration.ApplicationSettingsBase

		Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

#Region "My.Settings Auto-Save Functionality"
#If _MyType = "WindowsForms" Then
		Private Shared addedHandler As Boolean

		Private Shared addedHandlerLockObject As New Object

		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
		Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
			If My.Application.SaveMySettingsOnExit Then
				My.Settings.Save()
			End If
		End Sub
#End If
#End Region

		Public Shared ReadOnly Property [Default]() As MySettings
			Get

#If _MyType = "WindowsForms" Then
				   If Not addedHandler Then
						SyncLock addedHandlerLockObject
							If Not addedHandler Then
								AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
								addedHandler = True
							End If
						End SyncLock
					End If
#End If
				Return defaultInstance
			End Get
		End Property

		<Global.System.Configuration.UserScopedSettingAttribute(),
		 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
		Public Property KeyBelrozoDomain() As String
			Get
				Return CStr(Me("KeyBelrozoDomain"))
			End Get
			Set
				Me("KeyBelrozoDomain") = value
			End Set
		End Property

		<Global.System.Configuration.UserScopedSettingAttribute(),
		 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
		Public Property KeyBelrozoDomain64() As String
			Get
				Return CStr(Me("KeyBelrozoDomain64"))
			End Get
			Set
				Me("KeyBelrozoDomain64") = value
			End Set
		End Property

		<Global.System.Configuration.UserScopedSettingAttribute(),
		 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
		Public Property MinToolbarWidth() As Boolean
			Get
				Return CBool(Me("MinToolbarWidth"))
			End Get
			Set
				Me("MinToolbarWidth") = value
			End Set
		End Property

		<Global.System.Configuration.UserScopedSettingAttribute(), _
		 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
		Public Property SlimtoolbarURL() As String
			Get
				Return CStr(Me("SlimtoolbarURL"))
			End Get
			Set
				Me("SlimtoolbarURL") = value
			End Set
		End Property

		<Global.System.Configuration.UserScopedSettingAttribute(), _
		 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
		Public Property UserAd() As String
			Get
				Return CStr(Me("UserAd"))
			End Get
			Set
				Me("UserAd") = value
			End Set
		End Property

		<Global.System.Configuration.UserScopedSettingAttribute(), _
		 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
		Public Property DefaultTaskType() As String
			Get
				Return CStr(Me("DefaultTaskType"))
			End Get
			Set
				Me("DefaultTaskType") = value
			End Set
		End Property

		<Global.System.Configuration.UserScopedSettingAttribute(), _
		 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
		Public Property HideTaskButton() As String
			Get
				Return CStr(Me("HideTaskButton"))
			End Get
			Set
				Me("HideTaskButton") = value
			End Set
		End Property

		<Global.System.Configuration.UserScopedSettingAttribute(), _
		 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
		Public Property HideficheroButton() As String
			Get
				Return CStr(Me("HideficheroButton"))
			End Get
			Set
				Me("HideficheroButton") = value
			End Set
		End Property

		Public Property SoapExceptionTimeOut() As Integer
			Get
				Return CInt(Me("SoapExceptionTimeOut"))
			End Get
			Set
				Me("SoapExceptionTimeOut") = value
			End Set
		End Property


		Public Property Mode() As String
			Get
				Return CStr(Me("Mode"))
			End Get
			Set
				Me("Mode") = value
			End Set
		End Property
	End Class
End Namespace
