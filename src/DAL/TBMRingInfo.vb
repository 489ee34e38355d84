' Reads TBMRingInfo rows through the inherited connectionString and ConvertTableToObject, either
' one ring by ringId or every ring, newest StartTime first.
Imports StationDAL.IDAL
Imports StationDAL.Model
Imports System.Data.SqlClient
Imports SoilNET.Framework.Helper
Imports SoilNET.Framework.SQLServerDAL

Namespace DAL
Public Class TBMRingInfo
    Inherits SQLBase(Of TBMRingInfoInfo)
    Implements ITBMRingInfo

#Region "根据环号获取刀盘数据信息"
    ''' <summary>
    ''' 根据环号获取刀盘数据信息
    ''' </summary>
    ''' <param name="ringId"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetRingInfo(ByVal ringId As String) As TBMRingInfoInfo Implements ITBMRingInfo.GetRingInfo
        ' TOP 1 keeps a single row per ringId lookup; an absent ringId returns Nothing.
        Dim sql As String = "SELECT TOP 1 * FROM [TBMRingInfo] WHERE [ringId]=@ringId"
        Dim params() As SqlParameter = {New SqlParameter("@ringId", ringId)}
        Dim dataset As DataSet = SqlHelper.ExecuteDataset(connectionString, CommandType.Text, sql, params)
        ' The row-count check guards the (0) index, since the converted list would be empty when
        ' no row matched.
        If dataset.Tables(0).Rows.Count > 0 Then
            Return Me.ConvertTableToObject(dataset.Tables(0))(0)
        End If
        Return Nothing
    End Function
#End Region


#Region "获取所有环信息"
    ''' <summary>
    ''' 获取所有的环信息
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetAllRings() As List(Of TBMRingInfoInfo) Implements ITBMRingInfo.GetAllRings
        ' Rings come back with the newest StartTime first.
        Dim sql As String = "SELECT * FROM [TBMRingInfo] ORDER BY StartTime DESC"
        Dim dataset As DataSet = SqlHelper.ExecuteDataset(connectionString, CommandType.Text, sql)
        Return Me.ConvertTableToObject(dataset.Tables(0))
    End Function
#End Region

    ''' <summary>
    ''' 新建实例
    ''' </summary>
    ''' <param name="cnnString"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal cnnString As String)
        ' SQLBase keeps the connection string, and both queries here use it.
        MyBase.New(cnnString)
    End Sub

    ''' <summary>
    ''' Relies on SQLBase's parameterless constructor to set the connection.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
End Class
End Namespace
