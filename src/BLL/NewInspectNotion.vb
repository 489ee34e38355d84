' Retrieves NewInspectNotionInfo records by integer id, string key, Guid, or number, or all of
' them. For each query, LocalLogin decides the route. With "1" or "2", StationWo gets this class's
' type name and then the identical method name and arguments. Otherwise the BLLBase helpers or
' myDal answer the query from the DAL built in the constructor.
Imports StationDAL.Model

Namespace BLL
Public Class NewInspectNotion
    Inherits BLLBase(Of NewInspectNotionInfo, StationDAL.DAL.NewInspectNotion)

#Region "初始化"
    Public Sub New()
        MyBase.New(New StationDAL.DAL.NewInspectNotion)
    End Sub
    ''' <summary>
    ''' Same as the parameterless form, except that the DAL gets the supplied connection string.
    ''' </summary>
    Public Sub New(ByVal cnnString As String)
        MyBase.New(New StationDAL.DAL.NewInspectNotion(cnnString))
    End Sub
#End Region

#Region "查询"
    Public Function GetNewInspectNotion(ByVal id As Integer) As NewInspectNotionInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetNewInspectNotion", New Object() {id})
        Else
            Return MyBase.GetObjectByID(id)
        End If
    End Function
    Public Function GetNewInspectNotion(ByVal uniqueId As String) As NewInspectNotionInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetNewInspectNotion", New Object() {uniqueId})
        Else
            Return MyBase.GetObjectByID(uniqueId)
        End If
    End Function
    Public Function GetNewInspectNotion(ByVal uniqueId As System.Guid) As NewInspectNotionInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetNewInspectNotion", New Object() {uniqueId})
        Else
            Return MyBase.GetObjectByID(uniqueId)
        End If
    End Function

    Public Function GetAllNewInspectNotion() As List(Of Model.NewInspectNotionInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetAllNewInspectNotion")
        Else
            Return MyBase.GetAllObjects()
        End If
    End Function
    Public Function GetNewInspectNotionbyNum(ByVal NewInspectNotionNum As String) As StationDAL.Model.NewInspectNotionInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            ' Only the number is sent, inside an Object array; the local branch instead reduces
            ' the DAL result to one record with GetSingleObjectFromList.
            Return StationWo.callMethod("GetNewInspectNotionbyNum", New Object() {NewInspectNotionNum})
        Else
            Return MyBase.GetSingleObjectFromList(myDal.GetNewInspectNotionbyNum(NewInspectNotionNum))
        End If
    End Function
#End Region
End Class
End Namespace
