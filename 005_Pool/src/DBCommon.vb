Imports System.Data.Common

''' <summary>
''' Runs one SQL text (often a batch of statements) on a connection of its own, which it closes
''' again. Errors go to the caller.
''' </summary>
Public Class DBCommon
    ' Seconds; the batches that rebuild tables take long.
    Private Const Timeout As Integer = 600

    ''' <summary>
    ''' Values, where given, are sent as the parameters @p0, @p1, ...
    ''' </summary>
    Public Shared Function GetDatatable(ByVal Sql As String, ByVal ParamArray Values() As Object) As DataTable
        Using Conn As DbConnection = DBFactory.CreateConnection, Adapter As DbDataAdapter = DBFactory.CreateDataAdapter(Sql, Conn)
            Adapter.SelectCommand.CommandTimeout = Timeout
            AddValues(Adapter.SelectCommand, Values)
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
    ''' The number of rows affected. Values as in GetDatatable.
    ''' </summary>
    Public Shared Function ExecuteNonQuery(ByVal Sql As String, ByVal ParamArray Values() As Object) As Integer
        Using Conn As DbConnection = DBFactory.CreateConnection, Cmd As DbCommand = Conn.CreateCommand
            Cmd.CommandText = Sql
            Cmd.CommandTimeout = Timeout
            AddValues(Cmd, Values)
            Conn.Open()
            Return Cmd.ExecuteNonQuery
        End Using
    End Function

    Private Shared Sub AddValues(ByVal Cmd As DbCommand, ByVal Values() As Object)
        For i As Integer = 0 To Values.Length - 1
            Dim Param As DbParameter = Cmd.CreateParameter
            Param.ParameterName = "@p" & i
            Param.Value = Values(i)
            Cmd.Parameters.Add(Param)
        Next
    End Sub
End Class
