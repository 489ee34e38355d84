' Lists the distinct host and receiving company names found in InspectMemo. Both methods run a
' parameterless DISTINCT query on the inherited connection string and copy the first column of
' each row into a list of strings. Unlike most tables in this layer, neither query filters on
' FreshType, so rows marked with FreshType 2 still contribute names.
Imports SoilNET.Framework.SQLServerDAL
Imports StationDAL.IDAL
Imports StationDAL.Model
Imports SoilNET.Framework.Helper
Namespace DAL
Public Class InspectMemo
    Inherits SQLBase(Of InspectMemoInfo)
    Implements IInspectMemo

#Region "Constructor"
    Public Sub New(ByVal cnnString As String)
        MyBase.New(cnnString)
    End Sub
    Public Sub New()
    End Sub
#End Region

    Public Function GetHostComp() As System.Collections.Generic.List(Of String) Implements IDAL.IInspectMemo.GetHostComp
        Dim sql As String = "SELECT DISTINCT HostComp FROM [InspectMemo] "
        Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql)
        Dim lst As New List(Of String)
        For Each row As DataRow In ds.Tables(0).Rows
            ' A NULL company name comes back as an empty string, because DBNull.ToString returns
            ' String.Empty.
            lst.Add(row(0).ToString)
        Next

        Return lst
    End Function

    Public Function GetRecieveComp() As System.Collections.Generic.List(Of String) Implements IDAL.IInspectMemo.GetRecieveComp
        Dim sql As String = "SELECT DISTINCT RecieveComp FROM [InspectMemo]"
        Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql)
        Dim lst As New List(Of String)
        For Each row As DataRow In ds.Tables(0).Rows
            lst.Add(row(0).ToString)
        Next

        Return lst
    End Function
End Class
End Namespace
