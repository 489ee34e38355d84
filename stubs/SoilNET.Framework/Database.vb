' Stand-in for the maker's ORM framework (not to be had): the business base over one table's data access.
Namespace BLL

    Public Class Database(Of T As IDAL.IModelBase, IT As IDAL.IDatabase(Of T))

        Protected myDal As IT

        Public Sub New(dal As IT)
            myDal = dal
        End Sub

        Public Overridable Sub Add(obj As T)
            myDal.Add(obj)
            AfterAdd(obj)
        End Sub

        Public Overridable Sub Update(obj As T)
            myDal.Update(obj)
            AfterUpdate(obj)
        End Sub

        Public Overridable Sub Delete(obj As T)
            myDal.Delete(obj)
            AfterDelete(obj)
        End Sub

        Protected Overridable Sub AfterAdd(obj As T)
        End Sub

        Protected Overridable Sub AfterUpdate(obj As T)
        End Sub

        Protected Overridable Sub AfterDelete(obj As T)
        End Sub

        Public Overridable Function GetObjectByID(id As Guid) As T
            Return ExpandProperty(myDal.GetObjectByID(id))
        End Function

        Public Overridable Function GetObjectByID(id As String) As T
            Return ExpandProperty(myDal.GetObjectByID(id))
        End Function

        Public Overridable Function GetObjectByID(id As Integer) As T
            Return ExpandProperty(myDal.GetObjectByID(id))
        End Function

        Public Overridable Function GetAllObjects() As List(Of T)
            Return ExpandListProperty(myDal.GetAllObjects())
        End Function

        ''' <summary>Attaches related rows to a loaded object; nothing by default.</summary>
        Protected Overridable Function ExpandProperty(obj As T) As T
            Return obj
        End Function

        Protected Overridable Function ExpandListProperty(list As List(Of T)) As List(Of T)
            If list Is Nothing Then Return Nothing
            Return list.Select(Function(o) ExpandProperty(o)).ToList()
        End Function

        Protected Function GetSingleObjectFromList(list As List(Of T)) As T
            If list Is Nothing OrElse list.Count = 0 Then Return Nothing
            Return list(0)
        End Function

    End Class

End Namespace
