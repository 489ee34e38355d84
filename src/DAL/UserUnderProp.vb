' Reads dbo.UserUnderProp rows for IUserUnderProp callers, filtered by status, construction
' status, a LayerID and UnderPropID pair, or a time window. Each method binds its arguments as
' SqlParameters rather than splicing them into the SQL. It runs the SELECT through
' SqlHelper.ExecuteDataset on the connection string set up by the SQLBase constructor. The first
' result table is converted with the inherited ConvertTableToObject. All four methods order their
' results by EndDate.
Imports SoilNET.Framework.SQLServerDAL
Imports StationDAL.IDAL
Imports StationDAL.Model

Namespace DAL
Public Class UserUnderProp
	Inherits SQLBase(Of Model.UserUnderPropInfo)
	Implements IUserUnderProp

	''' <summary>
	''' 根据状态获取
	''' </summary>
	''' <returns></returns>
	Public Function GetStatusIDList(StatusID As String) As List(Of Model.UserUnderPropInfo) Implements IUserUnderProp.GetStatusIDList
		' The status string is matched as the database compares text. A row whose UnderPropStatus
		' is NULL never matches.
		Dim sql As String = "SELECT * FROM dbo.UserUnderProp WHERE UnderPropStatus=@UnderPropStatus ORDER BY EndDate"
		Dim params As SqlClient.SqlParameter() = {
			New SqlClient.SqlParameter("@UnderPropStatus", StatusID)
		}
		Dim ds As DataSet = SoilNET.Framework.Helper.SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql, params)
		Return ConvertTableToObject(ds.Tables(0))
	End Function

	''' <summary>
	''' 根据层号和支撑号获取
	''' </summary>
	''' <returns></returns>
	Public Function GetLayerIDAndUnderPropID(LayerID As Integer, UnderPropID As Integer) As List(Of Model.UserUnderPropInfo) Implements IUserUnderProp.GetLayerIDAndUnderPropID
		' This pair uses the same column names as LayerID and UnderPropID in AdminUnderPropInfo,
		' and both values must match in one row.
		Dim sql As String = "SELECT * FROM dbo.UserUnderProp WHERE LayerID=@LayerID AND UnderPropID=@UnderPropID ORDER BY EndDate"
		Dim params As SqlClient.SqlParameter() = {
			New SqlClient.SqlParameter("@LayerID", LayerID),
			New SqlClient.SqlParameter("@UnderPropID", UnderPropID)
		}
		Dim ds As DataSet = SoilNET.Framework.Helper.SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql, params)
		Return ConvertTableToObject(ds.Tables(0))
	End Function

	''' <summary>
	''' 根据施工状态获取
	''' </summary>
	''' <returns></returns>
	Public Function GetConstructStatusList(ConstructStatusID As String) As List(Of Model.UserUnderPropInfo) Implements IUserUnderProp.GetConstructStatusList
		' ConstructStatus is independent of UnderPropStatus, so a row can appear in this lookup
		' and not in GetStatusIDList, or the reverse.
		Dim sql As String = "SELECT * FROM dbo.UserUnderProp WHERE ConstructStatus=@ConstructStatus ORDER BY EndDate"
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
	Public Function GetDatabetweenTime(StartDate As Date, EndDate As Date) As List(Of Model.UserUnderPropInfo) Implements IUserUnderProp.GetDatabetweenTime
		' With a window of day 1 to day 10, a row running day 3 to day 8 is returned. A row
		' running day 0 to day 4 is not, because its StartDate falls before the window.
		Dim sql As String = "SELECT * FROM dbo.UserUnderProp WHERE StartDate>=@StartDate AND EndDate<=@EndDate ORDER BY EndDate"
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
