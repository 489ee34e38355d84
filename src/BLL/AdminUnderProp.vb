' Reads records of the AdminUnderProp kind using the same two-way pattern as the other BLL
' classes. Every public lookup branches on SharedBLL.LocalLogin. For "1" or "2", it binds the
' shared StationWo to the StationDAL.BLL class carrying this runtime type's name, invokes the
' method named like itself, and casts the returned Object to the expected model or list. For any
' other value, it uses the inherited GetObjectByID or GetAllObjects, or the DAL.AdminUnderProp
' held in myDal.
Namespace BLL
Public Class AdminUnderProp
    Inherits BLLBase(Of Model.AdminUnderPropInfo, DAL.AdminUnderProp)

    Public Sub New()
        MyBase.New(New DAL.AdminUnderProp())
    End Sub


    ''' <summary>
    ''' Only the connection string differs from the parameterless constructor; it goes straight to
    ''' the data layer.
    ''' </summary>
    Public Sub New(ByVal cnnString As String)
        MyBase.New(New DAL.AdminUnderProp(cnnString))
    End Sub
    ''' <summary>
    ''' Passes the object through untouched, so no related tables are queried.
    ''' </summary>
    Protected Overrides Function ExpandProperty(ByVal obj As Model.AdminUnderPropInfo) As Model.AdminUnderPropInfo
        '需要的话，可以重写次函数，对关联表进行查询
        Return obj
    End Function

    Public Overloads Function GetAdminUnderProp(ByVal id As Integer) As Model.AdminUnderPropInfo
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            ' setType has to run before callMethod on every call, because another BLL class may
            ' have rebound the shared StationWo since the last call here.
            SharedBLL.StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            ' The string "GetAdminUnderProp" is this method's own name; keep the two in step if
            ' either is renamed.
            Dim o As Object = SharedBLL.StationWo.callMethod("GetAdminUnderProp", New Object() {id})
            Dim resultInfo As Model.AdminUnderPropInfo = CType(o, Model.AdminUnderPropInfo)
            Return resultInfo
        Else
            Return Me.GetObjectByID(id)
        End If
    End Function
    Public Overloads Function GetAdminUnderProp(ByVal uniqueId As String) As Model.AdminUnderPropInfo
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Dim o As Object = SharedBLL.StationWo.callMethod("GetAdminUnderProp", New Object() {uniqueId})
            Dim resultInfo As Model.AdminUnderPropInfo = CType(o, Model.AdminUnderPropInfo)
            Return resultInfo
        Else
            ' The base GetObjectByID is overloaded on Integer, String and Guid, and the parameter
            ' type picks the overload at compile time.
            Return Me.GetObjectByID(uniqueId)
        End If
    End Function
    Public Overloads Function GetAdminUnderProp(ByVal uniqueId As Guid) As Model.AdminUnderPropInfo
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Dim o As Object = SharedBLL.StationWo.callMethod("GetAdminUnderProp", New Object() {uniqueId})
            Dim resultInfo As Model.AdminUnderPropInfo = CType(o, Model.AdminUnderPropInfo)
            Return resultInfo
        Else
            Return Me.GetObjectByID(uniqueId)
        End If
    End Function
    Public Function GetAllAdminUnderProp() As List(Of Model.AdminUnderPropInfo)
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            ' With no arguments, Nothing stands in for the argument array.
            Dim o As Object = SharedBLL.StationWo.callMethod("GetAllAdminUnderProp", Nothing)
            Dim list As List(Of Model.AdminUnderPropInfo) = CType(o, List(Of Model.AdminUnderPropInfo))
            Return list
        Else
            Return Me.GetAllObjects()
        End If
    End Function

    Public Function GetLayerIDList(ByVal LayerID As Integer) As List(Of Model.AdminUnderPropInfo)
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Dim o As Object = SharedBLL.StationWo.callMethod("GetLayerIDList", New Object() {LayerID})
            Dim list As List(Of Model.AdminUnderPropInfo) = CType(o, List(Of Model.AdminUnderPropInfo))
            Return list
        Else
            ' The local path goes straight to the data layer, without the base class's
            ' GetAllObjects or GetObjectByID.
            Return myDal.GetLayerIDList(LayerID)
        End If
    End Function

    Public Function GetLayerIDAndUnderPropID(ByVal LayerID As Integer, ByVal UnderPropID As Integer) As List(Of Model.AdminUnderPropInfo)
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            ' LayerID must come before UnderPropID in the array, matching the parameter order of
            ' the called method.
            Dim o As Object = SharedBLL.StationWo.callMethod("GetLayerIDAndUnderPropID", New Object() {LayerID, UnderPropID})
            Dim list As List(Of Model.AdminUnderPropInfo) = CType(o, List(Of Model.AdminUnderPropInfo))
            Return list
        Else
            Return myDal.GetLayerIDAndUnderPropID(LayerID, UnderPropID)
        End If
    End Function
End Class
End Namespace
