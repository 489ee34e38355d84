Imports System.Collections.Generic
Imports SoilNET.Framework.SQLServerDAL
Imports StationDAL.IDAL
Imports StationDAL.Model

Namespace DAL
''' <summary>
''' 线路信息
''' </summary>
''' <remarks></remarks>
Public Class tunnel_WayInfo
	Inherits SQLBase(Of Model.Tunnel_WayInfo)
	Implements Itunnel_WayInfo

	''' <summary>
	''' 获取所有的线路信息
	''' </summary>
	''' <returns></returns>
	Public Function GetTunnelWay() As List(Of Model.Tunnel_WayInfo) Implements Itunnel_WayInfo.GetTunnelWay
		' Returns every row with no filter or ORDER BY, so the order of the list is whatever SQL
		' Server yields.
		Dim sql As String = "SELECT * FROM [tunnel_WayInfo]"
		Dim ds As DataSet = SoilNET.Framework.Helper.SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql)
		Return ConvertTableToObject(ds.Tables(0))
	End Function
	''' <summary>
	''' 获取最后一条线路信息
	''' </summary>
	''' <returns></returns>
	Public Function GetLastWayInfo() As List(Of Model.Tunnel_WayInfo) Implements Itunnel_WayInfo.GetLastWayInfo
		' The list holds at most one row, the last one written, and is empty when the table has no rows.
		Dim sql As String = "SELECT TOP 1 * FROM [tunnel_WayInfo] ORDER BY FreshTime DESC"
		Dim ds As DataSet = SoilNET.Framework.Helper.SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql)
		Return ConvertTableToObject(ds.Tables(0))
	End Function

	''' <summary>
	''' 根据编号获取线路信息
	''' </summary>
	''' <returns></returns>
	Public Function GetWayInfoByWayID(wayID As Guid) As List(Of Model.Tunnel_WayInfo) Implements Itunnel_WayInfo.GetWayInfoByWayID
		' WayId is sent as a uniqueidentifier parameter and is never spliced into the SQL text.
		Dim sql As String = "SELECT  * FROM [tunnel_WayInfo] WHERE [WayId] =@WayId"
		Dim params As SqlClient.SqlParameter() = {
			New SqlClient.SqlParameter("@WayId", wayID)
		}
		Dim ds As DataSet = SoilNET.Framework.Helper.SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql, params)
		Return ConvertTableToObject(ds.Tables(0))
	End Function
	''' <summary>
	''' 根据名称获取线路信息
	''' </summary>
	''' <returns></returns>
	Public Function GetWayInfoByWayName(wayName As String) As List(Of Model.Tunnel_WayInfo) Implements Itunnel_WayInfo.GetWayInfoByWayName
		' Equality never matches NULL, so rows with no WayName are never returned; case handling
		' follows the column collation.
		Dim sql As String = "SELECT  * FROM [tunnel_WayInfo] WHERE [WayName] =@WayName"
		Dim params As SqlClient.SqlParameter() = {
			New SqlClient.SqlParameter("@WayName", wayName)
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
