' Reads the newest TBMSurveryData rows, ordered by ringID descending, through SqlHelper and
' ConvertTableToObject.
Imports StationDAL.IDAL
Imports StationDAL.Model
Imports System.Data.SqlClient
Imports SoilNET.Framework.Helper
Imports SoilNET.Framework.SQLServerDAL

Namespace DAL
Public Class TBMSurveryData
    Inherits SQLBase(Of TBMSurveryDataInfo)
    Implements ITBMSurveryData

    Public Function GetData(ByVal ringID As String) As List(Of Model.TBMSurveryDataInfo) Implements IDAL.ITBMSurveryData.GetData
        ' The argument is converted with CLng and used as the TOP row count, not as a filter: "30"
        ' returns the 30 rows with the highest ringID. A non-numeric string throws
        ' InvalidCastException before the query runs.
        Dim sql As String = "Select Top (@TopCount) * From [TBMSurveryData] Order by ringID Desc"
        Dim params() As SqlParameter = {New SqlParameter("@TopCount", CLng(ringID))}
        Dim dataset As DataSet = SqlHelper.ExecuteDataset(connectionString, CommandType.Text, sql, params)
        Return Me.ConvertTableToObject(dataset.Tables(0))
    End Function



    Public Sub New(ByVal cnnString As String)
        MyBase.New(cnnString)
    End Sub
    Public Sub New()
        MyBase.New()
    End Sub
End Class
End Namespace
