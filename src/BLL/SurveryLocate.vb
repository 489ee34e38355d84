' Business-layer access to survey locations, using a per-call switch. When LocalLogin is "1" or
' "2", each method forwards its own name and arguments through StationWo to the StationDAL.BLL
' type named after this class. Otherwise it calls DAL.SurveryLocate or the BLLBase helpers
' directly. Only GetLocateByName passes its local result through ExpandListProperty; the others
' return DAL or base results unchanged. A lazily built SurveryLocateCache linked back to this
' object is emptied together with the base cache by ClearCache.
Imports System.Collections.Generic
Imports StationDAL.Model
Imports StationDAL.DAL

Namespace BLL
    ' <summary>
    ' SurveryLocate
    ' </summary>
    Public Class SurveryLocate
        Inherits BLLBase(Of SurveryLocateInfo, DAL.SurveryLocate)

        Public Function GetTunnelLocate() As List(Of SurveryLocateInfo)
            If LocalLogin = "1" Or LocalLogin = "2" Then
                ' The type name follows the runtime class, and the string given to callMethod must
                ' stay equal to the method's own name.
                StationWo.setType(Type.GetType("StationDAL.BLL." + Me.GetType.Name))
                Return CType(StationWo.callMethod("GetTunnelLocate"), List(Of SurveryLocateInfo))
            Else
                ' Whether a location counts as a tunnel is decided entirely by the DAL's
                ' GetTunnelLocate and GetNotTunnelLocate queries.
                Return myDal.GetTunnelLocate
            End If
        End Function
        Public Function GetNotTunnelLocate() As List(Of SurveryLocateInfo)
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." + Me.GetType.Name))
                Return CType(StationWo.callMethod("GetNotTunnelLocate"), List(Of SurveryLocateInfo))
            Else
                Return myDal.GetNotTunnelLocate
            End If
        End Function
        Public Function GetLocateByName(ByVal Name As String) As List(Of SurveryLocateInfo)
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." + Me.GetType.Name))
                Return CType(StationWo.callMethod("GetLocateByName", Name), List(Of SurveryLocateInfo))
            Else
                ' This is the only local branch in this class that expands its results.
                Return ExpandListProperty(myDal.GetLocateByName(Name))
            End If
        End Function
        ''' <summary>
        ''' 不一定有传感器的测量位置，但有用到
        ''' </summary>
        Public Function GetBasicAllSurveryLocate() As List(Of SurveryLocateInfo)
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." + Me.GetType.Name))
                Return CType(StationWo.callMethod("GetBasicAllSurveryLocate"), List(Of SurveryLocateInfo))
            Else
                Return myDal.GetBasicAllSurveryLocate
            End If
        End Function
        Public Function GetAllObject() As List(Of SurveryLocateInfo)
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." + Me.GetType.Name))
                Return CType(StationWo.callMethod("GetAllObject"), List(Of SurveryLocateInfo))
            Else
                ' This returns BLLBase's GetAllObjects, while GetAllSurveryLocate further down
                ' calls the DAL's own GetAllSurveryLocate. They are separate queries.
                Return MyBase.GetAllObjects
            End If
        End Function
#Region "New Cache"
        Public Overrides Sub ClearCache()
            MyBase.ClearCache()
            ' The field is read rather than the Cache property, so clearing does not create an
            ' unused cache.
            If Not _Cache Is Nothing Then
                _Cache.Clear()
            End If
        End Sub
        Dim _Cache As Cache.SurveryLocateCache
        Public Property Cache() As Cache.SurveryLocateCache
            Get
                ' The cache is built on first read and given MyBLL = Me. An instance set through
                ' the setter is stored as given, without that link.
                If _Cache Is Nothing Then
                    _Cache = New Cache.SurveryLocateCache
                    _Cache.MyBLL = Me
                End If
                Return _Cache
            End Get
            Set(ByVal value As Cache.SurveryLocateCache)
                _Cache = value
            End Set
        End Property
#End Region
        Public Sub New()
            MyBase.New(New DAL.SurveryLocate())
        End Sub
        ''' <summary>
        ''' The connection string goes to the DAL. The parameterless form leaves the connection to
        ''' DAL.SurveryLocate's own constructor.
        ''' </summary>
        Public Sub New(ByVal cnnString As String)
            MyBase.New(New DAL.SurveryLocate(cnnString))
        End Sub

        ''' <summary>
        ''' 根据ID获取测量位置
        ''' </summary>
        Public Function GetSurveryLocate(ByVal id As Integer) As SurveryLocateInfo
            ' All three overloads forward the same name "GetSurveryLocate", so on that route the
            ' argument's runtime type alone tells them apart.
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." + Me.GetType.Name))
                Return CType(StationWo.callMethod("GetSurveryLocate", id), SurveryLocateInfo)
            Else
                Return MyBase.GetObjectByID(id)
            End If
        End Function

        ''' <summary>
        ''' 根据唯一标识获取测量位置
        ''' </summary>
        Public Function GetSurveryLocate(ByVal uniqueId As String) As SurveryLocateInfo
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." + Me.GetType.Name))
                Return CType(StationWo.callMethod("GetSurveryLocate", uniqueId), SurveryLocateInfo)
            Else
                Return MyBase.GetObjectByID(uniqueId)
            End If
        End Function

        ''' <summary>
        ''' 根据唯一标识获取测量位置
        ''' </summary>
        Public Function GetSurveryLocate(ByVal uniqueId As Guid) As SurveryLocateInfo
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." + Me.GetType.Name))
                Return CType(StationWo.callMethod("GetSurveryLocate", uniqueId), SurveryLocateInfo)
            Else
                ' None of the three GetSurveryLocate overloads expands its result.
                Return MyBase.GetObjectByID(uniqueId)
            End If
        End Function

        ''' <summary>
        ''' 获取所有测量位置
        ''' </summary>
        Public Function GetAllSurveryLocate() As List(Of SurveryLocateInfo)
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." + Me.GetType.Name))
                Return CType(StationWo.callMethod("GetAllSurveryLocate"), List(Of SurveryLocateInfo))
            Else
                Return myDal.GetAllSurveryLocate
            End If
        End Function
    End Class
End Namespace
