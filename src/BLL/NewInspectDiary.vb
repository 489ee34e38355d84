' Provides lookups of NewInspectDiaryInfo records by id, string key, Guid, or number, plus a full
' listing. Each method decides at call time between two paths using LocalLogin. The values "1" and
' "2" route through StationWo, after setType has given it the type named "StationDAL.BLL." plus
' this class's runtime name. All other values use BLLBase methods over the DAL created by the
' constructors.
Imports StationDAL.Model

Namespace BLL
Public Class NewInspectDiary
    Inherits BLLBase(Of NewInspectDiaryInfo, StationDAL.DAL.NewInspectDiary)

#Region "初始化"
    Public Sub New()
        MyBase.New(New StationDAL.DAL.NewInspectDiary)
    End Sub
    Public Sub New(ByVal cnnString As String)
        MyBase.New(New StationDAL.DAL.NewInspectDiary(cnnString))
    End Sub
#End Region

#Region "查询"
    Public Function GetNewInspectDiary(ByVal id As Integer) As NewInspectDiaryInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetNewInspectDiary", New Object() {id})
        Else
            Return MyBase.GetObjectByID(id)
        End If
    End Function
    Public Function GetNewInspectDiary(ByVal uniqueId As String) As NewInspectDiaryInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetNewInspectDiary", New Object() {uniqueId})
        Else
            Return MyBase.GetObjectByID(uniqueId)
        End If
    End Function
    Public Function GetNewInspectDiary(ByVal uniqueId As System.Guid) As NewInspectDiaryInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetNewInspectDiary", New Object() {uniqueId})
        Else
            Return MyBase.GetObjectByID(uniqueId)
        End If
    End Function

    Public Function GetAllNewInspectDiary() As List(Of Model.NewInspectDiaryInfo)
        ' For a parameterless listing, callMethod is called with the method name only and no
        ' argument array.
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetAllNewInspectDiary")
        Else
            Return MyBase.GetAllObjects()
        End If
    End Function
    Public Function GetNewInspectDiarybyNum(ByVal NewInspectDiaryNum As String) As StationDAL.Model.NewInspectDiaryInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetNewInspectDiarybyNum", New Object() {NewInspectDiaryNum})
        Else
            ' The DAL's result for the number is passed to GetSingleObjectFromList, so callers get
            ' one NewInspectDiaryInfo and never a list.
            Return MyBase.GetSingleObjectFromList(myDal.GetNewInspectDiarybyNum(NewInspectDiaryNum))
        End If
    End Function
#End Region
End Class
End Namespace
