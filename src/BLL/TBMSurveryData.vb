' Business-layer access to TBMSurveryDataInfo records, with the data source chosen on every call
' from SharedBLL.LocalLogin. When it is "1" or "2", each method points the shared
' SharedBLL.StationWo at the StationDAL.BLL type named after this class, then invokes the method
' of the same name there with the same arguments. Otherwise it reads through its own
' DAL.TBMSurveryData or the BLLBase lookup helpers. Because setType and callMethod act on one
' shared object, the two calls must stay paired and in that order.
Imports SoilNET.Framework.Core
Imports StationDAL.Model
Imports StationDAL.DAL


Namespace BLL
	Public Class TBMSurveryData
		Inherits BLLBase(Of TBMSurveryDataInfo, DAL.TBMSurveryData)

#Region " 常用查询 "

		''' <summary>
		''' Returns the rows for one ring ID; on the local path the DAL list comes back as is, with
		''' no expansion step applied.
		''' </summary>
		Public Function GetData(ByVal ringID As String) As List(Of TBMSurveryDataInfo)
			If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
				SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
				Return SharedBLL.StationWo.callMethod("GetData", ringID)
			Else
				Return myDal.GetData(ringID)
			End If
		End Function

#End Region

#Region "基本操作"
		Public Sub New()
			' Without a connection string the DAL is built with its default constructor; the
			' second constructor hands cnnString to the DAL instead.
			MyBase.New(New DAL.TBMSurveryData)

		End Sub

		Public Sub New(ByVal cnnString As String)
			MyBase.New(New DAL.TBMSurveryData(cnnString))
		End Sub
#End Region

#Region "TBMSurveryData"

		''' <summary>
		''' The Integer, String and Guid overloads differ only in key type; locally each one
		''' resolves to the base GetObjectByID overload for that type.
		''' </summary>
		Public Function GetTBMSurveryData(ByVal id As Integer) As TBMSurveryDataInfo
			If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
				SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
				Return SharedBLL.StationWo.callMethod("GetTBMSurveryData", id)
			Else
				Return GetObjectByID(id)
			End If
		End Function

		Public Function GetTBMSurveryData(ByVal uniqueId As String) As TBMSurveryDataInfo
			If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
				SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
				Return SharedBLL.StationWo.callMethod("GetTBMSurveryData", uniqueId)
			Else
				Return GetObjectByID(uniqueId)
			End If
		End Function

		Public Function GetTBMSurveryData(ByVal uniqueId As Guid) As TBMSurveryDataInfo
			If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
				SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
				Return SharedBLL.StationWo.callMethod("GetTBMSurveryData", uniqueId)
			Else
				Return GetObjectByID(uniqueId)
			End If
		End Function

		Public Function GetAllTBMSurveryData() As List(Of TBMSurveryDataInfo)
			If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
				SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
				Return SharedBLL.StationWo.callMethod("GetAllTBMSurveryData", Nothing)
			Else
				Return GetAllObjects()
			End If

		End Function
#End Region
	End Class
End Namespace
