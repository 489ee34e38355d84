' Reads work-log records from the SurveyWorkLog table with parameterized text queries run by
' SqlHelper against the connectionString inherited from SQLBase. The inherited
' ConvertTableToObject turns each result table into SurveyWorkLogInfo objects. Every query filters
' Freshtype with "< 2 OR > 2". That drops rows whose Freshtype is 2 and, under SQL comparison
' rules, also rows whose Freshtype is NULL. The time-based reads join SurveryTime on
' SurveryTimeID, and the writer-based reads return one distinct column per row.
Imports StationDAL.IDAL
Imports StationDAL.Model
Imports System.Data.SqlClient
Imports SoilNET.Framework.Helper
Imports SoilNET.Framework.SQLServerDAL

Namespace DAL
Public Class SurveyWorkLog
    Inherits SQLBase(Of SurveyWorkLogInfo)
    Implements ISurveyWorkLog
    ''' <summary>
    ''' 根据编号获取实体类
    ''' </summary>
    ''' <param name="reportNum">报告编号</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetInspectLogInfo(ByVal reportNum As String) As SurveyWorkLogInfo Implements ISurveyWorkLog.GetInspectLogInfo
        ' TOP 1 has no ORDER BY, so when several logs share a reportNum, the row returned is
        ' whichever the server yields first.
        Dim sql As String = "SELECT TOP 1 * FROM [SurveyWorkLog] WHERE [reportNum]=@reportNum AND ([Freshtype] < 2 OR [Freshtype] > 2)"
        Dim params() As SqlParameter = {New SqlParameter("@reportNum", reportNum)}
        Dim ds As DataSet = SqlHelper.ExecuteDataset(connectionString, CommandType.Text, sql, params)
        ' An empty result gives Nothing rather than an exception, so callers must test for
        ' Nothing; otherwise only the first converted object is returned.
        If ds.Tables(0).Rows.Count > 0 Then
            Return Me.ConvertTableToObject(ds.Tables(0))(0)
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' 根据时间获取日志
    ''' </summary>
    ''' <param name="inspectTime"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetInspectLogInfoByTime(inspectTime As String) As List(Of SurveyWorkLogInfo) Implements ISurveyWorkLog.GetInspectLogInfoByTime
        ' SELECT * over the comma join returns the columns of both tables. Only logs whose time
        ' row's SurveryTime equals inspectTime exactly are kept, and an unmatched time yields an
        ' empty list.
        Dim sql As String = "SELECT * FROM dbo.SurveyWorkLog AS a, dbo.SurveryTime AS b WHERE a.SurveryTimeID = b.SurveryTimeID AND b.SurveryTime = @SurveryTime AND  (a.Freshtype < 2 OR a.Freshtype > 2)"
        Dim params() As SqlParameter = {New SqlParameter("@SurveryTime", inspectTime)}
        Dim ds As DataSet = SqlHelper.ExecuteDataset(connectionString, CommandType.Text, sql, params)
        Return Me.ConvertTableToObject(ds.Tables(0))
    End Function

    ''' <summary>
    ''' 获取所有的监理日志按照时间从大到小排序
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetALLInspectLogOrderByTime() As List(Of SurveyWorkLogInfo) Implements ISurveyWorkLog.GetALLInspectLogOrderByTime
        ' Only seven log columns are selected; the join to SurveryTime exists to order the rows,
        ' newest survey time first.
        Dim sql As String = "SELECT l.SurveyLogID, l.SurveryTimeID, l.SurveyDept, l.SurveyLogWriter, l.SurveyDeptPrincipal, l.SurverLogSummary, l.FreshType FROM (dbo.SurveyWorkLog AS l JOIN dbo.SurveryTime AS t ON l.SurveryTimeID = t.SurveryTimeID) " & _
            " WHERE (l.Freshtype < 2 OR l.Freshtype > 2) "
        sql += "ORDER BY t.SurveryTime DESC"
        Dim ds As DataSet = SqlHelper.ExecuteDataset(connectionString, CommandType.Text, sql)
        Return Me.ConvertTableToObject(ds.Tables(0))

    End Function
    ''' <summary>
    ''' 获取所有的监理日志（仅包含必要字段）,时间倒序
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetALLSimpletInspectLogOrderByTime() As List(Of SurveyWorkLogInfo)
        ' Runs the same SQL as GetALLInspectLogOrderByTime but implements no ISurveyWorkLog
        ' member, so it is reachable only through a SurveyWorkLog reference.
        Dim sql As String = "SELECT l.SurveyLogID, l.SurveryTimeID, l.SurveyDept, l.SurveyLogWriter, l.SurveyDeptPrincipal, l.SurverLogSummary, l.FreshType FROM (dbo.SurveyWorkLog AS l JOIN dbo.SurveryTime AS t ON l.SurveryTimeID = t.SurveryTimeID) " & _
            " WHERE (l.Freshtype < 2 OR l.Freshtype > 2) "
        sql += "ORDER BY t.SurveryTime DESC"
        Dim ds As DataSet = SqlHelper.ExecuteDataset(connectionString, CommandType.Text, sql)
        Return Me.ConvertTableToObject(ds.Tables(0))

    End Function

    ''' <summary>
    ''' 根据填表人获取施工单位
    ''' </summary>
    ''' <param name="WriterName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetInspectCompanyByWriterName(ByVal WriterName As String) As List(Of SurveyWorkLogInfo) Implements ISurveyWorkLog.GetInspectCompanyByWriterName
        ' DISTINCT over SurveyDept alone gives one row per department the writer has used, so each
        ' returned object is built from that single column.
        Dim sql As String = "SELECT DISTINCT l.SurveyDept FROM dbo.SurveyWorkLog AS l"
        sql += " WHERE (l.freshtype < 2 OR l.freshtype > 2) AND l.SurveyLogWriter =@SurveyLogWriter"
        Dim params() As SqlParameter = {New SqlParameter("@SurveyLogWriter", WriterName)}
        Dim ds As DataSet = SqlHelper.ExecuteDataset(connectionString, CommandType.Text, sql, params)
        Return Me.ConvertTableToObject(ds.Tables(0))

    End Function
    ''' <summary>
    ''' 根据填表人获取监理负责人
    ''' </summary>
    ''' <param name="WriterName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetInspectLeaderByWriterName(ByVal WriterName As String) As List(Of SurveyWorkLogInfo) Implements ISurveyWorkLog.GetInspectLeaderByWriterName
        ' Same pattern as GetInspectCompanyByWriterName, but the rows are distinct over
        ' SurveyDeptPrincipal.
        Dim sql As String = "SELECT DISTINCT l.SurveyDeptPrincipal FROM dbo.SurveyWorkLog AS l"
        sql += " WHERE (l.freshtype < 2 OR l.freshtype > 2) AND l.SurveyLogWriter =@SurveyLogWriter"
        Dim params() As SqlParameter = {New SqlParameter("@SurveyLogWriter", WriterName)}
        Dim ds As DataSet = SqlHelper.ExecuteDataset(connectionString, CommandType.Text, sql, params)
        Return Me.ConvertTableToObject(ds.Tables(0))
    End Function

    ''' <summary>
    ''' Hands the connection string to SQLBase, which supplies connectionString to every query in
    ''' this class.
    ''' </summary>
    Public Sub New(ByVal cnnString As String)
        MyBase.New(cnnString)
    End Sub

    ''' <summary>
    ''' Leaves connection setup to the SQLBase parameterless constructor.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
End Class
End Namespace
