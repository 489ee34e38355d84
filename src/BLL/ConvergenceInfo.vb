' Serves convergence records in one of two ways. When LocalLogin is "1" or "2", each call is sent
' through StationWo; otherwise it reads through the inherited BLLBase lookups on the DAL passed to
' the base constructor. Each lookup method repeats the same branch, so the mode is checked on
' every call rather than fixed when the object is built.
Namespace BLL
Public Class ConvergenceInfo
    Inherits StationDAL.BLL.BLLBase(Of Model.ConvergenceInfoInfo, DAL.ConvergenceInfo)

    Public Sub New()
        MyBase.New(New DAL.ConvergenceInfo())
    End Sub

    Public Sub New(ByVal cnnString As String)
        MyBase.New(New DAL.ConvergenceInfo(cnnString))
    End Sub

    ''' <summary>
    ''' This override of the base hook returns each object exactly as passed, so nothing extra is
    ''' filled in here.
    ''' </summary>
    Protected Overrides Function ExpandProperty(ByVal obj As Model.ConvergenceInfoInfo) As Model.ConvergenceInfoInfo
        Return obj
    End Function

   
    Public Function GetConvergenceInfo(ByVal id As Integer) As Model.ConvergenceInfoInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            Dim o As Object
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            ' The method name string must stay the same as this method's name, because renaming
            ' only one of them breaks the forwarded path while the local path keeps working.
            o = StationWo.callMethod("GetConvergenceInfo", New Object() {id})
            Return o
        Else
            Return MyBase.GetObjectByID(id)
        End If
    End Function
    Public Function GetConvergenceInfo(ByVal uniqueId As String) As Model.ConvergenceInfoInfo
       If LocalLogin = "1" Or LocalLogin = "2" Then
            Dim o As Object
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            o = StationWo.callMethod("GetConvergenceInfo", New Object() {uniqueId})
            Return o
        Else
            Return MyBase.GetObjectByID(uniqueId)
        End If
    End Function
    Public Function GetConvergenceInfo(ByVal uniqueId As Guid) As Model.ConvergenceInfoInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            Dim o As Object
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            o = StationWo.callMethod("GetConvergenceInfo", New Object() {uniqueId})
            Return o
        Else
            Return MyBase.GetObjectByID(uniqueId)
        End If
    End Function
    Public Function GetAllConvergenceInfo() As List(Of Model.ConvergenceInfoInfo)
       If LocalLogin = "1" Or LocalLogin = "2" Then
            Dim o As Object
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            ' Nothing, not an empty array, is passed as the argument list for this parameterless
            ' call.
            o = StationWo.callMethod("GetAllConvergenceInfo", Nothing)
            Return o
        Else
            Return MyBase.GetAllObjects()
        End If
    End Function

End Class
End Namespace
