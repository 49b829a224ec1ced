' Resets, shows, loads and saves the cylinder-sizing inputs kept in the shared CylinderSizer
' object, using the menu items of this form. The reset first writes starting values into
' CylinderSizer and only then copies them into the labels, text boxes, combos and radio buttons,
' so the controls follow the CylinderSizer state rather than holding their own. Opening a file
' goes the same way: GestFile.LeggiProgetto fills CylinderSizer, and Form1_Load then refreshes the
' controls. Saving passes the chosen path to GestFile.ScriviProgetto, and another menu item closes
' the form.
Partial Public Class DefinizioneDati
    Inherits System.Windows.Forms.Form

    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' ComboBox1 lists CylinderSizer.DiametriNormalizzati and is visible only when a bore is fixed,
    ''' while PrelevaAttriti fills ComboBox2 with friction entries.
    ''' </summary>
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Every CylinderSizer input is zeroed except three values: the friction coefficient starts at
    ''' 0.1, the maximum speed comes from LeggiMassimaVelocitaDiDefault, and
    ''' CalcoloAlesaggioCilindro is set to 1. VietaScaricoRapido is also set to 2.
    ''' </summary>
    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        VietaScaricoRapido = 2
        CylinderSizer.ForzaEsterna = 0
        CylinderSizer.Massa = 0
        CylinderSizer.Corsadilavoro = 0
        CylinderSizer.AngoloALfa = 0
        CylinderSizer.Coefficientediattrito = 0.1
        CylinderSizer.IndiceCoefficienteDiAttrito = 0
        CylinderSizer.Pressionedialimentazione = 0
        CylinderSizer.Lunghezzatubicollegamento = 0
        CylinderSizer.Numeroraccordicurvi = 0
        CylinderSizer.VelocitaMassimaAmmessa = CylinderSizer.LeggiMassimaVelocitaDiDefault()
        CylinderSizer.Tempoperunacorsa = 0
        CylinderSizer.PresenzaScaricoConvogliato = False
        CylinderSizer.ValvolaScaricoRapido = False
        CylinderSizer.CalcoloAlesaggioCilindro = 1
        CylinderSizer.AlesaggioCilindro = 0

        Dim i As Integer
        ' Count is read once and used both to fill ComboBox1 and to search it later, so each combo
        ' index matches its index in DiametriNormalizzati.
        Dim lunghezza As Integer = (CylinderSizer.DiametriNormalizzati).Count

        ' Each caption comes from DaiLingua, which is given a text key and an Italian string as
        ' the second argument.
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
        RadioButton2.Text = DaiLingua(Testo0006, "Pressione di scarico convogliato")
        RadioButton3.Text = DaiLingua(Testo0007, "Valvola di scarico rapida")
        RadioButton4.Text = DaiLingua(Testo0008, "Nulla")
        RadioButton1.Text = DaiLingua(Testo0009, "Calcola Easy Sizer")
        RadioButton5.Text = DaiLingua(Testo0010, "Definito")

        ' The output labels, their buttons and the three grids are hidden by the reset and stay
        ' hidden until other code shows them.
        Label19.Visible = False
        Label20.Visible = False
        Label21.Visible = False
        Button2.Visible = False
        Button4.Visible = False
        Button6.Visible = False
        Button3.Visible = False
        Button5.Visible = False
        Button7.Visible = False
        DataGridView1.Visible = False
        DataGridView2.Visible = False
        DataGridView3.Visible = False

        'carica la combo dei diametri
        ComboBox1.Items.Clear()
        For i = 0 To lunghezza - 1
            ComboBox1.Items.Add(CylinderSizer.DiametriNormalizzati(i))
        Next i
        ' An empty first cell of UnitaInUso is treated as "no units chosen", so the standard units
        ' are assigned before the unit labels below read them.
        If UnitaInUso(1, 1) = "" Then
            AssegnaUnitaStandard()
        End If
        Label11.Text = DaiUnitaInUso("Forza")
        Label12.Text = DaiUnitaInUso("Corsa")
        Label13.Text = DaiUnitaInUso("Pressione")
        Label14.Text = DaiUnitaInUso("Lunghezza")
        Label15.Text = DaiUnitaInUso("Massa")
        Label16.Text = DaiUnitaInUso("Angolo")
        Label17.Text = DaiUnitaInUso("Velocità")
        Label18.Text = DaiUnitaInUso("Tempo")
        TextBox1.Text = CylinderSizer.ForzaEsterna
        TextBox2.Text = CylinderSizer.Corsadilavoro
        TextBox3.Text = CylinderSizer.Pressionedialimentazione
        TextBox4.Text = CylinderSizer.Lunghezzatubicollegamento
        TextBox5.Text = CylinderSizer.Massa
        TextBox6.Text = CylinderSizer.AngoloALfa
        TextBox8.Text = CylinderSizer.Numeroraccordicurvi
        TextBox9.Text = CylinderSizer.VelocitaMassimaAmmessa
        TextBox10.Text = CylinderSizer.Tempoperunacorsa

        Dim Conta As Integer
        Dim indice As Long
        Dim Num As Integer

        ' A nonzero coefficient is shown directly in TextBox7. Because the reset sets 0.1, this
        ' branch runs here and no friction entry is preselected.
        If CylinderSizer.Coefficientediattrito <> 0 Then
            TextBox7.Text = CylinderSizer.Coefficientediattrito
            ComboBox2.Items.Clear()
            PrelevaAttriti(ComboBox2)

        Else
            ComboBox2.Items.Clear()
            PrelevaAttriti(ComboBox2)

            ' The scan starts at the second item (index 1). Each non-blank item is split at its
            ' first space and the leading number is compared with IndiceCoefficienteDiAttrito. For
            ' example, "3 steel" gives Num 2 and indice 3, and the matching item becomes the
            ' selection.
            For Conta = 2 To ComboBox2.Items.Count
                If Trim(ComboBox2.Items.Item(Conta - 1)) <> "" Then

                    Num = InStr(ComboBox2.Items.Item(Conta - 1), " ")
                    indice = Val(Mid(ComboBox2.Items.Item(Conta - 1), 1, Num - 1))
                    If indice = CylinderSizer.IndiceCoefficienteDiAttrito Then ComboBox2.SelectedIndex = Conta - 1
                End If
            Next
        End If

        ' The radio buttons start on "none", and then each stored flag can switch the choice to
        ' conveyed exhaust or quick-exhaust valve. After the reset both flags are False, so "none"
        ' stays checked.
        RadioButton2.Checked = False
        RadioButton3.Checked = False
        RadioButton4.Checked = True
        TextBox7.Text = CylinderSizer.Coefficientediattrito


        If CylinderSizer.PresenzaScaricoConvogliato = "True" Then RadioButton2.Checked = True
        If CylinderSizer.ValvolaScaricoRapido = "True" Then RadioButton3.Checked = True

        ' A nonzero bore counts as user-defined: the "defined" option and the diameter list are
        ' shown, the equal diameter is looked up, and CalcoloAlesaggioCilindro becomes 0.
        ' Otherwise the bore is left to be calculated and the flag becomes 1. After the reset the
        ' bore is 0, so the else path runs.
        If CylinderSizer.AlesaggioCilindro <> 0 Then
            RadioButton5.Checked = True
            ComboBox1.Visible = True
            For i = 0 To lunghezza - 1
                If ComboBox1.Items.Item(i).Value = CylinderSizer.AlesaggioCilindro Then
                    ComboBox1.SelectedItem = i
                    ComboBox1.Text = ComboBox1.Items.Item(i)
                    Exit For
                End If
            Next
            CylinderSizer.CalcoloAlesaggioCilindro = 0
        Else
            RadioButton1.Checked = True
            ComboBox1.Visible = False
            CylinderSizer.CalcoloAlesaggioCilindro = 1
        End If
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Me.Close()
    End Sub

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        Dim Dialogo As New OpenFileDialog
        ' If the dialog is cancelled, nothing is read and the form keeps its current values.
        If Dialogo.ShowDialog() = DialogResult.OK Then ApriApplicazione(Dialogo.FileName)
    End Sub

    ''' <summary>
    ''' Loads an application file into CylinderSizer, then shows its values as Form1_Load does.
    ''' </summary>
    Friend Sub ApriApplicazione(ByVal NomeFile As String)
        ' The file is read before the refresh so that the controls are refilled from the newly
        ' loaded CylinderSizer values.
        GestFile.LeggiProgetto(NomeFile)
        Form1_Load(Me, EventArgs.Empty)
    End Sub

    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        Dim Dialogo As New SaveFileDialog
        ' If the dialog is cancelled, nothing is written. Only the chosen file name is handed to
        ' GestFile.ScriviProgetto.
        If Dialogo.ShowDialog() = DialogResult.OK Then GestFile.ScriviProgetto(Dialogo.FileName)
    End Sub
End Class
