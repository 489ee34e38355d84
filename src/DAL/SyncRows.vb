' Empties the table named by the inherited TableName, using the inherited connectionString.
Imports StationDAL.IDAL
Imports StationDAL.Model
Imports SoilNET.Framework.Helper
Imports System.Data.SqlClient
Imports SoilNET.Framework.SQLServerDAL

Namespace DAL
Public Class SyncRows
    Inherits SQLBase(Of SyncRowsInfo)
    Implements ISyncRows

    Public Sub ClearData() Implements ISyncRows.ClearData
        ' There is no WHERE clause, so every row goes. The brackets make the name read as a single
        ' identifier.
        Dim sql As String = String.Format("Delete From [{0}] ", TableName)
        SqlHelper.ExecuteNonQuery(connectionString, CommandType.Text, sql)
    End Sub


    Public Sub New(ByVal cnnString As String)
        MyBase.New(cnnString)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

End Class
End Namespace
