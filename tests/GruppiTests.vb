''' <summary>
''' Tests for FormGruppi, the form that sizes air treatment groups. Its buttons build the group in
''' gruppiClasse1.ComposizioneGruppo, Richiesta fills in the pressures and the flow, Button12 runs
''' the search, and Cella reads the results from DataGridView1. The fields of gruppiClasse1 are
''' shared and outlive each form, so the constructor clears the composition and the result count
''' before it opens a new form. Other tests cover saving and reopening a group, reading decimals
''' written with either separator, and the SelezionaGruppo chooser that Button13 opens on the
''' results.
''' </summary>
Public Class GruppiTests

    Private Forma As FormGruppi

    Public Sub New()
        Ambiente.Prepara()
        Unitamisura.AssegnaUnitaStandard()
        ' The form formats and parses with this separator; the saved-and-opened test expects "6"
        ' back as "6" & separator & "00".
        CylinderSizer.SeparatoreDecimale = Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
        ' Only slots 1 to 10 are used, which is why the assertions skip index 0.
        For i As Integer = 1 To 10
            gruppiClasse1.ComposizioneGruppo(i) = ""
        Next
        gruppiClasse1.NumeroRisultati = 0
        Forma = New FormGruppi()
        Forma.Show()
    End Sub

    Private Sub Richiesta(ByVal Linea As String, ByVal Valle As String, ByVal Portata As String)
        Forma.TextBox1.Text = Linea
        Forma.TextBox2.Text = Valle
        Forma.TextBox3.Text = Portata
        ' These two fields get the same value in every request, so only pressure and flow change
        ' from test to test.
        Forma.TextBox4.Text = "1000"
        Forma.TextBox5.Text = "0"
    End Sub

    Private Function Cella(ByVal Colonna As Integer, ByVal Riga As Integer) As String
        ' CStr of an empty cell gives Nothing, not "", which is why one assertion appends ""
        ' before it compares.
        Return CStr(Forma.DataGridView1.Item(Colonna, Riga).Value)
    End Function

    <Fact>
    Public Sub SenzaRegolatoreTrovaGruppoETuboENessunoPerUnaRichiestaImpossibile()
        Forma.Button1.PerformClick()
        Forma.Button4.PerformClick()
        Forma.Button10.PerformClick()
        Forma.Button11.PerformClick()
        ' After these four clicks the first three slots must read FIL, LUB and empty.
        Assert.Equal({"FIL", "LUB", ""}, gruppiClasse1.ComposizioneGruppo.Skip(1).Take(3))
        Richiesta("6", "5", "300")
        Forma.Button12.PerformClick()
        Assert.True(Forma.DataGridView1.Visible)
        ' Compatto has no filter; Modulare 1 1/4 passes first, with the smallest of its tubes.
        Assert.Equal("Modulare", Cella(0, 0))
        Assert.Equal("Modulare 1 1/4", Cella(1, 0))
        Assert.EndsWith(" 6 mm", Cella(2, 0))
        Assert.Equal(2, Forma.DataGridView1.RowCount)

        ' No group carries 20000 Nl/min, so the first cell shows the "Nessuna" text and the result
        ' count drops to 0.
        Forma.TextBox3.Text = "20000"
        Forma.Button12.PerformClick()
        Assert.Equal(DaiLingua(Testo0220, "Nessuna"), Cella(0, 0))
        Assert.Equal(0, gruppiClasse1.NumeroRisultati)
        Forma.Close()
    End Sub

    <Fact>
    Public Sub ConRegolatoreLaPortataDelRegolatoreSceglieIlGruppo()
        Forma.Button2.PerformClick()
        Forma.Button4.PerformClick()
        Richiesta("7", "5", "400")
        Forma.Button12.PerformClick()
        ' Compatto's pipes and elements pass 400 Nl/min, but its regulator does not at this setting.
        Assert.Equal(1, gruppiClasse1.NumeroRisultati)
        Assert.Equal("Modulare 1 1/4", Cella(1, 0))
        Assert.EndsWith(" 6 mm", Cella(2, 0))

        ' Below 2 bar at the regulator's inlet the tables have no column: no group, and no error.
        Richiesta("1.8", "1", "100")
        Forma.Button12.PerformClick()
        Assert.Equal(0, gruppiClasse1.NumeroRisultati)
        Assert.Equal(DaiLingua(Testo0220, "Nessuna"), Cella(0, 0))
        Forma.Close()
    End Sub

    <Fact>
    Public Sub SenzaComponentiSoloIlTuboConLePressioniInPsi()
        ' The unit has to be set before a new form is built, since the label checked below shows
        ' psi only on a form created after the change.
        Unitamisura.UnitaInUso(2, 1) = "psi"
        Forma.Close()
        Forma = New FormGruppi()
        Forma.Show()
        Assert.Equal("psi", Forma.Label6.Text)
        ' 87.0228 psi / 14.5038 = 6.000 bar and 72.519 / 14.5038 = 5.000 bar, the same line and
        ' downstream pressures that the other tests type in bar.
        Richiesta("87.0228", "72.519", "300")
        Forma.Button12.PerformClick()
        ' Standard units are restored before the assertions, so a failure cannot leave psi behind;
        ' PressioneDiLinea holds bar, 6 to three decimals.
        Unitamisura.AssegnaUnitaStandard()
        Assert.Equal(6, gruppiClasse1.PressioneDiLinea, 3)
        Assert.Equal(1, gruppiClasse1.NumeroRisultati)
        ' With no component the first column is empty and only the tube is given.
        Assert.Equal("", Cella(0, 0) & "")
        Assert.EndsWith(" 6 mm", Cella(2, 0))
        Forma.Close()
    End Sub

    <Fact>
    Public Sub SalvaEApriRestituisconoLaComposizioneEIlRisultato()
        Dim Percorso As String = Path.GetTempFileName()
        Forma.Button1.PerformClick()
        Forma.Button4.PerformClick()
        Richiesta("6", "5", "300")
        Forma.SalvaGruppo(Percorso)
        ' Changing the composition and clearing the inputs after saving means that only ApriGruppo
        ' can bring back what the assertions expect.
        Forma.Button11.PerformClick()
        Forma.Button11.PerformClick()
        Forma.Button3.PerformClick()
        Richiesta("", "", "")
        Forma.ApriGruppo(Percorso)
        File.Delete(Percorso)
        Assert.Equal({"FIL", "LUB", ""}, gruppiClasse1.ComposizioneGruppo.Skip(1).Take(3))
        Assert.Equal(2, Forma.ListBox1.Items.Count)
        Assert.Equal(300, gruppiClasse1.PortataErogataGruppi)
        Assert.Equal("6" & CylinderSizer.SeparatoreDecimale & "00", Forma.TextBox1.Text)
        Assert.Equal("Modulare 1 1/4", Cella(1, 0))
        Forma.Close()
    End Sub

    <Fact>
    Public Sub UnFileConLaVirgolaSiLeggeConIlPunto()
        Dim Percorso As String = Path.GetTempFileName()
        ' A header line followed by label and value pairs, with the values written with a comma.
        File.WriteAllLines(Percorso, {"EasySizer2.1.1", "Pressione di linea", "6,50", "Pressione a valle", "5,25"})
        CylinderSizer.SeparatoreDecimale = "."
        Dim Cultura As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.InvariantCulture
        Try
            GestFile.LeggiProgettoGruppo(Percorso)
        Finally
            ' In Finally, so a failed read cannot leave the invariant culture on the thread for
            ' later tests.
            Threading.Thread.CurrentThread.CurrentCulture = Cultura
            File.Delete(Percorso)
        End Try
        Assert.Equal(6.5F, gruppiClasse1.PressioneDiLinea)
        Assert.Equal(5.25F, gruppiClasse1.PressioneAValle)
        Forma.Close()
    End Sub

    <Fact>
    Public Sub SelezionaGruppoRiceveIRisultatiEILaGrigliaDelModulo()
        Forma.Button1.PerformClick()
        Forma.Button4.PerformClick()
        Richiesta("6", "5", "300")
        Forma.Button12.PerformClick()
        ' Button13 opens SelezionaGruppo, which receives the form's own result grid as
        ' FormCheMiHaAperto.
        Forma.Button13.PerformClick()
        Dim Selezione As SelezionaGruppo = Application.OpenForms.OfType(Of SelezionaGruppo)().Single()
        Dim Griglia As DataGridView = Selezione.DataGridView1
        Assert.Same(Forma.DataGridView1, Selezione.FormCheMiHaAperto)
        Assert.Equal(5, Griglia.ColumnCount)
        ' Row 0 holds a prompt for each component column, and row 1 holds the group found, with
        ' the tube as a bare size of "6".
        Assert.Equal(DaiLingua(Testo0224, "Seleziona") & " LUB", Griglia.Item(4, 0).Value)
        Assert.Equal({"Modulare", "Modulare 1 1/4", "6", "FIL", "LUB"}, Enumerable.Range(0, 5).Select(Function(c) CStr(Griglia.Item(c, 1).Value)))
        Selezione.Close()
        Forma.Close()
    End Sub

    <Fact>
    Public Sub UnaNuovaSelezioneNonTieneLaSceltaDiUnAltroGruppo()
        Forma.Button2.PerformClick()
        Forma.Button4.PerformClick()
        Richiesta("7", "6", "100")
        Forma.Button12.PerformClick()
        Forma.Button13.PerformClick()
        Dim Selezione As SelezionaGruppo = Application.OpenForms.OfType(Of SelezionaGruppo)().Single()
        ' The order of the Compatto and Modulare rows is not fixed, so the Modulare row is found
        ' as 1 or 2 and the other row is 3 minus it.
        Dim Modulare As Integer = If(CStr(Selezione.DataGridView1.Item(0, 1).Value) = "Modulare", 1, 2)
        SelezionaGruppoTests.Clic(Selezione.DataGridView1, 3, Modulare)
        SelezionaGruppoTests.Clic(Selezione.DataGridView2, 0, 2)
        ' The component picked for Modulare is kept, so the second selection can be checked for
        ' its absence.
        Dim Scelto As String = CStr(Selezione.DataGridView1.Item(3, 1).Value)
        Selezione.MenuItem1.PerformClick()

        Forma.Button13.PerformClick()
        Selezione = Application.OpenForms.OfType(Of SelezionaGruppo)().Single()
        ' The chooser is opened again and the other group, Compatto, is clicked; its list must not
        ' offer the component chosen for Modulare.
        SelezionaGruppoTests.Clic(Selezione.DataGridView1, 3, 3 - Modulare)
        Assert.Equal("Compatto", Selezione.DataGridView1.Item(0, 1).Value)
        Assert.Equal("FR", Selezione.DataGridView1.Item(3, 1).Value)
        Assert.DoesNotContain(Scelto, Enumerable.Range(0, Selezione.DataGridView2.RowCount).Select(Function(r) CStr(Selezione.DataGridView2.Item(0, r).Value)))
        Selezione.Close()
        Forma.Close()
    End Sub

End Class
