' Reads Inspect_WeekReportInfo records by ID, string key, Guid, week number or report writer, and
' also lists them. Each method tests SharedBLL.LocalLogin. For "1" or "2" it selects this class on
' SharedBLL.StationWo with setType, then invokes a remote method by name through callMethod and
' casts the result. For other values, the ID and list lookups go through BLLBase, while the
' week-number, writer and ProjectLeader lookups call DAL.Inspect_WeekReport methods on myDal
' directly. Two of those methods reduce the DAL's list to one object; GetProjectLeader returns the
' whole list.
Namespace BLL
Public Class Inspect_WeekReport
    Inherits BLLBase(Of StationDAL.Model.Inspect_WeekReportInfo, DAL.Inspect_WeekReport)

    Sub New()
        MyBase.New(New DAL.Inspect_WeekReport)
    End Sub
    Sub New(ByVal cnnString As String)
        MyBase.New(New DAL.Inspect_WeekReport(cnnString))
    End Sub

    ''' <summary>
    ''' Overrides the BLLBase hook by returning the given instance unchanged, so no properties are
    ''' filled in here for this model.
    ''' </summary>
    Protected Overrides Function ExpandProperty(ByVal obj As StationDAL.Model.Inspect_WeekReportInfo) As StationDAL.Model.Inspect_WeekReportInfo
        Return obj
    End Function

    ''' <summary>
    ''' 取得一个模型
    ''' </summary>
    ''' <param name="id">ID</param>
    Public Overloads Function GetInspect_WeekReport(ByVal id As Integer) As StationDAL.Model.Inspect_WeekReportInfo
        If (SharedBLL.LocalLogin = "1") Or (SharedBLL.LocalLogin = "2") Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            GetInspect_WeekReport = CType(SharedBLL.StationWo.callMethod("GetInspect_WeekReport", id), StationDAL.Model.Inspect_WeekReportInfo)
        Else
            ' The integer ID goes to the base GetObjectByID overload, which reads through the DAL
            ' set up in the constructors.
            Return MyBase.GetObjectByID(id)
        End If
    End Function

    ''' <summary>
    ''' 取得一个模型
    ''' </summary>
    ''' <param name="uniqueId">唯一标识</param>
    Public Overloads Function GetInspect_WeekReport(ByVal uniqueId As String) As StationDAL.Model.Inspect_WeekReportInfo
        If (SharedBLL.LocalLogin = "1") Or (SharedBLL.LocalLogin = "2") Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            GetInspect_WeekReport = CType(SharedBLL.StationWo.callMethod("GetInspect_WeekReport", uniqueId), StationDAL.Model.Inspect_WeekReportInfo)
        Else
            Return MyBase.GetObjectByID(uniqueId)
        End If
    End Function

    ''' <summary>
    ''' 取得一个模型
    ''' </summary>
    ''' <param name="uniqueId">唯一标识</param>
    Public Overloads Function GetInspect_WeekReport(ByVal uniqueId As Guid) As StationDAL.Model.Inspect_WeekReportInfo
        If (SharedBLL.LocalLogin = "1") Or (SharedBLL.LocalLogin = "2") Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            GetInspect_WeekReport = CType(SharedBLL.StationWo.callMethod("GetInspect_WeekReport", uniqueId), StationDAL.Model.Inspect_WeekReportInfo)
        Else
            Return MyBase.GetObjectByID(uniqueId)
        End If
    End Function

    ''' <summary>
    ''' 取得所有模型
    ''' </summary>
    Public Overloads Function GetAllInspect_WeekReport() As List(Of StationDAL.Model.Inspect_WeekReportInfo)
        If (SharedBLL.LocalLogin = "1") Or (SharedBLL.LocalLogin = "2") Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            GetAllInspect_WeekReport = CType(SharedBLL.StationWo.callMethod("GetAllInspect_WeekReport", Nothing), List(Of StationDAL.Model.Inspect_WeekReportInfo))
        Else
            Return MyBase.GetAllObjects()
        End If
    End Function

    ''' <summary>
    ''' 技术部 取得一个模型
    ''' </summary>
    ''' <param name="weekNum">唯一标示编号</param>
    Public Overloads Function GetInspect_WeekReportbyweekNum(ByVal weekNum As String) As StationDAL.Model.Inspect_WeekReportInfo
        If (SharedBLL.LocalLogin = "1") Or (SharedBLL.LocalLogin = "2") Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            ' Here the remote and local names differ: the remote call names
            ' GetInspect_WeekReportbyweekNum, while the local branch calls the DAL's
            ' GetInspect_WeekReportbynum. A rename on either side has to keep both working.
            GetInspect_WeekReportbyweekNum = CType(SharedBLL.StationWo.callMethod("GetInspect_WeekReportbyweekNum", weekNum), StationDAL.Model.Inspect_WeekReportInfo)
        Else
            Return GetSingleObjectFromList(myDal.GetInspect_WeekReportbynum(weekNum))
        End If
    End Function

    ''' <summary>
    ''' 技术部 取得一个模型
    ''' </summary>
    ''' <param name="ReportWrite">报告人姓名</param>
    Public Overloads Function GetInspect_WeekReportbyReportWrite(ByVal ReportWrite As String) As StationDAL.Model.Inspect_WeekReportInfo
        If (SharedBLL.LocalLogin = "1") Or (SharedBLL.LocalLogin = "2") Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            GetInspect_WeekReportbyReportWrite = CType(SharedBLL.StationWo.callMethod("GetInspect_WeekReportbyReportWrite", ReportWrite), StationDAL.Model.Inspect_WeekReportInfo)
        Else
            ' Reads through the DAL method GetLastInspect_WeekReportInfobyReportWrite and keeps a
            ' single item via GetSingleObjectFromList, so callers get one report for the given
            ' writer rather than a list.
            Return GetSingleObjectFromList(myDal.GetLastInspect_WeekReportInfobyReportWrite(ReportWrite))
        End If
    End Function

    ''' <summary>
    ''' 技术部 取得模型列表
    ''' </summary>
    ''' <param name="ReportWrite">报告人姓名</param>
    Public Overloads Function GetProjectLeader(ByVal ReportWrite As String) As List(Of StationDAL.Model.Inspect_WeekReportInfo)
        If (SharedBLL.LocalLogin = "1") Or (SharedBLL.LocalLogin = "2") Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            ' The remote result is cast to a list of the model type, not to a single model, to
            ' match the local branch.
            GetProjectLeader = CType(SharedBLL.StationWo.callMethod("GetProjectLeader", ReportWrite), List(Of StationDAL.Model.Inspect_WeekReportInfo))
        Else
            ' Unlike the two methods above, this returns the DAL's list as it comes, without
            ' GetSingleObjectFromList, so callers receive every Inspect_WeekReportInfo that the
            ' DAL's GetProjectLeader yields for the given ReportWrite.
            Return myDal.GetProjectLeader(ReportWrite)
        End If
    End Function

End Class
End Namespace
