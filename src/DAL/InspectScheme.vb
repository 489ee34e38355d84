' Finds one inspection scheme by its SchemeNum using the inherited GetObjectByFieldName, and
' returns the first match or Nothing.
Imports StationDAL.Model
Imports StationDAL.IDAL
Imports SoilNET.Framework.SQLServerDAL
Imports SoilNET.Framework.Helper
Namespace DAL
Public Class InspectScheme
    Inherits SQLBase(Of InspectSchemeInfo)
    Implements IInspectScheme


#Region "Constructor"
    Public Sub New(ByVal cnnString As String)
        MyBase.New(cnnString)
    End Sub
    Public Sub New()
    End Sub
#End Region
    Public Function GetInspectSchemeByNum(ByVal num As String) As InspectSchemeInfo Implements IInspectScheme.GetInspectSchemeByNum
        ' The lookup runs twice, once for the count and once for the item; when several schemes
        ' match, only the first in returned order is used.
        If (Me.GetObjectByFieldName("SchemeNum", num).Count > 0) Then
            Return Me.GetObjectByFieldName("SchemeNum", num)(0)
        Else
            Return Nothing
        End If
    End Function
End Class
End Namespace
