Namespace IDAL
    Public Interface IMineByPeople
        ''' <summary>
        ''' Takes an Integer BlockID and returns a list of MineByPeopleInfo.
        ''' </summary>
        Function GetAllBlockIDlistDESC(ByVal BlockID As Integer) As System.Collections.Generic.List(Of Model.MineByPeopleInfo)
    End Interface
End Namespace
