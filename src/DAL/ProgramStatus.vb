Imports SoilNET.Framework.SQLServerDAL
Imports StationDAL.IDAL

Namespace DAL
''' <summary>
''' Only constructors here; every query this class offers is inherited from SQLBase.
''' </summary>
Public Class ProgramStatus
	Inherits SQLBase(Of Model.ProgramStatusInfo)
	Implements IProgramStatus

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
