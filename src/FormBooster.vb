''' <summary>
''' Booster form, the caller of BoosterClasse1: chooses the boosters that give the wanted flow at the
''' wanted pressures (TipoDiCalcolo 2) and computes the time a booster needs to fill a volume
''' (TipoDiCalcolo 1). Pressures and flows are shown and typed in the units in use and kept in
''' BoosterClasse1 in the standard units (bar gauge, Nl/min); the volume is in litres and the time
''' DaiTempo gives is in seconds, the standard unit of Tempo.
''' </summary>
Public Class FormBooster

    Private Codici() As String = {"9002100", "9002200", "9002300", "9002600"}

    Private Sub FormBooster_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If UnitaInUso(1, 1) = "" Then AssegnaUnitaStandard()
        Me.Text = DaiLingua(Testo0212, "Dimensionamento booster")
        MenuItem1.Text = DaiLingua(Testo0001, "Applicazioni")
        MenuItem2.Text = DaiLingua(Testo0035, "Apri applicazione")
        MenuItem3.Text = DaiLingua(Testo0038, "Salva applicazione")
        MenuItem5.Text = DaiLingua(Testo0111, "Uscita")
        Label1.Text = DaiLingua(Testo0172, "Pressione in ingresso Pin")
        GroupBox1.Text = DaiLingua(Testo0199, "Scelta booster")
        Label3.Text = DaiLingua(Testo0173, "Pressione in uscita Pout")
        Label5.Text = DaiLingua(Testo0174, "Portata richiesta Q")
        Button1.Text = DaiLingua(Testo0102, "Calcolo/verifica")
        Label7.Text = DaiLingua(Testo0179, "Booster che soddisfano le richieste")
        DataGridView1.Columns(0).HeaderText = DaiLingua(Testo0201, "Codice booster")
        DataGridView1.Columns(1).HeaderText = DaiLingua(Testo0018, "Descrizione")
        DataGridView1.Columns(2).HeaderText = DaiLingua(Testo0204, "Portata erogata Q") & " (" & DaiUnitaInUso("Portata") & ")"
        Button3.Text = DaiLingua(Testo0213, "Seleziona booster")
        GroupBox2.Text = DaiLingua(Testo0200, "Calcolo tempo di riempimento")
        Label9.Text = DaiLingua(Testo0201, "Codice booster")
        Label10.Text = DaiLingua(Testo0186, "Pressione in uscita iniziale PoutIn")
        Label12.Text = DaiLingua(Testo0187, "Pressione in uscita finale PoutFin")
        Label14.Text = DaiLingua(Testo0202, "Volume da riempire V")
        Button2.Text = DaiLingua(Testo0102, "Calcolo/verifica")
        Label2.Text = DaiUnitaInUso("Pressione")
        Label4.Text = DaiUnitaInUso("Pressione")
        Label11.Text = DaiUnitaInUso("Pressione")
        Label13.Text = DaiUnitaInUso("Pressione")
        Label6.Text = DaiUnitaInUso("Portata")
        MostraDati()
    End Sub

    ''' <summary>Copies the typed values into BoosterClasse1.</summary>
    Private Sub LeggiDati()
        BoosterClasse1.PressioneInIngresso = LeggiInUsoArrotondato("Pressione", TextBox1.Text)
        BoosterClasse1.PressioneInUscita = LeggiInUsoArrotondato("Pressione", TextBox2.Text)
        BoosterClasse1.PortataRichiesta = LeggiInUsoArrotondato("Portata", TextBox3.Text)
        BoosterClasse1.CodiceBooster = ComboBox1.Text
        BoosterClasse1.PressioneInUscitaIniziale = LeggiInUsoArrotondato("Pressione", TextBox4.Text)
        BoosterClasse1.PressioneInUscitaFinale = LeggiInUsoArrotondato("Pressione", TextBox5.Text)
        BoosterClasse1.VolumeDaRiempire = LeggiInUsoArrotondato("Volume", TextBox6.Text)
    End Sub

    ''' <summary>Shows the values of BoosterClasse1, as after opening a file.</summary>
    Private Sub MostraDati()
        TextBox1.Text = MostraInUso("Pressione", BoosterClasse1.PressioneInIngresso)
        TextBox2.Text = MostraInUso("Pressione", BoosterClasse1.PressioneInUscita)
        TextBox3.Text = MostraInUso("Portata", BoosterClasse1.PortataRichiesta)
        ComboBox1.SelectedIndex = Array.IndexOf(Codici, BoosterClasse1.CodiceBooster)
        TextBox4.Text = MostraInUso("Pressione", BoosterClasse1.PressioneInUscitaIniziale)
        TextBox5.Text = MostraInUso("Pressione", BoosterClasse1.PressioneInUscitaFinale)
        TextBox6.Text = MostraInUso("Volume", BoosterClasse1.VolumeDaRiempire)
        DataGridView1.Rows.Clear()
        Label8.Text = DaiLingua(Testo0214, "Booster selezionato") & ": " & BoosterClasse1.CodiceBoosterScelto
        Label16.Text = DaiLingua(Testo0205, "Tempo di riempimento") & ": " & MostraInUso("Tempo", BoosterClasse1.TempoDiRiempimento) & " " & DaiUnitaInUso("Tempo")
    End Sub

    ''' <summary>
    ''' The choice (TipoDiCalcolo 2): lists in DataGridView1 the boosters that pass
    ''' VerificaPortataTabellare and VerificaPortata. Returns the message for the user: the
    ''' DaiErroreBooster error, Testo0180 when no booster passes, "" when some does.
    ''' </summary>
    Public Function ScegliBooster() As String
        Dim Descrizioni() As String = {DaiLingua(Testo0175, "D40 senza regolatore"), Testo0176, Testo0177, Testo0178}
        Dim Portate() As Single
        Dim Passano() As Boolean
        Dim Ctr As Integer

        BoosterClasse1.TipoDiCalcolo = 2
        LeggiDati()
        DataGridView1.Rows.Clear()
        Select Case DaiErroreBooster()
            Case 2
                Return DaiLingua(Testo0181, "Pressione di ingresso troppo bassa")
            Case 3
                Return DaiLingua(Testo0182, "Pressione di ingresso maggiore del limite ammesso")
            Case 4
                Return DaiLingua(Testo0183, "Pressione di uscita minore di quella di ingresso")
            Case 5
                Return DaiLingua(Testo0184, "I booster possono al massimo raddoppiare la pressione")
        End Select
        CalcolaPortata()
        BoosterClasse1.Booster9002100 = VerificaPortataTabellare("9002100") And VerificaPortata("9002100")
        BoosterClasse1.Booster9002200 = VerificaPortataTabellare("9002200") And VerificaPortata("9002200")
        BoosterClasse1.Booster9002300 = VerificaPortataTabellare("9002300") And VerificaPortata("9002300")
        BoosterClasse1.Booster9002600 = VerificaPortataTabellare("9002600") And VerificaPortata("9002600")
        Passano = {BoosterClasse1.Booster9002100, BoosterClasse1.Booster9002200, BoosterClasse1.Booster9002300, BoosterClasse1.Booster9002600}
        Portate = {BoosterClasse1.Portata9002100, BoosterClasse1.Portata9002200, BoosterClasse1.Portata9002300, BoosterClasse1.Portata9002600}
        For Ctr = 0 To 3
            If Passano(Ctr) Then DataGridView1.Rows.Add(Codici(Ctr), Descrizioni(Ctr), MostraInUso("Portata", Portate(Ctr)))
        Next
        If DataGridView1.Rows.Count = 0 Then Return DaiLingua(Testo0180, "Non si trovano booster che soddisfano alle richieste.")
        Return ""
    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim Messaggio As String = ScegliBooster()
        If Messaggio <> "" Then MsgBox(Messaggio)
    End Sub

    ''' <summary>The filling time (TipoDiCalcolo 1) of the booster in ComboBox1.</summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        BoosterClasse1.TipoDiCalcolo = 1
        LeggiDati()
        BoosterClasse1.TempoDiRiempimento = DaiTempo(BoosterClasse1.CodiceBooster)
        Label16.Text = DaiLingua(Testo0205, "Tempo di riempimento") & ": " & MostraInUso("Tempo", BoosterClasse1.TempoDiRiempimento) & " " & DaiUnitaInUso("Tempo")
    End Sub

    ''' <summary>Keeps the booster of the selected row, and offers it for the filling time.</summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If DataGridView1.CurrentRow Is Nothing Then Exit Sub
        BoosterClasse1.CodiceBoosterScelto = DataGridView1.CurrentRow.Cells(0).Value
        ComboBox1.SelectedIndex = Array.IndexOf(Codici, BoosterClasse1.CodiceBoosterScelto)
        Label8.Text = DaiLingua(Testo0214, "Booster selezionato") & ": " & BoosterClasse1.CodiceBoosterScelto
    End Sub

    ''' <summary>Saves the typed values and the last results in a booster file.</summary>
    Public Sub Salva(ByVal Path As String)
        LeggiDati()
        ScriviProgettoBooster(Path)
    End Sub

    ''' <summary>Opens a booster file and shows its values.</summary>
    Public Sub Apri(ByVal Path As String)
        LeggiProgettoBooster(Path)
        MostraDati()
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then Apri(OpenFileDialog1.FileName)
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then Salva(SaveFileDialog1.FileName)
    End Sub

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        HelpMain.Nomefilepdf = "booster.pdf"
        Dim hp As New HelpMain
        hp.ShowDialog()
    End Sub

    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        Me.Close()
    End Sub

End Class
