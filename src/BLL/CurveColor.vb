' Provides curve colour records by id, unique key or colour name, with the same LocalLogin-based
' choice between sending calls through StationWo and reading locally. It also owns a lazily
' created CurveColorCache that holds a reference back to this BLL. ClearCache empties both the
' base cache and that cache.
Imports StationDAL.Cache
Namespace BLL
Public Class CurveColor
    Inherits StationDAL.BLL.BLLBase(Of Model.CurveColorInfo, DAL.CurveColor)

    Public Sub New()
        MyBase.New(New DAL.CurveColor())
    End Sub

    Public Sub New(ByVal cnnString As String)
        MyBase.New(New DAL.CurveColor(cnnString))
    End Sub
    Public Function GetCurveColor(ByVal id As Integer) As Model.CurveColorInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            Dim o As Object
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            o = StationWo.callMethod("GetCurveColor", New Object() {id})
            Return o
        Else
            Return MyBase.GetObjectByID(id)
        End If
    End Function
    Public Function GetCurveColor(ByVal uniqueId As String) As Model.CurveColorInfo
       If LocalLogin = "1" Or LocalLogin = "2" Then
            Dim o As Object
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            o = StationWo.callMethod("GetCurveColor", New Object() {uniqueId})
            Return o
        Else
            Return MyBase.GetObjectByID(uniqueId)
        End If
    End Function
    Public Function GetCurveColor(ByVal uniqueId As Guid) As Model.CurveColorInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            Dim o As Object
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            o = StationWo.callMethod("GetCurveColor", New Object() {uniqueId})
            Return o
        Else
            Return MyBase.GetObjectByID(uniqueId)
        End If
    End Function
    Public Function GetAllCurveColor() As List(Of Model.CurveColorInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            Dim o As Object
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            o = StationWo.callMethod("GetAllCurveColor", Nothing)
            Return o
        Else
            Return MyBase.GetAllObjects()
        End If
    End Function

#Region "用于界面调用的相关方法，封装Cache,配置缓存依赖或过期策略"

    ''' <summary>
    ''' This field stays Nothing until the Cache property is first read or set.
    ''' </summary>
    Private _Cache As CurveColorCache

    Public Overrides Sub ClearCache()
        MyBase.ClearCache()
        ' The check keeps ClearCache from creating a cache only to clear it when Cache was never
        ' used.
        If _Cache IsNot Nothing Then
            _Cache.Clear()
        End If
    End Sub


    ''' <summary>
    ''' 该属性方便那种需要延迟加载 或 重复加载的情形
    ''' Cache.GetItems...拿到函数放回的集合之后 放入_Cache
    ''' 当_Cache数据发生变化之后 调用这个属性 _Cache.IsLoaded自动更新
    ''' </summary>
    Public Overloads Property Cache() As CurveColorCache
        Get
            ' The first read builds the cache and sets its MyBLL to this instance, so later reads
            ' return the same object. Assigning Nothing through the setter makes the next read
            ' build a fresh cache wired to this BLL.
            If _Cache Is Nothing Then
                _Cache = New CurveColorCache()
                _Cache.MyBLL = Me
            End If
            Return _Cache
        End Get
        Set(ByVal value As CurveColorCache)
            _Cache = value
        End Set
    End Property

#End Region
    Public Function GetCurveColorByName(ByVal ColorName As String) As Model.CurveColorInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            Dim o As Object
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            o = StationWo.callMethod("GetCurveColorByName", New Object() {ColorName})
            Return o
        Else
            ' The lookup matches the CurveColorName field against ColorName. With no match,
            ' Nothing is returned; with several matches, for example two rows with the same name,
            ' only item 0 is returned.
            If myDal.GetObjectByFieldName("CurveColorName", ColorName).Count > 0 Then
                Return myDal.GetObjectByFieldName("CurveColorName", ColorName).Item(0)
            Else
                Return Nothing
            End If
        End If
    End Function
End Class
End Namespace
