' Serves survey log records through one of two paths, chosen on every call. When
' SharedBLL.LocalLogin is "1" or "2", the call is forwarded by name to SharedBLL.StationWo.
' Otherwise it runs against the DAL.SurveyLog handed to BLLBase and read as myDal. On the
' forwarding path, StationWo is first pointed at a type whose name is built from this class's
' runtime name, so the method-name strings must match the public methods. On the local path, the
' lookup by time and the time-ordered list attach the related SurveryTime, using myDal's
' connection string.
Namespace BLL
    Partial Public Class SurveyLog
        Inherits BLLBase(Of StationDAL.Model.SurveyLogInfo, DAL.SurveyLog)
        ''' <summary>
        ''' 获取勘测日志实体
        ''' </summary>
        ''' <param name="reportNum">日志编号</param>
        Public Function GetInspectLogInfo(ByVal reportNum As String) As StationDAL.Model.SurveyLogInfo
            ' VB's Or does not short-circuit, so both comparisons always run; any other LocalLogin
            ' value, including Nothing (which compares as an empty string), takes the local
            ' branch.
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                ' Me.GetType().Name is "SurveyLog" here, giving "StationDAL.BLL.SurveyLog". The
                ' type is set again before every call because SurveyLogForSZ and SurveyWorkLog set
                ' their own types on the same StationWo.
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                ' The target is looked up by this string, and the argument travels in an Object
                ' array, so renaming the method without changing the string breaks only the
                ' forwarded path.
                Return SharedBLL.StationWo.callMethod("GetInspectLogInfo", New Object() {reportNum})
            Else
                ' Returned exactly as the DAL builds it, without the ExpandProperty step that
                ' GetInspectLogInfoByTime applies.
                Return myDal.GetInspectLogInfo(reportNum)
            End If

        End Function

        ''' <summary>
        ''' 根据上报时间获取勘测信息实体
        ''' </summary>
        Public Function GetInspectLogInfoByTime(ByVal inspectTime As String) As StationDAL.Model.SurveyLogInfo
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                Return SharedBLL.StationWo.callMethod("GetInspectLogInfoByTime", New Object() {inspectTime})
            Else
                ' The DAL answers with a list that is reduced to one record; ExpandProperty passes
                ' a Nothing result straight back, so no SurveryTime lookup runs when nothing
                ' matched.
                Return ExpandProperty(GetSingleObjectFromList(myDal.GetInspectLogInfoByTime(inspectTime)))
            End If

        End Function

        ''' <summary>
        ''' 获取所有勘测日志信息根据上报时间倒排序
        ''' </summary>
        Public Function GetALLInspectLogOrderByTime() As List(Of StationDAL.Model.SurveyLogInfo)
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                ' Nothing, rather than an empty array, is sent as the argument list for
                ' parameterless calls.
                Return SharedBLL.StationWo.callMethod("GetALLInspectLogOrderByTime", Nothing)
            Else
                ' List expansion here is the ExpandListProperty inherited from BLLBase.
                Return ExpandListProperty(myDal.GetALLInspectLogOrderByTime())
            End If

        End Function

        ''' <summary>
        ''' 根据报告单编制人员获取所属单位
        ''' </summary>
        Public Function GetInspectCompanyByWriterName(ByVal WriterName As String) As List(Of StationDAL.Model.SurveyLogInfo)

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
        Public Function GetInspectLeaderByWriterName(ByVal WriterName As String) As List(Of StationDAL.Model.SurveyLogInfo)
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                Return SharedBLL.StationWo.callMethod("GetInspectLeaderByWriterName", New Object() {WriterName})
            Else
                Return myDal.GetInspectLeaderByWriterName(WriterName)
            End If

        End Function

        ''' <summary>
        ''' Fills SurveryTime from SurveryTimeID, using a new BLL.SurveryTime built on
        ''' myDal.connectionString so that the lookup reads the same database as this instance; the
        ''' object is changed in place and the same reference is returned.
        ''' </summary>
        Protected Overrides Function ExpandProperty(obj As StationDAL.Model.SurveyLogInfo) As StationDAL.Model.SurveyLogInfo
            If obj Is Nothing Then
                Return Nothing
            End If
            obj.SurveryTime = New BLL.SurveryTime(myDal.connectionString).GetSurveryTime(obj.SurveryTimeID)


            Return obj
        End Function

        Public Sub New()
            MyBase.New(New DAL.SurveyLog())
        End Sub

        Public Sub New(cnnString As String)
            ' The string given here also steers the SurveryTime lookups in ExpandProperty, because
            ' they read myDal.connectionString.
            MyBase.New(New DAL.SurveyLog(cnnString))
        End Sub

        Public Function GetSurveyLog(id As Int32) As Model.SurveyLogInfo
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                ' All three GetSurveyLog overloads forward the same name; only the argument's
                ' runtime type (Int32, String or Guid) tells them apart on the forwarded side.
                Return SharedBLL.StationWo.callMethod("GetSurveyLog", New Object() {id})
            Else
                Return MyBase.GetObjectByID(id)
            End If

        End Function
        Public Function GetSurveyLog(uniqueId As String) As Model.SurveyLogInfo
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                Return SharedBLL.StationWo.callMethod("GetSurveyLog", New Object() {uniqueId})
            Else
                Return MyBase.GetObjectByID(uniqueId)
            End If

        End Function
        Public Function GetSurveyLog(uniqueId As Guid) As Model.SurveyLogInfo
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                Return SharedBLL.StationWo.callMethod("GetSurveyLog", New Object() {uniqueId})
            Else
                Return MyBase.GetObjectByID(uniqueId)
            End If

        End Function
        Public Function GetAllSurveyLog() As List(Of Model.SurveyLogInfo)
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                Return SharedBLL.StationWo.callMethod("GetAllSurveyLog", Nothing)
            Else
                ' Unlike GetALLInspectLogOrderByTime, this list is returned without
                ' ExpandListProperty in this class.
                Return MyBase.GetAllObjects()
            End If

        End Function
    End Class
End Namespace
