Public Class SerbatoiTests

    ''' <summary>Opens the form in the standard units, or with the unit of one row changed.</summary>
    Private Function ApriForm(Optional ByVal Riga As Integer = -1, Optional ByVal Unita As String = "") As FormSerbatoi
        CylinderSizer.SeparatoreDecimale = CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
        Unitamisura.AssegnaUnitaStandard()
        If Riga >= 0 Then Unitamisura.UnitaInUso(Riga, 1) = Unita
        Dim Form As New FormSerbatoi()
        Form.Show()
        Return Form
    End Function

    ''' <summary>The worked example of SerbatoiClasse1.TestSerbatoio, typed into the form.</summary>
    <Fact>
    Public Sub DimensionaIlSerbatoio()
        Dim Form As FormSerbatoi = ApriForm()
        Form.TextBox1.Text = "6"
        Form.TextBox2.Text = "3"
        Form.TextBox3.Text = "63"
        Form.TextBox4.Text = "200"
        Form.ComboBox1.SelectedItem = "80"
        Form.Button1.PerformClick()

        Assert.Equal(0.8312, SerbatoiClasse1.VolumeSerbatoio, 3)
        Assert.Equal(0.83, CDbl(Form.TextBox5.Text), 2)
        Assert.Equal(165.4, SerbatoiClasse1.LunghezzaSerbatoio, 1)
        Assert.Equal("165", Form.TextBox6.Text)
        Assert.Equal("128B80A113OP", Form.TextBox7.Text)
        Form.Close()
    End Sub

    ''' <summary>
    ''' Length and code for a volume, the length shown in metres. 42.83 l in a 160 bore is 2130 mm,
    ''' 2050 over the base length: the band from 2000 has the letter K, the one from 2100 L.
    ''' </summary>
    <Fact>
    Public Sub LunghezzaECodiceDalVolume()
        Dim Form As FormSerbatoi = ApriForm(3, "m")
        Form.ComboBox1.SelectedItem = "160"
        Form.TextBox5.Text = "42.83"
        Form.Button2.PerformClick()

        Assert.Equal(2130.2, SerbatoiClasse1.LunghezzaSerbatoio, 1)
        Assert.Equal(2.13, CDbl(Form.TextBox6.Text), 3)
        Assert.Equal("W128B160AK50", Form.TextBox7.Text)
        Form.Close()
    End Sub

    ''' <summary>The errors, read from Calcola below the MsgBox of the buttons.</summary>
    <Fact>
    Public Sub Errori()
        Dim Form As FormSerbatoi = ApriForm()
        Form.ComboBox1.SelectedItem = "80"

        ' 20 l in an 80 bore is 3979 mm, over the 2600 allowed.
        SerbatoiClasse1.TipoDiCalcolo = 2
        Form.TextBox5.Text = "20"
        Assert.Equal(Traduci.Testo0232, Form.Calcola())
        Assert.Equal("", Form.TextBox7.Text)

        ' 0.2 l is 40 mm, under the 52 mm base length of the 80 bore.
        Form.TextBox5.Text = "0,2"
        Assert.Equal(Traduci.Testo0206, Form.Calcola())

        SerbatoiClasse1.TipoDiCalcolo = 1
        Form.TextBox1.Text = "6"
        Form.TextBox2.Text = "6"
        Form.TextBox3.Text = "63"
        Form.TextBox4.Text = "200"
        Assert.Equal(Traduci.Testo0211, Form.Calcola())
        Form.TextBox2.Text = "3"
        Form.TextBox3.Text = "0"
        Assert.Equal(Traduci.Testo0207, Form.Calcola())
        Form.Close()
    End Sub

    <Fact>
    Public Sub SalvaEApri()
        Dim Form As FormSerbatoi = ApriForm(2, "psi")
        Dim Percorso As String = Path.Combine(Path.GetTempPath(), "SerbatoiTests.txt")
        Form.TextBox1.Text = "87"
        Form.TextBox2.Text = "43,5"
        Form.TextBox3.Text = "63"
        Form.TextBox4.Text = "200"
        Form.ComboBox1.SelectedItem = "80"
        Form.Button1.PerformClick()
        Form.SalvaSerbatoio(Percorso)
        Form.Close()

        SerbatoiClasse1.PressioneInizialeInput = 0
        SerbatoiClasse1.AlesaggioSerbatoio = 32
        SerbatoiClasse1.TipoDiCalcolo = 0
        Form = ApriForm(2, "psi")
        Form.ApriSerbatoio(Percorso)
        Assert.Equal(6.0, SerbatoiClasse1.PressioneInizialeInput, 1)
        Assert.Equal("87.0", Replace(Form.TextBox1.Text, ",", "."))
        Assert.Equal("80", Form.ComboBox1.Text)
        Assert.Equal("128B80A113OP", Form.TextBox7.Text)
        Form.Close()
        File.Delete(Percorso)
    End Sub

    ''' <summary>A file saved in mm, opened with bore and stroke in inches and the length in metres.</summary>
    <Fact>
    Public Sub UnFileInMmSiRiapreUgualeInPollici()
        Dim Form As FormSerbatoi = ApriForm()
        Dim Percorso As String = Path.Combine(Path.GetTempPath(), "SerbatoiPollici.txt")
        Form.TextBox1.Text = "7"
        Form.TextBox2.Text = "5"
        Form.TextBox3.Text = "100"
        Form.TextBox4.Text = "500"
        Form.ComboBox1.SelectedItem = "125"
        Form.Button1.PerformClick()
        Form.SalvaSerbatoio(Percorso)
        Form.Close()

        Form = ApriForm(9, "in")
        Unitamisura.UnitaInUso(1, 1) = "in"
        Unitamisura.UnitaInUso(3, 1) = "m"
        Form.ApriSerbatoio(Percorso)
        Assert.Equal("3.94", Replace(Form.TextBox3.Text, ",", "."))
        Assert.Equal("128B125A890OP", Form.TextBox7.Text)
        Form.SalvaSerbatoio(Percorso)
        Dim Righe() As String = File.ReadAllLines(Percorso)
        Assert.Equal(100.0, Val(Replace(Righe(8), ",", ".")))
        Assert.Equal(500.0, Val(Replace(Righe(10), ",", ".")))
        Form.Close()
        File.Delete(Percorso)
        Unitamisura.AssegnaUnitaStandard()
    End Sub

End Class
