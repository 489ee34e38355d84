' Business-layer access to survey groups that picks a route on every call. When LocalLogin is "1"
' or "2", the request is forwarded by method name through StationWo to the StationDAL.BLL type
' named after this class. Otherwise it is answered by the DAL.SurveryGroup instance held by
' BLLBase. Some local results go through ExpandProperty or ExpandListProperty, which attach the
' related location item and alert setting using the same connection string. A lazily created
' SurveryGroupCache points back at this object, and ClearCache empties it together with the base
' cache.
Imports System.Collections.Generic
Imports StationDAL.Model
Imports StationDAL.DAL

Namespace BLL
    Public Class SurveryGroup
        Inherits BLLBase(Of SurveryGroupInfo, DAL.SurveryGroup)
        Public Function GetGroup(ByVal groupName As String, ByVal locateSurveryItemID As String) As SurveryGroupInfo
            ' Every public lookup starts with this test. On the forwarded route the string given
            ' to callMethod must equal the method's own name, so renaming a method also means
            ' changing that string.
            If LocalLogin = "1" Or LocalLogin = "2" Then
                ' Me.GetType.Name is the runtime class name, so a subclass would resolve a
                ' StationDAL.BLL type with its own name. Type.GetType yields Nothing when no type
                ' of that name is found.
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Return CType(StationWo.callMethod("GetGroup", groupName, locateSurveryItemID), SurveryGroupInfo)
            Else
                ' ExpandProperty passes Nothing through unchanged, so no related lookups run when
                ' the DAL finds no group.
                Return ExpandProperty(myDal.GetGroup(groupName, locateSurveryItemID))
            End If
        End Function
        Public Function GetGroupByGroupName(ByVal _LocateName As String, ByVal groupName As String) As SurveryGroupInfo
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Return CType(StationWo.callMethod("GetGroupByGroupName", _LocateName, groupName), SurveryGroupInfo)
            Else
                Return ExpandProperty(myDal.GetGroupByGroupName(_LocateName, groupName))
            End If
        End Function
        Public Function GetGroupByGroupID(ByVal surveryGroup As Guid) As SurveryGroupInfo
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Return CType(StationWo.callMethod("GetGroupByGroupID", surveryGroup), SurveryGroupInfo)
            Else
                Return ExpandProperty(myDal.GetGroupByGroupID(surveryGroup))
            End If
        End Function

        Public Function GetGroupsByProjectName(ByVal projectName As String) As List(Of SurveryGroupInfo)
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." + Me.GetType.Name))
                Return CType(StationWo.callMethod("GetGroupsByProjectName", projectName), List(Of SurveryGroupInfo))
            Else
                Return ExpandListProperty(myDal.GetGroupsByProjectName(projectName))
            End If
        End Function
        Public Function GetGroupsByProjectID(ByVal projectID As Guid) As List(Of SurveryGroupInfo)
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." + Me.GetType.Name))
                Return CType(StationWo.callMethod("GetGroupsByProjectID", projectID), List(Of SurveryGroupInfo))
            Else
                ' Groups are matched on their LocateSurveryItem field using the project ID.
                ' GetGroupsByLocateSurveryItemID_String queries the same field with a string
                ' value.
                Return ExpandListProperty(myDal.GetObjectByFieldName("LocateSurveryItem", projectID, "SurveryGroupName"))
            End If
        End Function

        Public Function GetBasicGroupsByProjectID(ByVal projectID As Guid) As List(Of SurveryGroupInfo)
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." + Me.GetType.Name))
                Return CType(StationWo.callMethod("GetBasicGroupsByProjectID", projectID), List(Of SurveryGroupInfo))
            Else
                ' Unlike GetGroupsByProjectID, this branch returns the DAL list without
                ' ExpandListProperty, so the related entities are not filled in here.
                Return myDal.GetBasicGroupsByProjectID(projectID)
            End If
        End Function

        Public Function GetGroupListByLocateSurveyItemID(ByVal LocateSurveyItemID As Guid) As List(Of SurveryGroupInfo)
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." + Me.GetType.Name))
                Return CType(StationWo.callMethod("GetGroupListByLocateSurveyItemID", LocateSurveyItemID), List(Of SurveryGroupInfo))
            Else
                ' The DAL list is returned as is. The _Expanded variant below makes the same DAL
                ' call and adds ExpandListProperty.
                Return myDal.GetGroupListByLocateSurveyItemID(LocateSurveyItemID)
            End If
        End Function
        Public Function GetGroupListByLocateSurveyItemID_Expanded(ByVal LocateSurveyItemID As Guid) As List(Of SurveryGroupInfo)
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." + Me.GetType.Name))
                Return CType(StationWo.callMethod("GetGroupListByLocateSurveyItemID_Expanded", LocateSurveyItemID), List(Of SurveryGroupInfo))
            Else
                Return ExpandListProperty(myDal.GetGroupListByLocateSurveyItemID(LocateSurveyItemID))
            End If
        End Function
        Public Function GetGroupsByLocateSurveryItemID_String(ByVal LocateSurveryItem As String) As List(Of SurveryGroupInfo)
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." + Me.GetType.Name))
                Return CType(StationWo.callMethod("GetGroupsByLocateSurveryItemID_String", LocateSurveryItem), List(Of SurveryGroupInfo))
            Else
                Return ExpandListProperty(myDal.GetObjectByFieldName("LocateSurveryItem", LocateSurveryItem, "SurveryGroupName"))
            End If
        End Function
        ''' <summary>
        ''' Each group expanded here costs two more lookups, through fresh LocateSurveryItem and
        ''' AlertSetting business objects built on this DAL's connection string. That keeps the
        ''' related data in the same database as the group.
        ''' </summary>
        Protected Overrides Function ExpandProperty(ByVal obj As SurveryGroupInfo) As SurveryGroupInfo
            If obj Is Nothing Then Return Nothing
            obj.LocateSurveryItemEntity = New BLL.LocateSurveryItem(myDal.connectionString).GetLocateSurveryItem(obj.LocateSurveryItem)
            obj.AlertSetting = New AlertSetting(myDal.connectionString).GetAlertSetting(obj.AlertSettingID)
            Return obj
        End Function
        Public Overrides Sub ClearCache()
            MyBase.ClearCache()
            ' The field is tested instead of the Cache property, so clearing never creates a cache
            ' that was not yet in use.
            If Not _Cache Is Nothing Then
                _Cache.Clear()
            End If
        End Sub
        ''' <summary>
        ''' Stays Nothing until Cache is first read or assigned.
        ''' </summary>
        Dim _Cache As Cache.SurveryGroupCache
        Public Property Cache() As Cache.SurveryGroupCache
            Get
                ' The cache is created on first read and given MyBLL = Me so it can reach this
                ' object. An instance assigned through the setter is stored without that link.
                If _Cache Is Nothing Then
                    _Cache = New Cache.SurveryGroupCache
                    _Cache.MyBLL = Me
                End If
                Return _Cache
            End Get
            Set(ByVal value As Cache.SurveryGroupCache)
                _Cache = value
            End Set
        End Property
        Public Function GetNotNullGroupByProjectName(ByVal projectName As String) As List(Of SurveryGroupInfo)
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." + Me.GetType.Name))
                Return CType(StationWo.callMethod("GetNotNullGroupByProjectName", projectName), List(Of SurveryGroupInfo))
            Else
                Dim list As New List(Of SurveryGroupInfo)
                ' When GetAllObjects is empty the loop is skipped and an empty list, not Nothing,
                ' is returned.
                If myDal.GetAllObjects.Count > 0 Then
                    ' The project's groups are expanded first and then filtered. For example, DAL
                    ' results A, <无组>, B yield A and B in that order.
                    For Each item As SurveryGroupInfo In ExpandListProperty(myDal.GetGroupsByProjectName(projectName))
                        '设置无组时，不返回
                        If item.SurveryGroupName = "<无组>" Then
                            Continue For
                        End If
                        list.Add(item)
                    Next
                End If
                Return list
            End If
        End Function
        Public Function GetGroupByName(ByVal GroupName As String) As SurveryGroupInfo
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Return CType(StationWo.callMethod("GetGroupByName", GroupName), SurveryGroupInfo)
            Else
                ' The DAL query is made once to count and again to take the first match. If
                ' several groups share the name, only the first one the DAL returns is used, and
                ' it is not expanded.
                If myDal.GetObjectByFieldName("SurveryGroupName", GroupName).Count > 0 Then
                    Return myDal.GetObjectByFieldName("SurveryGroupName", GroupName)(0)
                Else
                    Return Nothing
                End If

            End If
        End Function
        Public Function GetGroupByLocateSurveryItemAndGroupName(ByVal projectId As Guid, ByVal mGroupName As String) As SurveryGroupInfo
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." + Me.GetType.Name))
                Return CType(StationWo.callMethod("GetGroupByLocateSurveryItemAndGroupName", projectId, mGroupName), SurveryGroupInfo)
            Else
                ' The project ID and group name are passed to the DAL's
                ' GetGroupByProjectIDAndGroupName, and the result is returned without
                ' ExpandProperty.
                Return myDal.GetGroupByProjectIDAndGroupName(projectId, mGroupName)

            End If
        End Function
        ''' <summary>
        ''' The parameterless form leaves the connection to DAL.SurveryGroup's own constructor. The
        ''' string form sets the connection that ExpandProperty later reuses through
        ''' myDal.connectionString.
        ''' </summary>
        Public Sub New()
            MyBase.New(New DAL.SurveryGroup())
        End Sub
        Public Sub New(ByVal cnnString As String)
            MyBase.New(New DAL.SurveryGroup(cnnString))
        End Sub
#Region "GetObjectByID"
        ''' <summary>
        ''' All three overloads send the same name "GetSurveryGroup" on the forwarded route, so only
        ''' the argument's runtime type tells them apart there.
        ''' </summary>
        Public Function GetSurveryGroup(ByVal id As Integer) As SurveryGroupInfo
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Return CType(StationWo.callMethod("GetSurveryGroup", id), SurveryGroupInfo)
            Else
                ' Of the three overloads, only the Guid one expands its result.
                Return MyBase.GetObjectByID(id)
            End If
        End Function

        Public Function GetSurveryGroup(ByVal uniqueId As String) As SurveryGroupInfo
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Return CType(StationWo.callMethod("GetSurveryGroup", uniqueId), SurveryGroupInfo)
            Else
                Return MyBase.GetObjectByID(uniqueId)
            End If
        End Function

        Public Function GetSurveryGroup(ByVal uniqueId As Guid) As SurveryGroupInfo
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Return CType(StationWo.callMethod("GetSurveryGroup", uniqueId), SurveryGroupInfo)
            Else
                Return ExpandProperty(MyBase.GetObjectByID(uniqueId))
            End If
        End Function

        Public Function GetAllSurveryGroup() As List(Of SurveryGroupInfo)
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Return CType(StationWo.callMethod("GetAllSurveryGroup"), List(Of SurveryGroupInfo))
            Else
                ' The base list is returned directly, with no ExpandListProperty step.
                Return MyBase.GetAllObjects
            End If
        End Function

#End Region
    End Class
End Namespace
