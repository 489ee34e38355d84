' Reads alert settings through either the station call or the local data layer, and owns a lazily
' built AlertSettingCache. Lookups pick their route from SharedBLL.LocalLogin. For "1" or "2",
' they rebind the shared StationWo to the matching StationDAL.BLL type and call the method named
' like themselves. For any other value, they go through the base class or myDal. The cache is
' created on first access and given a back-reference to this object. ClearCache empties it along
' with the base class's own cache.
Imports StationDAL.Model
Imports StationDAL.Cache
Namespace BLL
Public Class AlertSetting
    Inherits BLLBase(Of Model.AlertSettingInfo, DAL.AlertSetting)

    Public Sub New()
        MyBase.New(New DAL.AlertSetting())
    End Sub


    Public Sub New(ByVal cnnString As String)
        MyBase.New(New DAL.AlertSetting(cnnString))
    End Sub
    Protected Overrides Function ExpandProperty(ByVal obj As Model.AlertSettingInfo) As Model.AlertSettingInfo
        '需要的话，可以重写次函数，对关联表进行查询
        Return obj
    End Function

    Public Overloads Function GetAlertSetting(ByVal id As Integer) As Model.AlertSettingInfo
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))

            Dim o As Object = SharedBLL.StationWo.callMethod("GetAlertSetting", New Object() {id})
            Dim resultInfo As Model.AlertSettingInfo = CType(o, Model.AlertSettingInfo)
            Return resultInfo
        Else
            Return Me.GetObjectByID(id)
        End If
    End Function
    Public Overloads Function GetAlertSetting(ByVal uniqueId As String) As Model.AlertSettingInfo
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Dim o As Object = SharedBLL.StationWo.callMethod("GetAlertSetting", New Object() {uniqueId})
            Dim resultInfo As Model.AlertSettingInfo = CType(o, Model.AlertSettingInfo)
            Return resultInfo
        Else
            Return Me.GetObjectByID(uniqueId)
        End If
    End Function
    Public Overloads Function GetAlertSetting(ByVal uniqueId As Guid) As Model.AlertSettingInfo
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Dim o As Object = SharedBLL.StationWo.callMethod("GetAlertSetting", New Object() {uniqueId})
            Dim resultInfo As Model.AlertSettingInfo = CType(o, Model.AlertSettingInfo)
            Return resultInfo
        Else
            Return Me.GetObjectByID(uniqueId)
        End If
    End Function
    Public Function GetAllAlertSetting() As List(Of Model.AlertSettingInfo)
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Dim o As Object = SharedBLL.StationWo.callMethod("GetAllAlertSetting", Nothing)
            Dim list As List(Of Model.AlertSettingInfo) = CType(o, List(Of Model.AlertSettingInfo))
            Return list
        Else
            Return Me.GetAllObjects()
        End If
    End Function

#Region "Cache"

    ''' <summary>
    ''' The base class is cleared first. The local cache is then emptied only if it already exists,
    ''' so clearing never creates one.
    ''' </summary>
    Public Overrides Sub ClearCache()
        MyBase.ClearCache()
        If _Cache IsNot Nothing Then
            _Cache.Clear()
        End If
    End Sub
    Private _Cache As AlertSettingCache
    Public Overloads Property Cache() As AlertSettingCache
        Get
            ' The cache is built on first read and reused afterwards. A second instance is created
            ' only after the setter has stored Nothing.
            If _Cache Is Nothing Then
                _Cache = New AlertSettingCache()
                ' Links the new cache back to this BLL instance.
                _Cache.MyBLL = Me
            End If
            Return _Cache
        End Get
        Set(ByVal value As AlertSettingCache)
            ' The setter does not set MyBLL, so a cache assigned here keeps whatever link it
            ' already carries.
            _Cache = value
        End Set
    End Property

#End Region

    Public Function getcountbyAlertId(ByVal aid As Guid) As Boolean
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Dim o As Object = SharedBLL.StationWo.callMethod("getcountbyAlertId", New Object() {aid})
            ' CBool converts the returned Object to Boolean and throws InvalidCastException if the
            ' value cannot be converted.
            Dim flag As Boolean = CBool(o)
            Return flag
        Else
            ' The local path returns the data layer's Boolean result unchanged.
            Return myDal.getcountbyAlertId(aid)
        End If
    End Function

End Class
End Namespace
