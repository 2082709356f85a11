Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property SettingsNeedUpgrading() As Boolean
            Get
                Return CType(Me("SettingsNeedUpgrading"),Boolean)
            End Get
            Set
                Me("SettingsNeedUpgrading") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property DebugFileEnabled() As Boolean
            Get
                Return CType(Me("DebugFileEnabled"),Boolean)
            End Get
            Set
                Me("DebugFileEnabled") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Any")>  _
        Public Property NetworkInterface() As String
            Get
                Return CType(Me("NetworkInterface"),String)
            End Get
            Set
                Me("NetworkInterface") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("60")>  _
        Public Property ReceiveTimeout() As Integer
            Get
                Return CType(Me("ReceiveTimeout"),Integer)
            End Get
            Set
                Me("ReceiveTimeout") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property Xinterval() As Integer
            Get
                Return CType(Me("Xinterval"),Integer)
            End Get
            Set
                Me("Xinterval") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("3741")>  _
        Public Property UdpPort() As Integer
            Get
                Return CType(Me("UdpPort"),Integer)
            End Get
            Set
                Me("UdpPort") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ChannelNames() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("ChannelNames"),Global.System.Collections.Specialized.StringCollection)
            End Get
            Set
                Me("ChannelNames") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ChannelsEnabled() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("ChannelsEnabled"),Global.System.Collections.Specialized.StringCollection)
            End Get
            Set
                Me("ChannelsEnabled") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.tenBtRealtimeChart.My.MySettings
            Get
                Return Global.tenBtRealtimeChart.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
