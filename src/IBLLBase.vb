''' <summary>
''' Contract for batch-saving an untyped object and setting an integer call mode.
''' </summary>
Public Interface IBLLBase
#Region "从SoilNET.Forms.Business继承过来"
    Function Savebatch(ByVal objs As Object) As Integer
    Function set_callmode(ByVal mode As Integer) As Integer
#End Region
End Interface
