' Fetches NewInspectAdviceInfo records by id, string key, Guid, or number, or fetches all of them.
' On every call, a LocalLogin of "1" or "2" sends the request through StationWo. StationWo is
' first given the type named after this class and is then called with the matching method name and
' argument array. For any other value, the BLLBase lookups run against the DAL passed in at
' construction.
Imports StationDAL.Model

Namespace BLL
Public Class NewInspectAdvice
    Inherits BLLBase(Of NewInspectAdviceInfo, StationDAL.DAL.NewInspectAdvice)

#Region "初始化"
    Public Sub New()
        MyBase.New(New StationDAL.DAL.NewInspectAdvice)
    End Sub
    Public Sub New(ByVal cnnString As String)
        MyBase.New(New StationDAL.DAL.NewInspectAdvice(cnnString))
    End Sub
#End Region

#Region "查询"
    Public Function GetNewInspectAdvice(ByVal id As Integer) As NewInspectAdviceInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetNewInspectAdvice", New Object() {id})
        Else
            Return MyBase.GetObjectByID(id)
        End If
    End Function
    Public Function GetNewInspectAdvice(ByVal uniqueId As String) As NewInspectAdviceInfo
        ' All three GetNewInspectAdvice overloads send the same method name, with the key in a
        ' one-element Object array. Only the runtime type of that element tells them apart on the
        ' StationWo side.
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetNewInspectAdvice", New Object() {uniqueId})
        Else
            Return MyBase.GetObjectByID(uniqueId)
        End If
    End Function
    Public Function GetNewInspectAdvice(ByVal uniqueId As System.Guid) As NewInspectAdviceInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetNewInspectAdvice", New Object() {uniqueId})
        Else
            Return MyBase.GetObjectByID(uniqueId)
        End If
    End Function

    Public Function GetAllNewInspectAdvice() As List(Of Model.NewInspectAdviceInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetAllNewInspectAdvice")
        Else
            Return MyBase.GetAllObjects()
        End If
    End Function
    Public Function GetNewInspectAdvicebyNum(ByVal NewInspectAdviceNum As String) As StationDAL.Model.NewInspectAdviceInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetNewInspectAdvicebyNum", New Object() {NewInspectAdviceNum})
        Else
            ' The raw by-number result from the DAL goes through the base's
            ' GetSingleObjectFromList, and only that one object is returned.
            Return MyBase.GetSingleObjectFromList(myDal.GetNewInspectAdvicebyNum(NewInspectAdviceNum))
        End If
    End Function
#End Region
End Class
End Namespace
