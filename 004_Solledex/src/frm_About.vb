''' <summary>
''' Fills the about box from the assembly's information when it loads, and closes it on OK.
''' </summary>
Public NotInheritable Class frm_About

    ''' <summary>
    ''' The title, version and copyright of the assembly, as the splash screen shows them.
    ''' </summary>
    Private Sub frm_About_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' An empty assembly title falls back to the assembly name without its extension.
        If My.Application.Info.Title <> "" Then
            Me.ApplicationTitle.Text = My.Application.Info.Title
        Else
            Me.ApplicationTitle.Text = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If
        Me.Text = "关于 " & Me.ApplicationTitle.Text
        ' Only the major and minor numbers are shown, with the minor padded to two digits; version
        ' 3.5 reads "版本 3.05".
        Me.Version.Text = String.Format("版本 {0}.{1:00}", My.Application.Info.Version.Major, My.Application.Info.Version.Minor)
        Me.Copyright.Text = My.Application.Info.Copyright
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

End Class
