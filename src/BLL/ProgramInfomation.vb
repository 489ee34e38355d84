' Looks up ProgramInfomationInfo records by an Integer, String or Guid ID, or lists them all. Each
' method checks SharedBLL.LocalLogin at call time. For "1" or "2", SharedBLL.StationWo gets this
' class's type through setType and then runs callMethod with the method's own name and arguments.
' The answer is cast back with DirectCast. Any other value goes to the BLLBase lookups over the
' DAL.ProgramInfomation that the chosen constructor creates.
Imports Microsoft.VisualBasic
Imports System
Imports System.Collections.Generic
Imports System.Data.Common
Imports StationDAL.Model
Imports StationDAL.DAL

Namespace BLL
	Partial Public Class ProgramInfomation
		Inherits BLLBase(Of Model.ProgramInfomationInfo, DAL.ProgramInfomation)

		Public Sub New()
			' Both constructors hand a fresh DAL.ProgramInfomation to the base class; this one
			' relies on the DAL's own default connection.
			MyBase.New(New DAL.ProgramInfomation)
		End Sub

        Public Sub New(ByVal cnnString As String)
            MyBase.New(New DAL.ProgramInfomation(cnnString))
        End Sub

		Protected Overrides Function ExpandProperty(ByVal obj As ProgramInfomationInfo) As ProgramInfomationInfo
			Return obj
		End Function

		Public Function GetProgramInfomation(ByVal id As Integer) As Model.ProgramInfomationInfo
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                '调用webservice
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                ' Me.GetType.Name makes the type string "StationDAL.BLL.ProgramInfomation" for
                ' this class; the cast fails with an exception if the remote call returns another
                ' type.
                Return DirectCast(SharedBLL.StationWo.callMethod("GetProgramInfomation", id), Model.ProgramInfomationInfo)
            Else
                Return Me.GetObjectByID(id)
            End If
		End Function

		Public Function GetProgramInfomation(ByVal uniqueId As String) As Model.ProgramInfomationInfo
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                '调用webservice
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Return DirectCast(SharedBLL.StationWo.callMethod("GetProgramInfomation", uniqueId), Model.ProgramInfomationInfo)
            Else
                Return Me.GetObjectByID(uniqueId)
            End If
		End Function

		Public Function GetProgramInfomation(ByVal uniqueId As Guid) As Model.ProgramInfomationInfo
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                '调用webservice
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                ' All three overloads send the same name, "GetProgramInfomation", so only the
                ' runtime type of the single argument separates them on the remote call.
                Return DirectCast(SharedBLL.StationWo.callMethod("GetProgramInfomation", uniqueId), Model.ProgramInfomationInfo)
            Else
                Return Me.GetObjectByID(uniqueId)
            End If
        End Function

		
		Public Function GetAllProgramInfomation() As List(Of Model.ProgramInfomationInfo)
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                '调用webservice
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                ' Nothing goes in the argument slot because this listing takes no parameters.
                Return DirectCast(SharedBLL.StationWo.callMethod("GetAllProgramInfomation", Nothing), List(Of Model.ProgramInfomationInfo))
            Else
                Return Me.GetAllObjects()
            End If

		End Function

	End Class
End Namespace
