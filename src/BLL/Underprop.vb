' Looks up Underprop records and returns them as UnderpropInfo models, choosing one of two paths
' on every call. When SharedBLL.LocalLogin is "1" or "2", each public query points
' SharedBLL.StationWo at a type name built from this class's runtime name. It then passes
' StationWo its own method name as a string, along with its arguments, and casts the result back
' with CType. In any other case the query runs through the DAL object held as myDal or through the
' base class helpers. The mode is read again on each call, so it can change between calls.
Imports System.Guid
Imports SoilNET.DAL
Namespace BLL
Public Class Underprop
    Inherits BLLBase(Of StationDAL.Model.UnderpropInfo, StationDAL.DAL.Underprop)
#Region "º¯Êý"
    Public Function GetUID(ByVal uid As Integer) As Model.UnderpropInfo
        ' VB's Or evaluates both comparisons; any other LocalLogin value, including Nothing
        ' (compared as an empty string), falls to the local DAL branch.
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            ' Me.GetType().Name is the runtime class name without its namespace, so a subclass
            ' would make Type.GetType look up a different StationDAL.BLL name, and Type.GetType
            ' returns Nothing when the name is not found.
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            ' The string must match the method name exactly; CType throws InvalidCastException if
            ' the returned object is not an UnderpropInfo, while Nothing passes through as
            ' Nothing.
            Return CType(SharedBLL.StationWo.callMethod("GetUID", uid), Model.UnderpropInfo)
        Else
            ' Filters on the UID field and lets GetSingleObjectFromList reduce the DAL result to
            ' one object.
            Return GetSingleObjectFromList(myDal.GetObjectByFieldName("UID", uid))
        End If
    End Function

    Public Function GetStatusIDList(ByVal StatusID As String) As List(Of StationDAL.Model.UnderpropInfo)
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Return CType(SharedBLL.StationWo.callMethod("GetStatusIDList", StatusID), List(Of Model.UnderpropInfo))
        Else
            Return myDal.GetStatusIDList(StatusID)
        End If
    End Function

    Public Function GetDatabetweenTime(ByVal StartDate As Date, ByVal EndDate As Date) As List(Of StationDAL.Model.UnderpropInfo)
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Return CType(SharedBLL.StationWo.callMethod("GetDatabetweenTime", StartDate, EndDate), List(Of Model.UnderpropInfo))
        Else
            Return myDal.GetDatabetweenTime(StartDate, EndDate)
        End If
    End Function

    Public Function GetAllUnderpropInDatabase() As List(Of StationDAL.Model.UnderpropInfo)
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Return CType(SharedBLL.StationWo.callMethod("GetAllUnderpropInDatabase", Nothing), List(Of Model.UnderpropInfo))
        Else
            ' VB names are case-insensitive, so MYdal is the same member as myDal.
            Return MYdal.GetAllUnderpropInDatabase()
        End If
    End Function

#End Region

    Public Sub New()
        MyBase.New(New StationDAL.DAL.Underprop)
    End Sub
    Public Sub New(ByVal cnnString As String)
        MyBase.New(New StationDAL.DAL.Underprop(cnnString))
    End Sub
    ''' <summary>
    ''' Pass-through override: anything the base class routes through ExpandProperty comes back
    ''' unchanged.
    ''' </summary>
    Protected Overrides Function ExpandProperty(ByVal obj As Model.UnderpropInfo) As Model.UnderpropInfo
        Return obj
    End Function
    Public Function GetUnderprop(ByVal id As Int32) As Model.UnderpropInfo
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Return CType(SharedBLL.StationWo.callMethod("GetUnderprop", id), Model.UnderpropInfo)
        Else
            Return GetObjectByID(id)
        End If

    End Function

    ''' <summary>
    ''' The Int32, String and Guid overloads all send the name GetUnderprop, so on the StationWo
    ''' path only the argument's runtime type tells them apart; locally each maps to the matching
    ''' GetObjectByID overload.
    ''' </summary>
    Public Function GetUnderprop(ByVal uniqueId As String) As Model.UnderpropInfo
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Return CType(SharedBLL.StationWo.callMethod("GetUnderprop", uniqueId), Model.UnderpropInfo)
        Else
            Return GetObjectByID(uniqueId)
        End If
    End Function

    Public Function GetUnderprop(ByVal uniqueId As Guid) As Model.UnderpropInfo
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Return CType(SharedBLL.StationWo.callMethod("GetUnderprop", uniqueId), Model.UnderpropInfo)
        Else
            Return GetObjectByID(uniqueId)
        End If
    End Function

    Public Function GetAllUnderprop() As List(Of Model.UnderpropInfo)
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Return CType(SharedBLL.StationWo.callMethod("GetAllUnderprop", Nothing), List(Of Model.UnderpropInfo))
        Else
            Return GetAllObjects()
        End If
    End Function

End Class
End Namespace
