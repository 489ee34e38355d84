' Reads and updates sync-item records, which carry a client class name, a server class name and a
' SyncOrder field. Every method follows one pattern: a LocalLogin of "1" or "2" sends the call
' through SharedBLL.StationWo, after setType, under the method's own name; any other value runs it
' through this instance's data-access object. SyncRows.AddSyncRow relies on GetSyncItemByName to
' find an item id for a table.
Imports StationDAL.Model
Imports StationDAL.DAL
Imports StationDAL.BLL

Namespace BLL
Public Class SyncItem
    Inherits BLLBase(Of SyncItemInfo, StationDAL.DAL.SyncItem)

    ''' <summary>
    ''' Despite the parameter name, the match is on the ClientClassName field. The matching list
    ''' goes to GetSingleObjectFromList to give one item.
    ''' </summary>
    Public Overloads Function GetSyncItemByName(ByVal tableName As String) As StationDAL.Model.SyncItemInfo
        ' Only "1" and "2" route remotely; other values, including empty, stay local.
        If LocalLogin = "1" Or LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Dim result As StationDAL.Model.SyncItemInfo
            result = SharedBLL.StationWo.callMethod("GetSyncItemByName", New Object() {tableName})
            Return result
        Else
            Return GetSingleObjectFromList(myDal.GetObjectByFieldName("ClientClassName", tableName))
        End If

    End Function


    ''' <summary>
    ''' This is the same lookup keyed on ServerClassName instead.
    ''' </summary>
    Public Overloads Function GetSyncItemByServerClassName(ByVal serverClassName As String) As StationDAL.Model.SyncItemInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Dim result As StationDAL.Model.SyncItemInfo
            result = SharedBLL.StationWo.callMethod("GetSyncItemByServerClassName", New Object() {serverClassName})
            Return result
        Else
            Return GetSingleObjectFromList(myDal.GetObjectByFieldName("ServerClassName", serverClassName))
        End If

    End Function


    ''' <summary>
    ''' In the local branch, the field name SyncOrder is handed to GetAllObjects to order the list.
    ''' </summary>
    Public Overloads Function GetALLSyncItemOrderBySyncOrder() As List(Of SyncItemInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Dim result As List(Of StationDAL.Model.SyncItemInfo)
            result = SharedBLL.StationWo.callMethod("GetALLSyncItemOrderBySyncOrder", Nothing)
            Return result
        Else
            Return myDal.GetAllObjects("SyncOrder")
        End If

    End Function
    ''' <summary>
    ''' In both branches the time travels as the caller's string, not as a DateTime, and the item is
    ''' named by its server class name.
    ''' </summary>
    Public Sub UpdateTime(ByVal serverClassName As String, ByVal DateTimeStr As String)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            SharedBLL.StationWo.callMethod("UpdateTime", New Object() {serverClassName, DateTimeStr})
        Else
            myDal.UpdateTime(serverClassName, DateTimeStr)
        End If


    End Sub
    Sub New()
        MyBase.New(New StationDAL.DAL.SyncItem())
    End Sub
    ''' <summary>
    ''' The connection-string form lets another class, such as SyncRows, reach items on the same
    ''' database it uses.
    ''' </summary>
    Sub New(ByVal cnnString As String)
        MyBase.New(New StationDAL.DAL.SyncItem(cnnString))
    End Sub


    ''' <summary>
    ''' The three GetSyncItem overloads differ only in key type. Each sends its key remotely as the
    ''' single argument or passes it to GetObjectByID.
    ''' </summary>
    Public Overloads Function GetSyncItem(ByVal id As Integer) As StationDAL.Model.SyncItemInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Dim result As StationDAL.Model.SyncItemInfo
            result = SharedBLL.StationWo.callMethod("GetSyncItem", New Object() {id})
            Return result
        Else
            Return GetObjectByID(id)
        End If

    End Function


    Public Overloads Function GetSyncItem(ByVal uniqueId As String) As StationDAL.Model.SyncItemInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Dim result As StationDAL.Model.SyncItemInfo
            result = SharedBLL.StationWo.callMethod("GetSyncItem", New Object() {uniqueId})
            Return result
        Else
            Return GetObjectByID(uniqueId)
        End If

    End Function


    Public Overloads Function GetSyncItem(ByVal uniqueId As Guid) As StationDAL.Model.SyncItemInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Dim result As StationDAL.Model.SyncItemInfo
            result = SharedBLL.StationWo.callMethod("GetSyncItem", New Object() {uniqueId})
            Return result
        Else
            Return GetObjectByID(uniqueId)
        End If

    End Function


    ''' <summary>
    ''' Unlike GetALLSyncItemOrderBySyncOrder, this passes no ordering field.
    ''' </summary>
    Public Overloads Function GetAllSyncItem() As List(Of SyncItemInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Dim result As List(Of StationDAL.Model.SyncItemInfo)
            result = SharedBLL.StationWo.callMethod("GetAllSyncItem", Nothing)
            Return result
        Else
            Return GetAllObjects()
        End If

    End Function
End Class
End Namespace
