Namespace My.Resources

    ''' <summary>
    ''' The project's images, read from Resources.resx.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager
        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("FortiCallReport.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property APPTL() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("APPTL", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CRDFLE01() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CRDFLE01", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Download2() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Download2", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Eye_Open() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Eye_Open", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property filter() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("filter", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property icon1() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("icon1", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Settings3() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Settings3", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
