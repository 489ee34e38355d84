' Stand-in for the maker's ORM framework (not to be had): SQL helpers on System.Data.SqlClient.
Namespace Helper

    Public Class CONSTS
        ''' <summary>The value written for a date that was never set.</summary>
        Public Shared ReadOnly DATETIME_NULL As DateTime = New DateTime(1900, 1, 1)
    End Class

    Public Class SqlHelper

        Private Shared Function NewCommand(conn As SqlConnection, type As CommandType, sql As String, parameters() As SqlParameter) As SqlCommand
            Dim cmd As New SqlCommand(sql, conn) With {.CommandType = type}
            If parameters IsNot Nothing Then
                For Each p In parameters
                    If p Is Nothing Then Continue For
                    If p.Value Is Nothing AndAlso p.Direction = ParameterDirection.Input Then p.Value = DBNull.Value
                    cmd.Parameters.Add(p)
                Next
            End If
            Return cmd
        End Function

        ''' <summary>Runs work on a command over a new open connection, then frees its parameters for reuse.</summary>
        Private Shared Function Run(Of R)(connectionString As String, type As CommandType, sql As String, parameters() As SqlParameter, work As Func(Of SqlCommand, R)) As R
            Using conn As New SqlConnection(connectionString)
                conn.Open()
                Using cmd = NewCommand(conn, type, sql, parameters)
                    Dim result = work(cmd)
                    cmd.Parameters.Clear()
                    Return result
                End Using
            End Using
        End Function

        Public Shared Function ExecuteDataset(connectionString As String, type As CommandType, sql As String, ParamArray parameters() As SqlParameter) As DataSet
            Return Run(connectionString, type, sql, parameters,
                       Function(cmd)
                           Dim ds As New DataSet()
                           Using da As New SqlDataAdapter(cmd)
                               da.Fill(ds)
                           End Using
                           Return ds
                       End Function)
        End Function

        Public Shared Function ExecuteNonQuery(connectionString As String, type As CommandType, sql As String, ParamArray parameters() As SqlParameter) As Integer
            Return Run(connectionString, type, sql, parameters, Function(cmd) cmd.ExecuteNonQuery())
        End Function

        Public Shared Function ExecuteScalar(connectionString As String, type As CommandType, sql As String, ParamArray parameters() As SqlParameter) As Object
            Return Run(connectionString, type, sql, parameters, Function(cmd) cmd.ExecuteScalar())
        End Function

        ''' <summary>The reader closes its connection when it is closed.</summary>
        Public Shared Function ExecuteReader(connectionString As String, type As CommandType, sql As String, ParamArray parameters() As SqlParameter) As SqlDataReader
            Dim conn As New SqlConnection(connectionString)
            conn.Open()
            Try
                Dim cmd = NewCommand(conn, type, sql, parameters)
                Dim reader = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                cmd.Parameters.Clear()
                Return reader
            Catch
                conn.Close()
                Throw
            End Try
        End Function

        ''' <summary>
        ''' Rows startRow to startRow + maxRows - 1 (1-based) of the query; total gets the count of all its rows.
        ''' </summary>
        Public Shared Function ExecuteReader(ByRef total As Integer, startRow As Integer, maxRows As Integer, connectionString As String, type As CommandType, sql As String, ParamArray parameters() As SqlParameter) As SqlDataReader
            total = CInt(ExecuteScalar(connectionString, type, "SELECT COUNT(*) FROM (" & sql & ") AS CountedRows", parameters))
            Dim paged = "SELECT * FROM (SELECT ROW_NUMBER() OVER (ORDER BY (SELECT 1)) AS RowNumber, PagedRows.* FROM (" & sql & ") AS PagedRows) AS NumberedRows WHERE RowNumber BETWEEN @FirstRow AND @LastRow"
            Dim all As New List(Of SqlParameter)
            If parameters IsNot Nothing Then all.AddRange(parameters)
            all.Add(New SqlParameter("@FirstRow", startRow))
            all.Add(New SqlParameter("@LastRow", startRow + maxRows - 1))
            Return ExecuteReader(connectionString, type, paged, all.ToArray())
        End Function

    End Class

End Namespace
