' The strongly typed My.Resources module, kept the way Visual Studio's resource designer keeps it:
' one Bitmap property for each pointer image in Resources.resx that the control reads.
Namespace My.Resources

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("BillsRangeSelector.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property BottomHoverLeft() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("BottomHoverLeft"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BottomHoverRight() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("BottomHoverRight"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BottomNormalLeft() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("BottomNormalLeft"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BottomNormalRight() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("BottomNormalRight"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BottomSelectedLeft() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("BottomSelectedLeft"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BottomSelectedRight() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("BottomSelectedRight"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property LeftHoverDown() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("LeftHoverDown"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property LeftHoverUp() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("LeftHoverUp"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property LeftNormalDown() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("LeftNormalDown"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property LeftNormalUp() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("LeftNormalUp"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property LeftSelectedDown() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("LeftSelectedDown"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property LeftSelectedUp() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("LeftSelectedUp"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property RightHoverDown() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("RightHoverDown"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property RightHoverUp() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("RightHoverUp"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property RightNormalDown() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("RightNormalDown"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property RightNormalUp() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("RightNormalUp"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property RightSelectedDown() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("RightSelectedDown"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property RightSelectedUp() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("RightSelectedUp"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property TopHoverLeft() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("TopHoverLeft"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property TopHoverRight() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("TopHoverRight"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property TopNormalLeft() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("TopNormalLeft"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property TopNormalRight() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("TopNormalRight"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property TopSelectedLeft() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("TopSelectedLeft"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property TopSelectedRight() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("TopSelectedRight"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
