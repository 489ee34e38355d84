' Ties GatherTableInfo to IGatherTable; every data operation is inherited from SQLBase, and the
' constructors only hand over the connection string.
Imports StationDAL.Model
Imports StationDAL.IDAL
Imports SoilNET.Framework.SQLServerDAL

Namespace DAL
Public Class GatherTable
    Inherits SQLBase(Of GatherTableInfo)
    Implements IGatherTable

#Region "Constructor"
    Public Sub New(ByVal cnnString As String)
        MyBase.New(cnnString)
    End Sub
    Public Sub New()
    End Sub
#End Region

End Class
End Namespace
