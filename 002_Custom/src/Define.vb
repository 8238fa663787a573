Public Class Define
    ''' <summary>
    ''' Size of the icons of the items in a PanelControl: Small is 16 x 16, Big is 32 x 32.
    ''' </summary>
    Public Enum IconSizeType
        Small
        Big
    End Enum
End Class
