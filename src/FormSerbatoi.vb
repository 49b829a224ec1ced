''' <summary>
''' Tank form: sizes a tank for the cylinder it feeds (Button1, TipoDiCalcolo 1) or gives the
''' length and code for a volume (Button2, TipoDiCalcolo 2) through SerbatoiClasse1, and saves
''' and opens the tank with GestFile. Pressures, bore, stroke and length are shown and read in the
''' units in use; the volume in litres and the tank bore in mm.
''' </summary>
Public Class FormSerbatoi

    Private Sub FormSerbatoi_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = DaiLingua(Testo0188, "Serbatoi")
        MenuItem1.Text = DaiLingua(Testo0111, "Uscita")
        MenuItem2.Text = DaiLingua(Testo0035, "Apri applicazione")
        MenuItem3.Text = DaiLingua(Testo0038, "Salva applicazione")

        Label1.Text = DaiLingua(Testo0194, "Pressione iniziale Pi")
        Label2.Text = DaiLingua(Testo0195, "Pressione finale Pf")
        Label3.Text = DaiLingua(Testo0196, "Alesaggio cilindro ø")
        Label4.Text = DaiLingua(Testo0197, "Corsa cilindro C")
        Label5.Text = DaiLingua(Testo0193, "Diametro serbatoio D")
        Label6.Text = DaiLingua(Testo0192, "Volume serbatoio V")
        Label7.Text = DaiLingua(Testo0198, "Lunghezza camicia L")
        Label8.Text = DaiLingua(Testo0185, "Codice serbatoio")
        Button1.Text = DaiLingua(Testo0191, "Dimensionamento serbatoio")
        Button2.Text = DaiLingua(Testo0190, "Calcolo lunghezza e codice")

        Label9.Text = DaiUnitaInUso("Pressione")
        Label10.Text = DaiUnitaInUso("Pressione")
        Label11.Text = DaiUnitaInUso("Diametro")
        Label12.Text = DaiUnitaInUso("Corsa")
        Label15.Text = DaiUnitaInUso("Lunghezza")

        ' The tank bores are those the code table knows.
        For Indice As Integer = 0 To SerbatoiClasse1.QuoteBase.GetUpperBound(0)
            ComboBox1.Items.Add(SerbatoiClasse1.QuoteBase(Indice, 0))
        Next
        MostraDati()
    End Sub

    Private Sub MostraDati()
        TextBox1.Text = MostraInUso("Pressione", SerbatoiClasse1.PressioneInizialeInput)
        TextBox2.Text = MostraInUso("Pressione", SerbatoiClasse1.PressioneFinaleAccettabileInput)
        TextBox3.Text = MostraInUso("Diametro", SerbatoiClasse1.AlesaggioCIlindro)
        TextBox4.Text = MostraInUso("Corsa", SerbatoiClasse1.CorsaCilindro)
        ComboBox1.SelectedIndex = Math.Max(0, ComboBox1.FindStringExact(CStr(SerbatoiClasse1.AlesaggioSerbatoio)))
        TextBox5.Text = FormatNumber(SerbatoiClasse1.VolumeSerbatoio, 2, TriState.True, TriState.False, TriState.False)
        TextBox6.Text = ""
        TextBox7.Text = ""
    End Sub

    ''' <summary>
    ''' The volume is an input only when the length is worked out from it. The rest is rounded to the
    ''' standard unit's decimals, so values shown rounded in other units read back as they were.
    ''' </summary>
    Private Sub LeggiDati()
        SerbatoiClasse1.PressioneInizialeInput = LeggiInUsoArrotondato("Pressione", TextBox1.Text)
        SerbatoiClasse1.PressioneFinaleAccettabileInput = LeggiInUsoArrotondato("Pressione", TextBox2.Text)
        SerbatoiClasse1.AlesaggioCIlindro = LeggiInUsoArrotondato("Diametro", TextBox3.Text)
        SerbatoiClasse1.CorsaCilindro = LeggiInUsoArrotondato("Corsa", TextBox4.Text)
        SerbatoiClasse1.AlesaggioSerbatoio = Val(ComboBox1.Text)
        If SerbatoiClasse1.TipoDiCalcolo = 2 Then SerbatoiClasse1.VolumeSerbatoio = Val(Replace(TextBox5.Text, ",", "."))
    End Sub

    ''' <summary>
    ''' Calculates in the mode of TipoDiCalcolo and shows volume, length and code. Returns "" or the
    ''' text of the error, with the length and code left empty.
    ''' </summary>
    Public Function Calcola() As String
        Dim QuotaBase As Single
        Dim KKCodice As String = ""

        LeggiDati()
        TextBox6.Text = ""
        TextBox7.Text = ""
        If SerbatoiClasse1.TipoDiCalcolo = 2 Then
            SerbatoiClasse1.CalcolaLunghezza()
        Else
            TextBox5.Text = ""
            If SerbatoiClasse1.PressioneFinaleAccettabileInput >= SerbatoiClasse1.PressioneInizialeInput Then
                Return DaiLingua(Testo0211, "Pressione finale maggiore della pressione iniziale")
            End If
            If SerbatoiClasse1.AlesaggioCIlindro <= 0 Then Return DaiLingua(Testo0207, "Alesaggio cilindro non accettabile")
            SerbatoiClasse1.CalcolaSerbatoio()
            TextBox5.Text = FormatNumber(SerbatoiClasse1.VolumeSerbatoio, 2, TriState.True, TriState.False, TriState.False)
        End If

        ' A length under the base length of the bore would put a negative number in the code.
        SerbatoiClasse1.DaiQuotaBase(SerbatoiClasse1.AlesaggioSerbatoio, QuotaBase, KKCodice)
        If SerbatoiClasse1.LunghezzaSerbatoio < QuotaBase Then Return DaiLingua(Testo0206, "Valore del volume esterno ai limiti")

        SerbatoiClasse1.CodiceSerbatoio = SerbatoiClasse1.EstraiCodice()
        If SerbatoiClasse1.CodiceSerbatoio = "Error" Then Return DaiLingua(Testo0232, "Lunghezza non ammissibile")

        TextBox6.Text = MostraInUso("Lunghezza", SerbatoiClasse1.LunghezzaSerbatoio)
        TextBox7.Text = SerbatoiClasse1.CodiceSerbatoio
        Return ""
    End Function

    Private Sub CalcolaEMostraErrore()
        Dim Messaggio As String = Calcola()
        If Messaggio <> "" Then MsgBox(Messaggio)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        SerbatoiClasse1.TipoDiCalcolo = 1
        CalcolaEMostraErrore()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        SerbatoiClasse1.TipoDiCalcolo = 2
        CalcolaEMostraErrore()
    End Sub

    Public Sub SalvaSerbatoio(ByVal Path As String)
        LeggiDati()
        ScriviProgettoSerbatoio(Path)
    End Sub

    ''' <summary>Loads the tank and calculates again in the mode it was saved in.</summary>
    Public Sub ApriSerbatoio(ByVal Path As String)
        LeggiProgettoSerbatoio(Path)
        MostraDati()
        If SerbatoiClasse1.TipoDiCalcolo <> 0 Then CalcolaEMostraErrore()
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Me.Close()
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then ApriSerbatoio(OpenFileDialog1.FileName)
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then SalvaSerbatoio(SaveFileDialog1.FileName)
    End Sub

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        HelpMain.Nomefilepdf = "serbatoi.pdf"
        Dim hp As New HelpMain
        hp.ShowDialog()
    End Sub

End Class
