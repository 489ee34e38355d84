' Holds a SharedBLL reference behind the _SBLL property and adds no other behavior.
Imports StationDAL.BLL

Namespace Cache
    Public Class Items
        Private SBLL As SharedBLL
        Public Property _SBLL() As SharedBLL
            Get
                Return SBLL
            End Get
            Set(ByVal value As SharedBLL)
                SBLL = value
            End Set
        End Property
    End Class
End Namespace
