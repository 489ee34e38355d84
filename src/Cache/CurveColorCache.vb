' Caches every curve color from MyBLL.GetAllCurveColor as a list plus a lookup keyed by
' CurveColorID. The first record is kept for each duplicate ID.
Imports StationDAL.BLL
Imports StationDAL.Model

Namespace Cache
    Public Class CurveColorCache
        Inherits Cache(Of CurveColorInfo, CurveColor)

        Public Overrides Sub Reload()
            m_List = MyBLL.GetAllCurveColor()
            m_Items = New Dictionary(Of Guid, CurveColorInfo)()
            For Each info As CurveColorInfo In m_List
                If Not m_Items.ContainsKey(info.CurveColorID) Then
                    m_Items.Add(info.CurveColorID, info)
                End If
            Next
        End Sub
    End Class


End Namespace
