Imports System.Data.Common
Imports System.Data.SqlClient

Public Class DBHelp

    ''' <summary>
    ''' Opens a factory connection, passes a command bound to it to UpdateDatabase and then releases
    ''' both. Any failure is only logged, so startup continues. The cast requires the factory to
    ''' yield SQL Server commands.
    ''' </summary>
    Public Shared Sub ini()
        Dim conn As DbConnection = Nothing
        Dim comm As System.Data.Common.DbCommand = Nothing
        Try
            conn = Pool.DBFactory.CreateConnection
            conn.Open()

            comm = conn.CreateCommand

            Pool.DBFactory.UpdateDatabase(CType(comm, SqlCommand))

            comm.Dispose()

            conn.Close()
            conn = Nothing
        Catch ex As Exception
            Pool.Func.WriteLog("DBHelp.ini", ex.Message)
        Finally
            If comm IsNot Nothing Then comm.Dispose()
            If conn IsNot Nothing Then conn.Dispose()
        End Try
    End Sub


End Class
