Namespace My.Resources

    ''' <summary>
    ''' The images of My Project/Resources.resx, one property each.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleName()> _
    Friend Module Resources
        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then resourceMan = New Global.System.Resources.ResourceManager("HAT9420LT.Resources", GetType(Resources).Assembly)
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Gray_ULight() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Gray_ULight"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Green_Ulight() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Green_Ulight"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property LED亮() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("LED亮"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property c1() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("c1"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property c2() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("c2"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property 开关_合() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("开关_合"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property 开关_断() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("开关_断"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property 开关_竖上右合() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("开关_竖上右合"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property 开关_竖上右开() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("开关_竖上右开"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property 开关_竖上左合() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("开关_竖上左合"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property 开关_竖上左开() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("开关_竖上左开"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property 通讯故障() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("通讯故障"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property 通讯正常() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("通讯正常"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property 通讯连接() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("通讯连接"), Global.System.Drawing.Bitmap)
            End Get
        End Property

    End Module
End Namespace
