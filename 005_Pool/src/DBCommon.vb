Imports System.Data.Common

''' <summary>
''' Runs one SQL text (often a batch of statements) on a connection of its own, which it closes
''' again. Errors go to the caller.
''' </summary>
Public Class DBCommon
    ' Seconds; the batches that rebuild tables take long.
    Private Const Timeout As Integer = 600

    Public Shared Function GetDatatable(ByVal Sql As String) As DataTable
        Using Conn As DbConnection = DBFactory.CreateConnection, Adapter As DbDataAdapter = DBFactory.CreateDataAdapter(Sql, Conn)
            Adapter.SelectCommand.CommandTimeout = Timeout
            Dim Tbl As New DataTable
            Adapter.Fill(Tbl)
            Return Tbl
        End Using
    End Function

    ''' <summary>
    ''' SqlClient's own result: Nothing when there is no row, DBNull.Value for NULL.
    ''' </summary>
    Public Shared Function ExecuteScalar(ByVal Sql As String) As Object
        Using Conn As DbConnection = DBFactory.CreateConnection, Cmd As DbCommand = Conn.CreateCommand
            Cmd.CommandText = Sql
            Cmd.CommandTimeout = Timeout
            Conn.Open()
            Return Cmd.ExecuteScalar
        End Using
    End Function

    ''' <summary>
    ''' The number of rows affected.
    ''' </summary>
    Public Shared Function ExecuteNonQuery(ByVal Sql As String) As Integer
        Using Conn As DbConnection = DBFactory.CreateConnection, Cmd As DbCommand = Conn.CreateCommand
            Cmd.CommandText = Sql
            Cmd.CommandTimeout = Timeout
            Conn.Open()
            Return Cmd.ExecuteNonQuery
        End Using
    End Function
End Class
