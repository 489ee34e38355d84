' Keeps one change-tracking row per data item, recording the sync item it belongs to, the last
' operation type and when that happened. It reads those rows back by item key, by sync item or by
' date range. Each method routes through SharedBLL.StationWo when LocalLogin is "1" or "2" and
' otherwise works through this instance's data-access object. AddSyncRow is the write path: it
' looks for an existing row with GetSyncRowByPKValue and finds the owning sync item's id through
' SyncItem.GetSyncItemByName on the same connection.
Imports StationDAL.Model
Imports StationDAL.DAL
Imports StationDAL.BLL
Imports System.Data.SqlClient
Namespace BLL
Public Class SyncRows
    Inherits BLLBase(Of SyncRowsInfo, StationDAL.DAL.SyncRows)
    'def:校验更改后添加

    Public Sub AddSyncRow(ByVal itemID As Guid, ByVal tableName As String, ByVal opType As Integer)
        ' In the remote case, all three arguments go to the server's method of the same name.
        If LocalLogin = "1" Or LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            SharedBLL.StationWo.callMethod("AddSyncRow", New Object() {itemID, tableName, opType})
        Else
            ' In this branch LocalLogin is not "1" or "2", so GetSyncRowByPKValue also reads
            ' locally.
            Dim sr As SyncRowsInfo = GetSyncRowByPKValue(itemID)

            ' This is an insert-or-update keyed on the item's primary key value. For example, item
            ' G recorded with opType 1 at 10:00 and again with opType 2 at 10:05 leaves a single
            ' row holding 2 and 10:05.
            If sr Is Nothing Then
                sr = New SyncRowsInfo
                sr.PKValue = itemID
                sr.OperateType = opType
                sr.SyncTime = Now
                ' The owning sync item is looked up only on insert, using the same connection
                ' string. tableName must equal some item's ClientClassName.
                sr.SyncItemId = New SyncItem(myDal.connectionString).GetSyncItemByName(tableName).SyncItemId
                Add(sr)
            Else
                ' An existing row keeps its original SyncItemId, even if tableName differs on this
                ' call.
                sr.OperateType = opType
                sr.SyncTime = Now
                Update(sr)
            End If
        End If


    End Sub

    Public Overloads Function GetSyncRowByPKValue(ByVal pkValue As Guid) As StationDAL.Model.SyncRowsInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Dim result As StationDAL.Model.SyncRowsInfo
            result = SharedBLL.StationWo.callMethod("GetSyncRowByPKValue", New Object() {pkValue})
            Return result
        Else
            ' PKValue is expected to match at most one row, since AddSyncRow keeps one row per
            ' item.
            Return GetSingleObjectFromList(myDal.GetObjectByFieldName("PKValue", pkValue))
        End If


    End Function

    Public Overloads Function GetSyncRowByItem(ByVal itemID As Guid) As List(Of SyncRowsInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Dim result As List(Of StationDAL.Model.SyncRowsInfo)
            result = SharedBLL.StationWo.callMethod("GetSyncRowByItem", New Object() {itemID})
            Return result
        Else
            ' Returns every tracking row whose SyncItemId equals itemID, so the parameter is a
            ' sync item id, not a data item key.
            Return myDal.GetObjectByFieldName("SyncItemId", itemID)
        End If

    End Function

    ''' <summary>
    ''' In the remote case, the result comes back as Object and is returned as the list type.
    ''' </summary>
    Public Overloads Function GetSyncRowsByTime(ByVal itemID As Guid, ByVal startTime As DateTime, ByVal endTime As DateTime) As List(Of SyncRowsInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Dim result As Object
            result = SharedBLL.StationWo.callMethod("GetSyncRowsByTime", New Object() {itemID, startTime, endTime})
            Return result
        Else
            ' Both bounds drop the time of day and are sent as date-only strings, with the month
            ' written without a leading zero; the end bound is the day after endTime.
            Dim para() As SqlParameter = { _
                New SqlParameter("@SyncItemId", itemID), _
                New SqlParameter("@SyncTimeS", startTime.ToString("yyyy-M-dd")), _
                New SqlParameter("@SyncTimeE", endTime.AddDays(1).ToString("yyyy-M-dd"))}

            ' Both whole days are included. Rows come back ordered by SyncTime.
            Return myDal.GetObjectByCondition("SyncItemId=@SyncItemId And [SyncTime] >= @SyncTimeS And [SyncTime] < @SyncTimeE", para, "SyncTime")
        End If

    End Function

    ''' <summary>
    ''' Delegates entirely to ClearData on the data-access object, or to the server's method of the
    ''' same name. No argument narrows what is cleared.
    ''' </summary>
    Public Overloads Sub ClearData()
        If LocalLogin = "1" Or LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            SharedBLL.StationWo.callMethod("ClearData", Nothing)
        Else
            myDal.ClearData()
        End If

    End Sub


    Sub New()
        MyBase.New(New StationDAL.DAL.SyncRows())
    End Sub
    ''' <summary>
    ''' AddSyncRow reads this connection string back from the data-access object to build its
    ''' SyncItem, so both classes use the same database.
    ''' </summary>
    Sub New(ByVal cnnString As String)
        MyBase.New(New StationDAL.DAL.SyncRows(cnnString))
    End Sub


    ''' <summary>
    ''' The GetSyncRows overloads differ only in key type and otherwise follow the same
    ''' remote-or-local pattern.
    ''' </summary>
    Public Overloads Function GetSyncRows(ByVal id As Integer) As StationDAL.Model.SyncRowsInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Dim result As StationDAL.Model.SyncRowsInfo
            result = SharedBLL.StationWo.callMethod("GetSyncRows", New Object() {id})
            Return result
        Else
            Return GetObjectByID(id)
        End If


    End Function


    Public Overloads Function GetSyncRows(ByVal uniqueId As String) As StationDAL.Model.SyncRowsInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Dim result As StationDAL.Model.SyncRowsInfo
            result = SharedBLL.StationWo.callMethod("GetSyncRows", New Object() {uniqueId})
            Return result
        Else
            Return GetObjectByID(uniqueId)
        End If

    End Function


    Public Overloads Function GetSyncRows(ByVal uniqueId As Guid) As StationDAL.Model.SyncRowsInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Dim result As StationDAL.Model.SyncRowsInfo
            result = SharedBLL.StationWo.callMethod("GetSyncRows", New Object() {uniqueId})
            Return result
        Else
            Return GetObjectByID(uniqueId)
        End If

    End Function


    ''' <summary>
    ''' The local branch returns every tracking row, with no filter or ordering passed.
    ''' </summary>
    Public Overloads Function GetAllSyncRows() As List(Of SyncRowsInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Dim result As List(Of StationDAL.Model.SyncRowsInfo)
            result = SharedBLL.StationWo.callMethod("GetAllSyncRows", Nothing)
            Return result
        Else
            Return GetAllObjects()
        End If

    End Function
End Class
End Namespace
