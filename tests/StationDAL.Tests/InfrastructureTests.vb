''' <summary>
''' J1: SharedBLL builds one table object per table, each pointing back at it. Built on the fixture's
''' connection string, since the new SharedBLL also replaces the Shared Syn_table that other tests use.
''' </summary>
<Collection("Station")>
Public Class InfrastructureTests

    Private ReadOnly F As StationFixture

    Public Sub New(fixture As StationFixture)
        F = fixture
    End Sub

    <Fact>
    Public Sub SharedBLL_BuildsEveryTableObjectOnTheConnectionString()
        Dim bll As New SharedBLL(F.ConnectionString)
        For Each field In GetType(SharedBLL).GetFields().Where(Function(fld) Not fld.IsStatic)
            Dim table = field.GetValue(bll)
            Assert.True(table IsNot Nothing, field.Name & " is not built")
            Dim instance = table.GetType().GetProperty("BLLInstance")
            If instance IsNot Nothing AndAlso Not field.Name.StartsWith("Sync") Then Assert.Same(bll, instance.GetValue(table))
        Next
        Assert.Same(bll, SharedBLL.Syn_table.BLLInstance)
    End Sub

End Class
