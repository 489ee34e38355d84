' Reads Supervising_MonthReportInfo records by report id, by number, by integer id, by unique id
' as a string or Guid, or as a full list. Each call branches on LocalLogin. The values "1" and "2"
' route through StationWo: it is first given the type resolved from "StationDAL.BLL." plus the
' runtime class name, then asked to run a method of the same name with the same arguments. Any
' other value reads locally through myDal or the base helpers. ExpandProperty overrides a
' base-class hook, and here it returns its argument unchanged.
Imports StationDAL.Model
Imports StationDAL.DAL
Imports Model = StationDAL.Model
Imports System.Collections.Generic
Namespace BLL
Public Class Supervising_MonthReport
    Inherits BLLBase(Of Supervising_MonthReportInfo, StationDAL.DAL.Supervising_MonthReport)
#Region "GetModel"
    ' <summary>
    ''' 根据流水号得到一个 Supervising_MonthReport 对象实体,DAL向导生成
    ''' </summary>
    ' <param name="reportId"></param>
    Public Function GetSupervisingMonthReport(reportId As Integer) As Supervising_MonthReportInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Return StationWo.callMethod("GetSupervisingMonthReport", New Object() {reportId})
        Else
            ' Unlike GetSupervisingMontherReportsByNum below, this method passes the DAL result
            ' through GetSingleObjectFromList before returning it.
            Return GetSingleObjectFromList(myDal.GetSupervisingMonthReport(reportId))
        End If
    End Function
    ' <summary>
    ''' 根据流水号得到一个 Supervising_MonthReport 对象实体,DAL向导生成
    ''' </summary>
    ' <param name="Num"></param>
    Public Function GetSupervisingMontherReportsByNum(Num As String) As Supervising_MonthReportInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            ' The forwarded name keeps this method's spelling, "Monther", so it has to match
            ' character for character.
            Return StationWo.callMethod("GetSupervisingMontherReportsByNum", New Object() {Num})
        Else
            ' The DAL result comes back as is, with no GetSingleObjectFromList step, so the single
            ' record is exactly what the DAL method yields.
            Return myDal.GetSupervisingMontherReportsByNum(Num)
        End If
    End Function
#End Region
#Region "构造函数"
    Public Sub New()
        MyBase.New(New StationDAL.DAL.Supervising_MonthReport)
    End Sub

    Public Sub New(cnnString As String)
        MyBase.New(New StationDAL.DAL.Supervising_MonthReport(cnnString))
    End Sub
#End Region
#Region "DataInfoAdd"

    ''' <summary>
    ''' 此方法为该类动态方法，不要修改
    ''' </summary>
    ''' <param name="obj"></param>
    ''' <returns></returns>
    Protected Overrides Function ExpandProperty(obj As Supervising_MonthReportInfo) As StationDAL.Model.Supervising_MonthReportInfo
        ' Returns the same instance it was given, so objects pass through this hook with no
        ' properties added or changed.
        Return obj
    End Function
#End Region
#Region "对象模型的得到，更新，删除，查询方法"

    ' <summary>
    ''' 根据流水号得到一个 Supervising_MonthReport 对象实体,MSSQL向导生成
    ''' </summary>
    Public Function GetSupervising_MonthReport(ByVal id As Integer) As Supervising_MonthReportInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Return StationWo.callMethod("GetSupervising_MonthReport", New Object() {id})
        Else
            Return GetObjectByID(id)
        End If

    End Function

    ' <summary>
    ''' 根据主键唯一标识得到一个 Supervising_MonthReport 对象实体,MSSQL向导生成
    ''' </summary>
    Public Function GetSupervising_MonthReport(ByVal uniqueId As String) As Supervising_MonthReportInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Return StationWo.callMethod("GetSupervising_MonthReport", New Object() {uniqueId})
        Else
            Return GetObjectByID(uniqueId)
        End If

    End Function
    '<summary>
    ''' 根据主键唯一标识得到一个 Supervising_MonthReport 对象实体,MSSQL向导生成
    ''' </summary>
    Public Function GetSupervising_MonthReport(ByVal uniqueId As Guid) As Supervising_MonthReportInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            ' Me.GetType().Name uses the runtime type. A subclass would therefore resolve
            ' "StationDAL.BLL." plus its own name, not "StationDAL.BLL.Supervising_MonthReport".
            Return StationWo.callMethod("GetSupervising_MonthReport", New Object() {uniqueId})
        Else
            Return GetObjectByID(uniqueId)
        End If

    End Function
    ' <summary>
    ''' 获取所有的 Supervising_MonthReport 对象实体,MSSQL向导生成
    ''' </summary>
    Public Function GetAllSupervising_MonthReport() As List(Of Supervising_MonthReportInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            ' Nothing, not an empty array, is the argument list for this parameterless call.
            Return StationWo.callMethod("GetAllSupervising_MonthReport", Nothing)
        Else
            Return GetAllObjects()
        End If

    End Function

#End Region
End Class
End Namespace
