' Reads and writes survey point records, choosing for most reads between a remote call and the
' local data-access object. When SharedBLL.LocalLogin is "1" or "2", a read calls setType on the
' shared SharedBLL.StationWo with a type name built from this class, then calls callMethod with a
' method name and the arguments boxed in an object array, and casts the returned object back.
' Otherwise it uses myDal, which the constructors create, and some reads pass the DAL result
' through ExpandListProperty. The DataTable reads and both inserts have no remote branch and
' always go to myDal.
Namespace BLL
Public Class SurveryPoint
    Inherits BLLBase(Of Model.SurveryPointInfo, StationDAL.DAL.SurveryPoint)

    Public Function GetPointsByGroupID(ByVal groupID As Guid) As List(Of Model.SurveryPointInfo)
        ' Only the exact strings "1" and "2" select the remote path; any other value, for example
        ' "0", uses the local DAL.
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            ' Me.GetType() gives the runtime type, so for this class the name is
            ' "StationDAL.BLL.SurveryPoint", and a subclass would send its own class name.
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            ' CType turns a Nothing result into Nothing, but a returned object of another type
            ' throws InvalidCastException.
            Return CType(SharedBLL.StationWo.callMethod("GetPointsByGroupID", New Object() {groupID}), List(Of Model.SurveryPointInfo))
        Else
            Return myDal.GetPointsByGroupID(groupID)
        End If

    End Function

    Public Function GetPointsCountByGroupID(ByVal groupID As Guid) As Integer

        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            ' CInt(Nothing) is 0, so a remote call that returns nothing reads as a count of zero.
            Return CInt(SharedBLL.StationWo.callMethod("GetPointsCountByGroupID", New Object() {groupID}))
        Else
            Return myDal.GetPointsCountByGroupID(groupID)
        End If


    End Function

    Public Function GetPointById(ByVal pointId As Guid) As Model.SurveryPointInfo

        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Return CType(SharedBLL.StationWo.callMethod("GetPointById", New Object() {pointId}), Model.SurveryPointInfo)
        Else
            Return myDal.GetPointById(pointId)
        End If

    End Function

    Public Function GetPoint(ByVal locateName As String, ByVal pointName As String) As Model.SurveryPointInfo
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            ' The remote call is named "GetPoint" while the local path calls
            ' GetPointByLocateNameAndPointName, so renaming either side must keep each string
            ' matched to its own target.
            Return CType(SharedBLL.StationWo.callMethod("GetPoint", New Object() {locateName, pointName}), Model.SurveryPointInfo)
        Else
            Return myDal.GetPointByLocateNameAndPointName(locateName, pointName)
        End If
    End Function

    Public Function GetPointByProjectID(ByVal projectGUID As Guid) As List(Of Model.SurveryPointInfo)

        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Return CType(SharedBLL.StationWo.callMethod("GetPointByProjectID", New Object() {projectGUID}), List(Of Model.SurveryPointInfo))
        Else
            ' Unlike GetPointByProjectIDfast, the DAL list goes through ExpandListProperty before
            ' it is returned.
            Return ExpandListProperty(myDal.GetPointByProjectID(projectGUID))
        End If


    End Function

    ''' <summary>
    ''' 获取指定工程下的所有测点
    ''' </summary>
    Public Function GetPointByProjectIDfast(ByVal projectGUID As Guid) As List(Of Model.SurveryPointInfo)

        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Return CType(SharedBLL.StationWo.callMethod("GetPointByProjectIDfast", New Object() {projectGUID}), List(Of Model.SurveryPointInfo))
        Else

            ' Returns the same DAL call as GetPointByProjectID but skips the ExpandListProperty
            ' pass; this class sets no extra properties on these points.
            Return myDal.GetPointByProjectID(projectGUID)

        End If


    End Function


    Public Function GetPointByGroup(ByVal groupID As Guid) As List(Of Model.SurveryPointInfo)

        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Return CType(SharedBLL.StationWo.callMethod("GetPointByGroup", New Object() {groupID}), List(Of Model.SurveryPointInfo))
        Else
            ' Filters on the SurveryGroup field with groupID and, unlike GetPointsByGroupID,
            ' expands the list before returning it.
            Return ExpandListProperty(myDal.GetObjectByFieldName("SurveryGroup", groupID, "SurveryPointName"))
        End If
    End Function

    Public Function GetPointsByGroupIDAndPointName(ByVal groupID As Guid, ByVal mPointName As String) As Model.SurveryPointInfo
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Return CType(SharedBLL.StationWo.callMethod("GetPointsByGroupIDAndPointName", New Object() {groupID, mPointName}), Model.SurveryPointInfo)
        Else
            Return myDal.GetPointsByGroupIDAndPointName(groupID, mPointName)
        End If
    End Function

    Public Function GetPointsByPointName(ByVal mPointName As String, ByVal LocateSurveryItem As Guid) As Model.SurveryPointInfo
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Return CType(SharedBLL.StationWo.callMethod("GetPointsByPointName", New Object() {mPointName, LocateSurveryItem}), Model.SurveryPointInfo)
        Else
            Return myDal.GetPointsByPointName(mPointName, LocateSurveryItem)
        End If
    End Function


    ''' <summary>
    ''' 获取所有测点对象
    ''' </summary>
    Public Function GetAllPoints() As List(Of Model.SurveryPointInfo)
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            ' Parameterless remote methods pass Nothing rather than an empty array as the argument
            ' list.
            Return CType(SharedBLL.StationWo.callMethod("GetAllPoints", Nothing), List(Of Model.SurveryPointInfo))
        Else
            Return myDal.GetAllPoints()
        End If
    End Function


    Public Function GetTopWallPointByGroupID(ByVal groupId As Guid) As Model.SurveryPointInfo

        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Return CType(SharedBLL.StationWo.callMethod("GetTopWallPointByGroupID", New Object() {groupId}), Model.SurveryPointInfo)
        Else
            Return myDal.GetTopWallPointByGroupID(groupId)
        End If

    End Function

    ''' <summary>
    ''' In remote mode even the expansion step goes to the remote object, which receives the whole
    ''' point and returns the object to use.
    ''' </summary>
    Protected Overrides Function ExpandProperty(obj As Model.SurveryPointInfo) As Model.SurveryPointInfo
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Return CType(SharedBLL.StationWo.callMethod("ExpandProperty", New Object() {obj}), Model.SurveryPointInfo)
        Else
            ' A missing point stays Nothing, so callers must check the result before reading its
            ' properties.
            If obj Is Nothing Then
                Return Nothing
            End If
            ' The alert setting is loaded only inside this branch, so a point with an empty group
            ' Guid keeps AlertSetting unset even when AlertSettingID has a value.
            If obj.SurveryGroup <> System.Guid.Empty Then
                ' New BLL objects are built from myDal.connectionString, so the group and the
                ' alert setting are read with the same connection string as the point.
                obj.SurveryGroupEntity = New StationDAL.BLL.SurveryGroup(myDal.connectionString).GetSurveryGroup(obj.SurveryGroup)
                obj.AlertSetting = New StationDAL.BLL.AlertSetting(myDal.connectionString).GetAlertSetting(obj.AlertSettingID)
            End If
            Return obj
        End If

    End Function

    ''' <summary>
    ''' 根据组ID查询所有测点
    ''' </summary>
    Public Function GetPointsByGroupID(ByVal groupID As String) As DataTable
        ' This String overload has no remote branch and returns a DataTable from myDal whatever
        ' LocalLogin holds, unlike the Guid overload above.
        Return myDal.GetPointsByGroupID(groupID)
    End Function

    Public Function InsertPoint(ByVal pointName As String, ByVal SurveryGroup As String, ByVal SurveryPointX As Double, _
                                ByVal SurveryPointY As Double, ByVal SurveryPointZ As Double, ByVal Eccentricity As Double, _
                                ByVal AlertSettingID As String) As Integer
        ' Writes go straight to myDal in every mode and return the DAL's Integer result unchanged.
        Return myDal.InsertPoint(pointName, SurveryGroup, SurveryPointX, SurveryPointY, SurveryPointZ, Eccentricity, AlertSettingID)
    End Function


    Public Function InsertPoint(ByVal pointName As String, ByVal SurveryGroup As String, ByVal SurveryPointX As Double, _
                            ByVal SurveryPointY As Double, ByVal SurveryPointZ As Double, ByVal Eccentricity As Double, _
                            ByVal UpperLimitAlertValue As Double, ByVal LowerLimitAlertValue As Double, ByVal UpperLimitPreAlertValue As Double, _
                            ByVal LowerLimitPreAlertValue As Double) As Integer
        ' The overload that takes four limit values passes them to the DAL in the order upper
        ' alert, lower alert, upper pre-alert, lower pre-alert, with no AlertSettingID.
        Return myDal.InsertPoint(pointName, SurveryGroup, SurveryPointX, SurveryPointY, SurveryPointZ, Eccentricity, UpperLimitAlertValue, LowerLimitAlertValue, UpperLimitPreAlertValue, LowerLimitPreAlertValue)
    End Function


    Public Function GetPointsByPointID(ByVal pointID As String) As DataTable
        ' Like the other DataTable reads, this one always uses the local DAL.
        Return myDal.GetPointsByPointID(pointID)
    End Function

    Public Sub New()
        ' The DAL is created with no connection string, so it uses whatever its own parameterless
        ' constructor sets up.
        MyBase.New(New DAL.SurveryPoint)
    End Sub
    Public Sub New(ByVal cnnString As String)
        ' The string given here becomes myDal.connectionString, which ExpandProperty reuses for
        ' the group and alert-setting lookups.
        MyBase.New(New DAL.SurveryPoint(cnnString))
    End Sub

    Public Function GetSurveryPoint(ByVal id As Integer) As StationDAL.Model.SurveryPointInfo
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Return CType(SharedBLL.StationWo.callMethod("GetSurveryPoint", New Object() {id}), Model.SurveryPointInfo)
        Else
            ' The Integer overload goes to the base GetObjectByID, and the local path has no
            ' ExpandProperty call of its own here.
            Return MyBase.GetObjectByID(id)
        End If

    End Function

    Public Function GetSurveryPoint(ByVal uniqueId As String) As StationDAL.Model.SurveryPointInfo
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            ' All three GetSurveryPoint overloads send the same method name remotely and differ
            ' only in the type of the single argument in the array.
            Return CType(SharedBLL.StationWo.callMethod("GetSurveryPoint", New Object() {uniqueId}), Model.SurveryPointInfo)
        Else
            Return MyBase.GetObjectByID(uniqueId)
        End If

    End Function

    Public Function GetSurveryPoint(ByVal uniqueId As Guid) As StationDAL.Model.SurveryPointInfo
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Return CType(SharedBLL.StationWo.callMethod("GetSurveryPoint", New Object() {uniqueId}), Model.SurveryPointInfo)
        Else
            Return MyBase.GetObjectByID(uniqueId)
        End If

    End Function

    Public Function GetAllSurveryPoint() As List(Of StationDAL.Model.SurveryPointInfo)
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            ' Like GetAllPoints this passes Nothing as the argument list, but the local path uses
            ' the base GetAllObjects instead of a DAL query.
            Return CType(SharedBLL.StationWo.callMethod("GetAllSurveryPoint", Nothing), List(Of StationDAL.Model.SurveryPointInfo))
        Else
            Return MyBase.GetAllObjects()
        End If
    End Function
End Class

End Namespace
