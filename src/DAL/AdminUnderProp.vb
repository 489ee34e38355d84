' SQL Server data access for AdminUnderProp rows, adding two filtered queries to SQLBase. Each
' query binds its integers as parameters and runs through SqlHelper.ExecuteDataset on the instance
' connection string. The first result table is then converted to AdminUnderPropInfo objects.
Imports System.Collections.Generic
Imports SoilNET.Framework.SQLServerDAL
Imports SoilNET.Framework.Helper
Imports StationDAL.Model
Imports StationDAL.IDAL

Namespace DAL
    Partial Public Class AdminUnderProp
        Inherits SQLBase(Of AdminUnderPropInfo)
        Implements IAdminUnderProp
        Public Sub New(ByVal cnnString As String)
            MyBase.New(cnnString)
        End Sub
        ''' <summary>
        ''' Relies on the implicit SQLBase parameterless constructor for its connection string.
        ''' </summary>
        Public Sub New()
        End Sub
        Public Function GetLayerIDList(ByVal LayerID As Integer) As List(Of AdminUnderPropInfo) Implements IDAL.IAdminUnderProp.GetLayerIDList
            Dim ds As DataSet
            Dim sql As String
            Dim params() As SqlClient.SqlParameter
            sql = "SELECT * FROM dbo.AdminUnderProp WHERE LayerID=@LayerID"

            params = {New SqlClient.SqlParameter("@LayerID", LayerID)}
            ds = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql, params)
            Return ConvertTableToObject(ds.Tables(0))
        End Function
        ''' <summary>
        ''' Both LayerID and UnderPropID must match, and rows come back in no set order.
        ''' </summary>
        Public Function GetLayerIDAndUnderPropID(ByVal LayerID As Integer, ByVal UnderPropID As Integer) As List(Of AdminUnderPropInfo) Implements IDAL.IAdminUnderProp.GetLayerIDAndUnderPropID
            Dim ds As DataSet
            Dim sql As String
            Dim params() As SqlClient.SqlParameter
            sql = "SELECT * FROM dbo.AdminUnderProp WHERE LayerID=@LayerID and UnderPropID=@UnderPropID"

            params = {New SqlClient.SqlParameter("@LayerID", LayerID), New SqlClient.SqlParameter("@UnderPropID", UnderPropID)}
            ds = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql, params)
            Return ConvertTableToObject(ds.Tables(0))
        End Function
    End Class
End Namespace
