' Fetches ProgramStatusInfo records by ID or as a complete list. Every method first compares
' SharedBLL.LocalLogin with "1" and "2". On a match it points the shared SharedBLL.StationWo at
' this class through setType, calls callMethod with the method's name and arguments, and casts the
' result. Otherwise it reads through GetObjectByID or GetAllObjects on the base class, backed by a
' DAL.ProgramStatus.
Imports Microsoft.VisualBasic
Imports System
Imports System.Collections.Generic
Imports System.Data.Common
Imports StationDAL.Model
Imports StationDAL.DAL

Namespace BLL
Partial Public Class ProgramStatus
    Inherits BLLBase(Of Model.ProgramStatusInfo, DAL.ProgramStatus)

    Public Sub New()
        MyBase.New(New DAL.ProgramStatus)
    End Sub

    Public Sub New(ByVal cnnString As String)
        ' The connection string is passed straight to the DAL constructor, and the base class
        ' receives that DAL.
        MyBase.New(New DAL.ProgramStatus(cnnString))
    End Sub

    Public Function GetProgramStatus(ByVal id As Integer) As Model.ProgramStatusInfo
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            '调用webservice
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            ' The type sent first is "StationDAL.BLL.ProgramStatus", built from the runtime class
            ' name; a returned object of any other type makes DirectCast throw.
            Return DirectCast(SharedBLL.StationWo.callMethod("GetProgramStatus", id), Model.ProgramStatusInfo)
        Else
            Return GetObjectByID(id)
        End If
        
    End Function

    Public Function GetProgramStatus(ByVal uniqueId As String) As Model.ProgramStatusInfo
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            '调用webservice
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return DirectCast(SharedBLL.StationWo.callMethod("GetProgramStatus", uniqueId), Model.ProgramStatusInfo)
        Else
            Return GetObjectByID(uniqueId)
        End If
    End Function

    Public Function GetProgramStatus(ByVal uniqueId As Guid) As Model.ProgramStatusInfo
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            '调用webservice
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Return DirectCast(SharedBLL.StationWo.callMethod("GetProgramStatus", uniqueId), Model.ProgramStatusInfo)
        Else
            Return GetObjectByID(uniqueId)
        End If
    End Function


    Public Function GetAllProgramStatus() As List(Of Model.ProgramStatusInfo)
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            '调用webservice
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            ' Nothing fills the argument slot since the listing has no parameters, and the cast
            ' expects the remote side to return a List(Of ProgramStatusInfo).
            Return DirectCast(SharedBLL.StationWo.callMethod("GetAllProgramStatus", Nothing), List(Of Model.ProgramStatusInfo))
        Else
            Return GetAllObjects()
        End If

    End Function

End Class
End Namespace
