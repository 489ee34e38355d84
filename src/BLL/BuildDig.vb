' Reads BuildDigInfo records, routing each call either to StationWo or to local data access
' depending on LocalLogin. The remote branch must call setType before callMethod, since it names
' its target only by the runtime class name under StationDAL.BLL and a method-name string. Local
' reads use the base lookups by Integer, String or Guid id, a field lookup on BID, or DAL queries
' by status and by date range.
Imports StationDAL.Model
Imports StationDAL.DAL

Namespace BLL
Public Class BuildDig
    Inherits BLLBase(Of BuildDigInfo, DAL.BuildDig)

    Public Sub New()
        MyBase.New(New DAL.BuildDig)
    End Sub

    Public Sub New(ByVal cnnString As String)
        MyBase.New(New DAL.BuildDig(cnnString))
    End Sub

    ''' <summary>
    ''' Hands the object back untouched, so this class adds nothing to it.
    ''' </summary>
    Protected Overrides Function ExpandProperty(ByVal obj As BuildDigInfo) As BuildDigInfo

        Return obj
    End Function


    Public Function GetBuildDig(ByVal id As Integer) As BuildDigInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetBuildDig", New Object() {id})
        Else
            Return Me.GetObjectByID(id)
        End If
    End Function

    Public Function GetBuildDig(ByVal uniqueId As String) As BuildDigInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetBuildDig", New Object() {uniqueId})
        Else
            Return Me.GetObjectByID(uniqueId)
        End If
    End Function

    Public Function GetBuildDig(ByVal uniqueId As System.Guid) As BuildDigInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetBuildDig", New Object() {uniqueId})
        Else
            Return Me.GetObjectByID(uniqueId)
        End If
    End Function

    Public Function GetAllBuildDig() As List(Of BuildDigInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetAllBuildDig", Nothing)
        Else
            Return Me.GetAllObjects()
        End If
    End Function


    Public Function GetBID(ByVal bid As Integer) As BuildDigInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetBID", New Object() {bid})
        Else
            ' Looks up rows whose BID field equals bid, then lets the base reduce that result to a
            ' single BuildDigInfo. This is separate from GetBuildDig's id lookup.
            Return Me.GetSingleObjectFromList(Me.myDal.GetObjectByFieldName("BID", bid))
        End If
    End Function


    Public Function GetStatusIDList(ByVal StatusID As String) As List(Of BuildDigInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetStatusIDList", New Object() {StatusID})
        Else
            ' StatusID is passed through as a string, and any filtering is left to the DAL.
            Return Me.myDal.GetStatusIDList(StatusID)
        End If
    End Function


    Public Function GetDatabetweenTime(ByVal StartDate As Date, ByVal EndDate As Date) As List(Of BuildDigInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            ' Only EndDate is turned into bytes by Serializer, while StartDate travels as a Date.
            ' The remote GetDatabetweenTime must therefore accept the pair in exactly this form.
            Dim endDateBytes As Byte() = Serializer(EndDate)
            Return StationWo.callMethod("GetDatabetweenTime", New Object() {StartDate, endDateBytes})
        Else
            Return Me.myDal.GetDatabetweenTime(StartDate, EndDate)
        End If
    End Function

    Public Function GetAllBuildDigInDatabase() As List(Of BuildDigInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return StationWo.callMethod("GetAllBuildDigInDatabase", Nothing)
        Else
            ' Uses a dedicated DAL query rather than the base GetAllObjects that GetAllBuildDig
            ' uses, so the two lists come from different calls.
            Return Me.myDal.GetAllBuildDigInDatabase()
        End If
    End Function


End Class
End Namespace
