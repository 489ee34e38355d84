Imports SoilNET.Framework.SQLServerDAL
Imports StationDAL.IDAL

Namespace DAL
''' <summary>
''' Thin wrapper over SQLBase with no queries of its own, only the two constructors.
''' </summary>
Public Class TunnelInfomation
	Inherits SQLBase(Of Model.TunnelInfomationInfo)
	Implements ITunnelInfomation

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
