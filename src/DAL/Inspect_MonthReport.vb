' Ties Inspect_MonthReportInfo to IInspect_MonthReport; every data operation is inherited from
' SQLBase, and the constructors only hand over the connection string.
Imports SoilNET.Framework.SQLServerDAL
Imports StationDAL.IDAL
Imports StationDAL.Model
Namespace DAL
Public Class Inspect_MonthReport
    Inherits SQLBase(Of Inspect_MonthReportInfo)
    Implements IInspect_MonthReport

#Region "Constructor"
    Public Sub New(ByVal cnnString As String)
        MyBase.New(cnnString)
    End Sub
    Public Sub New()
    End Sub
#End Region
End Class
End Namespace
