''' <summary>
''' One group of the navigation panel: a header bar showing the title over the bar image, and the
''' group's items below it, each an icon with its text that calls its handler when clicked.
''' Setting Collapsed = True makes this group the open one and folds the others to their bars.
''' </summary>
Public Class PanelControl
    Inherits UserControl

    Friend Const BarHeight As Integer = 23

    Private ReadOnly _Parent As PanelParentControl
    Private ReadOnly _Title As String
    Private _Collapsed As Boolean = False
    Private WithEvents btn_Bar As New Button
    Private ReadOnly pnl_Items As New Panel

    Public Sub New(ByVal Parent As PanelParentControl, ByVal Title As String)
        _Parent = Parent
        _Title = Title
        With btn_Bar
            .Text = Title
            .Dock = DockStyle.Top
            .Height = BarHeight
            .FlatStyle = FlatStyle.Flat
            .FlatAppearance.BorderSize = 0
            .ForeColor = Color.White
            .BackColor = Color.SteelBlue
            .BackgroundImageLayout = ImageLayout.Stretch
        End With
        pnl_Items.Dock = DockStyle.Fill
        pnl_Items.AutoScroll = True
        pnl_Items.BackColor = Color.White
        Controls.Add(pnl_Items)
        Controls.Add(btn_Bar)
        Dock = DockStyle.Top
        Height = BarHeight
    End Sub

    Public ReadOnly Property Title() As String
        Get
            Return _Title
        End Get
    End Property

    Public Property BarImage() As Image
        Get
            Return btn_Bar.BackgroundImage
        End Get
        Set(ByVal value As Image)
            btn_Bar.BackgroundImage = value
        End Set
    End Property

    Public Property Collapsed() As Boolean
        Get
            Return _Collapsed
        End Get
        Set(ByVal value As Boolean)
            If value Then
                For Each item As PanelControl In _Parent.pnl_Main.Controls
                    If item IsNot Me Then
                        item._Collapsed = False
                        item.Height = BarHeight
                    End If
                Next
                Height = _Parent.SpaceLength
            Else
                Height = BarHeight
            End If
            _Collapsed = value
        End Set
    End Property

    ''' <summary>
    ''' Adds an item; the last one added stands at the top of the group.
    ''' </summary>
    Public Sub Add(ByVal Text As String, ByVal Icon As Image, ByVal Handler As EventHandler)
        Dim Size As Integer = IIf(Settings.IconSizeType = Define.IconSizeType.Big, 32, 16)
        Dim Item As New Button
        With Item
            .Text = Text
            .FlatStyle = FlatStyle.Flat
            .FlatAppearance.BorderSize = 0
            .Dock = DockStyle.Top
            .Height = Size + 24
            .Cursor = Cursors.Hand
            If Not IsNothing(Icon) Then .Image = New Bitmap(Icon, Size, Size)
            .ImageAlign = ContentAlignment.TopCenter
            .TextAlign = ContentAlignment.BottomCenter
        End With
        AddHandler Item.Click, Handler
        pnl_Items.Controls.Add(Item)
    End Sub

    Private Sub btn_Bar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Bar.Click
        Collapsed = True
    End Sub
End Class
