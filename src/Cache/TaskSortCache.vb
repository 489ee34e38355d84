' Caches every record from MyBLL.GetAllTaskSort as a list and as a lookup keyed by TaskSortID.
' When IDs repeat, the first record wins in the lookup.
Imports System.Collections.Generic
Imports SoilNET.Framework
Imports StationDAL.Model
Imports StationDAL.BLL


Namespace Cache
    Public Class TaskSortCache
        Inherits Cache(Of TaskSortInfo, TaskSort)


        Public Overrides Sub Reload()
            m_List = MyBLL.GetAllTaskSort()
            m_Items = New Dictionary(Of Guid, TaskSortInfo)()
            For Each info As TaskSortInfo In m_List
                If Not m_Items.ContainsKey(info.TaskSortID) Then
                    m_Items.Add(info.TaskSortID, info)
                End If
            Next
        End Sub

    End Class

End Namespace
