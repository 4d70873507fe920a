Namespace My
    ''' <summary>
    ''' The user settings: the folder scanned for meets, the chosen meet file and the board's
    ''' slide speed.
    ''' </summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        ''' <summary>
        ''' Synchronized returns the same MySettings marked for serialized access, so the CType back
        ''' succeeds and one shared instance serves every thread.
        ''' </summary>
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        ''' <summary>
        ''' Holds the folder the start screen scans for meets; Meet.StartScreen writes it before
        ''' showing SelectMDB, and picking a new folder there saves it.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property ResultFile() As String
            Get
                Return CType(Me("ResultFile"), String)
            End Get
            Set(ByVal value As String)
                Me("ResultFile") = value
            End Set
        End Property

        ''' <summary>
        ''' The full path of the chosen meet file, which selecting a meet saves here.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property ResultDataFileName() As String
            Get
                Return CType(Me("ResultDataFileName"), String)
            End Get
            Set(ByVal value As String)
                Me("ResultDataFileName") = value
            End Set
        End Property

        ''' <summary>
        ''' The board's slide speed. The default text 3 is converted to Short, and the console's
        ''' numSpeed control writes it as soon as its value changes.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("3")> _
        Public Property SleepTime() As Short
            Get
                Return CType(Me("SleepTime"), Short)
            End Get
            Set(ByVal value As Short)
                Me("SleepTime") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty
        ''' <summary>
        ''' Lets code write My.Settings; it always hands back the shared default, so every caller
        ''' reads and writes the same values.
        ''' </summary>
        Friend ReadOnly Property Settings() As Global.YouTubeLiveTiming.My.MySettings
            Get
                Return Global.YouTubeLiveTiming.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
