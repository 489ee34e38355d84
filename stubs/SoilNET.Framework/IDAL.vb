' Stand-in for the maker's ORM framework (not to be had): the contracts between the business and data layers.
Namespace IDAL

    Public Interface IModelBase
    End Interface

    Public Interface IDatabase(Of T)
        ReadOnly Property ConnectionString As String
        ReadOnly Property TableName As String
        ReadOnly Property TablePKFieldName As String
        Sub Add(obj As T)
        Sub Update(obj As T)
        Sub Delete(obj As T)
        Function GetObjectByID(id As Guid) As T
        Function GetObjectByID(id As String) As T
        Function GetObjectByID(id As Integer) As T
        Function GetAllObjects() As List(Of T)
        Function GetAllObjects(order As String) As List(Of T)
        Function GeSimpletALlObjects(order As String) As List(Of T)
        Function GetObjectByCondition() As List(Of T)
        Function GetObjectByCondition(condition As String) As List(Of T)
        Function GetObjectByCondition(condition As String, parameters() As SqlParameter) As List(Of T)
        Function GetObjectByCondition(condition As String, parameters() As SqlParameter, order As String) As List(Of T)
        Function GetObjectByCondition(condition As String, parameters() As SqlParameter, count As Integer, order As String) As List(Of T)
        Function GetObjectByCondition(startRow As Integer, maxRows As Integer) As List(Of T)
        Function GetObjectByCondition(startRow As Integer, maxRows As Integer, condition As String, parameters() As SqlParameter) As List(Of T)
        Function GetObjectByCondition(startRow As Integer, maxRows As Integer, condition As String, parameters() As SqlParameter, order As String) As List(Of T)
        Function GetSimpleObjectByCondition(condition As String, parameters() As SqlParameter, count As Integer, order As String) As List(Of T)
        Function GetSimpleObjectByCondition(startRow As Integer, maxRows As Integer, condition As String, parameters() As SqlParameter, order As String) As List(Of T)
        Function SelectCount() As Integer
        Function SelectCount(condition As String, parameters() As SqlParameter) As Integer
        Function ConvertTableToObject(table As DataTable) As List(Of T)
    End Interface

End Namespace
