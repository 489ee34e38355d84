Imports StationDAL.Model
Imports StationDAL.IDAL
Imports SoilNET.Framework.SQLServerDAL
Imports SoilNET.Framework.Helper
Imports System.Data
Imports System.Data.SqlClient
Namespace DAL
    ''' <summary>
    ''' Data-access class for survey locates that returns SurveryLocateInfo lists, built by the
    ''' inherited ConvertTableToObject or GetObjectByFieldName. Each hand-written query hides rows
    ''' whose FreshType is 2 or NULL.
    ''' </summary>
    Public Class SurveryLocate
        Inherits SQLBase(Of SurveryLocateInfo)
        Implements ISurveryLocate

#Region "得到一些测点信息"


        ''' <summary>
        ''' 得到备注信息包含指定内容的测点集合
        ''' </summary>
        ''' <param name="Remark">备注信息</param>
        ''' <returns>测点信息泛型集合</returns>
        ''' <remarks></remarks>
        Public Function GetSomeLocate(Remark As String) As System.Collections.Generic.List(Of SurveryLocateInfo) Implements ISurveryLocate.GetSomeLocate
            ' Delegates to the inherited GetObjectByFieldName with the remark column. That method
            ' decides how Remark is matched and whether deleted rows are filtered.
            Return Me.GetObjectByFieldName("SurveryLocateRemark", Remark)
        End Function

#End Region

        ''' <summary>
        ''' 获取所有的有效的测点基本信息列表
        ''' </summary>
        ''' <returns>表示测点基本信息列表的泛型集合</returns>
        ''' <remarks></remarks>
        Public Function GetBasicAllSurveryLocate() As List(Of SurveryLocateInfo) Implements ISurveryLocate.GetBasicAllSurveryLocate
            ' Selects only ID, name and remark, for callers that need a light list; there is no
            ' ORDER BY.
            Dim sSql As String = " SELECT  SurveryLocateID , SurveryLocateName , SurveryLocateRemark FROM dbo.SurveryLocate  "
            sSql += " WHERE (FreshType<2 OR FreshType>2)"
            Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sSql)
            Return Me.ConvertTableToObject(ds.Tables(0))
        End Function

        ''' <summary>
        ''' Uses the same filter as GetBasicAllSurveryLocate but returns all columns, and again the
        ''' order is not fixed.
        ''' </summary>
        Public Function GetAllSurveryLocate() As List(Of SurveryLocateInfo) Implements ISurveryLocate.GetAllSurveryLocate
            Dim sSql As String = " SELECT  * FROM dbo.SurveryLocate  "
            sSql += " WHERE (FreshType<2 OR FreshType>2)"
            Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sSql)
            Return Me.ConvertTableToObject(ds.Tables(0))
        End Function

        ''' <summary>
        ''' 获取指定ID的测点基本信息
        ''' </summary>
        ''' <param name="Id">测点ID</param>
        ''' <returns>表示基本测点信息列表的泛型集合</returns>
        ''' <remarks></remarks>
        Public Function GetSurveryLocateByID(Id As Guid) As List(Of SurveryLocateInfo) Implements ISurveryLocate.GetSurveryLocateByID
            Dim sSql As String = " SELECT  * FROM dbo.SurveryLocate  "
            sSql += " WHERE SurveryLocateID = @SurveryLocateID AND (FreshType<2 OR FreshType>2)"
            ' The Guid is sent in its string form. The result is a list, empty when no non-deleted
            ' row has that ID.
            Dim paras As SqlParameter() = New SqlParameter() {New SqlParameter("@SurveryLocateID", Id.ToString())}
            Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sSql, paras)
            Return Me.ConvertTableToObject(ds.Tables(0))
        End Function

        ''' <summary>
        ''' 获取同名的测点信息
        ''' </summary>
        ''' <param name="Name">测点名</param>
        ''' <returns>测点信息泛型集合</returns>
        ''' <remarks></remarks>
        Public Function GetLocateByName(Name As String) As List(Of SurveryLocateInfo) Implements ISurveryLocate.GetLocateByName
            ' Delegates the same way as GetSomeLocate, using the name column.
            Return Me.GetObjectByFieldName("SurveryLocateName", Name)
        End Function


        ''' <summary>
        ''' 得到所有名称中包含隧道的测点集合
        ''' </summary>
        ''' <returns>隧道测点泛型集合</returns>
        ''' <remarks></remarks>
        Public Function GetTunnelLocate() As System.Collections.Generic.List(Of SurveryLocateInfo) Implements ISurveryLocate.GetTunnelLocate
            ' The literal ends right before AND with no space; SQL Server still parses it because
            ' the closing quote ends the token. Rows with a NULL name match neither this LIKE nor
            ' the NOT LIKE in GetNotTunnelLocate.
            Dim sSql As String = "SELECT * FROM dbo.SurveryLocate WHERE SurveryLocateName LIKE '%隧道%'" &
                "AND (freshtype < 2 OR freshtype > 2)"
            Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sSql)
            Return ConvertTableToObject(ds.Tables(0))
        End Function

        ''' <summary>
        ''' 得到所有名称中不包含隧道的测点集合
        ''' </summary>
        ''' <returns>表隧道测点泛型集合</returns>
        ''' <remarks></remarks>
        Public Function GetNotTunnelLocate() As System.Collections.Generic.List(Of SurveryLocateInfo) Implements ISurveryLocate.GetNotTunnelLocate
            ' Complements GetTunnelLocate: together the two return every non-deleted locate whose
            ' name is not NULL, each in exactly one list.
            Dim sSql As String = "SELECT * FROM dbo.SurveryLocate WHERE SurveryLocateName NOT LIKE '%隧道%' AND (freshtype < 2 OR freshtype > 2)"
            Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sSql)
            Return ConvertTableToObject(ds.Tables(0))
        End Function

#Region "构造函数"


        ''' <summary>
        ''' 默认的构造函数
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New(cnnString As String)
            ' Hands the connection string to SQLBase, which every query here reads as
            ' connectionString.
            MyBase.New(cnnString)
        End Sub

        ''' <summary>
        ''' 默认的构造函数
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            ' Relies on SQLBase's parameterless constructor to supply connectionString.
            MyBase.New()
        End Sub

#End Region

    End Class
End Namespace
