' Reads the Syn_table bookkeeping table and related row counts, either on the server through the
' inherited connectionString or on a local database through a connstring argument. Server reads
' return LocalTime per tablename, and local reads return receiveservertime per tablename. The
' optional ArrayList overloads narrow both to named tables, with one generated parameter per name.
' The two delete-count methods run one identical sum-of-counts query on each side, so their scalar
' results can be compared. GetCurrentStationInfo resolves, for a user and a station database name,
' the station's client database, subcenter address and port, and any partition databases.
Imports StationDAL.IDAL
Imports StationDAL.Model
Imports System.Data.SqlClient
Imports SoilNET.Framework.Helper
Imports SoilNET.Framework.SQLServerDAL

Namespace DAL
Public Class Syn_table
    Inherits SQLBase(Of Syn_tableInfo)
    Implements ISyn_table


    ''' <summary>
    ''' Unfiltered server read: one row per Syn_table row with its LocalTime and tablename.
    ''' </summary>
    Public Function GetServerLocalTime() As DataSet Implements ISyn_table.GetServerLocalTime
        Dim sql As String = "select LocalTime,tablename from Syn_table"
        Dim ds As DataSet = SqlHelper.ExecuteDataset(connectionString, CommandType.Text, sql)

        Return ds
    End Function


    ''' <summary>
    ''' SELECT * on the server; GetLocalSynTable runs the same text against the database named by
    ''' connstring.
    ''' </summary>
    Public Function GetServerSynTable() As DataSet Implements ISyn_table.GetServerSynTable
        Dim sql As String = "select * from Syn_table"
        Dim ds As DataSet = SqlHelper.ExecuteDataset(connectionString, CommandType.Text, sql)

        Return ds
    End Function


    ''' <summary>
    ''' Uses the passed connstring, not the inherited connectionString, so the instance's own
    ''' connection plays no part here.
    ''' </summary>
    Public Function GetLocalSynTable(ByVal connstring As String) As DataSet Implements ISyn_table.GetLocalSynTable
        Dim sql As String = "select * from Syn_table"
        Dim ds As DataSet = SqlHelper.ExecuteDataset(connstring, CommandType.Text, sql)

        Return ds
    End Function

    Public Function GetServerLocalTime(ByVal tablename As ArrayList) As DataSet Implements ISyn_table.GetServerLocalTime

        Dim sql As String = ""
        Dim ds As DataSet
        Dim params As New List(Of SqlParameter)

        If IsNothing(tablename) Then
            sql = "select LocalTime,tablename from Syn_table"
        Else
            Dim paramNames As String = ""
            ' Each entry goes through ToString, so a Nothing entry in the list raises
            ' NullReferenceException before any query runs.
            For i As Integer = 0 To tablename.Count - 1
                paramNames = paramNames & "@tablename" & i.ToString & ","
                params.Add(New SqlParameter("@tablename" & i.ToString, tablename(i).ToString))
            Next
            ' This drops the trailing comma. An empty list matches no row; pass Nothing instead to
            ' read all rows.
            paramNames = If(paramNames = "", "NULL", paramNames.Remove(paramNames.Length - 1))
            sql = "select LocalTime,tablename from Syn_table where tablename in (" & paramNames & ")"
        End If

        ' In the Nothing branch params is empty, so this one call serves both branches.
        ds = SqlHelper.ExecuteDataset(connectionString, CommandType.Text, sql, params.ToArray())

        Return ds
    End Function


    ''' <summary>
    ''' Local counterpart of GetServerLocalTime, reading receiveservertime instead of LocalTime from
    ''' the database named by connstring.
    ''' </summary>
    Public Function GetLocalTime(ByVal connstring As String) As DataSet Implements ISyn_table.GetLocalTime
        Dim sql As String = "select receiveservertime,tablename from Syn_table"
        Dim ds As DataSet = SqlHelper.ExecuteDataset(connstring, CommandType.Text, sql)

        Return ds
    End Function


    ''' <summary>
    ''' Mirrors the filtered GetServerLocalTime, but runs against connstring and selects
    ''' receiveservertime.
    ''' </summary>
    Public Function GetLocalTime(ByVal connstring As String, ByVal tablename As System.Collections.ArrayList) As System.Data.DataSet Implements ISyn_table.GetLocalTime
        Dim sql As String = ""
        Dim ds As DataSet
        Dim params As New List(Of SqlParameter)
        If IsNothing(tablename) Then
            sql = "select receiveservertime,tablename from Syn_table"
        Else
            Dim paramNames As String = ""
            For i As Integer = 0 To tablename.Count - 1
                paramNames = paramNames & "@tablename" & i.ToString & ","
                params.Add(New SqlParameter("@tablename" & i.ToString, tablename(i).ToString))
            Next
            ' As in the server version, an empty list turns into IN (NULL), which no tablename
            ' satisfies, so the returned table has no rows.
            paramNames = If(paramNames = "", "NULL", paramNames.Remove(paramNames.Length - 1))
            sql = "select receiveservertime,tablename from Syn_table where tablename in (" & paramNames & ")"
        End If

        ds = SqlHelper.ExecuteDataset(connstring, CommandType.Text, sql, params.ToArray())

        Return ds
    End Function

    Public Function GetServerSynDelete() As Object Implements ISyn_table.GetServerSynDelete
        ' Adds the row counts of sixteen tables (user, group, permission, project, station,
        ' partition, subcenter and syn_deletes) into one scalar, returned as Object for the caller
        ' to convert. Only the total is kept, so two databases with different per-table counts but
        ' the same sum give equal values.
        Dim sql As String = "select (select count(1) from cli_groupparams) + (select count(1) from U_用户组名)+ (select count(1) from 用户类别表)+ (select count(1) from bll_usertypeandGroup)+ (select count(1) from 用户表)+ (select count(1) from U_用户组表)+ (select count(1) from cli_grouprole)+ (select count(1) from cli_roleitem)+ (select count(1) from 权限表)+ (select count(1) from bll_groupPermission)+ (select count(1) from 工程_工点_分区)+ (select count(1) from bll_subcenter)+ (select count(1) from 工程_项目)+ (select count(1) from 工程_工点)+ (select count(1) from bll_userandpermission)+ (select count(1) from syn_deletes)"
        Dim num As Object = SqlHelper.ExecuteScalar(connectionString, CommandType.Text, sql)

        Return num
    End Function

    Public Function GetLocalSynDelete(ByVal connstring As String) As Object Implements ISyn_table.GetLocalSynDelete
        ' Same query as GetServerSynDelete, run against connstring, so the server and local totals
        ' compare like for like.
        Dim sql As String = "select (select count(1) from cli_groupparams) + (select count(1) from U_用户组名)+ (select count(1) from 用户类别表)+ (select count(1) from bll_usertypeandGroup)+ (select count(1) from 用户表)+ (select count(1) from U_用户组表)+ (select count(1) from cli_grouprole)+ (select count(1) from cli_roleitem)+ (select count(1) from 权限表)+ (select count(1) from bll_groupPermission)+ (select count(1) from 工程_工点_分区)+ (select count(1) from bll_subcenter)+ (select count(1) from 工程_项目)+ (select count(1) from 工程_工点)+ (select count(1) from bll_userandpermission)+ (select count(1) from syn_deletes)"
        Dim num As Object = SqlHelper.ExecuteScalar(connstring, CommandType.Text, sql)

        Return num
    End Function

    Public Function GetCurrentStationInfo(ByVal uid As String, ByVal stationname As String) As System.Data.DataTable Implements IDAL.ISyn_table.GetCurrentStationInfo
        ' The first UNION half walks user, group membership, group, group permission, then
        ' permission (type 3, leaf not 'N'), station via 权限表.define, project and subcenter,
        ' keeping stations other than '[fq]'. It pads dbname and clientdbname with empty strings
        ' so both halves have six columns. The second half adds the 工程_工点_分区 join for '[fq]'
        ' stations; both skip freshtype 2, and UNION drops duplicate rows.
        Dim sql As String = "select distinct 工程_工点.clientdbname,工程_工点.工点数据库,bll_subcenter.dynamicDNS,bll_subcenter.cli_port,'' as dbname,'' as clientdbname " & _
                                   "from 用户表 " & _
                                   "inner join U_用户组表 on 用户表.id = U_用户组表.用户ID " & _
                                   "inner join U_用户组名 on U_用户组表.用户组名ID = U_用户组名.用户组名ID  " & _
                                   "inner join bll_groupPermission on U_用户组名.用户组名ID = bll_groupPermission.groupid " & _
                                   "inner join 权限表 on bll_groupPermission.permissionId = 权限表.权限ID " & _
                                   "inner join 工程_工点 on 权限表.define = 工程_工点.工点ID " & _
                                   "inner join 工程_项目 on 工程_工点.项目ID =工程_项目.项目ID " & _
                                   "inner join bll_subcenter on 工程_工点.subcid = bll_subcenter.id " & _
                                   "where 用户表.uid = @uid and 权限表.type ='3' and  权限表.leaf <>'N' and 工程_工点.freshtype <> 2 " & _
                                   "and 工程_工点.工点数据库 <> '[fq]'  and 工程_工点.工点数据库 = @stationname" & _
                                   " union " & _
                                    "select distinct 工程_工点.clientdbname,工程_工点.工点数据库,bll_subcenter.dynamicDNS,bll_subcenter.cli_port,工程_工点_分区.dbname,工程_工点_分区.clientdbname " & _
                                       "from 用户表 " & _
                                       "inner join U_用户组表 on 用户表.id = U_用户组表.用户ID " & _
                                       "inner join U_用户组名 on U_用户组表.用户组名ID = U_用户组名.用户组名ID " & _
                                       "inner join bll_groupPermission on U_用户组名.用户组名ID = bll_groupPermission.groupid " & _
                                       "inner join 权限表 on bll_groupPermission.permissionId = 权限表.权限ID " & _
                                       "inner join 工程_工点 on 权限表.define = 工程_工点.工点ID " & _
                                       "inner join 工程_项目 on 工程_工点.项目ID =工程_项目.项目ID " & _
                                       " inner join bll_subcenter on 工程_工点.subcid = bll_subcenter.id " & _
                                       "inner join 工程_工点_分区 on 工程_工点.工点ID = 工程_工点_分区.所属工点ID " & _
                                       "where 用户表.uid = @uid " & _
                                       " and 权限表.type =3 and  权限表.leaf <>'N' and 工程_工点.freshtype <> 2 and 工程_工点.工点数据库 = '[fq]' and 工程_工点.工点数据库 = @stationname"
        ' A Nothing uid or stationname becomes an empty string, so each parameter always carries a
        ' value.
        Dim params() As SqlParameter = {New SqlParameter("@uid", If(uid, String.Empty)), _
                                        New SqlParameter("@stationname", If(stationname, String.Empty))}
        Dim ds As DataSet = SqlHelper.ExecuteDataset(connectionString, CommandType.Text, sql, params)
        ' No matching row gives Nothing, not an empty table.
        If ds.Tables(0).Rows.Count > 0 Then
            Return ds.Tables(0)
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Passes the connection string to SQLBase for the server-side queries; the local ones take
    ''' their own connstring.
    ''' </summary>
    Public Sub New(ByVal cnnString As String)
        MyBase.New(cnnString)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub
End Class
End Namespace
