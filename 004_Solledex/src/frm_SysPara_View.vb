''' <summary>
''' Read-only list viewer: the mode T given to the constructor sets the caption, and on load picks
''' which list Law supplies (0 or 1, any other value gives an empty list). Load then runs the same
''' filter as the find button, so the box opens showing every entry. Later searches redraw matching
''' entries with a count.
''' </summary>
Public Class frm_SysPara_View
    Private myT As Integer = 0
    Sub New(ByVal T As Integer)
        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        myT = T
        Select Case T
            Case 0
                lblDes.Text = "控制器MAC地址列表"
            Case 1
                lblDes.Text = "卡号列表"
        End Select
    End Sub

    ''' <summary>
    ''' Filled once on Load and reused by every search without reloading.
    ''' </summary>
    Private LST As List(Of String) = Nothing
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub frm_ViewTerminalMAC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Select Case myT
            Case 0
                LST = Law.GetMACList
            Case 1
                LST = Law.GetCardNoList
            Case Else
                LST = New List(Of String)
        End Select
        btnFind_Click(sender, e)
    End Sub

    Private Sub frm_ViewTerminalMAC_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Centres the close button, e.g. form width 300 and button width 80 give Left = (300 - 80
        ' - 10) / 2 = 105.
        Button1.Left = CInt((Me.Width - Button1.Width - 10) / 2)
    End Sub

    Private Sub btnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind.Click
        Try
            Application.DoEvents()
            ListBox1.Items.Clear()
            Dim sFind As String = txtFind.Text.Trim()
            If Not String.IsNullOrEmpty(sFind) Then
                For Each s As String In LST
                    ' Case-sensitive substring match anywhere in the entry.
                    If s.IndexOf(sFind) >= 0 Then
                        ListBox1.Items.Add(s)
                    End If
                Next
            Else
                For Each s As String In LST
                    ListBox1.Items.Add(s)
                Next
            End If
            ' Counts only the entries shown after filtering, not the whole list.
            lblCount.Text = "数量:" & ListBox1.Items.Count
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
End Class
