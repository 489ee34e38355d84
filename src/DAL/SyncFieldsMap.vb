Imports SoilNET.Framework.SQLServerDAL
Imports StationDAL.IDAL

Namespace DAL
''' <summary>
''' Holds no logic; behaviour comes from SQLBase and the constructor that forwards the connection
''' string.
''' </summary>
Public Class SyncFieldsMap
	Inherits SQLBase(Of Model.SyncFieldsMapInfo)
	Implements ISyncFieldsMap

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
