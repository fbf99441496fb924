Namespace My.Resources

    ''' <summary>
    ''' Strongly typed access to the images in Resources.resx.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("AC073_AC074_VERI_AKTARMA.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property _1358() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_1358"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _1147() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_1147"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ok() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ok"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
