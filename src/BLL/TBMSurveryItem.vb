' Business-layer access to TBMSurveryItemInfo records, chosen per call. A LocalLogin of "1" or "2"
' forwards the call by method name through StationWo after setType names the StationDAL.BLL type
' for this class. Any other value is served by the local DAL.TBMSurveryItem or the BLLBase
' helpers.
Imports SoilNET.Framework.Core
Imports StationDAL.Model
Imports StationDAL.DAL


Namespace BLL
	Public Class TBMSurveryItem
		Inherits BLLBase(Of TBMSurveryItemInfo, DAL.TBMSurveryItem)
		'常用查询
		Public Function GetItem(ByVal itemName As String) As TBMSurveryItemInfo
			' Unlike the other methods here, this one uses LocalLogin and StationWo without the
			' SharedBLL qualifier and wraps its argument in an explicit Object array.
			If LocalLogin = "1" Or LocalLogin = "2" Then
				StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType.Name))
				Return StationWo.callMethod("GetItem", New Object() {itemName})
			Else
				' Locally it queries the TBMSurveryItemName field with itemName, and the base
				' class reduces the resulting list to a single object.
				Return GetSingleObjectFromList(myDal.GetObjectByFieldName("TBMSurveryItemName", itemName))
			End If
		End Function
		'基本操作
		Public Sub New()
			MyBase.New(New DAL.TBMSurveryItem)

		End Sub
		Public Sub New(ByVal cnnString As String)
			MyBase.New(New DAL.TBMSurveryItem(cnnString))
		End Sub

#Region "TBMSurveryItem"

		''' <summary>
		''' Locally each key-typed overload maps to the matching base GetObjectByID overload.
		''' </summary>
		Public Function GetTBMSurveryItem(ByVal id As Integer) As TBMSurveryItemInfo
			If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
				SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
				Return SharedBLL.StationWo.callMethod("GetTBMSurveryItem", id)
			Else
				Return GetObjectByID(id)
			End If

		End Function

		Public Function GetTBMSurveryItem(ByVal uniqueId As String) As TBMSurveryItemInfo
			If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
				SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
				Return SharedBLL.StationWo.callMethod("GetTBMSurveryItem", uniqueId)
			Else
				Return GetObjectByID(uniqueId)
			End If

		End Function

		Public Function GetTBMSurveryItem(ByVal uniqueId As Guid) As TBMSurveryItemInfo
			If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
				SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
				Return SharedBLL.StationWo.callMethod("GetTBMSurveryItem", uniqueId)
			Else
				Return GetObjectByID(uniqueId)
			End If

		End Function

		''' <summary>
		''' Passes Nothing as the argument list when forwarding, because this method takes no
		''' parameters.
		''' </summary>
		Public Function GetAllTBMSurveryItem() As List(Of TBMSurveryItemInfo)
			If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
				SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
				Return SharedBLL.StationWo.callMethod("GetAllTBMSurveryItem", Nothing)
			Else
				Return GetAllObjects()
			End If

		End Function

#End Region

	End Class
End Namespace
