' Data access for bolster records that adds a lookup by BolsterName. Rows with freshtype '2' or
' NULL are excluded.
Imports SoilNET.Framework.SQLServerDAL
Imports SoilNET.Framework.Helper
Imports StationDAL.Model
Imports StationDAL.IDAL

Namespace DAL
    Partial Public Class BolsterInfo
        Inherits SQLBase(Of BolsterInfoInfo)
        Implements IBolsterInfo
        Public Sub New(ByVal cnnString As String)
            MyBase.New(cnnString)
        End Sub
        Public Sub New()
        End Sub
        Public Function GetSustain(ByVal sustainName As String) As BolsterInfoInfo Implements IDAL.IBolsterInfo.GetSustain
            Dim ds As DataSet
            Dim sql As String
            Dim params() As SqlClient.SqlParameter

            ' TOP 1 has no ORDER BY, so when several rows share a name, which one is returned is
            ' not fixed.
            sql = "SELECT Top 1 * FROM BolsterInfo Where BolsterName=@BolsterName AND (freshtype<'2' OR freshtype>'2')"

            params = {New SqlClient.SqlParameter("@BolsterName", sustainName)}
            ds = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql, params)

            ' An empty result returns Nothing rather than an object, so callers must check for
            ' Nothing.
            If ds.Tables(0).Rows.Count > 0 Then
                Return ConvertTableToObject(ds.Tables(0))(0)
            Else
                Return Nothing
            End If
        End Function
    End Class
End Namespace
