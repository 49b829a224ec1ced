Public Class DefinizioneDatiTests

    Private Forma As DefinizioneDati

    ''' <summary>Opens the form on a new application, in the standard units, with no exhaust option.</summary>
    Public Sub New()
        Ambiente.Prepara()
        Dim Cultura As Globalization.NumberFormatInfo = Globalization.CultureInfo.CurrentCulture.NumberFormat
        CylinderSizer.SeparatoreDecimale = Cultura.NumberDecimalSeparator
        CylinderSizer.SeparatoreGruppo = Cultura.NumberGroupSeparator
        Unitamisura.AssegnaUnitaStandard()
        Forma = New DefinizioneDati()
        Forma.Show()
        Forma.MenuItem3.PerformClick()
    End Sub

    ''' <summary>
    ''' 1000 N at 6 bar, no mass, 100 mm in 2 s: the minimum bore is the root of
    ''' 40·1000/(π·(0.7·6 − 0.4)) = 57.9, so the 63 bore; no quick exhaust is needed, so no question.
    ''' </summary>
    Private Sub Dimensiona()
        Forma.TextBox1.Text = "1000"
        Forma.TextBox2.Text = "100"
        Forma.TextBox3.Text = "6"
        Forma.TextBox4.Text = "500"
        Forma.TextBox5.Text = "0"
        Forma.TextBox6.Text = "0"
        Forma.TextBox7.Text = "0,1"
        Forma.TextBox8.Text = "0"
        Forma.TextBox9.Text = "1"
        Forma.TextBox10.Text = "2"
        Forma.Button8.PerformClick()
    End Sub

    <Fact>
    Public Sub IlCalcoloRiempieLaTabellaEMostraIPulsantiDiScelta()
        Dimensiona()
        Assert.True(Forma.DataGridView1.Visible)
        Assert.Equal("63", Forma.DataGridView1.Rows(4).Cells(1).Value)
        Assert.True(Forma.DataGridView1.Height > 100)
        Assert.True(Forma.Button2.Visible)
        Assert.True(Forma.Button3.Visible)
        Assert.False(Forma.DataGridView2.Visible)

        ' 100 N and 10 kg over 200 mm in 1 s: without cushioning the EB 80 5/3 valve (350 Nl/min,
        ' ids from 1000 up in their own table) is the smallest that passes.
        Forma.TextBox1.Text = "100"
        Forma.TextBox2.Text = "200"
        Forma.TextBox5.Text = "10"
        Forma.TextBox10.Text = "1"
        Forma.Button8.PerformClick()
        Assert.Equal(DaiLingua(Testo0062, "Portata nominale"), Forma.DataGridView2.Rows(9).Cells(0).Value)
        Assert.Equal("350", Forma.DataGridView2.Rows(9).Cells(1).Value)
        Forma.Close()
    End Sub

    <Fact>
    Public Sub LaStampaScriveIlRapportoELoPassaAlVisore()
        Dim Inizio As Date = Now.AddSeconds(-1)
        Dimensiona()
        Forma.MenuItem6.PerformClick()
        Assert.True(File.GetLastWriteTime(Vedi_pdf.NomeFIlePdf) >= Inizio)
        Assert.StartsWith("%PDF", File.ReadAllText(Vedi_pdf.NomeFIlePdf))
        Application.OpenForms.OfType(Of Vedi_pdf)().First().Close()
        Forma.Close()
    End Sub

    ''' <summary>
    ''' A report that a check stops (impact, kinetic energy, a fixed bore too small) is not shown,
    ''' but its file is closed. The test answers the check's message.
    ''' </summary>
    <Fact>
    Public Sub UnaStampaFermataDaUnaVerificaChiudeIlFile()
        Dim Rapporto As String = Path.Combine(Application.StartupPath, "chap0101.pdf")
        Dim Messaggi As New Timer With {.Interval = 100}
        AddHandler Messaggi.Tick, Sub()
                                      For Each Messaggio As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
                                          Messaggio.Close()
                                      Next
                                  End Sub
        Dim StampaFermata = Sub()
                                File.Delete(Rapporto)
                                Forma.MenuItem6.PerformClick()
                                Assert.EndsWith("%%EOF", File.ReadAllText(Rapporto).TrimEnd())
                                Assert.Empty(Application.OpenForms.OfType(Of Vedi_pdf)())
                            End Sub
        For Each Visore As Vedi_pdf In Application.OpenForms.OfType(Of Vedi_pdf)().ToList()
            Visore.Close()
        Next
        Dimensiona()
        Messaggi.Start()
        ' Impact: no mass over 500 mm in 0.5 s.
        Forma.TextBox2.Text = "500"
        Forma.TextBox10.Text = "0,5"
        StampaFermata()
        ' Kinetic energy: 100 kg over 500 mm in 0.05 s.
        Forma.TextBox5.Text = "100"
        Forma.TextBox10.Text = "0,05"
        StampaFermata()
        ' A fixed bore of 25 mm where 63 is needed: no mass over 500 mm in 1 s.
        Forma.TextBox5.Text = "0"
        Forma.TextBox10.Text = "1"
        Forma.RadioButton5.Checked = True
        Forma.ComboBox1.SelectedIndex = 5
        StampaFermata()
        Messaggi.Stop()
        Forma.Close()
    End Sub

    ''' <summary>
    ''' "Salva applicazione" hands the chosen name to GestFile.ScriviProgetto and "Apri applicazione"
    ''' to ApriApplicazione; the file dialogs in between are left out.
    ''' </summary>
    <Fact>
    Public Sub UnApplicazioneSalvataTornaQuandoSiApre()
        Dim Nome As String = Path.Combine(Path.GetTempPath(), "DefinizioneDatiTests.txt")
        Forma.TextBox1.Text = "250"
        Forma.TextBox3.Text = "5,5"
        Forma.ComboBox2.SelectedIndex = 3
        Forma.RadioButton5.Checked = True
        Forma.ComboBox1.SelectedIndex = 7
        GestFile.ScriviProgetto(Nome)
        Forma.MenuItem3.PerformClick()
        Assert.Equal("0", Forma.TextBox1.Text)
        Assert.True(Forma.RadioButton1.Checked)
        Assert.Equal(0.0F, CylinderSizer.AlesaggioCilindro)
        Forma.ApriApplicazione(Nome)
        ' Saved with a decimal point, read again under a decimal comma: the same values.
        Dim Cultura As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture
        GestFile.ScriviProgetto(Nome)
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("it-IT")
        CylinderSizer.SeparatoreDecimale = ","
        Try
            GestFile.LeggiProgetto(Nome)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Cultura
            CylinderSizer.SeparatoreDecimale = Cultura.NumberFormat.NumberDecimalSeparator
        End Try
        File.Delete(Nome)
        Assert.Equal("250", Forma.TextBox1.Text)
        Assert.Equal(5.5F, CylinderSizer.Pressionedialimentazione)
        Assert.Equal(3, Forma.ComboBox2.SelectedIndex)
        Assert.Equal(CSng(Val(Mid(Forma.ComboBox2.Text, InStrRev(Forma.ComboBox2.Text, " ") + 1))), CylinderSizer.Coefficientediattrito)
        Assert.True(Forma.RadioButton5.Checked)
        Assert.Equal("40", Forma.ComboBox1.Text)
        Assert.Equal(40.0F, CylinderSizer.AlesaggioCilindro)
        Forma.Close()
    End Sub

    <Fact>
    Public Sub UnValoreDigitatoNelleUnitaInUsoArrivaAlCalcoloInUnitaStandard()
        Unitamisura.UnitaInUso(2, 1) = "psi"
        Forma.TextBox3.Text = "87"
        Unitamisura.AssegnaUnitaStandard()
        Assert.Equal(6.0, CylinderSizer.Pressionedialimentazione, 2)
        ' A lone minus sign, the start of a negative number, keeps the value.
        Forma.TextBox6.Text = "12"
        Forma.TextBox6.Text = "-"
        Assert.Equal(12.0F, CylinderSizer.AngoloALfa)
        Forma.TextBox6.Text = "-7,5"
        Assert.Equal(-7.5F, CylinderSizer.AngoloALfa)
        Forma.Close()
    End Sub

    <Fact>
    Public Sub IlDiametroDefinitoSceltoArrivaAlCalcoloECalcolaLoAzzera()
        Forma.RadioButton5.Checked = True
        Forma.ComboBox1.SelectedIndex = 6
        Assert.Equal(32.0F, CylinderSizer.AlesaggioCilindro)
        Forma.RadioButton1.Checked = True
        Assert.Equal(0.0F, CylinderSizer.AlesaggioCilindro)
        Forma.Close()
    End Sub

    <Fact>
    Public Sub LoScaricoCliccatoVaNelFileETornaQuandoSiApre()
        Dim Nome As String = Path.Combine(Path.GetTempPath(), "DefinizioneDatiScarico.txt")
        For Each Scelta As RadioButton In {Forma.RadioButton2, Forma.RadioButton3, Forma.RadioButton4}
            Scelta.PerformClick()
            GestFile.ScriviProgetto(Nome)
            Dim Righe As List(Of String) = File.ReadAllLines(Nome).ToList()
            Assert.Equal(CStr(Scelta Is Forma.RadioButton2), Righe(Righe.IndexOf("Scarico convogliato") + 1))
            Assert.Equal(CStr(Scelta Is Forma.RadioButton3), Righe(Righe.IndexOf("Scarico rapido") + 1))
            Forma.MenuItem3.PerformClick()
            Forma.ApriApplicazione(Nome)
            Assert.True(Scelta.Checked)
        Next
        File.Delete(Nome)
        Forma.Close()
    End Sub

End Class
