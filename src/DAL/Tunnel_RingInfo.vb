' Reads tunnel_RingInfo rows in one of three ways: every ring across all ways by descending
' ringid, the rings of one way, or one ring number within a way. Every method returns a list built
' by ConvertTableToObject.
Imports StationDAL.IDAL
Imports StationDAL.Model
Imports System.Data.SqlClient
Imports SoilNET.Framework.Helper
Imports SoilNET.Framework.SQLServerDAL

Namespace DAL
Public Class tunnel_RingInfo
    Inherits SQLBase(Of Model.Tunnel_RingInfo)
    Implements Itunnel_RingInfo

    ''' <summary>
    ''' 获取所有的环信息
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetAllRing() As List(Of Model.Tunnel_RingInfo) Implements Itunnel_RingInfo.GetAllRing
        ' Mixes the rings of every way in one list, highest ring number first.
        Dim sql As String = "SELECT * FROM [tunnel_RingInfo] ORDER BY [ringid] DESC"
        Return Me.ConvertTableToObject(SqlHelper.ExecuteDataset(connectionString, CommandType.Text, sql).Tables(0))
    End Function

#Region "根据道路获取所有环信息"
    Public Function GetRingByWayID(ByVal wayID As Guid) As List(Of Model.Tunnel_RingInfo) Implements Itunnel_RingInfo.GetRingByWayID
        ' wayID is a Guid, so the parameter is typed uniqueidentifier. Rings come back in
        ' ascending RingID, the reverse of GetAllRing's order.
        Dim sql As String = "SELECT * FROM [tunnel_RingInfo] WHERE [wayid]=@wayid ORDER BY RingID"
        Dim params() As SqlParameter = {New SqlParameter("@wayid", wayID)}
        Return Me.ConvertTableToObject(SqlHelper.ExecuteDataset(connectionString, CommandType.Text, sql, params).Tables(0))
    End Function
#End Region

#Region "根据环号获取对应的环对象"

    Public Function GetRingByRingID(ByVal wayID As Guid, ByVal ringID As Integer) As List(Of Model.Tunnel_RingInfo) Implements Itunnel_RingInfo.GetRingByRingID
        ' Returns a list rather than one object; an unknown way or ring number gives an empty
        ' list.
        Dim sql As String = "SELECT * FROM [tunnel_RingInfo] WHERE [wayid]=@wayid AND [ringID]=@ringID"
        Dim params() As SqlParameter = {New SqlParameter("@wayid", wayID), New SqlParameter("@ringID", ringID)}
        Dim ds As DataSet = SqlHelper.ExecuteDataset(connectionString, CommandType.Text, sql, params)
        Return Me.ConvertTableToObject(ds.Tables(0))
    End Function
#End Region

    ''' <summary>
    ''' Hands the connection string to SQLBase for all three queries.
    ''' </summary>
    Public Sub New(ByVal cnnString As String)
        MyBase.New(cnnString)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub
End Class
End Namespace
