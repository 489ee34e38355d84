' Caches every record from MyBLL.GetAllLocateSurveryItem as a list and as a lookup keyed by each
' record's LocateSurveryItem Guid. When keys repeat, only the first record enters the lookup.
Imports System.Collections.Generic
Imports SoilNET.Framework
Imports StationDAL.Model
Imports StationDAL.BLL

Namespace Cache
    Public Class LocateSurveryItemCache
        Inherits Cache(Of LocateSurveryItemInfo, LocateSurveryItem)

        Public Overrides Sub Reload()
            m_List = MyBLL.GetAllLocateSurveryItem()
            m_Items = New Dictionary(Of Guid, LocateSurveryItemInfo)()
            For Each info As LocateSurveryItemInfo In m_List
                If Not m_Items.ContainsKey(info.LocateSurveryItem) Then
                    m_Items.Add(info.LocateSurveryItem, info)
                End If
            Next
        End Sub
    End Class

End Namespace
