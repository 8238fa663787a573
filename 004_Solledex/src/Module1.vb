''' <summary>
''' 全局数据存储
''' </summary>
''' <remarks>程序唯一的 MSSQLDB 在此创建</remarks>
Public Module Module1
    Public DBStore As iDBStore = New MSSQLDB()
End Module
