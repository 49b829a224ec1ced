''' <summary>The booster form (FormBooster) driving BoosterClasse1 and GestFile.</summary>
Public Class BoosterTests

    Private Shared Function Controllo(Of T As Control)(ByVal F As Form, ByVal Nome As String) As T
        Return CType(F.Controls.Find(Nome, True)(0), T)
    End Function

    Private Shared Function NuovaForm() As FormBooster
        Traduci.LinguaInUso = "En"
        CylinderSizer.SeparatoreDecimale = CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
        Unitamisura.AssegnaUnitaStandard()
        Dim F As New FormBooster
        F.Show()
        Return F
    End Function

    Private Shared Function Elenco(ByVal F As FormBooster) As String()
        Return Controllo(Of DataGridView)(F, "DataGridView1").Rows.Cast(Of DataGridViewRow)().Select(Function(R) CStr(R.Cells(0).Value)).ToArray()
    End Function

    ''' <summary>Choose a booster, keep one, time the filling of a volume, save and open again.</summary>
    <Fact>
    Public Sub SceltaTempoSalvaApri()
        Dim F As FormBooster = NuovaForm()
        Dim Griglia As DataGridView = Controllo(Of DataGridView)(F, "DataGridView1")
        Dim File As String = Path.GetTempFileName()
        Try
            ' Pin 4 bar, Pout 7.5 bar, 40 Nl/min: the two D40 and the D63 without regulator pass;
            ' 9002600 is left out by its curve (about 2.5 bar at its 134 Nl/min).
            Controllo(Of TextBox)(F, "TextBox1").Text = "4"
            Controllo(Of TextBox)(F, "TextBox2").Text = "7.5"
            Controllo(Of TextBox)(F, "TextBox3").Text = "40"
            Controllo(Of Button)(F, "Button1").PerformClick()
            Assert.Equal({"9002100", "9002200", "9002300"}, Elenco(F))
            Assert.Equal(Traduci.Testo0177, Griglia.Rows(2).Cells(1).Value)
            Assert.Equal(FormatNumber(BoosterClasse1.Portata9002300, 0, , , TriState.False), Griglia.Rows(2).Cells(2).Value)

            Griglia.CurrentCell = Griglia.Rows(2).Cells(0)
            Controllo(Of Button)(F, "Button3").PerformClick()
            Assert.Equal("9002300", BoosterClasse1.CodiceBoosterScelto)
            Assert.Equal("9002300", Controllo(Of ComboBox)(F, "ComboBox1").Text)

            ' 10 l with 9002600 from 4 to 5.2 bar (ratios 1 and 1.3 are rows 3.8 and 5.6 of its
            ' fill table): 10 * 1.8 / 10 * 1.2 = 2.16 s.
            Controllo(Of ComboBox)(F, "ComboBox1").SelectedItem = "9002600"
            Controllo(Of TextBox)(F, "TextBox4").Text = "4"
            Controllo(Of TextBox)(F, "TextBox5").Text = "5.2"
            Controllo(Of TextBox)(F, "TextBox6").Text = "10"
            Controllo(Of Button)(F, "Button2").PerformClick()
            Assert.Equal(2.16, BoosterClasse1.TempoDiRiempimento, 2)
            Assert.EndsWith(": " & FormatNumber(2.16, 2) & " s", Controllo(Of Label)(F, "Label16").Text)

            F.Salva(File)
            Controllo(Of TextBox)(F, "TextBox2").Text = "0"
            BoosterClasse1.CodiceBoosterScelto = ""
            BoosterClasse1.TempoDiRiempimento = 0
            F.Apri(File)
            Assert.Equal(FormatNumber(7.5, 2), Controllo(Of TextBox)(F, "TextBox2").Text)
            Assert.Equal("9002300", BoosterClasse1.CodiceBoosterScelto)
            Assert.Equal("9002600", Controllo(Of ComboBox)(F, "ComboBox1").Text)
            Assert.Equal(1, BoosterClasse1.TipoDiCalcolo)
            Assert.EndsWith(": " & FormatNumber(2.16, 2) & " s", Controllo(Of Label)(F, "Label16").Text)
        Finally
            F.Close()
            IO.File.Delete(File)
        End Try
    End Sub

    ''' <summary>
    ''' Pressures typed in psi reach BoosterClasse1 as the bar the curves are tabled at (58 psi is
    ''' 3.999 bar, which matches no curve row).
    ''' </summary>
    <Fact>
    Public Sub SceltaInPsi()
        Dim F As FormBooster = NuovaForm()
        Try
            Unitamisura.UnitaInUso(2, 1) = "psi"
            Controllo(Of TextBox)(F, "TextBox1").Text = "58"
            Controllo(Of TextBox)(F, "TextBox2").Text = "108.8"
            Controllo(Of TextBox)(F, "TextBox3").Text = "40"
            Assert.Equal("", F.ScegliBooster())
            Assert.Equal({"9002100", "9002200", "9002300"}, Elenco(F))
        Finally
            F.Close()
            Unitamisura.AssegnaUnitaStandard()
        End Try
    End Sub

    ''' <summary>
    ''' Each DaiErroreBooster rule as the choice reaches it, at and past its limit; an inlet the
    ''' curves do not table (2, 10) or an outlet they cannot reach (6 from 4) lists nothing.
    ''' </summary>
    <Theory>
    <InlineData("1.9", "3", 181)>
    <InlineData("2", "4", 180)>
    <InlineData("10", "12", 180)>
    <InlineData("10.5", "12", 182)>
    <InlineData("4", "4", 183)>
    <InlineData("4", "6", 180)>
    <InlineData("4", "8", 0)>
    <InlineData("4", "8.1", 184)>
    Public Sub ErroriPressione(ByVal Ingresso As String, ByVal Uscita As String, ByVal Testo As Integer)
        Dim F As FormBooster = NuovaForm()
        Try
            Controllo(Of TextBox)(F, "TextBox1").Text = Ingresso
            Controllo(Of TextBox)(F, "TextBox2").Text = Uscita
            Controllo(Of TextBox)(F, "TextBox3").Text = "1"
            Dim Atteso As String = ""
            If Testo > 0 Then Atteso = GetType(Traduci).GetField("Testo" & Format(Testo, "0000")).GetValue(Nothing)
            Assert.Equal(Atteso, F.ScegliBooster())
            Assert.Equal(Testo = 0, Elenco(F).Length > 0)
        Finally
            F.Close()
        End Try
    End Sub

End Class
