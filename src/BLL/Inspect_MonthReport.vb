' Reads Inspect_MonthReportInfo records by ID, string key, Guid, report number, or as the full
' list. Each getter checks SharedBLL.LocalLogin. For "1" or "2" it selects this class on
' SharedBLL.StationWo with setType and then calls the same-named method through callMethod.
' Otherwise it reads locally through BLLBase and the DAL.Inspect_MonthReport given to it by the
' constructors. The report-number lookup queries the DAL directly by field name. The class also
' overrides the base ExpandProperty hook.
Namespace BLL
Public Class Inspect_MonthReport
    Inherits BLLBase(Of StationDAL.Model.Inspect_MonthReportInfo, DAL.Inspect_MonthReport)

    Sub New()
        MyBase.New(New DAL.Inspect_MonthReport)
    End Sub
    Sub New(ByVal cnnString As String)
        ' Builds the DAL with the supplied connection string, so every local-branch read in this
        ' class uses that connection.
        MyBase.New(New DAL.Inspect_MonthReport(cnnString))
    End Sub

    ''' <summary>
    ''' Overrides the BLLBase hook by returning the same instance it receives, unchanged, so this
    ''' class adds nothing to the model there.
    ''' </summary>
    Protected Overrides Function ExpandProperty(ByVal obj As StationDAL.Model.Inspect_MonthReportInfo) As StationDAL.Model.Inspect_MonthReportInfo
        Return obj
    End Function

    ''' <summary>
    ''' 取得一个模型
    ''' </summary>
    ''' <param name="id">ID</param>
    Public Overloads Function GetInspect_MonthReport(ByVal id As Integer) As StationDAL.Model.Inspect_MonthReportInfo
        If (SharedBLL.LocalLogin = "1") Or (SharedBLL.LocalLogin = "2") Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            GetInspect_MonthReport = CType(SharedBLL.StationWo.callMethod("GetInspect_MonthReport", id), StationDAL.Model.Inspect_MonthReportInfo)
        Else
            Return MyBase.GetObjectByID(id)
        End If
    End Function

    ''' <summary>
    ''' 取得一个模型
    ''' </summary>
    ''' <param name="uniqueId">唯一标识</param>
    Public Overloads Function GetInspect_MonthReport(ByVal uniqueId As String) As StationDAL.Model.Inspect_MonthReportInfo
        If (SharedBLL.LocalLogin = "1") Or (SharedBLL.LocalLogin = "2") Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            GetInspect_MonthReport = CType(SharedBLL.StationWo.callMethod("GetInspect_MonthReport", uniqueId), StationDAL.Model.Inspect_MonthReportInfo)
        Else
            Return MyBase.GetObjectByID(uniqueId)
        End If
    End Function

    ''' <summary>
    ''' 取得一个模型
    ''' </summary>
    ''' <param name="uniqueId">唯一标识</param>
    Public Overloads Function GetInspect_MonthReport(ByVal uniqueId As Guid) As StationDAL.Model.Inspect_MonthReportInfo
        If (SharedBLL.LocalLogin = "1") Or (SharedBLL.LocalLogin = "2") Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            GetInspect_MonthReport = CType(SharedBLL.StationWo.callMethod("GetInspect_MonthReport", uniqueId), StationDAL.Model.Inspect_MonthReportInfo)
        Else
            Return MyBase.GetObjectByID(uniqueId)
        End If
    End Function

    ''' <summary>
    ''' 取得所有模型
    ''' </summary>
    Public Overloads Function GetAllInspect_MonthReport() As List(Of StationDAL.Model.Inspect_MonthReportInfo)
        If (SharedBLL.LocalLogin = "1") Or (SharedBLL.LocalLogin = "2") Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            ' The method name string must match exactly, because callMethod locates the remote
            ' method by name rather than by reference.
            GetAllInspect_MonthReport = CType(SharedBLL.StationWo.callMethod("GetAllInspect_MonthReport", Nothing), List(Of StationDAL.Model.Inspect_MonthReportInfo))
        Else
            Return MyBase.GetAllObjects()
        End If
    End Function


    ''' <summary>
    ''' 技术部 取得一个模型
    ''' </summary>
    ''' <param name="Num">报告编号</param>
    Public Overloads Function GetMonthReportByNum(ByVal Num As String) As StationDAL.Model.Inspect_MonthReportInfo
        ' Unlike the ID lookups, both branches here search by report number: remotely through a
        ' method of the same name, locally through the DAL's field search.
        If (SharedBLL.LocalLogin = "1") Or (SharedBLL.LocalLogin = "2") Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            GetMonthReportByNum = CType(SharedBLL.StationWo.callMethod("GetMonthReportByNum", Num), StationDAL.Model.Inspect_MonthReportInfo)
        Else
            ' Searches the ReportNum column by name through myDal, the DAL held by the base class,
            ' and reduces the resulting list to one object with GetSingleObjectFromList. The
            ' column name is a literal and must match the DAL's table.
            Return GetSingleObjectFromList(myDal.GetObjectByFieldName("ReportNum", Num))
        End If
    End Function

End Class
End Namespace
