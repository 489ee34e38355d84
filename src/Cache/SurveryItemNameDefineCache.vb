' Caches every record from MyBLL.GetAllSurveryItemNameDefine as a list and as a lookup keyed by
' each record's SurveryItemNameDefine Guid. When keys repeat, only the first record enters the
' lookup.
Imports System.Collections.Generic
Imports SoilNET.Framework
Imports StationDAL.Model
Imports StationDAL.BLL

Namespace Cache
    Public Class SurveryItemNameDefineCache
        Inherits Cache(Of SurveryItemNameDefineInfo, SurveryItemNameDefine)

        Public Overrides Sub Reload()
            m_List = MyBLL.GetAllSurveryItemNameDefine()
            m_Items = New Dictionary(Of Guid, SurveryItemNameDefineInfo)()
            For Each info As SurveryItemNameDefineInfo In m_List
                If Not m_Items.ContainsKey(info.SurveryItemNameDefine) Then
                    m_Items.Add(info.SurveryItemNameDefine, info)
                End If
            Next
        End Sub

    End Class

End Namespace
