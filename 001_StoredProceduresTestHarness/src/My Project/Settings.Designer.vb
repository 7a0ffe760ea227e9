Namespace My

	Partial Friend NotInheritable Class MySettings
		Inherits System.Configuration.ApplicationSettingsBase

		Private Shared defaultInstance As MySettings = CType(System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

		Public Shared ReadOnly Property [Default]() As MySettings
			Get
				Return defaultInstance
			End Get
		End Property

		<System.Configuration.ApplicationScopedSetting(), _
		 System.Configuration.SpecialSetting(System.Configuration.SpecialSetting.ConnectionString), _
		 System.Configuration.DefaultSettingValue("Data Source=localhost;Initial Catalog=Northwind;Integrated Security=True")> _
		Public ReadOnly Property NorthwindConnectionString() As String
			Get
				Return CType(Me("NorthwindConnectionString"), String)
			End Get
		End Property
	End Class
End Namespace
