' Data access for conference records with two queries: by ConferenceInfoID and by ConferenceNum.
' Each is parameterized and converted to ConferenceInfoInfo objects.
Imports System.Collections.Generic
Imports SoilNET.Framework.SQLServerDAL
Imports SoilNET.Framework.Helper
Imports StationDAL.Model
Imports StationDAL.IDAL

Namespace DAL
    Partial Public Class ConferenceInfo
        Inherits SQLBase(Of ConferenceInfoInfo)
        Implements IConferenceInfo

        Public Sub New(ByVal cnnString As String)
            MyBase.New(cnnString)
        End Sub
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Returns a list even though TOP 1 limits it to at most one item. An unknown ID gives no
        ''' item.
        ''' </summary>
        Public Function GetConference(ByVal conferenceID As String) As List(Of ConferenceInfoInfo) Implements IConferenceInfo.GetConference
            Dim ds As DataSet
            Dim sql As String
            Dim params() As SqlClient.SqlParameter

            ' The ID arrives as a string, so SQL Server must convert it to the column's type when
            ' comparing.
            sql = "SELECT TOP 1 * FROM [ConferenceInfo] WHERE [ConferenceInfoID]=@ConferenceInfoID"

            params = {New SqlClient.SqlParameter("@ConferenceInfoID", conferenceID)}
            ds = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql, params)
            Return ConvertTableToObject(ds.Tables(0))
        End Function

        Public Function GetConferenceInfoInfobyNum(ByVal conferenceNum As String) As List(Of ConferenceInfoInfo) Implements IConferenceInfo.GetConferenceInfoInfobyNum
            Dim ds As DataSet
            Dim sql As String
            Dim params() As SqlClient.SqlParameter

            ' The FreshType test excludes rows equal to '2' and rows where FreshType is NULL.
            ' Every other match for the number is returned, in no set order.
            sql = "SELECT * FROM [ConferenceInfo] WHERE [ConferenceNum]=@ConferenceNum AND (FreshType<'2' OR FreshType>'2')"

            params = {New SqlClient.SqlParameter("@ConferenceNum", conferenceNum)}
            ds = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql, params)
            Return ConvertTableToObject(ds.Tables(0))
        End Function
    End Class

End Namespace
