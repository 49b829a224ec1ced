Public Class UnitamisuraTests

    <Fact>
    Public Sub Prova()
        Unitamisura.AssegnaUnitaStandard()
        Assert.Equal("bar", Unitamisura.DaiUnitaInUso("Pressione"))
    End Sub

End Class
