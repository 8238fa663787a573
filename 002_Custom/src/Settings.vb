Public Class Settings
    ''' <summary>
    ''' Icon size of the items that PanelControl adds; set by the PanelParentControl constructors.
    ''' </summary>
    Public Shared IconSizeType As Define.IconSizeType = Define.IconSizeType.Small
End Class
