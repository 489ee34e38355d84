' Reads inspection memo records, plus two lists of strings, either through StationWo or through
' the local data layer. The choice depends on whether LocalLogin is "1" or "2". In the StationWo
' branch, each getter sets the type named StationDAL.BLL plus the runtime class name. It then
' calls the method whose name matches its own and converts the Object result to its return type.
' The local branch uses the BLLBase helpers or the DAL.InspectMemo given to the base constructor.
' The string-list getters return DAL results directly rather than records.
Imports SoilNET.Framework.BLL
Imports SoilNET.Framework.Model

Namespace BLL
Public Class InspectMemo
    Inherits BLLBase(Of StationDAL.Model.InspectMemoInfo, DAL.InspectMemo)

    Public Sub New()
        MyBase.New(New DAL.InspectMemo())
    End Sub

    ''' <summary>
    ''' Passes the connection string on to the DAL; the parameterless constructor builds the DAL
    ''' without one.
    ''' </summary>
    Public Sub New(cnnString As String)
        MyBase.New(New DAL.InspectMemo(cnnString))
    End Sub

    ''' <summary>
    ''' Returns the memo as is, so no extra properties are filled in after loading.
    ''' </summary>
    Protected Overrides Function ExpandProperty(obj As Model.InspectMemoInfo) As Model.InspectMemoInfo
        Return obj
    End Function

    Public Overloads Function GetInspectMemo(ByVal id As Integer) As StationDAL.Model.InspectMemoInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            ' The method name travels as a string literal, so the compiler does not check it
            ' against this method if either is renamed.
            Dim rtnValue As Object = StationWo.callMethod("GetInspectMemo", New Object() {id})
            Dim r As StationDAL.Model.InspectMemoInfo = rtnValue
            Return r
        Else
            Return MyBase.GetObjectByID(id)
        End If
    End Function

    ''' <summary>
    ''' Same split as the Integer overload, only the key handed to StationWo or GetObjectByID is a
    ''' String.
    ''' </summary>
    Public Overloads Function GetInspectMemo(ByVal uniqueId As String) As StationDAL.Model.InspectMemoInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Dim rtnValue As Object = StationWo.callMethod("GetInspectMemo", New Object() {uniqueId})
            Dim r As StationDAL.Model.InspectMemoInfo = rtnValue
            Return r
        Else
            Return MyBase.GetObjectByID(uniqueId)
        End If
    End Function

    Public Overloads Function GetInspectMemo(ByVal uniqueId As System.Guid) As StationDAL.Model.InspectMemoInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Dim rtnValue As Object = StationWo.callMethod("GetInspectMemo", New Object() {uniqueId})
            Dim r As StationDAL.Model.InspectMemoInfo = rtnValue
            Return r
        Else
            Return MyBase.GetObjectByID(uniqueId)
        End If
    End Function

    Public Overloads Function GetAllInspectMemo() As System.Collections.Generic.List(Of StationDAL.Model.InspectMemoInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Dim rtnValue As Object = StationWo.callMethod("GetAllInspectMemo", Nothing)
            Dim r As List(Of StationDAL.Model.InspectMemoInfo) = rtnValue
            Return r
        Else
            Return MyBase.GetAllObjects()
        End If
    End Function

    Public Function GetInspectMemoByNum(ByVal num As String) As StationDAL.Model.InspectMemoInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Dim rtnValue As Object = StationWo.callMethod("GetInspectMemoByNum", New Object() {num})
            Dim r As StationDAL.Model.InspectMemoInfo = rtnValue
            Return r
        Else
            ' Queries the generic field lookup by the field name MemoNum, then takes one record
            ' from its result with GetSingleObjectFromList.
            Return GetSingleObjectFromList(myDal.GetObjectByFieldName("MemoNum", num))
        End If
    End Function

    ''' <summary>
    ''' The StationWo result must convert to List(Of String), or the assignment below throws
    ''' InvalidCastException; the local branch returns the DAL's list directly, with no
    ''' ExpandProperty step.
    ''' </summary>
    Public Function GetHostComp() As System.Collections.Generic.List(Of String)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Dim rtnValue As Object = StationWo.callMethod("GetHostComp", Nothing)
            Dim r As List(Of String) = rtnValue
            Return r
        Else
            Return myDal.GetHostComp()
        End If
    End Function

    ''' <summary>
    ''' Follows GetHostComp exactly, calling the StationWo and DAL methods named GetRecieveComp,
    ''' spelled as they appear on both sides.
    ''' </summary>
    Public Function GetRecieveComp() As System.Collections.Generic.List(Of String)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Dim rtnValue As Object = StationWo.callMethod("GetRecieveComp", Nothing)
            Dim r As List(Of String) = rtnValue
            Return r
        Else
           Return myDal.GetRecieveComp()
        End If
    End Function

End Class
End Namespace
