' Reads and deletes tunnel_Data measurement rows scoped by WayID, then by ring number, ring range,
' survey item, survey date or date range. Every method sends its values as SqlParameters and
' converts the first result table into Tunnel_DataInfo objects with the inherited
' ConvertTableToObject. Lookups that find nothing return an empty list rather than Nothing.
' Ring-range queries sort by ringID, and the others leave the order to the server.
Imports StationDAL.IDAL
Imports StationDAL.Model
Imports System.Data.SqlClient
Imports SoilNET.Framework.Helper
Imports SoilNET.Framework.SQLServerDAL

Namespace DAL
Public Class tunnel_Data
    Inherits SQLBase(Of Tunnel_DataInfo)
    Implements Itunnel_Data

#Region "根据环号获取环对应的所有断面数据"
    Public Function GetDataByRingID(ByVal wayID As String, ByVal ringID As Integer) As List(Of Tunnel_DataInfo) Implements Itunnel_Data.GetDataByRingID
        ' Returns every row for the ring in that way, across all survey items and dates.
        Dim sql As String = "SELECT * FROM [tunnel_Data] WHERE [WayID] =@WayID AND [RingID] = @RingID"
        Dim params() As SqlParameter = {New SqlParameter("@WayID", wayID), New SqlParameter("@RingID", ringID)}
        Return Me.ConvertTableToObject(SqlHelper.ExecuteDataset(connectionString, CommandType.Text, sql, params).Tables(0))
    End Function
#End Region

#Region "获取大于某环号的所有数据"
    ''' <summary>
    ''' 获取大于某环号的所有数据
    ''' </summary>
    ''' <param name="wayID"></param>
    ''' <param name="startRingID">起始环号（不含）</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetDataListByStartRingID(ByVal wayID As String, ByVal startRingID As Integer, ByVal endRingID As Integer) As List(Of Tunnel_DataInfo) Implements Itunnel_Data.GetDataListByStartRingID
        ' BETWEEN includes both bounds, so startRingID 10 and endRingID 12 return rings 10, 11 and
        ' 12; a start above the end returns nothing.
        Dim sql As String = "SELECT * FROM [tunnel_Data] WHERE [WayID] = @WayID AND [ringID] BETWEEN @startRingID AND @endRingID ORDER BY [ringID]"
        Dim params() As SqlParameter = {New SqlParameter("@WayID", wayID), New SqlParameter("@startRingID", startRingID), New SqlParameter("@endRingID", endRingID)}
        Return Me.ConvertTableToObject(SqlHelper.ExecuteDataset(connectionString, CommandType.Text, sql, params).Tables(0))
    End Function
#End Region

    Public Function GetDataListByStartRingID(ByVal wayID As String, ByVal itemID As String, ByVal startRingID As Integer, ByVal endRingID As Integer) As List(Of Model.Tunnel_DataInfo) Implements IDAL.Itunnel_Data.GetDataListByStartRingID
        ' Same inclusive ring range as the three-argument overload, further limited to one
        ' surveryitemID.
        Dim sql As String = "SELECT * FROM [tunnel_Data] WHERE [WayID] = @WayID AND  [surveryitemID] =@surveryitemID AND [ringID] BETWEEN @startRingID AND @endRingID ORDER BY [ringID]"
        Dim params() As SqlParameter = {New SqlParameter("@WayID", wayID), New SqlParameter("@surveryitemID", itemID), New SqlParameter("@startRingID", startRingID), New SqlParameter("@endRingID", endRingID)}
        Return Me.ConvertTableToObject(SqlHelper.ExecuteDataset(connectionString, CommandType.Text, sql, params).Tables(0))
    End Function


#Region "获取上一次测量数据"
    ''' <summary>
    ''' 获取上一次测量数据
    ''' </summary>
    ''' <param name="ringID"></param>
    ''' <returns>第一个符合条件的环数据</returns>
    ''' <remarks></remarks>
    Public Function GetOneData(ByVal wayID As String, ByVal ringID As Integer, ByVal itemID As String) As List(Of Tunnel_DataInfo) Implements Itunnel_Data.GetOneData
        ' Matches way, ring and item together, so every survey date for that combination comes
        ' back, with no ordering.
        Dim sql As String = "SELECT * FROM [tunnel_Data] WHERE [WayID] =@WayID AND [RingID] = @RingID AND [surveryitemID]=@surveryitemID"
        Dim params() As SqlParameter = {New SqlParameter("@WayID", wayID), New SqlParameter("@RingID", ringID), New SqlParameter("@surveryitemID", itemID)}
        Dim ds As DataSet = SqlHelper.ExecuteDataset(connectionString, CommandType.Text, sql, params)
        Return Me.ConvertTableToObject(ds.Tables(0))
    End Function
#End Region

#Region "根据环号+监测项+监测时间获取监测数据"
    ''' <summary>
    ''' 根据环号+监测项+监测时间获取监测数据
    ''' </summary>
    ''' <param name="wayID"></param>
    ''' <param name="ringID"></param>
    ''' <param name="itemID"></param>
    ''' <param name="surveryDate"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetOneData(ByVal wayID As String, ByVal ringID As Integer, ByVal itemID As String, ByVal surveryDate As String) As List(Of Tunnel_DataInfo) Implements Itunnel_Data.GetOneData
        ' Adds an exact surveryDate match to the three-key lookup, so the date string must equal
        ' the stored value as SQL Server compares it.
        Dim sql As String = "SELECT * FROM [tunnel_Data] WHERE [WayID] =@WayID AND [RingID] = @RingID AND [surveryitemID]=@surveryitemID AND [surveryDate]=@surveryDate "
        Dim params() As SqlParameter = {New SqlParameter("@WayID", wayID), New SqlParameter("@RingID", ringID), New SqlParameter("@surveryitemID", itemID), _
                                        New SqlParameter("@surveryDate", surveryDate)}
        Dim ds As DataSet = SqlHelper.ExecuteDataset(connectionString, CommandType.Text, sql, params)
        Return Me.ConvertTableToObject(ds.Tables(0))
    End Function
#End Region

    Public Function GetDataListByStartTime(ByVal wayID As String, ByVal startTime As String, ByVal endTime As String) As List(Of Model.Tunnel_DataInfo) Implements IDAL.Itunnel_Data.GetDataListByStartTime
        ' Inclusive on both times and unsorted; the time strings are passed as parameters and
        ' compared by SQL Server against surveryDate.
        Dim sql As String = "SELECT * FROM [tunnel_Data] WHERE [WayID] = @WayID AND [surveryDate] BETWEEN @startTime AND @endTime"
        Dim params() As SqlParameter = {New SqlParameter("@WayID", wayID), New SqlParameter("@startTime", startTime), New SqlParameter("@endTime", endTime)}
        Return Me.ConvertTableToObject(SqlHelper.ExecuteDataset(connectionString, CommandType.Text, sql, params).Tables(0))
    End Function

    ''' <summary>
    ''' 根据环号删除环数据
    ''' </summary>
    ''' <param name="wayID"></param>
    ''' <param name="ringID"></param>
    ''' <remarks></remarks>
    Public Sub DeleteRingDataByRingID(ByVal wayID As String, ByVal ringID As Integer) Implements IDAL.Itunnel_Data.DeleteRingDataByRingID
        ' Removes every row of that ring in that way, across all items and dates; a ring with no
        ' rows leaves the table unchanged.
        Dim sql As String = "DELETE [tunnel_data] WHERE [wayid]=@wayid AND [RingID]=@RingID"
        Dim params() As SqlParameter = {New SqlParameter("@wayid", wayID), New SqlParameter("@RingID", ringID)}
        SqlHelper.ExecuteNonQuery(connectionString, CommandType.Text, sql, params)
    End Sub

    Public Sub New(ByVal cnnString As String)
        MyBase.New(cnnString)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub
End Class
End Namespace
