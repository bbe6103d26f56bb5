Namespace My

    ''' <summary>
    ''' User settings kept from one start to the next (saved when the main window closes).
    ''' </summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("HAT9420LT")> _
        Public Property ModName() As String
            Get
                Return CType(Me("ModName"), String)
            End Get
            Set(ByVal value As String)
                Me("ModName") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("1")> _
        Public Property ModAddr() As Byte
            Get
                Return CType(Me("ModAddr"), Byte)
            End Get
            Set(ByVal value As Byte)
                Me("ModAddr") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property Language() As Integer
            Get
                Return CType(Me("Language"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("Language") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("TCP/IP")> _
        Public Property ComPort() As String
            Get
                Return CType(Me("ComPort"), String)
            End Get
            Set(ByVal value As String)
                Me("ComPort") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property User1() As String
            Get
                Return CType(Me("User1"), String)
            End Get
            Set(ByVal value As String)
                Me("User1") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property User2() As String
            Get
                Return CType(Me("User2"), String)
            End Get
            Set(ByVal value As String)
                Me("User2") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property Admin() As String
            Get
                Return CType(Me("Admin"), String)
            End Get
            Set(ByVal value As String)
                Me("Admin") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("9600")> _
        Public Property BaudRate() As Integer
            Get
                Return CType(Me("BaudRate"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("BaudRate") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property Parity() As Integer
            Get
                Return CType(Me("Parity"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("Parity") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("127")> _
        Public Property ip1() As Integer
            Get
                Return CType(Me("ip1"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("ip1") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property ip2() As Integer
            Get
                Return CType(Me("ip2"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("ip2") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property ip3() As Integer
            Get
                Return CType(Me("ip3"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("ip3") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("1")> _
        Public Property ip4() As Integer
            Get
                Return CType(Me("ip4"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("ip4") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property Log() As Boolean
            Get
                Return CType(Me("Log"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("Log") = value
            End Set
        End Property

    End Class

    <Global.Microsoft.VisualBasic.HideModuleName()> _
    Friend Module MySettingsProperty
        Friend ReadOnly Property Settings() As Global.HAT9420LT.My.MySettings
            Get
                Return Global.HAT9420LT.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
