Imports System.Data
Imports System.Data.SqlClient

''' <summary>
''' The SQL Server stand-in as the program's own SqlClient (Mono's) reaches it.
''' </summary>
<Collection("SqlServer")>
Public Class SqlServerTests
    Private ReadOnly Server As SqlServerFixture

    Public Sub New(ByVal Server As SqlServerFixture)
        Me.Server = Server
    End Sub

    ' A new database made as frm_DatabaseConnection makes it (CREATE DATABASE on master), then opened.
    Private Function Open(ByVal Name As String) As SqlConnection
        Using m As New SqlConnection(Server.ConnectionString())
            m.Open()
            Exec(m, "CREATE DATABASE [" & Name & "]")
        End Using
        Dim c As New SqlConnection(Server.ConnectionString(Name))
        c.Open()
        Return c
    End Function

    Private Shared Function Exec(ByVal c As SqlConnection, ByVal Sql As String, Optional ByVal Tr As SqlTransaction = Nothing) As Integer
        Using cmd As New SqlCommand(Sql, c, Tr)
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    Private Shared Function Table(ByVal c As SqlConnection, ByVal Sql As String) As DataTable
        Dim t As New DataTable
        Using da As New SqlDataAdapter(Sql, c)
            da.Fill(t)
        End Using
        Return t
    End Function

    <Fact>
    Public Sub TypedParametersInATransaction_ReadBackThroughDataAdapter_RollbackAndErrors()
        Using c = Open("Types")
            Exec(c, "CREATE TABLE Photo (ID bigint IDENTITY(1,1) NOT NULL, Name nvarchar(50), Code varchar(20), Tiny tinyint, Small smallint, " &
                    "Num int, Big bigint, Amount decimal(18,2), Fee money, HSize float, Ratio real, Valid bit, AddDate datetime, Photo image)")
            Dim Image(20 * 1024 - 1) As Byte
            Call New Random(1).NextBytes(Image)
            Dim Values As Object() = {"张三", "ABC", CByte(200), 7S, -5, 1L << 40, 12.345D, -3.5D, 1.25, 2.5F, True, New DateTime(2024, 1, 5, 10, 20, 30), Image}
            Dim Types As DbType() = {DbType.String, DbType.AnsiString, DbType.Byte, DbType.Int16, DbType.Int32, DbType.Int64, DbType.Decimal,
                                     DbType.Currency, DbType.Double, DbType.Single, DbType.Boolean, DbType.DateTime, DbType.Binary}
            Dim Names = "Name,Code,Tiny,Small,Num,Big,Amount,Fee,HSize,Ratio,Valid,AddDate,Photo".Split(","c)
            Dim Tr = c.BeginTransaction()
            Using cmd As New SqlCommand("insert into Photo(" & String.Join(",", Names) & ") values(@" & String.Join(",@", Names) & ")", c, Tr)
                For i = 0 To Names.Length - 1
                    cmd.Parameters.Add(New SqlParameter With {.ParameterName = "@" & Names(i), .DbType = Types(i), .Value = Values(i)})
                Next
                Assert.Equal(1, cmd.ExecuteNonQuery())
                For Each p As SqlParameter In cmd.Parameters
                    p.Value = DBNull.Value
                Next
                Assert.Equal(1, cmd.ExecuteNonQuery())
            End Using
            Tr.Commit()
            Tr = c.BeginTransaction()
            Exec(c, "insert into Photo(Name) values(N'撤销')", Tr)
            Tr.Rollback()

            Dim t = Table(c, "select * from Photo order by ID")
            Assert.Equal({GetType(Long), GetType(String), GetType(String), GetType(Byte), GetType(Short), GetType(Integer), GetType(Long), GetType(Decimal),
                          GetType(Decimal), GetType(Double), GetType(Single), GetType(Boolean), GetType(DateTime), GetType(Byte())},
                         t.Columns.Cast(Of DataColumn).Select(Function(col) col.DataType))
            Values(6) = 12.35D                                   ' decimal(18,2) rounds as SQL Server does
            Assert.Equal(New Object() {1L}.Concat(Values), t.Rows(0).ItemArray)
            Assert.Equal(2L, t.Rows(1)("ID"))
            Assert.All(t.Rows(1).ItemArray.Skip(1), Sub(v) Assert.Equal(DBNull.Value, v))
            Assert.Equal(2, t.Rows.Count)

            Dim ex = Assert.Throws(Of SqlException)(Sub() Exec(c, "insert into Photo(Nam) values(1)"))
            Assert.Contains("Nam", ex.Message)
            Using cmd As New SqlCommand("select count(*) from Photo", c)
                Assert.Equal(2, cmd.ExecuteScalar())
            End Using
        End Using
    End Sub
End Class
