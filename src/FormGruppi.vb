''' <summary>
''' Air-treatment group sizing: takes the line and downstream pressures, the flow, the tube length
''' and fittings and the components in flow order into gruppiClasse1, runs the routine that fits
''' the composition, and lists each group, family and tube that delivers it. Values are shown and
''' read in the units in use; gruppiClasse1 keeps them in the standard units.
''' </summary>
Public Class FormGruppi

    Private Sub FormGruppi_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = DaiLingua(Testo0135, "Gruppo trattamento aria")
        MenuItem1.Text = DaiLingua(Testo0111, "Uscita")
        MenuItem2.Text = DaiLingua(Testo0143, "Applicazioni")
        MenuItem3.Text = DaiLingua(Testo0035, "Apri applicazione")
        MenuItem4.Text = DaiLingua(Testo0038, "Salva applicazione")

        Label1.Text = DaiLingua(Testo0116, "Pressione di linea Pa")
        Label2.Text = DaiLingua(Testo0117, "Pressione a valle Pv")
        Label3.Text = DaiLingua(Testo0118, "Portata erogata Q")
        Label4.Text = DaiLingua(Testo0011, "Lungh. tubi di collegamento L")
        Label5.Text = DaiLingua(Testo0015, "Numero raccordi curvi")

        GroupBox1.Text = DaiLingua(Testo0119, "Elenco componenti gruppo trattamento aria")
        Button1.Text = DaiLingua(Testo0120, "Filtro")
        Button2.Text = DaiLingua(Testo0121, "Filtro regolatore")
        Button3.Text = DaiLingua(Testo0122, "Regolatore")
        Button4.Text = DaiLingua(Testo0123, "Lubrificatore")
        Button5.Text = DaiLingua(Testo0124, "Depuratore")
        Button6.Text = DaiLingua(Testo0125, "Val.Sezionatrice")
        Button7.Text = DaiLingua(Testo0126, "Avv.Progressivo")
        Button8.Text = DaiLingua(Testo0144, "Presa d'aria")
        Button9.Text = DaiLingua(Testo0145, "Filtro carboni attivi")
        Button10.Text = DaiLingua(Testo0146, "Pressostato")
        Button11.Text = DaiLingua(Testo0127, "Cancella Ultimo")
        Button12.Text = DaiLingua(Testo0102, "Esegui calcolo/verifica")
        Button13.Text = DaiLingua(Testo0150, "Seleziona gruppo")

        If UnitaInUso(1, 1) = "" Then AssegnaUnitaStandard()
        Label6.Text = DaiUnitaInUso("Pressione")
        Label7.Text = DaiUnitaInUso("Pressione")
        Label8.Text = DaiUnitaInUso("Portata")
        Label9.Text = DaiUnitaInUso("Lunghezza")

        MostraDati()
    End Sub

    ''' <summary>
    ''' Writes the gruppiClasse1 inputs into the text boxes, in the units in use, and lists the
    ''' composition.
    ''' </summary>
    Private Sub MostraDati()
        TextBox1.Text = MostraInUso("Pressione", PressioneDiLinea)
        TextBox2.Text = MostraInUso("Pressione", PressioneAValle)
        TextBox3.Text = MostraInUso("Portata", PortataErogataGruppi)
        TextBox4.Text = MostraInUso("Lunghezza", LunghezzaTubiGruppi)
        TextBox5.Text = NumeroRaccordiGruppi
        MostraComposizione()
    End Sub

    Private Sub LeggiDati()
        PressioneDiLinea = LeggiInUso("Pressione", TextBox1.Text)
        PressioneAValle = LeggiInUso("Pressione", TextBox2.Text)
        PortataErogataGruppi = LeggiInUso("Portata", TextBox3.Text)
        LunghezzaTubiGruppi = LeggiInUso("Lunghezza", TextBox4.Text)
        NumeroRaccordiGruppi = Int(Val(TextBox5.Text))
    End Sub

    ''' <summary>Lists the filled slots in flow order.</summary>
    Private Sub MostraComposizione()
        ListBox1.Items.Clear()
        For i As Integer = 1 To 10
            If ComposizioneGruppo(i) <> "" Then ListBox1.Items.Add(i & "  " & ComposizioneGruppo(i))
        Next
    End Sub

    ''' <summary>
    ''' One handler for the ten component buttons: each Tag holds the component's Italian name,
    ''' which CercaSiglaComponente turns into its code.
    ''' </summary>
    Private Sub BottoneComponente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click, Button2.Click, _
        Button3.Click, Button4.Click, Button5.Click, Button6.Click, Button7.Click, Button8.Click, Button9.Click, Button10.Click
        Dim Sigla As String = CercaSiglaComponente(sender.Tag)

        If ComposizioneGruppo(10) <> "" Then
            MsgBox(DaiLingua(Testo0128, "Superato numero massimo di gruppi"))
            Exit Sub
        End If
        If Array.IndexOf(ComponentiRegolatori, Sigla) >= 0 And CercaIndiceRegolatore() <> 0 Then
            MsgBox(DaiLingua(Testo0129, "Non si può inserire più di un regolatore"))
            Exit Sub
        End If
        AggiungiComponente(Sigla)
        CambiaComposizione()
    End Sub

    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        For i As Integer = 10 To 1 Step -1
            If ComposizioneGruppo(i) <> "" Then
                ComposizioneGruppo(i) = ""
                Exit For
            End If
        Next
        CambiaComposizione()
    End Sub

    ''' <summary>
    ''' The results belong to the composition they were found for, so a change clears them.
    ''' </summary>
    Private Sub CambiaComposizione()
        NumeroRisultati = 0
        MostraComposizione()
        Label10.Visible = False
        DataGridView1.Visible = False
    End Sub

    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        LeggiDati()
        Calcola()
    End Sub

    ''' <summary>
    ''' No component: the tube alone; no FR or REG: the losses of the whole unit; else the unit is
    ''' split at the regulator. The results go to gruppiClasse1's result fields.
    ''' </summary>
    Private Sub Calcola()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        If ComposizioneGruppo(1) = "" Then
            CalcolaRisultatiSoloTubo(NumeroRisultati, GruppiRisultanti, FamiglieRisultanti, TubiRisultanti)
        ElseIf CercaIndiceRegolatore() = 0 Then
            CalcolaRisultatiSenzaRegolatore(NumeroRisultati, GruppiRisultanti, FamiglieRisultanti, TubiRisultanti)
        Else
            CalcolaRisultatiConRegolatore(NumeroRisultati, GruppiRisultanti, FamiglieRisultanti, TubiRisultanti)
        End If
        MostraRisultati()
    End Sub

    ''' <summary>
    ''' One row a result, headed "Alternativa n": its group, family and tube; with no result the
    ''' list says "Nessuna". The grid keeps its three columns, which SelezionaGruppo writes back
    ''' into.
    ''' </summary>
    Private Sub MostraRisultati()
        Label10.Text = DaiLingua(Testo0130, "Impiegare uno dei seguenti gruppi con relativo tubo, nella taglia indicata o in una taglia più grande")
        Column1.HeaderText = DaiLingua(Testo0147, "Gruppo")
        Column2.HeaderText = DaiLingua(Testo0154, "Taglia")
        Column3.HeaderText = DaiLingua(Testo0149, "Diametro interno tubo")
        DataGridView1.RowCount = 1
        If NumeroRisultati = 0 Then DataGridView1.Rows.Add(DaiLingua(Testo0220, "Nessuna"), "", "")
        For i As Integer = 1 To NumeroRisultati
            DataGridView1.Rows.Add(GruppiRisultanti(i), FamiglieRisultanti(i), DaiLingua(Testo0133, "tubo diametro interno ") & _
                                   MostraInUso("Diametro", TubiRisultanti(i)) & " " & DaiUnitaInUso("Diametro"))
            DataGridView1.Rows(i - 1).HeaderCell.Value = DaiLingua(Testo0134, "Alternativa") & " " & i
        Next
        Label10.Visible = True
        DataGridView1.Visible = True
    End Sub

    ''' <summary>
    ''' Fills SelezionaGruppo's grid: row 0 the captions, then one row a result with its group,
    ''' family, tube and the code of each slot; SelezionaGruppo writes the choice back into this
    ''' form's grid.
    ''' </summary>
    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        Dim Slot As Integer = 0
        If NumeroRisultati = 0 Then Exit Sub
        For i As Integer = 1 To 10
            If ComposizioneGruppo(i) <> "" Then Slot = i
        Next
        Dim Riga(2 + Slot) As String
        Riga(0) = DaiLingua(Testo0147, "Gruppo")
        Riga(1) = DaiLingua(Testo0148, "Famiglia")
        Riga(2) = DaiLingua(Testo0149, "Diametro interno tubo")
        For i As Integer = 1 To Slot
            Riga(2 + i) = DaiLingua(Testo0224, "Seleziona") & " " & ComposizioneGruppo(i)
        Next
        ' A new selection starts with no picks of an earlier one.
        GruppiClasse2.GruppoScelto = "" : GruppiClasse2.FamigliaScelta = ""
        Comp1Scelto = "" : Comp2Scelto = "" : Comp3Scelto = "" : Comp4Scelto = "" : Comp5Scelto = "" : Comp6Scelto = "" : Comp7Scelto = "" : Comp8Scelto = "" : Comp9Scelto = "" : Comp10Scelto = ""
        DescComp1Scelto = "" : DescComp2Scelto = "" : DescComp3Scelto = "" : DescComp4Scelto = "" : DescComp5Scelto = "" : DescComp6Scelto = "" : DescComp7Scelto = "" : DescComp8Scelto = "" : DescComp9Scelto = "" : DescComp10Scelto = ""
        CodiceCompSelezionato1 = "" : CodiceCompSelezionato2 = "" : CodiceCompSelezionato3 = "" : CodiceCompSelezionato4 = "" : CodiceCompSelezionato5 = "" : CodiceCompSelezionato6 = "" : CodiceCompSelezionato7 = "" : CodiceCompSelezionato8 = "" : CodiceCompSelezionato9 = "" : CodiceCompSelezionato10 = ""
        DescrizioneCompSelezionato1 = "" : DescrizioneCompSelezionato2 = "" : DescrizioneCompSelezionato3 = "" : DescrizioneCompSelezionato4 = "" : DescrizioneCompSelezionato5 = "" : DescrizioneCompSelezionato6 = "" : DescrizioneCompSelezionato7 = "" : DescrizioneCompSelezionato8 = "" : DescrizioneCompSelezionato9 = "" : DescrizioneCompSelezionato10 = ""
        SelezionaGruppo.DataGridView1.RowCount = 1
        SelezionaGruppo.DataGridView1.ColumnCount = 3 + Slot
        SelezionaGruppo.DataGridView1.Rows.Add(Riga)
        For r As Integer = 1 To NumeroRisultati
            Riga = New String(2 + Slot) {}
            Riga(0) = GruppiRisultanti(r)
            Riga(1) = FamiglieRisultanti(r)
            Riga(2) = CStr(TubiRisultanti(r))
            For i As Integer = 1 To Slot
                Riga(2 + i) = ComposizioneGruppo(i)
            Next
            SelezionaGruppo.DataGridView1.Rows.Add(Riga)
        Next
        SelezionaGruppo.FormCheMiHaAperto = DataGridView1
        SelezionaGruppo.Show()
    End Sub

    ''' <summary>Writes the inputs on the form and the composition to a group file.</summary>
    Public Sub SalvaGruppo(ByVal Percorso As String)
        LeggiDati()
        ScriviProgettoGruppo(Percorso)
    End Sub

    ''' <summary>
    ''' Reads a group file into gruppiClasse1, the slots cleared first so a shorter composition
    ''' leaves none of the old one, then shows it and recalculates.
    ''' </summary>
    Public Sub ApriGruppo(ByVal Percorso As String)
        For i As Integer = 1 To 10
            ComposizioneGruppo(i) = ""
        Next
        LeggiProgettoGruppo(Percorso)
        MostraDati()
        Calcola()
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then ApriGruppo(OpenFileDialog1.FileName)
    End Sub

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then SalvaGruppo(SaveFileDialog1.FileName)
    End Sub

    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        HelpMain.Nomefilepdf = "gruppi.pdf"
        Dim hp As New HelpMain
        hp.ShowDialog()
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Me.Close()
    End Sub

End Class
