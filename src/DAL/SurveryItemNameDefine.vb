Imports SoilNET.Framework.SQLServerDAL
Imports StationDAL.IDAL

Namespace DAL
''' <summary>
''' No queries are declared here; all data access is inherited from SQLBase, and both constructors
''' pass straight through.
''' </summary>
Public Class SurveryItemNameDefine
	Inherits SQLBase(Of Model.SurveryItemNameDefineInfo)
	Implements ISurveryItemNameDefine

	''' <summary>
	''' 构造函数
	''' </summary>
	''' <param name="cnnString"></param>
	''' <remarks></remarks>
	Public Sub New(cnnString As String)
		MyBase.New(cnnString)
	End Sub
	''' <summary>
	''' 构造函数
	''' </summary>
	''' <remarks></remarks>
	Public Sub New()
	End Sub
End Class
End Namespace
