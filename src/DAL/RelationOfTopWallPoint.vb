Imports System

Namespace DAL
''' <summary>
''' Adds no members of its own; behaviour comes from the generic base class and the interface.
''' </summary>
Public Class RelationOfTopWallPoint
	Inherits SoilNET.Framework.SQLServerDAL.SQLBase(Of Model.RelationOfTopWallPointInfo)
	Implements IDAL.IRelationOfTopWallPoint

#Region "构造函数"
	Public Sub New(ByVal cnnString As String)
		' Passes the connection string to the base constructor.
		MyBase.New(cnnString)
	End Sub

	''' <summary>
	''' Calls the base class's parameterless constructor implicitly.
	''' </summary>
	Public Sub New()

	End Sub
#End Region

End Class
End Namespace
