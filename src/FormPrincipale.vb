''' <summary>
''' Start form: sets the number separators and the units in use, then offers the applications,
''' the language, the units, the help and the exit. DefinizioneDati hides it while it is open.
''' </summary>
Public Class FormPrincipale

    Private Sub FormPrincipale_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Cultura As System.Globalization.NumberFormatInfo = System.Globalization.CultureInfo.CurrentCulture.NumberFormat
        SeparatoreDecimale = Cultura.NumberDecimalSeparator
        SeparatoreGruppo = Cultura.NumberGroupSeparator
        PerOffline.LeggiUnitaDiMisuraInUso()
        'PictureBox1.Image = My.Resources.CopertinaEasySizer
        MostraTesti()
    End Sub

    ''' <summary>Writes every caption in the language in use.</summary>
    Private Sub MostraTesti()
        MenuApplicazioni.Text = DaiLingua(Testo0143, "Applicazioni")
        MenuAttuatori.Text = Testo0136
        MenuImpostazioni.Text = Testo0037
        MenuLingua.Text = Testo0113
        MenuUnita.Text = Testo0114
        MenuUscita.Text = Testo0111
        Me.Text = Testo0140
    End Sub

    Private Sub MenuAttuatori_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuAttuatori.Click
        DefinizioneDati.Show()
    End Sub

    Private Sub MenuHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuHelp.Click
        HelpMain.Nomefilepdf = ""
        Dim Help As New HelpMain()
        Help.ShowDialog()
    End Sub

    Private Sub MenuUscita_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuUscita.Click
        Me.Close()
    End Sub

End Class
