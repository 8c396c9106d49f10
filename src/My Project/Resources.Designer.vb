Namespace My.Resources

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then resourceMan = New Global.System.Resources.ResourceManager("EDL2Gema_2021.Resources", GetType(Resources).Assembly)
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Logo() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("Logo"), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property icon_DURTwin() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("icon_DURTwin"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property icon_DURMinus() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("icon_DURMinus"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ico_filmspeed() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ico_filmspeed"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ico_open_edl() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ico_open_edl"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ico_inoutequals1() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ico_inoutequals1"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ico_inoutequals0() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ico_inoutequals0"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ico_excel() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ico_excel"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ico_save_as_xls() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ico_save_as_xls"), System.Drawing.Bitmap)
            End Get
        End Property

    End Module
End Namespace
