' Serves MineDigInfo records from one of two sources chosen per call by the LocalLogin value. When
' it is "1" or "2", each query points StationWo at the type named "StationDAL.BLL." plus this
' object's runtime class name, then asks it to run the method of the same name with the same
' arguments. Otherwise the query goes to the BLLBase helpers or to the myDal object that was given
' to the base constructor.
Imports StationDAL.Model

Namespace BLL
Public Class MineDig
    Inherits BLLBase(Of MineDigInfo, StationDAL.DAL.MineDig)

#Region "初始化"
    Public Sub New()
        MyBase.New(New StationDAL.DAL.MineDig)
    End Sub
    ''' <summary>
    ''' The connection string goes only to the new DAL object; the base class receives that DAL
    ''' already built.
    ''' </summary>
    Public Sub New(ByVal cnnString As String)
        MyBase.New(New StationDAL.DAL.MineDig(cnnString))
    End Sub
    ''' <summary>
    ''' Returns the object it is given, unchanged, with nothing added or filled in.
    ''' </summary>
    Protected Overrides Function ExpandProperty(ByVal obj As MineDigInfo) As MineDigInfo
        Return obj
    End Function
#End Region

#Region "查询"
    Public Function GetMineDig(ByVal id As Integer) As MineDigInfo
        ' VB's Or evaluates both comparisons; any other LocalLogin value takes the local branch.
        ' setType comes just before callMethod so that the remote call targets this class rather
        ' than whatever type was set last.
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetMineDig", New Object() {id})
        Else
            Return MyBase.GetObjectByID(id)
        End If
    End Function
    Public Function GetMineDig(ByVal uniqueId As String) As MineDigInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetMineDig", New Object() {uniqueId})
        Else
            Return MyBase.GetObjectByID(uniqueId)
        End If
    End Function
    Public Function GetMineDig(ByVal uniqueId As System.Guid) As MineDigInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetMineDig", New Object() {uniqueId})
        Else
            Return MyBase.GetObjectByID(uniqueId)
        End If
    End Function

    Public Function GetAllMineDig() As List(Of Model.MineDigInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetAllMineDig")
        Else
            Return MyBase.GetAllObjects()
        End If
    End Function
    Public Function GetAllMineDigDESC() As List(Of StationDAL.Model.MineDigInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetAllMineDigDESC")
        Else
            ' Calls the DAL directly rather than a BLLBase helper, so the caller gets the list
            ' exactly as the DAL builds it.
            Return myDal.GetAllMineDigDESC()
        End If
    End Function
    Public Function GetBlockIDListDESC(ByVal BlockID As Integer) As List(Of StationDAL.Model.MineDigInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetBlockIDListDESC", New Object() {BlockID})
        Else
            Return myDal.GetBlockIDListDESC(BlockID)
        End If
    End Function
#End Region
End Class
End Namespace
