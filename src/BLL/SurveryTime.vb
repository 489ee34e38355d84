' Serves survey time records, as filtered lists or as single records. Each method chooses its path
' from the LocalLogin value. When it is "1" or "2", StationWo is pointed at a type named
' "StationDAL.BLL." plus this class's name, the call is forwarded by method name and arguments,
' and the returned Object is converted to the declared result. Otherwise the query runs through
' the inherited myDal object or through base-class helpers. A lazily created cache holds a
' reference back to this instance and is cleared along with the base cache.
Imports System.Data.SqlClient
Namespace BLL
Public Class SurveryTime
    Inherits BLLBase(Of Model.SurveryTimeInfo, DAL.SurveryTime)

    ''' <summary>
    ''' Returns at most count records whose SurveryTime lies between startTime and endTime, newest
    ''' first. SQL BETWEEN includes both ends, so a record stamped exactly at endTime is kept. The
    ''' parameter array is built before the branch but is read only on the local path; the forwarded
    ''' call sends the raw values instead.
    ''' </summary>
    Public Function GetTimeList(ByVal count As Integer, ByVal startTime As Date, ByVal endTime As Date) As List(Of Model.SurveryTimeInfo)
        Dim parms As SqlParameter() = {New SqlParameter("@StartTime", startTime), New SqlParameter("@EndTime", endTime)}
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." + Me.GetType.Name))
            ' The type set on the previous line decides which class callMethod resolves the method
            ' name on, so setType must run first. The same two-step pattern repeats in every
            ' forwarded method below.
            Dim obj As Object = StationWo.callMethod("GetTimeList", count, startTime, endTime)
            ' This is an implicit conversion from Object. If the forwarded call returns anything
            ' other than this list type, the assignment throws InvalidCastException.
            Dim returnValue As List(Of Model.SurveryTimeInfo) = obj
            Return returnValue
        Else
            ' Condition, parameters, row limit and sort order reach the DAL as separate pieces.
            ' Sorting descending means the row limit keeps the latest times, not the earliest.
            Return myDal.GetObjectByCondition("[SurveryTime] Between @StartTime And @EndTime", parms, count, "SurveryTime Desc")
        End If
    End Function
    '取得有数据的结束时间列表
    Public Function GetHasDataSurveryTimeList() As List(Of Model.SurveryTimeInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." + Me.GetType.Name))
            Dim obj As Object = StationWo.callMethod("GetHasDataSurveryTimeList", Nothing)
            Dim returnValue As List(Of Model.SurveryTimeInfo) = obj
            Return returnValue
        Else
            Return myDal.GetHasDataSurveryTimeList()
        End If
    End Function

    ''' <summary>
    ''' The group, survey item, locate and point lookups below each come as a pair of differently
    ''' named methods. Each method of a pair forwards to its own remote method name and calls its
    ''' own DAL method, so any difference in results comes from those calls, not from this class.
    ''' </summary>
    Public Function GetGroupHasDataSurveryTimeList(ByVal groupID As Guid) As List(Of Model.SurveryTimeInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." + Me.GetType.Name))
            Dim obj As Object = StationWo.callMethod("GetGroupHasDataSurveryTimeList", groupID)
            Dim returnValue As List(Of Model.SurveryTimeInfo) = obj
            Return returnValue
        Else
            Return myDal.GetGroupHasDataSurveryTimeList(groupID)
        End If
    End Function
    Public Function GetHasDataSurveryTimeListByGroup(ByVal groupID As Guid) As List(Of Model.SurveryTimeInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." + Me.GetType.Name))
            Dim obj As Object = StationWo.callMethod("GetHasDataSurveryTimeListByGroup", groupID)
            Dim returnValue As List(Of Model.SurveryTimeInfo) = obj
            Return returnValue
        Else
            Return myDal.GetHasDataSurveryTimeListByGroup(groupID)
        End If
    End Function
    Public Function GetSurveryItemHasDataSurveryTimeList(ByVal itemID As Guid) As List(Of Model.SurveryTimeInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." + Me.GetType.Name))
            Dim obj As Object = StationWo.callMethod("GetSurveryItemHasDataSurveryTimeList", itemID)
            Dim returnValue As List(Of Model.SurveryTimeInfo) = obj
            Return returnValue
        Else
            Return myDal.GetSurveryItemHasDataSurveryTimeList(itemID)
        End If
    End Function
    Public Function GetHasDataSurveryTimeListBySurveryItem(ByVal itemID As Guid) As List(Of Model.SurveryTimeInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." + Me.GetType.Name))
            Dim obj As Object = StationWo.callMethod("GetHasDataSurveryTimeListBySurveryItem", itemID)
            Dim returnValue As List(Of Model.SurveryTimeInfo) = obj
            Return returnValue
        Else
            Return myDal.GetHasDataSurveryTimeListBySurveryItem(itemID)
        End If
    End Function
    Public Function GetSurveryLocateHasDataSurveryTimeList(ByVal locateID As Guid) As List(Of Model.SurveryTimeInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." + Me.GetType.Name))
            Dim obj As Object = StationWo.callMethod("GetSurveryLocateHasDataSurveryTimeList", locateID)
            Dim returnValue As List(Of Model.SurveryTimeInfo) = obj
            Return returnValue
        Else
            Return myDal.GetSurveryLocateHasDataSurveryTimeList(locateID)
        End If
    End Function
    Public Function GetHasDataSurveryTimeListBySurveryLocate(ByVal locateID As Guid) As List(Of Model.SurveryTimeInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." + Me.GetType.Name))
            Dim obj As Object = StationWo.callMethod("GetHasDataSurveryTimeListBySurveryLocate", locateID)
            Dim returnValue As List(Of Model.SurveryTimeInfo) = obj
            Return returnValue
        Else
            Return myDal.GetHasDataSurveryTimeListBySurveryLocate(locateID)
        End If
    End Function
    Public Function GetPointHasDataSurveryTimeList(ByVal pointID As Guid) As List(Of Model.SurveryTimeInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." + Me.GetType.Name))
            Dim obj As Object = StationWo.callMethod("GetPointHasDataSurveryTimeList", pointID)
            Dim returnValue As List(Of Model.SurveryTimeInfo) = obj
            Return returnValue
        Else
            Return myDal.GetPointHasDataSurveryTimeList(pointID)
        End If
    End Function
    Public Function GetHasDataSurveryTimeListByPoint(ByVal pointID As Guid) As List(Of Model.SurveryTimeInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." + Me.GetType.Name))
            Dim obj As Object = StationWo.callMethod("GetHasDataSurveryTimeListByPoint", pointID)
            Dim returnValue As List(Of Model.SurveryTimeInfo) = obj
            Return returnValue
        Else
            Return myDal.GetHasDataSurveryTimeListByPoint(pointID)
        End If
    End Function
    ''' <summary>
    ''' count defaults to -1 and is passed through unchanged on both paths; this class gives it no
    ''' meaning of its own.
    ''' </summary>
    Public Function GetLogTimes(Optional ByVal count As Integer = -1) As List(Of Model.SurveryTimeInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." + Me.GetType.Name))
            Dim obj As Object = StationWo.callMethod("GetLogTimes", count)
            Dim returnValue As List(Of Model.SurveryTimeInfo) = obj
            Return returnValue
        Else
            Return myDal.GetLogTimes(count)
        End If
    End Function
    ''' <summary>
    ''' locateName and count are forwarded in the same order the local DAL call takes them.
    ''' </summary>
    Public Function GetBasicLogTimes(ByVal locateName As String, Optional ByVal count As Integer = -1) As List(Of Model.SurveryTimeInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." + Me.GetType.Name))
            Dim obj As Object = StationWo.callMethod("GetBasicLogTimes", locateName, count)
            Dim returnValue As List(Of Model.SurveryTimeInfo) = obj
            Return returnValue
        Else
            Return myDal.GetBasicLogTimes(locateName, count)
        End If
    End Function
    '获取当前的系统时间
    Public Function getNow() As Date
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." + Me.GetType.Name))
            ' Converting getdate() to a 10-character style-121 string keeps only the
            ' year-month-day part. Converting it back gives the server's current date at midnight,
            ' so the time of day is dropped.
            Dim sqlStr As String = "select Newdate=convert(datetime,convert(varchar(10),getdate(),121))"
            ' Unlike the other forwarded methods, this one sends raw SQL against the station's
            ' site database instead of naming a method, and expects a DataSet back.
            Dim obj As Object = StationWo.ExeSpecialFunc_zip(2, stationWo.siteDatabase, New String() {sqlStr}, New SqlParameter() {}, Nothing)
            Dim oDs As DataSet = obj
            ' Only the first cell of the first row is read, so the Newdate alias plays no part in
            ' the lookup.
            If oDs.Tables(0).Rows.Count > 0 Then
                Dim newDate As Date = oDs.Tables(0).Rows(0).Item(0)
                Return newDate
            Else

            End If
        Else
            Return myDal.getNow()
        End If
    End Function


#Region " Cache "

    ''' <summary>
    ''' The base cache is cleared first. The local cache is cleared only if it has already been
    ''' created, so clearing never instantiates it.
    ''' </summary>
    Public Overrides Sub ClearCache()

        MyBase.ClearCache()

        If _Cache IsNot Nothing Then
            _Cache.Clear()
        End If

    End Sub

    Private _Cache As Cache.SurveryTimeCache
    ''' <summary>
    ''' The cache is created on first read and given a back-reference to this instance. The setter
    ''' can replace it, including with Nothing, in which case the next read builds a fresh one.
    ''' </summary>
    Public Property Cache() As Cache.SurveryTimeCache
        Get
            If _Cache Is Nothing Then
                _Cache = New Cache.SurveryTimeCache
                _Cache.MyBLL = Me
            End If
            Return _Cache
        End Get
        Set(ByVal value As Cache.SurveryTimeCache)
            _Cache = value
        End Set
    End Property
#End Region

#Region " Constructor "
    Public Sub New()
        ' The parameterless form leaves the connection to the DAL's own default; the second form
        ' binds the DAL to the given connection string.
        MyBase.New(New DAL.SurveryTime)
    End Sub
    Public Sub New(ByVal cnnString As String)
        MyBase.New(New DAL.SurveryTime(cnnString))
    End Sub
#End Region
    ''' <summary>
    ''' All three overloads send the same remote method name, so the remote side can tell them apart
    ''' only by the argument's type. Locally, each goes to the inherited GetObjectByID overload for
    ''' its key type.
    ''' </summary>
    Public Function GetSurveryTime(ByVal id As Integer) As Model.SurveryTimeInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." + Me.GetType.Name))
            Dim obj As Object = StationWo.callMethod("GetSurveryTime", id)
            Dim returnValue As Model.SurveryTimeInfo = obj
            Return returnValue
        Else
            Return GetObjectByID(id)
        End If
    End Function

    Public Function GetSurveryTime(ByVal uniqueId As String) As Model.SurveryTimeInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." + Me.GetType.Name))
            Dim obj As Object = StationWo.callMethod("GetSurveryTime", uniqueId)
            Dim returnValue As Model.SurveryTimeInfo = obj
            Return returnValue
        Else
            Return GetObjectByID(uniqueId)
        End If
    End Function

    Public Function GetSurveryTime(ByVal uniqueId As Guid) As Model.SurveryTimeInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." + Me.GetType.Name))
            Dim obj As Object = StationWo.callMethod("GetSurveryTime", uniqueId)
            Dim returnValue As Model.SurveryTimeInfo = obj
            Return returnValue
        Else
            Return GetObjectByID(uniqueId)
        End If
    End Function

    ''' <summary>
    ''' On the local path this returns every record, ordered by SurveryTime, newest first.
    ''' </summary>
    Public Function GetAllSurveryTime() As List(Of Model.SurveryTimeInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." + Me.GetType.Name))
            Dim obj As Object = StationWo.callMethod("GetAllSurveryTime", Nothing)
            Dim returnValue As List(Of Model.SurveryTimeInfo) = obj
            Return returnValue
        Else
            Return myDal.GetALLTimeOrder("SurveryTime Desc")
        End If
    End Function

    ''' <summary>
    ''' Locally this returns the same list as GetHasDataSurveryTimeList, but the forwarded call uses
    ''' its own remote method name. Its result is returned straight from callMethod with an implicit
    ''' conversion.
    ''' </summary>
    Public Function GetSurveryTimeByData() As List(Of Model.SurveryTimeInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." + Me.GetType.Name))
            Return StationWo.callMethod("GetSurveryTimeByData", Nothing)
        Else
            Return myDal.GetHasDataSurveryTimeList()
        End If
    End Function

End Class
End Namespace
