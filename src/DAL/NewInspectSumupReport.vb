' Returns NewInspectSumupReport rows that match a given nvchrNum as NewInspectSumupReportInfo
' objects, excluding FreshType 2. It issues one parameterised query through SqlHelper on the
' inherited connection string.
Imports StationDAL.Model
Imports StationDAL.IDAL
Imports System.Data.SqlClient
Imports SoilNET.Framework.SQLServerDAL
Imports SoilNET.Framework.Helper

Namespace DAL
Public Class NewInspectSumupReport
    Inherits SQLBase(Of NewInspectSumupReportInfo)
    Implements INewInspectSumupReport

#Region "构造函数"
    Public Sub New(ByVal cnnString As String)
        MyBase.New(cnnString)
    End Sub

    Public Sub New()

    End Sub
#End Region

#Region "数据表访问方法"


    Public Function GetNewInspectSumupReportbyNum(ByVal NewInspectSumupReportNum As String) As System.Collections.Generic.List(Of NewInspectSumupReportInfo) Implements IDAL.INewInspectSumupReport.GetNewInspectSumupReportbyNum
        Dim sql, strsql As String
        sql = "SELECT * FROM [NewInspectSumupReport] WHERE [nvchrNum]=@nvchrNum"
        ' "< 2 OR > 2" keeps any FreshType except 2. NULL FreshType rows are excluded too, because
        ' both comparisons are unknown for NULL.
        strsql = sql + " AND (FreshType < 2 OR FreshType > 2)"
        Dim parameters As SqlParameter() = New SqlParameter() {
        New SqlParameter("@nvchrNum", NewInspectSumupReportNum)
        }
        ' The number is bound as @nvchrNum. Only the first table is converted, and an empty match
        ' gives back an empty table.
        Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, strsql, parameters)
        Return Me.ConvertTableToObject(ds.Tables(0))
    End Function

#End Region

End Class
End Namespace
