' Reads the SlantStatus rows for one Time value as SlantStatusInfo objects, using a parameterised
' query on the base class's connection string.
Imports StationDAL.Model
Imports StationDAL.IDAL
Imports System.Data.SqlClient
Imports SoilNET.Framework.SQLServerDAL
Imports SoilNET.Framework.Helper

Namespace DAL
Public Class SlantStatus
    Inherits SQLBase(Of SlantStatusInfo)
    Implements ISlantStatus
#Region "数据表访问方法"

    Public Function GetInclined(ByVal GroupID As System.Guid, ByVal TimeID As System.Guid) As SlantStatusInfo Implements IDAL.ISlantStatus.GetInclined
    End Function

    Public Function GetInclinedByTime(ByVal time As String) As List(Of SlantStatusInfo) Implements ISlantStatus.GetInclinedByTime
        Dim sql As String
        ' The time arrives as a String and is bound to @Time unchanged, so the database converts
        ' it to compare with [Time]. All returned rows share that Time.
        sql = "SELECT * FROM [SlantStatus] WHERE [Time] =@Time ORDER BY time DESC"
        Dim parameters As SqlParameter() = New SqlParameter() {
            New SqlParameter("@Time", time)
        }
        Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql, parameters)
        Return Me.ConvertTableToObject(ds.Tables(0))
    End Function
#End Region
#Region "构造函数"
    Public Sub New(ByVal cnnString As String)
        MyBase.New(cnnString)
    End Sub

    Public Sub New()

    End Sub
#End Region

End Class
End Namespace
