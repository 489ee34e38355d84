' SQL Server stand-in for tests and development, not the real server.
' The contract between the TDS layer (Server.vb) and the SQL engine (Engine.vb).

Public Class QueryColumn
    Public Name As String
    ' lower-case SQL Server type name: int, bigint, smallint, tinyint, bit, float, real, decimal, uniqueidentifier, datetime, nvarchar, nchar, ntext, varchar, char, text, image, varbinary
    Public SqlType As String
    Public Precision As Byte = 18   ' decimal only
    Public Scale As Byte = 0        ' decimal only
End Class

Public Class QueryResult   ' one per statement that must be reported
    Public Columns As List(Of QueryColumn)   ' Nothing when the statement produced no row set
    Public Rows As New List(Of Object())     ' values: Integer, Long, Short, Byte, Boolean, Double, Single, Decimal, String, Guid, DateTime, Byte(), or DBNull.Value
    Public RowsAffected As Integer = -1      ' -1 = not counted
End Class

Public Class SqlServerError
    Inherits Exception
    Public Number As Integer
    Public Sub New(number As Integer, message As String)
        MyBase.New(message) : Me.Number = number
    End Sub
End Class
