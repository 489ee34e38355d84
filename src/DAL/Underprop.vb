' Reads rows of dbo.Underprop for callers of IUnderprop, filtered by status or by a time window,
' or all rows. Each method runs a SELECT * through SqlHelper.ExecuteDataset on the connection
' string set by the SQLBase constructor. It then converts the first result table with the
' inherited ConvertTableToObject. Nothing in this class writes or caches data, so the methods can
' be called in any order.
Imports SoilNET.Framework.SQLServerDAL
Imports StationDAL.IDAL
Imports StationDAL.Model

Namespace DAL
Public Class Underprop
	Inherits SQLBase(Of Model.UnderpropInfo)
	Implements IUnderprop

	''' <summary>
	''' 根据状态获取
	''' </summary>
	''' <returns></returns>
	Public Function GetStatusIDList(StatusID As String) As List(Of Model.UnderpropInfo) Implements IUnderprop.GetStatusIDList
		' Rows whose status is NULL never match, because = against NULL is not true. Results are
		' grouped by UID and, within one UID, ordered by EndDate.
		Dim sql As String = "SELECT * FROM dbo.Underprop WHERE UnderpropStatus=@UnderpropStatus ORDER BY UID,EndDate"
		Dim params As SqlClient.SqlParameter() = {
			New SqlClient.SqlParameter("@UnderpropStatus", StatusID)
		}
		Dim ds As DataSet = SoilNET.Framework.Helper.SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql, params)
		Return ConvertTableToObject(ds.Tables(0))
	End Function

	''' <summary>
	''' 获取时间段内的数据
	''' </summary>
	''' <returns></returns>
	Public Function GetDatabetweenTime(StartDate As Date, EndDate As Date) As List(Of Model.UnderpropInfo) Implements IUnderprop.GetDatabetweenTime
		' Only rows lying wholly inside the window are kept. With a window of day 1 to day 10, a
		' row from day 5 to day 12 is left out because its EndDate falls past the end.
		Dim sql As String = "SELECT * FROM dbo.Underprop WHERE StartDate>=@StartDate AND EndDate<=@EndDate ORDER BY UID,EndDate"
		Dim params As SqlClient.SqlParameter() = {
			New SqlClient.SqlParameter("@StartDate", StartDate),
			New SqlClient.SqlParameter("@EndDate", EndDate)
		}
		Dim ds As DataSet = SoilNET.Framework.Helper.SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql, params)
		Return ConvertTableToObject(ds.Tables(0))
	End Function

	''' <summary>
	''' 获取所有数据
	''' </summary>
	''' <returns></returns>
	Public Function GetAllUnderpropInDatabase() As List(Of Model.UnderpropInfo) Implements IUnderprop.GetAllUnderpropInDatabase
		' There is no filter, so the ExecuteDataset overload without a parameter array is used.
		' Rows are ordered by UID only, with no EndDate tie-break.
		Dim sql As String = "SELECT * FROM dbo.Underprop ORDER BY UID"
		Dim ds As DataSet = SoilNET.Framework.Helper.SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql)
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
