Imports System.Collections.Generic

Imports StationDAL.Model
Imports StationDAL.IDAL

Imports SoilNET.Framework
Imports SoilNET.Framework.SQLServerDAL

Namespace DAL
    '/// <summary>
    '/// StationDAL.SurveyItem数据访问层。
    '/// </summary>

    Public Class SurveyItem
        Inherits SQLBase(Of SurveyItemInfo)
        Implements ISurveyItem

#Region " 反向值"

        ''' <summary>
        ''' 获取工程列表
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overloads Function GetProject(ByVal projectName As String) As List(Of SurveyItemInfo)
            ' Looks up survey items (projects) by name or lists them all. Each query skips rows
            ' whose FreshType is 2 or NULL, runs one SQL text through Helper.SqlHelper, and maps
            ' the first table with the inherited ConvertTableToObject. In this method TOP 1 has no
            ' ORDER BY, so if several rows share the name, which one comes back is not fixed; the
            ' returned list holds one item or none.
            Dim sql = "SELECT TOP 1 * FROM [SurveyItem] WHERE [SurveryItemName]=@SurveryItemName AND ([FreshType] < 2 OR [FreshType] > 2)"
            Dim parameters As SqlClient.SqlParameter() = {New SqlClient.SqlParameter("@SurveryItemName", projectName)}

            Dim ds As DataSet = Helper.SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql, parameters)

            Return ConvertTableToObject(ds.Tables(0))
        End Function

        ''' <summary>
        ''' 获取所有工程
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overloads Function GetAllProjects() As List(Of SurveyItemInfo)
            ' There is no ORDER BY, so the list comes back in whatever order the server returns
            ' rows.
            Dim sql = "SELECT * From [SurveyItem] where ([FreshType] < 2 OR [FreshType] > 2) "

            Dim ds As DataSet = Helper.SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql)

            Return ConvertTableToObject(ds.Tables(0))
        End Function

        ''' <summary>
        ''' 根据工程名获取工程实体
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overloads Function GetProjectByName(ByVal ProjectName As String) As SurveyItemInfo
            Dim sql = "SELECT * FROM [SurveyItem] WHERE [SurveryItemName]=@SurveryItemName and ([FreshType] < 2 OR [FreshType] > 2)"
            Dim parameters As SqlClient.SqlParameter() = {New SqlClient.SqlParameter("@SurveryItemName", ProjectName)}

            Dim ds As DataSet = Helper.SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql, parameters)

            ' FirstOrDefault yields Nothing when no row matches; when several rows share the name
            ' it yields the first mapped one.
            Return ConvertTableToObject(ds.Tables(0)).FirstOrDefault()

        End Function

#End Region

#Region "构造函数"
        Public Sub New(ByVal cnnString As String)
            MyBase.New(cnnString)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

#End Region
    End Class
End Namespace
