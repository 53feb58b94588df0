Namespace My.Resources
    ''' <summary>
    '''   A strongly-typed resource class, for looking up the images of Resources.resx.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources
        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("SmartPST.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property OutlookOld() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("OutlookOld"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Size_Horz_Less() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Size_Horz_Less"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Size_Horz_More() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Size_Horz_More"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
