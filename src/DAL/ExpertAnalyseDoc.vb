' Reads ExpertAnalyseDoc rows through the SQLBase mapping. Its one query returns every live
' document that shares a document number and turns the result table into model objects with the
' inherited ConvertTableToObject.
Imports StationDAL.Model
Imports StationDAL.IDAL
Imports SoilNET.Framework.SQLServerDAL
Imports System.Data.SqlClient
Imports SoilNET.Framework.Helper
Namespace DAL
Public Class ExpertAnalyseDoc
    Inherits SQLBase(Of ExpertAnalyseDocInfo)
    Implements IExpertAnalyseDoc


#Region "Constructor"
    Public Sub New(ByVal cnnString As String)
        MyBase.New(cnnString)
    End Sub
    Public Sub New()

    End Sub
#End Region


    Public Function GetExpertDocByDocNum(ByVal mDocNum As String) As System.Collections.Generic.List(Of Model.ExpertAnalyseDocInfo) Implements IDAL.IExpertAnalyseDoc.GetExpertDocByDocNum
        Dim ds As DataSet
        ' This table is filtered on FreshType. Rows with FreshType 2 or NULL are
        ' left out.
        Dim strSql As String = "SELECT  * FROM [ExpertAnalyseDoc] WHERE [DocNum]=@DocNum AND (FreshType < 2 OR FreshType >2)"

        ' DocNum is bound as a parameter rather than concatenated into the SQL text.
        Dim para As SqlParameter() = {New SqlParameter("@DocNum", mDocNum)}

        ds = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, strSql, para)

        Return Me.ConvertTableToObject(ds.Tables(0))
    End Function

End Class
End Namespace
