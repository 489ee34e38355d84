' Caches every alert setting from MyBLL.GetAllAlertSetting as a list plus a lookup keyed by
' AlertSettingID. MyBLL must be set before the first Reload or indexer read.
Imports System.Collections.Generic
Imports SoilNET.Framework
Imports StationDAL.Model
Imports StationDAL.BLL

Namespace Cache
    Public Class AlertSettingCache
        Inherits Cache(Of AlertSettingInfo, AlertSetting)

        Public Overrides Sub Reload()
            m_List = MyBLL.GetAllAlertSetting()
            m_Items = New Dictionary(Of Guid, AlertSettingInfo)()
            For Each info As AlertSettingInfo In m_List
                ' With duplicate IDs the first record wins in the lookup, while the list keeps
                ' every row.
                If Not m_Items.ContainsKey(info.AlertSettingID) Then
                    m_Items.Add(info.AlertSettingID, info)
                End If
            Next
        End Sub
    End Class

End Namespace
