' Reads shield ring records joined with survey item and survey point names, either reshaped into
' an eight-column table for display or as ShieldRingInfo objects for one line and time. It also
' lists the line names stored in ProjectBasicInfo. All queries skip FreshType 2 and run through
' SqlHelper on the base class's connection string.
Imports StationDAL.IDAL
Imports StationDAL.Model
Imports System.Data.SqlClient
Imports SoilNET.Framework.SQLServerDAL
Imports SoilNET.Framework.Helper
Imports System.Collections.Generic
Imports System.Linq
Namespace DAL
Public Class ShieldRing
    Inherits SQLBase(Of ShieldRingInfo)
    Implements IShieldRing

    Public Function GetDigLineName() As List(Of String) Implements IDAL.IShieldRing.GetDigLineName
        ' Line names come from ProjectBasicInfo, not from ShieldRing: each distinct KeyValue whose
        ' FieldName is the literal below.
        Dim sql As String = "Select DISTINCT KeyValue From dbo.ProjectBasicInfo As a"
        sql &= " Where a.FieldName = '掘进线路名称' And a.FreshType <> 2 "
        Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql)
        Dim mResultList As New List(Of String)
        For Each dr As DataRow In ds.Tables(0).Rows

            mResultList.Add(dr.Item(0).ToString)

        Next

        Return mResultList
    End Function

    Public Function GetShieldRingData(ByVal digLineName As String) As System.Data.DataTable Implements IDAL.IShieldRing.GetShieldRingData
        Dim sql As String = "Select a.ProjectNum,a.sDate,a.DayCount,a.LossPercent,a.FinishRingCount,a.KerfRingNum,c.SurveryPointName,a.CenterInterDepth,a.SlitDisgn,a.SlitFactSurvery,a.KerfPlaneWarp,a.KerfHighWarp,a.FaceDustPressure,a.AdvanceSpeed,a.PropRev,a.ExcavatedQuantity,b.DetailledName,a.DigLineName" &
            " From dbo.ShieldRing As a ,dbo.LocateSurveryItem As b,dbo.SurveryPoint As c"
        ' The inner joins are written in the WHERE clause, so a ring row without a matching survey
        ' item or survey point is dropped. The FreshType test applies only to ShieldRing rows.
        sql &= " Where a.LocateSurveryItem = b.LocateSurveryItem And a.SurveryPointId = c.SurveryPointId And a.DigLineName = @DigLineName And a.FreshType <> 2 "
        Dim parameters As SqlParameter() = New SqlParameter() {
            New SqlParameter("@DigLineName", digLineName)
        }
        Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql, parameters)
        ' The columns are added without a type, so they are String columns and each copied value
        ' is stored as text.
        Dim dt As New DataTable
        dt.Columns.Add("日期")
        dt.Columns.Add("完成环数")
        dt.Columns.Add("切口环号")
        dt.Columns.Add("切口测点")
        dt.Columns.Add("中心埋深")
        dt.Columns.Add("纵坡设计")
        dt.Columns.Add("纵坡实测")
        dt.Columns.Add("掘进线路名称")
        ' Values are read by their position in the SELECT list above: 1 is sDate, 4
        ' FinishRingCount, 5 KerfRingNum, 6 SurveryPointName, 7 CenterInterDepth, 8 SlitDisgn, 9
        ' SlitFactSurvery, 17 DigLineName. Reordering that list changes what lands in each column.
        For Each row As DataRow In ds.Tables(0).Rows
            Dim dr As DataRow = dt.NewRow
            ' CDate needs a value here, so a NULL sDate throws instead of leaving the cell empty.
            dr("日期") = CDate(row(1)).ToString("yyyy-MM-dd HH:mm:ss")
            dr("完成环数") = row(4)
            dr("切口环号") = row(5)
            dr("切口测点") = row(6)
            dr("中心埋深") = row(7)
            dr("纵坡设计") = row(8)
            dr("纵坡实测") = row(9)
            dr("掘进线路名称") = row(17)
            dt.Rows.Add(dr)
        Next
        Return dt
    End Function

    Public Function GetShieldRingDataByLineAndName(ByVal digLineName As String, ByVal time As Date) As List(Of Model.ShieldRingInfo) Implements IDAL.IShieldRing.GetShieldRingDataByLineAndName
        Dim sql As String = "Select * From dbo.ShieldRing As a"
        ' sDate must equal the given Date exactly, time of day included.
        sql &= " Where a.DigLineName = @DigLineName And a.sDate = @sDate And a.FreshType <> 2 "
        Dim parameters As SqlParameter() = New SqlParameter() {
            New SqlParameter("@DigLineName", digLineName),
            New SqlParameter("@sDate", time)
        }
        Dim ds As DataSet = SqlHelper.ExecuteDataset(Me.connectionString, CommandType.Text, sql, parameters)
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
