Namespace IDAL
    Public Interface ISupervisingProject_Order
        ''' <summary>
        ''' An order number string yields a list of SupervisingProject_OrderInfo records.
        ''' </summary>
        Function GetSupervisingProjectOrder(ByVal orderNum As String) As System.Collections.Generic.List(Of Model.SupervisingProject_OrderInfo)
    End Interface
End Namespace
