' Shows and checks the input data for an application calculation. On load the form takes shared
' values such as force, stroke, pressure, mass, angle, speed and time, converts each from its
' standard unit to the unit in use, and writes it with that unit's decimals into a text box. It
' also restores the friction code, the exhaust option and the bore choice. The radio-button
' handlers and GroupBox1_Enter write the user's choices back into the same shared flags.
' VerificaDati then checks the shared values and counts how many fail, and UniformaInput turns
' typed text into a rounded number.
Imports System.Math
Imports System.Diagnostics.Process

Partial Public Class DefinizioneDati

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so that handlers can attach to these controls' events through Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Button8 As System.Windows.Forms.Button

    ''' <summary>
    ''' Only ValoreInOutput is written; ValoreinInput and Misura are read and never modified despite
    ''' being ByRef.
    ''' </summary>
    Protected Sub UniformaInput(ByRef ValoreinInput As String, ByRef Misura As String, ByRef ValoreInOutput As Single)

        Dim DecimaliDaMostrare As Integer
        Dim StringaEstratta As String
        Dim NumeroaSingle As Single

        StringaEstratta = ValoreinInput
        ' Empty text counts as zero and goes through the full conversion, so the output becomes 0.
        If StringaEstratta = "" Then StringaEstratta = "0"
        If StringaEstratta = "-" Then StringaEstratta = "-0"
        ' Text that is just "-" or "-0" leaves the sub here, and ValoreInOutput keeps whatever
        ' value it had before the call.
        If StringaEstratta = "-0" Then Exit Sub

        ' Both "." and "," become the current decimal separator, so "12.5" and "12,5" give the
        ' same number; a digit-grouping mark typed by the user is treated as a decimal point too.
        StringaEstratta = Replace(StringaEstratta, ".", SeparatoreDecimale)
        StringaEstratta = Replace(StringaEstratta, ",", SeparatoreDecimale)

        DecimaliDaMostrare = DaiDecimaliUnita(Misura)
        ' The implicit String-to-Single conversion throws an InvalidCastException when the text is
        ' not a number, and the sub does not catch it.
        NumeroaSingle = StringaEstratta ' vedo se il dato e` un numero
        ' The round trip through FormatNumber rounds to the unit's decimals. For example,
        ' "3,14159" with two decimals for the unit becomes the text "3,14" and then the value
        ' 3.14.
        StringaEstratta = FormatNumber(NumeroaSingle, DecimaliDaMostrare, TriState.True, TriState.False, TriState.True)
        ValoreInOutput = StringaEstratta


    End Sub

    ''' <summary>
    ''' Every check runs even after an earlier one fails, so the user sees one message for each bad
    ''' value. The result is the number of failures, from 0 to 8, and 0 means all passed.
    ''' </summary>
    Protected Function VerificaDati() As Long

        ' attua le verifiche dei dati inseriti
        Dim Gravi As Long
        Dim ErrorePerFunzionePrecedente As Long

        Gravi = 0
        ErrorePerFunzionePrecedente = 0


        If Not VerificaDatoInInput("Forza", ForzaEsterna) Then
            MsgBox(DaiLingua(Testo0040, "Valore della forza esterno ai limiti"))
            Gravi = Gravi + 1
        End If

        If Not VerificaDatoInInput("Corsa", Corsadilavoro) Then
            MsgBox(DaiLingua(Testo0041, "Valore della corsa esterno ai limiti"))
            Gravi = Gravi + 1
        End If


        If Not VerificaDatoInInput("Pressione", Pressionedialimentazione) Then
            MsgBox(DaiLingua(Testo0042, "Valore della pressione esterno ai limiti"))
            Gravi = Gravi + 1
        End If


        If Not VerificaDatoInInput("Lunghezza", Lunghezzatubicollegamento) Then
            MsgBox(DaiLingua(Testo0043, "Valore della lunghezza tubi esterno ai limiti"))
            Gravi = Gravi + 1
        End If

        If Not VerificaDatoInInput("Massa", Massa) Then
            MsgBox(DaiLingua(Testo0044, "Valore della massa esterno ai limiti"))
            Gravi = Gravi + 1
        End If

        If Not VerificaDatoInInput("Angolo", AngoloALfa) Then
            MsgBox(DaiLingua(Testo0045, "Valore angolo esterno ai limiti"))
            Gravi = Gravi + 1
        End If

        If Not VerificaDatoInInput("Velocità", VelocitaMassimaAmmessa) Then
            MsgBox(DaiLingua(Testo0046, "Valore velocità esterno ai limiti"))
            Gravi = Gravi + 1
        End If

        If Not VerificaDatoInInput("Tempo", Tempoperunacorsa) Then
            MsgBox(DaiLingua(Testo0047, "Valore tempo esterno ai limiti"))
            Gravi = Gravi + 1
        End If

        ' The count is copied unchanged; nothing else adds to it.
        ErrorePerFunzionePrecedente = Gravi
        Return ErrorePerFunzionePrecedente

    End Function

    ''' <summary>
    ''' Runs each time the form is loaded. It rebuilds the controls from the shared values, and the
    ''' shared values are only changed in the friction and bore sections at the end.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim NumeroDiametri As Integer
        Dim VarDouble As Single
        Dim ValoreTemp As Long
        Dim Tempo As String
        Dim NumeroDati As Integer
        Dim CiSono As Integer
        Dim IndTemp As Integer
        Dim PosizioneSeparatore As Integer
        Dim DecimaliDaMostrare As Integer


        ' disegno le label

        FormPrincipale.Hide()
        Me.Text = DaiLingua(Testo0112, "Calcolo applicazione")
        MenuItem1.Text = DaiLingua(Testo0111, "Uscita")
        MenuItem2.Text = DaiLingua(Testo0001, "Applicazioni")
        MenuItem3.Text = DaiLingua(Testo0002, "Nuova applicazione")
        MenuItem4.Text = DaiLingua(Testo0035, "Apri applicazione")
        MenuItem5.Text = DaiLingua(Testo0038, "Salva applicazione")
        MenuItem6.Text = DaiLingua(Testo0095, "Stampa applicazione")

        Button2.Text = DaiLingua(Testo0076, "Seleziona valvola")
        Button4.Text = DaiLingua(Testo0076, "Seleziona valvola")
        Button6.Text = DaiLingua(Testo0076, "Seleziona valvola")

        Button3.Text = DaiLingua(Testo0085, "Seleziona cilindro")
        Button5.Text = DaiLingua(Testo0085, "Seleziona cilindro")
        Button7.Text = DaiLingua(Testo0085, "Seleziona cilindro")

        Button2.Visible = False
        Button4.Visible = False
        Button6.Visible = False

        Button3.Visible = False
        Button5.Visible = False
        Button7.Visible = False


        ' The constant 2 is assigned as it stands; it is not read anywhere in this form.
        VietaScaricoRapido = 2

        Label19.Visible = False
        Label20.Visible = False
        Label21.Visible = False

        ' The three grids start with a single row of fixed height and are hidden, like the
        ' selection buttons and labels 19 to 21.
        DataGridView1.RowCount = 1
        DataGridView2.RowCount = 1
        DataGridView3.RowCount = 1


        DataGridView1.Height = 24
        DataGridView2.Height = 24
        DataGridView3.Height = 24
        DataGridView1.Visible = False
        DataGridView2.Visible = False
        DataGridView3.Visible = False

        Me.Refresh()

        ' The bore list and the later search loop both use this count, so ComboBox1 item indices
        ' match DiametriNormalizzati indices.
        NumeroDiametri = Enumerable.Count(DiametriNormalizzati)


        ' leggo le massime velocita` a seconda della temperatura
        If VelocitaMassimaAmmessa = 0 Then VelocitaMassimaAmmessa = LeggiMassimaVelocitaDiDefault()


        Label1.Text = DaiLingua(Testo0003, "Forza Esterna")
        Label2.Text = DaiLingua(Testo0004, "Corsa di lavoro (C)")
        Label3.Text = DaiLingua(Testo0005, "Pressione alimentazione (pa)")
        Label4.Text = DaiLingua(Testo0011, "Lungh.tubi di collegamento")
        Label5.Text = DaiLingua(Testo0012, "Massa (M)")
        Label6.Text = DaiLingua(Testo0013, "Angolo (alfa)")
        Label7.Text = DaiLingua(Testo0014, "Coefficiente di attrito")
        Label8.Text = DaiLingua(Testo0015, "Numero raccordi curvi")
        Label9.Text = DaiLingua(Testo0016, "Velocità massima")
        Label10.Text = DaiLingua(Testo0017, "Tempo della corsa")

        GroupBox2.Text = DaiLingua(Testo0023, "Alesaggio cilindro")

        RadioButton2.Text = DaiLingua(Testo0006, "Pressione di scarico convogliato")
        RadioButton3.Text = DaiLingua(Testo0007, "Valvola di scarico rapida")
        RadioButton4.Text = DaiLingua(Testo0008, "Nulla")


        RadioButton1.Text = DaiLingua(Testo0009, "Calcola Easy Sizer")
        RadioButton5.Text = DaiLingua(Testo0010, "Definito")

        Button8.Text = DaiLingua(Testo0102, "Esegui calcolo/verifica")


        ' trovo i diametri dei cilindri standard

        ComboBox1.Items.Clear()

        For IndTemp = 0 To NumeroDiametri - 1
            ComboBox1.Items.Add(DiametriNormalizzati(IndTemp))
        Next

        ' Standard units are assigned only when the first unit slot is empty, so units the user
        ' has already chosen are kept.
        If UnitaInUso(1, 1) = "" Then AssegnaUnitaStandard()

        ' ora compilo i titoli

        Label11.Text = DaiUnitaInUso("Forza")
        Label12.Text = DaiUnitaInUso("Corsa")
        Label13.Text = DaiUnitaInUso("Pressione")
        Label14.Text = DaiUnitaInUso("Lunghezza")
        Label15.Text = DaiUnitaInUso("Massa")
        Label16.Text = DaiUnitaInUso("Angolo")
        Label17.Text = DaiUnitaInUso("Velocità")
        Label18.Text = DaiUnitaInUso("Tempo")

        ' converto i valori da visualizzare

        'Forza
        ConvertiUnitaDiMIsura("Forza", DaiUnitaStandard("Forza"), DaiUnitaInUso("Forza"), ForzaEsterna, VarDouble)

        DecimaliDaMostrare = DaiDecimaliUnita("Forza")
        Tempo = FormatNumber(VarDouble, DecimaliDaMostrare, TriState.True, TriState.False, TriState.True)
        ' The group separator is removed so that the text box holds a plain number. In a culture
        ' with "." for groups and "," for decimals, 1234.5 at two decimals formats as "1.234,50"
        ' and is shown as "1234,50". The same pattern follows for each quantity, with VarDouble
        ' reused for each conversion.
        TextBox1.Text = Replace(Tempo, SeparatoreGruppo, "")

        ' Corsa
        ConvertiUnitaDiMIsura("Corsa", DaiUnitaStandard("Corsa"), DaiUnitaInUso("Corsa"), Corsadilavoro, VarDouble)

        DecimaliDaMostrare = DaiDecimaliUnita("Corsa")
        Tempo = FormatNumber(VarDouble, DecimaliDaMostrare, TriState.True, TriState.False, TriState.True)
        TextBox2.Text = Replace(Tempo, SeparatoreGruppo, "")

        'Pressione
        ConvertiUnitaDiMIsura("Pressione", DaiUnitaStandard("Pressione"), DaiUnitaInUso("Pressione"), Pressionedialimentazione, VarDouble)

        DecimaliDaMostrare = DaiDecimaliUnita("Pressione")
        Tempo = FormatNumber(VarDouble, DecimaliDaMostrare, TriState.True, TriState.False, TriState.True)
        TextBox3.Text = Replace(Tempo, SeparatoreGruppo, "")

        ' Lunghezza

        ConvertiUnitaDiMIsura("Lunghezza", DaiUnitaStandard("Lunghezza"), DaiUnitaInUso("Lunghezza"), Lunghezzatubicollegamento, VarDouble)

        DecimaliDaMostrare = DaiDecimaliUnita("Lunghezza")
        Tempo = FormatNumber(VarDouble, DecimaliDaMostrare, TriState.True, TriState.False, TriState.True)
        TextBox4.Text = Replace(Tempo, SeparatoreGruppo, "")

        ' Massa

        ConvertiUnitaDiMIsura("Massa", DaiUnitaStandard("Massa"), DaiUnitaInUso("Massa"), Massa, VarDouble)

        DecimaliDaMostrare = DaiDecimaliUnita("Massa")
        Tempo = FormatNumber(VarDouble, DecimaliDaMostrare, TriState.True, TriState.False, TriState.True)
        TextBox5.Text = Replace(Tempo, SeparatoreGruppo, "")

        ' Angolo

        ConvertiUnitaDiMIsura("Angolo", DaiUnitaStandard("Angolo"), DaiUnitaInUso("Angolo"), AngoloALfa, VarDouble)

        DecimaliDaMostrare = DaiDecimaliUnita("Angolo")
        Tempo = FormatNumber(VarDouble, DecimaliDaMostrare, TriState.True, TriState.False, TriState.True)
        TextBox6.Text = Replace(Tempo, SeparatoreGruppo, "")

        ' visto che non ha unita` di misura copio solo il testo
        TextBox8.Text = Numeroraccordicurvi

        ' Velocita

        ConvertiUnitaDiMIsura("Velocità", DaiUnitaStandard("Velocità"), DaiUnitaInUso("Velocità"), VelocitaMassimaAmmessa, VarDouble)

        DecimaliDaMostrare = DaiDecimaliUnita("Velocità")
        Tempo = FormatNumber(VarDouble, DecimaliDaMostrare, TriState.True, TriState.False, TriState.True)
        TextBox9.Text = Replace(Tempo, SeparatoreGruppo, "")

        ' Tempo

        ConvertiUnitaDiMIsura("Tempo", DaiUnitaStandard("Tempo"), DaiUnitaInUso("Tempo"), Tempoperunacorsa, VarDouble)

        DecimaliDaMostrare = DaiDecimaliUnita("Tempo")
        Tempo = FormatNumber(VarDouble, DecimaliDaMostrare, TriState.True, TriState.False, TriState.True)
        TextBox10.Text = Replace(Tempo, SeparatoreGruppo, "")

        ' coefficiente di attrito 
        If Coefficientediattrito <> 0 Then
            TextBox7.Text = Coefficientediattrito

            ComboBox2.Items.Clear()
            ' The friction list is filled only when a value or a code is set, so with both at zero
            ' ComboBox2 stays as it was.
            PrelevaAttriti(ComboBox2)

        End If

        ' se e` settato uso il codice e non il valore
        If IndiceCoefficienteDiAttrito <> 0 Then
            ComboBox2.Items.Clear()
            PrelevaAttriti(ComboBox2)     ' prelevo il valore del codice

            ' seleziono il codice
            For CiSono = 2 To ComboBox2.Items.Count
                If Trim(ComboBox2.Items.Item(CiSono - 1)) <> "" Then
                    'decido quale codice recuperare
                    PosizioneSeparatore = InStr(ComboBox2.Items.Item(CiSono - 1), " ")
                    ValoreTemp = Val(Mid(ComboBox2.Items.Item(CiSono - 1), 1, PosizioneSeparatore - 1))
                    ' There is no Exit For, so if several items share the code, the last one stays
                    ' selected.
                    If ValoreTemp = IndiceCoefficienteDiAttrito Then ComboBox2.SelectedIndex = CiSono - 1

                End If
            Next

        End If

        ' The exhaust options default to "Nulla", and the saved flags, compared as text, override
        ' that choice. RadioButton3 is applied second, so it prevails when both flags are set.
        RadioButton2.Checked = False
        RadioButton3.Checked = False
        RadioButton4.Checked = True
        ' The coefficient is written again here whether or not it is zero, which overwrites the
        ' text box in every case.
        TextBox7.Text = Coefficientediattrito

        ' scarico convogliato selezionato dal secondo form

        If PresenzaScaricoConvogliato = "True" Then RadioButton2.Checked = True
        If ValvolaScaricoRapido = "True" Then RadioButton3.Checked = True

        ' se l'alesaggio non e` definito non lo attiva
        If CylinderSizer.AlesaggioCilindro <> 0 Then
            ' Checking this button raises the CheckedChanged handlers, which write
            ' CalcoloAlesaggioCilindro. The assignment after the search runs later and decides the
            ' final value.
            RadioButton5.Checked = True
            ComboBox1.Visible = True

            For NumeroDati = 0 To NumeroDiametri - 1
                ' The stored bore is compared with each standard diameter; if none matches, the
                ' defined mode stays on with nothing selected.
                If ComboBox1.Items.Item(NumeroDati) = CylinderSizer.AlesaggioCilindro Then
                    ComboBox1.SelectedIndex = NumeroDati
                    ComboBox1.Text = ComboBox1.Items.Item(NumeroDati)
                    Exit For
                End If
            Next

            CalcoloAlesaggioCilindro = 0

            ' Leaving here skips the code below, which switches the form to the calculated-bore
            ' mode and sets the flag to 1.
            Exit Sub
        End If
        RadioButton1.Checked = True
        ComboBox1.Visible = False
        CalcoloAlesaggioCilindro = 1


    End Sub


    ''' <summary>
    ''' This handler tests RadioButton1, not RadioButton5, so both handlers give the same result
    ''' whichever one fires. When RadioButton1 is checked they also clear the shared bore to 0.
    ''' </summary>
    Private Sub RadioButton5_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton5.CheckedChanged

        If RadioButton1.Checked Then
            ComboBox1.Visible = False
            CalcoloAlesaggioCilindro = 0
            CylinderSizer.AlesaggioCilindro = 0
        Else
            ComboBox1.Visible = True
            CalcoloAlesaggioCilindro = 1
        End If

    End Sub

    ''' <summary>
    ''' These values are the opposite of the ones Load assigns for the same button states (0 for
    ''' defined, 1 for calculated). Whichever code ran last decides the flag.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged

        If RadioButton1.Checked Then
            ComboBox1.Visible = False
            CalcoloAlesaggioCilindro = 0
            CylinderSizer.AlesaggioCilindro = 0
        Else
            ComboBox1.Visible = True
            CalcoloAlesaggioCilindro = 1
        End If


    End Sub

    Private Sub GroupBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Click

        Dim NuovoForm As HelpMain

        ' The file name is set on HelpMain before the form is created and shown modally, so the
        ' new form sees it.
        HelpMain.Nomefilepdf = "attuatori.pdf"
        NuovoForm = New HelpMain()
        NuovoForm.ShowDialog()


    End Sub

    ''' <summary>
    ''' Copies the exhaust choice as it stands when focus enters the group, and after a click on one
    ''' of its radio buttons has checked it. Both flags are cleared first, so an option that is no
    ''' longer checked does not stay set.
    ''' </summary>
    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter, RadioButton2.Click, RadioButton3.Click, RadioButton4.Click

        PresenzaScaricoConvogliato = False
        ValvolaScaricoRapido = False

        If RadioButton2.Checked Then PresenzaScaricoConvogliato = True
        If RadioButton3.Checked Then ValvolaScaricoRapido = True


    End Sub

End Class
