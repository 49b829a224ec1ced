''' <summary>
''' Checks how units are handled: converting between the standard unit and the one in use, the input
''' limits of each quantity, and writing and rereading the units in use. UnitaInUso is shared state.
''' The constructor resets the environment and the standard units, and xUnit creates a new instance
''' for each test, so each test starts from that reset.
''' </summary>
Public Class UnitamisuraTests

    Public Sub New()
        Ambiente.Prepara()
        Unitamisura.AssegnaUnitaStandard()
    End Sub

    <Fact>
    Public Sub UnValoreDigitatoInPsiArrivaInBarETorna()
        Dim Bar As Single
        Dim Psi As Single
        Unitamisura.UnitaInUso(2, 1) = "psi"
        ' Row 2 of UnitaInUso is the pressure row. 87 psi gives about 6.0 bar, and converting back
        ' gives 87.
        Unitamisura.ConvertiUnitaDiMIsura("Pressione", DaiUnitaInUso("Pressione"), DaiUnitaStandard("Pressione"), 87, Bar)
        Assert.Equal(6.0, Bar, 2)
        Unitamisura.ConvertiUnitaDiMIsura("Pressione", DaiUnitaStandard("Pressione"), DaiUnitaInUso("Pressione"), Bar, Psi)
        Assert.Equal(87.0, Psi, 3)
        Assert.Equal(1, DaiDecimaliUnita("Pressione"))
        ' A unit the quantity does not have leaves the value as it is.
        Unitamisura.ConvertiUnitaDiMIsura("Pressione", "psi", "kg", 87, Bar)
        Assert.Equal(87.0, Bar)
    End Sub

    <Fact>
    Public Sub ILimitiDelleFormuleRespingonoIDatiFuori()
        ' The pressure limit lies between 0.5 and 0.6 bar. An angle of -90 passes and 91 fails.
        Assert.False(VerificaDatoInInput("Pressione", 0.5))
        Assert.True(VerificaDatoInInput("Pressione", 0.6))
        Assert.False(VerificaDatoInInput("Tempo", 0.12))
        Assert.False(VerificaDatoInInput("Corsa", -1))
        Assert.False(VerificaDatoInInput("Angolo", 91))
        Assert.True(VerificaDatoInInput("Angolo", -90))
        Assert.True(VerificaDatoInInput("Massa", 0))
    End Sub

    <Fact>
    Public Sub IlFileDelleUnitaSiScriveESiRilegge()
        Unitamisura.UnitaInUso(0, 1) = "lbf"
        Unitamisura.UnitaInUso(8, 1) = "scfm"
        PerOffline.ScriviUnitadimisuraInUso()
        ' Resetting between the write and the read makes the asserted units come from the file
        ' alone.
        Unitamisura.AssegnaUnitaStandard()
        PerOffline.LeggiUnitaDiMisuraInUso()
        ' The file is deleted before the assertions, so a failing assertion leaves no file behind.
        File.Delete(Path.Combine(Application.StartupPath, "help", "unimis.txt"))
        Assert.Equal("lbf", DaiUnitaInUso("Forza"))
        Assert.Equal("scfm", DaiUnitaInUso("Portata"))
        Assert.Equal("mm", DaiUnitaInUso("Corsa"))
    End Sub

End Class
