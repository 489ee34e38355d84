' Runs one parameterised query against the viw_Data view for a single survey item between two
' times. It always uses SharedBLL.Staconnstring and has no remote branch.
Namespace BLL
    Public Class ReportData
        Public Shared Function GetReportData(StartTime As String, EndTime As String, Project As String) As DataSet
            ' BETWEEN includes both bounds, and the bounds arrive as strings for SQL Server to
            ' convert.
            Dim sql As String = "select * from viw_Data where SurveryTime between @SurveryTime and @EndTime and SurveryItemName=@SurveryItemName"
            Dim parameters() As System.Data.SqlClient.SqlParameter = New System.Data.SqlClient.SqlParameter() { _
            New System.Data.SqlClient.SqlParameter("@SurveryTime", If(StartTime, String.Empty)), _
            New System.Data.SqlClient.SqlParameter("@EndTime", If(EndTime, String.Empty)), _
            New System.Data.SqlClient.SqlParameter("@SurveryItemName", If(Project, String.Empty))}

            Return SoilNET.Framework.Helper.SqlHelper.ExecuteDataset(SharedBLL.Staconnstring, CommandType.Text, sql, parameters)
        End Function
    End Class
End Namespace
