'------------------------------------------------------------------------------
' My.Resources for the station: the images that the designer and the code name.
'------------------------------------------------------------------------------
Namespace My.Resources

    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property UserManagment() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("UserManagment", Culture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property refresh() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("refresh", Culture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property user1_lock() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("user1_lock", Culture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property undo() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("undo", Culture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property package_ok() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("package_ok", Culture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property delete() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("delete", Culture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property media_play_green() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("media_play_green", Culture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _112_LeftArrowLong_Blue_32x32_72() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_112_LeftArrowLong_Blue_32x32_72", Culture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ClipboardRedX_Icon_32x32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ClipboardRedX_Icon_32x32", Culture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Clipboard_Icon_32x32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Clipboard_Icon_32x32", Culture), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
