' Reads and writes survey point rows in SQL Server through SqlHelper, using the connection string
' and row-to-object conversion inherited from SQLBase. Most reads exclude rows whose FreshType is
' 2. Some return SurveryPointInfo objects and others return raw DataTables with joined group or
' alert columns. The inserts stamp FreshTime with GetTicks, which keeps its last value in instance
' fields, so stamps from one instance keep rising from call to call.
Imports StationDAL.Model
Imports StationDAL.IDAL
Imports SoilNET.Framework.Helper
Imports System.Data.SqlClient
Imports SoilNET.Framework.SQLServerDAL


Namespace DAL
''' <summary>
''' The base class supplies connectionString, ConvertTableToObject and GetObjectByFieldName, which
''' every member here relies on.
''' </summary>
Public Class SurveryPoint
    Inherits SQLBase(Of SurveryPointInfo)
    Implements ISurveryPoint


#Region " ISurveryPoint 成员 "


    ''' <summary>
    ''' Delegates to the base GetObjectByFieldName, matching groupNameID against the SurveryGroup
    ''' column; projectName takes no part in the lookup.
    ''' </summary>
    Public Function GetPointsByGroupName(ByVal groupNameID As String, ByVal projectName As String) As System.Collections.Generic.List(Of SurveryPointInfo) Implements ISurveryPoint.GetPointsByGroupName

        Return GetObjectByFieldName("SurveryGroup", groupNameID)

    End Function

    ''' <summary>
    ''' 根据Id获取测点。
    ''' </summary>
    ''' <param name="pointId"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetPointById(pointId As Guid) As SurveryPointInfo Implements ISurveryPoint.GetPointById
        ' A NULL FreshType fails "<> 2" in SQL, so rows with no FreshType are excluded here as
        ' well as rows with FreshType 2.
        Dim sql = "SELECT TOP 1 * FROM [SurveryPoint] WHERE [SurveryPointId]=@SurveryPointId AND [FreshType] <> 2"
        Dim param = New SqlParameter() {
            New SqlParameter("@SurveryPointId", pointId)
        }
        Dim ds = SqlHelper.ExecuteDataset(connectionString, CommandType.Text, sql, param)
        ' Checking the row count first means an unknown id returns Nothing instead of failing on
        ' index 0 of an empty list.
        If (ds.Tables(0).Rows.Count > 0) Then
            Return ConvertTableToObject(ds.Tables(0))(0)
        Else
            Return Nothing
        End If
    End Function
    Public Function GetExistedPoint(ByVal pointName As String) As SurveryPointInfo Implements ISurveryPoint.GetExistedPoint
        ' Matches the name across all groups and projects; TOP 1 has no ORDER BY, so if the name
        ' is repeated, which row comes back is not fixed.
        Dim sql = "SELECT TOP 1 * FROM [SurveryPoint] WHERE [SurveryPointName]=@SurveryPointName AND [FreshType] <> 2"
        Dim param = New SqlParameter() {
            New SqlParameter("@SurveryPointName", pointName)
        }
        Dim ds = SqlHelper.ExecuteDataset(connectionString, CommandType.Text, sql, param)
        If (ds.Tables(0).Rows.Count > 0) Then
            Return ConvertTableToObject(ds.Tables(0))(0)
        Else
            Return Nothing
        End If
    End Function

    Public Function GetPointByProjectID(ByVal projectID As Guid) As List(Of SurveryPointInfo) Implements ISurveryPoint.GetPointByProjectID

        ' The join to SurveryGroup both supplies the group name and lets the project filter act on
        ' the group's LocateSurveryItem.
        Dim strSQL As String = "SELECT a.*,b.SurveryGroupName FROM dbo.SurveryPoint AS a, dbo.SurveryGroup AS b"

        strSQL += " WHERE(a.SurveryGroup = b.SurveryGroup)"

        ' "< 2 OR > 2" behaves like "<> 2", and NULL FreshType rows also fail both tests and are
        ' left out.
        strSQL += " AND b.LocateSurveryItem = @LocateSurveryItem AND (a.freshtype < 2 OR a.freshtype > 2)"

        strSQL += " ORDER BY a.SurveryPointName"

        Dim sqlp() As SqlParameter = {New SqlParameter("@LocateSurveryItem", projectID)}

        Dim ds As DataSet = SqlHelper.ExecuteDataset(connectionString, CommandType.Text, strSQL, sqlp)

        Dim list As List(Of SurveryPointInfo) = ConvertTableToObject(ds.Tables(0))

        ' Pairs list item i with table row i, so it depends on ConvertTableToObject giving one
        ' object per row in table order; SurveryGroupName is filled only this way.
        For index = 0 To ds.Tables(0).Rows.Count - 1

            list(index).SurveryGroupName = ds.Tables(0).Rows(index)("SurveryGroupName").ToString()

        Next

        Return list

    End Function

    ''' <summary>
    ''' 根据分组ID获取所有测点。
    ''' </summary>
    ''' <param name="groupID">分组ID.</param>
    ''' <returns>测点列表.</returns>
    ''' <remarks></remarks>
    Public Function GetPointsByGroupID(ByVal groupID As System.Guid) As System.Collections.Generic.List(Of SurveryPointInfo) Implements ISurveryPoint.GetPointsByGroupID


        ' Results are ordered by point name; an unknown group yields an empty list, not Nothing.
        Dim strSQL As String = "SELECT * FROM [SurveryPoint] WHERE [SurveryGroup] =@SurveryGroup AND (freshtype < 2 OR freshtype > 2) ORDER BY SurveryPointName"

        Dim sqlp() As SqlParameter = {New SqlParameter("@SurveryGroup", groupID)}

        Dim ds As DataSet = SqlHelper.ExecuteDataset(connectionString, CommandType.Text, strSQL, sqlp)

        Return ConvertTableToObject(ds.Tables(0))

    End Function

    ''' <summary>
    '''  根据分组ID和测点名字获取测点。
    ''' </summary>
    ''' <param name="groupID">分组编号.</param>
    ''' <param name="mPointName">测点名字.</param>
    ''' <returns>测点.</returns>
    ''' <remarks></remarks>
    Public Function GetPointsByGroupIDAndPointName(ByVal groupID As System.Guid, ByVal mPointName As String) As SurveryPointInfo Implements ISurveryPoint.GetPointsByGroupIDAndPointName

        ' If nothing matches, indexing (0) of the empty list throws and the Catch returns Nothing;
        ' any other failure, such as a connection error, is returned as Nothing too.
        Try
            Dim strSQL As String = "SELECT * FROM [SurveryPoint] WHERE [SurveryGroup] =@SurveryGroup AND [SurveryPointName]=@SurveryPointName AND (freshtype < 2 OR freshtype > 2) ORDER BY SurveryPointName"
            Dim sqlp() As SqlParameter = _
            {New SqlParameter("@SurveryGroup", groupID), _
             New SqlParameter("@SurveryPointName", mPointName)}

            Dim ds As DataSet = SqlHelper.ExecuteDataset(connectionString, CommandType.Text, strSQL, sqlp)

            Return ConvertTableToObject(ds.Tables(0))(0)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Function GetPointsByPointName(ByVal mPointName As String, ByVal LocateSurveryItem As Guid) As SurveryPointInfo Implements ISurveryPoint.GetPointsByPointName

        Try
            ' The three-way join keeps only points whose group belongs to the given
            ' LocateSurveryItem, so one name can be looked up per project.
            Dim strSQL As String = "SELECT a.* FROM [SurveryPoint] as a, dbo.SurveryGroup as b,dbo.LocateSurveryItem as c WHERE a.[SurveryPointName]=@SurveryPointName AND a.SurveryGroup = b.SurveryGroup AND b.LocateSurveryItem =c.LocateSurveryItem AND c.LocateSurveryItem = @LocateSurveryItem AND (a.freshtype < 2 OR a.freshtype > 2) ORDER BY a.SurveryPointName"
            Dim sqlp() As SqlParameter = _
            {New SqlParameter("@SurveryPointName", mPointName), _
             New SqlParameter("@LocateSurveryItem", LocateSurveryItem)}

            Dim ds As DataSet = SqlHelper.ExecuteDataset(connectionString, CommandType.Text, strSQL, sqlp)

            Return ConvertTableToObject(ds.Tables(0))(0)
        Catch ex As Exception
            Return Nothing
        End Try


    End Function


    ''' <summary>
    ''' 根据分组ID获取测点的个数。
    ''' </summary>
    ''' <param name="groupID">需要查询的测点所属的分组编号.</param>
    ''' <returns>测点个数.</returns>
    ''' <remarks></remarks>
    Public Function GetPointsCountByGroupID(ByVal groupID As System.Guid) As Integer Implements ISurveryPoint.GetPointsCountByGroupID

        Dim strSQL As String = "SELECT COUNT(*) FROM [SurveryPoint] WHERE [SurveryGroup] =@SurveryGroup AND (freshtype < 2 OR freshtype > 2)"

        Dim sqlp() As SqlParameter = {New SqlParameter("@SurveryGroup", groupID)}

        ' COUNT(*) always yields a row, so an empty or unknown group gives 0; the Object result is
        ' converted to Integer on return.
        Dim result = SqlHelper.ExecuteScalar(connectionString, CommandType.Text, strSQL, sqlp)

        Return result

    End Function


    ''' <summary>
    ''' 获取所有测点
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetAllPoints() As System.Collections.Generic.List(Of SurveryPointInfo) Implements ISurveryPoint.GetAllPoints
        ' Any failure returns Nothing rather than an empty list, so callers must test for Nothing.
        Try
            Dim strSQL As String = "SELECT * FROM [SurveryPoint] WHERE (freshtype < 2 OR freshtype > 2) ORDER BY SurveryPointName"

            Dim sqlp() As SqlParameter = {New SqlParameter("@SurveryGroup", 1)}

            Dim ds As DataSet = SqlHelper.ExecuteDataset(connectionString, CommandType.Text, strSQL, sqlp)

            Return ConvertTableToObject(ds.Tables(0))
        Catch ex As Exception
            Return Nothing
        End Try
    End Function


    Public Function GetTopWallPointByGroupID(ByVal groupId As System.Guid) As SurveryPointInfo Implements ISurveryPoint.GetTopWallPointByGroupID

        ' The FreshType filter is on the relation table b, not on the point row, so a point with
        ' FreshType 2 can still be returned if its relation row is live.
        Dim strSQL As String = "SELECT a.* FROM [SurveryPoint] as a,[RelationOfTopWallPoint] as b "

        strSQL += "WHERE a.SurveryPointID = b.pointId AND b.groupId = @GroupID And (b.FreshType < 2 OR b.FreshType > 2)"

        Dim sqlp() As SqlParameter = {New SqlParameter("@GroupID", groupId)}

        Dim ds As DataSet = SqlHelper.ExecuteDataset(connectionString, CommandType.Text, strSQL, sqlp)

        ' No Try here. If the group has no top-wall point, Nothing is returned. If
        ' there are several, the first row of the unordered result is taken.
        Return ConvertTableToObject(ds.Tables(0)).FirstOrDefault()

    End Function

    Public Function GetPointByLocateNameAndPointName(ByVal locateName As String, ByVal pointName As String) As SurveryPointInfo Implements ISurveryPoint.GetPointByLocateNameAndPointName

        ' Joins group to project (LocateSurveryItem) to point, matching the project by its
        ' DetailledName and the point by name.
        Dim strSQL As String = "SELECT TOP 1 c.* FROM SurveryGroup as a,LocateSurveryItem as b,SurveryPoint as c WHERE a.LocateSurveryItem = b.LocateSurveryItem and a.SurveryGroup = c.SurveryGroup"
        ' With TOP 1, ORDER BY SurveryGroupName DESC decides which match wins when the name occurs
        ' in several groups of one project: given groups "A" and "B" each holding point "P1", the
        ' point in "B" is returned.
        strSQL += " and b.DetailledName =@LocateName and c.SurveryPointName=@pointName AND (c.FreshType < 2 OR c.FreshType > 2) ORDER BY SurveryGroupName DESC"
        ' sqlp(1) declares a two-element array, indices 0 and 1.
        Dim sqlp(1) As SqlParameter
        sqlp(0) = New SqlParameter("@LocateName", locateName)
        sqlp(1) = New SqlParameter("@pointName", pointName)
        Dim ds As DataSet = SqlHelper.ExecuteDataset(connectionString, CommandType.Text, strSQL, sqlp)
        If ds.Tables(0).Rows.Count > 0 Then
            Return ConvertTableToObject(ds.Tables(0))(0)
        Else
            Return Nothing
        End If

    End Function


#End Region


    ''' <summary>
    ''' 根据分组ID获取指定分组的所有测点。
    ''' </summary>
    ''' <param name="groupID">测点所属的分组编号.</param>
    ''' <returns>测点列表.</returns>
    ''' <remarks></remarks>
    Public Function GetPointsByGroupID(ByVal groupID As String) As DataTable Implements ISurveryPoint.GetPointsByGroupID

        ' Returns only the columns listed, plus the group name, as a DataTable rather than typed
        ' objects.
        Dim sql As String = "select p.SurveryPointID,p.SurveryPointName,p.SurveryPointX,p.SurveryPointY,p.SurveryPointZ,p.Eccentricity,g.SurveryGroupName,p.AlertSettingID "
        sql += "from dbo.SurveryPoint p Inner Join dbo.SurveryGroup g On(p.SurveryGroup = g.SurveryGroup) "
        ' Unlike the typed queries, this keeps points whose FreshType is NULL, and it also drops
        ' points whose group has FreshType 2.
        sql += "Where p.SurveryGroup = @SurveryGroup  and (p.FreshType <> 2 or p.FreshType is null)  and (g.FreshType <> 2 or g.FreshType is null) Order by SurveryPointName"

        Dim sqlp() As SqlParameter = {New SqlParameter("@SurveryGroup", groupID)}

        Dim result = SqlHelper.ExecuteDataset(connectionString, CommandType.Text, sql, sqlp).Tables(0)

        Return result

    End Function


    ''' <summary>
    ''' 新建测点
    ''' </summary>
    ''' <param name="pointName">测点名称</param>
    ''' <param name="SurveryGroup">测点的组ID</param>
    ''' <param name="SurveryPointX">测点X</param>
    ''' <param name="SurveryPointY">测点Y</param>
    ''' <param name="SurveryPointZ">测点Z</param>
    ''' <param name="Eccentricity">测点偏心距</param>
    ''' <param name="AlertSettingID">测点告警值设置ID.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function InsertPoint(ByVal pointName As String, ByVal SurveryGroup As String, _
                                            ByVal SurveryPointX As Double, _
                                            ByVal SurveryPointY As Double, _
                                            ByVal SurveryPointZ As Double, _
                                            ByVal Eccentricity As Double, _
                                            ByVal AlertSettingID As String) As Integer Implements ISurveryPoint.InsertPoint

        ' The new SurveryPointID comes from NEWID() on the server, so the caller does not get it
        ' back; FreshType starts at 0.
        Dim sql As String = "Insert Into SurveryPoint(SurveryPointID,SurveryPointName,SurveryPointX,SurveryPointY,SurveryPointZ,Eccentricity,AlertSettingID,SurveryGroup,FreshType,FreshTime) Values(NEWID(),@SurveryPointName,@SurveryPointX,@SurveryPointY,@SurveryPointZ,@Eccentricity,@AlertSettingID,@SurveryGroup,0,@FreshTime)"

        Dim sqlp() As SqlParameter = _
        {New SqlParameter("@SurveryPointName", pointName), _
         New SqlParameter("@SurveryPointX", SurveryPointX), _
         New SqlParameter("@SurveryPointY", SurveryPointY), _
         New SqlParameter("@SurveryPointZ", SurveryPointZ), _
         New SqlParameter("@Eccentricity", Eccentricity), _
         New SqlParameter("@AlertSettingID", AlertSettingID), _
         New SqlParameter("@SurveryGroup", SurveryGroup), _
         New SqlParameter("@FreshTime", GetTicks())}

        ' The return value is the affected-row count from ExecuteNonQuery, not the new point's id.
        Dim result = SqlHelper.ExecuteNonQuery(connectionString, CommandType.Text, sql, sqlp)

        Return result

    End Function

    Public Function InsertPoint(ByVal pointName As String, ByVal SurveryGroup As String, _
                                            ByVal SurveryPointX As Double, _
                                            ByVal SurveryPointY As Double, _
                                            ByVal SurveryPointZ As Double, _
                                            ByVal Eccentricity As Double, _
                                           ByVal UpperLimitAlertValue As Double, ByVal LowerLimitAlertValue As Double, ByVal UpperLimitPreAlertValue As Double, ByVal LowerLimitPreAlertValue As Double) As Integer Implements ISurveryPoint.InsertPoint

        ' One batch declares @guid, creates an AlertSetting row named after the point with the
        ' four limit values, then inserts the point pointing at that same @guid; both rows share
        ' one FreshTime from a single GetTicks call.
        Dim sql As String = "declare @guid varchar(50);select @guid = newid(); insert into dbo.AlertSetting(AlertSettingID,AlertSettingName,UpperLimitAlertValue,LowerLimitAlertValue,UpperLimitPreAlertValue,LowerLimitPreAlertValue,FreshType,FreshTime) values(@guid,@SurveryPointName,@UpperLimitAlertValue,@LowerLimitAlertValue,@UpperLimitPreAlertValue,@LowerLimitPreAlertValue,0,@FreshTime) "
        sql += " Insert Into SurveryPoint(SurveryPointID,SurveryPointName,SurveryPointX,SurveryPointY,SurveryPointZ,Eccentricity,SurveryGroup,AlertSettingID,FreshType,FreshTime) Values( newID(),@SurveryPointName,@SurveryPointX,@SurveryPointY,@SurveryPointZ,@Eccentricity,@SurveryGroup,@guid,0,@FreshTime)"
        Dim sqlp() As SqlParameter = _
        {New SqlParameter("@SurveryPointName", pointName), _
         New SqlParameter("@SurveryPointX", SurveryPointX), _
         New SqlParameter("@SurveryPointY", SurveryPointY), _
         New SqlParameter("@SurveryPointZ", SurveryPointZ), _
         New SqlParameter("@Eccentricity", Eccentricity), _
         New SqlParameter("@SurveryGroup", SurveryGroup), _
         New SqlParameter("@UpperLimitAlertValue", UpperLimitAlertValue), _
         New SqlParameter("@LowerLimitAlertValue", LowerLimitAlertValue), _
         New SqlParameter("@UpperLimitPreAlertValue", UpperLimitPreAlertValue), _
         New SqlParameter("@LowerLimitPreAlertValue", LowerLimitPreAlertValue), _
         New SqlParameter("@FreshTime", GetTicks())}
        ' The result is what ExecuteNonQuery reports for the whole two-insert batch.
        Dim result = SqlHelper.ExecuteNonQuery(connectionString, CommandType.Text, sql, sqlp)

        Return result

    End Function

    Public Function GetPointsByPointID(ByVal pointID As String) As System.Data.DataTable Implements ISurveryPoint.GetPointsByPointID

        Dim sql As String = "select p.SurveryPointID,p.SurveryPointName,p.SurveryPointX,p.SurveryPointY,p.SurveryPointZ,p.Eccentricity,g.SurveryGroupName,p.AlertSettingID, "
        sql += "a.AlertSettingName, UpperLimitAlertValue, LowerLimitAlertValue, UpperLimitPreAlertValue,LowerLimitPreAlertValue"
        ' The LEFT JOIN keeps points without an alert setting, giving NULL alert columns;
        ' "a.FreshType is null" in the WHERE keeps those rows.
        sql += " from dbo.SurveryPoint p Inner Join dbo.SurveryGroup g On(p.SurveryGroup = g.SurveryGroup) left join dbo.AlertSetting a on(a.AlertSettingID = p.AlertSettingID) "
        ' A point whose linked alert setting has FreshType 2 is dropped entirely, not just
        ' stripped of its alert columns.
        sql += " Where p.SurveryPointID = @SurveryPointID and (a.FreshType <> 2 or a.FreshType is null)  and (p.FreshType <> 2 or p.FreshType is null)  and (g.FreshType <> 2 or g.FreshType is null)"

        Dim sqlp() As SqlParameter = {New SqlParameter("@SurveryPointID", pointID)}

        Dim result = SqlHelper.ExecuteDataset(connectionString, CommandType.Text, sql, sqlp).Tables(0)

        Return result

    End Function
    Dim flagTicks As Long = 0
    ''' <summary>
    ''' Holds the last stamp handed out; it lives per instance, so the rising sequence holds only
    ''' for calls on the same object.
    ''' </summary>
    Dim ticks As Long = 0
    ''' <summary>
    ''' Builds a 15-digit number from the clock down to milliseconds, which fits easily in a Long.
    ''' Within one millisecond each further call adds 1 to the last value, so stamp S gives S, S+1,
    ''' S+2. Once the clock's stamp passes the last value it restarts at that stamp.
    ''' </summary>
    Public Function GetTicks() As Long Implements ISurveryPoint.GetTicks
        Dim strTicks As String = Now.ToString("yyMMddHHmmssfff")
        Dim nowTicks As Long = CLng(strTicks)

        ' The counter can run ahead of the clock: three calls within stamp S give S, S+1 and S+2;
        ' a call in the next millisecond, S+1, still gives S+3 because S+1 <= S+2. If the clock
        ' goes back, values keep rising by 1.
        If nowTicks <= ticks Then
            ticks = ticks + 1
        Else
            flagTicks = nowTicks
            ticks = nowTicks
        End If

        Return ticks
    End Function


    Public Sub New(ByVal cnnString As String)
        ' Passes the connection string to SQLBase, which exposes it as connectionString for every
        ' query here.
        MyBase.New(cnnString)

    End Sub

    ''' <summary>
    ''' Relies on SQLBase's parameterless constructor, so connectionString is whatever that
    ''' constructor leaves it as.
    ''' </summary>
    Public Sub New()

    End Sub
End Class

End Namespace
