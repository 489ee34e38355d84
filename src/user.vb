''' <summary>
''' Holds one private username string field and exposes no public members.
''' </summary>
Public Class user
    Private username As String
End Class
