Imports System.Text.RegularExpressions

Imports StationDAL.Model
Imports StationDAL.IDAL

Imports SoilNET.Framework
Imports SoilNET.Framework.SQLServerDAL


Namespace DAL


    '// Model
    '// Model:SurveryTime,所有成员,类SurveryTimeInfo.vb

    '/// <summary>
    '/// StationDAL.SurveryTime数据访问层。
    '/// </summary>

    Public Class SurveryTime
        Inherits SQLBase(Of SurveryTimeInfo)
        Implements ISurveryTime

#Region " 基本操作"

        ''' <summary>
        ''' Reads survey-time rows from SQL Server. The lists cover times that have survey data,
        ''' optionally narrowed to a group, item, locate or point, and times tied to survey logs.
        ''' Each method builds a SQL string, runs it through Helper.SqlHelper with the inherited
        ''' connectionString, and maps the first result table in one of two ways: through the
        ''' inherited ConvertTableToObject, or by hand into SurveryTimeInfo objects holding only the
        ''' time, or the time and ID. Most queries join a de-duplicated set of time IDs from
        ''' viw_SurveryData with SurveyLog and drop rows whose freshtype is 2 or NULL. Every list
        ''' method apart from GetALLTimeOrder sorts newest time first. The methods share no state
        ''' beyond the connection string, so they can be called in any order.
        ''' </summary>
        Public Overloads Function GetALLTimeOrder(ByVal order As String) As System.Collections.Generic.List(Of SurveryTimeInfo)
            ' A Nothing order skips the custom query entirely and falls back to the inherited
            ' GetAllObjects, with whatever ordering that method gives.
            If order Is Nothing Then
                Return MyBase.GetAllObjects()
            End If

            ' The pattern admits only word characters, whitespace, commas, dots and square
            ' brackets. A clause like "[SurveryTime] DESC, SurveryTimeID" passes, while one
            ' containing a quote, dash, semicolon or parenthesis throws before any SQL is built.
            If Not Regex.IsMatch(order, "^[\w\s,\.\[\]]*$") Then
                Throw New ArgumentException("Invalid order clause.", "order")
            End If

            Dim sql As String = "Select * From [SurveryTime]  Order By {0}"
            ' The checked clause is pasted into the text rather than passed as a parameter,
            ' because ORDER BY column lists cannot be parameterised; the pattern check above is
            ' what limits what reaches this line.
            sql = String.Format(sql, order)
            Dim ds As DataSet = Helper.SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql)
            Return ConvertTableToObject(ds.Tables(0))
        End Function

#End Region

#Region "-----勘测时间 的相关操作-----"
        ''' <summary>
        ''' 获取有勘察资料的勘察时间列表
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overloads Function GetHasDataSurveryTimeList() As System.Collections.Generic.List(Of SurveryTimeInfo) Implements ISurveryTime.GetHasDataSurveryTimeList
            ' Derived table b holds each SurveryTimeID that has rows in viw_SurveryData, once each
            ' thanks to GROUP BY. Joining it with SurveyLog keeps only times whose log freshtype
            ' is not 2, and because both comparisons are false for NULL, a NULL freshtype is
            ' dropped too. The comma joins yield one output row per qualifying SurveyLog row of a
            ' time.
            Dim sql As String = "SELECT a.* FROM dbo.SurveryTime AS a,"
            sql = sql & " (SELECT SurveryTimeID  FROM viw_SurveryData  GROUP BY SurveryTimeID ) AS b ,dbo.SurveyLog AS c"
            sql = sql & " WHERE(a.SurveryTimeID = b.SurveryTimeID) AND (a.SurveryTimeID = c.SurveryTimeID) AND (c.freshtype< 2 OR c.freshtype> 2)"
            sql = sql & " ORDER BY a.SurveryTime DESC"
            Dim ds As DataSet = Helper.SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql)
            Return ConvertTableToObject(ds.Tables(0))
        End Function

        ''' <summary>
        ''' 获取有勘察小组勘察资料的勘察时间列表
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overloads Function GetGroupHasDataSurveryTimeList(ByVal groupID As Guid) As System.Collections.Generic.List(Of SurveryTimeInfo) Implements ISurveryTime.GetGroupHasDataSurveryTimeList
            ' Same shape as GetHasDataSurveryTimeList, but b is limited to the given group's data,
            ' and the time row's own freshtype is filtered as well as the log's.
            Dim sql As String = "SELECT a.* FROM dbo.SurveryTime AS a,"
            sql = sql & " (SELECT SurveryTimeID  FROM viw_SurveryData WHERE SurveryGroup=@SurveryGroup GROUP BY SurveryTimeID ) AS b,dbo.SurveyLog AS c"
            sql = sql & " WHERE(a.SurveryTimeID = b.SurveryTimeID) AND (a.SurveryTimeID = c.SurveryTimeID) AND (a.freshtype< 2 OR a.freshtype> 2) AND (c.freshtype< 2 OR c.freshtype> 2)"
            sql = sql & " ORDER BY a.SurveryTime DESC"

            ' The group GUID goes in as a parameter, so the SQL text stays the same for every ID.
            Dim parameters As SqlClient.SqlParameter() = {New SqlClient.SqlParameter("@SurveryGroup", groupID)}

            Dim ds As DataSet = Helper.SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql, parameters)
            Return ConvertTableToObject(ds.Tables(0))
        End Function

        ''' <summary>
        ''' 获取勘察小组有勘察资料 的勘察时间列表，只含时间属性
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overloads Function GetHasDataSurveryTimeListByGroup(ByVal groupID As Guid) As System.Collections.Generic.List(Of SurveryTimeInfo) Implements ISurveryTime.GetHasDataSurveryTimeListByGroup
            ' Only the time column is selected. The freshtype filter applies to the view rows and
            ' the log but not to the SurveryTime row itself, unlike
            ' GetGroupHasDataSurveryTimeList.
            Dim sql As String = "SELECT a.SurveryTime FROM dbo.SurveryTime AS a,"
            sql = sql & " (SELECT SurveryTimeID  FROM viw_SurveryData WHERE SurveryGroup=@SurveryGroup AND (freshtype< 2 OR freshtype> 2) GROUP BY SurveryTimeID ) AS b,dbo.SurveyLog AS c"
            sql = sql & " WHERE(a.SurveryTimeID = b.SurveryTimeID) AND (a.SurveryTimeID = c.SurveryTimeID) AND (c.freshtype< 2 OR c.freshtype> 2)"
            sql = sql & " ORDER BY a.SurveryTime DESC"
            Dim parameters As SqlClient.SqlParameter() = {New SqlClient.SqlParameter("@SurveryGroup", groupID)}

            Dim ds As DataSet = Helper.SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql, parameters)

            Dim list As New List(Of SurveryTimeInfo)
            ' Rows are mapped by hand because the query returns a single column: row(0) is the
            ' SurveryTime value, and every other property of the new object keeps its constructed
            ' default.
            For Each row As DataRow In ds.Tables(0).Rows
                Dim m As New SurveryTimeInfo
                m.SurveryTime = row(0)
                list.Add(m)
            Next

            Return list
        End Function

        ''' <summary>
        ''' 获取有勘察资料的勘察时间列表
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overloads Function GetSurveryItemHasDataSurveryTimeList(ByVal itemID As Guid) As System.Collections.Generic.List(Of SurveryTimeInfo) Implements ISurveryTime.GetSurveryItemHasDataSurveryTimeList
            ' Narrows the view to one survey item through LocateSurveryItem, and filters freshtype
            ' on the view rows and the log but not on the SurveryTime row.
            Dim sql As String = "SELECT a.* FROM dbo.SurveryTime AS a,"
            sql = sql & " (SELECT SurveryTimeID  FROM viw_SurveryData WHERE LocateSurveryItem=@LocateSurveryItem AND (freshtype< 2 OR freshtype> 2) GROUP BY SurveryTimeID ) AS b,dbo.SurveyLog AS c"
            sql = sql & " WHERE(a.SurveryTimeID = b.SurveryTimeID) AND (a.SurveryTimeID = c.SurveryTimeID) AND (c.freshtype< 2 OR c.freshtype> 2)"
            sql = sql & " ORDER BY a.SurveryTime DESC"

            Dim parameters As SqlClient.SqlParameter() = {New SqlClient.SqlParameter("@LocateSurveryItem", itemID)}

            Dim ds As DataSet = Helper.SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql, parameters)
            Return ConvertTableToObject(ds.Tables(0))
        End Function

        ''' <summary>
        ''' 获取有勘察资料BySurveryItem的勘察时间列表，只含时间和ID属性
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overloads Function GetHasDataSurveryTimeListBySurveryItem(ByVal itemID As Guid) As System.Collections.Generic.List(Of SurveryTimeInfo) Implements ISurveryTime.GetHasDataSurveryTimeListBySurveryItem
            ' Selects time then ID, and the loop below reads them by position, so reordering this
            ' SELECT list would swap the values it maps. This variant filters freshtype on the
            ' view rows, the time row and the log.
            Dim sql As String = "SELECT a.SurveryTime ,a.SurveryTimeID FROM dbo.SurveryTime AS a,"
            sql = sql & " (SELECT SurveryTimeID  FROM viw_SurveryData WHERE LocateSurveryItem=@LocateSurveryItem AND (freshtype< 2 OR freshtype> 2) GROUP BY SurveryTimeID ) AS b,dbo.SurveyLog AS c"
            sql = sql & " WHERE(a.SurveryTimeID = b.SurveryTimeID) AND (a.SurveryTimeID = c.SurveryTimeID) AND (a.freshtype< 2 OR a.freshtype> 2) AND (c.freshtype< 2 OR c.freshtype> 2)"
            sql = sql & " ORDER BY a.SurveryTime DESC"
            Dim parameters As SqlClient.SqlParameter() = {New SqlClient.SqlParameter("@LocateSurveryItem", itemID)}

            Dim ds As DataSet = Helper.SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql, parameters)

            Dim list As New List(Of SurveryTimeInfo)
            For Each row As DataRow In ds.Tables(0).Rows
                Dim m As New SurveryTimeInfo
                m.SurveryTime = row(0)
                ' The ID is read through its string form and parsed with New Guid, which throws
                ' FormatException when the text is not in a GUID format.
                Dim tempID As String = row(1).ToString
                m.SurveryTimeID = New Guid(tempID)
                list.Add(m)
            Next

            Return list
        End Function

        ''' <summary>
        ''' 获取有勘察资料的勘察时间列表
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overloads Function GetSurveryLocateHasDataSurveryTimeList(ByVal locateID As Guid) As System.Collections.Generic.List(Of SurveryTimeInfo) Implements ISurveryTime.GetSurveryLocateHasDataSurveryTimeList
            ' Locate-based variant: only the log's freshtype is filtered; neither the view rows
            ' nor the time row are.
            Dim sql As String = "SELECT a.* FROM dbo.SurveryTime AS a,"
            sql = sql & " (SELECT SurveryTimeID  FROM viw_SurveryData WHERE SurveryLocateID=@SurveryLocateID GROUP BY SurveryTimeID ) AS b,dbo.SurveyLog AS c"
            sql = sql & " WHERE(a.SurveryTimeID = b.SurveryTimeID) AND (a.SurveryTimeID = c.SurveryTimeID) AND (c.freshtype< 2 OR c.freshtype> 2) "
            sql = sql & " ORDER BY a.SurveryTime DESC"

            Dim parameters As SqlClient.SqlParameter() = {New SqlClient.SqlParameter("@SurveryLocateID", locateID)}

            Dim ds As DataSet = Helper.SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql, parameters)
            Return ConvertTableToObject(ds.Tables(0))
        End Function

        ''' <summary>
        ''' 获取有勘察资料ByLocate的勘察时间列表，只含时间属性
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overloads Function GetHasDataSurveryTimeListBySurveryLocate(ByVal locateID As Guid) As System.Collections.Generic.List(Of SurveryTimeInfo) Implements ISurveryTime.GetHasDataSurveryTimeListBySurveryLocate
            ' Time-only locate variant, filtered on view, time-row and log freshtype; the loop
            ' below fills only SurveryTime, from column 0.
            Dim sql As String = "SELECT a.SurveryTime FROM dbo.SurveryTime AS a,"
            sql = sql & " (SELECT SurveryTimeID  FROM viw_SurveryData WHERE SurveryLocateID=@SurveryLocateID AND (freshtype< 2 OR freshtype> 2) GROUP BY SurveryTimeID ) AS b,dbo.SurveyLog AS c"
            sql = sql & " WHERE(a.SurveryTimeID = b.SurveryTimeID) AND (a.SurveryTimeID = c.SurveryTimeID) AND (a.freshtype< 2 OR a.freshtype> 2) AND (c.freshtype< 2 OR c.freshtype> 2)"
            sql = sql & " ORDER BY a.SurveryTime DESC"
            Dim parameters As SqlClient.SqlParameter() = {New SqlClient.SqlParameter("@SurveryLocateID", locateID)}

            Dim ds As DataSet = Helper.SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql, parameters)

            Dim list As New List(Of SurveryTimeInfo)
            For Each row As DataRow In ds.Tables(0).Rows
                Dim m As New SurveryTimeInfo
                m.SurveryTime = row(0)
                list.Add(m)
            Next

            Return list
        End Function

        ''' <summary>
        ''' 获取有勘察资料的勘察时间列表
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overloads Function GetPointHasDataSurveryTimeList(ByVal pointID As Guid) As System.Collections.Generic.List(Of SurveryTimeInfo) Implements ISurveryTime.GetPointHasDataSurveryTimeList
            ' Point variant written with <> 2, which keeps and drops the same rows as the "< 2 OR
            ' > 2" form used elsewhere, NULL included. Only the log's freshtype is filtered here.
            Dim sql As String = "Select a.* From dbo.SurveryTime As a,"
            sql = sql & " (Select SurveryTimeID  From viw_SurveryData Where SurveryPointID=@SurveryPointID Group by SurveryTimeID ) As b,dbo.SurveyLog as c"
            sql = sql & " Where(a.SurveryTimeID = b.SurveryTimeID) and a.SurveryTimeID = c.SurveryTimeID and c.freshtype<> 2"
            sql = sql & " Order by a.SurveryTime Desc"

            Dim parameters As SqlClient.SqlParameter() = {New SqlClient.SqlParameter("@SurveryPointID", pointID)}

            Dim ds As DataSet = Helper.SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql, parameters)
            Return ConvertTableToObject(ds.Tables(0))
        End Function

        ''' <summary>
        ''' 获取有勘察资料ByPoint的勘察时间列表，只含时间属性
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overloads Function GetHasDataSurveryTimeListByPoint(ByVal pointID As Guid) As System.Collections.Generic.List(Of SurveryTimeInfo) Implements ISurveryTime.GetHasDataSurveryTimeListByPoint
            ' Time-only point variant. It filters the time row and the log but, unlike the item
            ' and locate time-only variants, not the view rows.
            Dim sql As String = "Select a.SurveryTime From dbo.SurveryTime As a,"
            sql = sql & " (Select SurveryTimeID  From viw_SurveryData Where SurveryPointID=@SurveryPointID Group by SurveryTimeID ) As b,dbo.SurveyLog as c"
            sql = sql & " Where(a.SurveryTimeID = b.SurveryTimeID) and a.SurveryTimeID = c.SurveryTimeID and a.freshtype<> 2 and c.freshtype<> 2"
            sql = sql & " Order by a.SurveryTime Desc"

            Dim parameters As SqlClient.SqlParameter() = {New SqlClient.SqlParameter("@SurveryPointID", pointID)}

            Dim ds As DataSet = Helper.SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql, parameters)
            Dim list As New List(Of SurveryTimeInfo)
            For Each row As DataRow In ds.Tables(0).Rows
                Dim m As New SurveryTimeInfo
                m.SurveryTime = row(0)
                list.Add(m)
            Next

            Return list
        End Function

        ''' <summary>
        ''' 获取所有勘察时间
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetLogTimes(Optional ByVal count As Integer = -1) As List(Of SurveryTimeInfo) Implements ISurveryTime.GetLogTimes
            ' Any count above zero caps the result with TOP; zero, negatives and the default -1
            ' all return every matching time.
            If (count > 0) Then
                Dim sql As String = " SELECT TOP {0} a.* FROM dbo.SurveryTime AS a, dbo.SurveyLog AS b "
                sql = sql & " WHERE a.SurveryTimeID = b.SurveryTimeID AND (b.freshtype<2 OR b.freshtype>2)"
                sql = sql & " ORDER BY a.SurveryTime DESC"
                ' count is an Integer, so formatting puts only digits into the text; for example
                ' count = 5 gives "SELECT TOP 5 a.* ...", the five newest rows.
                sql = String.Format(sql, count)

                Dim ds As DataSet = Helper.SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql)
                Return ConvertTableToObject(ds.Tables(0))
            Else

                ' Same join and freshtype rule as the capped query but without TOP; a time still
                ' appears once for each qualifying log row.
                Dim sql As String = " SELECT a.* FROM dbo.SurveryTime AS a, dbo.SurveyLog AS b "
                sql = sql & " WHERE a.SurveryTimeID = b.SurveryTimeID AND (b.freshtype<2 OR b.freshtype>2)"
                sql = sql & " ORDER BY a.SurveryTime DESC"

                Dim ds As DataSet = Helper.SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql)
                Return ConvertTableToObject(ds.Tables(0))
            End If

        End Function

        ''' <summary>
        ''' 获取所有勘察时间
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetBasicLogTimes(ByVal locateName As String, Optional ByVal count As Integer = -1) As List(Of SurveryTimeInfo) Implements ISurveryTime.GetBasicLogTimes
            ' Only the exact empty string takes the branch without a side filter; Nothing is not
            ' equal to "" here, so it goes down the InspectSide-filtered branch.
            If Not "".Equals(locateName) Then
                If count > 0 Then
                    Dim sql As String = " SELECT TOP {0} a.SurveryTime , a.SurveryTimeID FROM dbo.SurveryTime AS a, dbo.SurveyLog AS b "
                    ' Logs whose InspectSide equals locateName and logs with no InspectSide both
                    ' qualify, so side-less logs appear under every name. Only SurveryTime and
                    ' SurveryTimeID are selected.
                    sql = sql & " WHERE a.SurveryTimeID = b.SurveryTimeID AND (b.InspectSide = @locateName or b.InspectSide is null) AND (b.freshtype<2 OR b.freshtype>2)"
                    sql = sql & " ORDER BY a.SurveryTime DESC"
                    sql = String.Format(sql, count)
                    Dim parameters As SqlClient.SqlParameter() = {New SqlClient.SqlParameter("@locateName", locateName)}
                    Dim ds As DataSet = Helper.SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql, parameters)
                    ' This early return means the code after End If runs only when count is zero
                    ' or less.
                    Return ConvertTableToObject(ds.Tables(0))
                End If
                ' Uncapped form of the same side-filtered query, used when count <= 0.
                Dim sqlAll As String = " SELECT a.SurveryTime , a.SurveryTimeID FROM dbo.SurveryTime AS a, dbo.SurveyLog AS b "
                sqlAll = sqlAll & " WHERE a.SurveryTimeID = b.SurveryTimeID AND (b.InspectSide = @locateName or b.InspectSide is null) AND (b.freshtype<2 OR b.freshtype>2)"
                sqlAll = sqlAll & " ORDER BY a.SurveryTime DESC"
                Dim parametersAll As SqlClient.SqlParameter() = {New SqlClient.SqlParameter("@locateName", locateName)}
                Dim dsAll As DataSet = Helper.SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sqlAll, parametersAll)
                Return ConvertTableToObject(dsAll.Tables(0))
            Else
                If count > 0 Then
                    Dim sql As String = " SELECT TOP {0} a.SurveryTime , a.SurveryTimeID FROM dbo.SurveryTime AS a, dbo.SurveyLog AS b "
                    ' Empty name: no InspectSide condition at all, so logs of every side qualify,
                    ' capped at count rows.
                    sql = sql & " WHERE a.SurveryTimeID = b.SurveryTimeID AND (b.freshtype<2 OR b.freshtype>2)"
                    sql = sql & " ORDER BY a.SurveryTime DESC"
                    sql = String.Format(sql, count)
                    Dim ds As DataSet = Helper.SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql)
                    Return ConvertTableToObject(ds.Tables(0))
                End If
                ' Uncapped query with no side filter, used for an empty name with count <= 0.
                Dim sqlAll As String = " SELECT a.SurveryTime , a.SurveryTimeID FROM dbo.SurveryTime AS a, dbo.SurveyLog AS b "
                sqlAll = sqlAll & " WHERE a.SurveryTimeID = b.SurveryTimeID AND (b.freshtype<2 OR b.freshtype>2)"
                sqlAll = sqlAll & " ORDER BY a.SurveryTime DESC"
                Dim dsAll As DataSet = Helper.SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sqlAll)
                Return ConvertTableToObject(dsAll.Tables(0))
            End If

        End Function

        ''' <summary>
        ''' 获取今天日期
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function getNow() As Date Implements ISurveryTime.getNow
            ' Style 121 renders the server's getdate() as "yyyy-mm-dd hh:mi:ss.mmm". varchar(10)
            ' keeps only the date part, and converting back gives that day at midnight. The result
            ' therefore follows the database server's clock, not the local machine's.
            Dim sql As String = " select Newdate=convert(datetime,convert(varchar(10),getdate(),121))"
            Dim obj = Helper.SqlHelper.ExecuteScalar(Me.connectionString, CommandType.Text, sql)
            ' CDate turns the returned scalar into a Date whose time part is zero.
            Return CDate(obj)
        End Function

#End Region

#Region "构造函数"
        ''' <summary>
        ''' connectionString, used by every query here, is inherited from SQLBase; this overload
        ''' hands cnnString to the base constructor.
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
