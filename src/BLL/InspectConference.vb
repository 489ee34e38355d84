' Reads inspection conference records either through StationWo or through the local data layer,
' depending on LocalLogin. Each getter checks whether LocalLogin is "1" or "2". If so, it points
' StationWo at the type named StationDAL.BLL plus this object's runtime class name. It then calls
' the method of the same name with the arguments packed in an Object array and converts the
' returned Object to the declared type. Otherwise it reads through the BLLBase helpers or the
' DAL.InspectConference handed to the base constructor.
Imports SoilNET.Framework.BLL
Imports SoilNET.Framework.Model

Namespace BLL
Public Class InspectConference
    Inherits BLLBase(Of StationDAL.Model.InspectConferenceInfo, DAL.InspectConference)

    Public Sub New()
        MyBase.New(New DAL.InspectConference())
    End Sub

    ''' <summary>
    ''' Passes the given connection string to the DAL, while the parameterless constructor above
    ''' builds the DAL without one.
    ''' </summary>
    Public Sub New(cnnString As String)
        MyBase.New(New DAL.InspectConference(cnnString))
    End Sub

    ''' <summary>
    ''' Returns the record unchanged, so this class adds nothing to what the DAL loads.
    ''' </summary>
    Protected Overrides Function ExpandProperty(obj As Model.InspectConferenceInfo) As Model.InspectConferenceInfo
        Return obj
    End Function
    Public Overloads Function GetInspectConference(ByVal id As Integer) As StationDAL.Model.InspectConferenceInfo
        ' Or does not short-circuit, so both comparisons always run; any other value takes the
        ' local branch.
        If LocalLogin = "1" Or LocalLogin = "2" Then
            ' Me.GetType.Name is the runtime class name, so here the lookup is for
            ' StationDAL.BLL.InspectConference; Type.GetType without an assembly name searches
            ' only the calling assembly and mscorlib, and returns Nothing when there is no match.
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Dim rtnValue As Object = StationWo.callMethod("GetInspectConference", New Object() {id})
            ' Assigning the Object converts it at run time: Nothing passes through, but an object
            ' of another type throws InvalidCastException.
            Dim r As StationDAL.Model.InspectConferenceInfo = rtnValue
            Return r
        Else
            Return MyBase.GetObjectByID(id)
        End If
    End Function

    Public Overloads Function GetInspectConference(ByVal uniqueId As String) As StationDAL.Model.InspectConferenceInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Dim rtnValue As Object = StationWo.callMethod("GetInspectConference", New Object() {uniqueId})
            Dim r As StationDAL.Model.InspectConferenceInfo = rtnValue
            Return r
        Else
            Return MyBase.GetObjectByID(uniqueId)
        End If
    End Function

    Public Overloads Function GetInspectConference(ByVal uniqueId As System.Guid) As StationDAL.Model.InspectConferenceInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Dim rtnValue As Object = StationWo.callMethod("GetInspectConference", New Object() {uniqueId})
            Dim r As StationDAL.Model.InspectConferenceInfo = rtnValue
            Return r
        Else
            Return MyBase.GetObjectByID(uniqueId)
        End If
    End Function


    Public Overloads Function GetAllInspectConference() As System.Collections.Generic.List(Of StationDAL.Model.InspectConferenceInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            ' No arguments are sent, so Nothing is passed instead of an empty array.
            Dim rtnValue As Object = StationWo.callMethod("GetAllInspectConference", Nothing)
            Dim r As List(Of StationDAL.Model.InspectConferenceInfo) = rtnValue
            Return r
        Else
            Return MyBase.GetAllObjects()
        End If
    End Function

    Public Function GetInspectConferenceInfobyNum(ByVal ConferenceNum As String) As StationDAL.Model.InspectConferenceInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Dim rtnValue As Object = StationWo.callMethod("GetInspectConferenceInfobyNum", New Object() {ConferenceNum})
            Dim r As StationDAL.Model.InspectConferenceInfo = rtnValue
            Return r
        Else
            ' The DAL lookup by conference number yields a result that GetSingleObjectFromList
            ' turns into the one record returned.
            Return GetSingleObjectFromList(myDal.GetInspectConferenceInfobyNum(ConferenceNum))
        End If
    End Function

End Class
End Namespace
