' Reads device slant status records by survey group and survey time, by a time string, by key, or
' all at once. Every public method here, and the ExpandProperty override, first checks LocalLogin.
' For "1" or "2" it routes through SharedBLL.StationWo set to StationDAL.BLL.SlantStatus.
' Otherwise GetInclined builds its own parameterised condition for the DAL, and ExpandProperty
' fills in the related survey group and survey time objects using this instance's DAL connection
' string.
Imports StationDAL.Model
Imports SoilNET.Framework.Data
Imports SoilNET.Framework.Helper
Imports SoilNET.Framework.Core

Namespace BLL
    Public Class SlantStatus
        Inherits BLLBase(Of SlantStatusInfo, StationDAL.DAL.SlantStatus)


        Public Function GetInclined(ByVal GroupID As System.Guid, ByVal TimeID As System.Guid) As SlantStatusInfo
            ' There is no Else: the remote branch returns, and everything after End If runs only
            ' on the local path.
            If LocalLogin = "1" Or LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                ' The two Guids are passed group first, then time, in the same order as this
                ' method's parameters.
                Dim result As Object = SharedBLL.StationWo.callMethod("GetInclined", GroupID, TimeID)
                Return DirectCast(result, SlantStatusInfo)
            End If



            ' The brackets escape the ParamArray keyword so it can serve as a variable name. Each
            ' parameter name must match its placeholder in the condition below.
            Dim [paramArray]() As System.Data.SqlClient.SqlParameter = New System.Data.SqlClient.SqlParameter() { _
            New System.Data.SqlClient.SqlParameter("@GroupID", GroupID), _
            New System.Data.SqlClient.SqlParameter("@TimeID", TimeID)}
            ' The condition lists the time column before the group column, the reverse of the
            ' parameter array. SqlClient binds parameters by name, so the order does not matter.
            ' The DAL's result list goes through GetSingleObjectFromList to produce one
            ' SlantStatusInfo.
            Return Me.GetSingleObjectFromList(Me.myDal.GetObjectByCondition("SurveryTimeID=@TimeID And SurveryGroup=@GroupID", [paramArray], 1, String.Empty))
        End Function
        Public Function GetInclinedByTime(ByVal time As String) As List(Of SlantStatusInfo)
            If LocalLogin = "1" Or LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Dim result As Object = SharedBLL.StationWo.callMethod("GetInclinedByTime", time)
                Return DirectCast(result, List(Of SlantStatusInfo))
            End If
            ' The time string reaches the DAL unparsed; no format is checked here.
            Return myDal.GetInclinedByTime(time)
        End Function
        ''' <summary>
        ''' Overrides BLLBase's ExpandProperty to attach the related survey group and survey time
        ''' objects to a loaded status record.
        ''' </summary>
        Protected Overrides Function ExpandProperty(ByVal obj As SlantStatusInfo) As SlantStatusInfo
            If LocalLogin = "1" Or LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                ' The whole object is sent as the argument, and the result is returned without a
                ' cast. That implicit Object conversion depends on late binding and fails at run
                ' time if the result is another type.
                Dim result As Object = SharedBLL.StationWo.callMethod("ExpandProperty", obj)
                Return result
            Else
                ' Creating SurveryGroup and SurveryTime with myDal.connectionString keeps the
                ' related lookups on the same database as the status row. Each expanded object
                ' costs two more lookups, and obj must not be Nothing.
                obj.SurveryGroupEntity = New BLL.SurveryGroup(Me.myDal.connectionString).GetSurveryGroup(obj.SurveryGroup)
                obj.SurveryTime = New BLL.SurveryTime(Me.myDal.connectionString).GetSurveryTime(obj.SurveryTimeID)
                ' The same instance is changed in place and returned, so the caller's reference
                ' sees the filled properties.
                Return obj
            End If
        End Function
        ''' <summary>
        ''' 创建一个新的设备状态
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            ' Uses the DAL's parameterless constructor and its default connection.
            MyBase.New(New StationDAL.DAL.SlantStatus)
        End Sub

        Public Sub New(ByVal cnnString As String)
            ' The given connection string also reaches the related lookups through
            ' myDal.connectionString in ExpandProperty.
            MyBase.New(New StationDAL.DAL.SlantStatus(cnnString))
        End Sub

#Region " Public Method "

        ''' <summary>
        ''' 根据提供的编号加载一份数据
        ''' </summary>
        ''' <param name="id">设备状态编号</param>
        ''' <returns>成功返回加载好的设备状态对象，否则返回空值</returns>
        ''' <remarks></remarks>
        Public Function GetSlantStatus(ByVal id As Integer) As StationDAL.Model.SlantStatusInfo
            If LocalLogin = "1" Or LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                ' The three GetSlantStatus overloads send one remote name and differ only by key
                ' type.
                Dim result As Object = SharedBLL.StationWo.callMethod("GetSlantStatus", id)
                Return DirectCast(result, StationDAL.Model.SlantStatusInfo)
            Else
                Return MyBase.GetObjectByID(id)
            End If
        End Function
        Public Function GetSlantStatus(ByVal uniqueId As String) As StationDAL.Model.SlantStatusInfo
            If LocalLogin = "1" Or LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Dim result As Object = SharedBLL.StationWo.callMethod("GetSlantStatus", uniqueId)
                Return DirectCast(result, StationDAL.Model.SlantStatusInfo)
            Else
                Return MyBase.GetObjectByID(uniqueId)
            End If
        End Function
        Public Function GetSlantStatus(ByVal uniqueId As System.Guid) As StationDAL.Model.SlantStatusInfo
            If LocalLogin = "1" Or LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Dim result As Object = SharedBLL.StationWo.callMethod("GetSlantStatus", uniqueId)
                Return DirectCast(result, StationDAL.Model.SlantStatusInfo)
            Else
                Return MyBase.GetObjectByID(uniqueId)
            End If
        End Function

        ''' <summary>
        ''' 获取所有的设备状态(无缓存处理)
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetAllSlantStatus() As List(Of StationDAL.Model.SlantStatusInfo)
            If LocalLogin = "1" Or LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Dim result As Object = SharedBLL.StationWo.callMethod("GetAllSlantStatus")
                Return DirectCast(result, System.Collections.Generic.List(Of StationDAL.Model.SlantStatusInfo))
            Else
                ' Returns the full list from BLLBase, uncached as the summary states.
                Return MyBase.GetAllObjects()
            End If
        End Function
#End Region
    End Class
End Namespace
