Namespace My

    ' User settings, saved per user. dirName is the folder last picked in "Add files from folder".
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property dirName() As String
            Get
                Return CType(Me("dirName"), String)
            End Get
            Set
                Me("dirName") = Value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.TextView.My.MySettings
            Get
                Return Global.TextView.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
