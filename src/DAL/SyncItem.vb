' Records the last synchronization time of SyncItem rows keyed by ServerClassName, using SqlHelper
' and the inherited connectionString.
Imports StationDAL.IDAL
Imports StationDAL.Model
Imports SoilNET.Framework.Helper
Imports System.Data.SqlClient
Imports SoilNET.Framework.SQLServerDAL

Namespace DAL
Public Class SyncItem
    Inherits SQLBase(Of SyncItemInfo)
    Implements ISyncItem


    ''' <summary>
    ''' Sets LastSyncTime on every row whose ServerClassName matches, sending DateTimeStr as a
    ''' string parameter. An unknown class name leaves the table unchanged and raises no error.
    ''' </summary>
    Public Sub UpdateTime(ByVal serverClassName As String, ByVal DateTimeStr As String) Implements ISyncItem.UpdateTime
        Dim sql As String = "UPDATE [SyncItem] SET [LastSyncTime]=@LastSyncTime WHERE [ServerClassName]=@ServerClassName"
        Dim params() As SqlParameter = {New SqlParameter("@LastSyncTime", DateTimeStr), _
                                        New SqlParameter("@ServerClassName", serverClassName)}
        SqlHelper.ExecuteNonQuery(connectionString, CommandType.Text, sql, params)
    End Sub

    Public Sub ClearData() Implements ISyncItem.ClearData
        Dim sql As String = "Delete From "
    End Sub

    Public Sub New(ByVal cnnString As String)
        MyBase.New(cnnString)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub
End Class
End Namespace
