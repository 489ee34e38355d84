' Caches every record from MyBLL.GetAllSurveryLocate as a list and as a lookup keyed by
' SurveryLocateID. When IDs repeat, the first record wins in the lookup.
Imports System.Collections.Generic
Imports SoilNET.Framework
Imports StationDAL.Model
Imports StationDAL.BLL

Namespace Cache
    Public Class SurveryLocateCache
        Inherits Cache(Of SurveryLocateInfo, SurveryLocate)

        Public Overrides Sub Reload()
            m_List = MyBLL.GetAllSurveryLocate()
            m_Items = New Dictionary(Of Guid, SurveryLocateInfo)()
            For Each info As SurveryLocateInfo In m_List
                If Not m_Items.ContainsKey(info.SurveryLocateID) Then
                    m_Items.Add(info.SurveryLocateID, info)
                End If
            Next
        End Sub
    End Class


End Namespace
