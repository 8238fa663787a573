Imports System.Data.Common
Imports Solledex.DBData
Imports Pool
Partial Friend Class MSSQLDB
    Implements iDBStore

#Region "住宅费率"
    Public Sub AddFeeRatioHouse(ByVal En As FeeRatio) Implements Solledex.iDBStore.AddFeeRatioHouse
        ' The argument list is name, value pairs that ExecuteWithParameters turns into parameters.
        ' False asks for a non-query, whose row count is ignored here.
        ExecuteWithParameters("insert into FeeHouse(FID,FName,FValue,Note) values(@FID,@FName,@FValue,@Note)", False, _
            "@FID", En.FeeID, "@FName", En.FeeName, "@FValue", En.FeeValue, "@Note", En.Note)
        ' House rate changes are logged with the rate's Note as detail.
        WriteLog("新增住宅费率", En.Note)
    End Sub
    Public Sub UpdateFeeRatioHouse(ByVal En As FeeRatio) Implements Solledex.iDBStore.UpdateFeeRatioHouse
        ExecuteWithParameters("update FeeHouse set FName=@FName,FValue=@FValue,Note=@Note where FID=@FID", False, _
            "@FID", En.FeeID, "@FName", En.FeeName, "@FValue", En.FeeValue, "@Note", En.Note)
        WriteLog("修改住宅费率", En.Note)
    End Sub
    Public Function IsExistFeeRatioHouse(ByVal ID As Integer) As Boolean Implements Solledex.iDBStore.IsExistFeeRatioHouse
        ' ExecuteScalar's count comes back as an Object and is compared with 0 through late
        ' binding.
        Return ExecuteWithParameters("select count(*) from FeeHouse where FID=@FID", True, "@FID", ID) > 0
    End Function
    Public Function LoadFeeRatioHouse() As DataTable Implements Solledex.iDBStore.LoadFeeRatioHouse
        Return DBCommon.GetDatatable("select FID,FName,FValue,Note from FeeHouse order by FID")
    End Function
    Public Sub DeleteFeeRatioHouse(ByVal FID As Integer) Implements Solledex.iDBStore.DeleteFeeRatioHouse
        ' If no row has this FID, the delete affects nothing and the log entry is still written.
        ExecuteWithParameters("delete from FeeHouse where FID=@FID", False, "@FID", FID)
        WriteLog("删除住宅费率", "编号:" & FID)
    End Sub
#End Region

#Region "商铺费率"
    Public Sub AddFeeRatioCompany(ByVal En As FeeRatio) Implements Solledex.iDBStore.AddFeeRatioCompany
        ' The shop rates mirror the house rates in every respect except that they use the
        ' FeeCompany table.
        ExecuteWithParameters("insert into FeeCompany(FID,FName,FValue,Note) values(@FID,@FName,@FValue,@Note)", False, _
            "@FID", En.FeeID, "@FName", En.FeeName, "@FValue", En.FeeValue, "@Note", En.Note)
        WriteLog("新增商铺费率", En.Note)
    End Sub
    Public Sub UpdateFeeRatioCompany(ByVal En As FeeRatio) Implements Solledex.iDBStore.UpdateFeeRatioCompany
        ExecuteWithParameters("update FeeCompany set FName=@FName,FValue=@FValue,Note=@Note where FID=@FID", False, _
            "@FID", En.FeeID, "@FName", En.FeeName, "@FValue", En.FeeValue, "@Note", En.Note)
        WriteLog("修改商铺费率", En.Note)
    End Sub
    Public Function IsExistFeeRatioCompany(ByVal ID As Integer) As Boolean Implements Solledex.iDBStore.IsExistFeeRatioCompany
        Return ExecuteWithParameters("select count(*) from FeeCompany where FID=@FID", True, "@FID", ID) > 0
    End Function
    Public Function LoadFeeRatioCompany() As DataTable Implements Solledex.iDBStore.LoadFeeRatioCompany
        Return DBCommon.GetDatatable("select FID,FName,FValue,Note from FeeCompany order by FID")
    End Function
    Public Sub DeleteFeeRatioCompany(ByVal FID As Integer) Implements Solledex.iDBStore.DeleteFeeRatioCompany
        ExecuteWithParameters("delete from FeeCompany where FID=@FID", False, "@FID", FID)
        WriteLog("删除商铺费率", "编号:" & FID)
    End Sub
#End Region

#Region "临时车费率"
    Public Sub AddFeeRatioTempCar(ByVal En As FeeRatioTempCar) Implements Solledex.iDBStore.AddFeeRatioTempCar
        ' Temporary-car rates store a start and end time instead of a note, and they are logged by
        ' FeeName.
        ExecuteWithParameters("insert into FeeTempCar(FID,FName,FStartTime,FEndTime,FValue) values(@FID,@FName,@FStartTime,@FEndTime,@FValue)", False, _
            "@FID", En.FeeID, "@FName", En.FeeName, "@FStartTime", En.StartTime, "@FEndTime", En.EndTime, "@FValue", En.FeeValue)
        WriteLog("新增临时车费率", En.FeeName)
    End Sub
    Public Sub UpdateFeeRatioTempCar(ByVal En As FeeRatioTempCar) Implements Solledex.iDBStore.UpdateFeeRatioTempCar
        ExecuteWithParameters("update FeeTempCar set FName=@FName,FStartTime=@FStartTime,FEndTime=@FEndTime,FValue=@FValue where FID=@FID", False, _
            "@FID", En.FeeID, "@FName", En.FeeName, "@FStartTime", En.StartTime, "@FEndTime", En.EndTime, "@FValue", En.FeeValue)
        WriteLog("修改临时车费率", En.FeeName)
    End Sub
    Public Function IsExistFeeRatioTempCar(ByVal ID As Integer) As Boolean Implements Solledex.iDBStore.IsExistFeeRatioTempCar
        ' Any count above zero means this FID is already taken.
        Return ExecuteWithParameters("select count(*) from FeeTempCar where FID=@FID", True, "@FID", ID) > 0
    End Function
    Public Function LoadFeeRatioTempCar() As DataTable Implements Solledex.iDBStore.LoadFeeRatioTempCar
        Return DBCommon.GetDatatable("select FID,FName,FStartTime,FEndTime,FValue from FeeTempCar order by FID")
    End Function
    Public Sub DeleteFeeRatioTempCar(ByVal FID As Integer) Implements Solledex.iDBStore.DeleteFeeRatioTempCar
        ExecuteWithParameters("delete from FeeTempCar where FID=@FID", False, "@FID", FID)
        WriteLog("删除临时车费率", "编号:" & FID)
    End Sub
#End Region

#Region "固定车费率"
    ''' <summary>
    ''' FID and Note are qualified because GetFeeRatioCarByCarPlaceNo joins CarPlace, which also has
    ''' a Note column. The result columns stay named FID and Note, which GetFeeRatioCar reads.
    ''' </summary>
    Private Const FeeCarColumns As String = "FeeCar.FID,FName,FValue,FCarType,FCountNumber,FCountUnit,FeeCar.Note"

    Public Sub AddFeeRatioCar(ByVal En As FeeRatioCar) Implements Solledex.iDBStore.AddFeeRatioCar
        ExecuteWithParameters("insert into FeeCar(FID,FName,FValue,FCarType,FCountNumber,FCountUnit,Note) values(@FID,@FName,@FValue,@FCarType,@FCountNumber,@FCountUnit,@Note)", False, _
            "@FID", En.FeeID, "@FName", En.FeeName, "@FValue", En.FeeValue, "@FCarType", En.CarType, "@FCountNumber", En.CountNumber, "@FCountUnit", CInt(En.CountUnit), "@Note", En.Note)
        WriteLog("新增固定车费率", En.Note)
    End Sub
    Public Sub UpdateFeeRatioCar(ByVal En As FeeRatioCar) Implements Solledex.iDBStore.UpdateFeeRatioCar
        ExecuteWithParameters("update FeeCar set FName=@FName,FValue=@FValue,FCarType=@FCarType,FCountNumber=@FCountNumber,FCountUnit=@FCountUnit,Note=@Note where FID=@FID", False, _
            "@FID", En.FeeID, "@FName", En.FeeName, "@FValue", En.FeeValue, "@FCarType", En.CarType, "@FCountNumber", En.CountNumber, "@FCountUnit", CInt(En.CountUnit), "@Note", En.Note)
        WriteLog("修改固定车费率", En.Note)
    End Sub
    Public Function IsExistFeeRatioCar(ByVal ID As Integer) As Boolean Implements Solledex.iDBStore.IsExistFeeRatioCar
        Return ExecuteWithParameters("select count(*) from FeeCar where FID=@FID", True, "@FID", ID) > 0
    End Function
    ''' <summary>
    ''' FCarTypeString and FCountString (e.g. "3季度") are the texts the rate grid shows.
    ''' </summary>
    Public Function LoadFeeRatioCar() As DataTable Implements Solledex.iDBStore.LoadFeeRatioCar
        ' Two string columns are added after the query and filled row by row. Enum ToString yields
        ' the member name for a defined unit, and the bare number for an undefined one.
        Dim Tbl As DataTable = DBCommon.GetDatatable("select " & FeeCarColumns & " from FeeCar order by FID")
        Tbl.Columns.Add("FCarTypeString", GetType(String))
        Tbl.Columns.Add("FCountString", GetType(String))
        For Each Dr As DataRow In Tbl.Rows
            Dr("FCarTypeString") = Para.GetCarStyleNameByStyleID(CInt(Dr("FCarType")))
            Dr("FCountString") = Dr("FCountNumber").ToString & CType(CInt(Dr("FCountUnit")), FeeRatioCar.UnitDefine).ToString
        Next
        Return Tbl
    End Function
    Public Sub DeleteFeeRatioCar(ByVal FID As Integer) Implements Solledex.iDBStore.DeleteFeeRatioCar
        ExecuteWithParameters("delete from FeeCar where FID=@FID", False, "@FID", FID)
        WriteLog("删除固定车费率", "编号:" & FID)
    End Sub
    ''' <summary>
    ''' The rate of the car place (CarPlace.HFeeRatio), or Nothing.
    ''' </summary>
    Public Function GetFeeRatioCarByCarPlaceNo(ByVal PlaceNo As String) As FeeRatioCar Implements Solledex.iDBStore.GetFeeRatioCarByCarPlaceNo
        ' The inner join means an unknown place, or a place whose HFeeRatio matches no FeeCar row,
        ' gives an empty table and so Nothing.
        Return GetFeeRatioCar(GetDatatableWithParameters("select top 1 " & FeeCarColumns & " from CarPlace inner join FeeCar ON CarPlace.HFeeRatio=FeeCar.FID where CarPlace.PlaceNo=@PlaceNo", "@PlaceNo", PlaceNo))
    End Function
    Public Function GetFeeRatioCarByCarFid(ByVal Fid As String) As FeeRatioCar Implements Solledex.iDBStore.GetFeeRatioCarByCarFid
        ' CInt throws on a non-numeric Fid before any query runs.
        Return GetFeeRatioCar(GetDatatableWithParameters("select top 1 " & FeeCarColumns & " from FeeCar where FID=@FID", "@FID", CInt(Fid)))
    End Function
    ''' <summary>
    ''' Reads only the first row, or returns Nothing for an empty table. FName and Note go through
    ''' ToString, so a NULL there becomes an empty string. The other fields are assigned directly
    ''' and rely on implicit conversion.
    ''' </summary>
    Private Function GetFeeRatioCar(ByVal Tbl As DataTable) As FeeRatioCar
        If Tbl.Rows.Count <= 0 Then Return Nothing
        Dim En As New FeeRatioCar
        With Tbl.Rows(0)
            En.FeeID = .Item("FID")
            En.FeeName = .Item("FName").ToString
            En.FeeValue = .Item("FValue")
            En.CarType = .Item("FCarType")
            En.CountNumber = .Item("FCountNumber")
            En.CountUnit = .Item("FCountUnit")
            En.Note = .Item("Note").ToString
        End With
        Return En
    End Function
#End Region

#Region "带参数的命令"
    ''' <summary>
    ''' Runs Sql (one statement or a batch) in a transaction of its own, with the @-parameters given
    ''' as name, value pairs. Returns ExecuteScalar's result when IsScalar, else the rows affected.
    ''' </summary>
    Private Function ExecuteWithParameters(ByVal Sql As String, ByVal IsScalar As Boolean, ByVal ParamArray NameValues() As Object) As Object
        ' The connection, command and transaction are disposed in Finally on both paths. Any
        ' exception from the statement rolls the transaction back and is rethrown unchanged.
        Dim conn As DbConnection = DBFactory.CreateConnection, comm As DbCommand
        conn.Open()
        Dim tran As DbTransaction = conn.BeginTransaction
        comm = conn.CreateCommand
        comm.Transaction = tran
        comm.CommandText = Sql
        AddParameters(comm, NameValues)
        Try
            Dim r As Object
            ' A scalar query is also committed. For non-queries the result is the affected row
            ' count, boxed as Object.
            If IsScalar Then r = comm.ExecuteScalar Else r = comm.ExecuteNonQuery
            tran.Commit()
            Return r
        Catch ex As Exception
            tran.Rollback()
            Throw
        Finally
            comm.Dispose()
            tran.Dispose()
            conn.Dispose()
            conn = Nothing
        End Try
    End Function
    Private Function GetDatatableWithParameters(ByVal Sql As String, ByVal ParamArray NameValues() As Object) As DataTable
        ' Using disposes both the adapter and the connection. Fill opens the closed connection
        ' itself and closes it again afterwards.
        Using conn As DbConnection = DBFactory.CreateConnection, adapter As DbDataAdapter = DBFactory.CreateDataAdapter(Sql, conn)
            AddParameters(adapter.SelectCommand, NameValues)
            Dim Tbl As New DataTable
            adapter.Fill(Tbl)
            Return Tbl
        End Using
    End Function
    Private Sub AddParameters(ByVal comm As DbCommand, ByVal NameValues() As Object)
        ' Reads NameValues two at a time as name and value. With five items, i takes 0 and 2, and
        ' the fifth item is ignored. An empty array adds nothing.
        For i As Integer = 0 To NameValues.Length - 2 Step 2
            Dim para As DbParameter = comm.CreateParameter
            para.ParameterName = NameValues(i)
            para.Value = NameValues(i + 1)
            comm.Parameters.Add(para)
        Next
    End Sub
#End Region

End Class
