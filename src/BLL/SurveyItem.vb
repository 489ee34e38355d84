' Looks up survey item records by project name, by identifier, or all at once. Each call is
' forwarded by name through StationWo when LocalLogin is "1" or "2"; otherwise it is queried
' through the inherited myDal. On the local path, GetProjectByName adds a step that fills in the
' item's curve color, loaded through a CurveColor object on the same connection string. A lazily
' built cache keeps a reference back to this instance.
Namespace BLL
Public Class SurveyItem
    Inherits BLLBase(Of Model.SurveyItemInfo, DAL.SurveyItem)

    ''' <summary>
    ''' Returns the single item from the DAL's project query without expanding CurveColor;
    ''' GetProjectByName runs the same query with expansion.
    ''' </summary>
    Public Function GetProject(ByVal projectName As String) As Model.SurveyItemInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." + Me.GetType.Name))
            Dim obj As Object = StationWo.callMethod("GetProject", projectName)
            Dim returnValue As Model.SurveyItemInfo = obj
            Return returnValue
        Else
            Return GetSingleObjectFromList(myDal.GetProject(projectName))
        End If
    End Function

    ''' <summary>
    ''' A Nothing input is passed straight through. When CurveColorID is Guid.Empty, no lookup runs
    ''' and CurveColor keeps whatever value it had. Otherwise a new CurveColor instance built on
    ''' this DAL's connection string loads the color by ID, so both reads use the same database.
    ''' </summary>
    Protected Overrides Function ExpandProperty(ByVal obj As Model.SurveyItemInfo) As Model.SurveyItemInfo
        If obj Is Nothing Then
            Return Nothing
        End If
        If obj.CurveColorID <> Guid.Empty Then
            obj.CurveColor = New CurveColor(Me.myDal.connectionString).GetObjectByID(obj.CurveColorID)
        End If

        Return obj
    End Function

    ''' <summary>
    ''' On the local path this is the same query as GetProject plus ExpandProperty. The forwarded
    ''' call returns whatever the remote side built, with no expansion here.
    ''' </summary>
    Public Function GetProjectByName(ByVal ProjectName As String) As Model.SurveyItemInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." + Me.GetType.Name))
            Dim obj As Object = StationWo.callMethod("GetProjectByName", ProjectName)
            Dim returnValue As Model.SurveyItemInfo = obj
            Return returnValue
        Else
            Return ExpandProperty(GetSingleObjectFromList(myDal.GetProject(ProjectName)))
        End If
    End Function

#Region " Cache "

    ''' <summary>
    ''' Clears the base cache, then the local cache only if it already exists, so this never creates
    ''' one.
    ''' </summary>
    Public Overrides Sub ClearCache()

        MyBase.ClearCache()

        If _Cache IsNot Nothing Then
            _Cache.Clear()
        End If

    End Sub

    Private _Cache As Cache.SurveyItemInfoCache
    ''' <summary>
    ''' The cache is built on first access with MyBLL pointing back to this instance. Setting it to
    ''' Nothing makes the next read rebuild it.
    ''' </summary>
    Public Property Cache() As Cache.SurveyItemInfoCache
        Get
            If _Cache Is Nothing Then
                _Cache = New Cache.SurveyItemInfoCache
                _Cache.MyBLL = Me
            End If
            Return _Cache
        End Get
        Set(ByVal value As Cache.SurveyItemInfoCache)
            _Cache = value
        End Set
    End Property
#End Region

#Region " Constructor "
    Public Sub New()
        MyBase.New(New DAL.SurveyItem)
    End Sub
    ''' <summary>
    ''' The DAL is bound to the given connection string, which ExpandProperty then reuses for its
    ''' curve color lookups.
    ''' </summary>
    Public Sub New(ByVal cnnString As String)
        MyBase.New(New DAL.SurveyItem(cnnString))
    End Sub
#End Region
    ''' <summary>
    ''' All three overloads send the same remote method name, so only the argument's type
    ''' distinguishes them remotely. Locally, each uses the inherited GetObjectByID overload for its
    ''' key type.
    ''' </summary>
    Public Function GetSurveyItem(ByVal id As Integer) As Model.SurveyItemInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." + Me.GetType.Name))
            Dim obj As Object = StationWo.callMethod("GetSurveyItem", id)
            Dim returnValue As Model.SurveyItemInfo = obj
            Return returnValue
        Else
            Return GetObjectByID(id)
        End If
    End Function

    Public Function GetSurveyItem(ByVal uniqueId As String) As Model.SurveyItemInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." + Me.GetType.Name))
            Dim obj As Object = StationWo.callMethod("GetSurveyItem", uniqueId)
            Dim returnValue As Model.SurveyItemInfo = obj
            Return returnValue
        Else
            Return GetObjectByID(uniqueId)
        End If
    End Function

    Public Function GetSurveyItem(ByVal uniqueId As Guid) As Model.SurveyItemInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." + Me.GetType.Name))
            Dim obj As Object = StationWo.callMethod("GetSurveyItem", uniqueId)
            Dim returnValue As Model.SurveyItemInfo = obj
            Return returnValue
        Else
            Return GetObjectByID(uniqueId)
        End If
    End Function

    ''' <summary>
    ''' On the local path this returns the result of the inherited GetAllObjects.
    ''' </summary>
    Public Function GetAllSurveyItem() As List(Of Model.SurveyItemInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." + Me.GetType.Name))
            Dim obj As Object = StationWo.callMethod("GetAllSurveyItem", Nothing)
            Dim returnValue As List(Of Model.SurveyItemInfo) = obj
            Return returnValue
        Else
            Return GetAllObjects()
        End If
    End Function

End Class
End Namespace
