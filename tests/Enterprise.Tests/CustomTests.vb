Imports Custom

''' <summary>
''' The navigation panel as 004's MainInitialize builds it: groups, items with handlers, one open group.
''' </summary>
Public Class CustomTests
    Private Const BarHeight As Integer = 23 ' PanelParentControl counts 23 pixels a bar

    ''' <summary>
    ''' This is a depth-first search that returns the first Button with this text, looking into a
    ''' child's descendants before later siblings; it returns Nothing if there is none.
    ''' </summary>
    Private Shared Function FindButton(ByVal Parent As Control, ByVal Text As String) As Button
        For Each c As Control In Parent.Controls
            ' A group's bar is itself a Button bearing the group's text, so the same search finds
            ' both bars and items.
            If TypeOf c Is Button AndAlso c.Text = Text Then Return c
            Dim b As Button = FindButton(c, Text)
            If b IsNot Nothing Then Return b
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub NavigationPanel_ItemRunsHandler_AndOpeningOneGroupFoldsTheOther()
        Using Host As New Form
            Host.Size = New Size(200, 500)
            Dim Pc As New PanelParentControl(Define.IconSizeType.Big)
            Host.Controls.Add(Pc)
            Pc.Add("基本设置")
            Pc.Add("住户信息")
            Dim Clicked As String = Nothing
            Pc.Items("基本设置").Add("选项", New Bitmap(48, 48), Sub(s, e) Clicked = "选项")
            Pc.Items("住户信息").Add("车位信息", New Bitmap(48, 48), Sub(s, e) Clicked = "车位信息")
            ' The host is shown before a group is opened, so the heights asserted below come from
            ' a laid-out panel.
            Host.Show()
            ' This marks the last group Collapsed.
            Pc.Items(Pc.Count - 1).Collapsed = True

            Assert.Equal(2, Pc.Count)
            ' The group with Collapsed True is the tall one listing its items, while the other
            ' shows only its bar.
            Assert.True(Pc.Items(1).Collapsed)
            Assert.Equal(BarHeight, Pc.Items(0).Height)
            Assert.True(Pc.Items(1).Height > BarHeight)

            FindButton(Pc.Items(1), "车位信息").PerformClick()
            Assert.Equal("车位信息", Clicked)

            ' Clicking the first group's bar swaps the groups: it becomes Collapsed, and the
            ' second falls back to bar height.
            FindButton(Pc.Items(0), "基本设置").PerformClick()
            Assert.True(Pc.Items(0).Collapsed)
            Assert.False(Pc.Items(1).Collapsed)
            Assert.Equal(BarHeight, Pc.Items(1).Height)
            ' The item is clicked only after its group has been reopened, and its handler still
            ' runs.
            FindButton(Pc.Items(0), "选项").PerformClick()
            Assert.Equal("选项", Clicked)
        End Using
    End Sub

    ' The constructors with a bar image: every group's bar shows it, and the icons take the size
    ' given (Small: 16 pixels) or the one set before; Clear takes every group away.
    <Fact>
    Public Sub NavigationPanel_BarImageConstructors_AndClear()
        ' The bar image is as tall as a bar, and the same instance is shared by both panels.
        Dim Bar As New Bitmap(10, BarHeight)
        Using Pc As New PanelParentControl(Bar, Define.IconSizeType.Small), Other As New PanelParentControl(Bar)
            Pc.Add("访客管理")
            Pc.Items(0).Add("访客登记", New Bitmap(48, 48), Sub(s, e) Return)
            Other.Add("电梯管理")
            Other.Items(0).Add("离线梯控", New Bitmap(48, 48), Sub(s, e) Return)
            Assert.Same(Bar, Pc.Items(0).BarImage)
            Assert.Same(Bar, Other.Items("电梯管理").BarImage)
            ' The 48-pixel bitmap comes back scaled to 16 by 16.
            Assert.Equal(New Size(16, 16), FindButton(Pc.Items(0), "访客登记").Image.Size)
            Assert.Equal(New Size(16, 16), FindButton(Other.Items(0), "离线梯控").Image.Size)
            Pc.Clear()
            Assert.Equal(0, Pc.Count)
        End Using
    End Sub
End Class
