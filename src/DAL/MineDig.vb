' Reads dbo.MineDig as MineDigInfo lists, newest time first, either the whole table or the rows of
' one block. Both methods run a fixed SELECT through SqlHelper.ExecuteDataset on the base class's
' connection string and convert only the first result table.
Imports StationDAL.Model
Imports StationDAL.IDAL
Imports System.Data.SqlClient
Imports SoilNET.Framework.SQLServerDAL
Imports SoilNET.Framework.Helper

Namespace DAL
Public Class MineDig
    Inherits SoilNET.Framework.SQLServerDAL.SQLBase(Of Model.MineDigInfo)
    Implements IMineDig


#Region "构造函数"
    Public Sub New(ByVal cnnString As String)
        MyBase.New(cnnString)
    End Sub

    Public Sub New()

    End Sub
#End Region

    ''' <summary>
    '''  获取MineDig表中所有记录,同一个序号的记录ID=序号.Tostring()
    ''' </summary>
    ''' 
    ''' <returns>一个包含所有信息的列表</returns>
    Public Function GetAllMineDigDESC() As System.Collections.Generic.List(Of MineDigInfo)
        Dim sql As String
        sql = "SELECT * FROM dbo.MineDig  ORDER BY time DESC"
        ' There is no WHERE clause, so every row of the table is loaded in one dataset, and the
        ' call needs no parameters.
        Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql)
        Return Me.ConvertTableToObject(ds.Tables(0))
    End Function

    ''' <summary>
    '''  获取MineDig表中同一个Block的所有记录
    ''' </summary>
    ''' 
    ''' <param name="BlockID">
    ''' Block编号
    ''' </param>
    ''' <returns>一个包含所有信息的列表，其中的元素同一个序号的记录ID=序号.Tostring()，按时间倒排序</returns>
    Public Function GetBlockIDListDESC(ByVal BlockID As Integer) As System.Collections.Generic.List(Of MineDigInfo)
        Const sql As String = "SELECT * FROM dbo.MineDig WHERE BlockID=@BlockID ORDER BY time DESC"
        Dim parameters As SqlParameter() = New SqlParameter() {
        New SqlParameter("@BlockID", BlockID)
        }
        ' Works like the unfiltered query, except that the block number is bound as @BlockID.
        Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql, parameters)
        Return Me.ConvertTableToObject(ds.Tables(0))
    End Function


End Class
End Namespace
