' Fetches Model.TBMRingInfoInfo objects either remotely or from the local database. Every public
' lookup first checks LocalLogin. For "1" or "2", it points StationWo at the StationDAL.BLL class
' whose name matches this class, then calls the method of the same name there with the same
' arguments. Otherwise it reads through its own DAL.TBMRingInfo or the inherited BLLBase helpers.
' The constructor that was used decides which DAL instance, and so which connection, the local
' path reads from.
Imports SoilNET.Framework.BLL
Imports StationDAL.BLL

Namespace BLL
Public Class TBMRingInfo
    Inherits BLLBase(Of Model.TBMRingInfoInfo, DAL.TBMRingInfo)

#Region "自定义"

    Public Function GetRingInfo(ringId As String) As Model.TBMRingInfoInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            ' setType runs right before callMethod so the call resolves against this class's
            ' counterpart. The Object that callMethod returns is converted to the declared return
            ' type on return.
            StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetRingInfo", ringId)
        Else
            Return myDal.GetRingInfo(ringId)
        End If
        
    End Function

    Public Function GetAllRings() As List(Of Model.TBMRingInfoInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetAllRings")
        Else
            ' Locally this returns the same list as GetAllTBMRingInfo; only the forwarded method
            ' name differs.
            Return GetAllObjects()
        End If
        
    End Function

#End Region

    Public Sub New()
        MyBase.New(New DAL.TBMRingInfo)
    End Sub
    ''' <summary>
    ''' Passes cnnString to the DAL. The parameterless constructor leaves the connection to
    ''' DAL.TBMRingInfo's own default.
    ''' </summary>
    Public Sub New(ByVal cnnString As String)
        MyBase.New(New DAL.TBMRingInfo(cnnString))
    End Sub

    Public Overloads Function GetTBMRingInfo(ByVal id As Integer) As Model.TBMRingInfoInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            ' The Integer, String and Guid overloads all forward under the one name
            ' "GetTBMRingInfo", so only the argument's type tells them apart in the forwarded
            ' call.
            Return StationWo.callMethod("GetTBMRingInfo", id)
        Else
            Return GetObjectByID(id)
        End If
        
    End Function

    Public Overloads Function GetTBMRingInfo(ByVal uniqueId As String) As Model.TBMRingInfoInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetTBMRingInfo", uniqueId)
        Else
            Return GetObjectByID(uniqueId)
        End If
        
    End Function

    Public Overloads Function GetTBMRingInfo(ByVal uniqueId As Guid) As Model.TBMRingInfoInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetTBMRingInfo", uniqueId)
        Else
            Return GetObjectByID(uniqueId)
        End If
        
    End Function

    Public Overloads Function GetAllTBMRingInfo() As List(Of Model.TBMRingInfoInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetAllTBMRingInfo")
        Else
            Return GetAllObjects()
        End If
        
    End Function

End Class
End Namespace
