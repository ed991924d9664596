Namespace My.Resources

    'Strongly typed access to the images in Resources.resx.
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("WindowsApp1.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property 按鈕3_1_25x25() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("按鈕3_1_25x25"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property 按鈕3_2_25x25() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("按鈕3_2_25x25"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property settings_icon() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("settings_icon"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property wait_fix() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("wait_fix"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property logo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("logo"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ERP登入底圖() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ERP登入底圖"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
