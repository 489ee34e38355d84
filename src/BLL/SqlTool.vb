' Thin helpers that run raw SQL text through SqlHelper against a caller-supplied connection string
' and hand back a table, its first row, the first value as text, or a success flag.
Imports SoilNET.Framework.Helper
Imports System.Data.SqlClient

Namespace BLL
Public Class SqlTool
    Public Shared Function ExecQuery(sql As String, conn As String) As DataTable
        Dim dr = SqlHelper.ExecuteReader(conn, CommandType.Text, sql)
        Dim dt As New DataTable("anysql")
        Try
            dt.Load(dr)
        Finally
            dr.Close()
        End Try
        Return dt
    End Function

    Public Shared Function GetFirstRow(sql As String, conn As String) As DataRow
        Dim dt = ExecQuery(sql, conn)
        ' Returns Nothing, not an empty row, when the query yields no rows.
        If Not dt.Rows.Count > 0 Then
            Return Nothing
        Else
            Return dt.Rows(0)
        End If
    End Function

    Public Shared Function getSingleField(sql As String, conn As String) As String
        Dim dr = SqlHelper.ExecuteReader(conn, CommandType.Text, sql)
        Dim re As String = String.Empty
        Try
            ' Yields an empty string when there is no row, and a database null also becomes empty
            ' through ToString.
            If dr.Read() Then
                re = dr(0).ToString
            End If
        Finally
            dr.Close()
        End Try
        Return re
    End Function

    Public Shared Function ExecuteNoQuery(sql As String, conn As String) As Boolean
        SqlHelper.ExecuteNonQuery(conn, CommandType.Text, sql)
        Return True
    End Function
End Class
End Namespace
