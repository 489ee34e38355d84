' Reads BolsterInfoInfo records either remotely through StationWo or locally through the DAL
' object handed to the base class. Every getter tests LocalLogin. For "1" or "2" it sets
' StationWo's type to StationDAL.BLL plus this class's runtime name, then calls the same-named
' method with the same arguments. Otherwise it uses the base helpers or myDal.
Imports StationDAL.Model
Imports StationDAL.DAL

Namespace BLL
Public Class BolsterInfo
    Inherits BLLBase(Of BolsterInfoInfo, DAL.BolsterInfo)


    Public Sub New()
        MyBase.New(New DAL.BolsterInfo)
    End Sub

    Public Sub New(ByVal cnnString As String)
        MyBase.New(New DAL.BolsterInfo(cnnString))
    End Sub

    Public Function GetBolsterInfo(ByVal id As Integer) As BolsterInfoInfo
        ' Or does not short-circuit, but both sides are plain string compares. Any other
        ' LocalLogin value, including Nothing (compared as an empty string), takes the local
        ' branch.
        If LocalLogin = "1" Or LocalLogin = "2" Then
            ' Type.GetType with no assembly name searches only the calling assembly and mscorlib,
            ' and returns Nothing when the name is not found. This relies on the class staying in
            ' StationDAL.BLL under the same name.
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetBolsterInfo", New Object() {id})
        Else
            Return Me.GetObjectByID(id)
        End If
    End Function

    Public Function GetBolsterInfo(ByVal uniqueId As String) As BolsterInfoInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetBolsterInfo", New Object() {uniqueId})
        Else
            Return Me.GetObjectByID(uniqueId)
        End If
    End Function

    Public Function GetBolsterInfo(ByVal uniqueId As System.Guid) As BolsterInfoInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetBolsterInfo", New Object() {uniqueId})
        Else
            Return Me.GetObjectByID(uniqueId)
        End If
    End Function
    Public Function GetAllBolsterInfo() As List(Of BolsterInfoInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetAllBolsterInfo", Nothing)
        Else
            Return Me.GetAllObjects()
        End If
    End Function

    ''' <summary>
    ''' 获取某一类型的支护
    ''' </summary>
    ''' <param name="sustainName"></param>
    ''' <returns></returns>
    ''' <remarks>sustainName 支护分类名称
    ''' ADA 锚杆支护
    ''' NZT 锚喷网支护
    ''' ANK 普通锚索
    ''' </remarks>
    Public Function GetSustain(ByVal sustainName As String) As BolsterInfoInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetSustain", New Object() {sustainName})
        Else
            ' Unlike the other getters, the local path goes straight to the DAL's GetSustain
            ' instead of a base helper.
            Return Me.myDal.GetSustain(sustainName)
        End If
    End Function

    ''' <summary>
    ''' 获取所有支护项目
    ''' </summary>
    ''' <returns></returns>
    Public Overloads Function GetAllSustain() As List(Of BolsterInfoInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetAllSustain", Nothing)
        Else
            ' Locally this returns the same list as GetAllBolsterInfo; only the method name sent
            ' through StationWo differs.
            Return MyBase.GetAllObjects
        End If
    End Function

    ''' <summary>
    ''' Returns the argument unchanged, so this class adds nothing to a BolsterInfoInfo beyond what
    ''' it receives.
    ''' </summary>
    Protected Overloads Overrides Function ExpandProperty(ByVal obj As BolsterInfoInfo) As BolsterInfoInfo
        Return obj
    End Function
End Class
End Namespace
