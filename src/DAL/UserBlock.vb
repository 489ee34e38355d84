' Queries dbo.UserBlock for callers of IUserBlock by block status, by construction status, by a
' layer and block pair, or by a time window. Each method binds its arguments as SqlParameters and
' runs the SELECT through SqlHelper.ExecuteDataset on the base class's connection string. It
' converts the first result table through the inherited ConvertTableToObject. Every result is
' ordered by EndDate alone, with no UID tie-break as in Underprop.
Imports SoilNET.Framework.SQLServerDAL
Imports StationDAL.IDAL
Imports StationDAL.Model

Namespace DAL
Public Class UserBlock
	Inherits SQLBase(Of Model.UserBlockInfo)
	Implements IUserBlock

	''' <summary>
	''' 根据状态获取
	''' </summary>
	''' <returns></returns>
	Public Function GetStatusIDList(StatusID As String) As List(Of Model.UserBlockInfo) Implements IUserBlock.GetStatusIDList
		' BlockStatus is compared as text. Rows with a NULL status are never returned, since =
		' against NULL is not true.
		Dim sql As String = "SELECT * FROM dbo.UserBlock WHERE BlockStatus=@BlockStatus ORDER BY EndDate"
		Dim params As SqlClient.SqlParameter() = {
			New SqlClient.SqlParameter("@BlockStatus", StatusID)
		}
		Dim ds As DataSet = SoilNET.Framework.Helper.SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql, params)
		Return ConvertTableToObject(ds.Tables(0))
	End Function

	''' <summary>
	''' 根据层号和块号获取
	''' </summary>
	''' <returns></returns>
	Public Function GetLayerIDAndBlockID(LayerID As Integer, BlockID As Integer) As List(Of Model.UserBlockInfo) Implements IUserBlock.GetLayerIDAndBlockID
		' Both numbers must match in the same row. Asking for block 3 of layer 2 skips block 3 of
		' any other layer, and it can still return several rows ordered by EndDate.
		Dim sql As String = "SELECT * FROM dbo.UserBlock WHERE LayerID=@LayerID AND BlockID=@BlockID ORDER BY EndDate"
		Dim params As SqlClient.SqlParameter() = {
			New SqlClient.SqlParameter("@LayerID", LayerID),
			New SqlClient.SqlParameter("@BlockID", BlockID)
		}
		Dim ds As DataSet = SoilNET.Framework.Helper.SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql, params)
		Return ConvertTableToObject(ds.Tables(0))
	End Function

	''' <summary>
	''' 根据施工状态获取
	''' </summary>
	''' <returns></returns>
	Public Function GetConstructStatusList(ConstructStatusID As String) As List(Of Model.UserBlockInfo) Implements IUserBlock.GetConstructStatusList
		' This filters on ConstructStatus, a column separate from BlockStatus, so a row can be
		' found by one lookup and not by the other.
		Dim sql As String = "SELECT * FROM dbo.UserBlock WHERE ConstructStatus=@ConstructStatus ORDER BY EndDate"
		Dim params As SqlClient.SqlParameter() = {
			New SqlClient.SqlParameter("@ConstructStatus", ConstructStatusID)
		}
		Dim ds As DataSet = SoilNET.Framework.Helper.SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql, params)
		Return ConvertTableToObject(ds.Tables(0))
	End Function

	''' <summary>
	''' 获取时间段内的数据
	''' </summary>
	''' <returns></returns>
	Public Function GetDatabetweenTime(StartDate As Date, EndDate As Date) As List(Of Model.UserBlockInfo) Implements IUserBlock.GetDatabetweenTime
		' A row must start on or after StartDate and end on or before EndDate. One that crosses
		' either edge of the window is excluded.
		Dim sql As String = "SELECT * FROM dbo.UserBlock WHERE StartDate>=@StartDate AND EndDate<=@EndDate ORDER BY EndDate"
		Dim params As SqlClient.SqlParameter() = {
			New SqlClient.SqlParameter("@StartDate", StartDate),
			New SqlClient.SqlParameter("@EndDate", EndDate)
		}
		Dim ds As DataSet = SoilNET.Framework.Helper.SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql, params)
		Return ConvertTableToObject(ds.Tables(0))
	End Function

	''' <summary>
	''' 构造函数
	''' </summary>
	''' <param name="cnnString"></param>
	''' <remarks></remarks>
	Public Sub New(cnnString As String)
		MyBase.New(cnnString)
	End Sub
	''' <summary>
	''' 构造函数
	''' </summary>
	''' <remarks></remarks>
	Public Sub New()
	End Sub
End Class
End Namespace
