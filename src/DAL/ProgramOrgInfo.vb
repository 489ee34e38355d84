' A data access class for ProgramOrgInfoInfo that adds only its two constructors to the SQLBase
' parent.
Imports System

Namespace DAL
Public Class ProgramOrgInfo
	Inherits SoilNET.Framework.SQLServerDAL.SQLBase(Of Model.ProgramOrgInfoInfo)
	Implements IDAL.IProgramOrgInfo

#Region "构造函数"
	Public Sub New(ByVal cnnString As String)
		MyBase.New(cnnString)
	End Sub

	Public Sub New()

	End Sub
#End Region

End Class
End Namespace
