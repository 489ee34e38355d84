' Stand-in for the station data-service client (not to be had): SqlParameter() carried as WSKeyValue bytes.
Imports System.Runtime.Serialization.Formatters.Binary

Namespace Utility

    ''' <summary>A typed list of names and values that crosses the service as bytes.</summary>
    <Serializable()>
    Public Class WSKeyValue
        Public type As String
        Public key() As String
        Public value As Object
    End Class

    Public Class WsHelper

        Public Shared Function SerializeObjectToBytes(obj As Object) As Byte()
            Using ms As New IO.MemoryStream()
                Dim formatter As New BinaryFormatter()
                formatter.Serialize(ms, obj)
                Return ms.ToArray()
            End Using
        End Function

        Public Shared Function DeserializeObjectOfBytes(bytes() As Byte) As Object
            If bytes Is Nothing OrElse bytes.Length = 0 Then Return Nothing
            Using ms As New IO.MemoryStream(bytes)
                Dim formatter As New BinaryFormatter()
                Return formatter.Deserialize(ms)
            End Using
        End Function

        ''' <summary>Names in key, values in value (an Object()); DBNull stands for a null value.</summary>
        Public Shared Function ConvertSqlParameterToWsKeyValue(parameters() As SqlParameter) As WSKeyValue
            If parameters Is Nothing Then parameters = New SqlParameter() {}
            Return New WSKeyValue With {
                .type = "SqlParameter",
                .key = parameters.Select(Function(p) p.ParameterName).ToArray(),
                .value = parameters.Select(Function(p) If(p.Value Is Nothing, DBNull.Value, p.Value)).ToArray()}
        End Function

        Public Shared Function ConvertWsKeyValueToSqlParameter(keyValue As Object) As SqlParameter()
            Dim kv = TryCast(keyValue, WSKeyValue)
            If kv Is Nothing OrElse kv.key Is Nothing Then Return New SqlParameter() {}
            Dim values = DirectCast(kv.value, Object())
            Return kv.key.Select(Function(k, i) New SqlParameter(k, values(i))).ToArray()
        End Function

    End Class

End Namespace
