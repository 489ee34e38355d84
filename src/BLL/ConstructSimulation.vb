' Exposes construct-simulation records to callers through one of two paths, chosen on each call.
' When LocalLogin equals "1" or "2", each method sends its own name and arguments to StationWo,
' after pointing StationWo at the StationDAL.BLL type that has the same simple name as this
' instance's runtime type. Otherwise it reads through the inherited BLLBase helpers or through the
' DAL instance handed to the base constructor. The constructor used decides which DAL, and so
' which connection, the local path reads from.
Namespace BLL
Public Class ConstructSimulation
    Inherits StationDAL.BLL.BLLBase(Of Model.ConstructSimulationInfo, DAL.ConstructSimulation)

    Public Sub New()
        MyBase.New(New DAL.ConstructSimulation())
    End Sub

    Public Sub New(ByVal cnnString As String)
        ' The connection string goes only to the DAL, and only the local branches of the methods
        ' below use the DAL.
        MyBase.New(New DAL.ConstructSimulation(cnnString))
    End Sub

    Public Function GetConstructSimulation(ByVal id As Integer) As Model.ConstructSimulationInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            Dim o As Object
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            ' The boxed Integer is the only thing that separates this call from the String and
            ' Guid overloads, because all three send the same method name.
            o = StationWo.callMethod("GetConstructSimulation", New Object() {id})
            ' Return converts the Object implicitly, so a result of another type fails with
            ' InvalidCastException at run time, while a Nothing result is passed back as Nothing.
            Return o
        Else
            Return MyBase.GetObjectByID(id)
        End If
    End Function
    Public Function GetConstructSimulation(ByVal uniqueId As String) As Model.ConstructSimulationInfo
       If LocalLogin = "1" Or LocalLogin = "2" Then
            Dim o As Object
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            o = StationWo.callMethod("GetConstructSimulation", New Object() {uniqueId})
            Return o
        Else
            Return MyBase.GetObjectByID(uniqueId)
        End If
    End Function
    Public Function GetConstructSimulation(ByVal uniqueId As Guid) As Model.ConstructSimulationInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            Dim o As Object
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            o = StationWo.callMethod("GetConstructSimulation", New Object() {uniqueId})
            Return o
        Else
            Return MyBase.GetObjectByID(uniqueId)
        End If
    End Function
    Public Function GetAllConstructSimulation() As List(Of Model.ConstructSimulationInfo)
       If LocalLogin = "1" Or LocalLogin = "2" Then
            Dim o As Object
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            o = StationWo.callMethod("GetAllConstructSimulation", Nothing)
            Return o
        Else
            Return MyBase.GetAllObjects()
        End If
    End Function

    Public Function GetAllConstructSimulationDataOrderByTime() As DataTable
        If LocalLogin = "1" Or LocalLogin = "2" Then
            Dim o As Object
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            o = StationWo.callMethod("GetAllConstructSimulationDataOrderByTime", Nothing)
            Return o
        Else
            Return MyDal.GetAllConstructSimulationData
        End If
    End Function
End Class
End Namespace
