' Reads inspection scheme records either through StationWo, when LocalLogin is "1" or "2", or
' through the local data layer. In the StationWo branch, each getter sets the type named
' StationDAL.BLL plus the runtime class name and calls the method of its own name. It then
' converts the returned Object to its declared type. The local branch uses the BLLBase helpers or
' the DAL.InspectScheme passed to the base constructor.
Imports SoilNET.Framework.BLL
Imports SoilNET.Framework.Model

Namespace BLL
Public Class InspectScheme
    Inherits BLLBase(Of StationDAL.Model.InspectSchemeInfo, DAL.InspectScheme)

    Public Sub New()
        MyBase.New(New DAL.InspectScheme())
    End Sub

    ''' <summary>
    ''' Passes the connection string on to the DAL; the parameterless constructor builds the DAL
    ''' without one.
    ''' </summary>
    Public Sub New(cnnString As String)
        MyBase.New(New DAL.InspectScheme(cnnString))
    End Sub

    ''' <summary>
    ''' Returns the scheme unchanged, so no derived values are added after loading.
    ''' </summary>
    Protected Overrides Function ExpandProperty(obj As Model.InspectSchemeInfo) As Model.InspectSchemeInfo
        Return obj
    End Function
    Public Overloads Function GetInspectScheme(ByVal id As Integer) As StationDAL.Model.InspectSchemeInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            ' The name sent to callMethod is a literal string, so a rename of this method is not
            ' checked against it.
            Dim rtnValue As Object = StationWo.callMethod("GetInspectScheme", New Object() {id})
            Dim r As StationDAL.Model.InspectSchemeInfo = rtnValue
            Return r
        Else
            Return MyBase.GetObjectByID(id)
        End If
    End Function

    Public Overloads Function GetInspectScheme(ByVal uniqueId As String) As StationDAL.Model.InspectSchemeInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Dim rtnValue As Object = StationWo.callMethod("GetInspectScheme", New Object() {uniqueId})
            Dim r As StationDAL.Model.InspectSchemeInfo = rtnValue
            Return r
        Else
            Return MyBase.GetObjectByID(uniqueId)
        End If
    End Function

    Public Overloads Function GetInspectScheme(ByVal uniqueId As System.Guid) As StationDAL.Model.InspectSchemeInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Dim rtnValue As Object = StationWo.callMethod("GetInspectScheme", New Object() {uniqueId})
            Dim r As StationDAL.Model.InspectSchemeInfo = rtnValue
            Return r
        Else
            Return MyBase.GetObjectByID(uniqueId)
        End If
    End Function


    Public Overloads Function GetAllInspectScheme() As System.Collections.Generic.List(Of StationDAL.Model.InspectSchemeInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            ' With no arguments, Nothing is passed rather than an empty array.
            Dim rtnValue As Object = StationWo.callMethod("GetAllInspectScheme", Nothing)
            Dim r As List(Of StationDAL.Model.InspectSchemeInfo) = rtnValue
            Return r
        Else

            Return MyBase.GetAllObjects()
        End If
    End Function

    Public Function GetInspectSchemeByNum(ByVal num As String) As StationDAL.Model.InspectSchemeInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Dim rtnValue As Object = StationWo.callMethod("GetInspectSchemeByNum", New Object() {num})
            Dim r As StationDAL.Model.InspectSchemeInfo = rtnValue
            Return r
        Else

            ' The DAL's own GetInspectSchemeByNum result is returned directly, with no
            ' GetSingleObjectFromList step as in the other number lookups, so it must already
            ' convert to a single InspectSchemeInfo.
            Return myDal.GetInspectSchemeByNum(num)
        End If
    End Function

End Class
End Namespace
