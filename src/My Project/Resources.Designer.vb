Option Strict On
Option Explicit On

Namespace My.Resources

    '强类型资源类，对应 My Project\Resources.resx
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager
        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("telvivik.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property play() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("play", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property pause() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("pause", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _stop() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("stop", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property seek() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("seek", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property v2ant() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("v2ant", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property 红星() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("红星", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property 黄星() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("黄星", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property 绿星() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("绿星", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property 青星() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("青星", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
