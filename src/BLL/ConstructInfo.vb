' Reads ConstructInfoInfo records by Integer, String or Guid id, or as a full list. Each getter
' sends the call through StationWo when LocalLogin is "1" or "2", after setting StationWo's type
' from this class's runtime name. Otherwise it uses the base class's GetObjectByID or
' GetAllObjects.
Imports StationDAL.Model
Imports System.Collections.Generic
Imports StationDAL.DAL
Namespace BLL
Public Class ConstructInfo
    Inherits BLLBase(Of ConstructInfoInfo, DAL.ConstructInfo)

    Public Sub New()
        MyBase.New(New DAL.ConstructInfo)
    End Sub

    Public Sub New(ByVal cnnString As String)
        MyBase.New(New DAL.ConstructInfo(cnnString))
    End Sub

    Public Function GetConstructInfo(ByVal id As Integer) As ConstructInfoInfo
        ' Any LocalLogin other than "1" or "2", including Nothing, falls to the local branch.
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            ' The id is boxed into a one-element Object array and the method is named by string,
            ' so a rename here must also change the literal.
            Return StationWo.callMethod("GetConstructInfo", New Object() {id})
        Else
            Return Me.GetObjectByID(id)
        End If
    End Function

    Public Function GetConstructInfo(ByVal uniqueId As String) As ConstructInfoInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetConstructInfo", New Object() {uniqueId})
        Else
            Return Me.GetObjectByID(uniqueId)
        End If
    End Function

    Public Function GetConstructInfo(ByVal uniqueId As System.Guid) As ConstructInfoInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetConstructInfo", New Object() {uniqueId})
        Else
            Return Me.GetObjectByID(uniqueId)
        End If
    End Function

    Public Function GetAllConstructInfo() As List(Of ConstructInfoInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetAllConstructInfo", Nothing)
        Else
            Return Me.GetAllObjects()
        End If
    End Function

End Class
End Namespace
