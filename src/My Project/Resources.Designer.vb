Namespace My.Resources
    ''' <summary>
    ''' The game's images, read from Resources.resx. Only the images that the code reads by name
    ''' have a property; the others are read through ResourceManager.GetObject.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources
        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property _0() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_0"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _1() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_1"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property beginner() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("beginner"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property chart() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("chart"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property door() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("door"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property expert() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("expert"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property flag() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("flag"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property gameover() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("gameover"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property gears() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("gears"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property intermediate() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("intermediate"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property mhint0() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("mhint0"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property mine() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("mine"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property mineclicked() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("mineclicked"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property nomine() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("nomine"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property openmouth() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("openmouth"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property question() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("question"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property smiley() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("smiley"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property unopened() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("unopened"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property win() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("win"), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
