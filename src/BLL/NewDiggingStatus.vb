' Looks up NewDiggingStatusInfo records by integer id, string key, Guid, number, or all at once.
' Each lookup checks LocalLogin first. For "1" or "2", the call goes through StationWo under this
' class's name and the same method name. Any other value is answered locally by the BLLBase
' helpers over the DAL created in the constructor.
Imports StationDAL.Model

Namespace BLL
Public Class NewDiggingStatus
    Inherits BLLBase(Of NewDiggingStatusInfo, StationDAL.DAL.NewDiggingStatus)

#Region "初始化"
    Public Sub New()
        MyBase.New(New StationDAL.DAL.NewDiggingStatus)
    End Sub
    Public Sub New(ByVal cnnString As String)
        MyBase.New(New StationDAL.DAL.NewDiggingStatus(cnnString))
    End Sub
#End Region

#Region "查询"
    Public Function GetNewDiggingStatus(ByVal id As Integer) As NewDiggingStatusInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            ' Type.GetType with a name that has no assembly qualifier looks only in the calling
            ' assembly and the core library. The type name is built from Me.GetType.Name, which is
            ' the runtime class name, so a subclass would send its own name.
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetNewDiggingStatus", New Object() {id})
        Else
            Return MyBase.GetObjectByID(id)
        End If
    End Function
    Public Function GetNewDiggingStatus(ByVal uniqueId As String) As NewDiggingStatusInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetNewDiggingStatus", New Object() {uniqueId})
        Else
            Return MyBase.GetObjectByID(uniqueId)
        End If
    End Function
    Public Function GetNewDiggingStatus(ByVal uniqueId As System.Guid) As NewDiggingStatusInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetNewDiggingStatus", New Object() {uniqueId})
        Else
            Return MyBase.GetObjectByID(uniqueId)
        End If
    End Function

    Public Function GetAllNewDiggingStatus() As List(Of Model.NewDiggingStatusInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetAllNewDiggingStatus")
        Else
            Return MyBase.GetAllObjects()
        End If
    End Function
    Public Function GetNewDiggingStatusbyNum(ByVal NewDiggingStatusNum As String) As StationDAL.Model.NewDiggingStatusInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetNewDiggingStatusbyNum", New Object() {NewDiggingStatusNum})
        Else
            ' The DAL's by-number lookup result goes through GetSingleObjectFromList, which turns
            ' it into the single record returned here.
            Return MyBase.GetSingleObjectFromList(myDal.GetNewDiggingStatusbyNum(NewDiggingStatusNum))
        End If
    End Function
#End Region
End Class
End Namespace
