' Generic SQLBase subclass, limited to types with parameterless constructors, that only forwards
' the connection string.
Imports SoilNET.Framework.SQLServerDAL

Namespace DAL

    Public Class DALBase(Of T As New)
        Inherits SQLBase(Of T)

        Public Sub New(ByVal cnnString As String)
            MyBase.New(cnnString)
        End Sub
        Public Sub New()
        End Sub

    End Class

End Namespace
