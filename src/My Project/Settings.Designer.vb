Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Private Shared addedHandler As Boolean
        Private Shared addedHandlerLockObject As New Object

        ' Saves the settings when the application shuts down, if SaveMySettingsOnExit is set.
        Private Shared Sub AutoSaveSettings(sender As Global.System.Object, e As Global.System.EventArgs)
            If My.Application.SaveMySettingsOnExit Then
                ' Mono saves a value still at its default as empty: mark each as set to keep it.
                For Each value As Global.System.Configuration.SettingsPropertyValue In My.Settings.PropertyValues
                    value.PropertyValue = value.PropertyValue
                Next
                My.Settings.Save()
            End If
        End Sub

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property email() As String
            Get
                Return CType(Me("email"), String)
            End Get
            Set(value As String)
                Me("email") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property serial() As String
            Get
                Return CType(Me("serial"), String)
            End Get
            Set(value As String)
                Me("serial") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("on")> _
        Public Property show_ttp() As String
            Get
                Return CType(Me("show_ttp"), String)
            End Get
            Set(value As String)
                Me("show_ttp") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property may_start() As Boolean
            Get
                Return CType(Me("may_start"), Boolean)
            End Get
            Set(value As Boolean)
                Me("may_start") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property game_mode() As Boolean
            Get
                Return CType(Me("game_mode"), Boolean)
            End Get
            Set(value As Boolean)
                Me("game_mode") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("russian")> _
        Public Property translit_lang() As String
            Get
                Return CType(Me("translit_lang"), String)
            End Get
            Set(value As String)
                Me("translit_lang") = value
            End Set
        End Property

        ' The licence server that Main_Load asks; Transliter.exe.config can point it elsewhere.
        <Global.System.Configuration.ApplicationScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8420/")> _
        Public ReadOnly Property licence_server() As String
            Get
                Return CType(Me("licence_server"), String)
            End Get
        End Property
    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.Transliter.My.MySettings
            Get
                Return Global.Transliter.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
