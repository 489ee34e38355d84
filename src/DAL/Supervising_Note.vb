' Queries the Supervising_Note table of supervision logs by note number, exact time, time window
' or recency, and returns Supervising_NoteInfo lists. The single-note lookups build their own SQL,
' run it with SqlHelper.ExecuteDataset and convert the first table through the base class. The
' window case and the all-notes case hand off to inherited SQLBase helpers, with StartTime as the
' ordering column.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports SoilNET.Framework.Helper
Imports StationDAL.Model

Namespace DAL
Public Class Supervising_Note
    Inherits SoilNET.Framework.SQLServerDAL.SQLBase(Of StationDAL.Model.Supervising_NoteInfo)
    Implements StationDAL.IDAL.ISupervising_Note

#Region "获取监理日志"

    Public Function GetSupervisingNote(ByVal noteNum As String) As System.Collections.Generic.List(Of StationDAL.Model.Supervising_NoteInfo) Implements StationDAL.IDAL.ISupervising_Note.GetSupervisingNote
        ' As in the order lookup, rows whose FreshType is '2' or NULL are excluded, and at most
        ' one note comes back.
        Dim sqlStr As String = "SELECT TOP 1 * FROM [Supervising_Note] WHERE [noteNum]=@noteNum AND (FreshType<'2' OR FreshType>'2')"
        Dim paras As SqlClient.SqlParameter() = New SqlClient.SqlParameter() {New SqlClient.SqlParameter("@noteNum", noteNum)}
        Dim ds As DataSet = SoilNET.Framework.Helper.SqlHelper.ExecuteDataset(connectionString, CommandType.Text, sqlStr, paras)
        Return ConvertTableToObject(ds.Tables(0))
    End Function

#End Region

#Region "按照时间段获取监理日志"

    Public Function GetSupervisingNotesByTimeRegion(ByVal startTime As Date, ByVal endTime As Date) As System.Collections.Generic.List(Of StationDAL.Model.Supervising_NoteInfo) Implements StationDAL.IDAL.ISupervising_Note.GetSupervisingNotesByTimeRegion
        Dim paras As SqlClient.SqlParameter() = New SqlClient.SqlParameter() {New SqlClient.SqlParameter("@StartTime", startTime), New SqlClient.SqlParameter("@EndTime", endTime)}
        ' A note must lie wholly inside the window. For a window from the 1st to the 10th, a note
        ' running from the 9th to the 11th is excluded because its EndTime is later than @EndTime.
        Dim sqlWhere As String = "[StartTime]>=@StartTime AND [EndTime]<=@EndTime"
        Return GetObjectByCondition(sqlWhere, paras, "StartTime")
    End Function

#End Region

#Region "按照时间获取监理日志"

    Public Function GetSupervisingNotesByTime(ByVal time As Date) As System.Collections.Generic.List(Of StationDAL.Model.Supervising_NoteInfo) Implements StationDAL.IDAL.ISupervising_Note.GetSupervisingNotesByTime
        ' Matches [time] exactly and applies no FreshType filter, so only a note stamped with that
        ' precise value is found.
        Dim sqlStr As String = "SELECT TOP 1 * FROM [Supervising_Note] WHERE [time]=@time"
        Dim paras As SqlClient.SqlParameter() = New SqlClient.SqlParameter() {New SqlClient.SqlParameter("@time", time)}
        Dim ds As DataSet = SoilNET.Framework.Helper.SqlHelper.ExecuteDataset(connectionString, CommandType.Text, sqlStr, paras)
        Return ConvertTableToObject(ds.Tables(0))
    End Function

#End Region

#Region "获取最新的若干条日志"

    Public Function GetSupervisingNotesByCount(ByVal dataCount As Integer) As System.Collections.Generic.List(Of StationDAL.Model.Supervising_NoteInfo) Implements StationDAL.IDAL.ISupervising_Note.GetSupervisingNotesByCount
        ' A count of zero or less means no limit, and the method falls back to returning every
        ' note.
        If dataCount <= 0 Then
            Return GetAllObjects("StartTime")
        End If

        ' Sorts newest first by StartTime, so a count of 5 yields the five latest-starting notes.
        Dim sqlStr As String = "SELECT TOP (@dataCount) * FROM [Supervising_Note] ORDER BY StartTime DESC"
        Dim paras As SqlClient.SqlParameter() = New SqlClient.SqlParameter() {New SqlClient.SqlParameter("@dataCount", dataCount)}
        Dim ds As DataSet = SoilNET.Framework.Helper.SqlHelper.ExecuteDataset(connectionString, CommandType.Text, sqlStr, paras)
        Return ConvertTableToObject(ds.Tables(0))
    End Function

#End Region

    Public Sub New(ByVal cnnString As String)
        MyBase.New(cnnString)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

End Class

End Namespace
