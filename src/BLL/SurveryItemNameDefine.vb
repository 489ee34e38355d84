' Reads SurveryItemNameDefineInfo records either from the local data layer through BLLBase or,
' when SharedBLL.LocalLogin is "1" or "2", from the remote service via SharedBLL.StationWo. It
' also keeps a lazily created cache tied to this object. Each remote call first points the client
' at this class's type by name, then invokes a method of the same name and casts the result, so
' both paths return the same model type.
Imports StationDAL.DAL
Imports StationDAL.Model

Namespace BLL
Public Class SurveryItemNameDefine
    Inherits BLLBase(Of SurveryItemNameDefineInfo, DAL.SurveryItemNameDefine)

    Public Sub New()
        MyBase.New(New DAL.SurveryItemNameDefine())
    End Sub
    Public Sub New(ByVal cnnString As String)
        MyBase.New(New DAL.SurveryItemNameDefine(cnnString))
    End Sub

    Public Function GetSurveryItemNameDefine(ByVal id As Integer) As SurveryItemNameDefineInfo
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            ' The id, string and Guid overloads all pass the same remote method name, differing
            ' only in the argument sent.
            Return CType(SharedBLL.StationWo.callMethod("GetSurveryItemNameDefine", id), SurveryItemNameDefineInfo)
        Else
            Return MyBase.GetObjectByID(id)
        End If

    End Function

    Public Function GetSurveryItemNameDefine(ByVal uniqueId As String) As SurveryItemNameDefineInfo
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Return CType(SharedBLL.StationWo.callMethod("GetSurveryItemNameDefine", uniqueId), SurveryItemNameDefineInfo)
        Else
            Return MyBase.GetObjectByID(uniqueId)
        End If
    End Function

    Public Function GetSurveryItemNameDefine(ByVal uniqueId As Guid) As SurveryItemNameDefineInfo
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Return CType(SharedBLL.StationWo.callMethod("GetSurveryItemNameDefine", uniqueId), SurveryItemNameDefineInfo)
        Else
            Return MyBase.GetObjectByID(uniqueId)
        End If
    End Function

    ''' <summary>
    ''' Unlike the single-record lookups, this always reads through the local data layer, whatever
    ''' LocalLogin holds.
    ''' </summary>
    Public Function GetAllSurveryItemNameDefine() As Generic.List(Of SurveryItemNameDefineInfo)
        Return MyBase.GetAllObjects()
    End Function

#Region " Cache "

    Public Overrides Sub ClearCache()

        MyBase.ClearCache()

        'Clear the cache.

        If _Cache IsNot Nothing Then
            _Cache.Clear()
        End If

    End Sub


    Private _Cache As StationDAL.Cache.SurveryItemNameDefineCache
    ''' <summary>
    ''' Created on first read with MyBLL pointing back here. ClearCache empties it only if it
    ''' already exists.
    ''' </summary>
    Public Property Cache() As StationDAL.Cache.SurveryItemNameDefineCache
        Get
            If _Cache Is Nothing Then
                _Cache = New StationDAL.Cache.SurveryItemNameDefineCache()
                _Cache.MyBLL = Me
            End If

            Return _Cache
        End Get
        Set(ByVal value As StationDAL.Cache.SurveryItemNameDefineCache)
            _Cache = value
        End Set
    End Property

#End Region
End Class
End Namespace
