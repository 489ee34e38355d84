' Reads ConstructMethodInfo records by Integer, String or Guid id, or as a full list, using the
' same split as the other business classes. When LocalLogin is "1" or "2", the call goes through
' StationWo. Any other value reads locally through the base class's GetObjectByID or
' GetAllObjects.
Imports StationDAL.DAL
Imports StationDAL.Model
Imports System.Collections.Generic

Namespace BLL
Public Class ConstructMethod
    Inherits BLLBase(Of ConstructMethodInfo, DAL.ConstructMethod)

    Public Sub New()
        MyBase.New(New DAL.ConstructMethod)
    End Sub

    Public Sub New(ByVal cnnString As String)
        MyBase.New(New DAL.ConstructMethod(cnnString))
    End Sub

    ''' <summary>
    ''' Returns the object as given, so this class adds no extra data to what the base lookups
    ''' produce.
    ''' </summary>
    Protected Overrides Function ExpandProperty(ByVal obj As ConstructMethodInfo) As ConstructMethodInfo

        Return obj
    End Function

    Public Function GetConstructMethod(ByVal id As Integer) As ConstructMethodInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            ' setType must run right before callMethod, because StationWo's target type is shared
            ' state that the other business classes also set.
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetConstructMethod", New Object() {id})
        Else
            Return Me.GetObjectByID(id)
        End If
    End Function

    Public Function GetConstructMethod(ByVal uniqueId As String) As ConstructMethodInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetConstructMethod", New Object() {uniqueId})
        Else
            Return Me.GetObjectByID(uniqueId)
        End If
    End Function

    Public Function GetConstructMethod(ByVal uniqueId As System.Guid) As ConstructMethodInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetConstructMethod", New Object() {uniqueId})
        Else
            Return Me.GetObjectByID(uniqueId)
        End If
    End Function

    Public Function GetAllConstructMethod() As List(Of ConstructMethodInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetAllConstructMethod", Nothing)
        Else
            ' Locally the full list comes straight from the base class, with no filtering in this
            ' class.
            Return Me.GetAllObjects()
        End If
    End Function

End Class
End Namespace
