Namespace My
    ''' <summary>
    ''' The user's settings; app.config gives their defaults, which SaltiLinea.exe.config can change.
    ''' </summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        ''' <summary>Shows the Parla button, which reads the problem aloud.</summary>
        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property UtilizzaSintesiVocale() As Boolean
            Get
                Return CType(Me("UtilizzaSintesiVocale"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("UtilizzaSintesiVocale") = value
            End Set
        End Property

        ''' <summary>The path of the picture for a right answer; empty for none.</summary>
        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property ImmagineRinforzoSi() As String
            Get
                Return CType(Me("ImmagineRinforzoSi"), String)
            End Get
            Set(ByVal value As String)
                Me("ImmagineRinforzoSi") = value
            End Set
        End Property

        ''' <summary>The path of the picture for a wrong answer; empty for none.</summary>
        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property ImmagineRinforzoNo() As String
            Get
                Return CType(Me("ImmagineRinforzoNo"), String)
            End Get
            Set(ByVal value As String)
                Me("ImmagineRinforzoNo") = value
            End Set
        End Property

        ''' <summary>The letters of the problems: 0 minuscolo, 1 maiuscolo, 2 corsivo.</summary>
        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property MinuscoloMaiuscoloCorsivo() As Integer
            Get
                Return CType(Me("MinuscoloMaiuscoloCorsivo"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("MinuscoloMaiuscoloCorsivo") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty
        Friend ReadOnly Property Settings() As Global.SaltiLinea.My.MySettings
            Get
                Return Global.SaltiLinea.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
