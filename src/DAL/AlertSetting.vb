' Data access for alert settings that adds a usage check: whether any LocateSurveryItem or
' SurveryGroup row refers to a given AlertSettingID.
Imports SoilNET.Framework.SQLServerDAL
Imports SoilNET.Framework.Helper
Imports StationDAL.Model
Imports StationDAL.IDAL

Namespace DAL
    Partial Public Class AlertSetting
        Inherits DALBase(Of AlertSettingInfo)
        Implements IAlertSetting


        Public Sub New(ByVal cnnString As String)
            MyBase.New(cnnString)
        End Sub
        Public Sub New()
        End Sub
        Public Function getcountbyAlertId(ByVal aid As Guid) As Boolean Implements IDAL.IAlertSetting.getcountbyAlertId
            Dim ds As DataSet
            Dim sql As String
            Dim params() As SqlClient.SqlParameter
            ' The two counts are summed in one statement. For example, 2 referencing
            ' LocateSurveryItem rows plus 1 SurveryGroup row gives 3.
            sql = "SELECT (SELECT count(*) FROM dbo.LocateSurveryItem AS a where a.AlertSettingID = @aid) + (SELECT count(*) FROM dbo.SurveryGroup AS b where b.AlertSettingID =  @aid)"

            params = {New SqlClient.SqlParameter("@aid", aid)}
            ds = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql, params)
            ' A SELECT without FROM yields one row, so the Else branch only covers an empty table.
            If ds.Tables(0).Rows.Count > 0 Then
                ' The scalar is turned into text and then converted implicitly to Double, so any
                ' sum above zero returns True.
                Dim count As Double = ds.Tables(0).Rows(0).Item(0).ToString()
                If count > 0 Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        End Function
    End Class
End Namespace
