Imports TaldaLia.Service
Imports TaldaLia.Request
Imports TaldaLia.Define
Imports TaldaLia.PackageData
Imports System.Windows.Forms

Public Class ExeCommand

    ''' <summary>
    ''' Builds one UserDeletionRequest for each pair of online terminal and user ID, so 3 online
    ''' terminals and 2 IDs queue 6 requests. All of them then run through a single modal Executor
    ''' form.
    ''' </summary>
    Public Shared Sub DeleteUser(ByVal lst As List(Of UInteger))

        Try
            If lst.Count = 0 Then
                MessageBox.Show("未选择人员")
                Exit Sub
            End If


            Dim lstExec As New List(Of ExecuteArgz)
            Dim s As String

            ' Iterates a snapshot copy of the Terminal table, so rows added or removed elsewhere
            ' during the loop do not affect it.
            Dim dTmp As DataTable = Terminal.Copy
            For Each dr As DataRow In dTmp.Rows
                s = CType(dr("ChannelID"), String)
                ' A terminal row with no channel ID is treated as offline and gets no requests.
                If String.IsNullOrEmpty(s) Then Continue For
                Dim ter As Integer = CType(dr("TerminalID"), Integer)

                For Each mif As UInteger In lst
                    Dim obj As New UserDeletionRequest(ter, mif)
                    Dim sE As New ExecuteArgz(s, obj)
                    lstExec.Add(sE)
                Next
            Next

            ' Because lst is non-empty at this point, this branch is reached only when no terminal
            ' row had a channel ID.
            If lstExec.Count = 0 Then
                MessageBox.Show("无在线的终端机")
                Exit Sub
            End If
            Dim frm As Form = Executor.CreateForm(lstExec, Nothing, "")
            frm.ShowDialog()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try


    End Sub
    ''' <summary>
    ''' Resolves the door, then its terminal's channel, and sends one pulse-open request for that
    ''' door index. The manual opening is logged once the dialog closes, whatever the executor
    ''' reported.
    ''' </summary>
    Public Shared Sub OpenDoor(ByVal DoorID As Integer)
        Try

            Dim doorObj As DBData.Door = Module1.DBStore.GetOneDoorByDoorID(DoorID)
            If IsNothing(doorObj) Then
                MessageBox.Show("找不到门信息")
                Exit Sub
            End If

            Dim s As String = Terminal.GetChannelID(CType(doorObj.TerminalID, Integer))
            If String.IsNullOrEmpty(s) Then
                MessageBox.Show("终端机未连接")
                Exit Sub
            End If


            Dim obj As New PulseOpenDoorRequest(CType(doorObj.TerminalID, Integer), CType(doorObj.DoorIndex, DoorNo))
            Dim sE As New ExecuteArgz(s, obj)
            Dim sList As New List(Of ExecuteArgz)
            sList.Add(sE)
            Dim frm As Form = Executor.CreateForm(sList, Nothing, "")
            frm.ShowDialog()

            Pool.Func.WriteLog("手动开门", "门编号:" & DoorID & ",名称:" & doorObj.DoorName & ",终端机编号:" & doorObj.TerminalID)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

End Class
