Public Class DefinizioneDatiTests

    Private Forma As DefinizioneDati

    Public Sub New()
        Ambiente.Prepara()
        Dim Cultura As Globalization.NumberFormatInfo = Globalization.CultureInfo.CurrentCulture.NumberFormat
        CylinderSizer.SeparatoreDecimale = Cultura.NumberDecimalSeparator
        CylinderSizer.SeparatoreGruppo = Cultura.NumberGroupSeparator
        Unitamisura.AssegnaUnitaStandard()
        CylinderSizer.VelocitaMassimaAmmessa = 1.5 'TMP
        CylinderSizer.Coefficientediattrito = 0 'TMP
        Forma = New DefinizioneDati()
        Forma.Show()
    End Sub

    ''' <summary>Types an application into the form, in the units in use.</summary>
    Private Sub Digita(ByVal Forza As String, ByVal Corsa As String, ByVal Pressione As String, ByVal Tempo As String)
        Forma.TextBox1.Text = Forza
        Forma.TextBox2.Text = Corsa
        Forma.TextBox3.Text = Pressione
        Forma.TextBox4.Text = "1000"
        Forma.TextBox5.Text = "10"
        Forma.TextBox6.Text = "0"
        Forma.TextBox7.Text = "0,1"
        Forma.TextBox8.Text = "2"
        Forma.TextBox9.Text = "1,5"
        Forma.TextBox10.Text = Tempo
        Forma.RadioButton1.Checked = True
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

End Class
