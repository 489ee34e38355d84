' Serves survey log records of the SurveyLogForSZ kind. Each public method either hands its call
' by name to SharedBLL.StationWo, when SharedBLL.LocalLogin is "1" or "2", or answers it from the
' DAL.SurveyLogForSZ given to BLLBase. Forwarding always sets StationWo's type before calling the
' method, and the two steps must stay in that order. Locally, the record fetched by time and the
' time-ordered list go through ExpandProperty or ExpandListProperty, which attach SurveryTime from
' the same database as the DAL.
Namespace BLL
    Partial Public Class SurveyLogForSZ
        Inherits BLLBase(Of StationDAL.Model.SurveyLogForSZInfo, DAL.SurveyLogForSZ)

        ''' <summary>
        ''' 根据上报时间获取勘测信息实体
        ''' </summary>
        Public Function GetInspectLogInfoByTime(ByVal inspectTime As String) As StationDAL.Model.SurveyLogForSZInfo
            ' Only the exact strings "1" and "2" forward the call; every other value, including an
            ' empty one, reads the local DAL.
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                ' Here the built name is "StationDAL.BLL.SurveyLogForSZ". Because Type.GetType
                ' gets no assembly name, it resolves only types visible from the calling
                ' assembly's context.
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                Return SharedBLL.StationWo.callMethod("GetInspectLogInfoByTime", New Object() {inspectTime})
            Else
                ' GetSingleObjectFromList turns the DAL's list into one record, and ExpandProperty
                ' leaves a Nothing result as it is.
                Return ExpandProperty(GetSingleObjectFromList(myDal.GetInspectLogInfoByTime(inspectTime)))
            End If

        End Function

        ''' <summary>
        ''' 获取所有勘测日志信息根据上报时间倒排序
        ''' </summary>
        Public Function GetALLInspectLogOrderByTime() As List(Of StationDAL.Model.SurveyLogForSZInfo)
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                ' This method takes no arguments, so Nothing is sent in place of the argument
                ' array.
                Return SharedBLL.StationWo.callMethod("GetALLInspectLogOrderByTime", Nothing)
            Else
                ' ExpandListProperty comes from BLLBase; it is the list form of the SurveryTime
                ' expansion.
                Return ExpandListProperty(myDal.GetALLInspectLogOrderByTime())
            End If

        End Function

        ''' <summary>
        ''' 根据报告单编制人员获取所属单位
        ''' </summary>
        Public Function GetInspectCompanyByWriterName(ByVal WriterName As String) As List(Of StationDAL.Model.SurveyLogForSZInfo)

            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                Return SharedBLL.StationWo.callMethod("GetInspectCompanyByWriterName", New Object() {WriterName})
            Else
                ' The writer-name lookups return the DAL list directly, with no SurveryTime
                ' expansion.
                Return myDal.GetInspectCompanyByWriterName(WriterName)
            End If

        End Function

        ''' <summary>
        ''' 根据报告单编制人员获取上级检查人员
        ''' </summary>
        Public Function GetInspectLeaderByWriterName(ByVal WriterName As String) As List(Of StationDAL.Model.SurveyLogForSZInfo)
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                Return SharedBLL.StationWo.callMethod("GetInspectLeaderByWriterName", New Object() {WriterName})
            Else
                Return myDal.GetInspectLeaderByWriterName(WriterName)
            End If

        End Function


        ''' <summary>
        ''' A Nothing input is returned unchanged. Otherwise the SurveryTime record named by
        ''' SurveryTimeID is loaded through a BLL.SurveryTime created for this call, and the same
        ''' object comes back.
        ''' </summary>
        Protected Overrides Function ExpandProperty(obj As StationDAL.Model.SurveyLogForSZInfo) As StationDAL.Model.SurveyLogForSZInfo
            If obj Is Nothing Then
                Return Nothing
            End If
            obj.SurveryTime = New BLL.SurveryTime(myDal.connectionString).GetSurveryTime(obj.SurveryTimeID)


            Return obj
        End Function
        Public Sub New()
            ' Passes a DAL.SurveyLogForSZ built with its own default connection to BLLBase.
            MyBase.New(New DAL.SurveyLogForSZ())
        End Sub

        ''' <summary>
        ''' myDal keeps this connection string, and the SurveryTime lookups above
        ''' reuse it.
        ''' </summary>
        Public Sub New(cnnString As String)
            MyBase.New(New DAL.SurveyLogForSZ(cnnString))
        End Sub

        Public Function GetSurveyLogForSZ(id As Int32) As Model.SurveyLogForSZInfo
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                ' The forwarded name "GetSurveyLogForSZ" is shared by the Int32, String and Guid
                ' overloads; which one runs remotely depends on the type of the single element in
                ' the array.
                Return SharedBLL.StationWo.callMethod("GetSurveyLogForSZ", New Object() {id})
            Else
                Return MyBase.GetObjectByID(id)
            End If

        End Function
        Public Function GetSurveyLogForSZ(uniqueId As String) As Model.SurveyLogForSZInfo
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                Return SharedBLL.StationWo.callMethod("GetSurveyLogForSZ", New Object() {uniqueId})
            Else
                Return MyBase.GetObjectByID(uniqueId)
            End If

        End Function
        Public Function GetSurveyLogForSZ(uniqueId As Guid) As Model.SurveyLogForSZInfo
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                Return SharedBLL.StationWo.callMethod("GetSurveyLogForSZ", New Object() {uniqueId})
            Else
                Return MyBase.GetObjectByID(uniqueId)
            End If

        End Function
        Public Function GetAllSurveyLogForSZ() As List(Of Model.SurveyLogForSZInfo)
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                Return SharedBLL.StationWo.callMethod("GetAllSurveyLogForSZ", Nothing)
            Else
                ' The full list comes from BLLBase.GetAllObjects, with no expansion step in this
                ' class.
                Return MyBase.GetAllObjects()
            End If

        End Function
    End Class
End Namespace
