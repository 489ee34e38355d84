' Caches every record from MyBLL.GetAllSurveryTime as a list and as a lookup keyed by
' SurveryTimeID. When IDs repeat, the first record wins in the lookup.
Imports System.Collections.Generic
Imports SoilNET.Framework
Imports StationDAL.Model
Imports StationDAL.BLL

Namespace Cache
    Public Class SurveryTimeCache
        Inherits Cache(Of SurveryTimeInfo, SurveryTime)

        Public Overrides Sub Reload()
            m_List = MyBLL.GetAllSurveryTime()
            m_Items = New Dictionary(Of Guid, SurveryTimeInfo)()
            For Each info As SurveryTimeInfo In m_List
                If Not m_Items.ContainsKey(info.SurveryTimeID) Then
                    m_Items.Add(info.SurveryTimeID, info)
                End If
            Next
        End Sub
    End Class

End Namespace
