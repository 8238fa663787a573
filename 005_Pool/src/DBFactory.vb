Imports System.Data.Common
Imports System.Data.SqlClient

''' <summary>
''' The connection to the program's SQL Server database, as frm_DatabaseConnection sets it in the
''' Connection/* settings.
''' </summary>
Partial Public Class DBFactory
    ''' <summary>
    ''' Windows authentication when Connection/IsNT is "1" or missing, else the SQL login with the
    ''' password stored by Encrypt.EncryptString. A missing database name means DefaultDBName.
    ''' </summary>
    Public Shared ReadOnly Property ConnectionString As String
        Get
            Dim Csb As New SqlConnectionStringBuilder
            Csb.DataSource = Func.GetNodeValue("Connection/ServerName")
            Csb.InitialCatalog = Func.GetNodeValue("Connection/DatabaseName")
            If String.IsNullOrEmpty(Csb.InitialCatalog) Then Csb.InitialCatalog = PubDefine.DefaultDBName
            Dim IsNT As String = Func.GetNodeValue("Connection/IsNT")
            If IsNT = "1" OrElse IsNT = String.Empty Then
                Csb.IntegratedSecurity = True
            Else
                Csb.UserID = Func.GetNodeValue("Connection/Account")
                Csb.Password = Encrypt.DeEncryptString(Func.GetNodeValue("Connection/Password"))
                Csb.PersistSecurityInfo = True
            End If
            Return Csb.ConnectionString
        End Get
    End Property

    ''' <summary>
    ''' A new, unopened SqlConnection.
    ''' </summary>
    Public Shared Function CreateConnection() As DbConnection
        Return New SqlConnection(ConnectionString)
    End Function

    Public Shared Function CreateDataAdapter(ByVal Sql As String, ByVal Conn As DbConnection) As DbDataAdapter
        Return New SqlDataAdapter(Sql, CType(Conn, SqlConnection))
    End Function
End Class
