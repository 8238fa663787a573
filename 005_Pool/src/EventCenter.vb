Imports System.Data.SqlClient
Imports TaldaLia.Service

''' <summary>
''' Passes the terminals' real-time door logs and camera captures (TaldaLia's CurrentService) on to
''' the program. Before that, each record gets who and where from the database: the person's name,
''' department (the Did as text) and DepType from Persons by UserID, the door's ID and name from Door
''' by terminal and door index. A record the database cannot fill goes on as it came.
''' </summary>
Public Class EventCenter
    Public Shared Event OnRealtimeTransaction(ByVal Ea As ExecuteArgz)
    Public Shared Event OnIPCameraCapturedInIPEG(ByVal Ea As ExecuteArgz)

    Friend Shared Sub Hook()
        RemoveHandler CurrentService.OnRealtimeTransaction, AddressOf HandleRealtimeTransaction
        RemoveHandler CurrentService.OnIPCameraCapturedInJpeg, AddressOf HandleIPCameraCaptured
        AddHandler CurrentService.OnRealtimeTransaction, AddressOf HandleRealtimeTransaction
        AddHandler CurrentService.OnIPCameraCapturedInJpeg, AddressOf HandleIPCameraCaptured
    End Sub

    Private Shared Sub HandleRealtimeTransaction(ByVal Ea As ExecuteArgz)
        If Not IsNothing(Ea.EntityList) Then
            For Each En As Object In Ea.EntityList
                Fill(En)
            Next
        End If
        RaiseEvent OnRealtimeTransaction(Ea)
    End Sub

    Private Shared Sub HandleIPCameraCaptured(ByVal Ea As ExecuteArgz)
        If Not IsNothing(Ea.CallbackEntity) Then Fill(Ea.CallbackEntity)
        RaiseEvent OnIPCameraCapturedInIPEG(Ea)
    End Sub

    ''' <summary>
    ''' En is a DoorLogEntity or an IPCameraCapturedInJPEGEntity; both have these fields, and only
    ''' the door log has DepType.
    ''' </summary>
    Private Shared Sub Fill(ByVal En As Object)
        Try
            Using Conn As SqlConnection = DBFactory.CreateConnection, Cmd As New SqlCommand("select UserName,Department,DepType from Persons where UserID=@UserID", Conn)
                Conn.Open()
                Cmd.Parameters.AddWithValue("@UserID", CLng(En.UserID))
                Using Reader As SqlDataReader = Cmd.ExecuteReader
                    If Reader.Read Then
                        En.UserName = Reader("UserName").ToString
                        En.Department = Reader("Department").ToString
                        If TypeOf En Is TaldaLia.Entity.DoorLogEntity AndAlso Not IsDBNull(Reader("DepType")) Then En.DepType = CInt(Reader("DepType"))
                    End If
                End Using
                Cmd.CommandText = "select DoorID,DoorName from Door where TerminalID=@TerminalID and DoorIndex=@DoorIndex"
                Cmd.Parameters.Clear()
                Cmd.Parameters.AddWithValue("@TerminalID", CInt(En.TerminalID))
                Cmd.Parameters.AddWithValue("@DoorIndex", CInt(En.DoorNo))
                Using Reader As SqlDataReader = Cmd.ExecuteReader
                    If Reader.Read Then
                        En.DoorID = CInt(Reader("DoorID"))
                        En.DoorName = Reader("DoorName").ToString
                    End If
                End Using
            End Using
        Catch ex As Exception
            Func.WriteLog("EventCenter.Fill", ex.Message)
        End Try
    End Sub
End Class
