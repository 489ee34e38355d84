' Finds NewInspectAdvice rows whose nvchrNum equals a given string, skipping FreshType 2, and
' converts them to NewInspectAdviceInfo objects. It uses one parameterised ExecuteDataset call on
' the base class's connection string.
Imports StationDAL.Model
Imports StationDAL.IDAL
Imports System.Data.SqlClient
Imports SoilNET.Framework.SQLServerDAL
Imports SoilNET.Framework.Helper

Namespace DAL
Public Class NewInspectAdvice
    Inherits SQLBase(Of NewInspectAdviceInfo)
    Implements INewInspectAdvice

#Region "构造函数"
    Public Sub New(ByVal cnnString As String)
        MyBase.New(cnnString)
    End Sub

    Public Sub New()

    End Sub
#End Region

#Region "数据表访问方法"


    Public Function GetNewInspectAdvicebyNum(ByVal NewInspectAdviceNum As String) As System.Collections.Generic.List(Of NewInspectAdviceInfo) Implements IDAL.INewInspectAdvice.GetNewInspectAdvicebyNum
        Dim sql, strsql As String
        sql = "SELECT * FROM [NewInspectAdvice] WHERE [nvchrNum]=@nvchrNum"
        ' "< 2 OR >2" keeps any FreshType except 2. Rows with a NULL FreshType are dropped too,
        ' because both tests are unknown.
        strsql = sql + " AND (FreshType < 2 OR FreshType>2)"
        Dim parameters As SqlParameter() = New SqlParameter() {
        New SqlParameter("@nvchrNum", NewInspectAdviceNum)
        }
        ' Only the first table of the dataset goes to the inherited ConvertTableToObject, and its
        ' list is returned unchanged.
        Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, strsql, parameters)
        Return Me.ConvertTableToObject(ds.Tables(0))
    End Function

#End Region

End Class
End Namespace
