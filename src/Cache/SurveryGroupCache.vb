' Caches every record from MyBLL.GetAllSurveryGroup as a list and as a lookup keyed by each
' record's SurveryGroup Guid. The first record is kept for duplicate keys.
Imports System.Collections.Generic
Imports SoilNET.Framework
Imports StationDAL.Model
Imports StationDAL.BLL


Namespace Cache
    Public Class SurveryGroupCache
        Inherits Cache(Of SurveryGroupInfo, SurveryGroup)


        Public Overrides Sub Reload()
            m_List = MyBLL.GetAllSurveryGroup()
            m_Items = New Dictionary(Of Guid, SurveryGroupInfo)()
            For Each info As SurveryGroupInfo In m_List
                If Not m_Items.ContainsKey(info.SurveryGroup) Then
                    m_Items.Add(info.SurveryGroup, info)
                End If
            Next
        End Sub

    End Class

End Namespace
