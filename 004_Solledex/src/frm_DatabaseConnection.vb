' Lets the user pick and set up the database connection: an Access .mdb file, a SQL Server Express
' .mdf file attached at connect time, or a SQL Server instance. The constructor hides the
' database-type tab and starts in SQL Server mode. On load the controls are filled from the
' "Connection" configuration nodes, and the group for the current DBType is shown. The shared
' DBType field, set by the type radio buttons, decides validation, the browse filter, the test
' connection string and what is saved. Saving writes the settings back to the same nodes, flags
' Application/IsDatabaseUpdated as "0", closes the form and offers to restart the application.
Imports Pool
Imports TaldaLia
Imports System.Data.Common
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.IO

Public Class frm_DatabaseConnection
    Implements IForm
    ''' <summary>
    ''' The numeric values are saved to the configuration as integers by btn_OK_Click, so changing
    ''' them changes the meaning of stored settings.
    ''' </summary>
    Enum DatabaseType
        [Access] = 1
        SQLExpress = 2
        SQLServer = 3
    End Enum
    ''' <summary>
    ''' Shared mode flag read by every handler; the initializer value is replaced in the
    ''' constructor.
    ''' </summary>
    Public DBType As DatabaseType = DatabaseType.SQLExpress
#Region "Global Variable"
    ''' <summary>
    ''' Has no control of its own: LoadData reads it and btn_OK_Click writes it back unchanged, so
    ''' the stored value survives a save.
    ''' </summary>
    Private InternetIP As String = String.Empty

#End Region

    Public Sub New()
        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
        ' Removing Tab_DBType leaves the type radio buttons out of the tab control, so the form
        ' works in the mode chosen here.
        TabControl1.TabPages.Remove(Tab_DBType)
        ' Set after InitializeComponent, so any CheckedChanged raised while the designer sets
        ' radio states cannot override SQL Server mode.
        DBType = DatabaseType.SQLServer
        ' 在 InitializeComponent() 调用之后添加任何初始化。

    End Sub

    Private Sub frm_DatabaseConnection_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Both groups get fixed positions because only one of them is visible at a time.
        grp_LocalFile.Top = 50
        grp_SQLServer.Top = 20
        LoadData()
        ' Called directly because SelectedIndexChanged is not raised on load, and the visible
        ' group must match DBType from the start.
        TabControl1_SelectedIndexChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Any exception is shown in a message box, and the fields after the failing read keep their
    ''' designer values.
    ''' </summary>
    Public Sub LoadData()
        ' Lets pending window messages run before the configuration reads.
        Application.DoEvents()
        Try
            txt_FilePath.Text = Pool.Func.GetNodeValue("Connection/FilePath")
            Select Case DBType
                Case DatabaseType.Access
                    If String.IsNullOrEmpty(txt_FilePath.Text) Then

                        ' Default path when none is stored; for example, a DefaultDBName of X
                        ' gives StartupPath\data\X.mdb.
                        txt_FilePath.Text = Application.StartupPath & "\data\" & PubDefine.DefaultDBName & ".mdb"
                    End If
                Case DatabaseType.SQLExpress
                    If String.IsNullOrEmpty(txt_FilePath.Text) Then
                        ' |DataDirectory| is the ADO.NET substitution token, resolved when the
                        ' connection opens.
                        txt_FilePath.Text = "|DataDirectory|\data\" & PubDefine.DefaultDBName & ".mdf"
                    End If
            End Select
            txt_ServerName.Text = Pool.Func.GetNodeValue("Connection/ServerName")

            txt_DatabaseName.Text = Pool.Func.GetNodeValue("Connection/DatabaseName")
            If String.IsNullOrEmpty(txt_DatabaseName.Text) Then txt_DatabaseName.Text = PubDefine.DefaultDBName
            Dim IsNT As String = Pool.Func.GetNodeValue("Connection/IsNT")
            ' A missing value counts as Windows authentication; only a non-empty value other than
            ' "1" (such as "0") selects account login.
            If IsNT = "1" OrElse IsNT = String.Empty Then
                rad_NT.Checked = True
            Else
                rad_AccountPassword.Checked = True
            End If
            txt_Account.Text = Pool.Func.GetNodeValue("Connection/Account")
            ' Stored encrypted; EncryptString in btn_OK_Click produces the matching form.
            txt_Password.Text = Pool.Encrypt.DeEncryptString(Pool.Func.GetNodeValue("Connection/Password"))
            InternetIP = Pool.Func.GetNodeValue("Connection/InternetIP")
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Ignores which tab is selected and only brings group visibility into line with DBType.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Select Case DBType
            Case DatabaseType.Access
                grp_LocalFile.Text = "MDB File"
                grp_LocalFile.Visible = True
                grp_SQLServer.Visible = False
            Case DatabaseType.SQLExpress
                grp_LocalFile.Text = "数据库文件(*.mdf)"
                grp_LocalFile.Visible = True
                grp_SQLServer.Visible = False
            Case DatabaseType.SQLServer
                grp_LocalFile.Visible = False
                grp_SQLServer.Visible = True
        End Select
    End Sub

    ''' <summary>
    ''' One handler for all three type radios: SQL Server wins, then Access, and SQL Express is the
    ''' fallback, even when none is checked. Group visibility is not refreshed here.
    ''' </summary>
    Private Sub rad_Access_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rad_Access.CheckedChanged, rad_SQLServer.CheckedChanged, rad_SQLexpress.CheckedChanged
        If rad_SQLServer.Checked Then
            DBType = DatabaseType.SQLServer
        ElseIf rad_Access.Checked Then
            DBType = DatabaseType.Access
        Else
            DBType = DatabaseType.SQLExpress
        End If
    End Sub

    ''' <summary>
    ''' Shared by both authentication radios, so it runs for the radio being unchecked as well as
    ''' the one being checked.
    ''' </summary>
    Private Sub rad_NT_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rad_AccountPassword.CheckedChanged, rad_NT.CheckedChanged
        ' 使用账户就会激活Panel，反之亦然
        If rad_AccountPassword.Checked Then
            pnl_UsernameAndPassword.Enabled = True
            txt_Account.Focus()
            txt_Account.SelectAll()
        Else
            pnl_UsernameAndPassword.Enabled = False
        End If
    End Sub

    Private Sub btn_Browse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Browse.Click
        Dim dialog As New OpenFileDialog()
        ' In SQL Server mode no filter is set, and the dialog lists all files.
        Select Case DBType
            Case DatabaseType.Access
                dialog.Filter = "MDB File(*.mdb)|*.mdb|All File(*.*)|*.*"
            Case DatabaseType.SQLExpress
                dialog.Filter = "MDF File(*.mdf)|*.mdf|All File(*.*)|*.*"
        End Select
        If dialog.ShowDialog = Windows.Forms.DialogResult.OK Then txt_FilePath.Text = dialog.FileName
    End Sub

    ''' <summary>
    ''' Opens and immediately closes a connection built from the current fields, to prove the
    ''' settings work before they are saved.
    ''' </summary>
    Private Sub btn_TestConnection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_TestConnection.Click
        If Verify() = False Then Exit Sub
        Dim ConnectionString As String = String.Empty
        Select Case DBType
            Case DatabaseType.Access
                ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & txt_FilePath.Text.Trim()
                ConnectionString &= ";Persist Security Info=False;Jet OLEDB:Database Password=YOUR_DB_PASSWORD "
            Case DatabaseType.SQLExpress
                ConnectionString = "Data Source=.\SQLEXPRESS;" & _
                                    "AttachDbFilename=" & txt_FilePath.Text.Trim() & ";" & _
                                    "Integrated Security=True;" & _
                                    "Connect Timeout=30;User Instance=True"
            Case DatabaseType.SQLServer
                If rad_NT.Checked Then
                    ' Connects to master instead of the entered database, so the test succeeds
                    ' even before the database has been created.
                    ConnectionString = "Integrated Security=SSPI;Persist Security Info=False;User ID=sa;Initial Catalog=master;Data Source=" & txt_ServerName.Text.Trim()
                Else
                    ' Each value is wrapped in double quotes with inner quotes doubled, so a
                    ' password such as a;b"c becomes "a;b""c" and parses as a single value.
                    ConnectionString = "Password=""" & txt_Password.Text.Trim.Replace("""", """""") & """;Persist Security Info=True;User ID=""" & txt_Account.Text.Trim.Replace("""", """""") & """;Initial Catalog=master;Data Source=" & txt_ServerName.Text.Trim()
                End If
        End Select
        Try
            Cursor = Cursors.WaitCursor
            Dim connection As DbConnection
            ' Only Access goes through OleDb; both SQL modes use SqlConnection.
            Select Case DBType
                Case DatabaseType.Access
                    connection = New OleDbConnection(ConnectionString)
                Case Else
                    connection = New SqlClient.SqlConnection(ConnectionString)
            End Select
            connection.Open()
            connection.Close()
            MessageBox.Show("连接成功", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Returns False at the first empty required box. In account mode a password may still be
    ''' empty.
    ''' </summary>
    Public Function Verify() As Boolean
        Select Case DBType
            Case DatabaseType.Access
                ' 必填文本框必须要填写 
                If Pool.Verify.IsNotEmptyInTextBox(txt_FilePath) = False Then Return False
            Case DatabaseType.SQLExpress
                If Pool.Verify.IsNotEmptyInTextBox(txt_FilePath) = False Then Return False
            Case DatabaseType.SQLServer
                ' 必填文本框必须要填写 
                If Pool.Verify.IsNotEmptyInTextBox(txt_ServerName) = False Then Return False
                If Pool.Verify.IsNotEmptyInTextBox(txt_DatabaseName) = False Then Return False
                If rad_AccountPassword.Checked Then
                    If Pool.Verify.IsNotEmptyInTextBox(txt_Account) = False Then Return False
                End If
        End Select
        Return True
    End Function

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        If Verify() = False Then Exit Sub
        Try
            Dim tmpData As New Dictionary(Of String, String)
            ' Stored as the enum's number; for example, SQLServer is saved as "3".
            tmpData.Add("DBType", CInt(DBType).ToString)
            tmpData.Add("FilePath", txt_FilePath.Text.Trim())
            tmpData.Add("ServerName", txt_ServerName.Text.Trim())
            tmpData.Add("DatabaseName", txt_DatabaseName.Text.Trim())
            ' "1"/"0" mirrors what LoadData checks for NT authentication.
            tmpData.Add("IsNT", IIf(rad_NT.Checked, "1", "0"))
            tmpData.Add("Account", txt_Account.Text.Trim())
            tmpData.Add("Password", Pool.Encrypt.EncryptString(txt_Password.Text.Trim()))
            tmpData.Add("InternetIP", InternetIP)
            ' Written under the "Connection" node, matching the paths LoadData reads.
            Pool.Func.WriteConfig(tmpData, "Connection")
            '标志数据库需要更新
            Pool.Func.WriteConfig("Application/IsDatabaseUpdated", "0")
            ' The form closes before the prompt, so the restart question appears with the form
            ' already gone.
            Me.Close()
            Dim Tip As String = "保存成功,是否立即重启?"
            If MessageBox.Show(Tip, Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk) = Windows.Forms.DialogResult.Yes Then
                Application.Restart()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Resets to SQL Express with the default .mdf path. Checking rad_SQLexpress also runs
    ''' rad_Access_CheckedChanged, and the groups are updated directly here.
    ''' </summary>
    Private Sub btn_RestoreDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        DBType = DatabaseType.SQLExpress
        rad_SQLexpress.Checked = True
        txt_FilePath.Text = "|DataDirectory|\data\" & Pool.PubDefine.DefaultDBName & ".mdf"
        grp_LocalFile.Visible = True
        grp_LocalFile.Text = "MDF File"
        grp_SQLServer.Visible = False
    End Sub

    ''' <summary>
    ''' Without Read the whole wizard is disabled. Read without WriteDatabase still allows browsing
    ''' and testing, but not btn_OK or btnCreateDatabase.
    ''' </summary>
    Public Sub SetRight(ByVal Smc As AppAccession) Implements IForm.SetRight
        With Smc
            If Not .Read Then
                btn_OK.Enabled = False
                TabControl1.Enabled = False
                Exit Sub
            End If
            If Not .WriteDatabase Then
                btn_OK.Enabled = False
                btnCreateDatabase.Enabled = False
            End If
        End With
    End Sub

    ''' <summary>
    ''' Connects to master with the chosen authentication and looks the name up in sysdatabases. If
    ''' the database exists, only the settings are saved. Otherwise it is created, handed to
    ''' DBFactory, and the settings are saved.
    ''' </summary>
    Private Sub btnCreateDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreateDatabase.Click
        If Pool.Verify.IsNotEmptyInTextBox(txt_DatabaseName) = False Then Exit Sub
        Try
            Dim ConnectionString As String = String.Empty
            Dim ServiceName As String = txt_ServerName.Text.Trim
            Dim DatabaseName As String = "master"
            If rad_NT.Checked Then
                ConnectionString = "Integrated Security=SSPI;Persist Security Info=False;User ID=sa;Initial Catalog=" & DatabaseName & ";Data Source=" & ServiceName
            Else
                Dim Account As String = txt_Account.Text
                Dim Password As String = txt_Password.Text
                ' Unlike the test connection, account and password are used untrimmed here.
                ConnectionString = "Password=""" & Password.Replace("""", """""") & """;Persist Security Info=True;User ID=""" & Account.Replace("""", """""") & """;Initial Catalog=" & DatabaseName & ";Data Source=" & ServiceName
            End If
            Dim con As New SqlClient.SqlConnection(ConnectionString)
            Try
                ' If the server cannot be reached, the error is shown and nothing is queried or
                ' created.
                con.Open()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
                Exit Sub
            End Try
            ' 检查此数据库是否已经存在
            Dim sqldat As SqlDataAdapter = New SqlDataAdapter("select 1 as f1 from master..sysdatabases where name=@name", con)
            sqldat.SelectCommand.Parameters.AddWithValue("@name", txt_DatabaseName.Text)
            Dim myds As DataSet = New DataSet
            sqldat.Fill(myds)
            Dim table As DataTable = myds.Tables(0)
            ' The database already exists, so creation is skipped and the normal save path runs.
            If table.Rows.Count >= 1 Then
                ConnectionString = Replace(ConnectionString, "Initial Catalog=" & DatabaseName, "Initial Catalog=" & txt_DatabaseName.Text)
                ' Released before btn_OK_Click, because that handler closes the form.
                con.Dispose()
                btn_OK_Click(sender, e)
                Exit Sub
            End If
            Try
                Dim cmd As SqlCommand = con.CreateCommand()
                Dim DBName As String = txt_DatabaseName.Text.Trim()
                ' Brackets quote the name as an identifier, and a closing bracket is doubled; for
                ' example, a]b becomes [a]]b].
                cmd.CommandText = "CREATE DATABASE [" & DBName.Replace("]", "]]") & "]"
                cmd.ExecuteNonQuery()
                ' Receives the name and the command still bound to the open master connection.
                DBFactory.CreateDatabase(DBName, cmd)

                con.Close()
                MessageBox.Show("创建成功")
                ' Goes through the OK handler, which validates again, saves and closes the form.
                btn_OK_Click(sender, e)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
            ' Also reached when creation failed and the inner catch only showed the error.
            con.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Wizard-style step that moves to the test tab.
        TabControl1.SelectedTab = Me.Tab_Test
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Moves to the final tab, where the settings are confirmed.
        TabControl1.SelectedTab = Me.Tab_Ok
    End Sub
End Class
