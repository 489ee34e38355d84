Imports StationDAL.BLL

''' <summary>J1: SharedBLL builds one table object per table, each pointing back at it.</summary>
Public Class InfrastructureTests

    <Fact>
    Public Sub SharedBLL_BuildsEveryTableObjectOnTheConnectionString()
        Dim bll As New SharedBLL("Data Source=127.0.0.1,1;Encrypt=False")
        For Each field In GetType(SharedBLL).GetFields().Where(Function(f) Not f.IsStatic)
            Dim table = field.GetValue(bll)
            Assert.True(table IsNot Nothing, field.Name & " is not built")
            Dim instance = table.GetType().GetProperty("BLLInstance")
            If instance IsNot Nothing AndAlso Not field.Name.StartsWith("Sync") Then Assert.Same(bll, instance.GetValue(table))
        Next
        Assert.Same(bll, SharedBLL.Syn_table.BLLInstance)
    End Sub

End Class
