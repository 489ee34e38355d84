' Reads and soft-deletes DiggingProgressInfo rows for one section, using SQLBase for the
' connection string and the model type. Every query in the class skips rows whose FreshType is 2
' or NULL. Both delete methods mark rows by setting FreshType to 2 instead of removing them, so
' marked rows drop out of every later read here. The two list methods give the distinct region
' names and record times of a section. The grid and delete methods then filter by a record time
' and a section name.
Imports StationDAL.Model
Imports StationDAL.IDAL
Imports SoilNET.Framework.SQLServerDAL
Imports SoilNET.Framework.Helper
Imports System.Data.SqlClient


Namespace DAL
Public Class DiggingProgressInfo
    Inherits SQLBase(Of DiggingProgressInfoInfo)
    Implements IDiggingProgressInfo

#Region "Constructor"
    ''' <summary>
    ''' Passes the connection string to SQLBase; every method except IsRemoteHasRecord queries
    ''' through the inherited connectionString.
    ''' </summary>
    Public Sub New(ByVal cnnString As String)
        MyBase.New(cnnString)
    End Sub

    ''' <summary>
    ''' Implicitly calls SQLBase's parameterless constructor, so connectionString is whatever that
    ''' constructor leaves it as.
    ''' </summary>
    Public Sub New()

    End Sub
#End Region


    ''' <summary>
    ''' Cierk on save data upload check whether remote has record
    ''' </summary>
    ''' <param name="mCNNString">connection String is LocalSysInfo[0]</param>
    ''' <param name="mSectionName">RemoteSysInfo[2]</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsRemoteHasRecord(ByVal mCNNString As String, ByVal mSectionName As String) As Boolean Implements IDiggingProgressInfo.IsRemoteHasRecord
        ' Uses the connection string passed in, not the instance's connectionString, so the check
        ' can run against a different database from the one this object was built with.
        Dim readerSql As SqlDataReader

        ' TOP 1 is enough because only the existence of a matching row matters, not its ID.
        Dim sql As String = "SELECT Top 1 [ID] FROM DiggingProgressInfo WHERE (FreshType < 2 OR FreshType > 2) AND SectionName=@SectionName"
        Dim paras As SqlParameter() = {
                                      New SqlParameter("@SectionName", mSectionName)
                                      }

        'read the local information
        readerSql = SqlHelper.ExecuteReader(mCNNString, CommandType.Text, sql, paras)


        ' HasRows alone decides the result, and the Finally closes the reader on both return
        ' paths.
        Try
            If readerSql.HasRows Then
                Return True
            Else
                Return False
            End If
        Finally
            readerSql.Close()
        End Try

    End Function

    ''' <summary>
    ''' 获取一个标段中的地区名, Distinct
    ''' </summary>
    ''' <param name="mSectionName">标段</param>
    ''' <returns>一个标段中查到的地区名</returns>
    ''' <remarks></remarks>
    Public Function GetRegionNameList_Distinct(ByVal mSectionName As String) As List(Of String) Implements IDiggingProgressInfo.GetRegionNameList_Distinct
        ' DISTINCT is applied in SQL; a NULL RegionName comes back as an empty string because
        ' DBNull.ToString returns String.Empty.
        Dim sql As String = "SELECT DISTINCT RegionName FROM DiggingProgressInfo WHERE (FreshType < 2 OR FreshType > 2) and SectionName=@SectionName"
        Dim paras As SqlParameter() = {
                                      New SqlParameter("@SectionName", mSectionName)
                                      }

        Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql, paras)
        Dim lst As New List(Of String)
        For Each row As DataRow In ds.Tables(0).Rows
            lst.Add(row(0).ToString)
        Next

        Return lst
    End Function

    ''' <summary>
    ''' 获取一个标段中的所有挖掘深度时间
    ''' </summary>
    ''' <param name="mSectionName">挖掘标段</param>
    ''' <returns>标段中查到的所有挖掘深度时间</returns>
    ''' <remarks></remarks>
    Public Function GetRecTimeList_Distinct(ByVal mSectionName As String) As List(Of String) Implements IDiggingProgressInfo.GetRecTimeList_Distinct
        ' Record times are turned into text with ToString, so their string form follows the
        ' column's type and, for date types, the current culture.
        Dim sql As String = "SELECT DISTINCT DateAndTime FROM DiggingProgressInfo WHERE (FreshType < 2 OR FreshType > 2) AND SectionName=@SectionName"
        Dim paras As SqlParameter() = {
                                      New SqlParameter("@SectionName", mSectionName)
                                      }

        Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql, paras)
        Dim lst As New List(Of String)
        For Each row As DataRow In ds.Tables(0).Rows
            lst.Add(row(0).ToString)
        Next

        Return lst
    End Function

    ''' <summary>
    ''' 通过时间选择，和标段选择读取内容
    ''' </summary>
    ''' <param name="mRecTime"></param>Recommand time
    ''' <param name="mSectionName"></param>Section Name
    ''' <returns></returns>List
    ''' <remarks></remarks>
    Public Function GetDataForGridView_ByRecTimeAndSectionName(ByVal mRecTime As String, ByVal mSectionName As String) As List(Of DiggingProgressInfoInfo) Implements IDiggingProgressInfo.GetDataForGridView_ByRecTimeAndSectionName
        ' Returns an empty list when no live row has exactly this time and section.
        Dim sql As String = "SELECT * FROM DiggingProgressInfo WHERE (FreshType < 2 OR FreshType > 2) AND DateAndTime=@DateAndTime AND SectionName=@SectionName"
        Dim paras As SqlParameter() = {
                                      New SqlParameter("@DateAndTime", mRecTime),
                                      New SqlParameter("@SectionName", mSectionName)
                                      }
        Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql, paras)
        Dim objSection As DiggingProgressInfoInfo
        Dim lst As New List(Of DiggingProgressInfoInfo)

        'Convert current Table
        Dim dTable As DataTable = ds.Tables(0)
        ' Each row is copied field by field into a new model object; FreshType is used in the
        ' filter but is not carried into the model.
        For Each row As DataRow In dTable.Rows
            'transfer to the Model
            objSection = New DiggingProgressInfoInfo
            With objSection
                .ID = row("ID")
                .FieldName = row("FieldName")
                .KeyValue = row("KeyValue")
                .SecValue = row("SecValue")
                .SpecialValue = row("SpecialValue")
                .RegionName = row("RegionName")
                .SectionName = row("SectionName")
                .RepositType = row("RepositType")
                .DateAndTime = row("DateAndTime")
                .Visible = row("Visible")
            End With

            'add to the List
            lst.Add(objSection)
        Next

        Return lst

    End Function

    ''' <summary>
    ''' Delete the single item of DiggingProgressInfo
    ''' </summary>
    ''' <param name="mSectionName"></param>Section Name
    ''' <param name="mRecTimeList"></param>ID Guid List
    ''' <param name="mFieldName"></param>Field Name
    ''' <returns></returns>Int: number of items deleted
    ''' <remarks></remarks>
    Public Function DeleteSingle(ByVal mSectionName As String, ByVal mRecTimeList As List(Of String), ByVal mFieldName As String) As Integer Implements IDiggingProgressInfo.DeleteSingle
        ' Counts only the times for which the UPDATE changed exactly one row. For times t1, t2 and
        ' t3 marking 1, 0 and 2 rows, the result is 1, even though three rows were marked.
        Dim opResult As Integer = 0
        ' An empty list returns 0 without touching the database.
        If mRecTimeList.Count = 0 Then
            Return 0
        End If

        For Each recTime As String In mRecTimeList
            'update the table
            Dim sql As String = "UPDATE DiggingProgressInfo SET FreshType=2 WHERE (FreshType < 2 OR FreshType > 2) AND DateAndTime=@DateAndTime AND SectionName=@SectionName AND FieldName=@FieldName"
            Dim paras As SqlParameter() = {
                                          New SqlParameter("@DateAndTime", recTime),
                                          New SqlParameter("@SectionName", mSectionName),
                                          New SqlParameter("@FieldName", mFieldName)
                                          }
            Dim result As Integer = SqlHelper.ExecuteNonQuery(Me.connectionString, CommandType.Text, sql, paras)
            If result = 1 Then
                opResult += 1
            End If

        Next

        Return opResult

    End Function

    ''' <summary>
    ''' Delete th Entire REcord of the Table
    ''' </summary>
    ''' <param name="mSectionName"></param>SectionName
    ''' <param name="mRecTime"></param>RecTime
    ''' <returns></returns>Int: number of rows deleted
    ''' <remarks></remarks>
    Public Function DeleteEntire(ByVal mSectionName As String, ByVal mRecTime As String) As Integer Implements IDiggingProgressInfo.DeleteEntire
        ' Marks every live row of the section at that time, across all field names, and returns
        ' the affected row count; rows already marked are not counted again.
        Dim sql As String = "UPDATE DiggingProgressInfo SET FreshType=2  WHERE (FreshType < 2 OR FreshType > 2) AND DateAndTime=@DateAndTime AND SectionName=@SectionName "
        Dim paras As SqlParameter() = {
                                      New SqlParameter("@DateAndTime", mRecTime),
                                      New SqlParameter("@SectionName", mSectionName)
                                      }
        Dim result As Integer = SqlHelper.ExecuteNonQuery(Me.connectionString, CommandType.Text, sql, paras)

        Return result
    End Function

End Class
End Namespace
