Imports StationDAL.IDAL
Imports StationDAL.Model
Imports SoilNET.Framework.SQLServerDAL
Imports SoilNET.Framework.Helper
Imports System.Data.SqlClient
Namespace DAL
Public Class LocateSurveryItem
    Inherits SQLBase(Of LocateSurveryItemInfo)
    Implements ILocateSurveryItem


#Region "Constructor"
    Public Sub New(ByVal cnnString As String)
        MyBase.New(cnnString)
    End Sub
    Public Sub New()
    End Sub
#End Region


    ''' <summary>
    ''' Get Information about Do basic locate survery Item and Detailled Name by Locate Survery Item 
    ''' </summary>
    ''' <param name="locateSurveryItem">Locate survery Item</param>
    ''' <returns>List of</returns>
    ''' <remarks></remarks>
    Public Function GetBasicLocateSureryItemByLocateSurveryItem(ByVal locateSurveryItem As String) As List(Of LocateSurveryItemInfo) Implements ILocateSurveryItem.GetBasicLocateSureryItemByLocateSurveryItem
        ' Only these three columns are selected, so the other fields of the returned objects are
        ' not read from the database.
        Dim sql As String = " SELECT  SurveryLocateID ,LocateSurveryItem , DetailledName FROM dbo.LocateSurveryItem  "
        sql &= " WHERE locateSurveryItem =@locateSurveryItem AND (FreshType<2 OR FreshType>2)"
        Dim para() As SqlParameter = {New SqlParameter("@locateSurveryItem", locateSurveryItem)}
        Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql, para)

        Return Me.ConvertTableToObject(ds.Tables(0))

    End Function

    ''' <summary>
    ''' Without the locate surveryItem to Get basic locate survery Item and Detailled Name by Locate Survery Location ID 
    ''' </summary>
    ''' <param name="locateID">Locate survery Location ID</param>
    ''' <returns>List Of </returns>
    ''' <remarks></remarks>
    Public Function GetBasicLocateSureryItemBySurveryLocateID(ByVal locateID As String) As List(Of LocateSurveryItemInfo) Implements ILocateSurveryItem.GetBasicLocateSureryItemBySurveryLocateID

        ' SurveryLocateID is not selected, so it is not read back into the returned objects.
        Dim sql As String = " SELECT  LocateSurveryItem , DetailledName FROM dbo.LocateSurveryItem  "
        sql &= " WHERE SurveryLocateID =@SurveryLocateID AND (FreshType<2 OR FreshType>2)"
        Dim para() As SqlParameter = {New SqlParameter("@SurveryLocateID", locateID)}
        Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql, para)

        Return Me.ConvertTableToObject(ds.Tables(0))

    End Function


    ''' <summary>
    ''' Locate survery Item In the detaile Name, the same detailled is not allowed.
    ''' </summary>
    ''' <param name="DetailledName">Locate survery Item In the detaile Name</param>
    ''' <returns>List of </returns>
    ''' <remarks></remarks>
    Public Function GetBasicLocateSureryItemByDetailledName(ByVal DetailledName As String) As List(Of LocateSurveryItemInfo) Implements ILocateSurveryItem.GetBasicLocateSureryItemByDetailledName
        ' Only LocateSurveryItem and DetailledName are read. Every non-deleted row with this name
        ' is returned.
        Dim sql As String = " SELECT  LocateSurveryItem , DetailledName FROM dbo.LocateSurveryItem  "
        sql &= " WHERE DetailledName =@DetailledName AND (FreshType<2 OR FreshType>2)"
        Dim para() As SqlParameter = {New SqlParameter("@DetailledName", DetailledName)}
        Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql, para)

        Return Me.ConvertTableToObject(ds.Tables(0))
    End Function


    ''' <summary>
    '''  Get Basic Locate Surery Item By Detailled Name And Locate ID 
    ''' </summary>
    ''' <param name="DetailledName">Detail Name</param>
    ''' <param name="SurveyLocateID">Locate ID</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetBasicLocateSureryItemByDetailledNameAndLocateID(ByVal DetailledName As String, ByVal SurveyLocateID As String) As LocateSurveryItemInfo Implements ILocateSurveryItem.GetBasicLocateSureryItemByDetailledNameAndLocateID
        Try

            Dim sql As String = " SELECT  LocateSurveryItem , DetailledName FROM dbo.LocateSurveryItem  "
            sql &= " WHERE DetailledName =@DetailledName AND SurveryLocateID=@SurveyLocateID AND (FreshType<2 OR FreshType>2)"
            Dim para() As SqlParameter = {New SqlParameter("@DetailledName", DetailledName), New SqlParameter("@SurveyLocateID", SurveyLocateID)}
            Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql, para)

            ' An empty result makes (0) throw, and the catch turns that into Nothing. A database
            ' error also gives Nothing, so the two cases cannot be told apart.
            Return Me.ConvertTableToObject(ds.Tables(0))(0)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function


    ''' <summary>
    '''  Get Basic Locate Surery Item By Detailled Name And Locate ID 
    ''' </summary>
    ''' <param name="DetailledName">Detail Name</param>
    ''' <param name="SurveyLocateID">Locate ID</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetLocateSureryItemByDetailledNameAndLocateID(ByVal DetailledName As String, ByVal SurveyLocateID As String) As LocateSurveryItemInfo Implements ILocateSurveryItem.GetLocateSureryItemByDetailledNameAndLocateID

        Try
            ' Reads all columns, unlike the method above. When several rows match, the first one
            ' returned wins, since there is no ORDER BY.
            Dim sql As String = " SELECT  * FROM dbo.LocateSurveryItem  "
            sql &= " WHERE DetailledName =@DetailledName AND SurveryLocateID=@SurveyLocateID AND (FreshType<2 OR FreshType>2)"
            Dim para() As SqlParameter = {New SqlParameter("@DetailledName", DetailledName), New SqlParameter("@SurveyLocateID", SurveyLocateID)}
            Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql, para)

            Return Me.ConvertTableToObject(ds.Tables(0))(0)
        Catch ex As Exception
            Return Nothing
        End Try


    End Function

    ''' <summary>
    ''' Get all Locate Surery Item Information By LocateID
    ''' </summary>
    ''' <param name="SurveyLocateID">Locate ID</param>
    ''' <returns>List of Locate SureryItemInfo</returns>
    ''' <remarks></remarks>
    Public Function GetLocateSureryItemListByLocateID(ByVal SurveyLocateID As String) As System.Collections.Generic.List(Of Model.LocateSurveryItemInfo) Implements IDAL.ILocateSurveryItem.GetLocateSureryItemListByLocateID

        Try
            Dim sql As String = " SELECT  * FROM dbo.LocateSurveryItem  "
            sql &= " WHERE SurveryLocateID=@SurveyLocateID AND (FreshType<2 OR FreshType>2)"
            Dim para() As SqlParameter = {New SqlParameter("@SurveyLocateID", SurveyLocateID)}
            Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql, para)

            ' Returns an empty list when nothing matches, but Nothing on any exception. Callers
            ' must handle both.
            Return Me.ConvertTableToObject(ds.Tables(0))

        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    '''  Get Locate Surery Item Information By Detailled Name
    ''' </summary>
    ''' <param name="DetailledName">Detail Name</param>
    ''' <returns>LocateSureryItemInfo objec if existed else is nothing</returns>
    ''' <remarks></remarks>
    Public Function GetExistedLocateSureryItemByDetailledName(ByVal DetailledName As String) As LocateSurveryItemInfo Implements ILocateSurveryItem.GetExistedLocateSureryItemByDetailledName

        Try
            Dim sql As String = " SELECT  * FROM dbo.LocateSurveryItem  "
            sql &= " WHERE DetailledName =@DetailledName AND (FreshType<2 OR FreshType>2)"
            Dim para() As SqlParameter = {New SqlParameter("@DetailledName", DetailledName)}
            Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql, para)

            ' When several rows share the name, which one is returned is not fixed. No match and
            ' database errors both return Nothing.
            Return Me.ConvertTableToObject(ds.Tables(0))(0)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Not part of ILocateSurveryItem. Unlike the methods above, exceptions from the query
    ''' propagate to the caller.
    ''' </summary>
    Public Function GetBasicLocateSurveryItemByDetailledName(ByVal Name As String) As LocateSurveryItemInfo

        Dim dt As DataTable
        ' TOP 1 has no ORDER BY, so which row comes back among duplicates is not fixed.
        Dim sql As String = " SELECT TOP 1 LocateSurveryItem , DetailledName FROM dbo.LocateSurveryItem  "
        sql &= " WHERE DetailledName=@DetailledName AND (FreshType<2 OR FreshType>2)"
        Dim para() As SqlParameter = {New SqlParameter("@DetailledName", Name)}
        dt = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql, para).Tables(0)
        If (Not dt Is Nothing AndAlso dt.Rows.Count > 0) Then
            Return Me.ConvertTableToObject(dt)(0)

        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    '''  Get all LocateSurveryItem ID in a Dictionary format.
    ''' </summary>
    ''' <returns>Dictionary of String,String</returns>
    ''' <remarks></remarks>
    Public Function GetAllLocateSurveyItemID() As Dictionary(Of String, String) Implements IDAL.ILocateSurveryItem.GetAllLocateSurveyItemID
        Dim dt As DataTable
        ' Rows marked 2 or with NULL FreshType are left out. The key is LocateSurveryItem and the
        ' value is DetailledName.
        Dim sql As String = " SELECT  LocateSurveryItem , DetailledName FROM dbo.LocateSurveryItem  "
        sql &= " WHERE (FreshType<2 OR FreshType>2)"

        dt = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql).Tables(0)

        ' Returns Nothing, not an empty dictionary, when there are no rows.
        If (Not dt Is Nothing AndAlso dt.Rows.Count > 0) Then
            Dim result As New Dictionary(Of String, String)

            For Each dr As DataRow In dt.Rows
                ' If a key appears twice, the first row read keeps its DetailledName and later
                ' rows are skipped. A NULL key becomes "".
                If Not result.ContainsKey(dr(0).ToString()) Then
                    result.Add(dr(0).ToString(), dr(1).ToString())
                End If
            Next
            Return result
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Get Location
    ''' </summary>
    ''' <param name="obj">object of LocateSurveryItemInfo</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SetLocateSurveryDefault(ByVal obj As LocateSurveryItemInfo) As LocateSurveryItemInfo Implements ILocateSurveryItem.SetLocateSurveryDefault
        Return Nothing
    End Function
End Class
End Namespace
