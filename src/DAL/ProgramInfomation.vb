Imports SoilNET.Framework.SQLServerDAL
Imports StationDAL.IDAL

Namespace DAL
''' <summary>
''' Defines no members beyond the two constructors; data access is inherited from SQLBase.
''' </summary>
Public Class ProgramInfomation
	Inherits SQLBase(Of Model.ProgramInfomationInfo)
	Implements IProgramInfomation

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
