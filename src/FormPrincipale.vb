''' <summary>
''' Start form: sets the number separators and the units in use, then offers the applications,
''' the language, the units, the help and the exit. It is hidden while an application is open.
''' </summary>
Public Class FormPrincipale

    Private Sub FormPrincipale_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Cultura As System.Globalization.NumberFormatInfo = System.Globalization.CultureInfo.CurrentCulture.NumberFormat
        Dim Ctr As Integer
        SeparatoreDecimale = Cultura.NumberDecimalSeparator
        SeparatoreGruppo = Cultura.NumberGroupSeparator
        PerOffline.LeggiUnitaDiMisuraInUso()
        PictureBox1.Image = My.Resources.CopertinaEasySizer

        ' One item a row of Traduci.Lingue, and for each quantity one item a unit it can take.
        MenuLingua.MenuItems.Clear()
        For Ctr = 0 To Lingue.GetUpperBound(0)
            MenuLingua.MenuItems.Add(Lingue(Ctr, 0), AddressOf MenuLinguaScelta_Click)
        Next
        MenuUnita.MenuItems.Clear()
        For Ctr = 0 To Unitamisura.UnitaStandard.GetUpperBound(0)
            MenuUnita.MenuItems.Add(Unitamisura.UnitaStandard(Ctr, 0))
        Next
        For Ctr = 0 To Unitamisura.Conversioni.GetUpperBound(0)
            MenuUnita.MenuItems(Unitamisura.IndiceGrandezza(Unitamisura.Conversioni(Ctr, 0))).MenuItems.Add(Unitamisura.Conversioni(Ctr, 1), AddressOf MenuUnitaScelta_Click)
        Next
        MostraTesti()
    End Sub

    ''' <summary>Writes every caption in the language in use and ticks the units in use.</summary>
    Private Sub MostraTesti()
        Dim Ctr As Integer
        MenuApplicazioni.Text = DaiLingua(Testo0143, "Applicazioni")
        Dim Grandezze() As String = {Testo0026, Testo0027, Testo0028, Testo0032, Testo0025, Testo0030, Testo0031, Testo0034, Testo0029, ""}
        MenuAttuatori.Text = Testo0136
        MenuGruppi.Text = Testo0135
        MenuSerbatoio.Text = Testo0141
        MenuBooster.Text = Testo0142
        MenuImpostazioni.Text = Testo0037
        MenuLingua.Text = Testo0113
        MenuUnita.Text = Testo0114
        MenuUscita.Text = Testo0111
        Me.Text = Testo0140
        For Ctr = 0 To MenuUnita.MenuItems.Count - 1
            ' Grandezze follows the rows of Unitamisura; Diametro has no text of its own.
            If Grandezze(Ctr) <> "" Then MenuUnita.MenuItems(Ctr).Text = Grandezze(Ctr)
            For Each Voce As MenuItem In MenuUnita.MenuItems(Ctr).MenuItems
                Voce.Checked = (Voce.Text = Unitamisura.DaiUnitaInUso(Unitamisura.UnitaStandard(Ctr, 0)))
            Next
        Next
    End Sub

    Private Sub MenuLinguaScelta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LinguaInUso = Lingue(CType(sender, MenuItem).Index, 1)
        MostraTesti()
    End Sub

    ''' <summary>The unit chosen for a quantity goes to UnitaInUso and is saved for the next start.</summary>
    Private Sub MenuUnitaScelta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim Voce As MenuItem = CType(sender, MenuItem)
        Dim Riga As Integer = CType(Voce.Parent, MenuItem).Index
        Unitamisura.UnitaInUso(Riga, 1) = Voce.Text
        PerOffline.ScriviUnitadimisuraInUso()
        MostraTesti()
    End Sub

    Private Sub MenuAttuatori_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuAttuatori.Click
        ApriApplicazione(DefinizioneDati)
    End Sub

    Private Sub ApplicazioneChiusa(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Show()
        MostraTesti()
    End Sub

    ''' <summary>
    ''' The applications read and show the units in use, so this form, with its unit menu, is hidden
    ''' while one is open (DefinizioneDati also hides it on load); it comes back when that one closes.
    ''' </summary>
    Private Sub ApriApplicazione(ByVal Applicazione As Form)
        AddHandler Applicazione.FormClosed, AddressOf ApplicazioneChiusa
        Me.Hide()
        Applicazione.Show()
    End Sub

    Private Sub MenuGruppi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuGruppi.Click
        ApriApplicazione(FormGruppi)
    End Sub

    Private Sub MenuSerbatoio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuSerbatoio.Click
        ApriApplicazione(FormSerbatoi)
    End Sub

    Private Sub MenuBooster_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuBooster.Click
        ApriApplicazione(FormBooster)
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
