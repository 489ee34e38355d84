Namespace BLL
    ''' <summary>
    ''' Members from InspectLogForSZ.vb are merged into this class through that file's Partial
    ''' declaration.
    ''' </summary>
    Public Class SurveyLogForSZ
        Inherits BLLBase(Of StationDAL.Model.SurveyLogForSZInfo, DAL.SurveyLogForSZ)
        Public Sub New()
            MyBase.New(New DAL.SurveyLogForSZ())
        End Sub

        ''' <summary>
        ''' myDal keeps this connection string, and the SurveryTime lookups in the partial file
        ''' reuse it.
        ''' </summary>
        Public Sub New(cnnString As String)
            MyBase.New(New DAL.SurveyLogForSZ(cnnString))
        End Sub

        Public Function GetSurveyLogForSZ(id As Int32) As Model.SurveyLogForSZInfo
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                ' The remote name here is "GetSurveyLogForSZ", not "GetSurveyLog", and it must
                ' match this method exactly.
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
                ' No arguments are sent, so Nothing replaces the argument array.
                Return SharedBLL.StationWo.callMethod("GetAllSurveyLogForSZ", Nothing)
            Else
                Return MyBase.GetAllObjects()
            End If

        End Function
    End Class
End Namespace
