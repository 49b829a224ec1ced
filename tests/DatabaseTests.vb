''' <summary>
''' The catalogue reads and searches of the program against the shipped databases
''' (Database\EasySizer20.sql and Mwordata.sql), through the OLE DB replacement in stubs/.
''' </summary>
Public Class DatabaseTests

    <Fact>
    Public Sub AttritiLettiNellaLinguaInUso()
        Ambiente.Prepara()
        Traduci.LinguaInUso = "It"
        Dim Lista As New ComboBox

        PerOffline.PrelevaAttriti(Lista)

        Dim Voci = Lista.Items.Cast(Of String)().ToList()
        Assert.Equal(8, Voci.Count)
        Assert.Equal("", Voci(0))
        Assert.StartsWith("1 Acciaio su acciaio lubrificato ", Voci(1))
        Assert.StartsWith("7 Gomma su acciaio ", Voci(7))
        Assert.DoesNotContain(Voci, Function(v) v.Contains("Steel"))
    End Sub

    <Theory>
    <InlineData("It", "Cilindro ISO 15552 Ø50 corsa 200 ammortizzato")>
    <InlineData("En", "ISO 15552 cylinder Ø50 stroke 200 cushioned")>
    Public Sub CilindriPerAlesaggioCorsaEAmmortizzo(Lingua As String, Descrizione As String)
        Ambiente.Prepara()
        Traduci.LinguaInUso = Lingua
        Traduci.DaiLingua(Traduci.Testo0157, "")
        CylinderCatalog.DiametroSelC = 50
        CylinderCatalog.CorsaSelC = 200
        CylinderCatalog.TipoSelC = Traduci.Testo0157
        CylinderCatalog.SerieSelC = "EasySizer"

        CylinderCatalog.EstraiCilindriDaRadiceFamiglia1(CylinderCatalog.CodiciCilindri, CylinderCatalog.NumeroCilindri)

        ' Left out: CL50-100A (stroke), CL50-200N (not cushioned), CL40-200A and the rest (bore).
        Assert.Equal(1, CylinderCatalog.NumeroCilindri)
        Assert.Equal("CL50-200A", CylinderCatalog.CodiciCilindri(1))
        Assert.Equal(Descrizione, CylinderCatalog.DescrizioneCilindric(1))
        Assert.Equal(50.0F, CylinderCatalog.Diametroc(1))
        Assert.Equal(200.0F, CylinderCatalog.Corsac(1))
    End Sub

    <Fact>
    Public Sub ValvoleEb80PerPortataPressioneETubo()
        Ambiente.Prepara()
        Traduci.LinguaInUso = "It"
        ValveCatalog.PortataSel = 600
        ValveCatalog.PressioneSel = 6
        ValveCatalog.TipoSel = "EasySizer"
        ValveCatalog.SchemaVieSel = "EasySizer"
        ValveCatalog.SerieDiProdottoSel = "EasySizer"
        ValveCatalog.DenominazioneFunzionaleSel = "EasySizer"
        CylinderSizer.MinimoTuboEsterno = 8
        Eb80Selector.VisualizzaPortata = 1
        Eb80Selector.VisualizzaStessoCodiceValvola = 1

        Eb80Selector.EstraiValvoleDaRadiceFamiglia1EB80(ValveCatalog.CodiciValvole, ValveCatalog.NumeroValvole)

        ' Left out: the catalogue valves under 600 Nl/min (VE52M-M5, VE52M-18, VE32NC-18), the
        ' EB 80 5/3 (350 Nl/min), the shut-off valve, and the 5/2 on its 6 mm tube, which follows
        ' its 8 mm one.
        Dim Trovate = Function() Enumerable.Range(1, CInt(ValveCatalog.NumeroValvole)).Select(Function(i) ValveCatalog.CodiciValvole(i) & " " & ValveCatalog.PortataNominalev(i)).ToList()
        Assert.Equal({"VE52M-14 1000", "VP52-14 1100", "EB80-52M 800", "EB80-32NC 700"}, Trovate())
        Assert.Equal("Serie EB 80 Elettrovalvola 5/2 monostabile 24 V DC §800§ Ø8", ValveCatalog.DescrizioneValvolav(3))

        ' A pressure with decimals under a decimal comma finds the same valves.
        Dim Cultura As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("it-IT")
        Try
            ValveCatalog.PressioneSel = 6.5F
            Eb80Selector.EstraiValvoleDaRadiceFamiglia1EB80(ValveCatalog.CodiciValvole, ValveCatalog.NumeroValvole)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Cultura
        End Try
        Assert.Equal({"VE52M-14 1000", "VP52-14 1100", "EB80-52M 800", "EB80-32NC 700"}, Trovate())
    End Sub

End Class
