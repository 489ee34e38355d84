' Looks up field-map records either remotely or locally. When LocalLogin is "1" or "2", each
' lookup points SharedBLL.StationWo at the StationDAL.BLL type named after this class and calls
' the method of the same name there. Otherwise it uses the base-class helpers on this instance's
' data-access object.
Imports StationDAL.Model
Imports StationDAL.DAL
Imports StationDAL.BLL

Namespace BLL
Public Class SyncFieldsMap
    Inherits BLLBase(Of SyncFieldsMapInfo, StationDAL.DAL.SyncFieldsMap)

    Public Overloads Function GetSyncFieldsMap(ByVal id As Integer) As StationDAL.Model.SyncFieldsMapInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Dim result As StationDAL.Model.SyncFieldsMapInfo
            ' The id is wrapped in an object array as the call's only argument, and the returned
            ' object is assigned directly to the typed result.
            result = SharedBLL.StationWo.callMethod("GetSyncFieldsMap", New Object() {id})
            Return result
        Else
            Return GetObjectByID(id)
        End If

    End Function


    Public Overloads Function GetSyncFieldsMap(ByVal uniqueId As String) As StationDAL.Model.SyncFieldsMapInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Dim result As StationDAL.Model.SyncFieldsMapInfo
            result = SharedBLL.StationWo.callMethod("GetSyncFieldsMap", New Object() {uniqueId})
            Return result
        Else
            Return GetObjectByID(uniqueId)
        End If

    End Function


    Public Overloads Function GetSyncFieldsMap(ByVal uniqueId As Guid) As StationDAL.Model.SyncFieldsMapInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Dim result As StationDAL.Model.SyncFieldsMapInfo
            result = SharedBLL.StationWo.callMethod("GetSyncFieldsMap", New Object() {uniqueId})
            Return result
        Else
            Return GetObjectByID(uniqueId)
        End If

    End Function


    ''' <summary>
    ''' The remote branch sends no arguments and expects the whole list back. The local branch
    ''' returns every record through GetAllObjects.
    ''' </summary>
    Public Overloads Function GetAllSyncFieldsMap() As List(Of SyncFieldsMapInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Dim result As List(Of StationDAL.Model.SyncFieldsMapInfo)
            result = SharedBLL.StationWo.callMethod("GetAllSyncFieldsMap", Nothing)
            Return result
        Else
            Return GetAllObjects()
        End If

    End Function

    ''' <summary>
    ''' Without a connection string, the data-access object uses its default connection.
    ''' </summary>
    Sub New()
        MyBase.New(New StationDAL.DAL.SyncFieldsMap())
    End Sub
    Sub New(ByVal cnnString As String)
        MyBase.New(New StationDAL.DAL.SyncFieldsMap(cnnString))
    End Sub
End Class
End Namespace
