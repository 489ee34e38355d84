' Returns PositionInfoInfo records by ID or as a full list, and picks one of two paths on every
' call. When SharedBLL.LocalLogin is "1" or "2", the shared SharedBLL.StationWo object is first
' given this class's type through setType. Then callMethod is given the method's name and
' arguments, and its result is cast to the expected model type. Any other LocalLogin value reads
' locally through the BLLBase methods, over the DAL.PositionInfo built in the constructor.
Imports Microsoft.VisualBasic
Imports System
Imports System.Collections.Generic
Imports System.Data.Common
Imports StationDAL.Model
Imports StationDAL.DAL

Namespace BLL
	Partial Public Class PositionInfo
		Inherits BLLBase(Of Model.PositionInfoInfo, DAL.PositionInfo)

		Public Sub New()
			' The parameterless DAL constructor is used here; the overload below passes its
			' connection string on to the DAL instead.
			MyBase.New(New DAL.PositionInfo)
		End Sub

        Public Sub New(ByVal cnnString As String)
            MyBase.New(New DAL.PositionInfo(cnnString))
        End Sub

		''' <summary>
		''' Overrides the base class's ExpandProperty with a pass-through that hands back the same
		''' object unchanged.
		''' </summary>
		Protected Overrides Function ExpandProperty(ByVal obj As PositionInfoInfo) As PositionInfoInfo
			Return obj
		End Function

		Public Function GetPositionInfo(ByVal id As Integer) As Model.PositionInfoInfo
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                '调用webservice
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                ' The type name comes from the runtime class, giving "StationDAL.BLL.PositionInfo"
                ' here; DirectCast throws if the returned object is not a PositionInfoInfo.
                Return DirectCast(SharedBLL.StationWo.callMethod("GetPositionInfo", id), Model.PositionInfoInfo)
            Else
                Return GetObjectByID(id)
            End If
		End Function

		Public Function GetPositionInfo(ByVal uniqueId As String) As Model.PositionInfoInfo
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                '调用webservice
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Return DirectCast(SharedBLL.StationWo.callMethod("GetPositionInfo", uniqueId), Model.PositionInfoInfo)
            Else
                Return GetObjectByID(uniqueId)
            End If
		End Function

		Public Function GetPositionInfo(ByVal uniqueId As Guid) As Model.PositionInfoInfo
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                '调用webservice
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Return DirectCast(SharedBLL.StationWo.callMethod("GetPositionInfo", uniqueId), Model.PositionInfoInfo)
            Else
                Return GetObjectByID(uniqueId)
            End If
		End Function
	
		Public Function GetAllPositionInfo() As List(Of Model.PositionInfoInfo)
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                '调用webservice
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Return DirectCast(SharedBLL.StationWo.callMethod("GetAllPositionInfo", Nothing), List(Of Model.PositionInfoInfo))
            Else
                Return GetAllObjects()
            End If

		End Function

	End Class
End Namespace
