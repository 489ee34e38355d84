' Queries and edits measurement data by point, group, project and collection time. Most methods
' pick a path on every call. When LocalLogin is "1" or "2", the call goes through StationWo: the
' target type comes from this class's runtime name, the method is called by its own name with an
' object array, and the reply is cast back with CType. DateTime values, DateTime arrays and model
' objects are first turned into byte arrays by Serializer. Otherwise myDal answers directly.
' Several methods near the end skip this check and always use myDal.
Imports System.Collections.Generic
Imports StationDAL.Model
Imports System.Data
Imports System.Data.SqlClient
Imports StationDAL.DAL
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Runtime.CompilerServices
Namespace BLL
	''' <summary>
	''''''''''''''''''''''''''''''''''''''''''''''''''''''
	'''''''''' 业务逻辑层   ''''''''''''''''''
	'''''''''''''''''''''''''''''''''''''''''''''''''''''''
	''' </summary>

	Public Class SurveryData
		Inherits BLLBase(Of Model.SurveryDataInfo, DAL.SurveryData)

        ''' <summary>
        ''' Deletes the data of every point whose name matches pointName at collection time timeID.
        ''' Several points sharing the name are all handled, and a name with no match deletes
        ''' nothing.
        ''' </summary>
        Sub DelectPointData(ByVal pointName As String, ByVal timeID As Guid)
            ' VB's Or evaluates both comparisons. Only the two string values "1" and "2" take the
            ' remote branch; any other value falls through to the direct database path.
            If LocalLogin = "1" Or LocalLogin = "2" Then
                ' Type.GetType given only a namespace-qualified name returns Nothing if the type
                ' is not found in the calling assembly or the core library. Me.GetType.Name is the
                ' runtime name, so a subclass would target a type with its own name.
                StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                ' The remote side is asked for this same method name, so the lookup-and-delete
                ' loop below runs there, not here. This Sub gets no result or status back.
                StationWo.callMethod("DelectPointData", New Object() {pointName, timeID})
            Else
                ' The first column, row(0), is taken as the point ID in each row of the table
                ' returned for the name.
                For Each row As DataRow In myDal.GetPointIdByPointName(pointName).Rows
                    ' IsPointDataExisted returns the matching record or Nothing rather than a
                    ' Boolean. The record found here is exactly the object handed to Delete.
                    Dim data As Model.SurveryDataInfo = myDal.IsPointDataExisted(row(0), timeID)
                    If data IsNot Nothing Then Delete(data)
                Next
            End If
        End Sub
        '拓展属性
        Protected Overrides Function ExpandProperty(ByVal obj As Model.SurveryDataInfo) As Model.SurveryDataInfo
            ' Nothing is passed straight back to the caller without being touched.
            If obj Is Nothing Then Return Nothing

            ' No extra properties are filled in, so the object is returned unchanged. Any logic
            ' added here takes effect wherever this override is called, including GetData.
            Return obj

        End Function

        ''' <summary>
        ''' 获取某一时间，某组测点的采集数据      GetDataByTimeAndGroup()
        ''' </summary>
        ''' <param name="GroupID">组ID</param>
        ''' <param name="time">采集时间</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetDataByTimeAndGroup(ByVal GroupID As Guid, ByVal time As DateTime) As List(Of Model.SurveryDataInfo)

            ' A different login mode can change the result of the same call between invocations,
            ' because the branch is decided fresh each time.
            If LocalLogin = "1" Or LocalLogin = "2" Then
                ' setType always comes immediately before callMethod. callMethod takes only a
                ' method name and arguments, so the target class is held by StationWo between the
                ' two calls.
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))

                ' The DateTime is not sent as-is. The remote method receives a byte array in the
                ' time position.
                Dim timeBytes() As Byte = Serializer(time)
                ' Arguments go in declaration order. CType throws InvalidCastException if the
                ' reply is of another type, and a Nothing reply comes back as Nothing.
                Return CType(StationWo.callMethod("GetDataByTimeAndGroup", {GroupID, timeBytes}), List(Of StationDAL.Model.SurveryDataInfo))
            Else

                ' On the local path, the DAL's list passes through ExpandListProperty from BLLBase
                ' before it is returned.
                Return ExpandListProperty(myDal.GetDataByTimeAndGroup(GroupID, time))

            End If


        End Function

        ''' <summary>
        ''' 获取若干次采集的，某一组的数据      GetDataByTimesAndGroup()
        ''' </summary>
        ''' <param name="GroupID">组ID</param>
        ''' <param name="times">采集次值</param>
        ''' <returns>多次采集数据情况</returns>
        ''' <remarks></remarks>
        Public Function GetDataByTimesAndGroup(ByVal GroupID As Guid, ByVal times As DateTime()) As Dictionary(Of String, Dictionary(Of String, String))
            ' Same dispatch as GetDataByTimeAndGroup, but for several times at once. The result is
            ' keyed by strings at two levels and holds string values, so callers must parse any
            ' numbers themselves.
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))

                ' The whole DateTime array is serialized as one byte array. The remote call
                ' therefore has exactly two arguments, however many times are requested.
                Dim timesBytes() As Byte = Serializer(times)
                Return CType(StationWo.callMethod("GetDataByTimesAndGroup", {GroupID, timesBytes}), Dictionary(Of String, Dictionary(Of String, String)))

            Else
                ' The local path returns the DAL dictionary directly, with no expansion step.
                Return myDal.GetDataByTimesAndGroup(GroupID, times)
            End If

        End Function

        ''' <summary>
        ''' 返回某个采集数据       GetDataByTimeAndPoint()
        ''' </summary>
        ''' <param name="PointID">测点ID</param>
        ''' <param name="time">采集数据ID</param>
        ''' <returns>返回某个采集数据</returns>
        ''' <remarks></remarks>
        Public Function GetDataByTimeAndPoint(ByVal PointID As Guid, ByVal time As DateTime) As Model.SurveryDataInfo
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))

                ' Only the time is serialized. PointID is a Guid and is sent unchanged.
                Dim timeBytes() As Byte = Serializer(time)
                Return CType(StationWo.callMethod("GetDataByTimeAndPoint", {PointID, timeBytes}), StationDAL.Model.SurveryDataInfo)

            Else
                ' GetSingleObjectFromList narrows the DAL's list to a single record. Unlike the
                ' list queries, no expansion step is applied here.
                Return GetSingleObjectFromList((myDal.GetDataByTimeAndPoint(PointID, time)))
            End If
        End Function

        ''' <summary>
        ''' 返回某测点若干次的采集数据的情况   GetDataByTimesAndPoint
        ''' </summary>
        ''' <param name="PointID">测点ID</param>
        ''' <param name="times">采集数据ID组</param>
        ''' <returns>多次采样情况</returns>
        ''' <remarks></remarks>
        Public Function GetDataByTimesAndPoint(ByVal PointID As Guid, ByVal times As DateTime()) As Dictionary(Of String, String)
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))

                ' As in GetDataByTimesAndGroup, the whole times array becomes one byte argument.
                Dim timesBytes() As Byte = Serializer(times)
                Return CType(StationWo.callMethod("GetDataByTimesAndPoint", {PointID, timesBytes}), Dictionary(Of String, String))

            Else
                ' Returns a single string-to-string dictionary for the point, straight from the
                ' DAL.
                Return myDal.GetDataByTimesAndPoint(PointID, times)
            End If
        End Function

        ''' <summary>
        ''' 新增一个方法，根据测点名成和采集时间和采集项时间获取点
        ''' </summary>
        ''' <param name="pointId">测点id</param>
        ''' <param name="timeID">采集项时间</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetData(ByVal pointId As Guid, ByVal timeID As Guid) As Model.SurveryDataInfo
            ' Both keys are Guids, so nothing is serialized on the remote path.
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                Return CType(StationWo.callMethod("GetData", {pointId, timeID}), StationDAL.Model.SurveryDataInfo)
            Else
                ' The single record is picked first and then expanded. If GetSingleObjectFromList
                ' yields Nothing, ExpandProperty passes it through, so the caller receives Nothing
                ' rather than an exception from this layer.
                Return ExpandProperty(GetSingleObjectFromList(myDal.GetData(pointId, timeID)))
            End If
        End Function
        '20130121
        Public Function IsPointDataExisted(ByVal pointId As Guid, ByVal timeID As Guid) As Model.SurveryDataInfo
            ' Returns the record itself, with Nothing meaning absent. DelectPointData relies on
            ' that to decide whether to delete.
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                Return CType(StationWo.callMethod("IsPointDataExisted", {pointId, timeID}), StationDAL.Model.SurveryDataInfo)
            Else
                ' The local path skips the expansion that GetData applies to the same kind of
                ' lookup.
                Return myDal.IsPointDataExisted(pointId, timeID)
            End If
        End Function
        ''' <summary>
        ''' 根据测点id,起始时间获取该起到时间内的所有数据
        ''' </summary>
        ''' <param name="pointId"></param>
        ''' <param name="startTime"></param>
        ''' <param name="endTime"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetDataByStartTimeAndEndTime(ByVal pointId As Guid, ByVal startTime As String, ByVal endTime As String) As List(Of Model.SurveryDataInfo)
            ' The bounds are strings and are passed unchanged on both paths. Their format is
            ' whatever the DAL query accepts; no parsing or range check happens here.
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))

                Return CType(StationWo.callMethod("GetDataByStartTimeAndEndTime", {pointId, startTime, endTime}), List(Of StationDAL.Model.SurveryDataInfo))
            Else
                ' The list from the time-range query is expanded before it is returned, as in
                ' GetDataByTimeAndGroup.
                Return ExpandListProperty(myDal.GetDataByStartTimeAndEndTime(pointId, startTime, endTime))
            End If
        End Function

        ''' <summary>
        ''' 根据工程id和测值时间获取工程所有测值
        ''' </summary>
        ''' <param name="projectID"></param>
        ''' <param name="time"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetDataByProjectAndTime(ByVal projectID As Guid, ByVal time As String) As List(Of Model.SurveryDataInfo)
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))

                ' The time stays a string here, so, unlike the DateTime-based queries, no
                ' serialization is done.
                Return CType(StationWo.callMethod("GetDataByProjectAndTime", {projectID, time}), List(Of StationDAL.Model.SurveryDataInfo))
            Else
                ' The project-wide list is expanded the same way as the group list.
                Return ExpandListProperty(myDal.GetDataByProjectAndTime(projectID, time))
            End If
        End Function
        ''' <summary>
        ''' 获取指定数量的组有数据的时间情况  GetHasDataTimes()
        ''' <para>调用DAL方法实现</para>
        ''' </summary>
        ''' <param name="groupID">组ID</param>
        ''' <param name="startTime">数据开始时间</param>
        ''' <param name="endTime">数据结束时间</param>
        ''' <param name="count">时间数量</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetHasDataTimes(ByVal groupID As Guid, ByVal startTime As String, ByVal endTime As String, ByVal count As Integer) As List(Of String)
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))

                ' Two overloads of GetHasDataTimes both send the name "GetHasDataTimes". Only the
                ' argument list (four values here, three in the other overload) tells them apart
                ' on the remote side.
                Return CType(StationWo.callMethod("GetHasDataTimes", {groupID, startTime, endTime, count}), List(Of String))
            Else
                ' count is forwarded unchecked. Zero or negative values get no special handling in
                ' this layer.
                Return myDal.GetHasDataTimes(groupID, startTime, endTime, count)
            End If
        End Function
        ''' <summary>
        ''' 根据工程id获取指定数量的组有数据的时间情况
        ''' </summary>
        ''' <param name="project">工程id</param>
        ''' <param name="startTime">开始时间</param>
        ''' <param name="endTime">结束时间</param>
        ''' <param name="count">数据条数</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetHasDataTimeByProjects(ByVal project As Guid, ByVal startTime As String, ByVal endTime As String, ByVal count As Integer) As List(Of String)
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))

                ' The remote name is this BLL method's name, GetHasDataTimeByProjects, while the
                ' local path calls the DAL's GetHasDataTimesByProject. Remote names follow the BLL
                ' names throughout, so renaming a public method here changes what is requested
                ' remotely.
                Return CType(StationWo.callMethod("GetHasDataTimeByProjects", {project, startTime, endTime, count}), List(Of String))
            Else
                Return myDal.GetHasDataTimesByProject(project, startTime, endTime, count)
            End If
        End Function

        ''' <summary>
        ''' 返回某个采集时间的所有采集数据         GetALLDataByTime()
        ''' <para>调用DAL方法实现</para>
        ''' </summary>
        ''' <param name="TimeID"></param>
        ''' <returns>返回某个采集时间的所有采集数据</returns>
        ''' <remarks></remarks>
        Public Function GetALLDataByTime(ByVal TimeID As Guid) As List(Of Model.SurveryDataInfo)
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))

                ' TimeID is a Guid, so it is sent unchanged as the single argument.
                Return CType(StationWo.callMethod("GetALLDataByTime", {TimeID}), List(Of StationDAL.Model.SurveryDataInfo))
            Else
                ' The local path fetches rows by the SurveryTimeID field through the DAL's generic
                ' field lookup. Unlike the other list queries, the result is not passed through
                ' ExpandListProperty.
                Return myDal.GetObjectByFieldName("SurveryTimeID", TimeID)
            End If

        End Function

        ''' <summary>
        ''' 获取某一项目的所有测点的最新值和最新测值时间
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetALLPointAndValueByTime(ByVal Time As SurveryTimeInfo) As Dictionary(Of String, String)
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))

                ' The whole SurveryTimeInfo object, not just an ID, is serialized into the single
                ' remote argument.
                Dim timeBytes() As Byte = Serializer(Time)
                Return CType(StationWo.callMethod("GetALLPointAndValueByTime", {timeBytes}), Dictionary(Of String, String))

            Else
                ' Locally, the object is handed to the DAL as-is.
                Return myDal.GetALLPointAndValueByTime(Time)
            End If

        End Function
        ''' <summary>
        ''' 根据测点组和采集时间获取所有测点信息及其对应的测值
        ''' </summary>
        ''' <param name="groupID">测点组id</param>
        '''<param name="time">采集时间</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetALLPointAndValueByTimeAndGroup(ByVal groupID As Guid, ByVal time As String) As Dictionary(Of String, String)
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))

                ' Group and time go as a Guid and a string, so nothing needs serializing.
                Return CType(StationWo.callMethod("GetALLPointAndValueByTimeAndGroup", {groupID, time}), Dictionary(Of String, String))
            Else
                Return myDal.GetALLPointAndValueByTimeAndGroup(groupID, time)
            End If

        End Function

        ''' <summary>
        ''' 获取指定数量的组有数据的时间情况  GetHasDataTimes()
        ''' <para>调用DAL方法实现</para>
        ''' </summary>
        ''' <param name="startTime">数据开始时间</param>
        ''' <param name="endTime">数据结束时间</param>
        ''' <param name="count">时间数量</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetHasDataTimes(ByVal startTime As String, ByVal endTime As String, ByVal count As Integer) As List(Of String)
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))

                ' This is the three-argument form of the GetHasDataTimes name. It covers all
                ' groups, since no group ID is passed.
                Return CType(StationWo.callMethod("GetHasDataTimes", {startTime, endTime, count}), List(Of String))
            Else
                Return myDal.GetHasDataTimes(startTime, endTime, count)
            End If
        End Function
        ''' <summary>
        ''' 根据工作部位获取对应测点有测值的时间
        ''' </summary>
        ''' <param name="locateID">工作部位id</param>
        ''' <param name="startTime">开始时间</param>
        ''' <param name="endTime">结束时间</param>
        ''' <param name="count">时间个数</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetHasDataTimesByLocate(ByVal locateID As Guid, ByVal startTime As String, ByVal endTime As String, ByVal count As Integer) As List(Of String)
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))

                ' Same pattern as the group and project variants, keyed by a work location ID.
                Return CType(StationWo.callMethod("GetHasDataTimesByLocate", {locateID, startTime, endTime, count}), List(Of String))
            Else
                Return myDal.GetHasDataTimesByLocate(locateID, startTime, endTime, count)
            End If
        End Function
        ''' <summary>
        ''' 根据采集时间获取一个工程的所有测点的最大值和平均值和最小值   GetItem_MaxAndMinValue
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetItem_MaxAndMinValue(ByVal projectID As Guid, ByVal time As String) As Double()
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))

                ' The Double array is cast as returned. Its length and element order come from the
                ' DAL and are not checked here.
                Return CType(StationWo.callMethod("GetItem_MaxAndMinValue", {projectID, time}), Double())
            Else
                Return myDal.GetItem_MaxAndMinValue(projectID, time)
            End If
        End Function
        ''' <summary>
        ''' 根据工程id和采集时间获取最大报警设置值和最小报警设置值
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetItem_MaxAndMinAlarmValue(ByVal projectID As Guid, ByVal time As String) As String()
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))

                ' Alarm limits come back as strings, not doubles, so callers must convert them
                ' before comparing against measured values.
                Return CType(StationWo.callMethod("GetItem_MaxAndMinAlarmValue", {projectID, time}), String())
            Else
                Return myDal.GetItem_MaxAndMinAlarmValue(projectID, time)
            End If
        End Function
        ''' <summary>
        ''' 根据工程ID和采集时间获取所有测点的最新值 及其 对应的报警设置值
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetItem_AllPointValueWithAlarmSetting(ByVal projectID As Guid, ByVal time As String) As DataSet
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))

                ' This is the only query here that returns a DataSet rather than a DataTable.
                Return CType(StationWo.callMethod("GetItem_AllPointValueWithAlarmSetting", {projectID, time}), DataSet)
            Else
                Return myDal.GetItem_AllPointValueWithAlarmSetting(projectID, time)
            End If
        End Function

        ''' <summary>
        ''' 获取一个组的所有测点的最新 最大值和平均值和最小值   GetGroupMaxAndMinValue
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetGroupMaxAndMinValue(ByVal GroupID As Guid, ByVal time As String) As Double()
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))

                ' Group counterpart of GetItem_MaxAndMinValue, again returning an unchecked Double
                ' array.
                Return CType(StationWo.callMethod("GetGroupMaxAndMinValue", {GroupID, time}), Double())
            Else
                Return myDal.GetGroupMaxAndMinValue(GroupID, time)
            End If
        End Function
        ''' <summary>
        ''' 根据工程ID和采集时间获取所有组的所有测点的最新 最大值和平均值和最小值   GetGroupMaxAndMinValueByProject
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetGroupMaxAndMinValueByProject(ByVal lItemID As Guid, ByVal time As String) As DataTable
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))

                ' Returns one DataTable covering all groups of the project, instead of one array
                ' per group.
                Return CType(StationWo.callMethod("GetGroupMaxAndMinValueByProject", {lItemID, time}), DataTable)
            Else
                Return myDal.GetGroupMaxAndMinValueByProject(lItemID, time)
            End If
        End Function

        ''' <summary>
        ''' 根据工程ID和采集时间获取所有组的所有测点的报警 最大设置值和最小设置值   GetGroupMaxAndMinAlarmValueByProject
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetGroupMaxAndMinAlarmValueByProject(ByVal ItemID As Guid, ByVal time As String) As DataTable
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))

                ' Alarm-limit counterpart of GetGroupMaxAndMinValueByProject.
                Return CType(StationWo.callMethod("GetGroupMaxAndMinAlarmValueByProject", {ItemID, time}), DataTable)
            Else
                Return myDal.GetGroupMaxAndMinAlarmValueByProject(ItemID, time)
            End If
        End Function

        ''' <summary>
        ''' 根据测点组和采集时间获取所有测点的最新值及其对应的报警设置值
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetGroup_AllPointValueWithAlarmSettingByGroupID(ByVal GroupID As Guid, ByVal time As String) As DataTable
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))

                ' Returns a DataTable of the group's latest values alongside their alarm settings.
                Return CType(StationWo.callMethod("GetGroup_AllPointValueWithAlarmSettingByGroupID", {GroupID, time}), DataTable)
            Else
                Return myDal.GetGroup_AllPointValueWithAlarmSettingByGroupID(GroupID, time)
            End If
        End Function

        ''' <summary>
        ''' 获取所有测点组的最近两次采集时间内测点的最新值及其对应的报警设置值
        ''' </summary>
        ''' <param name="gstr">测点组ID集合</param>
        ''' <param name="time1">时间节点一</param>
        ''' <param name="time2">时间节点二</param>
        ''' <returns>Dictionary(Of 组ID,Dictionary(Of 测点ID,Dictionary(Of 测值时间,最新值,报警最大设置值,报警最小设置值))为键的组 ，Of String, Dictionary(Of String, Dictionary(Of String, String())))</returns>
        ''' <remarks></remarks>
        Public Function GetAllPointValueWithAlarmSettingByAllGroupIDAndTime(ByVal gstr As Guid, ByVal time1 As String, ByVal time2 As String) As Dictionary(Of String, Dictionary(Of String, Dictionary(Of String, String())))
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))

                ' gstr is a single Guid. The result nests three dictionaries keyed by strings and
                ' ends in string arrays.
                Return CType(StationWo.callMethod("GetAllPointValueWithAlarmSettingByAllGroupIDAndTime", {gstr, time1, time2}), Dictionary(Of String, Dictionary(Of String, Dictionary(Of String, String()))))
            Else
                ' The DAL name is spelled with "ALl". VB is case-insensitive, so it resolves to
                ' the DAL method regardless of that casing.
                Return myDal.GetAllPointValueWithAlarmSettingByALlGroupIDAndTime(gstr, time1, time2)
            End If
        End Function


        ''' <summary>
        ''' 获取某测点的上一次采集数据，返回DataModel   GetPreData()
        ''' </summary>
        ''' <param name="pointID"></param>
        ''' <param name="time"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetPreData(ByVal pointID As Guid, ByVal time As String) As SurveryDataInfo
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                ' The time stays a string, so nothing is serialized.
                Return CType(StationWo.callMethod("GetPreData", {pointID, time}), StationDAL.Model.SurveryDataInfo)
            Else
                ' As in GetDataByTimeAndPoint, the DAL's list is narrowed to one record with no
                ' expansion step.
                Return GetSingleObjectFromList(myDal.GetPreData(pointID, time))
            End If
        End Function

        ''' <summary>
        ''' 获取一个组和一个工程的所有测点及其某个时间点的测值
        ''' </summary>
        ''' <param name="groupID">组id</param>
        ''' <param name="time">时间</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetPointAndData(ByVal groupID As Guid, ByVal time As Guid) As DataTable
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))

                ' Here time is a Guid, an ID rather than a date, so it is sent without
                ' serialization.
                Return CType(StationWo.callMethod("GetPointAndData", {groupID, time}), DataTable)
            Else
                Return myDal.GetPointAndData(groupID, time)
            End If
        End Function
        ''' <summary>
        ''' 根据组id和时间id获取该组所有测点和其对应的测值，多余项为空
        ''' </summary>
        ''' <param name="groupID">组id</param>
        ''' <param name="timeID">时间id</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetPointNameAndDataForDataInput(ByVal groupID As Guid, ByVal timeID As Guid) As DataTable
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))

                ' The remote call uses this BLL name, while the local path calls the DAL's
                ' GetPointAndDataForDataInput.
                Return CType(StationWo.callMethod("GetPointNameAndDataForDataInput", {groupID, timeID}), DataTable)
            Else
                Return myDal.GetPointAndDataForDataInput(groupID, timeID)
            End If
        End Function
        ''' <summary>
        ''' 获取工程的所有测值   GetProjectALLPointAndData()
        ''' </summary>
        ''' <param name="locatItem">工程项目</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetProjectALLPointAndData(ByVal locatItem As Model.LocateSurveryItemInfo, ByVal time As Guid) As DataTable
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))

                ' The LocateSurveryItemInfo object is serialized to bytes. The Guid time goes
                ' unchanged.
                Dim itemBytes() As Byte = Serializer(locatItem)
                Return CType(StationWo.callMethod("GetProjectALLPointAndData", {itemBytes, time}), DataTable)
            Else
                ' Locally, the model object is passed to the DAL directly.
                Return myDal.GetProjectALLPointAndData(locatItem, time)
            End If
        End Function

        ''' <summary>
        ''' 获取一个工程的所有测点及其某个时间点的测值
        ''' <list type="">
        ''' <item>建立时间：2012-7-19</item>
        ''' </list>
        ''' </summary>
        ''' <param name="LocateSurveryItem">工程</param>
        ''' <returns>Datatable表中包含所有测点和其某个时间点的测值</returns>
        ''' <remarks></remarks>
        Public Function GetProjectALLPointAndDataForDataInput(ByVal LocateSurveryItem As Model.LocateSurveryItemInfo, ByVal timeID As Guid) As DataTable
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))

                ' Same split as GetProjectALLPointAndData: the object becomes bytes and timeID
                ' stays a Guid.
                Dim itemBytes() As Byte = Serializer(LocateSurveryItem)
                Return CType(StationWo.callMethod("GetProjectALLPointAndDataForDataInput", {itemBytes, timeID}), DataTable)
            Else
                Return myDal.GetProjectALLPointAndDataForDataInput(LocateSurveryItem, timeID)
            End If
        End Function

        ''' <summary>
        ''' 获取一个工程的所有测点及其某个时间点的测值
        ''' </summary>
        ''' <param name="LocateSurveryItem">工程名称</param>
        ''' <returns>Datatable表中包含所有测点和其某个时间点的测值</returns>
        ''' <remarks></remarks>
        Public Function GetSurveryPointAndSurveryDataAndSurveryTime(ByVal LocateSurveryItem As LocateSurveryItemInfo, ByVal timeID As Guid) As DataTable
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))

                ' Again the project object is serialized and the time ID is not.
                Dim itemBytes() As Byte = Serializer(LocateSurveryItem)
                Return CType(StationWo.callMethod("GetSurveryPointAndSurveryDataAndSurveryTime", {itemBytes, timeID}), DataTable)
            Else
                Return myDal.GetSurveryPointAndSurveryDataAndSurveryTime(LocateSurveryItem, timeID)
            End If
        End Function

        ''' <summary>
        ''' 获取测点在某个时间段内的所有测值
        ''' <para>Top 1000</para>
        ''' </summary>
        ''' <param name="pointID">测点id</param>
        ''' <param name="startTime">起始时间</param>
        ''' <param name="endTime">终止时间</param>
        ''' <returns>测点在某个时间段内的所有测值</returns>
        ''' <remarks></remarks>
        Public Function GetPointDataByTime(ByVal pointID As Guid, ByVal startTime As String, ByVal endTime As String) As DataTable
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))

                ' GetPointDataByTime has two overloads under one remote name. This one sends three
                ' arguments, two of them strings.
                Return CType(StationWo.callMethod("GetPointDataByTime", {pointID, startTime, endTime}), DataTable)
            Else
                Return myDal.GetPointDataByTime(pointID, startTime, endTime)
            End If
        End Function

        ''' <summary>
        ''' 获取测点最近的所有测值
        ''' </summary>
        ''' <param name="pointID">测点id</param>
        ''' <param name="Count">测值数量</param>
        ''' <returns>测点最近的所有测值的Datatable</returns>
        ''' <remarks>来自网上的方法,未经验证</remarks>
        Public Function GetPointDataByTime(ByVal pointID As Guid, ByVal Count As Integer) As DataTable
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))

                ' The two-argument overload sends an Integer count in the second position, so
                ' argument count and types are all that separate it from the three-argument form.
                Return CType(StationWo.callMethod("GetPointDataByTime", {pointID, Count}), DataTable)
            Else
                Return myDal.GetPointDataByTime(pointID, Count)
            End If
        End Function

        ''' <summary>
        ''' 获取所有测点的最新测值
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetALLPointAndValueByNearly() As Dictionary(Of String, String)

            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))

                ' Nothing is passed as the argument array for this parameterless call.
                Return CType(StationWo.callMethod("GetALLPointAndValueByNearly", Nothing), Dictionary(Of String, String))
            Else
                ' Returns the DAL's string-to-string dictionary unchanged.
                Return myDal.GetALLPointAndValueByNearly()
            End If
        End Function

        Public Function GetAllAlarmPointAndValueByNearly() As Dictionary(Of String, Integer)
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))

                ' Same pattern as GetALLPointAndValueByNearly, but the dictionary values are
                ' Integers.
                Return CType(StationWo.callMethod("GetAllAlarmPointAndValueByNearly", Nothing), Dictionary(Of String, Integer))
            Else
                Return myDal.GetAllAlarmPointAndValueByNearly()
            End If
        End Function

        Public Function GetAllAlarmPointAndValueByNearlyTime() As Dictionary(Of String, Double)
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))

                ' Like GetAllAlarmPointAndValueByNearly, but the values are Doubles. The cast must
                ' match exactly, or CType throws.
                Return CType(StationWo.callMethod("GetAllAlarmPointAndValueByNearlyTime", Nothing), Dictionary(Of String, Double))

            Else
                Return myDal.GetAllAlarmPointAndValueByNearlyTime()
            End If
        End Function


        ''' <summary>
        ''' 根据测点名称获取测点id
        ''' </summary>
        ''' <param name="name"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetPointIdByPointName(ByVal name As String) As DataTable
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))

                ' The name is sent as a plain string.
                Return CType(StationWo.callMethod("GetPointIdByPointName", {name}), DataTable)
            Else
                ' DelectPointData reads column 0 of this table as the point ID.
                Return myDal.GetPointIdByPointName(name)
            End If
        End Function

        ''' <summary>
        ''' 根据时间删除采集数据
        ''' </summary>
        ''' <param name="time"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function DeleteDataByTime(ByVal time As DateTime) As Boolean
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))

                ' CType of Nothing to Boolean gives False in VB, so an empty reply reads as an
                ' unsuccessful delete. The DateTime is passed as-is here, not serialized as in the
                ' query methods.
                Return CType(StationWo.callMethod("DeleteDataByTime", {time}), Boolean)
            Else
                Return myDal.DeleteDataByTime(time)
            End If
        End Function


        ''' <summary>
        ''' 返回测点某时间段所有测值
        ''' </summary>
        ''' <param name="id">传入测点id</param>
        ''' <param name="startTime">起始时间</param>
        ''' <param name="endTime">截止时间</param>
        ''' <returns>返回测点某时间段所有测值</returns>
        ''' <remarks></remarks>
        Public Function GetAllDataForExport(ByVal flag As Integer, ByVal id As Guid, ByVal startTime As String, ByVal endTime As String) As DataTable
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))

                ' flag is forwarded untouched. Its meaning is settled by the DAL.
                Return CType(StationWo.callMethod("GetAllDataForExport", {flag, id, startTime, endTime}), DataTable)
            Else
                Return myDal.GetAllDataForExport(flag, id, startTime, endTime)
            End If


        End Function

        ''' <summary>
        ''' 获取指定组和指定时间的数据
        ''' <para>如果groupID为空，则返回全部数据</para>
        ''' </summary>
        ''' <param name="groupID">数据所属组</param>
        ''' <param name="timeID">采集时间</param>
        ''' <returns>数据集</returns>
        ''' <remarks></remarks>
        Public Function GetDataByGroupAndTime(ByVal groupID As String, ByVal timeID As String) As DataTable
            ' No LocalLogin check here: this method and the ones down to ExecuteDataTable always
            ' query myDal directly, whatever the login mode.
            Return myDal.GetDataByGroupAndTime(groupID, timeID)
        End Function

        ''' <summary>
        ''' 数据编辑  UpdataData
        ''' </summary>
        ''' <param name="pointID">测点id</param>
        ''' <param name="timeID">时间id</param>
        ''' <param name="value">测值</param>
        ''' <returns>编辑成功返回1，失败返回可处理的自定义异常 -1</returns>
        ''' <remarks></remarks>
        Public Function UpdataData(ByVal pointID As String, ByVal timeID As String, ByVal value As Double) As Integer
            ' The update runs first. If the DAL throws, the sync-table step below is not reached.
            Dim flag As Integer = myDal.UpdataData(pointID, timeID, value)
            '之后清空同步掉的实测值记录
            UpdataSyn_Table()
            ' UpdataSyn_Table has already run regardless of the value of flag, and flag is the
            ' DAL's result passed back unchanged.
            Return flag

        End Function

        ''' <summary>
        ''' 导出的测值
        ''' </summary>
        ''' <param name="timeID">时间</param>
        ''' <param name="GroupName">组名称</param>
        ''' <param name="pointName">点名</param>
        ''' <param name="ItemID">所属测点</param>
        ''' <returns>成功1，失败可操作的自定义异常 -1</returns>
        ''' <remarks></remarks>
        Public Function ExportExcel(ByVal timeID As String, ByVal GroupName As String, ByVal pointName As String, ByVal ItemID As String, ByVal PointValue As Double) As Integer
            ' This is a direct DAL call with no remote branch, so it always writes through this
            ' process's own connection.
            Return myDal.ExportExcel(timeID, GroupName, pointName, ItemID, PointValue)

        End Function

        ''' <summary>
        ''' 获取某一测点的所有测值时间
        ''' </summary>
        ''' <param name="pointID"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetHasDataTimeByPoint(ByVal pointID As String) As DataTable
            ' pointID is a string here, not a Guid, and is passed as given.
            Return myDal.GetHasDataTimeByPoint(pointID)
        End Function


        ''' <summary>
        ''' 数据查询  GetDataByTime
        ''' </summary>
        ''' <param name="startTime">开始时间</param>
        ''' <param name="endTime">结束时间</param>
        ''' <param name="pointID">测点id</param>
        ''' <returns>对应条件的集合</returns>
        ''' <remarks></remarks>
        Public Function GetDataByTime(ByVal startTime As String, ByVal endTime As String, ByVal pointID As String) As DataTable
            ' Note the parameter order: startTime and endTime come before pointID, unlike most
            ' methods here.
            Return myDal.GetDataByTime(startTime, endTime, pointID)

        End Function

        ''' <summary>
        ''' 获取动态SQL集合
        ''' </summary>
        ''' <param name="cmdTxt"></param>
        ''' <param name="sqlPs"></param>
        ''' <param name="type">0  text , others proc</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function ExecuteDataTable(ByVal cmdTxt As String, ByVal sqlPs() As SqlParameter, ByVal type As Integer, ByVal timeout As Integer) As DataTable
            ' cmdTxt runs as supplied. sqlPs carries the values, and type and timeout are
            ' forwarded unchanged.
            Return myDal.ExecuteDataTable(cmdTxt, sqlPs, type, timeout)

        End Function


        ''' <summary>
        ''' 构造函数1
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            ' The DAL instance built here with its default constructor is handed to BLLBase.
            MyBase.New(New DAL.SurveryData())

        End Sub


        ''' <summary>
        ''' 构造函数2
        ''' </summary>
        ''' <param name="cnnString">数据库连接字符串</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal cnnString As String)
            ' Same as the parameterless constructor, except the DAL is built from the given
            ' connection string.
            MyBase.New(New DAL.SurveryData(cnnString))

        End Sub

		''' <summary>
		''' 根据一个唯一标识符获取一个业务实体
		''' </summary>
		''' <param name="id">主键</param>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Overloads Function GetSurveryData(ByVal id As Integer) As Model.SurveryDataInfo
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))

                ' Three GetSurveryData overloads send the same name with one argument each. They
                ' differ only in its type: Integer, String or Guid.
                Return CType(StationWo.callMethod("GetSurveryData", {id}), Model.SurveryDataInfo)
            Else
                ' Locally, the lookup goes to BLLBase's GetObjectByID with the Integer key.
                Return MyBase.GetObjectByID(id)
            End If
		End Function

		''' <summary>
		''' 根据一个唯一标识符获取一个业务实体
		''' </summary>
		''' <param name="uniqueId">唯一标识符字符串</param>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Overloads Function GetSurveryData(ByVal uniqueId As String) As Model.SurveryDataInfo
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))

                ' The String overload of the same remote name.
                Return CType(StationWo.callMethod("GetSurveryData", {uniqueId}), Model.SurveryDataInfo)
            Else
                ' The string key goes to BLLBase's GetObjectByID unchanged.
                Return MyBase.GetObjectByID(uniqueId)
            End If

		End Function

        Public Overloads Function GetSurveryData(ByVal uniqueId As Guid) As Model.SurveryDataInfo
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))

                ' The Guid overload of the same remote name.
                Return CType(StationWo.callMethod("GetSurveryData", {uniqueId}), Model.SurveryDataInfo)
            Else
                ' Uses the Guid form of GetObjectByID from BLLBase.
                Return MyBase.GetObjectByID(uniqueId)
            End If

        End Function
		''' <summary>
		''' 获取所有的业务实体
		''' </summary>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Overloads Function GetAllSurveryData() As List(Of Model.SurveryDataInfo)
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))

                ' No arguments are sent. Nothing stands for the empty argument array.
                Return CType(StationWo.callMethod("GetAllSurveryData", Nothing), List(Of Model.SurveryDataInfo))
            Else
                ' Returns every record through BLLBase's GetAllObjects, with no filtering in this
                ' layer.
                Return MyBase.GetAllObjects()
            End If
		End Function


	End Class

End Namespace
