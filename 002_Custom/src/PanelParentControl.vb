' Hosts a borderless, non-top-level form whose docked panel stacks PanelControl items, each added
' by title and given the stored bar image. Items are reached by position or title. SpaceLength
' takes the panel height and subtracts 23 pixels for each item beyond the first. When the panel
' resizes, only the first collapsed item has its collapsed state applied again.
Public Partial Class PanelParentControl
    Private _BarImage As Image = Nothing

#Region "  ---Contractor---"
    ''' <summary>
    ''' Holds the shared form setup, and each public constructor calls it through Me.New before
    ''' storing its own arguments.
    ''' </summary>
    Private Sub New()
        InitializeComponent()
        TopLevel = False
        FormBorderStyle = Windows.Forms.FormBorderStyle.None
        Visible = True
        pnl_Main.Dock = DockStyle.Fill
        BackColor = Color.White
        Dock = DockStyle.Fill
    End Sub

    Public Sub New(ByVal BarImage As Image)
        Me.New()
        _BarImage = BarImage
    End Sub

    Public Sub New(ByVal BarImage As Image, ByVal IconType As Define.IconSizeType)
        Me.New()
        _BarImage = BarImage
        ' Stores the icon size in Settings rather than in a field of this control.
        Settings.IconSizeType = IconType
    End Sub

    Public Sub New(ByVal IconType As Define.IconSizeType)
        Me.New()
        _BarImage = My.Resources.BlueBar
        Settings.IconSizeType = IconType
    End Sub
#End Region

    Public ReadOnly Property Count() As Integer
        Get
            Return pnl_Main.Controls.Count()
        End Get
    End Property

    Friend ReadOnly Property SpaceLength() As Integer
        Get
            Select Case Count
                Case 0
                    Return pnl_Main.Height
                Case Else
                    ' For example, 3 items in a 200-pixel panel give 200 - 2 * 23 = 154.
                    Return pnl_Main.Height - (Count - 1) * 23
            End Select
        End Get
    End Property

    Default Public Overloads ReadOnly Property Items(ByVal Index As Integer) As PanelControl
        Get
            ' Only the upper bound is checked here, so a negative index goes straight to the
            ' Controls collection.
            If Index >= Count Then Throw New IndexOutOfRangeException
            Return pnl_Main.Controls(Index)
        End Get
    End Property

    Default Public Overloads ReadOnly Property Items(ByVal Title As String) As PanelControl
        Get
            ' The first exact title match wins, and a missing title throws the same exception as a
            ' bad index.
            For Each item As PanelControl In pnl_Main.Controls
                If item.Title = Title Then Return item
            Next
            Throw New IndexOutOfRangeException
        End Get
    End Property

    Public Sub Add(ByVal Title As String)
        Dim MenuControl As New PanelControl(Me, Title)
        ' With no stored image, the new item keeps whatever BarImage it already has.
        If Not IsNothing(_BarImage) Then
            MenuControl.BarImage = _BarImage
        End If
        pnl_Main.Controls.Add(MenuControl)
    End Sub

    Public Sub Clear()
        pnl_Main.Controls.Clear()
    End Sub

    Private Sub MainControl_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnl_Main.Resize
        ' Each child is cast to PanelControl, so pnl_Main should only ever hold PanelControl
        ' items.
        For Each item As PanelControl In pnl_Main.Controls
            If item.Collapsed Then
                item.Collapsed = True
                Exit Sub
            End If
        Next
    End Sub
End Class
