''' <summary>
''' A door's icon on an electronic map. In RemoteControl mode its menu opens the door, in Edit mode
''' it can be dragged (X and Y follow it), in None mode it is only shown.
''' </summary>
Public Class LightControl

    Public Enum EditMode
        None
        RemoteControl
        Edit
    End Enum

    ''' <summary>
    ''' The style of the icon.
    ''' </summary>
    Public Enum BF50AliveType
        Classic
        Modern
    End Enum

    ''' <summary>
    ''' Sleep: the door's terminal is disconnected or its reader does not answer, the icon is greyed.
    ''' OnLine: the door answers, the icon is lit.
    ''' </summary>
    Public Enum AliveStatus
        Sleep
        OnLine
    End Enum

    Public DoorID As Integer
    Public DoorIndex As Integer
    Public TerminalID As Integer
    ''' <summary>
    ''' The position in map image pixels, as MapPoint keeps it.
    ''' </summary>
    Public OriginalX, OriginalY As Integer
    ''' <summary>
    ''' The position on screen.
    ''' </summary>
    Public X, Y As Integer

    Private Mode As EditMode
    Private _DoorName As String = String.Empty
    Private DragStart As Point
    ' Blink: the timer ticks left, the animation type and the icon size before it began.
    Private Ticks As Integer
    Private AnimationType As String
    Private IconSize As Size

    Public Sub New(ByVal Mode As EditMode, ByVal t As BF50AliveType)
        InitializeComponent()
        Me.Mode = Mode
        pic_Image.Image = GetImage(t)
        If Mode = EditMode.RemoteControl Then pic_Image.ContextMenuStrip = ContextMenuStrip1
    End Sub

    ''' <summary>
    ''' Shown as the icon's tool tip.
    ''' </summary>
    Public Property DoorName() As String
        Get
            Return _DoorName
        End Get
        Set(ByVal value As String)
            _DoorName = value
            ToolTip1.SetToolTip(pic_Image, value)
        End Set
    End Property

    Public Sub SetImage(ByVal t As BF50AliveType, ByVal s As AliveStatus)
        Select Case s
            Case AliveStatus.Sleep
                pic_Image.Image = ToolStripRenderer.CreateDisabledImage(GetImage(t))
            Case AliveStatus.OnLine
                pic_Image.Image = GetImage(t)
        End Select
    End Sub

    Private Function GetImage(ByVal t As BF50AliveType) As Image
        Return If(t = BF50AliveType.Modern, My.Resources.LightModern, My.Resources.LightClassic)
    End Function

    ''' <summary>
    ''' Animates the icon as the map settings say: MonitorMap/DoorIconAnimationType 0 blinks, 1 grows
    ''' and shrinks, 2 lights up; for MonitorMap/DoorIconAnimationTime milliseconds (3000 when not
    ''' set). A new event during the animation makes it last that long again from now.
    ''' </summary>
    Public Sub Blink()
        Try
            Dim Time As Integer = Val(Pool.Func.GetNodeValue("MonitorMap/DoorIconAnimationTime"))
            If Time <= 0 Then Time = 3000
            ' An even count ends the animation in the normal state.
            Ticks = Math.Max(2, Time \ Timer1.Interval \ 2 * 2)
            If Timer1.Enabled Then Return
            AnimationType = Pool.Func.GetNodeValue("MonitorMap/DoorIconAnimationType")
            IconSize = pic_Image.Size
            Timer1.Start()
        Catch ex As Exception
            Pool.Func.WriteLog("LightControl.Blink", ex.Message)
        End Try
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Ticks -= 1
        Dim IsOn As Boolean = Ticks Mod 2 = 1
        Select Case AnimationType
            Case "1"
                pic_Image.Size = If(IsOn, New Size(IconSize.Width * 3 \ 2, IconSize.Height * 3 \ 2), IconSize)
            Case "2"
                pic_Image.BackColor = If(IsOn, Color.Yellow, Color.Empty)
            Case Else
                pic_Image.Visible = Not IsOn
        End Select
        If Ticks <= 0 Then Timer1.Stop()
    End Sub

    Private Sub mnu_OpenDoor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_OpenDoor.Click
        ExeCommand.OpenDoor(DoorID)
    End Sub

    Private Sub pic_Image_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pic_Image.MouseDown
        DragStart = e.Location
    End Sub

    Private Sub pic_Image_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pic_Image.MouseMove
        If Mode <> EditMode.Edit OrElse e.Button <> MouseButtons.Left Then Return
        Location = New Point(Left + e.X - DragStart.X, Top + e.Y - DragStart.Y)
        X = Left
        Y = Top
    End Sub

End Class
