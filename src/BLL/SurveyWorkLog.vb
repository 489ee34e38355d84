' Serves survey work log records, either by forwarding each call by name to SharedBLL.StationWo,
' when SharedBLL.LocalLogin is "1" or "2", or by reading the DAL.SurveyWorkLog given to BLLBase.
' Before each forwarded call, StationWo's type is set from this class's runtime name. Locally, the
' record fetched by time is completed by ExpandProperty. The time-ordered list goes through this
' class's own ExpandPropertyList, which fills SurveryTime on each element, and both use myDal's
' connection string.
Namespace BLL
    ''' <summary>
    ''' Not Partial, unlike SurveyLog and SurveyLogForSZ, so the members here are the whole class
    ''' body.
    ''' </summary>
    Public Class SurveyWorkLog
        Inherits BLLBase(Of StationDAL.Model.SurveyWorkLogInfo, DAL.SurveyWorkLog)


        ''' <summary>
        ''' 获取勘测日志实体
        ''' </summary>
        ''' <param name="reportNum">日志编号</param>
        Public Function GetInspectLogInfo(ByVal reportNum As String) As StationDAL.Model.SurveyWorkLogInfo
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                ' The built name is "StationDAL.BLL.SurveyWorkLog"; it is reset on each call
                ' because other BLL classes reuse StationWo with their own types.
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                Return SharedBLL.StationWo.callMethod("GetInspectLogInfo", New Object() {reportNum})
            Else
                ' The report-number lookup returns the DAL record without ExpandProperty.
                Return myDal.GetInspectLogInfo(reportNum)
            End If

        End Function

        ''' <summary>
        ''' 根据上报时间获取勘测信息实体
        ''' </summary>
        Public Function GetInspectLogInfoByTime(ByVal inspectTime As String) As StationDAL.Model.SurveyWorkLogInfo
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                Return SharedBLL.StationWo.callMethod("GetInspectLogInfoByTime", New Object() {inspectTime})
            Else
                ' A lookup with no match reaches ExpandProperty as Nothing and comes back as
                ' Nothing.
                Return ExpandProperty(GetSingleObjectFromList(myDal.GetInspectLogInfoByTime(inspectTime)))
            End If

        End Function

        ''' <summary>
        ''' 获取所有勘测日志信息根据上报时间倒排序
        ''' </summary>
        Public Function GetALLInspectLogOrderByTime() As List(Of StationDAL.Model.SurveyWorkLogInfo)
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                Return SharedBLL.StationWo.callMethod("GetALLInspectLogOrderByTime", Nothing)
            Else
                ' Uses the ExpandPropertyList defined below rather than the inherited
                ' ExpandListProperty.
                Return ExpandPropertyList(myDal.GetALLInspectLogOrderByTime())
            End If

        End Function

        ''' <summary>
        ''' 根据报告单编制人员获取所属单位
        ''' </summary>
        Public Function GetInspectCompanyByWriterName(ByVal WriterName As String) As List(Of StationDAL.Model.SurveyWorkLogInfo)

            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                Return SharedBLL.StationWo.callMethod("GetInspectCompanyByWriterName", New Object() {WriterName})
            Else
                Return myDal.GetInspectCompanyByWriterName(WriterName)
            End If

        End Function

        ''' <summary>
        ''' 根据报告单编制人员获取上级检查人员
        ''' </summary>
        Public Function GetInspectLeaderByWriterName(ByVal WriterName As String) As List(Of StationDAL.Model.SurveyWorkLogInfo)
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                Return SharedBLL.StationWo.callMethod("GetInspectLeaderByWriterName", New Object() {WriterName})
            Else
                Return myDal.GetInspectLeaderByWriterName(WriterName)
            End If

        End Function

        ''' <summary>
        ''' Loads SurveryTime by SurveryTimeID through a new BLL.SurveryTime on
        ''' myDal.connectionString, changing the passed object in place; Nothing is returned
        ''' unchanged.
        ''' </summary>
        Protected Overrides Function ExpandProperty(obj As StationDAL.Model.SurveyWorkLogInfo) As StationDAL.Model.SurveyWorkLogInfo
            If obj Is Nothing Then
                Return Nothing
            End If
            obj.SurveryTime = New BLL.SurveryTime(myDal.connectionString).GetSurveryTime(obj.SurveryTimeID)


            Return obj
        End Function

        ''' <summary>
        ''' Fills SurveryTime on each element in list order, changing the elements in place, and
        ''' returns the same list; an empty list comes back unchanged.
        ''' </summary>
        Protected Function ExpandPropertyList(obj As List(Of StationDAL.Model.SurveyWorkLogInfo)) As List(Of StationDAL.Model.SurveyWorkLogInfo)
            For Each obj_in As StationDAL.Model.SurveyWorkLogInfo In obj
                ' One Nothing element makes the whole result Nothing, and elements before it keep
                ' their filled SurveryTime. For [a, Nothing, c], a is filled, then Nothing is
                ' returned and c is never touched.
                If obj_in Is Nothing Then
                    Return Nothing
                End If
                ' A new BLL.SurveryTime is created for every element, so a list of n records makes
                ' n separate lookups.
                obj_in.SurveryTime = New BLL.SurveryTime(myDal.connectionString).GetSurveryTime(obj_in.SurveryTimeID)

            Next


            Return obj
        End Function

        Public Sub New()
            MyBase.New(New DAL.SurveyWorkLog())
        End Sub

        Public Sub New(cnnString As String)
            ' The connection string reaches the DAL, and through myDal.connectionString it also
            ' reaches every SurveryTime lookup in the two expansion methods.
            MyBase.New(New DAL.SurveyWorkLog(cnnString))
        End Sub

        Public Function GetSurveyLog(id As Int32) As Model.SurveyWorkLogInfo
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                ' The forwarded name is "GetSurveyLog", not a name containing WorkLog; it is
                ' looked up on the StationDAL.BLL.SurveyWorkLog type set just before.
                Return SharedBLL.StationWo.callMethod("GetSurveyLog", New Object() {id})
            Else
                Return MyBase.GetObjectByID(id)
            End If

        End Function
        Public Function GetSurveyLog(uniqueId As String) As Model.SurveyWorkLogInfo
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                Return SharedBLL.StationWo.callMethod("GetSurveyLog", New Object() {uniqueId})
            Else
                Return MyBase.GetObjectByID(uniqueId)
            End If

        End Function
        Public Function GetSurveyLog(uniqueId As Guid) As Model.SurveyWorkLogInfo
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                Return SharedBLL.StationWo.callMethod("GetSurveyLog", New Object() {uniqueId})
            Else
                Return MyBase.GetObjectByID(uniqueId)
            End If

        End Function
        Public Function GetAllSurveyLog() As List(Of Model.SurveyWorkLogInfo)
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                Return SharedBLL.StationWo.callMethod("GetAllSurveyLog", Nothing)
            Else
                ' The full list comes from BLLBase.GetAllObjects and is not passed through
                ' ExpandPropertyList here.
                Return MyBase.GetAllObjects()
            End If

        End Function


    End Class
End Namespace
