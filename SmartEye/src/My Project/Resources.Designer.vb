'------------------------------------------------------------------------------
' Strongly typed access to Resources.resx (the art is blank placeholder images).
'------------------------------------------------------------------------------

Option Strict On
Option Explicit On

Namespace My.Resources

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("LorreZo.SmartEye.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = Value
            End Set
        End Property

        Friend ReadOnly Property background() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("background", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property logo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("logo", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property logo_large() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("logo_large", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property record() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("record", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property settings3() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("settings3", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property servicestatus() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("servicestatus", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property preview() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("preview", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property yes() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("yes", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property no() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("no", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _error() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("error", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property info() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("info", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property question() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("question", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
