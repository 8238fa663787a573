Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>
    '''  The images of the navigation panel, the menus and the forms (blank placeholders).
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Solledex.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Account() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Account", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("add", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BackGroundImage() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("BackGroundImage", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property bgButtonBlue() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("bgButtonBlue", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property bgLogon() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("bgLogon", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Camera() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Camera", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Car() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Car", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Database() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Database", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DataManage() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("DataManage", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property del() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("del", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Disk() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Disk", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DoorLog() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("DoorLog", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Downloading() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Downloading", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property edit() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("edit", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property excel() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("excel", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property export() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("export", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Fee() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Fee", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property find() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("find", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property FriendIn() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("FriendIn", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property House() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("House", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property LightClassic() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("LightClassic", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property LightModern() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("LightModern", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Mail() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Mail", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Map() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Map", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property NewWindow() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("NewWindow", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Options() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Options", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Out() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Out", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Parking() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Parking", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property printer() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("printer", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property refresh() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("refresh", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Role() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Role", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Shop() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Shop", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ShowDetail() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ShowDetail", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SMS() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SMS", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Sync() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Sync", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property System() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("System", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Terminal() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Terminal", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Text() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Text", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tips() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tips", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tool() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tool", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Users() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Users", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Way() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Way", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
