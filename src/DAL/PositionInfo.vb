Imports SoilNET.Framework.SQLServerDAL
Imports StationDAL.IDAL

Namespace DAL
''' <summary>
''' Adds no queries of its own; all reads and writes come from SQLBase.
''' </summary>
Public Class PositionInfo
	Inherits SQLBase(Of Model.PositionInfoInfo)
	Implements IPositionInfo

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
