' Looks up InspectConference rows by conference number through the SQLBase mapping. The query
' binds the number as a parameter and filters on FreshType like most tables in this layer. It
' hands the result table to the inherited ConvertTableToObject, so callers receive a list rather
' than a single object.
Imports SoilNET.Framework.SQLServerDAL
Imports StationDAL.IDAL
Imports StationDAL.Model
Imports SoilNET.Framework.Helper
Imports System.Data.SqlClient
Namespace DAL
Public Class InspectConference
    Inherits SQLBase(Of InspectConferenceInfo)
    Implements IInspectConference

#Region "Constructor"
    Public Sub New(ByVal cnnString As String)
        MyBase.New(cnnString)
    End Sub
    Public Sub New()
    End Sub
#End Region
    Public Function GetInspectConferenceInfobyNum(ByVal conferenceNum As String) As System.Collections.Generic.List(Of Model.InspectConferenceInfo) Implements IDAL.IInspectConference.GetInspectConferenceInfobyNum
        Dim ds As DataSet
        ' This table is filtered on FreshType. Rows with FreshType 2 or NULL are left out, and
        ' several rows may share one ConferenceNum.
        Dim strSql As String = "SELECT * FROM [InspectConference] WHERE [ConferenceNum]=@ConferenceNum AND (FreshType < 2 OR FreshType > 2)"
        Dim para As SqlParameter() = {New SqlParameter("@ConferenceNum", conferenceNum)}
        ds = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, strSql, para)

        Return Me.ConvertTableToObject(ds.Tables(0))

    End Function
End Class
End Namespace
