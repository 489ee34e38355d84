' Looks up one TaskSort row by exact name, skipping rows whose freshtype is 2, using the inherited
' connectionString.
Imports StationDAL.IDAL
Imports StationDAL.Model
Imports System.Data.SqlClient
Imports SoilNET.Framework.Helper
Imports SoilNET.Framework.SQLServerDAL

Namespace DAL
Public Class TaskSort
    Inherits SQLBase(Of TaskSortInfo)
    Implements ITaskSort

#Region "获取匹配的类型信息"
    ''' <summary>
    ''' 获取匹配的类型信息
    ''' </summary>
    ''' <param name="typeName">类型名</param>
    ''' <returns>第一个符合搜索条件的类型</returns>
    ''' <remarks></remarks>
    Public Function GetProgressType(ByVal typeName As String) As TaskSortInfo Implements ITaskSort.GetProgressType
        ' A NULL freshtype fails both comparisons, so such rows are skipped as well.
        Dim sql As String = "SELECT TOP 1 * FROM [TaskSort] WHERE [TaskSortName]=@TaskSortName AND (freshtype<'2' OR freshtype>'2')"
        Dim params() As SqlParameter = {New SqlParameter("@TaskSortName", typeName)}
        Dim dataSet As DataSet = SqlHelper.ExecuteDataset(connectionString, CommandType.Text, sql, params)
        ' No match returns Nothing; otherwise only the first converted object comes back.
        If dataSet.Tables(0).Rows.Count > 0 Then
            Return Me.ConvertTableToObject(dataSet.Tables(0))(0)
        End If
        Return Nothing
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
