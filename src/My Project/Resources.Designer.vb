Option Strict On
Option Explicit On

Namespace My.Resources

    ' Stark typisierte Ressourcen des Programms: Platzhalterbilder und die Bytes von EPPlus.dll.
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("ONE.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property EPPlus() As Byte()
            Get
                Return CType(ResourceManager.GetObject("EPPlus", resourceCulture), Byte())
            End Get
        End Property

        Friend ReadOnly Property association_64() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("association_64", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property info_26() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("info_26", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Add_Def_32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Add_Def_32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property calculate_32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("calculate_32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property cllipboard_26() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("cllipboard_26", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property close_16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("close_16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property copy_26() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("copy_26", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property cut_26() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("cut_26", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property down_26() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("down_26", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property excel_26() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("excel_26", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property export_26() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("export_26", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property file_32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("file_32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property filter_reset_26() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("filter_reset_26", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property folder_32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("folder_32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property help_32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("help_32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property key_26() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("key_26", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property magic_26() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("magic_26", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property redo_32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("redo_32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property rules_add() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("rules_add", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property save_32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("save_32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property save_as_32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("save_as_32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property sort_az() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("sort_az", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property sort_za() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("sort_za", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property stop_32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("stop_32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property timestamp_26() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("timestamp_26", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property undo_32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("undo_32", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property up_26() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("up_26", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property xml_26() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("xml_26", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property xml_48() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("xml_48", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
