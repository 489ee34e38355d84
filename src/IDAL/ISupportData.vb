Namespace IDAL
    Public Interface ISupportData
        Function GetSupportByName(ByVal name As String) As System.Collections.Generic.List(Of Model.SupportDataInfo)
        ''' <summary>
        ''' Returns a DataTable, while GetSupportByName returns model records.
        ''' </summary>
        Function GetAllSupportList() As System.Data.DataTable
    End Interface
End Namespace
