' Caches every survey item from MyBLL.GetAllSurveyItem as a list and as a lookup keyed by
' SurveryItemID. The first record wins for duplicate IDs.
Imports System.Collections.Generic
Imports SoilNET.Framework
Imports StationDAL.Model
Imports StationDAL.BLL

Namespace Cache
    Public Class SurveyItemInfoCache
        Inherits Cache(Of SurveyItemInfo, SurveyItem)

        Public Overrides Sub Reload()
            m_List = MyBLL.GetAllSurveyItem()
            m_Items = New Dictionary(Of Guid, SurveyItemInfo)()
            For Each info As SurveyItemInfo In m_List
                If Not m_Items.ContainsKey(info.SurveryItemID) Then
                    m_Items.Add(info.SurveryItemID, info)
                End If
            Next
        End Sub
    End Class

End Namespace
