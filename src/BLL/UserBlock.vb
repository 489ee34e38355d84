' Reads UserBlockInfo records by ID, by BlockID or LayerID, by a layer and block pair, by status
' or construct status, by a date range, or in full. Every method runs the same switch on
' SharedBLL.LocalLogin. The values "1" and "2" send the call through SharedBLL.StationWo, with
' setType and then callMethod. Any other value reads locally, either through base-class helpers or
' through myDal, the base-class member that does the data queries.
Imports Microsoft.VisualBasic
Imports System
Imports System.Collections.Generic
Imports System.Data.Common
Imports StationDAL.Model
Imports StationDAL.DAL

Namespace BLL
	Partial Public Class UserBlock
		Inherits BLLBase(Of Model.UserBlockInfo, DAL.UserBlock)
        ''' <summary>
        ''' Locally, GetObjectByFieldName queries the column named by the literal "BlockID", and
        ''' GetSingleObjectFromList reduces that result to one UserBlockInfo.
        ''' </summary>
        Public Function GetBlockID(ByVal BlockID As Integer) As Model.UserBlockInfo
            ' Only the exact strings "1" and "2" take the remote branch; LocalLogin is read again
            ' on each call, so changing it switches later calls.
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                '调用webservice
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                ' StationWo is shared by every BLL class here, so each method calls setType just
                ' before callMethod to aim it at this class.
                Return DirectCast(SharedBLL.StationWo.callMethod("GetBlockID", BlockID), Model.UserBlockInfo)
            Else
                Return Me.GetSingleObjectFromList(myDal.GetObjectByFieldName("BlockID", BlockID))
            End If
        End Function
        ''' <summary>
        ''' Works like GetBlockID on the "LayerID" column and yields one record, while
        ''' GetLayerIDAndBlockID returns a list.
        ''' </summary>
        Public Function GetLayerID(ByVal LayerID As Integer) As Model.UserBlockInfo
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                '调用webservice
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Return DirectCast(SharedBLL.StationWo.callMethod("GetLayerID", LayerID), Model.UserBlockInfo)
            Else
                Return Me.GetSingleObjectFromList(myDal.GetObjectByFieldName("LayerID", LayerID))
            End If
        End Function
        Public Function GetLayerIDAndBlockID(ByVal LayerID As Integer, ByVal BlockID As Integer) As List(Of UserBlockInfo)
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                ' LayerID and BlockID are passed positionally, so their order has to match the
                ' remote method's parameters.
                Return DirectCast(SharedBLL.StationWo.callMethod("GetLayerIDAndBlockID", LayerID, BlockID), List(Of UserBlockInfo))
            Else
                Return myDal.GetLayerIDAndBlockID(LayerID, BlockID)
            End If
        End Function

        ''' <summary>
        ''' The status ID stays a String and is handed unchanged to either path; matching is left to
        ''' the DAL or the remote method.
        ''' </summary>
        Public Function GetStatusIDList(ByVal StatusID As String) As List(Of UserBlockInfo)
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                '调用webservice
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Return DirectCast(SharedBLL.StationWo.callMethod("GetStatusIDList", StatusID), List(Of UserBlockInfo))
            Else
                Return myDal.GetStatusIDList(StatusID)
            End If
        End Function

        Public Function GetConstructStatusList(ByVal ConstructStatusID As String) As List(Of UserBlockInfo)
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                '调用webservice
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Return DirectCast(SharedBLL.StationWo.callMethod("GetConstructStatusList", ConstructStatusID), List(Of UserBlockInfo))
            Else
                Return myDal.GetConstructStatusList(ConstructStatusID)
            End If
        End Function

        Public Function GetDatabetweenTime(ByVal StartDate As DateTime, ByVal EndDate As DateTime) As List(Of UserBlockInfo)
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                ' Both dates go through unchanged; nothing here checks that StartDate comes before
                ' EndDate.
                Return DirectCast(SharedBLL.StationWo.callMethod("GetDatabetweenTime", StartDate, EndDate), List(Of UserBlockInfo))
            Else
                Return myDal.GetDatabetweenTime(StartDate, EndDate)
            End If
        End Function

        Public Sub New()
            ' Each constructor gives the base class its own new DAL.UserBlock, with or without a
            ' connection string.
            MyBase.New(New DAL.UserBlock)
        End Sub

        Public Sub New(ByVal cnnString As String)
            MyBase.New(New DAL.UserBlock(cnnString))
        End Sub

        ''' <summary>
        ''' Pass-through override that hands back the same object unchanged.
        ''' </summary>
        Protected Overrides Function ExpandProperty(ByVal obj As UserBlockInfo) As UserBlockInfo
            Return obj
        End Function

        Public Function GetUserBlock(ByVal id As Integer) As Model.UserBlockInfo
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                '调用webservice
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Return DirectCast(SharedBLL.StationWo.callMethod("GetUserBlock", id), Model.UserBlockInfo)
            Else
                Return GetObjectByID(id)
            End If
        End Function

        Public Function GetUserBlock(ByVal uniqueId As String) As Model.UserBlockInfo
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                '调用webservice
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                ' The Integer, String and Guid overloads all send "GetUserBlock", so only the
                ' argument's type tells them apart remotely.
                Return DirectCast(SharedBLL.StationWo.callMethod("GetUserBlock", uniqueId), Model.UserBlockInfo)
            Else
                Return GetObjectByID(uniqueId)
            End If
        End Function

        Public Function GetUserBlock(ByVal uniqueId As Guid) As Model.UserBlockInfo
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                '调用webservice
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Return DirectCast(SharedBLL.StationWo.callMethod("GetUserBlock", uniqueId), Model.UserBlockInfo)
            Else
                Return GetObjectByID(uniqueId)
            End If
        End Function

		
		Public Function GetAllUserBlock() As List(Of Model.UserBlockInfo)
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                '调用webservice
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Return DirectCast(SharedBLL.StationWo.callMethod("GetAllUserBlock", Nothing), List(Of Model.UserBlockInfo))
            Else
                Return GetAllObjects()
            End If
		End Function

	End Class
End Namespace
