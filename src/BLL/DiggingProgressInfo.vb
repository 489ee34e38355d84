' Handles digging progress records. It supports plain lookups by id or key, distinct region names
' and record times for a section, grid rows for one time and section, deletions, and a record
' check against a given connection. On each call, a method either sends its name and arguments
' through StationWo when LocalLogin is "1" or "2", or calls the base helpers or the DAL directly.
' The delete and record-check methods convert the returned Object into an Integer or Boolean,
' while the list methods return it without conversion.
Namespace BLL
Public Class DiggingProgressInfo
    Inherits StationDAL.BLL.BLLBase(Of Model.DiggingProgressInfoInfo, DAL.DiggingProgressInfo)

    Public Sub New()
        MyBase.New(New DAL.DiggingProgressInfo())
    End Sub

    Public Sub New(ByVal cnnString As String)
        MyBase.New(New DAL.DiggingProgressInfo(cnnString))
    End Sub
    Public Function GetDiggingProgressInfo(ByVal id As Integer) As Model.DiggingProgressInfoInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            Dim o As Object
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            o = StationWo.callMethod("GetDiggingProgressInfo", New Object() {id})
            Return o
        Else
            Return MyBase.GetObjectByID(id)
        End If
    End Function
    Public Function GetDiggingProgressInfo(ByVal uniqueId As String) As Model.DiggingProgressInfoInfo
       If LocalLogin = "1" Or LocalLogin = "2" Then
            Dim o As Object
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            o = StationWo.callMethod("GetDiggingProgressInfo", New Object() {uniqueId})
            Return o
        Else
            Return MyBase.GetObjectByID(uniqueId)
        End If
    End Function
    Public Function GetDiggingProgressInfo(ByVal uniqueId As Guid) As Model.DiggingProgressInfoInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            Dim o As Object
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            o = StationWo.callMethod("GetDiggingProgressInfo", New Object() {uniqueId})
            Return o
        Else
            Return MyBase.GetObjectByID(uniqueId)
        End If
    End Function
    Public Function GetAllDiggingProgressInfo() As List(Of Model.DiggingProgressInfoInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            Dim o As Object
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            o = StationWo.callMethod("GetAllDiggingProgressInfo", Nothing)
            Return o
        Else
            Return MyBase.GetAllObjects()
        End If
    End Function
    Public Function GetRegionNameList_Distinct(ByVal mSectionName As String) As List(Of String)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            Dim o As Object
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            ' The section name is the only filter passed on both paths, and the distinct lists
            ' come from the DAL method of the same name.
            o = StationWo.callMethod("GetRegionNameList_Distinct", New Object() {mSectionName})
            Return o
        Else
            ' Unlike the id lookups, the section-based methods go to myDal directly rather than
            ' through the BLLBase helpers.
            Return myDal.GetRegionNameList_Distinct(mSectionName)
        End If
    End Function
    Public Function GetRecTimeList_Distinct(ByVal mSectionName As String) As List(Of String)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            Dim o As Object
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            o = StationWo.callMethod("GetRecTimeList_Distinct", New Object() {mSectionName})
            Return o
        Else
            Return myDal.GetRecTimeList_Distinct(mSectionName)
        End If
    End Function
    Public Function GetDataForGridView_ByRecTimeAndSectionName(ByVal mRecTime As String, mSectionName As String) As List(Of Model.DiggingProgressInfoInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            Dim o As Object
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            ' Arguments are packed in parameter order, time first and then section, and this order
            ' must match the signature of the forwarded method.
            o = StationWo.callMethod("GetDataForGridView_ByRecTimeAndSectionName", New Object() {mRecTime, mSectionName})
            Return o
        Else
            Return myDal.GetDataForGridView_ByRecTimeAndSectionName(mRecTime, mSectionName)
        End If
    End Function
    ''' <summary>
    ''' mRecTimeList carries several record times for one section in a single call, and mFieldName
    ''' is passed on unchanged on both paths.
    ''' </summary>
    Public Function DeleteSingle(ByVal mSectionName As String, mRecTimeList As List(Of String), mFieldName As String) As Integer
        If LocalLogin = "1" Or LocalLogin = "2" Then
            Dim o As Object
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            o = StationWo.callMethod("DeleteSingle", New Object() {mSectionName, mRecTimeList, mFieldName})
            ' CType turns a Nothing result into 0, so a forwarded call that returns nothing reads
            ' as a count of 0.
            Return CType(o, Integer)
        Else
            Return myDal.DeleteSingle(mSectionName, mRecTimeList, mFieldName)
        End If
    End Function
    ''' <summary>
    ''' This method takes a single record time, unlike DeleteSingle's list, and returns the count
    ''' reported by the DAL or by the forwarded call.
    ''' </summary>
    Public Function DeleteEntire(ByVal mSectionName As String, mRecTime As String) As Integer
        If LocalLogin = "1" Or LocalLogin = "2" Then
            Dim o As Object
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            o = StationWo.callMethod("DeleteEntire", New Object() {mSectionName, mRecTime})
            Return CType(o, Integer)
        Else
            Return myDal.DeleteEntire(mSectionName, mRecTime)
        End If
    End Function
    ''' <summary>
    ''' mCNNString is a connection string supplied per call, separate from the one given to the
    ''' constructor, and it is sent on the remote path as well.
    ''' </summary>
    Public Function IsRemoteHasRecord(ByVal mCNNString As String, mSectionName As String) As Boolean
        If LocalLogin = "1" Or LocalLogin = "2" Then
            Dim o As Object
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            o = StationWo.callMethod("IsRemoteHasRecord", New Object() {mCNNString, mSectionName})
            ' A Nothing result converts to False here.
            Return CType(o, Boolean)
        Else
            Return myDal.IsRemoteHasRecord(mCNNString, mSectionName)
        End If
    End Function
End Class
End Namespace
