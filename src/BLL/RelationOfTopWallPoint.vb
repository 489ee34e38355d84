' Gives the top-wall point relation records the same two access paths as the other BLL classes.
' When LocalLogin is "1" or "2", each lookup sets SharedBLL.StationWo to
' StationDAL.BLL.RelationOfTopWallPoint and calls the same-named method remotely. Otherwise it
' uses the GetObjectByID and GetAllObjects helpers inherited from BLLBase. Only lookups by
' Integer, String or Guid key and a full list are offered.
Imports StationDAL.Model

Namespace BLL
    Public Class RelationOfTopWallPoint
        Inherits BLLBase(Of RelationOfTopWallPointInfo, StationDAL.DAL.RelationOfTopWallPoint)

        Public Sub New()
            ' Uses the DAL's parameterless constructor and so its default connection.
            MyBase.New(New StationDAL.DAL.RelationOfTopWallPoint)
        End Sub

        Public Sub New(ByVal cnnString As String)
            ' The given connection string goes to the DAL that the local branch reads through.
            MyBase.New(New StationDAL.DAL.RelationOfTopWallPoint(cnnString))
        End Sub

#Region " Public Method "

        Public Function GetRelationOfTopWallPoint(ByVal id As Integer) As StationDAL.Model.RelationOfTopWallPointInfo
            If LocalLogin = "1" Or LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                ' The key is passed as an argument to callMethod and the result is cast back. A
                ' remote Nothing comes back as Nothing.
                Dim result As Object = SharedBLL.StationWo.callMethod("GetRelationOfTopWallPoint", id)
                Return DirectCast(result, StationDAL.Model.RelationOfTopWallPointInfo)
            Else
                Return MyBase.GetObjectByID(id)
            End If
        End Function

        Public Function GetRelationOfTopWallPoint(ByVal uniqueId As String) As StationDAL.Model.RelationOfTopWallPointInfo
            If LocalLogin = "1" Or LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Dim result As Object = SharedBLL.StationWo.callMethod("GetRelationOfTopWallPoint", uniqueId)
                Return DirectCast(result, StationDAL.Model.RelationOfTopWallPointInfo)
            Else
                Return MyBase.GetObjectByID(uniqueId)
            End If
        End Function

        Public Function GetRelationOfTopWallPoint(ByVal uniqueId As System.Guid) As StationDAL.Model.RelationOfTopWallPointInfo
            If LocalLogin = "1" Or LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Dim result As Object = SharedBLL.StationWo.callMethod("GetRelationOfTopWallPoint", uniqueId)
                Return DirectCast(result, StationDAL.Model.RelationOfTopWallPointInfo)
            Else
                Return MyBase.GetObjectByID(uniqueId)
            End If
        End Function

        Public Function GetAllRelationOfTopWallPoint() As List(Of StationDAL.Model.RelationOfTopWallPointInfo)
            If LocalLogin = "1" Or LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Dim result As Object = SharedBLL.StationWo.callMethod("GetAllRelationOfTopWallPoint")
                Return DirectCast(result, System.Collections.Generic.List(Of StationDAL.Model.RelationOfTopWallPointInfo))
            Else
                ' Nothing here filters or caches the list that GetAllObjects returns.
                Return MyBase.GetAllObjects()
            End If
        End Function
#End Region
    End Class
End Namespace
