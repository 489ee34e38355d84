Imports System.Data.SqlClient
Imports StationDAL.IDAL
Imports StationDAL.Model
Imports SoilNET.Framework.SQLServerDAL
Imports SoilNET.Framework.Helper
Imports System.Data
Namespace DAL
    ''' <summary>
    ''' Data-access class for survey groups. Every query runs through SqlHelper with this instance's
    ''' connectionString, and result tables become SurveryGroupInfo objects through the inherited
    ''' ConvertTableToObject. Rows with FreshType 2 are treated as deleted. The delete, insert and
    ''' update methods stamp FreshType and set FreshTime from GetTicks.
    ''' </summary>
    Public Class SurveryGroup
        Inherits SQLBase(Of SurveryGroupInfo) 'base of sql
        Implements ISurveryGroup 'interface of iSurveryGroup

        ''' <summary>
        ''' 根据组名和所属测点去得到组信息(FreshType &lt; 2 OR FreshType &gt; 2)
        ''' </summary>
        ''' <param name="groupName">组名</param>
        ''' <param name="locateSurveryItemID">所属测点ID</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetGroup(groupName As String, locateSurveryItemID As String) As SurveryGroupInfo Implements ISurveryGroup.GetGroup
            ' The FreshType filter skips soft-deleted rows (value 2). Because SQL comparisons with
            ' NULL are unknown, it also skips rows whose FreshType is NULL, unlike the "<> 2 or is
            ' null" filter in GetSurveryLocate. TOP 1 has no ORDER BY, so if several rows share
            ' the name and item, which one comes back is not fixed.
            Dim sSql As String = "SELECT TOP 1 * FROM [SurveryGroup] WHERE [SurveryGroupName]=@SurveryGroupName AND [LocateSurveryItem]=@LocateSurveryItem AND ([FreshType] < 2 OR [FreshType] > 2)"
            Dim paras As SqlParameter() = New SqlParameter() {New SqlParameter("@SurveryGroupName", groupName), New SqlParameter("@LocateSurveryItem", locateSurveryItemID)}
            Dim ds As DataSet = SqlHelper.ExecuteDataset(connectionString, CommandType.Text, sSql, paras)
            ' An empty result returns Nothing instead of indexing an empty list, so callers must
            ' check for Nothing.
            If ds.Tables(0).Rows.Count > 0 Then
                Return Me.ConvertTableToObject(ds.Tables(0))(0)
            Else
                Return Nothing
            End If

        End Function

        ''' <summary>
        ''' 根据项目ID获取有效的基本组列表
        ''' </summary>
        ''' <param name="projectID">项目ID</param>
        ''' <returns>表示基本组列表的泛型集合</returns>
        ''' <remarks></remarks>
        Public Function GetBasicGroupsByProjectID(projectID As Guid) As List(Of SurveryGroupInfo) Implements ISurveryGroup.GetBasicGroupsByProjectID
            ' Only the name and ID columns are selected, so the objects built from this table get
            ' no other column values from this query. The projectID argument is matched against
            ' LocateSurveryItem, and results are sorted by name descending.
            Dim sSql As String = " SELECT  SurveryGroupName , SurveryGroup FROM dbo.SurveryGroup  "
            sSql += " WHERE LocateSurveryItem =@LocateSurveryItem AND (FreshType<2 OR FreshType>2) ORDER BY SurveryGroupName DESC"
            Dim paras As SqlParameter() = New SqlParameter() {
            New SqlParameter("@LocateSurveryItem", projectID)
    }
            Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sSql, paras)
            Return Me.ConvertTableToObject(ds.Tables(0))
        End Function
        ''' <summary>
        ''' Uses the same filter and descending name order as GetBasicGroupsByProjectID, but selects
        ''' every column, so the returned objects carry the full group rows.
        ''' </summary>
        Public Function GetGroupListByLocateSurveyItemID(LocateSurveyItemID As Guid) As List(Of SurveryGroupInfo) Implements ISurveryGroup.GetGroupListByLocateSurveyItemID
            Dim sSql As String = " SELECT  * FROM dbo.SurveryGroup  "
            sSql += " WHERE LocateSurveryItem =@LocateSurveryItem AND (FreshType<2 OR FreshType>2) ORDER BY SurveryGroupName DESC"
            Dim paras As SqlParameter() = New SqlParameter() {
            New SqlParameter("@LocateSurveryItem", LocateSurveyItemID)
            }
            Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sSql, paras)
            Return Me.ConvertTableToObject(ds.Tables(0))
        End Function

        ''' <summary>
        ''' 根据测点名和组名去得到组信息
        ''' </summary>
        ''' <param name="locateName">测点名</param>
        ''' <param name="groupName">组名</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetGroupByGroupName(locateName As String, groupName As String) As SurveryGroupInfo Implements ISurveryGroup.GetGroupByGroupName
            ' Joins to LocateSurveryItem so the caller can name the item by its DetailledName
            ' instead of its ID. Every row kept has the same SurveryGroupName, so the ORDER BY
            ' does not decide between duplicates; when several items share a DetailledName, the
            ' row returned is not fixed. Only the group's FreshType is checked, not the item's.
            Dim sSql As String = "SELECT TOP 1 a.* FROM SurveryGroup as a,LocateSurveryItem as b WHERE a.LocateSurveryItem = b.LocateSurveryItem and b.DetailledName =@LocateName and a.SurveryGroupName=@SurveryGroupName AND (a.FreshType < 2 OR a.FreshType > 2) ORDER BY SurveryGroupName DESC"
            Dim paras As SqlParameter() = New SqlParameter() {New SqlParameter("@LocateName", locateName), New SqlParameter("@SurveryGroupName", groupName)}
            Dim ds As DataSet = SqlHelper.ExecuteDataset(connectionString, CommandType.Text, sSql, paras)
            If ds.Tables(0).Rows.Count > 0 Then
                Return Me.ConvertTableToObject(ds.Tables(0))(0)
            Else
                Return Nothing
            End If
        End Function

        ''' <summary>
        ''' 根据组ID去得到组信息
        ''' </summary>
        ''' <param name="surveryGroup">组ID</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetGroupByGroupID(surveryGroup As Guid) As SurveryGroupInfo Implements ISurveryGroup.GetGroupByGroupID
            ' Looks up by group ID. A group whose FreshType is 2 or NULL returns Nothing, just as
            ' if it did not exist.
            Dim sSql As String = "SELECT TOP 1 * FROM [SurveryGroup] WHERE [SurveryGroup]=@SurveryGroup AND ([FreshType] < 2 OR [FreshType] > 2)"
            Dim paras As SqlParameter() = New SqlParameter() {New SqlParameter("@SurveryGroup", surveryGroup)}
            Dim ds As DataSet = SqlHelper.ExecuteDataset(connectionString, CommandType.Text, sSql, paras)
            If ds.Tables(0).Rows.Count > 0 Then
                Return Me.ConvertTableToObject(ds.Tables(0))(0)
            Else
                Return Nothing
            End If

        End Function

        Public Function GetGroupsByProjectName(projectName As String) As List(Of SurveryGroupInfo) Implements ISurveryGroup.GetGroupsByProjectName
            ' The join to SurveyItem keeps only groups whose item row has a matching
            ' SurveryItemID, so groups under an item without one are left out. Only the group's
            ' FreshType is filtered, and there is no ORDER BY, so result order is not fixed.
            Dim sSql As String = "SELECT a.* FROM dbo.SurveryGroup AS a, dbo.LocateSurveryItem AS b, dbo.SurveyItem AS c"
            sSql += " WHERE(a.LocateSurveryItem = b.LocateSurveryItem AND b.SurveryItemID = c.SurveryItemID) "
            sSql += " AND b.DetailledName = @DetailledName AND (a.FreshType < 2 OR a.FreshType > 2)"
            Dim paras As SqlParameter() = New SqlParameter() {New SqlParameter("@DetailledName", projectName)}
            Dim ds As DataSet = SqlHelper.ExecuteDataset(connectionString, CommandType.Text, sSql, paras)
            Return Me.ConvertTableToObject(ds.Tables(0))
        End Function
#Region "获取组信息"

        ''' <summary>
        ''' 根据项目ID和组名获取组信息
        ''' </summary>
        ''' <param name="projectID">表示项目ID的GUID值</param>
        ''' <returns>如果获取到返回该对象,否则返回空</returns>
        ''' <remarks></remarks>
        Public Function GetGroupByProjectIDAndGroupName(projectID As Guid, mGroupName As String) As SurveryGroupInfo Implements ISurveryGroup.GetGroupByProjectIDAndGroupName
            Try
                Dim sSql As String = "SELECT * FROM [SurveryGroup] WHERE [LocateSurveryItem] =@LocateSurveryItem AND [SurveryGroupName]=@SurveryGroupName AND (freshtype < 2 OR freshtype > 2) ORDER BY SurveryGroupName"
                Dim paras As SqlParameter() = New SqlParameter() {
                    New SqlParameter("@LocateSurveryItem", projectID),
                    New SqlParameter("@SurveryGroupName", mGroupName)
                                                                    }
                Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sSql, paras)
                ' There is no row-count check here: indexing (0) on an empty list throws, and the
                ' Catch turns that into Nothing. Any database error becomes Nothing the same way,
                ' so Nothing does not tell "not found" apart from a failure.
                Return Me.ConvertTableToObject(ds.Tables(0))(0)
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

#End Region

        Public Function GetSurveryLocate() As DataTable Implements ISurveryGroup.GetSurveryLocate
            Dim sSql As String
            Dim ds As DataSet

            ' This filter keeps rows with NULL FreshType, unlike the "< 2 OR > 2" filter used
            ' elsewhere, so such a row appears here but not in the typed queries. The method
            ' returns the raw DataTable with every column rather than typed objects.
            sSql = "select *  from SurveryLocate  where (FreshType <> 2 or FreshType is null)"
            ds = SqlHelper.ExecuteDataset(connectionString, CommandType.Text, sSql)
            Return ds.Tables(0)
        End Function

        Public Function GetLocateSurveryItem(SurveryLocateID As String) As DataTable Implements ISurveryGroup.GetLocateSurveryItem
            Dim sSql As String
            Dim ds As DataSet

            ' The ID is matched as a substring, not compared for equality: an argument "AB"
            ' matches any row whose SurveryLocateID contains "AB". Results are ordered by
            ' DetailledName.
            sSql = "select *  from LocateSurveryItem  Where SurveryLocateID like '%' + @SurveryLocateID + '%'   and (FreshType <> 2 or FreshType is null) Order by DetailledName"
            ' Nothing is replaced by an empty string, which makes the pattern '%%'. That pattern
            ' matches every non-deleted row whose SurveryLocateID is not NULL.
            Dim paras As SqlParameter() = New SqlParameter() {New SqlParameter("@SurveryLocateID", If(SurveryLocateID, ""))}
            ds = SqlHelper.ExecuteDataset(connectionString, CommandType.Text, sSql, paras)
            Return ds.Tables(0)
        End Function

        Public Function GetGroupsAndAlert(wherestrsql As String) As DataTable Implements ISurveryGroup.GetGroupsAndAlert
            Dim sSql As String
            Dim ds As DataSet

            ' The joins keep group–item pairs where neither side is soft-deleted. The left join
            ' attaches the alert setting only when it exists and is not deleted, otherwise its
            ' columns are NULL. wherestrsql is appended verbatim after the joins, so it must be
            ' complete SQL starting with its own keyword, such as WHERE or ORDER BY. SELECT *
            ' returns same-named columns such as FreshType once per table.
            sSql = "select * from  dbo.SurveryGroup    " & _
                   "join    LocateSurveryItem on  LocateSurveryItem.LocateSurveryItem = SurveryGroup.LocateSurveryItem " & _
                   " and (LocateSurveryItem.FreshType <> 2 or LocateSurveryItem.FreshType is null)" & _
                        " and (SurveryGroup.FreshType <> 2 or SurveryGroup.FreshType is null) " & _
                   " left join dbo.AlertSetting a on(a.AlertSettingID = SurveryGroup.AlertSettingID   and (a.FreshType <> 2 or a.FreshType is null)   and (SurveryGroup.FreshType <> 2 or SurveryGroup.FreshType is null)) " & wherestrsql
            ds = SqlHelper.ExecuteDataset(connectionString, CommandType.Text, sSql)
            Return ds.Tables(0)
        End Function

        Public Function deleteGroupAndAlert(AlertSettingID As String) As Integer Implements ISurveryGroup.deleteGroupAndAlert
            Dim sSql As String
            Dim paras As SqlParameter()

            ' This is a soft delete: the alert row and every group pointing to it get FreshType 2
            ' instead of being removed, so the filters in the read methods hide them.
            sSql = "update AlertSetting set FreshType=2,FreshTime = @FreshTime where AlertSettingID =@AlertSettingID"
            ' The ID is trimmed and wrapped in braces, so pass bare GUID text; a value already in
            ' braces would become "{{...}}", and Nothing throws at Trim.
            paras = New SqlParameter() {New SqlParameter("@AlertSettingID", "{" + AlertSettingID.Trim + "}"), New SqlParameter("@FreshTime", GetTicks())}
            SqlHelper.ExecuteNonQuery(connectionString, CommandType.Text, sSql, paras)
            ' The two updates run as separate commands, and each calls GetTicks, so the groups'
            ' FreshTime is larger than the alert's. Only this second update's result is returned.
            sSql = "update SurveryGroup set FreshType=2,FreshTime = @FreshTime where AlertSettingID =@AlertSettingID"
            paras = New SqlParameter() {New SqlParameter("@AlertSettingID", "{" + AlertSettingID.Trim + "}"), New SqlParameter("@FreshTime", GetTicks())}
            Return SqlHelper.ExecuteNonQuery(connectionString, CommandType.Text, sSql, paras)
        End Function

        Public Function InsertGroupAndAlert(SurveryGroupName As String, LocateSurveryItem As String, SurveryGroupInitialDepth As Double, SurveryGroupInterval As Double, AlertSettingName As String, UpperLimitAlertValue As Double, LowerLimitAlertValue As Double, UpperLimitPreAlertValue As Double, LowerLimitPreAlertValue As Double) As Integer Implements ISurveryGroup.InsertGroupAndAlert
            Dim sSql As String

            ' One batch creates both rows. @guid holds a fresh newid(), so the new group's
            ' AlertSettingID points at the alert inserted just before it, while the group gets its
            ' own newid(). Both rows start with FreshType 0 and share one FreshTime value.
            sSql = "declare @guid varchar(50);" & _
                   "select @guid = newid(); " & _
                   "insert into AlertSetting(AlertSettingID,AlertSettingName,UpperLimitAlertValue,LowerLimitAlertValue,UpperLimitPreAlertValue,LowerLimitPreAlertValue,FreshType,FreshTime) " & _
                   "values(@guid,@AlertSettingName,@UpperLimitAlertValue,@LowerLimitAlertValue,@UpperLimitPreAlertValue,@LowerLimitPreAlertValue,0,@FreshTime) " & _
                   " Insert Into SurveryGroup (SurveryGroup,SurveryGroupName,LocateSurveryItem,SurveryGroupInitialDepth,SurveryGroupInterval,AlertSettingID,FreshType,FreshTime) " & _
                   "Values( newID(),@SurveryGroupName,@LocateSurveryItem,@SurveryGroupInitialDepth,@SurveryGroupInterval,@guid,0,@FreshTime) "
            ' Null name strings become empty strings. LocateSurveryItem is trimmed before any
            ' check, so Nothing there throws. A blank value is replaced by the braced Guid.Empty
            ' text, and any other value is passed trimmed, without braces.
            Dim paras As SqlParameter() = New SqlParameter() {
                New SqlParameter("@SurveryGroupName", If(SurveryGroupName, "")),
                New SqlParameter("@LocateSurveryItem", IIf(LocateSurveryItem.Trim = "", "{" + Guid.Empty.ToString.Trim + "}", LocateSurveryItem.Trim)),
                New SqlParameter("@SurveryGroupInitialDepth", SurveryGroupInitialDepth),
                New SqlParameter("@SurveryGroupInterval", SurveryGroupInterval),
                New SqlParameter("@AlertSettingName", If(AlertSettingName, "")),
                New SqlParameter("@UpperLimitAlertValue", UpperLimitAlertValue),
                New SqlParameter("@LowerLimitAlertValue", LowerLimitAlertValue),
                New SqlParameter("@UpperLimitPreAlertValue", UpperLimitPreAlertValue),
                New SqlParameter("@LowerLimitPreAlertValue", LowerLimitPreAlertValue),
                New SqlParameter("@FreshTime", GetTicks())
            }
            Return SqlHelper.ExecuteNonQuery(connectionString, CommandType.Text, sSql, paras)
        End Function

        Public Function updateGroupAndAlert(SurveryGroupName As String, LocateSurveryItem As String, SurveryGroupInitialDepth As Double, SurveryGroupInterval As Double, AlertSettingName As String, UpperLimitAlertValue As Double, LowerLimitAlertValue As Double, UpperLimitPreAlertValue As Double, LowerLimitPreAlertValue As Double, AlertSettingID As String) As Integer Implements ISurveryGroup.updateGroupAndAlert
            Dim sSql As String
            Dim paras As SqlParameter()

            ' The alert row is updated first, and FreshType 1 marks it changed. The row is matched
            ' on AlertSettingID exactly as passed, without the trimming or braces that
            ' deleteGroupAndAlert adds.
            sSql = " update  AlertSetting set AlertSettingName=@AlertSettingName,UpperLimitAlertValue=@UpperLimitAlertValue,LowerLimitAlertValue=@LowerLimitAlertValue,UpperLimitPreAlertValue=@UpperLimitPreAlertValue,LowerLimitPreAlertValue=@LowerLimitPreAlertValue,FreshType = 1,FreshTime = @FreshTime where AlertSettingID =@AlertSettingID"
            paras = New SqlParameter() {
                New SqlParameter("@AlertSettingName", If(AlertSettingName, "")),
                New SqlParameter("@UpperLimitAlertValue", UpperLimitAlertValue),
                New SqlParameter("@LowerLimitAlertValue", LowerLimitAlertValue),
                New SqlParameter("@UpperLimitPreAlertValue", UpperLimitPreAlertValue),
                New SqlParameter("@LowerLimitPreAlertValue", LowerLimitPreAlertValue),
                New SqlParameter("@AlertSettingID", If(AlertSettingID, "")),
                New SqlParameter("@FreshTime", GetTicks)
            }
            SqlHelper.ExecuteNonQuery(connectionString, CommandType.Text, sSql, paras)
            ' Groups are selected by AlertSettingID, so every group sharing this alert setting
            ' gets the same name, item, depth and interval.
            sSql = " update SurveryGroup set SurveryGroupName=@SurveryGroupName,LocateSurveryItem=@LocateSurveryItem,SurveryGroupInitialDepth=@SurveryGroupInitialDepth, SurveryGroupInterval=@SurveryGroupInterval,FreshType = 1,FreshTime = @FreshTime where AlertSettingID =@AlertSettingID"
            ' Here a non-blank LocateSurveryItem is wrapped in braces, unlike in
            ' InsertGroupAndAlert. A null value again throws at Trim.
            paras = New SqlParameter() {
                New SqlParameter("@SurveryGroupName", If(SurveryGroupName, "")),
                New SqlParameter("@LocateSurveryItem", IIf(LocateSurveryItem.Trim = "", "{" + Guid.Empty.ToString.Trim + "}", "{" + LocateSurveryItem.Trim + "}")),
                New SqlParameter("@SurveryGroupInitialDepth", SurveryGroupInitialDepth),
                New SqlParameter("@SurveryGroupInterval", SurveryGroupInterval),
                New SqlParameter("@AlertSettingID", If(AlertSettingID, "")),
                New SqlParameter("@FreshTime", GetTicks)
            }
            ' Only the group update's count is returned; the alert update's result is discarded.
            Return SqlHelper.ExecuteNonQuery(connectionString, CommandType.Text, sSql, paras)
        End Function
        Dim flagTicks As Long = 0
        ''' <summary>
        ''' Holds the last value handed out by GetTicks. It is kept per instance, so separate
        ''' SurveryGroup objects keep separate sequences.
        ''' </summary>
        Dim ticks As Long = 0
        ''' <summary>
        ''' Builds a 15-digit number from local time (two-digit year through milliseconds), which
        ''' fits in a Long. It returns that number only if it exceeds the last value returned,
        ''' otherwise it returns the last value plus one. Example: two calls in one millisecond with
        ''' the clock reading N return N and then N+1. A third call reading N+1 is not greater than
        ''' ticks, so it returns N+2. Values from one instance therefore strictly increase, even
        ''' when the clock repeats or moves back.
        ''' </summary>
        Public Function GetTicks() As Long
            Dim strTicks As String = Now.ToString("yyMMddHHmmssfff")
            Dim nowTicks As Long = CType(strTicks, Long)
            If nowTicks <= ticks Then
                ticks = ticks + 1
                Return ticks
            Else
                flagTicks = nowTicks
                ticks = nowTicks
                Return nowTicks
            End If
        End Function
#Region "构造函数"

        ''' <summary>
        ''' 默认的构造函数
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New(cnnString As String)
            ' Passes the connection string to SQLBase, which exposes it as the connectionString
            ' that every query here uses.
            MyBase.New(cnnString)
        End Sub

        ''' <summary>
        ''' 默认的构造函数
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            ' Uses SQLBase's parameterless constructor, which decides where connectionString comes
            ' from.
            MyBase.New()
        End Sub

#End Region

    End Class


End Namespace
