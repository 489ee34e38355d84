' Reads rows of dbo.MineByPeople by block, by time, or by both, and returns them as lists of
' MineByPeopleInfo. Each method takes the same path: a fixed SQL text with named parameters, then
' one ExecuteDataset call on the connection string held by the SQLBase parent, then the inherited
' ConvertTableToObject on the first result table. The class keeps no state between calls apart
' from that connection string.
Imports StationDAL.Model
Imports StationDAL.IDAL
Imports System.Data.SqlClient
Imports SoilNET.Framework.SQLServerDAL
Imports SoilNET.Framework.Helper

Namespace DAL
Public Class MineByPeople
    Inherits SQLBase(Of MineByPeopleInfo)
    Implements IMineByPeople

#Region "构造函数"
    Public Sub New(ByVal cnnString As String)
        MyBase.New(cnnString)
    End Sub

    ''' <summary>
    ''' Runs the base class's parameterless constructor and sets no connection string here, so
    ''' queries use whatever the base provides.
    ''' </summary>
    Public Sub New()

    End Sub
#End Region

    ''' <summary>
    '''  获取MineByPeople表中同一个Block的所有记录
    ''' </summary>
    ''' 
    ''' <param name="BlockID">
    ''' Block编号
    ''' </param>
    ''' <returns>一个包含所有信息的列表，其中的元素同一个序号的记录ID=序号.Tostring()，按时间倒排序</returns>
    Public Function GetAllBlockIDlistDESC(ByVal BlockID As Integer) As System.Collections.Generic.List(Of MineByPeopleInfo) Implements IDAL.IMineByPeople.GetAllBlockIDlistDESC
        Const sql As String = "SELECT * FROM dbo.MineByPeople WHERE BlockID=@BlockID ORDER BY time DESC"
        Dim parameters As SqlParameter() = New SqlParameter() {
        New SqlParameter("@BlockID", BlockID)
        }

        ' BlockID is bound as a SqlParameter and is not pasted into the SQL text. A block with no
        ' rows still produces a result table.
        Dim ds = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql, parameters)

        Return Me.ConvertTableToObject(ds.Tables(0))
    End Function


    ''' <summary>
    '''  获取MineByPeople表中所有Time时刻的记录
    ''' </summary>
    ''' 
    ''' <param name="Time">
    '''  时刻编号
    ''' </param>
    ''' <returns>一个包含所有信息的列表，其中的元素同一个序号的记录ID=序号.Tostring()，按时间倒排序</returns>
    Public Function GetAllByTimeDESC(ByVal Time As Date) As System.Collections.Generic.List(Of MineByPeopleInfo)
        ' Time is matched exactly, so a Date whose time of day differs, even slightly, finds no
        ' rows.
        Const sql As String = "SELECT * FROM dbo.MineByPeople WHERE Time=@Time ORDER BY time DESC"
        Dim parameters As SqlParameter() = New SqlParameter() {
        New SqlParameter("@Time", Time)
        }

        Dim ds = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql, parameters)

        Return Me.ConvertTableToObject(ds.Tables(0))
    End Function

    ''' <summary>
    '''  获取MineByPeople表中所有Time时刻和BlockID的记录
    ''' </summary>
    ''' 
    ''' <param name="Time">
    '''  时刻编号
    ''' </param>
    ''' 
    ''' <param name="BlockID">
    '''  Block编号
    ''' </param>
    ''' <returns>一个包含所有信息的列表，其中的元素同一个序号的记录ID=序号.Tostring()，按时间倒排序</returns>
    Public Function GetAllByBlockAndTimeDESC(ByVal BlockID As Integer, ByVal Time As Date) As System.Collections.Generic.List(Of MineByPeopleInfo)
        ' A row must pass both filters. The parameters are matched by name, so their order in the
        ' array does not matter.
        Const sql As String = "SELECT * FROM dbo.MineByPeople WHERE BlockID=@BlockID and Time=@Time ORDER BY time DESC"
        Dim parameters As SqlParameter() = New SqlParameter() {
        New SqlParameter("@BlockID", BlockID),
        New SqlParameter("@Time", Time)
        }


        Dim ds = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql, parameters)

        Return Me.ConvertTableToObject(ds.Tables(0))
    End Function

End Class
End Namespace
