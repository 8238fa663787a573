Imports System.Windows.Forms


Partial Public NotInheritable Class uSplashScreen

    ''' <summary>
    ''' The Version label's designer text is a format template that gets replaced here, so this must
    ''' run only once. Version 2.5 shows "版本 2.05" because the minor part is padded to two digits.
    ''' </summary>
    Private Sub uSplashScreen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Set up the dialog text at runtime according to the application's assembly information.      

        If My.Application.Info.Title <> "" Then
            Me.ApplicationTitle.Text = My.Application.Info.Title
        Else
            ' When the assembly has no title, the assembly file name is shown instead.
            Me.ApplicationTitle.Text = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If

        'Initialize all of the text displayed on the SplashScreen.         

        Me.Version.Text = String.Format(Me.Version.Text, My.Application.Info.Version.Major, My.Application.Info.Version.Minor)
        Me.Copyright.Text = My.Application.Info.Copyright

    End Sub

#Region " 设置消息 "
    ''' <summary>
    ''' 设置消息
    ''' </summary>
    ''' <param name="msg">消息字符串</param>
    ''' <remarks></remarks>
    Friend Sub SetMessage(ByVal msg As String)
        '此线程可以访问此资源吗？
        If Not Me.IsDisposed AndAlso Me.IsHandleCreated Then
            '需要访问
            If Me.InvokeRequired Then
                '不安全，需要用另一个线程来访问
                Me.Invoke(New EventHandler(AddressOf SetMessagePrivate), msg, Nothing)
            Else
                '安全，不需要用另一个线程来访问，可以直接访问
                SetMessagePrivate(msg, Nothing)
            End If
        End If
    End Sub
    ''' <summary>
    ''' This has an EventHandler shape so it can be wrapped for Invoke; the message travels in the
    ''' sender argument.
    ''' </summary>
    Private Sub SetMessagePrivate(ByVal sender As Object, ByVal e As EventArgs)
        Me.lb_Message.Text = CStr(sender)
    End Sub
#End Region

End Class
