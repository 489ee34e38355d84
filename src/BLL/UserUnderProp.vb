' Serves UserUnderPropInfo records by ID, by a layer and under-prop pair, by status or construct
' status, by a date range, or as a full list. Each method reads SharedBLL.LocalLogin at call time.
' For "1" or "2", it sets SharedBLL.StationWo's type to this class and forwards the method name
' and arguments through callMethod, then casts the reply. Otherwise it uses myDal or the BLLBase
' lookups over a DAL.UserUnderProp.
Imports Microsoft.VisualBasic
Imports System
Imports System.Collections.Generic
Imports System.Data.Common
Imports StationDAL.Model
Imports StationDAL.DAL

Namespace BLL
	Partial Public Class UserUnderProp
        Inherits BLLBase(Of Model.UserUnderPropInfo, DAL.UserUnderProp)

        ''' <summary>
        ''' Returns a list, not a single record, for the given LayerID and UnderPropID pair.
        ''' </summary>
        Public Function GetLayerIDAndUnderPropID(ByVal LayerID As Integer, ByVal UnderPropID As Integer) As List(Of UserUnderPropInfo)
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                ' The two IDs are sent positionally, so the remote method must take LayerID first
                ' and UnderPropID second.
                Return DirectCast(SharedBLL.StationWo.callMethod("GetLayerIDAndUnderPropID", LayerID, UnderPropID), List(Of UserUnderPropInfo))
            Else
                Return myDal.GetLayerIDAndUnderPropID(LayerID, UnderPropID)
            End If
        End Function

        ''' <summary>
        ''' StatusID is a String that passes unchanged to the DAL or the remote call; this method
        ''' neither parses nor validates it.
        ''' </summary>
        Public Function GetStatusIDList(ByVal StatusID As String) As List(Of UserUnderPropInfo)
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                '调用webservice
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Return DirectCast(SharedBLL.StationWo.callMethod("GetStatusIDList", StatusID), List(Of UserUnderPropInfo))
            Else
                Return myDal.GetStatusIDList(StatusID)
            End If
        End Function

        Public Function GetConstructStatusList(ByVal ConstructStatusID As String) As List(Of UserUnderPropInfo)
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                '调用webservice
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Return DirectCast(SharedBLL.StationWo.callMethod("GetConstructStatusList", ConstructStatusID), List(Of UserUnderPropInfo))
            Else
                Return myDal.GetConstructStatusList(ConstructStatusID)
            End If
        End Function

        Public Function GetDatabetweenTime(ByVal StartDate As DateTime, ByVal EndDate As DateTime) As List(Of UserUnderPropInfo)
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                ' StartDate and EndDate are forwarded as given, with no check on their order or
                ' range.
                Return DirectCast(SharedBLL.StationWo.callMethod("GetDatabetweenTime", StartDate, EndDate), List(Of UserUnderPropInfo))
            Else
                Return myDal.GetDatabetweenTime(StartDate, EndDate)
            End If
        End Function

        Public Sub New()
            ' The base class receives a new DAL.UserUnderProp; the overload below builds it from a
            ' connection string.
            MyBase.New(New DAL.UserUnderProp)
        End Sub

        Public Sub New(ByVal cnnString As String)
            MyBase.New(New DAL.UserUnderProp(cnnString))
        End Sub

        ''' <summary>
        ''' Overrides ExpandProperty by returning the object as it came in.
        ''' </summary>
        Protected Overrides Function ExpandProperty(ByVal obj As UserUnderPropInfo) As UserUnderPropInfo
            Return obj
        End Function

        Public Function GetUserUnderProp(ByVal id As Integer) As Model.UserUnderPropInfo
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                ' Here setType sits above the existing comment, but it still runs before
                ' callMethod, which is the order every method keeps.
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                '调用webservice
                Return DirectCast(SharedBLL.StationWo.callMethod("GetUserUnderProp", id), Model.UserUnderPropInfo)
            Else
                Return GetObjectByID(id)
            End If

        End Function

        Public Function GetUserUnderProp(ByVal uniqueId As String) As Model.UserUnderPropInfo
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                '调用webservice
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Return DirectCast(SharedBLL.StationWo.callMethod("GetUserUnderProp", uniqueId), Model.UserUnderPropInfo)
            Else
                Return GetObjectByID(uniqueId)
            End If
        End Function

        ''' <summary>
        ''' The same name, "GetUserUnderProp", is sent for all three overloads, so the Guid type is
        ''' the only thing that marks this one remotely.
        ''' </summary>
        Public Function GetUserUnderProp(ByVal uniqueId As Guid) As Model.UserUnderPropInfo
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                '调用webservice
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Return DirectCast(SharedBLL.StationWo.callMethod("GetUserUnderProp", uniqueId), Model.UserUnderPropInfo)
            Else
                Return GetObjectByID(uniqueId)
            End If
        End Function

		
		Public Function GetAllUserUnderProp() As List(Of Model.UserUnderPropInfo)
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                '调用webservice
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                ' The type string is "StationDAL.BLL.UserUnderProp"; Nothing takes the argument
                ' slot because the listing needs no parameters.
                Return DirectCast(SharedBLL.StationWo.callMethod("GetAllUserUnderProp", Nothing), List(Of Model.UserUnderPropInfo))
            Else

                Return GetAllObjects()
            End If
		End Function

	End Class
End Namespace
