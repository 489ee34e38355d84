' Data access for construction simulation rows. It adds a query that returns the raw DataTable
' instead of mapped objects.
Imports SoilNET.Framework.SQLServerDAL
Imports SoilNET.Framework.Helper
Imports StationDAL.Model
Imports StationDAL.IDAL

Namespace DAL
    Partial Public Class ConstructSimulation
        Inherits SQLBase(Of ConstructSimulationInfo)
        Implements IConstructSimulation
        Public Sub New(ByVal cnnString As String)
            MyBase.New(cnnString)
        End Sub
        Public Sub New()
        End Sub

        Public Function GetAllConstructSimulationData() As DataTable Implements IDAL.IConstructSimulation.GetAllConstructSimulationData
            Dim result As DataTable
            Try
                Dim sqlStr As String = " SELECT * FROM dbo.ConstructSimulation  "
                ' Rows with FreshType 2 or NULL are excluded, and the newest Time comes first.
                ' Here FreshType is compared as a number, not as text.
                sqlStr &= " WHERE (FreshType<2 OR FreshType>2) ORDER BY Time DESC"
                result = SoilNET.Framework.Helper.SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sqlStr).Tables(0)
            Catch ex As Exception
                ' Any failure, whether connection or SQL, returns Nothing instead of throwing, so
                ' callers must check for Nothing.
                result = Nothing
            End Try

            Return result
        End Function


    End Class

End Namespace
