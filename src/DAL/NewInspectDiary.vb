' Returns the NewInspectDiary rows that have a given nvchrNum as NewInspectDiaryInfo objects,
' excluding FreshType 2. It uses one parameterised query through SqlHelper on the inherited
' connection string.
Imports StationDAL.Model
Imports StationDAL.IDAL
Imports System.Data.SqlClient
Imports SoilNET.Framework.SQLServerDAL
Imports SoilNET.Framework.Helper

Namespace DAL
Public Class NewInspectDiary
    Inherits SQLBase(Of NewInspectDiaryInfo)
    Implements INewInspectDiary

#Region "构造函数"
    Public Sub New(ByVal cnnString As String)
        MyBase.New(cnnString)
    End Sub

    Public Sub New()

    End Sub
#End Region

#Region "数据表访问方法"


    Public Function GetNewInspectDiarybyNum(ByVal NewInspectDiaryNum As String) As System.Collections.Generic.List(Of NewInspectDiaryInfo) Implements IDAL.INewInspectDiary.GetNewInspectDiarybyNum
        Dim sql, strsql As String
        sql = "SELECT * FROM [NewInspectDiary] WHERE [nvchrNum]=@nvchrNum"
        ' "< 2 OR > 2" keeps any FreshType except 2. It also leaves out rows whose FreshType is
        ' NULL, since neither test holds.
        strsql = sql + " AND (FreshType < 2 OR FreshType > 2)"
        Dim parameters As SqlParameter() = New SqlParameter() {
        New SqlParameter("@nvchrNum", NewInspectDiaryNum)
        }
        ' The number is bound as @nvchrNum, and only the constant FreshType condition is added to
        ' the SQL text, so any string input leaves the statement unchanged.
        Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, strsql, parameters)
        Return Me.ConvertTableToObject(ds.Tables(0))
    End Function

#End Region

End Class
End Namespace
