' Stand-in for the station data-service client (not to be had). Each call is a real HTTP POST to the
' service URL: the body is a binary-serialised request (action, session, site, type, method, arguments),
' the answer a binary-serialised Object() {True, result} or {False, error message}.
Imports System.Net.Http

Namespace Utility

    Public Class WSobject

        Private Shared ReadOnly Http As New HttpClient()
        Private ReadOnly _url As String
        Private _session As String
        Private _typeName As String

        Public Property siteDatabase As String

        ''' <summary>url: http://host/WapUrl/dataService/DataService.asmx; the flag is kept for the callers' form.</summary>
        Public Sub New(url As String, flag As Boolean)
            _url = url
        End Sub

        Private Function Post(action As String, method As String, args() As Object) As Object
            Dim body = WsHelper.SerializeObjectToBytes(New Object() {action, _session, siteDatabase, _typeName, method, args})
            Using content As New ByteArrayContent(body)
                Dim response = Http.PostAsync(_url, content).GetAwaiter().GetResult()
                response.EnsureSuccessStatusCode()
                Dim answer = DirectCast(WsHelper.DeserializeObjectOfBytes(response.Content.ReadAsByteArrayAsync().GetAwaiter().GetResult()), Object())
                If Not CBool(answer(0)) Then Throw New InvalidOperationException(CStr(answer(1)))
                Return answer(1)
            End Using
        End Function

        Private Function Result(bytes As Object) As Object
            Return WsHelper.DeserializeObjectOfBytes(TryCast(bytes, Byte()))
        End Function

        Private Shared Function ParameterBytes(parameters() As SqlParameter) As Byte()
            Return WsHelper.SerializeObjectToBytes(WsHelper.ConvertSqlParameterToWsKeyValue(parameters))
        End Function

        Public Function login(userName As String, pwd As String) As Boolean
            _session = CStr(Post("login", Nothing, New Object() {userName, pwd}))
            Return True
        End Function

        Public Sub setType(type As Type)
            _typeName = If(type Is Nothing, Nothing, type.FullName)
        End Sub

        ''' <summary>Runs the named method of the type set by setType on the service; Nothing means no arguments.</summary>
        Public Function callMethod(methodName As String, ParamArray args() As Object) As Object
            Return Result(Post("call", methodName, If(args, New Object() {})))
        End Function

        Public Function GetObjectByCondition(condition As String, parameters() As SqlParameter) As Object
            Return callMethod("GetObjectByCondition", New Object() {condition, ParameterBytes(parameters)})
        End Function

        Public Function GetObjectByCondition(condition As String, parameters() As SqlParameter, order As String) As Object
            Return callMethod("GetObjectByCondition", New Object() {condition, ParameterBytes(parameters), order})
        End Function

        Public Function GetSimpleObjectByCondition(condition As String, parameters() As SqlParameter, order As String) As Object
            Return callMethod("GetSimpleObjectByCondition", New Object() {condition, ParameterBytes(parameters), order})
        End Function

        ''' <summary>Runs the SQL statements on the named site; the answer is a DataSet.</summary>
        Public Function ExeSpecialFunc_zip(mode As Integer, site As String, sql() As String, parameters() As SqlParameter, extra As Object) As DataSet
            Dim kv = ParameterBytes(parameters)
            Dim saved = siteDatabase
            siteDatabase = site
            Try
                Return DirectCast(Result(Post("sql", Nothing, New Object() {mode, sql, kv})), DataSet)
            Finally
                siteDatabase = saved
            End Try
        End Function

    End Class

End Namespace
