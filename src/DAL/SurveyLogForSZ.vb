Imports StationDAL.Model
Imports System.Collections.Generic
Imports StationDAL.IDAL
Imports SoilNET.Framework.SQLServerDAL
Imports SoilNET.Framework

Namespace DAL

    '/// <summary>
    '/// StationDAL.SurveryLogForSZ数据访问层。
    '/// </summary>

    Public Class SurveyLogForSZ
        Inherits SQLBase(Of SurveyLogForSZInfo)
        Implements ISurveyLogForSZ

#Region "基本扩展"

        ''' <summary>
        ''' 根据时间获取日志列表
        ''' </summary>
        ''' <param name="inspectTime">检测时间，如2011-12-13</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetInspectLogInfoByTime(ByVal inspectTime As String) As List(Of SurveyLogForSZInfo) Implements IDAL.ISurveyLogForSZ.GetInspectLogInfoByTime
            ' Mirrors the SurveyLog queries against the SurveyLogForSZ table: logs for a given
            ' survey time, all logs sorted newest time first, and the distinct departments or
            ' principals recorded per writer. Every query excludes Freshtype 2 and NULL and maps
            ' the first result table with the inherited ConvertTableToObject. Here SELECT * over
            ' the comma join returns the columns of both SurveyLogForSZ and SurveryTime, and the
            ' time string is a parameter matched for equality.
            Dim sql = "SELECT * FROM dbo.SurveyLogForSZ AS a, dbo.SurveryTime AS b WHERE a.SurveryTimeID = b.SurveryTimeID AND b.SurveryTime = @SurveryTime AND  (a.Freshtype < 2 OR a.Freshtype > 2)"
            Dim parameters As SqlClient.SqlParameter() = {New SqlClient.SqlParameter("@SurveryTime", inspectTime)}

            Dim ds = Helper.SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql, parameters)

            Return ConvertTableToObject(ds.Tables(0))
        End Function

        ''' <summary>
        ''' 按时间获取所有日志列表
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetALLInspectLogOrderByTime() As List(Of SurveyLogForSZInfo) Implements IDAL.ISurveyLogForSZ.GetALLInspectLogOrderByTime
            ' Unlike the SurveyLog version, this selects l.*, so every SurveyLogForSZ column is
            ' returned. The join only provides the sort key and drops logs without a matching time
            ' row.
            Dim sql = "SELECT l.* FROM (dbo.SurveyLogForSZ AS l JOIN dbo.SurveryTime AS t ON l.SurveryTimeID = t.SurveryTimeID)  WHERE (l.Freshtype < 2 OR l.Freshtype > 2) "
            sql = sql & "ORDER BY t.SurveryTime DESC"
            Dim ds = Helper.SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql)

            Return ConvertTableToObject(ds.Tables(0))
        End Function

        ''' <summary>
        ''' 按时间获取所有简略的日志列表
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetALLSimpletInspectLogOrderByTime() As List(Of SurveyLogForSZInfo) Implements IDAL.ISurveyLogForSZ.GetALLSimpletInspectLogOrderByTime
            ' Identical SQL to GetALLInspectLogOrderByTime, so the simple list here carries the
            ' same rows and columns as the full one.
            Dim sql = "SELECT l.* FROM (dbo.SurveyLogForSZ AS l JOIN dbo.SurveryTime AS t ON l.SurveryTimeID = t.SurveryTimeID)  WHERE (l.Freshtype < 2 OR l.Freshtype > 2) "
            sql = sql & "ORDER BY t.SurveryTime DESC"

            Dim ds = Helper.SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql)

            Return ConvertTableToObject(ds.Tables(0))
        End Function

        ''' <summary>
        ''' 根据编写人获取其所代表的公司
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetInspectCompanyByWriterName(ByVal WriterName As String) As System.Collections.Generic.List(Of SurveyLogForSZInfo) Implements IDAL.ISurveyLogForSZ.GetInspectCompanyByWriterName
            ' One row per distinct department this writer has recorded; a NULL department yields a
            ' single row of its own.
            Dim sql As String = "SELECT DISTINCT l.SurveyDept FROM dbo.SurveyLogForSZ AS l"
            sql = sql & " WHERE (l.freshtype < 2 OR l.freshtype > 2) AND l.SurveyLogWriter =@SurveyLogWriter"
            Dim parameters As SqlClient.SqlParameter() = {New SqlClient.SqlParameter("@SurveyLogWriter", WriterName)}

            Dim ds As DataSet = Helper.SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql, parameters)

            Return ConvertTableToObject(ds.Tables(0))
        End Function

        ''' <summary>
        ''' 根据编写人获取其所代表的代表人
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetInspectLeaderByWriterName(ByVal WriterName As String) As System.Collections.Generic.List(Of SurveyLogForSZInfo) Implements IDAL.ISurveyLogForSZ.GetInspectLeaderByWriterName
            ' One row per distinct principal for the writer, with Freshtype 2 and NULL logs
            ' excluded before DISTINCT applies.
            Dim sql As String = "SELECT DISTINCT l.SurveyDeptPrincipal FROM dbo.SurveyLogForSZ AS l"
            sql = sql & " WHERE (l.freshtype < 2 OR l.freshtype > 2) AND l.SurveyLogWriter =@SurveyLogWriter"
            Dim parameters As SqlClient.SqlParameter() = {New SqlClient.SqlParameter("@SurveyLogWriter", WriterName)}

            Dim ds As DataSet = Helper.SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql, parameters)

            Return ConvertTableToObject(ds.Tables(0))
        End Function
#End Region

#Region "构造函数"
        ''' <summary>
        ''' Passes the connection string to SQLBase, which supplies connectionString to each query
        ''' in this class.
        ''' </summary>
        Public Sub New(ByVal cnnString As String)
            MyBase.New(cnnString)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub
#End Region

    End Class
End Namespace
