' Reads and writes exlDataSetting rows, which link a survey item id to an integer setting id. The
' readers join LocateSurveryItem and AlertSetting and skip FreshType 2. The two writers stamp
' FreshTime from GetTicks and then call SetSycTable, which writes a further GetTicks value into
' the Syn_table row named by the inherited TableName. GetTicks keeps its last value in an instance
' field, so each instance's stamps keep increasing.
Imports StationDAL.Model
Imports StationDAL.IDAL
Imports System.Data.SqlClient
Imports SoilNET.Framework.Helper

Namespace DAL
Public Class exlDataSetting
    Inherits SoilNET.Framework.SQLServerDAL.SQLBase(Of Model.exlDataSettingInfo)
    Implements IDAL.IexlDataSetting


#Region "构造函数"
    Public Sub New(ByVal cnnString As String)
        MyBase.New(cnnString)
    End Sub

    Public Sub New()

    End Sub
#End Region

    ''' <summary>
    ''' 获取指定的监测项目列表
    ''' </summary>
    ''' <param name="SurveyItemNameId">监测项ID（32位字符串)</param>
    ''' <returns>List(Of exlDataSettingInfo)</returns>
    Public Function GetProjectSetting(ByVal SurveyItemNameId As Guid) As System.Collections.Generic.List(Of Model.exlDataSettingInfo) Implements IDAL.IexlDataSetting.GetProjectSetting
        Dim sql As String
        ' A setting is kept only if its survey item exists in LocateSurveryItem with a FreshType
        ' other than 2. The exlDataSetting row's own FreshType is not checked.
        sql = "select a.* from exlDataSetting as a ,LocateSurveryItem as b where a.SurveyItemNameId = b.LocateSurveryItem and a.SurveyItemNameId= @SurveyItemNameId and b.freshtype<>'2'"
        Dim parameters As SqlParameter() = New SqlParameter() {New SqlParameter("@SurveyItemNameId", SurveyItemNameId)}
        Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql, parameters)
        Return Me.ConvertTableToObject(ds.Tables(0))
    End Function


    ''' <summary>
    ''' 获取所有的监测项目列表
    ''' </summary>
    ''' <returns>List(Of exlDataSettingInfo)</returns>
    Public Function GetAllProjectSetting() As System.Collections.Generic.List(Of Model.exlDataSettingInfo) Implements IDAL.IexlDataSetting.GetAllProjectSetting
        Dim sql As String
        sql = "select * from exlDataSetting where freshtype<>'2'"
        Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql)
        ' Nothing is returned only when the dataset holds no table; a query with no matching rows
        ' still yields a table.
        If ds.Tables.Count > 0 Then
            Return Me.ConvertTableToObject(ds.Tables(0))
        Else
            Return Nothing
        End If

    End Function
    ''' <summary>
    ''' 获取所有的项目名和项目的设置
    ''' </summary>
    ''' <returns>DataTable</returns>
    Public Function GetAllItem() As DataTable Implements IDAL.IexlDataSetting.GetAllItem
        Dim sql As String
        ' Because of the two inner joins, an item that lacks a LocateSurveryItem or an
        ' AlertSetting row is left out. The raw four-column table is returned.
        sql = "select b.DetailledName ,a.exlSettingId,c.UpperLimitAlertValue,c.LowerLimitAlertValue from exlDataSetting as a,LocateSurveryItem as b,AlertSetting as c where a.SurveyItemNameId = b.LocateSurveryItem and b.AlertSettingID = c.AlertSettingID and (b.FreshType <2 or b.FreshType>2)"
        Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql)
        If ds.Tables.Count > 0 Then
            Return ds.Tables(0)
        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' 插入一个监测项目设置
    ''' </summary>
    ''' <param name="exlSettingId">监测项计算编号</param>
    ''' <param name="SurveyItemNameId">监测项ID</param>
    ''' <returns>Boolean</returns>
    Public Function InsertProjectSetting(ByVal exlSettingId As Integer, ByVal SurveyItemNameId As Guid) As Boolean Implements IDAL.IexlDataSetting.InsertProjectSetting
        Dim sql As String
        Try
            ' VALUES is positional, so it depends on the table's column order, and the fifth
            ' column always gets 0. The parameters below are matched by name, not by their order
            ' in the array.
            sql = "insert into exlDataSetting values(@ID,@SurveyItemNameId,@exlSettingId,@FreshTime,0)"
            Dim parameters As SqlParameter() = New SqlParameter() {New SqlParameter("@ID", Guid.NewGuid), New SqlParameter("@exlSettingId", exlSettingId), New SqlParameter("@SurveyItemNameId", SurveyItemNameId), New SqlParameter("@FreshTime", GetTicks())}
            SqlHelper.ExecuteNonQuery(Me.connectionString, CommandType.Text, sql, parameters)
            ' The sync stamp is written after the insert. If that step throws, the method returns
            ' False even though the row was already stored.
            Me.SetSycTable(TableName)
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' 更新一个监测项目设置
    ''' </summary>
    ''' <param name="exlSettingId">监测项计算编号</param>
    ''' <param name="SurveyItemNameId">监测项ID</param>
    ''' <returns>Boolean</returns>
    Public Function UpdateProjectSetting(ByVal exlSettingId As Integer, ByVal SurveyItemNameId As Guid) As Boolean Implements IDAL.IexlDataSetting.UpdateProjectSetting
        Dim sql As String
        Try
            ' Every row with this SurveyItemNameId is updated. If none match, nothing changes and
            ' the method still returns True.
            sql = "Update exlDataSetting set exlSettingId = @exlSettingId , FreshTime = @FreshTime where SurveyItemNameId = @SurveyItemNameId "
            Dim parameters As SqlParameter() = New SqlParameter() {New SqlParameter("@exlSettingId", exlSettingId), New SqlParameter("@SurveyItemNameId", SurveyItemNameId), New SqlParameter("@FreshTime", GetTicks())}
            SqlHelper.ExecuteNonQuery(Me.connectionString, CommandType.Text, sql, parameters)
            Me.SetSycTable(TableName)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Sub SetSycTable(ByVal tablename As String)
        Dim sql As String
        sql = "update Syn_table set LocalTime = @Time where TableName = @tablename"
        ' GetTicks runs again here, so the Syn_table stamp is later than the FreshTime the caller
        ' just wrote. If no Syn_table row has this name, nothing is updated and no error is
        ' raised.
        Dim parameters As SqlParameter() = New SqlParameter() {New SqlParameter("@Time", GetTicks), New SqlParameter("@tablename", tablename)}
        SqlHelper.ExecuteNonQuery(Me.connectionString, CommandType.Text, sql, parameters)
    End Sub

    Dim flagTicks As Long = 0
    ''' <summary>
    ''' The last value GetTicks returned. It is held per instance, so two instances can hand out the
    ''' same value.
    ''' </summary>
    Dim ticks As Long = 0

    ''' <summary>
    ''' Turns the current time into a yyMMddHHmmssfff number: 15 digits, which fit in a Long. A
    ''' second call in the same millisecond returns the previous value plus 1, for example N then
    ''' N+1, until the clock passes the last value.
    ''' </summary>
    Public Function GetTicks() As Long
        Dim strTicks As String = DateAndTime.Now.ToString("yyMMddHHmmssfff")
        Dim nowTicks As Long = CLng(strTicks)
        ' The <= test also covers a clock that reads earlier than the last value: with ticks at
        ' 1000 and the clock at 998, the result is 1001, so the values never go down.
        If nowTicks <= ticks Then
            ticks = ticks + 1
        Else
            flagTicks = nowTicks
            ticks = nowTicks
        End If
        Return ticks
    End Function
End Class
End Namespace
