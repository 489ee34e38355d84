' Lists tunnel_Item measurement items, either all of them or only those flagged for images,
' converting rows with the inherited ConvertTableToObject.
Imports StationDAL.IDAL
Imports StationDAL.Model
Imports System.Data.SqlClient
Imports SoilNET.Framework.Helper
Imports SoilNET.Framework.SQLServerDAL

Namespace DAL
Public Class tunnel_Item
    Inherits SQLBase(Of Tunnel_ItemInfo)
    Implements Itunnel_Item

#Region "获取所有类型的测量项"
    ''' <summary>
    ''' 获取所有的测量项（包括人工和膨润仪）
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetAllItemList() As List(Of Tunnel_ItemInfo) Implements Itunnel_Item.GetAllItemList
        ' No filter or ordering is applied; every item row is converted.
        Dim sql As String = "SELECT * FROM [tunnel_Item]"
        Return Me.ConvertTableToObject(SqlHelper.ExecuteDataset(connectionString, CommandType.Text, sql).Tables(0))
    End Function
#End Region

#Region "获取拍摄项"
    ''' <summary>
    ''' 获取拍摄项
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetImageItemList() As List(Of Tunnel_ItemInfo) Implements Itunnel_Item.GetImageItemList
        ' Keeps only rows whose Image column equals '1'.
        Dim sql As String = "SELECT * FROM [tunnel_Item] WHERE [Image]='1'"
        Return Me.ConvertTableToObject(SqlHelper.ExecuteDataset(connectionString, CommandType.Text, sql).Tables(0))
    End Function
#End Region

    ''' <summary>
    ''' Passes the connection string to SQLBase, which both queries read.
    ''' </summary>
    Public Sub New(ByVal cnnString As String)
        MyBase.New(cnnString)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub
End Class
End Namespace
