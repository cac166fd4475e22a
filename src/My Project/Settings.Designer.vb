Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property d1() As String
            Get
                Return CType(Me("d1"), String)
            End Get
            Set(ByVal value As String)
                Me("d1") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property d2() As String
            Get
                Return CType(Me("d2"), String)
            End Get
            Set(ByVal value As String)
                Me("d2") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property TextSettingOne() As String
            Get
                Return CType(Me("TextSettingOne"), String)
            End Get
            Set(ByVal value As String)
                Me("TextSettingOne") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property TextSettingTwo() As String
            Get
                Return CType(Me("TextSettingTwo"), String)
            End Get
            Set(ByVal value As String)
                Me("TextSettingTwo") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property TextSettingThree() As String
            Get
                Return CType(Me("TextSettingThree"), String)
            End Get
            Set(ByVal value As String)
                Me("TextSettingThree") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property NoteSettingOne() As String
            Get
                Return CType(Me("NoteSettingOne"), String)
            End Get
            Set(ByVal value As String)
                Me("NoteSettingOne") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property NoteSettingTwo() As String
            Get
                Return CType(Me("NoteSettingTwo"), String)
            End Get
            Set(ByVal value As String)
                Me("NoteSettingTwo") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty
        Friend ReadOnly Property Settings() As Global.My.MySettings
            Get
                Return Global.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
