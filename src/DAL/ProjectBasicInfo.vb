' Queries the ProjectBasicInfo table through its GroupName, FieldName and KeyValue columns and
' returns typed lists, raw tables, string lists or a nested dictionary. Every query drops rows
' whose FreshType is 2 or NULL. The filter is written either as "< 2 OR > 2" or as "<> 2", and
' both forms keep the same rows. Only IsRemoteHasRecord uses a connection string passed in by the
' caller; the other methods use the one held by SQLBase.
Imports StationDAL.IDAL
Imports StationDAL.Model
Imports System.Data.SqlClient
Imports SoilNET.Framework.SQLServerDAL
Imports SoilNET.Framework.Helper
Imports System.Collections.Generic
Imports System.Linq

Namespace DAL
Public Class ProjectBasicInfo
    Inherits SQLBase(Of ProjectBasicInfoInfo)
    Implements IProjectBasicInfo


    Public Function IsRemoteHasRecord(ByVal mCNNString As String) As Boolean Implements IProjectBasicInfo.IsRemoteHasRecord
        Dim sql As String
        ' Top 1 is enough because the method only reports whether a row exists. The caller's
        ' connection string lets it check a different database from this instance's.
        sql = "SELECT Top 1 [ID] FROM ProjectBasicInfo WHERE (FreshType < 2 OR FreshType > 2) "
        Using reader As SqlDataReader = SqlHelper.ExecuteReader(mCNNString, CommandType.Text, sql)
            ' Returning inside Using still disposes the reader before the value reaches the
            ' caller.
            Return reader.HasRows
        End Using


    End Function


    Public Function GetGroupNameList_Distinct() As List(Of String) Implements IProjectBasicInfo.GetGroupNameList_Distinct

        Dim sql As String
        sql = "SELECT DISTINCT GroupName FROM ProjectBasicInfo WHERE (FreshType < 2 OR FreshType > 2)"
        Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql)

        Dim mResultList As New List(Of String)

        For Each dr As DataRow In ds.Tables(0).Rows

            mResultList.Add(dr.Item(0).ToString)

        Next


        Return mResultList

    End Function


    Public Function GetGroupItemListByGroupName(ByVal mGroupName As String) As System.Data.DataTable Implements IDAL.IProjectBasicInfo.GetGroupItemListByGroupName
        Dim sql As String
        ' Returns the matching rows as the raw DataTable with all columns, not as converted
        ' objects.
        sql = "SELECT * FROM ProjectBasicInfo WHERE (FreshType < 2 OR FreshType > 2) AND GroupName=@GroupName"
        Dim parameters As SqlParameter() = New SqlParameter() {
             New SqlParameter("@GroupName", mGroupName)
        }
        Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql, parameters)
        Dim mDT = ds.Tables(0)
        Return mDT


    End Function


    Public Function GetSectionListForDiggingProgressInfo(ByVal mPartialSectionName As String) As Dictionary(Of String, Dictionary(Of String, Object)) Implements IDAL.IProjectBasicInfo.GetSectionListForDiggingProgressInfo

        Try
            Dim sql As String

            ' The "< OR >" test excludes rows whose GroupName equals the argument or is NULL.
            ' Ordering by group name places each group's rows next to each other, and the loop
            ' below relies on that.
            sql = "SELECT * FROM ProjectBasicInfo WHERE (FreshType < 2 OR FreshType > 2) AND (GroupName < @GroupName OR GroupName > @GroupName)" & " ORDER BY groupname"

            Dim parameters As SqlParameter() = New SqlParameter() {
                 New SqlParameter("@GroupName", mPartialSectionName)}
            Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql, parameters)
            Dim GroupDictionary As New Dictionary(Of String, Dictionary(Of String, Object))
            Dim KeyValueDictionary As New Dictionary(Of String, Object)
            Dim strGroupNameSection, strGroupName, strFieldName As String
            ' With no rows, Rows(0) throws, and the Catch below turns that into an empty
            ' dictionary.
            strGroupNameSection = ds.Tables(0).Rows(0).Item("GroupName").ToString


            For Each dr As DataRow In ds.Tables(0).Rows
                strGroupName = dr.Item("GroupName").ToString

                ' Builds a map from group name to a map of FieldName to KeyValue. For example,
                ' rows A/x=1, A/y=2, A/x=3, B/z=4 give {A:{x:1, y:2}, B:{z:4}}: the first x under
                ' A is kept and the later one is ignored.
                If strGroupName = strGroupNameSection Then
                    strFieldName = dr.Item("FieldName").ToString()


                    If Not KeyValueDictionary.ContainsKey(strFieldName) Then
                        KeyValueDictionary.Add(strFieldName, dr.Item("KeyValue"))
                    End If
                Else
                    ' A new group name closes the current group. Its dictionary is stored, a fresh
                    ' one is started, and the current row goes into the fresh one.
                    GroupDictionary.Add(strGroupNameSection, KeyValueDictionary)
                    strGroupNameSection = dr.Item("GroupName").ToString
                    KeyValueDictionary = New Dictionary(Of String, Object)
                    strFieldName = dr.Item("FieldName").ToString()


                    If Not KeyValueDictionary.ContainsKey(strFieldName) Then
                        KeyValueDictionary.Add(strFieldName, dr.Item("KeyValue"))
                    End If
                End If

            Next

            ' The last group is never closed inside the loop, so it is stored here.
            If KeyValueDictionary.Count > 0 Then
                GroupDictionary.Add(strGroupNameSection, KeyValueDictionary)
            End If




            Return GroupDictionary
        Catch ex As Exception
            Dim emptyDictionary As New Dictionary(Of String, Dictionary(Of String, Object))
            Return emptyDictionary
        End Try

    End Function

    ''' <summary>
    ''' 此处使用的是科目一级的key:0ee9bad2-eb31-4b0d-8340-1343e8ab686e.2009-11-19 00:00:00
    ''' </summary>
    ''' <returns></returns>
    Public Function GetHoleWidth() As List(Of String) Implements IDAL.IProjectBasicInfo.GetHoleWidth
        Dim sql As String = "Select DISTINCT KeyValue From dbo.ProjectBasicInfo As a"
        ' The field name is a literal in the SQL text. Only rows with that FieldName contribute,
        ' and each distinct KeyValue appears once as text.
        sql &= " Where a.FieldName = '基坑宽度' And a.FreshType <> 2 "
        Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql)
        Dim mResultList As New List(Of String)
        For Each dr As DataRow In ds.Tables(0).Rows

            mResultList.Add(dr.Item(0).ToString)

        Next

        Return mResultList
    End Function

    Public Function GetAllData() As System.Collections.Generic.List(Of Model.ProjectBasicInfoInfo) Implements IDAL.IProjectBasicInfo.GetAllData
        Dim sql As String = "select * from dbo.ProjectBasicInfo where FreshType <> 2 "
        Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql)
        Return ConvertTableToObject(ds.Tables(0))
    End Function

#Region "构造函数"
    Public Sub New(ByVal cnnString As String)
        MyBase.New(cnnString)
    End Sub

    Public Sub New()

    End Sub
#End Region

End Class
End Namespace
