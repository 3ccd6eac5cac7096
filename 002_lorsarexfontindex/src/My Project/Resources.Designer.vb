Namespace My.Resources

    '''<summary>
    '''  The library's resources (lorsarex.fontindex.Resources), with the members its forms read.
    '''</summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("lorsarex.fontindex.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property add16_10() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("add16_10", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add16_7() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("add16_7", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property delete16_10() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("delete16_10", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property delete16_7() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("delete16_7", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property folder16_10() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("folder16_10", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property folder16_7() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("folder16_7", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property folder32_10() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("folder32_10", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property folder32_7() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("folder32_7", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property fontsfolder16_10() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("fontsfolder16_10", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property fontsfolder16_7() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("fontsfolder16_7", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property foldergroup16_7() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("foldergroup16_7", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property icon32_10() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("icon32_10", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property icon32_7() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("icon32_7", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vendors() As String
            Get
                Return ResourceManager.GetString("vendors", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
