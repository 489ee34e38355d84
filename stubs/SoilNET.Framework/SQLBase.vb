' Stand-in for the maker's ORM framework (not to be had): a table's data access, its SQL built from the
' DatabaseTable/DatabaseField attributes of T. Readers leave out soft-deleted rows (FreshType 2).
Imports SoilNET.Framework.ModelBase.Attributes

Namespace SQLServerDAL

    Public Class SQLBase(Of T As New)
        Implements IDAL.IDatabase(Of T)

        Private Const NotDeleted As String = "(FreshType IS NULL OR FreshType <> 2)"
        Private ReadOnly _table As String
        Private ReadOnly _fields As New List(Of KeyValuePair(Of PropertyInfo, DatabaseFieldAttribute))
        Private ReadOnly _pk As KeyValuePair(Of PropertyInfo, DatabaseFieldAttribute)
        Private ReadOnly _identity As KeyValuePair(Of PropertyInfo, DatabaseFieldAttribute)

        Public Property ConnectionString As String Implements IDAL.IDatabase(Of T).ConnectionString

        Public Sub New()
            Dim tableAttr = CType(Attribute.GetCustomAttribute(GetType(T), GetType(DatabaseTableAttribute)), DatabaseTableAttribute)
            _table = If(tableAttr Is Nothing, GetType(T).Name, tableAttr.Name)
            For Each prop In GetType(T).GetProperties()
                Dim field = CType(Attribute.GetCustomAttribute(prop, GetType(DatabaseFieldAttribute)), DatabaseFieldAttribute)
                If field Is Nothing Then Continue For
                If String.IsNullOrEmpty(field.Name) Then field.Name = prop.Name
                Dim pair = New KeyValuePair(Of PropertyInfo, DatabaseFieldAttribute)(prop, field)
                _fields.Add(pair)
                If field.IsPK AndAlso _pk.Key Is Nothing Then _pk = pair
                If field.IsIdentity AndAlso _identity.Key Is Nothing Then _identity = pair
            Next
        End Sub

        Public Sub New(cnnString As String)
            Me.New()
            ConnectionString = cnnString
        End Sub

        Public ReadOnly Property TableName As String Implements IDAL.IDatabase(Of T).TableName
            Get
                Return _table
            End Get
        End Property

        ''' <summary>The key column's name, or an empty string when the table has none.</summary>
        Public ReadOnly Property TablePKFieldName As String Implements IDAL.IDatabase(Of T).TablePKFieldName
            Get
                Return If(_pk.Key Is Nothing, String.Empty, _pk.Value.Name)
            End Get
        End Property

        Private Function KeyName() As String
            If _pk.Key Is Nothing Then Throw New InvalidOperationException("Table " & _table & " has no primary key.")
            Return _pk.Value.Name
        End Function

        Private Function Columns(simple As Boolean) As String
            If Not simple Then Return "*"
            Return String.Join(", ", From f In _fields Where Not f.Value.IsComplexField Select "[" & f.Value.Name & "]")
        End Function

        Private Shared Function WhereClause(condition As String) As String
            Return " WHERE " & If(String.IsNullOrWhiteSpace(condition), NotDeleted, "(" & condition & ") AND " & NotDeleted)
        End Function

        Private Function SelectSql(simple As Boolean, count As Integer, condition As String, order As String) As String
            Dim sql = "SELECT " & If(count > 0, "TOP " & count & " ", "") & Columns(simple) & " FROM [" & _table & "]" & WhereClause(condition)
            If Not String.IsNullOrWhiteSpace(order) Then sql &= " ORDER BY " & order
            Return sql
        End Function

        Private Function Query(sql As String, parameters() As SqlParameter) As List(Of T)
            Return ConvertTableToObject(Helper.SqlHelper.ExecuteDataset(ConnectionString, CommandType.Text, sql, parameters).Tables(0))
        End Function

        Private Shared Function Page(list As List(Of T), startRow As Integer, maxRows As Integer) As List(Of T)
            Return list.Skip(Math.Max(startRow - 1, 0)).Take(maxRows).ToList()
        End Function

        ''' <summary>Rows to objects: each mapped property takes the column of its name, when present and not NULL.</summary>
        Public Function ConvertTableToObject(table As DataTable) As List(Of T) Implements IDAL.IDatabase(Of T).ConvertTableToObject
            Dim list As New List(Of T)
            For Each row As DataRow In table.Rows
                Dim obj As New T()
                For Each f In _fields
                    If Not table.Columns.Contains(f.Value.Name) Then Continue For
                    Dim value = row(f.Value.Name)
                    If IsDBNull(value) Then Continue For
                    f.Key.SetValue(obj, ToPropertyType(value, f.Key.PropertyType))
                Next
                list.Add(obj)
            Next
            Return list
        End Function

        Private Shared Function ToPropertyType(value As Object, type As Type) As Object
            If type Is GetType(Guid) AndAlso Not TypeOf value Is Guid Then Return New Guid(value.ToString())
            If type Is GetType(String) AndAlso Not TypeOf value Is String Then Return value.ToString()
            Return CTypeDynamic(value, type)
        End Function

        Private Function ValueOf(obj As T, f As KeyValuePair(Of PropertyInfo, DatabaseFieldAttribute)) As Object
            Dim value = f.Key.GetValue(obj)
            If value Is Nothing Then Return DBNull.Value
            If TypeOf value Is DateTime AndAlso CDate(value) = DateTime.MinValue Then Return DBNull.Value
            Return value
        End Function

        Private Function Parameter(obj As T, f As KeyValuePair(Of PropertyInfo, DatabaseFieldAttribute)) As SqlParameter
            Return New SqlParameter("@" & f.Key.Name, ValueOf(obj, f))
        End Function

        ''' <summary>Inserts every mapped column but an identity, whose new value is read back onto obj;
        ''' an empty Guid key gets a new Guid first.</summary>
        Public Overridable Sub Add(obj As T) Implements IDAL.IDatabase(Of T).Add
            If _pk.Key IsNot Nothing AndAlso _pk.Key.PropertyType Is GetType(Guid) AndAlso CType(_pk.Key.GetValue(obj), Guid) = Guid.Empty Then
                _pk.Key.SetValue(obj, Guid.NewGuid())
            End If
            Dim cols = (From f In _fields Where Not f.Value.IsIdentity).ToList()
            Dim sql = "INSERT INTO [" & _table & "] (" & String.Join(", ", cols.Select(Function(f) "[" & f.Value.Name & "]")) & _
                ") VALUES (" & String.Join(", ", cols.Select(Function(f) "@" & f.Key.Name)) & ")"
            Dim ps = cols.Select(Function(f) Parameter(obj, f)).ToArray()
            If _identity.Key Is Nothing Then
                Helper.SqlHelper.ExecuteNonQuery(ConnectionString, CommandType.Text, sql, ps)
            Else
                Dim id = Helper.SqlHelper.ExecuteScalar(ConnectionString, CommandType.Text, sql & "; SELECT SCOPE_IDENTITY()", ps)
                _identity.Key.SetValue(obj, ToPropertyType(id, _identity.Key.PropertyType))
            End If
        End Sub

        Public Overridable Sub Update(obj As T) Implements IDAL.IDatabase(Of T).Update
            Dim key = KeyName()
            Dim cols = (From f In _fields Where Not f.Value.IsPK AndAlso Not f.Value.IsIdentity).ToList()
            Dim sql = "UPDATE [" & _table & "] SET " & String.Join(", ", cols.Select(Function(f) "[" & f.Value.Name & "]=@" & f.Key.Name)) & _
                " WHERE [" & key & "]=@" & _pk.Key.Name
            cols.Add(_pk)
            Helper.SqlHelper.ExecuteNonQuery(ConnectionString, CommandType.Text, sql, cols.Select(Function(f) Parameter(obj, f)).ToArray())
        End Sub

        Public Overridable Sub Delete(obj As T) Implements IDAL.IDatabase(Of T).Delete
            Dim sql = "DELETE FROM [" & _table & "] WHERE [" & KeyName() & "]=@" & _pk.Key.Name
            Helper.SqlHelper.ExecuteNonQuery(ConnectionString, CommandType.Text, sql, Parameter(obj, _pk))
        End Sub

        Private Function ByKey(id As Object) As T
            Dim list = Query(SelectSql(False, 0, "[" & KeyName() & "]=@ID", Nothing), {New SqlParameter("@ID", id)})
            Return If(list.Count > 0, list(0), Nothing)
        End Function

        Public Function GetObjectByID(id As Guid) As T Implements IDAL.IDatabase(Of T).GetObjectByID
            Return ByKey(id)
        End Function

        Public Function GetObjectByID(id As String) As T Implements IDAL.IDatabase(Of T).GetObjectByID
            Return ByKey(id)
        End Function

        Public Function GetObjectByID(id As Integer) As T Implements IDAL.IDatabase(Of T).GetObjectByID
            Return ByKey(id)
        End Function

        Public Function GetAllObjects() As List(Of T) Implements IDAL.IDatabase(Of T).GetAllObjects
            Return GetAllObjects(Nothing)
        End Function

        Public Function GetAllObjects(order As String) As List(Of T) Implements IDAL.IDatabase(Of T).GetAllObjects
            Return Query(SelectSql(False, 0, Nothing, order), Nothing)
        End Function

        ''' <summary>"Simple" reads leave out the complex (long text) fields.</summary>
        Public Function GeSimpletALlObjects(order As String) As List(Of T) Implements IDAL.IDatabase(Of T).GeSimpletALlObjects
            Return Query(SelectSql(True, 0, Nothing, order), Nothing)
        End Function

        Public Function GetObjectByFieldName(fieldName As String, value As Object) As List(Of T)
            Return GetObjectByFieldName(fieldName, value, 0, Nothing)
        End Function

        Public Function GetObjectByFieldName(fieldName As String, value As Object, order As String) As List(Of T)
            Return GetObjectByFieldName(fieldName, value, 0, order)
        End Function

        Public Function GetObjectByFieldName(fieldName As String, value As Object, count As Integer, order As String) As List(Of T)
            Return GetObjectByCondition("[" & fieldName & "]=@FieldValue", {New SqlParameter("@FieldValue", If(value, DBNull.Value))}, count, order)
        End Function

        Public Function GetObjectByCondition() As List(Of T) Implements IDAL.IDatabase(Of T).GetObjectByCondition
            Return GetAllObjects()
        End Function

        Public Function GetObjectByCondition(condition As String) As List(Of T) Implements IDAL.IDatabase(Of T).GetObjectByCondition
            Return GetObjectByCondition(condition, Nothing, 0, Nothing)
        End Function

        Public Function GetObjectByCondition(condition As String, parameters() As SqlParameter) As List(Of T) Implements IDAL.IDatabase(Of T).GetObjectByCondition
            Return GetObjectByCondition(condition, parameters, 0, Nothing)
        End Function

        Public Function GetObjectByCondition(condition As String, parameters() As SqlParameter, order As String) As List(Of T) Implements IDAL.IDatabase(Of T).GetObjectByCondition
            Return GetObjectByCondition(condition, parameters, 0, order)
        End Function

        ''' <summary>count 0 means every matching row.</summary>
        Public Function GetObjectByCondition(condition As String, parameters() As SqlParameter, count As Integer, order As String) As List(Of T) Implements IDAL.IDatabase(Of T).GetObjectByCondition
            Return Query(SelectSql(False, count, condition, order), parameters)
        End Function

        Public Function GetObjectByCondition(startRow As Integer, maxRows As Integer) As List(Of T) Implements IDAL.IDatabase(Of T).GetObjectByCondition
            Return Page(GetAllObjects(), startRow, maxRows)
        End Function

        Public Function GetObjectByCondition(startRow As Integer, maxRows As Integer, condition As String, parameters() As SqlParameter) As List(Of T) Implements IDAL.IDatabase(Of T).GetObjectByCondition
            Return Page(GetObjectByCondition(condition, parameters), startRow, maxRows)
        End Function

        Public Function GetObjectByCondition(startRow As Integer, maxRows As Integer, condition As String, parameters() As SqlParameter, order As String) As List(Of T) Implements IDAL.IDatabase(Of T).GetObjectByCondition
            Return Page(GetObjectByCondition(condition, parameters, order), startRow, maxRows)
        End Function

        Public Function GetSimpleObjectByCondition(condition As String, parameters() As SqlParameter, count As Integer, order As String) As List(Of T) Implements IDAL.IDatabase(Of T).GetSimpleObjectByCondition
            Return Query(SelectSql(True, count, condition, order), parameters)
        End Function

        Public Function GetSimpleObjectByCondition(startRow As Integer, maxRows As Integer, condition As String, parameters() As SqlParameter, order As String) As List(Of T) Implements IDAL.IDatabase(Of T).GetSimpleObjectByCondition
            Return Page(GetSimpleObjectByCondition(condition, parameters, 0, order), startRow, maxRows)
        End Function

        Public Function SelectCount() As Integer Implements IDAL.IDatabase(Of T).SelectCount
            Return SelectCount(Nothing, Nothing)
        End Function

        Public Function SelectCount(condition As String, parameters() As SqlParameter) As Integer Implements IDAL.IDatabase(Of T).SelectCount
            Dim sql = "SELECT COUNT(*) FROM [" & _table & "]" & WhereClause(condition)
            Return CInt(Helper.SqlHelper.ExecuteScalar(ConnectionString, CommandType.Text, sql, parameters))
        End Function

    End Class

End Namespace
