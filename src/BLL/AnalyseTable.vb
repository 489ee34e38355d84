' Reads and adds AnalyseTableInfo records, choosing one of two paths for each read. When
' LocalLogin is "1" or "2", each read method calls StationWo.setType with the type named
' StationDAL.BLL plus this class's runtime name. It then calls callMethod with its own method name
' as a string and its arguments packed in an object array. Otherwise it reads through the BLLBase
' helpers or the myDal object given to the base in the constructor. setType is always called just
' before callMethod.
Imports StationDAL.DAL
Imports StationDAL.Model


Namespace BLL


    Public Class AnalyseTable
        Inherits BLLBase(Of AnalyseTableInfo, DAL.AnalyseTable)
        Public Sub New()
            ' The parameterless overload builds the DAL object without a connection string; the
            ' other passes the caller's string through.
            MyBase.New(New DAL.AnalyseTable)
        End Sub
        Public Sub New(ByVal cnnString As String)
            MyBase.New(New DAL.AnalyseTable(cnnString))
        End Sub

        ''' <summary>
        ''' Base-class hook kept as identity: records come back exactly as the DAL produced them,
        ''' with nothing added.
        ''' </summary>
        Protected Overrides Function ExpandProperty(ByVal obj As Model.AnalyseTableInfo) As Model.AnalyseTableInfo
            Return obj
        End Function

#Region "AnalyseTable 自定义函数"
        Public Function GetAnalyseTable(ByVal id As Integer) As Model.AnalyseTableInfo
            If LocalLogin = "1" Or LocalLogin = "2" Then
                ' The name comes from the runtime type, so a subclass would resolve to
                ' StationDAL.BLL plus its own name rather than AnalyseTable.
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Return StationWo.callMethod("GetAnalyseTable", New Object() {id})
            Else
                Return MyBase.GetObjectByID(id)
            End If
        End Function
        Public Function GetAnalyseTable(ByVal uniqueId As String) As Model.AnalyseTableInfo
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                ' The integer, string and Guid overloads all send the name "GetAnalyseTable", so
                ' only the type of the value in the array tells them apart.
                Return StationWo.callMethod("GetAnalyseTable", New Object() {uniqueId})
            Else
                Return MyBase.GetObjectByID(uniqueId)
            End If
        End Function
        Public Function GetAnalyseTable(ByVal uniqueId As Guid) As Model.AnalyseTableInfo
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Return StationWo.callMethod("GetAnalyseTable", New Object() {uniqueId})
            Else
                Return MyBase.GetObjectByID(uniqueId)
            End If
        End Function
        Public Function GetAllAnalyseTable() As List(Of AnalyseTableInfo)
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Return StationWo.callMethod("GetAllAnalyseTable", Nothing)
            Else
                Return MyBase.GetAllObjects()
            End If
        End Function

        ''' <summary>
        ''' Adds skip the LocalLogin check and always go through the base Add.
        ''' </summary>
        Overloads Sub Add(ByVal obj As AnalyseTableInfo)
            MyBase.Add(obj)
        End Sub

#End Region


        Public Function GetAnalyseTable(ByVal startTime As String, ByVal endTime As String) As List(Of AnalyseTableInfo)
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Return StationWo.callMethod("GetAnalyseTable", New Object() {startTime, endTime})
            Else
                ' The start and end times go to the DAL still as strings; nothing here parses or
                ' checks them.
                Return myDal.GetAnalyseTable(startTime, endTime)
            End If
        End Function

        Public Function GetAnalyseTablesbyweekNum(ByVal weekNum As String) As AnalyseTableInfo
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Return StationWo.callMethod("GetAnalyseTablesbyweekNum", New Object() {weekNum})
            Else
                ' The DAL returns a list for the week number, and GetSingleObjectFromList reduces
                ' it to the single object returned.
                Return GetSingleObjectFromList(myDal.GetAnalyseTablebyweekNum(weekNum))
            End If

        End Function


        Public Function GetLastAnalyseTable(ByVal ReportWrite As String) As AnalyseTableInfo
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Return StationWo.callMethod("GetLastAnalyseTable", New Object() {ReportWrite})
            Else
                ' This uses the same list-to-single reduction as the week lookup.
                Return GetSingleObjectFromList(myDal.GetLastAnalyseTablebyReportWrite(ReportWrite))
            End If

        End Function

        Public Function GetProjectLeader(ByVal ReportWrite As String) As List(Of AnalyseTableInfo)
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Return StationWo.callMethod("GetProjectLeader", New Object() {ReportWrite})
            Else
                ' Unlike GetLastAnalyseTable, this returns the whole list the DAL gives for the
                ' ReportWrite value.
                Return myDal.GetProjectLeader(ReportWrite)
            End If
        End Function

    End Class
End Namespace
