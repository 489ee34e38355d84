' Reads inspection-order records from the SupervisingProject_Order table through the inherited
' SQLBase. The query runs through SqlHelper.ExecuteDataset, and the base class turns its first
' table into SupervisingProject_OrderInfo objects.
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports StationDAL.Model
Imports SoilNET.Framework.Helper

Namespace DAL
Public Class SupervisingProject_Order
    Inherits SoilNET.Framework.SQLServerDAL.SQLBase(Of StationDAL.Model.SupervisingProject_OrderInfo)
    Implements StationDAL.IDAL.ISupervisingProject_Order

#Region "获取检查通知"

    Public Function GetSupervisingProjectOrder(ByVal orderNum As String) As System.Collections.Generic.List(Of StationDAL.Model.SupervisingProject_OrderInfo) Implements StationDAL.IDAL.ISupervisingProject_Order.GetSupervisingProjectOrder
        ' TOP 1 caps the result at one row. The FreshType test keeps only rows whose FreshType is
        ' not '2'. Rows with a NULL FreshType fail both comparisons, so they are left out too.
        Dim sqlStr As String = "SELECT TOP 1 * FROM [SupervisingProject_Order] WHERE [orderNum]=@orderNum AND (FreshType<'2' OR FreshType>'2')"
        Dim paras As SqlClient.SqlParameter() = New SqlClient.SqlParameter() {New SqlClient.SqlParameter("@orderNum", orderNum)}
        Dim ds As DataSet = SoilNET.Framework.Helper.SqlHelper.ExecuteDataset(connectionString, CommandType.Text, sqlStr, paras)
        Return ConvertTableToObject(ds.Tables(0))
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
