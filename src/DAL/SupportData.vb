' Reads support-data rows from dbo.SupportData and skips rows whose Freshtype is 2. It returns
' either typed SupportDataInfo objects for one name or a raw DataTable of all such rows.
Imports StationDAL.Model
Imports StationDAL.IDAL
Imports System.Data
Imports System.Data.SqlClient
Imports SoilNET.Framework.Helper

Namespace DAL
Public Class SupportData
    Inherits SoilNET.Framework.SQLServerDAL.SQLBase(Of StationDAL.Model.SupportDataInfo)
    Implements StationDAL.IDAL.ISupportData
  

    Public Function GetSupportByName(ByVal name As String) As System.Collections.Generic.List(Of StationDAL.Model.SupportDataInfo) Implements StationDAL.IDAL.ISupportData.GetSupportByName
        ' There is no TOP here, so every row with this name is returned. Rows with a NULL
        ' Freshtype fail both comparisons and are dropped.
        Dim sqlStr As String = "SELECT * FROM dbo.SupportData WHERE supportName = @supportName AND  (Freshtype < 2 OR Freshtype > 2)"
        Dim paras As SqlClient.SqlParameter() = New SqlClient.SqlParameter() {New SqlClient.SqlParameter("@supportName", name)}
        Dim ds As DataSet = SoilNET.Framework.Helper.SqlHelper.ExecuteDataset(connectionString, CommandType.Text, sqlStr, paras)
        Return ConvertTableToObject(ds.Tables(0))
    End Function

    Public Function GetAllSupportList() As System.Data.DataTable Implements StationDAL.IDAL.ISupportData.GetAllSupportList
        ' The first result table is returned as it is, ordered by supportValue, instead of being
        ' converted into SupportDataInfo objects.
        Dim sqlStr As String = "SELECT * FROM dbo.SupportData WHERE (Freshtype < 2 OR Freshtype > 2) Order By supportValue"
        Dim ds As DataSet = SoilNET.Framework.Helper.SqlHelper.ExecuteDataset(connectionString, CommandType.Text, sqlStr)
        Return ds.Tables(0)
    End Function

    Public Sub New(ByVal cnnString As String)
        MyBase.New(cnnString)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

End Class
End Namespace
