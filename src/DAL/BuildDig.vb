' Data access for buildDig rows with three listing queries: by BuildStatus, by date window, and
' all rows. Each runs through SqlHelper.ExecuteDataset and is mapped to BuildDigInfo objects.
Imports System.Collections.Generic
Imports SoilNET.Framework.SQLServerDAL
Imports SoilNET.Framework.Helper
Imports StationDAL.Model
Imports StationDAL.IDAL

Namespace DAL
    Partial Public Class BuildDig
        Inherits SQLBase(Of BuildDigInfo)
        Implements IBuildDig
        Public Sub New(ByVal cnnString As String)
            MyBase.New(cnnString)
        End Sub
        Public Sub New()
        End Sub
        Public Function GetStatusIDList(ByVal StatusID As String) As List(Of BuildDigInfo) Implements IDAL.IBuildDig.GetStatusIDList
            Dim ds As DataSet
            Dim sql As String
            Dim params() As SqlClient.SqlParameter
            ' Sorting by BID then EndDate keeps each BID's records together in end-date order.
            sql = "SELECT * FROM dbo.buildDig WHERE BuildStatus=@BuildStatus ORDER BY BID,EndDate"

            params = {New SqlClient.SqlParameter("@BuildStatus", StatusID)}
            ds = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql, params)
            Return ConvertTableToObject(ds.Tables(0))
        End Function

        Public Function GetDatabetweenTime(ByVal StartDate As DateTime, ByVal EndDate As DateTime) As List(Of BuildDigInfo) Implements IDAL.IBuildDig.GetDatabetweenTime
            Dim ds As DataSet
            Dim sql As String
            Dim params() As SqlClient.SqlParameter
            ' Only rows lying wholly inside the window are returned. A row starting one day before
            ' StartDate is excluded even if it ends inside the window.
            sql = "SELECT * FROM dbo.buildDig WHERE StartDate>=@StartDate and EndDate<=@EndDate ORDER BY BID,EndDate"

            params = {New SqlClient.SqlParameter("@StartDate", StartDate), New SqlClient.SqlParameter("@EndDate", EndDate)}
            ds = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql, params)
            Return ConvertTableToObject(ds.Tables(0))
        End Function

        Public Function GetAllBuildDigInDatabase() As List(Of BuildDigInfo) Implements IDAL.IBuildDig.GetAllBuildDigInDatabase
            Dim ds As DataSet
            Dim sql As String
            ' Has no FreshType or status filter, so every row in the table is returned, ordered by
            ' BID.
            sql = "SELECT * FROM dbo.buildDig ORDER BY BID"

            ' Uses the ExecuteDataset overload without parameters because the SQL takes no inputs.
            ds = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql)
            Return ConvertTableToObject(ds.Tables(0))
        End Function
    End Class
End Namespace
