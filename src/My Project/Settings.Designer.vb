Option Strict On
Option Explicit On

Namespace My

	Partial Friend NotInheritable Class MySettings
		Inherits Global.System.Configuration.ApplicationSettingsBase

		Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

		Public Shared ReadOnly Property [Default]() As MySettings
			Get
				Return defaultInstance
			End Get
		End Property

		' The folder that holds eco.exe; empty is the folder the program is started from.
		<Global.System.Configuration.UserScopedSettingAttribute(), _
		 Global.System.Configuration.DefaultSettingValueAttribute("")> _
		Public Property EcoPath() As String
			Get
				Return CType(Me("EcoPath"), String)
			End Get
			Set(ByVal value As String)
				Me("EcoPath") = value
			End Set
		End Property
	End Class

	<Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
	Friend Module MySettingsProperty

		Friend ReadOnly Property Settings() As Global.IrisView.My.MySettings
			Get
				Return Global.IrisView.My.MySettings.Default
			End Get
		End Property
	End Module
End Namespace
