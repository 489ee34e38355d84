' Reads and writes survey measurement rows in SQL Server and shapes them into model lists,
' DataTables or nested dictionaries keyed by time, group and point name. Most read methods join
' SurveryData to SurveryTime, SurveryPoint, SurveryGroup and AlertSetting, and drop rows whose
' FreshType is 2. DeleteDataByTime writes that 2 instead of removing rows, while UpdataData and
' ExportExcel write 1 when they update a data row and 0 when they insert one. Each query runs
' through SqlHelper with the connectionString inherited from SQLBase, and typed results go through
' the base class's ConvertTableToObject. Write methods stamp FreshTime with GetTicks, whose last
' value is kept in instance fields, so the stamps only rise within one instance.
Imports SoilNET.Framework.Helper
Imports SoilNET.Framework.SQLServerDAL

Imports System.Data.SqlClient

Namespace DAL

    ''' <summary>
    ''' Implements the survey-data interface on top of SQLBase typed for SurveryDataInfo. The only
    ''' state it holds is the pair of tick fields used by GetTicks.
    ''' </summary>
    Public Class SurveryData
        Inherits SQLBase(Of Model.SurveryDataInfo)
        Implements IDAL.ISurveryData

#Region "Helpers"
        Private flagTicks As Int64 = 0
        ''' <summary>
        ''' Holds the last value GetTicks handed out. It starts at 0, so the first call always takes
        ''' the clock value.
        ''' </summary>
        Private ticks As Int64 = 0

#End Region

#Region "ISurveryData 成员"

        ''' <summary>
        ''' Returns the rows for one point at one time, selected through the base class's
        ''' GetObjectByCondition with both ids bound as parameters. The test "FreshType &lt; 2 OR
        ''' FreshType &gt; 2" keeps the same rows as "&lt;&gt; 2": both drop 2, and both drop NULL.
        ''' </summary>
        Public Function GetData(ByVal pointId As System.Guid, ByVal timeID As System.Guid) As System.Collections.Generic.List(Of Model.SurveryDataInfo) Implements IDAL.ISurveryData.GetData
            Dim p() As SqlParameter = {New SqlParameter("@SurveryPointID", pointId), New SqlParameter("@SurveryTimeID", timeID)}
            Return GetObjectByCondition("[SurveryPointID]=@SurveryPointID AND [SurveryTimeID]=@SurveryTimeID AND (FreshType < 2 OR FreshType > 2)", p, 1, String.Empty)
        End Function

        ''' <summary>
        ''' Returns the rows for every point of a group at one instant. Both values are written into
        ''' the SQL text by String.Format rather than bound, so the Date is turned into text by the
        ''' current culture and must then match SurveryTime as SQL Server reads that text.
        ''' </summary>
        Public Function GetDataByTimeAndGroup(ByVal GroupID As System.Guid, ByVal time As Date) As System.Collections.Generic.List(Of Model.SurveryDataInfo) Implements IDAL.ISurveryData.GetDataByTimeAndGroup
            Dim strSql As String
            strSql = "Select * From dbo.SurveryData As a, dbo.SurveryPoint As b, dbo.SurveryTime As c"
            strSql &= " Where a.SurveryPointID = b.SurveryPointID And c.SurveryTimeID = a.SurveryTimeID"
            strSql &= " And b.SurveryGroup='{0}' And c.SurveryTime= '{1}' And a.FreshType <> 2"
            strSql = String.Format(strSql, GroupID, time)
            ' The query joins three tables with SELECT *, so the table passed to
            ' ConvertTableToObject carries point and time columns as well as data columns.
            Dim ds As Data.DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, strSql)
            Return ConvertTableToObject(ds.Tables(0))
        End Function
        ''' <summary>
        ''' Returns one group's values at several times, as time text → (point name → value text).
        ''' times(0) is read unconditionally, so an empty array throws IndexOutOfRangeException, and
        ''' each further time adds one OR term inside the parentheses. The &amp; operator turns each
        ''' Date into text by the current culture before String.Format fills {0} with GroupID.
        ''' </summary>
        Public Function GetDataByTimesAndGroup(ByVal GroupID As System.Guid, ByVal times() As Date) As System.Collections.Generic.Dictionary(Of String, System.Collections.Generic.Dictionary(Of String, String)) Implements IDAL.ISurveryData.GetDataByTimesAndGroup
            Dim strSql As String
            strSql = "Select SurveryPointDecimalValue, SurveryPointName, SurveryTime  From dbo.SurveryData As a, dbo.SurveryPoint As b, dbo.SurveryTime As c"
            strSql &= " Where a.SurveryPointID = b.SurveryPointID And c.SurveryTimeID = a.SurveryTimeID"
            strSql &= " And b.SurveryGroup='{0}'  And a.FreshType <> 2 And (c.SurveryTime = '" & times(0) & "'"
            For i = 1 To times.Length - 1
                strSql &= "or c.SurveryTime = '" & times(i) & "'"
            Next
            strSql &= ")"
            strSql = String.Format(strSql, GroupID)
            Dim ds As Data.DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, strSql)
            Dim dic As New Dictionary(Of String, Dictionary(Of String, String))
            ' For a repeated (time, point name) pair only the first row's value is kept. Example:
            ' rows (t1, P1, 3.2), (t1, P2, 4.0), (t1, P1, 9.9) give {t1: {P1: "3.2", P2: "4.0"}}.
            ' The query has no ORDER BY, so "first" is whatever order the server returns.
            For Each vRow As DataRow In ds.Tables(0).Rows
                If (Not dic.ContainsKey(vRow("SurveryTime").ToString)) Then
                    dic.Add(vRow("SurveryTime").ToString, New Dictionary(Of String, String))
                    dic(vRow("SurveryTime").ToString).Add(vRow("SurveryPointName").ToString, vRow("SurveryPointDecimalValue").ToString)
                Else
                    If (Not dic(vRow("SurveryTime").ToString).ContainsKey(vRow("SurveryPointName").ToString)) Then _
                        dic(vRow("SurveryTime").ToString).Add(vRow("SurveryPointName").ToString, vRow("SurveryPointDecimalValue").ToString)
                End If
            Next
            Return dic
        End Function

        ''' <summary>
        ''' Returns at most one row for a point at a time. The subquery resolves the time text to
        ''' one SurveryTimeID with Top 1, and the outer Top 1 keeps one data row, so the list holds
        ''' zero or one item.
        ''' </summary>
        Public Function GetDataByTimeAndPoint(ByVal PointID As System.Guid, ByVal time As Date) As System.Collections.Generic.List(Of Model.SurveryDataInfo) Implements IDAL.ISurveryData.GetDataByTimeAndPoint
            Dim strSql As String
            strSql = "Select Top 1 * From [SurveryData] Where"
            strSql &= " [SurveryPointID]='{0}' And FreshType <> 2"
            strSql &= " And [SurveryTimeID]=(Select Top 1 [SurveryTimeID] From [SurveryTime] Where [SurveryTime] = '{1}')"
            strSql = String.Format(strSql, PointID, time)
            Dim ds As Data.DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, strSql)
            Return ConvertTableToObject(ds.Tables(0))
        End Function

        ''' <summary>
        ''' Returns one point's values at several times, as time text → value text, keeping the
        ''' first row per time. An empty times array throws, as in GetDataByTimesAndGroup.
        ''' </summary>
        Public Function GetDataByTimesAndPoint(ByVal PointID As System.Guid, ByVal times() As Date) As System.Collections.Generic.Dictionary(Of String, String) Implements IDAL.ISurveryData.GetDataByTimesAndPoint
            Dim strSql As String
            strSql = "Select SurveryPointDecimalValue, SurveryTime  From dbo.SurveryData As a, dbo.SurveryTime As b"
            strSql &= " Where a.SurveryPointID = '{0}' And a.SurveryTimeID = b.SurveryTimeID"
            strSql &= " And a.FreshType <> 2 And (b.SurveryTime = '" & times(0) & "'"
            For i = 1 To times.Length - 1
                strSql &= "or b.SurveryTime = '" & times(i) & "'"
            Next
            strSql &= ")"
            strSql = String.Format(strSql, PointID)
            Dim ds As Data.DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, strSql)
            Dim dic As New Dictionary(Of String, String)
            ' Rows whose time text is already a key are skipped, so a second row for the same time
            ' never replaces the first.
            For Each vRow As DataRow In ds.Tables(0).Rows
                If (Not dic.ContainsKey(vRow("SurveryTime").ToString)) Then _
                    dic.Add(vRow("SurveryTime").ToString, vRow("SurveryPointDecimalValue").ToString)
            Next
            Return dic
        End Function

        ''' <summary>
        ''' Returns one point's history between two times, newest first. BETWEEN includes both ends,
        ''' and a Nothing bound is passed as an empty string.
        ''' </summary>
        Public Function GetDataByStartTimeAndEndTime(ByVal pointId As System.Guid, ByVal startTime As String, ByVal endTime As String) As System.Collections.Generic.List(Of Model.SurveryDataInfo) Implements IDAL.ISurveryData.GetDataByStartTimeAndEndTime
            Dim strSql As String
            strSql = "Select a.* From dbo.SurveryData As a, dbo.SurveryTime As b"
            strSql &= " Where(a.SurveryTimeID = b.SurveryTimeID)"
            strSql &= " And a.SurveryPointID = @pointId And a.FreshType <> 2"
            strSql &= " And b.SurveryTime  Between @startTime And @endTime "
            strSql &= " order by b.SurveryTime Desc"
            Dim p() As SqlParameter = {New SqlParameter("@pointId", pointId), New SqlParameter("@startTime", If(startTime, "")), New SqlParameter("@endTime", If(endTime, ""))}
            Dim ds As Data.DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, strSql, p)
            Return ConvertTableToObject(ds.Tables(0))
        End Function

        ''' <summary>
        ''' Returns every data row at one time for the points whose group belongs to the project.
        ''' Membership runs point → group → project through two nested IN subqueries, and the time
        ''' is resolved to a single SurveryTimeID by Top 1.
        ''' </summary>
        Public Function GetDataByProjectAndTime(ByVal projectID As System.Guid, ByVal time As String) As System.Collections.Generic.List(Of Model.SurveryDataInfo) Implements IDAL.ISurveryData.GetDataByProjectAndTime
            Dim strSql As String
            strSql = "Select * From [SurveryData] Where"
            strSql &= " [SurveryPointID] In (Select [SurveryPointID] From [SurveryPoint] Where [SurveryGroup] In (Select [SurveryGroup] From [SurveryGroup] Where [LocateSurveryItem] = @projectID))"
            strSql &= " And [SurveryTimeID]=(Select Top 1 [SurveryTimeID] From [SurveryTime] Where [SurveryTime] = @time) And FreshType <> 2"
            Dim p() As SqlParameter = {New SqlParameter("@projectID", projectID), New SqlParameter("@time", If(time, ""))}
            Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, strSql, p)
            Return ConvertTableToObject(ds.Tables(0))
        End Function
        ''' <summary>
        ''' Returns up to count distinct times in the start–end range at which the group has data,
        ''' newest first. count becomes the TOP value through String.Format, and the FreshType test
        ''' is on the point (c), not on the data row. Example: count 3 with data at 08:00, 09:00,
        ''' 10:00 and 11:00 in range returns the 11:00, 10:00 and 09:00 texts.
        ''' </summary>
        Public Function GetHasDataTimes(ByVal groupID As Guid, ByVal startTime As String, ByVal endTime As String, ByVal count As Integer) As System.Collections.Generic.List(Of String) Implements IDAL.ISurveryData.GetHasDataTimes
            Dim strSql As String
            strSql = "Select Distinct Top {0}  b.SurveryTime "
            strSql &= " From dbo.SurveryData As a, dbo.SurveryTime As b, dbo.SurveryPoint As c "
            strSql &= " Where(a.SurveryTimeID = b.SurveryTimeID And c.SurveryPointID = a.SurveryPointID)"
            strSql &= " And c.SurveryGroup= @groupID"
            strSql &= " And b.SurveryTime Between @startTime And @endTime"
            strSql &= " And c.FreshType <> 2"
            strSql &= " Order by b.SurveryTime Desc"

            strSql = String.Format(strSql, count)
            Dim p() As SqlParameter = {New SqlParameter("@groupID", groupID), New SqlParameter("@startTime", If(startTime, "")), New SqlParameter("@endTime", If(endTime, ""))}

            Dim list As New List(Of String)

            Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, strSql, p)
            For Each vRow As DataRow In ds.Tables(0).Rows
                list.Add(vRow("SurveryTime").ToString)
            Next

            Return list
        End Function

        ''' <summary>
        ''' Does the same as the overload above without the group condition. It returns the latest
        ''' count times in range that have any data row not marked 2.
        ''' </summary>
        Public Function GetHasDataTimes(ByVal startTime As String, ByVal endTime As String, ByVal count As Integer) As System.Collections.Generic.List(Of String) Implements IDAL.ISurveryData.GetHasDataTimes
            Dim strSql As String
            strSql = "Select Distinct Top {0} b.SurveryTime "
            strSql &= " From dbo.SurveryData As a, dbo.SurveryTime As b "
            strSql &= " Where a.SurveryTimeID = b.SurveryTimeID And b.SurveryTime Between @startTime And @endTime"
            strSql &= " And a.FreshType <> 2"
            strSql &= " Order by b.SurveryTime Desc"

            strSql = String.Format(strSql, count)
            Dim p() As SqlParameter = {New SqlParameter("@startTime", If(startTime, "")), New SqlParameter("@endTime", If(endTime, ""))}

            Dim list As New List(Of String)

            Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, strSql, p)
            For Each vRow As DataRow In ds.Tables(0).Rows
                list.Add(vRow("SurveryTime").ToString)
            Next

            Return list
        End Function

        ''' <summary>
        ''' Returns the times in range that have data at one locate, read from viw_SurveryData
        ''' grouped by SurveryTimeID so each time id appears once. The FreshType checked here is the
        ''' SurveryTime row's own. The query selects a.*, but only the SurveryTime column is copied
        ''' into the list.
        ''' </summary>
        Public Function GetHasDataTimesByLocate(ByVal locateID As System.Guid, ByVal startTime As String, ByVal endTime As String, ByVal count As Integer) As System.Collections.Generic.List(Of String) Implements IDAL.ISurveryData.GetHasDataTimesByLocate
            Dim strSql As String
            strSql = "Select Distinct Top {0} a.* From dbo.SurveryTime As a,"
            strSql &= " (Select SurveryTimeID  From viw_SurveryData Where SurveryLocateID=@locateID Group by SurveryTimeID ) As b"
            strSql &= " Where(a.SurveryTimeID = b.SurveryTimeID)"
            strSql &= " And a.SurveryTime Between @startTime And @endTime"
            strSql &= " And a.FreshType <> 2"
            strSql &= " Order by a.SurveryTime Desc"

            strSql = String.Format(strSql, count)
            Dim p() As SqlParameter = {New SqlParameter("@locateID", locateID), New SqlParameter("@startTime", If(startTime, "")), New SqlParameter("@endTime", If(endTime, ""))}

            Dim list As New List(Of String)

            Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, strSql, p)
            For Each vRow As DataRow In ds.Tables(0).Rows
                list.Add(vRow("SurveryTime").ToString)
            Next

            Return list
        End Function

        ''' <summary>
        ''' Project variant of GetHasDataTimes, joining data → point → group → project. It uses the
        ''' same TOP value, newest-first order and point-level FreshType test.
        ''' </summary>
        Public Function GetHasDataTimesByProject(ByVal ProjectID As System.Guid, ByVal startTime As String, ByVal endTime As String, ByVal count As Integer) As System.Collections.Generic.List(Of String) Implements IDAL.ISurveryData.GetHasDataTimesByProject
            Dim strSql As String
            strSql = "Select Distinct Top {0}  b.SurveryTime "
            strSql &= " From dbo.SurveryData As a, dbo.SurveryTime As b, dbo.SurveryPoint As c , dbo.SurveryGroup As d"
            strSql &= " Where(a.SurveryTimeID = b.SurveryTimeID And c.SurveryPointID = a.SurveryPointID And d.SurveryGroup=c.SurveryGroup)"
            strSql &= " And d.LocateSurveryItem= @ProjectID"
            strSql &= " And b.SurveryTime Between @startTime And @endTime"
            strSql &= " And c.FreshType <> 2"
            strSql &= " Order by b.SurveryTime Desc"

            strSql = String.Format(strSql, count)
            Dim p() As SqlParameter = {New SqlParameter("@ProjectID", ProjectID), New SqlParameter("@startTime", If(startTime, "")), New SqlParameter("@endTime", If(endTime, ""))}

            Dim list As New List(Of String)

            Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, strSql, p)
            For Each vRow As DataRow In ds.Tables(0).Rows
                list.Add(vRow("SurveryTime").ToString)
            Next

            Return list
        End Function

        ''' <summary>
        ''' Returns the lowest and highest value across every point of the project at one time, as
        ''' {min, max}. An aggregate without GROUP BY always yields one row, so when nothing matches
        ''' both columns are DBNull, CDbl throws, and Nothing is returned.
        ''' </summary>
        Public Function GetItem_MaxAndMinValue(ByVal projectID As System.Guid, ByVal time As String) As Double() Implements IDAL.ISurveryData.GetItem_MaxAndMinValue
            Dim strSql As String
            strSql = "Select Min(a.SurveryPointDecimalValue),Max(a.SurveryPointDecimalValue) From dbo.SurveryData As a, dbo.SurveryGroup As b, dbo.SurveryPoint As c, dbo.SurveryTime As d"
            strSql &= "    Where(a.SurveryPointID = c.SurveryPointID And c.SurveryGroup = b.SurveryGroup And a.SurveryTimeID = d.SurveryTimeID)"
            strSql &= " And d.SurveryTime =@time And b.LocateSurveryItem=@projectID "
            strSql &= " And c.FreshType <> 2"
            Dim p() As SqlParameter = {New SqlParameter("@time", If(time, "")), New SqlParameter("@projectID", projectID)}

            Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, strSql, p)
            Dim row As DataRow

            Dim result As Double()
            Dim minV As Double, maxV As Double
            ' The {0, 0} result only comes from this test failing, that is, from a table with no
            ' rows at all.
            If (ds.Tables(0).Rows.Count > 0) Then
                row = ds.Tables(0).Rows(0)
                Try
                    minV = CDbl(row(0))
                    maxV = CDbl(row(1))
                Catch ex As Exception
                    Return Nothing
                End Try
            End If
            result = New Double() {minV, maxV}

            Return result
        End Function

        ''' <summary>
        ''' Returns the min and max only among values outside their point's alert band, as text; NOT
        ''' BETWEEN keeps values below LowerLimitAlertValue or above UpperLimitAlertValue. Example:
        ''' limits -5..5 with values 3, 7 and -8 give {"-8", "7"}. When no value is out of band,
        ''' both aggregates are DBNull, whose ToString is an empty string, so {"", ""} comes back.
        ''' </summary>
        Public Function GetItem_MaxAndMinAlarmValue(ByVal projectID As System.Guid, ByVal time As String) As String() Implements IDAL.ISurveryData.GetItem_MaxAndMinAlarmValue
            Dim strSql As String
            strSql = "Select Min(a.SurveryPointDecimalValue),Max(a.SurveryPointDecimalValue) From dbo.SurveryData As a, dbo.SurveryGroup As b, dbo.SurveryPoint As c, dbo.SurveryTime As d, dbo.AlertSetting As e"
            strSql &= "    Where(a.SurveryPointID = c.SurveryPointID And c.SurveryGroup = b.SurveryGroup And a.SurveryTimeID = d.SurveryTimeID and c.AlertSettingID=e.AlertSettingID )"
            strSql &= " and (a.SurveryPointDecimalValue not between e.LowerLimitAlertValue and e.UpperLimitAlertValue ) And d.SurveryTime =@time And b.LocateSurveryItem=@projectID "
            strSql &= " And c.FreshType <> 2"
            Dim p() As SqlParameter = {New SqlParameter("@time", If(time, "")), New SqlParameter("@projectID", projectID)}
            Dim minV As String = ""
            Dim maxV As String = ""
            Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, strSql, p)
            Dim row As DataRow

            If (ds.Tables(0).Rows.Count > 0) Then
                row = ds.Tables(0).Rows(0)
                Try
                    minV = row(0).ToString()
                    maxV = row(1).ToString()
                Catch ex As Exception
                    minV = ""
                    maxV = ""
                End Try

            End If

            Return New String() {minV, maxV}
        End Function

        ''' <summary>
        ''' Returns raw rows for every point of the project at one time, each with its value, both
        ''' alert limits and its name, so a caller can test each point against its own band. The
        ''' inner join drops points without a matching AlertSetting row. Any failure returns Nothing
        ''' instead of throwing.
        ''' </summary>
        Public Function GetItem_AllPointValueWithAlarmSetting(ByVal projectID As System.Guid, ByVal time As String) As System.Data.DataSet Implements IDAL.ISurveryData.GetItem_AllPointValueWithAlarmSetting
            Try
                Dim strSql As String
                strSql = "Select a.SurveryPointDecimalValue,e.LowerLimitAlertValue,e.UpperLimitAlertValue ,c.SurveryPointName From dbo.SurveryData As a, dbo.SurveryGroup As b, dbo.SurveryPoint As c, dbo.SurveryTime As d, dbo.AlertSetting As e Where(a.SurveryPointID = c.SurveryPointID And c.SurveryGroup = b.SurveryGroup And a.SurveryTimeID = d.SurveryTimeID and c.AlertSettingID=e.AlertSettingID )"
                strSql &= "And d.SurveryTime =@time And b.LocateSurveryItem=@projectID"
                strSql &= " And c.FreshType <> 2"
                Dim p() As SqlParameter = {New SqlParameter("@time", If(time, "")), New SqlParameter("@projectID", projectID)}

                Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, strSql, p)
                Return ds
            Catch ex As Exception
                Return Nothing
            End Try
        End Function


        ''' <summary>
        ''' Group variant of GetItem_MaxAndMinValue, but the array is {max, min}, the reverse order,
        ''' so index 0 is the maximum here. A group with no data at that time gives DBNull, and
        ''' Nothing is returned, the same as above.
        ''' </summary>
        Public Function GetGroupMaxAndMinValue(ByVal GroupID As System.Guid, ByVal time As String) As Double() Implements IDAL.ISurveryData.GetGroupMaxAndMinValue
            Dim strSql As String
            strSql = "Select Max(a.SurveryPointDecimalValue), min(a.SurveryPointDecimalValue) From dbo.SurveryData as a, dbo.SurveryPoint as b, dbo.SurveryTime as c"
            strSql &= " Where a.SurveryPointID=b.SurveryPointID And a.SurveryTimeID=c.SurveryTimeID"
            strSql &= " And b.SurveryGroup=@GroupID And c.SurveryTime=@time"
            strSql &= " And b.FreshType <> 2"
            Dim p() As SqlParameter = {New SqlParameter("@GroupID", GroupID), New SqlParameter("@time", If(time, ""))}
            Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, strSql, p)
            Dim row As DataRow
            Dim result As Double()
            Dim minV As Double, maxV As Double
            If (ds.Tables(0).Rows.Count > 0) Then
                row = ds.Tables(0).Rows(0)
                Try
                    maxV = CDbl(row(0))
                    minV = CDbl(row(1))
                Catch ex As Exception
                    Return Nothing
                End Try
            End If
            result = New Double() {maxV, minV}
            Return result
        End Function

        ''' <summary>
        ''' Returns one row per group of the project, ordered by name, with that group's Max and Min
        ''' at the time. The LEFT JOIN keeps groups with no data then, and their Max and Min come
        ''' back as DBNull. The outer filter drops groups whose own FreshType is 2, and the
        ''' aggregated data rows have no FreshType filter.
        ''' </summary>
        Public Function GetGroupMaxAndMinValueByProject(ByVal lItemID As System.Guid, ByVal time As String) As System.Data.DataTable Implements IDAL.ISurveryData.GetGroupMaxAndMinValueByProject
            Dim strSql As String
            strSql = " Select * From ( Select g1.SurveryGroupName,g1.FreshType, g2.Max, g2.Min,g1.SurveryGroup From "
            strSql &= " (Select * From dbo.SurveryGroup Where LocateSurveryItem = @lItemID) As g1 Left Join "
            strSql &= " (Select d.SurveryGroup, Max(a.SurveryPointDecimalValue) As Max, min(a.SurveryPointDecimalValue) As Min "
            strSql &= " From  dbo.SurveryData as a, dbo.SurveryPoint as b , dbo.SurveryTime as c, dbo.SurveryGroup As d  "
            strSql &= " Where a.SurveryPointID=b.SurveryPointID And a.SurveryTimeID=c.SurveryTimeID And d.SurveryGroup = b.SurveryGroup  "
            strSql &= "  And c.SurveryTime=@time And LocateSurveryItem = @lItemID  Group By  d.SurveryGroup) As g2  On g1.SurveryGroup =g2.SurveryGroup ) As tempG "
            strSql &= "  Where tempG.FreshType <> 2"
            strSql &= "  Order by tempG.SurveryGroupName "
            Dim p() As SqlParameter = {New SqlParameter("@lItemID", lItemID), New SqlParameter("@time", If(time, ""))}
            Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, strSql, p)
            Return ds.Tables(0)
        End Function

        ''' <summary>
        ''' Has the same shape as GetGroupMaxAndMinValueByProject, with Max and Min taken only over
        ''' values outside each point's alert band. A group with no out-of-band value still appears,
        ''' with DBNull in both columns.
        ''' </summary>
        Public Function GetGroupMaxAndMinAlarmValueByProject(ByVal ItemID As System.Guid, ByVal time As String) As System.Data.DataTable Implements IDAL.ISurveryData.GetGroupMaxAndMinAlarmValueByProject
            Dim strSql As String
            strSql = " Select * From ( Select g1.SurveryGroupName,g1.FreshType,g2.Max, g2.Min,g1.SurveryGroup From "
            strSql &= " (Select * From dbo.SurveryGroup Where LocateSurveryItem = @ItemID) As g1 Left Join "
            strSql &= " (Select d.SurveryGroup, Max(a.SurveryPointDecimalValue) As Max, min(a.SurveryPointDecimalValue) As Min "
            strSql &= " From  dbo.SurveryData as a, dbo.SurveryPoint as b , dbo.SurveryTime as c, dbo.SurveryGroup As d, dbo.AlertSetting As e  "
            strSql &= " Where a.SurveryPointID=b.SurveryPointID And a.SurveryTimeID=c.SurveryTimeID And d.SurveryGroup = b.SurveryGroup and b.AlertSettingID=e.AlertSettingID "
            strSql &= " and (a.SurveryPointDecimalValue not between e.LowerLimitAlertValue and e.UpperLimitAlertValue ) And c.SurveryTime=@time And LocateSurveryItem = @ItemID  Group By  d.SurveryGroup) As g2  On g1.SurveryGroup =g2.SurveryGroup ) As tempG "
            strSql &= "  Where tempG.FreshType <> 2"
            strSql &= "  Order by tempG.SurveryGroupName "
            Dim p() As SqlParameter = {New SqlParameter("@ItemID", ItemID), New SqlParameter("@time", If(time, ""))}
            Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, strSql, p)
            Return ds.Tables(0)
        End Function

        ''' <summary>
        ''' Returns the value, alert limits and name for each point of one group at one time.
        ''' Neither the point nor the data row may be marked 2, and failures return Nothing.
        ''' </summary>
        Public Function GetGroup_AllPointValueWithAlarmSettingByGroupID(ByVal GroupID As System.Guid, ByVal time As String) As System.Data.DataTable Implements IDAL.ISurveryData.GetGroup_AllPointValueWithAlarmSettingByGroupID
            Try
                Dim strSql As String
                strSql = "Select a.SurveryPointDecimalValue,d.LowerLimitAlertValue,d.UpperLimitAlertValue ,b.SurveryPointName From dbo.SurveryData As a,dbo.SurveryPoint As b, dbo.SurveryTime as c,dbo.AlertSetting As d"
                strSql &= "  Where(a.SurveryPointID = b.SurveryPointID And a.SurveryTimeID = c.SurveryTimeID and b.AlertSettingID=d.AlertSettingID)"
                strSql &= "And c.SurveryTime = @time And b.SurveryGroup=@GroupID"
                strSql &= " And b.FreshType <> 2 And a.FreshType <> 2"
                Dim p() As SqlParameter = {New SqlParameter("@GroupID", GroupID), New SqlParameter("@time", If(time, ""))}
                Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, strSql, p)

                Return ds.Tables(0)
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        Public Function GetAllPointValueWithAlarmSettingByALlGroupIDAndTime(ByVal gstr As Guid, ByVal time1 As String, ByVal time2 As String) As System.Collections.Generic.Dictionary(Of String, System.Collections.Generic.Dictionary(Of String, System.Collections.Generic.Dictionary(Of String, String()))) Implements IDAL.ISurveryData.GetAllPointValueWithAlarmSettingByALlGroupIDAndTime
            Try
                Dim strSql As String
                strSql = "Select a.SurveryGroup, a.SurveryPointDecimalValue,d.LowerLimitAlertValue,d.UpperLimitAlertValue ,a.SurveryPointName ,a.SurveryTime"
                strSql &= "  From dbo.View_SurveryDataNew As a,dbo.SurveryPoint As b,dbo.AlertSetting As d"
                strSql &= "  Where(a.SurveryPointID = b.SurveryPointID And b.AlertSettingID=d.AlertSettingID) And a.FreshType <> 2"
                strSql &= " And a.LocateSurveryItem =@group And a.SurveryTime between @time2 and @time1"
                Dim p() As SqlParameter = {New SqlParameter("@group", gstr), New SqlParameter("@time1", time1), New SqlParameter("@time2", time2)}
                Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, strSql, p)

                Dim result As New Dictionary(Of String, Dictionary(Of String, Dictionary(Of String, String())))
                Dim values As String()

                ' Columns are read by position in SELECT order: 0 group, 1 value, 2 lower, 3
                ' upper, 4 point name, 5 time. Each level is created on first sight, and the first
                ' row for a (group, time, point) triple wins. Example: rows (G1, t1, P1) then (G1,
                ' t2, P1) give G1 → {t1: {P1}, t2: {P1}}.
                For Each vRow As DataRow In ds.Tables(0).Rows
                    ' A new array is built for every row, so entries never share one array. Its
                    ' fourth slot is left as Nothing for the caller.
                    values = New String() {vRow(1).ToString(), vRow(2).ToString(), vRow(3).ToString(), Nothing}
                    If (Not result.ContainsKey(vRow(0).ToString)) Then
                        result.Add(vRow(0).ToString, New Dictionary(Of String, Dictionary(Of String, String())))
                        result(vRow(0).ToString).Add(vRow(5).ToString, New Dictionary(Of String, String()))
                        result(vRow(0).ToString)(vRow(5).ToString).Add(vRow(4).ToString, values)
                    Else
                        If (Not result(vRow(0).ToString).ContainsKey(vRow(5).ToString)) Then
                            result(vRow(0).ToString).Add(vRow(5).ToString, New Dictionary(Of String, String()))
                            result(vRow(0).ToString)(vRow(5).ToString).Add(vRow(4).ToString, values)
                        Else
                            If (Not result(vRow(0).ToString)(vRow(5).ToString).ContainsKey(vRow(4).ToString)) Then _
                                result(vRow(0).ToString)(vRow(5).ToString).Add(vRow(4).ToString, values)
                        End If
                    End If
                Next

                Return result
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' Returns the latest data row for a point strictly before the given time, as a list of
        ''' zero or one item. No FreshType condition is applied in this query.
        ''' </summary>
        Public Function GetPreData(ByVal pointID As System.Guid, ByVal time As String) As System.Collections.Generic.List(Of Model.SurveryDataInfo) Implements IDAL.ISurveryData.GetPreData
            Dim strSql As String
            strSql = "Select Top 1 a.* From dbo.SurveryData As a,dbo.SurveryTime As b "
            strSql &= " Where a.SurveryTimeID = b.SurveryTimeID And a.SurveryPointID = @pointID And b.SurveryTime < @time"
            strSql &= " Order by b.SurveryTime Desc"
            Dim p() As SqlParameter = {New SqlParameter("@pointID", pointID), New SqlParameter("@time", If(time, ""))}
            Dim ds As Data.DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, strSql, p)
            Return ConvertTableToObject(ds.Tables(0))
        End Function

        ''' <summary>
        ''' Returns point name → value text for one group at one time. Both the point and the data
        ''' row must not be marked 2, and the first value per name is kept.
        ''' </summary>
        Public Function GetALLPointAndValueByTimeAndGroup(ByVal GroupID As System.Guid, ByVal time As String) As System.Collections.Generic.Dictionary(Of String, String) Implements IDAL.ISurveryData.GetALLPointAndValueByTimeAndGroup
            Dim strSql As String
            strSql = "SELECT b.SurveryPointName, a.SurveryPointDecimalValue FROM dbo.SurveryData AS a,dbo.SurveryPoint AS b, dbo.SurveryTime AS c"
            strSql &= "  WHERE(a.SurveryPointID = b.SurveryPointID AND a.SurveryTimeID = c.SurveryTimeID)"
            strSql &= " AND c.SurveryTime = @time AND b.SurveryGroup = @GroupID "
            strSql &= " AND (b.FreshType < 2 OR b.FreshType > 2) AND (a.FreshType < 2 OR a.FreshType > 2)"
            Dim ps() As SqlParameter = {New SqlParameter("@time", time), New SqlParameter("@GroupID", GroupID)}
            Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, strSql, ps)
            Dim dic As New Dictionary(Of String, String)

            For Each vRow As DataRow In ds.Tables(0).Rows
                If (Not dic.ContainsKey(vRow(0).ToString)) Then
                    dic.Add(vRow(0).ToString, vRow(1).ToString)
                End If
            Next

            Return dic
        End Function

        ''' <summary>
        ''' Builds the same map from the id in the passed SurveryTimeInfo, with no group filter, so
        ''' every point with data at that time is included. Time must not be Nothing, because both
        ''' its id and its SurveryTime label are read.
        ''' </summary>
        Public Function GetALLPointAndValueByTime(ByVal Time As Model.SurveryTimeInfo) As System.Collections.Generic.Dictionary(Of String, String) Implements IDAL.ISurveryData.GetALLPointAndValueByTime
            Dim strSql As String
            strSql = "SELECT b.SurveryPointName, a.SurveryPointDecimalValue FROM dbo.SurveryData AS a,dbo.SurveryPoint AS b"
            strSql &= "  WHERE(a.SurveryPointID = b.SurveryPointID)"
            strSql &= " AND a.SurveryTimeID = @time"
            strSql &= " AND (b.FreshType < 2 OR b.FreshType > 2) AND (a.FreshType < 2 OR a.FreshType > 2)"
            Dim ps() As SqlParameter = {New SqlParameter("@time", Time.SurveryTimeID)}
            Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, strSql, ps)
            Dim dic As New Dictionary(Of String, String)

            For Each vRow As DataRow In ds.Tables(0).Rows
                If (Not dic.ContainsKey(vRow(0).ToString)) Then
                    ' The stored text is the reading followed by a carriage return and the time label.
                    dic.Add(vRow(0).ToString, vRow(1).ToString & vbCr & "量测时间：[" & Time.SurveryTime & "]")
                End If
            Next

            Return dic
        End Function

        ''' <summary>
        ''' Collects point entries from the view whose 组 column equals the literal in the query.
        ''' Each value starts with a carriage return and has every space removed.
        ''' </summary>
        Public Function GetALLPointAndValueByNearly() As System.Collections.Generic.Dictionary(Of String, String) Implements IDAL.ISurveryData.GetALLPointAndValueByNearly
            Dim strSql As String
            strSql = "SELECT * FROM viw_测点数据 WHERE 组 = '<无组>'"
            Dim dic As New Dictionary(Of String, String)
            Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, strSql)
            Dim pointName As String, value As String
            For Each vRow As DataRow In ds.Tables(0).Rows
                pointName = vRow("测点").ToString
                If (Not dic.ContainsKey(pointName)) Then
                    value = vbCr & vRow("数据").ToString.Replace(" ", "")
                    dic.Add(pointName, value)
                End If
            Next
            ' Group entries come from GetALLGroupAndValueByNearly, whose query takes the
            ' complementary rows by the same 组 test.
            Dim dicGV As Dictionary(Of String, String) = Me.GetALLGroupAndValueByNearly()
            For Each gn As String In dicGV.Keys
                ' Group entries go into the same dictionary as point entries. A group name equal
                ' to a point name already present is skipped.
                If Not dic.ContainsKey(gn) Then dic.Add(gn, dicGV(gn))
            Next
            Return dic
        End Function

        ''' <summary>
        ''' Returns group name → prepared value from the group view, for rows whose 组 column differs
        ''' from the literal. The first row per group wins, and each value gets the same
        ''' carriage-return prefix and space removal as the point values.
        ''' </summary>
        Public Function GetALLGroupAndValueByNearly() As System.Collections.Generic.Dictionary(Of String, String) Implements IDAL.ISurveryData.GetALLGroupAndValueByNearly
            Dim strSql As String
            strSql = "SELECT * FROM viw_组数据 WHERE 组 <> '<无组>'"
            Dim dic As New Dictionary(Of String, String)
            Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, strSql)
            Dim groupName As String, value As String
            For Each vRow As DataRow In ds.Tables(0).Rows
                groupName = vRow("组").ToString
                If (Not dic.ContainsKey(groupName)) Then
                    value = vbCr & vRow("组数据").ToString.Replace(" ", "")
                    dic.Add(groupName, value)
                End If
            Next
            Return dic
        End Function

        ''' <summary>
        ''' Returns the names of points whose latest reading lies outside their alert band, each
        ''' mapped to 2. Derived table b finds each point's newest SurveryTime, and the join keeps
        ''' only that row. Example: if P1's newest value is 12 with an upper limit of 10, P1 is
        ''' listed; if its newest value is 8, an older 12 does not list it.
        ''' </summary>
        Public Function GetAllAlarmPointAndValueByNearly() As System.Collections.Generic.Dictionary(Of String, Integer) Implements IDAL.ISurveryData.GetAllAlarmPointAndValueByNearly
            Dim strSql As String
            ' MAX(SurveryTime) is taken over every row of the view for each point before the
            ' FreshType filter. If a point's newest row is marked 2, the point is left out rather
            ' than falling back to an older row.
            strSql = "SELECT * FROM viw_DataWithAlarmSetting AS a,(SELECT SurveryPointName, MAX(SurveryTime) AS SurveryTime  FROM dbo.viw_DataWithAlarmSetting GROUP BY SurveryPointName) AS b WHERE(a.SurveryPointName = b.SurveryPointName AND a.SurveryTime = b.SurveryTime) AND (SurveryPointDecimalValue > UpperLimitAlertValue OR SurveryPointDecimalValue < LowerLimitAlertValue) "
            strSql &= " AND (a.FreshType < 2 OR a.FreshType > 2) "
            strSql &= " ORDER BY  a.SurveryPointName"
            Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, strSql)
            Dim dic As New Dictionary(Of String, Integer)
            For Each vRow As DataRow In ds.Tables(0).Rows
                If (Not dic.ContainsKey(vRow("SurveryPointName").ToString())) Then
                    ' The string "2" is converted to the Integer 2 when it is added to the
                    ' Integer-valued dictionary.
                    dic.Add(vRow("SurveryPointName").ToString(), "2")
                End If
            Next
            Return dic
        End Function

        ''' <summary>
        ''' Uses the same selection as GetAllAlarmPointAndValueByNearly, but maps each point to the
        ''' out-of-band value itself. CDbl never meets DBNull here, because a NULL value fails both
        ''' comparisons and the query filters it out.
        ''' </summary>
        Public Function GetAllAlarmPointAndValueByNearlyTime() As System.Collections.Generic.Dictionary(Of String, Double) Implements IDAL.ISurveryData.GetAllAlarmPointAndValueByNearlyTime
            Dim strSql As String
            strSql = "SELECT * FROM viw_DataWithAlarmSetting AS a,(SELECT SurveryPointName, MAX(SurveryTime) AS SurveryTime  FROM dbo.viw_DataWithAlarmSetting GROUP BY SurveryPointName) AS b WHERE(a.SurveryPointName = b.SurveryPointName AND a.SurveryTime = b.SurveryTime) AND (SurveryPointDecimalValue > UpperLimitAlertValue OR SurveryPointDecimalValue < LowerLimitAlertValue) "
            strSql &= " AND (a.FreshType < 2 OR a.FreshType > 2) "
            strSql &= " ORDER BY  a.SurveryPointName"
            Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, strSql)
            Dim dic As New Dictionary(Of String, Double)
            For Each vRow As DataRow In ds.Tables(0).Rows
                If (Not dic.ContainsKey(vRow("SurveryPointName").ToString())) Then
                    dic.Add(vRow("SurveryPointName").ToString(), CDbl(vRow("SurveryPointDecimalValue")))
                End If
            Next
            Return dic
        End Function

        ''' <summary>
        ''' Returns every point of the group, ordered by name, with its value at the given time id
        ''' from viw_SurveryData. The LEFT JOIN gives DBNull for points without data then, and
        ''' DISTINCT removes rows the join repeats.
        ''' </summary>
        Public Function GetPointAndData(ByVal groupID As System.Guid, ByVal timeID As System.Guid) As System.Data.DataTable Implements IDAL.ISurveryData.GetPointAndData
            Dim strSql As String
            strSql = " SELECT distinct p.SurveryPointName, c.SurveryPointDecimalValue, p.SurveryPointZ, p.SurveryPointID  FROM"
            strSql &= " (SELECT * FROM dbo.SurveryPoint WHERE SurveryGroup = @SurveryGroup AND (FreshType < 2 OR FreshType > 2)) AS  p "
            strSql &= "LEFT JOIN"
            strSql &= " (SELECT * FROM viw_SurveryData WHERE SurveryTimeID=@SurveryTimeID AND (FreshType < 2 OR FreshType > 2)) AS c"
            strSql &= " ON p.SurveryPointID = c.SurveryPointID  ORDER BY p.SurveryPointName"
            Dim p() As SqlParameter = {New SqlParameter("@SurveryGroup", groupID), New SqlParameter("@SurveryTimeID", timeID)}
            Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, strSql, p)
            Return ds.Tables(0)
        End Function

        ''' <summary>
        ''' Returns the points of the group with their existing SurveryDataID and value at that
        ''' time. A DBNull SurveryDataID marks a point with no data row at that time yet. Failures
        ''' return Nothing.
        ''' </summary>
        Public Function GetPointAndDataForDataInput(ByVal groupID As System.Guid, ByVal timeID As System.Guid) As System.Data.DataTable Implements IDAL.ISurveryData.GetPointAndDataForDataInput
            Try
                Dim strSql As String
                strSql = " SELECT distinct p.SurveryPointName,p.SurveryPointID, c.SurveryDataID,c.SurveryPointDecimalValue FROM"
                strSql &= " (SELECT SurveryPointName,SurveryPointID FROM dbo.SurveryPoint WHERE SurveryGroup = @SurveryGroup AND (FreshType < 2 OR FreshType > 2)) AS  p "
                strSql &= " LEFT JOIN"
                strSql &= " (SELECT SurveryDataID,SurveryPointDecimalValue,SurveryPointID FROM dbo.SurveryData WHERE SurveryTimeID=@SurveryTimeID AND (FreshType < 2 OR FreshType > 2)) AS c"
                strSql &= " ON p.SurveryPointID = c.SurveryPointID  ORDER BY p.SurveryPointName"
                Dim p() As SqlParameter = {New SqlParameter("@SurveryGroup", groupID), New SqlParameter("@SurveryTimeID", timeID)}
                Dim dt As DataTable
                dt = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, strSql, p).Tables(0)
                Return dt
            Catch ex As Exception
                Return Nothing
            End Try
        End Function


        ''' <summary>
        ''' Returns a SurveryDataInfo with only SurveryDataID set when an unmarked row exists for
        ''' the point and time, and Nothing otherwise. When several rows match, the first one
        ''' returned is used.
        ''' </summary>
        Public Function IsPointDataExisted(ByVal pointId As System.Guid, ByVal timeID As System.Guid) As Model.SurveryDataInfo Implements IDAL.ISurveryData.IsPointDataExisted
            Dim strSql As String
            strSql = " SELECT SurveryDataID FROM SurveryData WHERE SurveryPointID=@SurveryPointID AND SurveryTimeID=@SurveryTimeID AND FreshType <> 2"
            Dim p() As SqlParameter = {New SqlParameter("@SurveryPointID", pointId), New SqlParameter("@SurveryTimeID", timeID)}
            Dim dt As DataTable
            dt = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, strSql, p).Tables(0)
            If (dt.Rows.Count > 0) Then
                Dim sdi As New Model.SurveryDataInfo()
                ' The id is read back through text and parsed by the Guid constructor.
                sdi.SurveryDataID = New Guid(dt.Rows(0)(0).ToString())
                Return sdi
            End If
            Return Nothing
        End Function

        ''' <summary>
        ''' Project-wide form of GetPointAndData: points from every group of the project,
        ''' left-joined to that project's data at the time id. There is no DISTINCT, so a point
        ''' matched by more than one view row appears more than once.
        ''' </summary>
        Public Function GetProjectALLPointAndData(ByVal locatItem As Model.LocateSurveryItemInfo, ByVal timeID As System.Guid) As System.Data.DataTable Implements IDAL.ISurveryData.GetProjectALLPointAndData
            Dim strSql As String
            strSql = " SELECT p.SurveryPointName, c.SurveryPointDecimalValue, p.SurveryPointZ, p.SurveryPointID  FROM"
            strSql &= " (SELECT Point.* FROM dbo.SurveryPoint AS Point , SurveryGroup AS G WHERE Point.SurveryGroup = G.SurveryGroup AND G.LocateSurveryItem = @LocateSurveryItem AND (Point.FreshType < 2 OR Point.FreshType > 2)) AS  p "
            strSql &= "LEFT JOIN"
            strSql &= " (SELECT * FROM viw_SurveryData WHERE LocateSurveryItem = @LocateSurveryItem AND SurveryTimeID=@SurveryTimeID AND (FreshType < 2 OR FreshType > 2) ) AS c"
            strSql &= " ON p.SurveryPointID = c.SurveryPointID  ORDER BY p.SurveryPointName"
            Dim p() As SqlParameter = {New SqlParameter("@LocateSurveryItem", locatItem.LocateSurveryItem), New SqlParameter("@SurveryTimeID", timeID)}
            Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, strSql, p)
            Return ds.Tables(0)
        End Function

        ''' <summary>
        ''' Project-wide form of GetPointAndDataForDataInput. The data subquery is not limited to
        ''' the project, but the join on SurveryPointID keeps only data for project points.
        ''' </summary>
        Public Function GetProjectALLPointAndDataForDataInput(ByVal LocateSurveryItem As Model.LocateSurveryItemInfo, ByVal timeID As System.Guid) As System.Data.DataTable Implements IDAL.ISurveryData.GetProjectALLPointAndDataForDataInput
            Try
                Dim strSql As String
                strSql = " SELECT p.SurveryPointName,p.SurveryPointID, c.SurveryDataID,c.SurveryPointDecimalValue  FROM"
                strSql &= " (SELECT Point.SurveryPointName,Point.SurveryPointID FROM dbo.SurveryPoint AS Point , SurveryGroup AS G WHERE Point.SurveryGroup = G.SurveryGroup AND G.LocateSurveryItem = @LocateSurveryItem AND (Point.FreshType < 2 OR Point.FreshType > 2) ) AS  p "
                strSql &= " LEFT JOIN"
                strSql &= " (SELECT SurveryDataID,SurveryPointDecimalValue,SurveryPointID FROM dbo.SurveryData WHERE SurveryTimeID=@SurveryTimeID AND (FreshType < 2 OR FreshType > 2) ) AS c"
                strSql &= " ON p.SurveryPointID = c.SurveryPointID  ORDER BY p.SurveryPointName"
                Dim p() As SqlParameter = {New SqlParameter("@LocateSurveryItem", LocateSurveryItem.LocateSurveryItem), New SqlParameter("@SurveryTimeID", timeID)}
                Dim dt As DataTable
                dt = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, strSql, p).Tables(0)
                Return dt
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' Returns one point's readings in an inclusive time range, newest first, with FreshType
        ''' checked on the data, time and point rows. startTime and endTime are passed as given,
        ''' without the Nothing-to-empty fallback the other methods use.
        ''' </summary>
        Public Function GetPointDataByTime(ByVal pointID As System.Guid, ByVal startTime As String, ByVal endTime As String) As System.Data.DataTable Implements IDAL.ISurveryData.GetPointDataByTime
            Dim strSql As String
            strSql = "SELECT DISTINCT b.SurveryTime, c.SurveryPointName, c. SurveryPointZ,a.SurveryPointDecimalValue "
            strSql &= " FROM dbo.SurveryData AS a, dbo.SurveryTime AS b, dbo.SurveryPoint AS c"
            strSql &= " WHERE(a.SurveryPointID = c.SurveryPointID And b.SurveryTimeID = a.SurveryTimeID)"
            strSql &= " AND a.SurveryPointID= @SurveryPointID AND b.SurveryTime Between @startTime And @endTime"
            strSql &= " AND (c.FreshType < 2 OR c.FreshType > 2) AND (b.FreshType < 2 OR b.FreshType > 2) AND (a.FreshType < 2 OR a.FreshType > 2)"
            strSql &= " ORDER BY b.SurveryTime DESC"
            Dim p() As SqlParameter = {New SqlParameter("@SurveryPointID", pointID), _
                             New SqlParameter("@startTime", startTime), _
                             New SqlParameter("@endTime", endTime)}
            Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, strSql, p)
            Return ds.Tables(0)
        End Function

        ''' <summary>
        ''' Returns the latest Count readings of a point, newest first. Count and pointID go into
        ''' the text through String.Format as {0} and {1}. Unlike the range overload, the data row's
        ''' own FreshType is not checked. Example: Count 10 returns at most 10 rows.
        ''' </summary>
        Public Function GetPointDataByTime(ByVal pointID As System.Guid, ByVal Count As Integer) As System.Data.DataTable Implements IDAL.ISurveryData.GetPointDataByTime
            Dim strSql As String
            strSql = "Select Top {0} b.SurveryTime, c.SurveryPointName, c. SurveryPointZ,a.SurveryPointDecimalValue "
            strSql &= " From dbo.SurveryData As a, dbo.SurveryTime As b, dbo.SurveryPoint as c"
            strSql &= " Where(a.SurveryPointID = c.SurveryPointID And b.SurveryTimeID = a.SurveryTimeID)"
            strSql &= " And a.SurveryPointID= '{1}' "
            strSql &= " And c.FreshType <> 2  And b.FreshType <> 2"
            strSql &= " Order by b.SurveryTime Desc"
            strSql = String.Format(strSql, Count, pointID)
            Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, strSql)
            Return ds.Tables(0)
        End Function

        ''' <summary>
        ''' Returns the ids of unmarked points with exactly this name. More than one row comes back
        ''' when the name repeats across groups.
        ''' </summary>
        Public Function GetPointIdByPointName(ByVal name As String) As System.Data.DataTable Implements IDAL.ISurveryData.GetPointIdByPointName
            Dim strSql As String
            strSql = "Select SurveryPointID From dbo.SurveryPoint "
            strSql &= " Where SurveryPointName = @name "
            strSql &= " And FreshType <> 2 "
            Dim p() As SqlParameter = {New SqlParameter("@name", If(name, ""))}
            Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, strSql, p)
            Return ds.Tables(0)
        End Function

        ''' <summary>
        ''' Works like GetProjectALLPointAndDataForDataInput, but its data subquery keeps rows of
        ''' every FreshType and returns c.FreshType, so marked rows are visible to the caller. A
        ''' DBNull there means the point has no row at that time.
        ''' </summary>
        Public Function GetSurveryPointAndSurveryDataAndSurveryTime(ByVal LocateSurveryItem As Model.LocateSurveryItemInfo, ByVal timeID As System.Guid) As System.Data.DataTable Implements IDAL.ISurveryData.GetSurveryPointAndSurveryDataAndSurveryTime
            Try
                Dim strSql As String
                strSql = " SELECT p.SurveryPointName,p.SurveryPointID,c.FreshType,c.SurveryDataID,c.SurveryPointDecimalValue  FROM"
                strSql &= " (SELECT Point.SurveryPointName,Point.SurveryPointID FROM dbo.SurveryPoint AS Point , SurveryGroup AS G WHERE Point.SurveryGroup = G.SurveryGroup AND G.LocateSurveryItem = @LocateSurveryItem AND (Point.FreshType <> 2) ) AS  p "
                strSql &= " LEFT JOIN"
                strSql &= " (SELECT SurveryDataID,SurveryPointDecimalValue,SurveryPointID,FreshType FROM dbo.SurveryData WHERE SurveryTimeID=@SurveryTimeID) AS c"
                strSql &= " ON p.SurveryPointID = c.SurveryPointID  ORDER BY p.SurveryPointName"
                Dim p() As SqlParameter = {New SqlParameter("@LocateSurveryItem", LocateSurveryItem.LocateSurveryItem), New SqlParameter("@SurveryTimeID", timeID)}
                Dim dt As DataTable
                dt = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, strSql, p).Tables(0)
                Return dt
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' Builds an export table joined to SurveryLocate, with columns renamed by the aliases in
        ''' the SELECT. flag picks what id is compared with: 1 SurveryPointID, 2 SurveryGroup, 3
        ''' LocateSurveryItem, 4 SurveryLocateID, and 5 nothing. Flags 1 to 5 also add the time
        ''' range and ordering. Any other flag adds no clause, so every joined row comes back,
        ''' unordered and with no time limit. Failures return Nothing.
        ''' </summary>
        Public Function GetAllDataForExport(ByVal flag As Integer, ByVal id As System.Guid, ByVal startTime As String, ByVal endTime As String) As System.Data.DataTable Implements IDAL.ISurveryData.GetAllDataForExport
            Try
                Dim strSql As String
                strSql = "select a.SurveryLocateName as 量测位置,b.DetailledName as 量测项目,b.SurveryGroupName as 测点组,b.SurveryPointName as  测点,b.SurveryTime as 量测时间,b.SurveryPointDecimalValue as 累计值"
                strSql &= " from dbo.SurveryLocate as a,dbo.View_SurveryDataNew as b"
                strSql &= " where a.SurveryLocateID = b.SurveryLocateID"
                Select Case flag
                    Case 1
                        strSql &= " And b.SurveryPointID = @id And b.SurveryTime between @startTime and @endTime order by a.SurveryLocateName,b.DetailledName,b.SurveryGroupName,b.SurveryPointName,b.SurveryTime desc"
                    Case 2
                        strSql &= " And b.SurveryGroup = @id And b.SurveryTime between @startTime and @endTime order by a.SurveryLocateName,b.DetailledName,b.SurveryGroupName,b.SurveryPointName,b.SurveryTime desc"
                    Case 3
                        strSql &= " And b.LocateSurveryItem = @id And b.SurveryTime between @startTime and @endTime order by a.SurveryLocateName,b.DetailledName,b.SurveryGroupName,b.SurveryPointName,b.SurveryTime desc"
                    Case 4
                        strSql &= " And b.SurveryLocateID = @id And b.SurveryTime between @startTime and @endTime order by a.SurveryLocateName,b.DetailledName,b.SurveryGroupName,b.SurveryPointName,b.SurveryTime desc"
                    Case 5
                        strSql &= " And b.SurveryTime between @startTime and @endTime order by a.SurveryLocateName,b.DetailledName,b.SurveryGroupName,b.SurveryPointName,b.SurveryTime desc"
                End Select
                ' The same three parameters are bound for every flag, even when the chosen text
                ' does not use them.
                Dim p() As SqlParameter = {New SqlParameter("@id", id), New SqlParameter("@startTime", startTime), New SqlParameter("@endTime", endTime)}
                Dim dt As DataTable
                dt = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, strSql, p).Tables(0)
                Return dt
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' Returns every point of one group with its data row at timeID, if one exists. The time
        ''' condition sits in the ON clause, so a missing row leaves the point in with NULL data
        ''' columns, and "d.FreshType is null" lets such rows pass the WHERE. SurveryTimeID echoes
        ''' the argument, and Changed is a constant 0.00 column.
        ''' </summary>
        Public Function GetDataByGroupAndTime(ByVal groupID As String, ByVal timeID As String) As System.Data.DataTable Implements IDAL.ISurveryData.GetDataByGroupAndTime
            Dim strSql As String
            strSql = " select p.SurveryPointID,p.SurveryPointName,p.SurveryPointZ,p.SurveryGroup,d.SurveryDataID,d.SurveryPointDecimalValue,@timeID AS SurveryTimeID,0.00 As Changed  "
            strSql &= " from dbo.SurveryPoint p "
            strSql &= " left join dbo.SurveryData d on(p.SurveryPointID = d.SurveryPointID And d.SurveryTimeID = @timeID) "
            strSql &= " where p.SurveryGroup = @groupID "
            strSql &= " and (p.FreshType <> 2 or p.FreshType is null) and (d.FreshType <> 2 or d.FreshType is null) "
            strSql &= " Order by SurveryPointName"
            Dim p() As SqlParameter = {New SqlParameter("@groupID", If(groupID, "")), New SqlParameter("@timeID", If(timeID, ""))}
            Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, strSql, p)
            Return ds.Tables(0)
        End Function

        ''' <summary>
        ''' Writes one value for a point and time. When an unmarked row exists, the update sets
        ''' FreshType 1; otherwise a new row is inserted with FreshType 0. value and a fresh
        ''' GetTicks stamp are formatted into the text, while both ids are bound. If only a row
        ''' marked 2 exists, the exists test fails and a new row is added beside it. The result is
        ''' ExecuteNonQuery's affected-row count.
        ''' </summary>
        Public Function UpdataData(ByVal pointID As String, ByVal timeID As String, ByVal value As Double) As Integer Implements IDAL.ISurveryData.UpdataData
            Dim strSql As String
            strSql = " if exists(select SurveryDataID from dbo.SurveryData Where SurveryPointID = @pointID And SurveryTimeID = @timeID And (FreshType <> 2 or FreshType is null)) " &
                        " Update dbo.SurveryData Set SurveryPointDecimalValue = {0},FreshType=1,FreshTime={1} Where SurveryPointID = @pointID And SurveryTimeID = @timeID " &
                        "  else insert into dbo.SurveryData(SurveryDataID, SurveryPointID,SurveryTimeID,SurveryPointDecimalValue,FreshType,FreshTime) values(NEWID(),@pointID,@timeID,{0},0,{1})"
            strSql = String.Format(strSql, value, GetTicks())
            Dim p() As SqlParameter = {New SqlParameter("@pointID", If(pointID, "")), New SqlParameter("@timeID", If(timeID, ""))}
            Return SqlHelper.ExecuteNonQuery(Me.connectionString, CommandType.Text, strSql, p)
        End Function

        Function ExportExcel(ByVal timeID As String, ByVal GroupName As String, ByVal pointName As String, ByVal ItemID As String, ByVal PointValue As Double) As Integer Implements IDAL.ISurveryData.ExportExcel
            Dim strSql As String
            ' The local variables fix sizes. A group or point name is cut to 20 characters on
            ' assignment, and the value is held as decimal(10, 2), so 3.456 is stored as 3.46.
            strSql = " Declare @GID varchar(50); Declare @ItemID varchar(50); Declare @GroupName nvarchar(20); Declare @PointID varchar(50); Declare @PointName nvarchar(20); Declare @AlertID varchar(50); Declare @TimeID varchar(50); Declare @PointValue decimal(10, 2); "
            strSql &= "Set @GroupName = @pGroupName "
            strSql &= "Set @ItemID = @pItemID; "
            strSql &= "Set @PointName = @pPointName; "
            strSql &= "Set @TimeID = @pTimeID; "
            strSql &= "set @PointValue= {0}; "
            strSql &= "Select top 1 @GID =SurveryGroup,@AlertID = AlertSettingID from dbo.SurveryGroup  "
            strSql &= " Where SurveryGroupName = @GroupName and LocateSurveryItem =@ItemID; "
            ' A group is only created when no name match exists; when names repeat in the project,
            ' Top 1 picks one. In that case @AlertID comes from the LocateSurveryItem row rather
            ' than from a group.
            strSql &= "if(@GID = '' OR @GID is NULL) " & _
                         " BEGIN " & _
                            vbTab & "set @GID = newid(); " & _
                            " Select @AlertID = AlertSettingID From dbo.LocateSurveryItem " & _
                              "Where LocateSurveryItem = @ItemID; "
            strSql &= " insert into dbo.SurveryGroup(SurveryGroup,SurveryGroupName,LocateSurveryItem,SurveryGroupInitialDepth,SurveryGroupInterval,AlertSettingID,FreshType,FreshTime)" & _
                            "    values(@GID,@GroupName,@ItemID,0,0,@AlertID,0,{1})" & _
                        "  End "

            ' The point lookup only searches the resolved group, so the same point name under
            ' another group gets a point of its own. Unlike UpdataData, this existence test
            ' includes rows marked 2, so such a row is updated and its FreshType set back to 1.
            strSql &= " Select Top 1 @PointID = SurveryPointID From dbo.SurveryPoint " & _
                         " Where SurveryPointName = @PointName And SurveryGroup =@GID " & _
                         " if(@PointID = '' OR @PointID is NULL) " & _
                         " Begin " & _
                             " Set @PointID = Newid(); " & _
                             " Insert Into dbo.SurveryPoint(SurveryPointID,SurveryPointName,SurveryGroup,SurveryPointX, " & _
                             " SurveryPointY,SurveryPointZ,Eccentricity,AlertSettingID,FreshType,FreshTime)" & _
                             "  Values(@PointID,@PointName,@GID,0,0,0,0,@AlertID,0,{1});" & _
                        "  End " & _
                " IF(Exists(Select Top 1 SurveryDataID From dbo.SurveryData Where SurveryPointID = @PointID And SurveryTimeID = @TimeID)) " & _
                       " Update dbo.SurveryData Set SurveryPointDecimalValue = @PointValue,FreshType=1,FreshTime={1}  " & _
                         " Where SurveryPointID = @PointID And SurveryTimeID = @TimeID " & _
                        " ELSE " & _
                         " Insert Into dbo.SurveryData(SurveryDataID,SurveryPointID,SurveryTimeID,SurveryPointIntValue,SurveryPointDecimalValue,FreshType,FreshTime) " & _
                         " Values(newid(),@PointID,@TimeID,0,@PointValue,0,{1})"

            ' {0} receives the value and {1} the single GetTicks result, which is reused for every
            ' FreshTime written by the batch.
            strSql = String.Format(strSql, PointValue, GetTicks())
            Dim p() As SqlParameter = {New SqlParameter("@pGroupName", If(GroupName, "")), _
                             New SqlParameter("@pItemID", If(ItemID, "")), _
                             New SqlParameter("@pPointName", If(pointName, "")), _
                             New SqlParameter("@pTimeID", If(timeID, ""))}
            Return SqlHelper.ExecuteNonQuery(Me.connectionString, CommandType.Text, strSql, p)
        End Function

        ''' <summary>
        ''' Returns one point's readings from stratTime up to endTime plus one minute, newest first;
        ''' an end of 10:30 admits rows up to and including 10:31. Rows with NULL FreshType are kept
        ''' at the data, point and time levels.
        ''' </summary>
        Public Function GetDataByTime(ByVal stratTime As String, ByVal endTime As String, ByVal pointID As String) As System.Data.DataTable Implements IDAL.ISurveryData.GetDataByTime
            Dim strSql As String
            strSql = " select p.SurveryPointName,t.SurveryTime, d.SurveryPointDecimalValue,p.SurveryPointZ,0.0 As Changed "
            strSql &= " from dbo.SurveryData d  "
            strSql &= " inner join dbo.SurveryPoint p on (d.SurveryPointID = p.SurveryPointID And d.SurveryPointID = @pointID and (d.freshtype <> 2 or d.freshtype is null) and (p.freshtype <> 2 or p.freshtype is null))  "
            strSql &= " inner join dbo.SurveryTime t on (d.SurveryTimeID = t.SurveryTimeID and (t.freshtype <> 2 or t.freshtype is null)) "
            strSql &= " Where SurveryTime >=@stratTime And SurveryTime<=dateadd(Minute,1,@endTime)"
            strSql &= " Order by SurveryTime DESC"
            Dim p() As SqlParameter = {New SqlParameter("@stratTime", If(stratTime, "")), _
                             New SqlParameter("@endTime", If(endTime, "")), _
                             New SqlParameter("@pointID", If(pointID, ""))}
            Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, strSql, p)
            Return ds.Tables(0)
        End Function

        ''' <summary>
        ''' Returns the time rows, newest first, at which the point has data not marked 2, where the
        ''' time row itself is also not marked 2.
        ''' </summary>
        Public Function GetHasDataTimeByPoint(ByVal pointID As String) As System.Data.DataTable Implements IDAL.ISurveryData.GetHasDataTimeByPoint
            Dim strSql As String
            strSql = " select SurveryTimeID,SurveryTime from dbo.SurveryTime where SurveryTimeID in "
            strSql &= " (select distinct SurveryTimeID from dbo.SurveryData where SurveryPointID = @pointID And (FreshType <> 2 or FreshType is null)) And (FreshType <> 2 or FreshType is null)"
            strSql &= " Order by SurveryTime DESC"
            Dim p() As SqlParameter = {New SqlParameter("@pointID", If(pointID, ""))}
            Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, strSql, p)
            Return ds.Tables(0)
        End Function

        ''' <summary>
        ''' Marks every data row at the given time with FreshType 2 instead of deleting it, which
        ''' hides those rows from the read queries above. time is written into the text by
        ''' String.Format. If the subquery matches more than one SurveryTime row, SQL Server raises
        ''' an error and False is returned; a time with no rows still returns True.
        ''' </summary>
        Public Function DeleteDataByTime(ByVal time As Date) As Boolean Implements IDAL.ISurveryData.DeleteDataByTime
            Try
                Dim strSql As String
                strSql = "Update dbo.SurveryData set FreshType = 2 where SurveryTimeID = (select SurveryTimeID from dbo.SurveryTime where SurveryTime = '{0}')"
                strSql = String.Format(strSql, time)

                SqlHelper.ExecuteNonQuery(Me.connectionString, CommandType.Text, strSql)

                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' 执行命令并返回数据表
        ''' </summary>
        Public Function ExecuteDataTable(ByVal cmdTxt As String, ByVal sqlPs() As SqlParameter, ByVal type As Integer, ByVal timeout As Integer) As DataTable Implements IDAL.ISurveryData.ExecuteDataTable
            ' Runs caller-supplied text or a stored procedure with the caller's parameters and
            ' timeout on a connection of its own, which Using disposes. Any failure, including a
            ' Nothing parameter array, returns Nothing.
            Try

                Using cnn As New SqlClient.SqlConnection(Me.connectionString)

                cnn.Open()
                Dim cmd As New SqlClient.SqlCommand()
                cmd.Connection = cnn
                ' CommandTimeout is in seconds, and 0 means no limit.
                cmd.CommandTimeout = timeout

                cmd.CommandText = cmdTxt
                ' Only 0 selects plain text. Every other value runs cmdTxt as a stored procedure
                ' name.
                If type = 0 Then
                    cmd.CommandType = CommandType.Text
                Else
                    cmd.CommandType = CommandType.StoredProcedure
                End If

                ' Adding the passed SqlParameter objects ties them to this command's collection. A
                ' parameter already held by another collection is rejected, so the same objects
                ' cannot be passed again to a later call.
                For Each sp As SqlParameter In sqlPs
                    cmd.Parameters.Add(sp)
                Next

                Dim sda As New SqlClient.SqlDataAdapter(cmd)

                Dim dt As New DataTable()
                ' Fill leaves the opened connection open; the Using block closes it when the
                ' method returns.
                sda.Fill(dt)

                Return dt
                End Using

            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        '获取一个唯一的ticks，精确到毫秒
        Public Function GetTicks() As Int64 Implements IDAL.ISurveryData.GetTicks
            ' Builds a 15-digit number from the clock, two-digit year down to milliseconds, which
            ' fits in Int64. When a second call lands in the same millisecond, the last value is
            ' raised by one instead, so two calls in one millisecond give N and N+1 and a third
            ' gives N+2, until the clock passes the last value. The state lives in instance
            ' fields, so the values only increase within one instance.
            Dim strTicks As String = Now.ToString("yyMMddHHmmssfff")
            ' The format gives only digits, so the parse succeeds. The largest possible value,
            ' 991231235959999, fits easily in Int64.
            Dim nowTicks As Int64 = CType(strTicks, Int64)
            If nowTicks <= ticks Then
                ticks += 1
            Else
                flagTicks = nowTicks
                ticks = nowTicks
            End If
            Return ticks
        End Function

#End Region

#Region "new"
        ''' <summary>
        ''' Passes the connection string to SQLBase, which supplies the connectionString every query
        ''' here uses.
        ''' </summary>
        Public Sub New(ByVal cnnString As String)
            MyBase.New(cnnString)
        End Sub

        ''' <summary>
        ''' Leaves the connection string to SQLBase's parameterless constructor.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

#End Region
    End Class

End Namespace
