' SQL Server data access for AdminBlock rows, adding two filtered queries to SQLBase. Each query
' builds a parameterized SELECT and runs it with SqlHelper.ExecuteDataset on the instance
' connection string. The first result table is then mapped to AdminBlockInfo objects by
' ConvertTableToObject.
Imports System.Collections.Generic
Imports SoilNET.Framework.SQLServerDAL
Imports SoilNET.Framework.Helper
Imports StationDAL.Model
Imports StationDAL.IDAL

Namespace DAL
    Partial Public Class AdminBlock
        Inherits SQLBase(Of AdminBlockInfo)
        Implements IAdminBlock
        Public Sub New(ByVal cnnString As String)
            MyBase.New(cnnString)
        End Sub
        ''' <summary>
        ''' No connection string is set here, so the implicit call to SQLBase's parameterless
        ''' constructor decides which connection is used.
        ''' </summary>
        Public Sub New()
        End Sub
        Public Function GetLayerIDList(ByVal LayerID As Integer) As List(Of AdminBlockInfo) Implements IDAL.IAdminBlock.GetLayerIDList
            Dim ds As DataSet
            Dim sql As String
            Dim params() As SqlClient.SqlParameter
            sql = "SELECT * FROM dbo.AdminBlock WHERE LayerID=@LayerID"

            ' The value is bound as a parameter rather than concatenated into the SQL text.
            params = {New SqlClient.SqlParameter("@LayerID", LayerID)}
            ds = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql, params)
            Return ConvertTableToObject(ds.Tables(0))
        End Function
        ''' <summary>
        ''' Returns only rows where both LayerID and BlockID match. The result is not ordered.
        ''' </summary>
        Public Function GetLayerIDAndBlockID(ByVal LayerID As Integer, ByVal BlockID As Integer) As List(Of AdminBlockInfo) Implements IDAL.IAdminBlock.GetLayerIDAndBlockID
            Dim ds As DataSet
            Dim sql As String
            Dim params() As SqlClient.SqlParameter
            sql = "SELECT * FROM dbo.AdminBlock WHERE LayerID=@LayerID AND BlockID=@BlockID"

            params = {New SqlClient.SqlParameter("@LayerID", LayerID), New SqlClient.SqlParameter("@BlockID", BlockID)}
            ds = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql, params)
            Return ConvertTableToObject(ds.Tables(0))
        End Function
    End Class
End Namespace
