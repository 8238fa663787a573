Imports Solledex

''' <summary>
''' Behind the trial gate: the trial check ends every start because its key is redacted, so tests set
''' what frm_Logon would have set after an administrator's logon (on the database of the SqlServer
''' fixture; the terminals' MAC list that Law.ini would load is set by TerminalFixture) and then drive a form the way MainForm.AddForm hosts it.
''' </summary>
Public Module Gate
    Public Sub LogOn()
        Para.LogonUser = New DBData.UserEntity With {.UserName = "admin", .RoleID = 0}
        Pool.Func.UserName = "admin"
        Module1.DBStore.ini()
        Pool.ini.DoIni()
    End Sub

    ''' <summary>
    ''' As MainForm.AddForm: the form without its border, docked in the main window's right panel.
    ''' Returns the window; dispose it to close the form.
    ''' </summary>
    Public Function AddForm(ByVal Frm As Form) As Form
        Dim Main As New Form With {.Size = New Size(1024, 768)}
        With Frm
            .ShowIcon = False
            .TopLevel = False
            .Dock = DockStyle.Fill
            .FormBorderStyle = FormBorderStyle.None
        End With
        Main.Controls.Add(Frm)
        Main.Show()
        Frm.Show()
        Application.DoEvents()
        Return Main
    End Function
End Module
