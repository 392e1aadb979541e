Namespace My
    ''' <summary>
    ''' User settings of the savegame viewer: the documents folder, and the chosen savegame and
    ''' profile.
    ''' </summary>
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
        Public Property DocsPath() As String
            Get
                Return CType(Me("DocsPath"), String)
            End Get
            Set
                Me("DocsPath") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property SaveGame() As String
            Get
                Return CType(Me("SaveGame"), String)
            End Get
            Set
                Me("SaveGame") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property ProfileGame() As String
            Get
                Return CType(Me("ProfileGame"), String)
            End Get
            Set
                Me("ProfileGame") = Value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty
        Friend ReadOnly Property Settings() As Global.FS15_ModmanagerPro.My.MySettings
            Get
                Return Global.FS15_ModmanagerPro.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
