Namespace IDAL
    Public Interface IConstructSimulation
        ''' <summary>
        ''' Returns an untyped DataTable rather than a list of model objects.
        ''' </summary>
        Function GetAllConstructSimulationData() As DataTable
    End Interface
End Namespace
