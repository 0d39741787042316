Namespace My

	Partial Friend NotInheritable Class MySettings
		''' <summary>
		''' The user-scoped attribute makes each value saved per Windows user, and the getter and
		''' setter reach it through the base indexer with a key string that must match the setting's
		''' name exactly, so a rename has to change both strings.
		''' </summary>
		<Global.System.Configuration.UserScopedSettingAttribute(),
		 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
		Public Property MinToolbarWidth() As Boolean
			Get
				' CBool converts the stored object and throws if it holds something that cannot be
				' read as a Boolean.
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

		''' <summary>
		''' Declared as String rather than Boolean, so callers compare text instead of testing a
		''' flag.
		''' </summary>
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

		''' <summary>
		''' Same string-typed pattern as HideTaskButton, read and written under its own key.
		''' </summary>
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

		''' <summary>
		''' CInt converts the stored object on every read and throws when it holds a non-numeric
		''' value.
		''' </summary>
		<Global.System.Configuration.UserScopedSettingAttribute(), _
		 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
		Public Property SoapExceptionTimeOut() As Integer
			Get
				Return CInt(Me("SoapExceptionTimeOut"))
			End Get
			Set
				Me("SoapExceptionTimeOut") = value
			End Set
		End Property


		''' <summary>
		''' Plain string setting with no validation here, so any text is accepted on write.
		''' </summary>
		<Global.System.Configuration.UserScopedSettingAttribute(), _
		 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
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
