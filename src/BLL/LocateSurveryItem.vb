' Gives business-layer access to LocateSurveryItemInfo records in one of two modes, chosen on each
' call by SharedBLL.LocalLogin. When LocalLogin is "1" or "2", a method points the shared
' SharedBLL.StationWo proxy at this class, or points a per-station proxy from StationWoForSetting
' at it. It then calls the method of the same name, passed as a string, with the same arguments
' and casts the returned object back. Otherwise the call runs locally through the BLLBase helpers
' or the inherited myDal data object given to the constructor. ExpandProperty fills in related
' alert, locate, item and name-definition entities. The lazily created Cache is cleared together
' with the base cache and the SurveryGroup cache.
Imports StationDAL.Model
Imports StationDAL.DAL

Namespace BLL


''' <summary>
''' Binds BLLBase to LocateSurveryItemInfo as the entity and DAL.LocateSurveryItem as the data
''' object. The inherited myDal, GetObjectByID, GetAllObjects and ExpandListProperty all work on
''' these two types.
''' </summary>
Public Class LocateSurveryItem
    Inherits BLLBase(Of LocateSurveryItemInfo, DAL.LocateSurveryItem)


#Region "Constructor"


    ''' <summary>
    ''' Uses the data object's parameterless constructor, which leaves the choice of connection to
    ''' DAL.LocateSurveryItem.
    ''' </summary>
    Public Sub New()

        MyBase.New(New DAL.LocateSurveryItem)

    End Sub

    ''' <summary>
    ''' Binds the data object to the given connection string. ExpandProperty reads it back through
    ''' myDal.connectionString, so related entities come from the same database.
    ''' </summary>
    Public Sub New(ByVal cnnString As String)

        MyBase.New(New DAL.LocateSurveryItem(cnnString))

    End Sub

#End Region

#Region "Methods"

    Public Function GetLocateSurveryItem(ByVal id As Integer) As LocateSurveryItemInfo

        ' Both "1" and "2" select remote mode. Any other value, including Nothing (which VB
        ' compares as an empty string), runs the local branch below.
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            ' The target class name is built from the runtime type. setType is called before each
            ' callMethod because StationWo is shared, and another BLL may have pointed it
            ' elsewhere.
            SharedBLL.StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            ' The remote method is named by a string, so renaming this method without changing the
            ' string breaks remote calls.
            Dim obj As Object = SharedBLL.StationWo.callMethod("GetLocateSurveryItem", id)
            ' CType throws InvalidCastException if the remote side returns another type. A Nothing
            ' result comes back as Nothing.
            Dim localObj As LocateSurveryItemInfo = CType(obj, LocateSurveryItemInfo)
            Return localObj
        End If

        ' In local mode this integer-key lookup goes through BLLBase and returns the record
        ' without its related entities.
        Return MyBase.GetObjectByID(id)

    End Function

    ''' <summary>
    ''' Only this String overload sends its local result through ExpandProperty, so AlertSetting,
    ''' SurveryLocate, SurveyItem and SurveryItemNameDefineEntity get filled in. The Integer and
    ''' Guid overloads return the bare record.
    ''' </summary>
    Public Function GetLocateSurveryItem(ByVal uniqueId As String) As LocateSurveryItemInfo
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Dim obj As Object = SharedBLL.StationWo.callMethod("GetLocateSurveryItem", uniqueId)
            Dim localObj As LocateSurveryItemInfo = CType(obj, LocateSurveryItemInfo)
            Return localObj
        End If

        ' This line is reached only in local mode, so ExpandProperty takes its local branch. If
        ' GetObjectByID yields Nothing, ExpandProperty returns Nothing.
        Return ExpandProperty(MyBase.GetObjectByID(uniqueId))
    End Function

    Public Function GetLocateSurveryItem(ByVal uniqueId As Guid) As LocateSurveryItemInfo

        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Dim obj As Object = SharedBLL.StationWo.callMethod("GetLocateSurveryItem", uniqueId)
            Dim localObj As LocateSurveryItemInfo = CType(obj, LocateSurveryItemInfo)
            Return localObj
        End If

        Return MyBase.GetObjectByID(uniqueId)

    End Function

    Public Function GetAllLocateSurveryItem() As List(Of LocateSurveryItemInfo)

        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            ' Nothing is passed as the argument because the remote method has no parameters.
            Dim obj As Object = SharedBLL.StationWo.callMethod("GetAllLocateSurveryItem", Nothing)
            Dim localObj As List(Of LocateSurveryItemInfo) = CType(obj, List(Of LocateSurveryItemInfo))
            Return localObj
        End If

        Return MyBase.GetAllObjects

    End Function

    Public Function GetBasicLocateSureryItemByLocateSurveryItem(ByVal locateSurveryItem As String) As List(Of LocateSurveryItemInfo)

        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Dim obj As Object = SharedBLL.StationWo.callMethod("GetBasicLocateSureryItemByLocateSurveryItem", locateSurveryItem)
            Dim localObj As List(Of LocateSurveryItemInfo) = CType(obj, List(Of LocateSurveryItemInfo))
            Return localObj
        End If

        ' Filtering is left entirely to the DAL method of the same name, and the results are not
        ' expanded.
        Return myDal.GetBasicLocateSureryItemByLocateSurveryItem(locateSurveryItem)

    End Function

    Public Function GetBasicLocateSureryItemByLocateID(ByVal locateID As String) As List(Of LocateSurveryItemInfo)
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Dim obj As Object = SharedBLL.StationWo.callMethod("GetBasicLocateSureryItemByLocateID", locateID)
            Dim localObj As List(Of LocateSurveryItemInfo) = CType(obj, List(Of LocateSurveryItemInfo))
            Return localObj
        End If

        ' Locally this calls the DAL method ending in BySurveryLocateID, whose name differs from
        ' the name this method sends to the proxy.
        Return myDal.GetBasicLocateSureryItemBySurveryLocateID(locateID)
    End Function

    Public Function GetBasicLocateSureryItemByWSLocateID(ByVal station As String, ByVal db_ip As String, ByVal db_wapurl As String, ByVal locateID As String) As List(Of LocateSurveryItemInfo)
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            ' Remote mode builds the proxy from station, db_ip and db_wapurl instead of using the
            ' shared StationWo, so the caller picks which station to query. StationWoForSetting is
            ' called once for setType and again for callMethod.
            SharedBLL.StationWoForSetting(station, db_ip, db_wapurl).setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            ' The three connection values are also forwarded as arguments, so the remote method
            ' receives this method's full parameter list.
            Dim obj As Object = SharedBLL.StationWoForSetting(station, db_ip, db_wapurl).callMethod("GetBasicLocateSureryItemByWSLocateID", station, db_ip, db_wapurl, locateID)
            Dim localObj As List(Of LocateSurveryItemInfo) = CType(obj, List(Of LocateSurveryItemInfo))
            Return localObj
        End If

        ' Locally station, db_ip and db_wapurl are not used.
        Return myDal.GetBasicLocateSureryItemBySurveryLocateID(locateID)
    End Function

    ''' <summary>
    ''' 获取所有的基本调查数据项目By数据名称（居民，植物，水质，大气）
    ''' </summary>
    Public Function GetBasicLocateSureryItemByDetailledName(ByVal Name As String) As List(Of LocateSurveryItemInfo)
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Dim obj As Object = SharedBLL.StationWo.callMethod("GetBasicLocateSureryItemByDetailledName", Name)
            Dim localObj As List(Of LocateSurveryItemInfo) = CType(obj, List(Of LocateSurveryItemInfo))
            Return localObj
        End If

        ' The local path is a plain DAL call with no expansion.
        Return myDal.GetBasicLocateSureryItemByDetailledName(Name)
    End Function

    Public Function GetBasicLocateSureryItemByDetailledNameAndLocateID(ByVal DetailledName As String, ByVal SurveyLocateID As String) As LocateSurveryItemInfo

        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Dim obj As Object = SharedBLL.StationWo.callMethod("GetBasicLocateSureryItemByDetailledNameAndLocateID", DetailledName, SurveyLocateID)
            Dim localObj As LocateSurveryItemInfo = CType(obj, LocateSurveryItemInfo)
            Return localObj
        End If

        ' This is the DAL's Basic variant for the name and locate ID pair. It is a different DAL
        ' method from the one GetLocateSureryItemByDetailledNameAndLocateID below uses.
        Return myDal.GetBasicLocateSureryItemByDetailledNameAndLocateID(DetailledName, SurveyLocateID)

    End Function

    Public Function GetLocateSureryItemByDetailledNameAndLocateID(ByVal DetailledName As String, ByVal SurveyLocateID As String) As LocateSurveryItemInfo
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Dim obj As Object = SharedBLL.StationWo.callMethod("GetLocateSureryItemByDetailledNameAndLocateID", DetailledName, SurveyLocateID)
            Dim localObj As LocateSurveryItemInfo = CType(obj, LocateSurveryItemInfo)
            Return localObj
        End If

        Return myDal.GetLocateSureryItemByDetailledNameAndLocateID(DetailledName, SurveyLocateID)
    End Function

    Public Function GetLocateSurveryItemByDetailledName(ByVal Name As String) As LocateSurveryItemInfo

        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Dim obj As Object = SharedBLL.StationWo.callMethod("GetLocateSurveryItemByDetailledName", Name)
            Dim localObj As LocateSurveryItemInfo = CType(obj, LocateSurveryItemInfo)
            Return localObj
        End If

        ' Unlike most lookups here, this result is built in the BLL: a generic query on the
        ' "DetailledName" field, then expansion of every match. The string must match the field
        ' name the DAL expects.
        Dim list As List(Of LocateSurveryItemInfo) = ExpandListProperty(myDal.GetObjectByFieldName("DetailledName", Name))

        ' Every match has already been expanded before GetSingleObjectFromList reduces the list to
        ' the result, so each extra match costs up to four related-entity lookups.
        Return GetSingleObjectFromList(list)

    End Function

    Public Function GetLocateSureryItemListByLocateID(ByVal SurveyLocateID As String) As List(Of LocateSurveryItemInfo)

        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Dim obj As Object = SharedBLL.StationWo.callMethod("GetLocateSureryItemListByLocateID", SurveyLocateID)
            Dim localObj As List(Of LocateSurveryItemInfo) = CType(obj, List(Of LocateSurveryItemInfo))
            Return localObj
        End If

        ' This returns the DAL list as is, without related entities.
        Return myDal.GetLocateSureryItemListByLocateID(SurveyLocateID)

    End Function

    Public Function GetLocateSureryItemListByLocateID_Expanded(ByVal SurveyLocateID As String) As List(Of LocateSurveryItemInfo)

        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Dim obj As Object = SharedBLL.StationWo.callMethod("GetLocateSureryItemListByLocateID_Expanded", SurveyLocateID)
            Dim localObj As List(Of LocateSurveryItemInfo) = CType(obj, List(Of LocateSurveryItemInfo))
            Return localObj
        End If

        ' Same DAL query as GetLocateSureryItemListByLocateID, but each item passes through
        ' ExpandListProperty so its related entities are loaded.
        Return ExpandListProperty(myDal.GetLocateSureryItemListByLocateID(SurveyLocateID))

    End Function

    Public Function GetExistedLocateSureryItemByDetailledName(ByVal DetailledName As String) As LocateSurveryItemInfo
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Dim obj As Object = SharedBLL.StationWo.callMethod("GetExistedLocateSureryItemByDetailledName", DetailledName)
            Dim localObj As LocateSurveryItemInfo = CType(obj, LocateSurveryItemInfo)
            Return localObj
        End If

        ' The local path is a direct DAL call.
        Return myDal.GetExistedLocateSureryItemByDetailledName(DetailledName)
    End Function

    Public Function GetAllLocateSurveyItemID() As Dictionary(Of String, String)
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Dim obj As Object = SharedBLL.StationWo.callMethod("GetAllLocateSurveyItemID", Nothing)
            Dim localObj As Dictionary(Of String, String) = CType(obj, Dictionary(Of String, String))
            Return localObj
        End If

        ' The DAL builds the string-to-string map. This layer passes it through unchanged.
        Return myDal.GetAllLocateSurveyItemID
    End Function

    Public Function GetAllLocateSurveryItemByStation(ByVal station As String, ByVal db_ip As String, ByVal db_wapurl As String) As List(Of LocateSurveryItemInfo)
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            ' Like GetBasicLocateSureryItemByWSLocateID, the remote call targets the proxy for the
            ' given station settings rather than the shared one.
            SharedBLL.StationWoForSetting(station, db_ip, db_wapurl).setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Dim obj As Object = SharedBLL.StationWoForSetting(station, db_ip, db_wapurl).callMethod("GetAllLocateSurveryItemByStation", station, db_ip, db_wapurl)
            Dim localObj As List(Of LocateSurveryItemInfo) = CType(obj, List(Of LocateSurveryItemInfo))
            Return localObj
        End If

        ' Local mode ignores station, db_ip and db_wapurl and returns every record through
        ' GetAllObjects, the same as GetAllLocateSurveryItem.
        Return MyBase.GetAllObjects
    End Function

    ''' <summary>
    ''' In remote mode the entity travels as bytes from SharedBLL.Serializer, and the object that
    ''' comes back is cast and returned. In local mode obj is changed in place and the same instance
    ''' is returned.
    ''' </summary>
    Protected Overrides Function ExpandProperty(ByVal obj As StationDAL.Model.LocateSurveryItemInfo) As StationDAL.Model.LocateSurveryItemInfo
        Dim isRemote As Boolean = SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2"

        If isRemote Then
            SharedBLL.StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Dim byt() As Byte = SharedBLL.Serializer(obj)
            Dim newObj As Object = SharedBLL.StationWo.callMethod("ExpandProperty", byt)
            Dim entityObj As LocateSurveryItemInfo = CType(newObj, LocateSurveryItemInfo)
            Return entityObj
        Else
            ' This guard keeps the Guid checks below from dereferencing Nothing.
            If obj Is Nothing Then
                Return Nothing
            End If
            ' Guid.Empty marks an unset reference, so each related entity is loaded only when its
            ' ID is set; otherwise the property keeps its current value. Each lookup builds a new
            ' BLL on myDal.connectionString.
            If obj.AlertSettingID <> Guid.Empty Then
                obj.AlertSetting = New AlertSetting(Me.myDal.connectionString).GetAlertSetting(obj.AlertSettingID)
            End If
            If obj.SurveryLocateID <> Guid.Empty Then
                obj.SurveryLocate = New SurveryLocate(Me.myDal.connectionString).GetSurveryLocate(obj.SurveryLocateID)
            End If
            If obj.SurveryItemID <> Guid.Empty Then
                obj.SurveyItem = New SurveyItem(Me.myDal.connectionString).GetSurveyItem(obj.SurveryItemID)
            End If
            ' SurveryItemNameDefine holds the Guid itself, and the loaded entity goes into
            ' SurveryItemNameDefineEntity.
            If obj.SurveryItemNameDefine <> Guid.Empty Then
                obj.SurveryItemNameDefineEntity = New SurveryItemNameDefine(Me.myDal.connectionString).GetSurveryItemNameDefine(obj.SurveryItemNameDefine)
            End If
            Return obj
        End If
    End Function
#End Region


#Region "局部缓存类"

    ''' <summary>
    ''' The base cache is always cleared. The local cache and the SurveryGroup cache are cleared
    ''' only once _Cache holds an instance, that is, after Cache has been read or set to a
    ''' non-Nothing value.
    ''' </summary>
    Public Overrides Sub ClearCache()
        MyBase.ClearCache()
        If _Cache IsNot Nothing Then
            _Cache.Clear()

            ' The clear cascades to the SurveryGroup BLL held in BLLInstance, but only inside this
            ' branch, so it is skipped while _Cache is Nothing.
            BLLInstance.SurveryGroup.ClearCache()
        End If
    End Sub
    '使这个class 成为一个局部的缓存对象.
    Private _Cache As StationDAL.Cache.LocateSurveryItemCache
    ''' <summary>
    ''' The cache is created on first Get and linked back to this instance through MyBLL. A cache
    ''' assigned through Set keeps whatever MyBLL it already had, and assigning Nothing makes the
    ''' next Get build a fresh one.
    ''' </summary>
    Public Property Cache() As StationDAL.Cache.LocateSurveryItemCache
        Get
            If _Cache Is Nothing Then
                _Cache = New StationDAL.Cache.LocateSurveryItemCache()
                _Cache.MyBLL = Me
            End If
            Return _Cache
        End Get
        Set(ByVal value As StationDAL.Cache.LocateSurveryItemCache)
            _Cache = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' There is no LocalLogin check here, so this always queries through myDal. It filters on the
    ''' SurveryLocateID field and expands the results, much like
    ''' GetLocateSureryItemListByLocateID_Expanded, which uses a dedicated DAL method instead.
    ''' </summary>
    Public Function GetLocateSureryItemByLocateID(ByVal locateID As String) As List(Of LocateSurveryItemInfo)
        Return ExpandListProperty(myDal.GetObjectByFieldName("SurveryLocateID", locateID))
    End Function

End Class

End Namespace
