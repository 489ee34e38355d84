Namespace BLL
    ''' <summary>
    ''' This declaration has no Partial, but the members in InspectLog.vb still join this class
    ''' because that declaration is Partial.
    ''' </summary>
    Public Class SurveyLog
        Inherits BLLBase(Of StationDAL.Model.SurveyLogInfo, DAL.SurveyLog)

        Public Sub New()
            MyBase.New(New DAL.SurveyLog())
        End Sub

        ''' <summary>
        ''' The connection string is handed to the data layer and later used for the SurveryTime
        ''' lookups.
        ''' </summary>
        Public Sub New(cnnString As String)
            MyBase.New(New DAL.SurveyLog(cnnString))
        End Sub

        Public Function GetSurveyLog(id As Int32) As Model.SurveyLogInfo
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                ' The Int32, String and Guid overloads all send "GetSurveyLog". Only the argument
                ' type tells them apart.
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
                ' Nothing stands for an empty argument list for this parameterless remote call.
                Return SharedBLL.StationWo.callMethod("GetAllSurveyLog", Nothing)
            Else
                Return MyBase.GetAllObjects()
            End If

        End Function
    End Class
End Namespace
