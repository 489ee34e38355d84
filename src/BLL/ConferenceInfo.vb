' Reads ConferenceInfoInfo records, choosing per call between StationWo and local data access by
' LocalLogin. For "1" or "2", each method first points StationWo at StationDAL.BLL plus this
' class's runtime name, then invokes itself there by name with the same arguments, so setType must
' precede callMethod. Locally it uses the base id and list lookups, or DAL queries by conference
' ID or number narrowed to one record.
Imports System.Data.OleDb
Imports System.Collections.Generic

Imports StationDAL.DAL
Imports StationDAL.Model


Namespace BLL
Public Class ConferenceInfo
    Inherits BLLBase(Of ConferenceInfoInfo, DAL.ConferenceInfo)

    Public Sub New()
        MyBase.New(New DAL.ConferenceInfo)
    End Sub

    ''' <summary>
    ''' Passes cnnString into the DAL object, so the local branches use that connection instead of
    ''' whatever the parameterless DAL constructor uses.
    ''' </summary>
    Public Sub New(ByVal cnnString As String)
        MyBase.New(New DAL.ConferenceInfo(cnnString))
    End Sub

    Public Function GetConferenceInfo(ByVal id As Integer) As ConferenceInfoInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            ' The method is named by a string literal, so renaming GetConferenceInfo means
            ' changing this text too.
            Return StationWo.callMethod("GetConferenceInfo", New Object() {id})
        Else
            Return Me.GetObjectByID(id)
        End If
    End Function

    Public Function GetConferenceInfo(ByVal uniqueId As String) As ConferenceInfoInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetConferenceInfo", New Object() {uniqueId})
        Else
            Return Me.GetObjectByID(uniqueId)
        End If
    End Function

    Public Function GetConferenceInfo(ByVal uniqueId As System.Guid) As ConferenceInfoInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetConferenceInfo", New Object() {uniqueId})
        Else
            Return Me.GetObjectByID(uniqueId)
        End If
    End Function

    Public Function GetAllConferenceInfo() As List(Of ConferenceInfoInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetAllConferenceInfo", Nothing)
        Else
            Return Me.GetAllObjects()
        End If
    End Function

    Public Function GetConference(ByVal conferenceID As String) As ConferenceInfoInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetConference", New Object() {conferenceID})
        Else
            ' The DAL returns its matches for conferenceID, and GetSingleObjectFromList narrows
            ' them to the one record returned here.
            Return Me.GetSingleObjectFromList(myDal.GetConference(conferenceID))
        End If
    End Function

    Public Overloads Function GetAllConference() As List(Of ConferenceInfoInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetAllConference", Nothing)
        Else
            ' Locally this gives the same list as GetAllConferenceInfo; only the remote method
            ' name differs.
            Return MyBase.GetAllObjects()
        End If
    End Function


    Public Function GetConferenceInfoInfobyNum(ByVal ConferenceNum As String) As ConferenceInfoInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetConferenceInfoInfobyNum", New Object() {ConferenceNum})
        Else
            ' Same narrowing as GetConference, but the DAL matches on the conference number
            ' instead of its ID.
            Return Me.GetSingleObjectFromList(myDal.GetConferenceInfoInfobyNum(ConferenceNum))
        End If
    End Function

End Class
End Namespace
