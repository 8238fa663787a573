Imports System.Data.Common
Imports System.Data.SqlClient

Public Class DBHelp

    Public Shared Sub ini()
        Try
            Dim conn As DbConnection = Pool.DBFactory.CreateConnection
            conn.Open()

            Dim comm As System.Data.Common.DbCommand = conn.CreateCommand

            Pool.DBFactory.UpdateDatabase(CType(comm, SqlCommand))

            comm.Dispose()

            conn.Close()
            conn = Nothing
        Catch ex As Exception
            Pool.Func.WriteLog("DBHelp.ini", ex.Message)
        End Try
    End Sub


End Class
