Namespace My.Resources
    ''' <summary>
    ''' The pictures in Resources.resx: MainForm4's banner for men (bgM), women (bgF) and mixed
    ''' events (bgMF).
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources
        ''' <summary>
        ''' Cache for the manager, Nothing until ResourceManager is first read; every picture getter
        ''' goes through it.
        ''' </summary>
        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    ' Built on first use over the resources named YouTubeLiveTiming.Resources in
                    ' this module's own assembly, then reused by every later call.
                    resourceMan = New Global.System.Resources.ResourceManager("YouTubeLiveTiming.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property bgM() As Global.System.Drawing.Bitmap
            Get
                ' GetObject yields Nothing when no resource has the name, so the banner is Nothing
                ' rather than an error; a resource of another type makes CType throw
                ' InvalidCastException.
                Return CType(ResourceManager.GetObject("bgM"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property bgF() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("bgF"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property bgMF() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("bgMF"), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
