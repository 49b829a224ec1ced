' Collects the actuator sizing inputs for this form and routes its buttons and labels to other
' forms. Each of the ten text boxes feeds LeggiCampo, which turns the typed text into a field held
' in the standard unit of its quantity. The friction list sets both its index and the coefficient
' box, so that box then re-reads the value through the same path. The row buttons point the valve
' or cylinder selector at grid 1, 2 or 3 through shared properties set before the selector is
' shown. Every help label sets the shared PDF name before opening HelpMain as a dialog.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html

Partial Public Class DefinizioneDati
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below can attach the click and hover handlers of
    ''' these labels and group boxes.
    ''' </summary>
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox

    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        ' Each text box handler names the quantity whose units LeggiCampo converts and passes the
        ' field ByRef to receive the result; TextBox2 to TextBox10 follow the same pattern.
        LeggiCampo(TextBox1, "Forza", ForzaEsterna)
    End Sub

    ''' <summary>
    ''' Reads a text box typed in the unit in use of Grandezza into Campo, in the standard unit.
    ''' Campo is first shown in the unit in use, so a lone minus sign leaves it as it was.
    ''' </summary>
    Private Sub LeggiCampo(ByVal Casella As TextBox, ByVal Grandezza As String, ByRef Campo As Single)
        Dim Testo As String = Casella.Text
        Dim Valore As Single
        ' Step one expresses the current field, held in the standard unit, in the unit in use, so
        ' UniformaInput starts from the value the user sees.
        ConvertiUnitaDiMIsura(Grandezza, DaiUnitaStandard(Grandezza), DaiUnitaInUso(Grandezza), Campo, Valore)
        ' Whatever Valore holds after this call, in the unit in use, is what the next step
        ' converts back.
        UniformaInput(Testo, Grandezza, Valore)
        ' The conversion runs in the reverse direction, so the field stays in the standard unit
        ' whichever unit the user types in.
        ConvertiUnitaDiMIsura(Grandezza, DaiUnitaInUso(Grandezza), DaiUnitaStandard(Grandezza), Valore, Campo)
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        LeggiCampo(TextBox2, "Corsa", Corsadilavoro)
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
        LeggiCampo(TextBox3, "Pressione", Pressionedialimentazione)
    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged
        LeggiCampo(TextBox4, "Lunghezza", Lunghezzatubicollegamento)
    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged
        LeggiCampo(TextBox5, "Massa", Massa)
    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged
        LeggiCampo(TextBox6, "Angolo", AngoloALfa)
    End Sub

    ' The friction coefficient and the number of fittings have no unit.
    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged
        ' An empty quantity name is passed for unitless values, and LeggiCampo still runs both
        ' conversions with it.
        LeggiCampo(TextBox7, "", Coefficientediattrito)
    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged
        LeggiCampo(TextBox8, "", Numeroraccordicurvi)
    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged
        LeggiCampo(TextBox9, "Velocità", VelocitaMassimaAmmessa)
    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged
        LeggiCampo(TextBox10, "Tempo", Tempoperunacorsa)
    End Sub

    ''' <summary>
    ''' A bore chosen while "Definito" is checked is the bore the sizing must use. Clearing the
    ''' list (no item selected) leaves the bore as it is.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' And does not short-circuit, so SelectedIndex is read even when the radio button is off.
        ' SelectedItem is converted implicitly to the type of AlesaggioCilindro.
        If RadioButton5.Checked And ComboBox1.SelectedIndex >= 0 Then CylinderSizer.AlesaggioCilindro = ComboBox1.SelectedItem
    End Sub

    ''' <summary>
    ''' A friction line "id description coefficient" sets the index and the coefficient, the
    ''' reverse of what Form1_Load does; the blank first line means no line is chosen.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        Dim Riga As String
        ' Index 0 is the blank line: only the index is reset, and the coefficient and TextBox7
        ' keep their values. With SelectedIndex -1 neither branch runs, so nothing changes.
        If ComboBox2.SelectedIndex = 0 Then IndiceCoefficienteDiAttrito = 0
        If ComboBox2.SelectedIndex > 0 Then
            Riga = Trim(ComboBox2.SelectedItem)
            ' Val reads only the leading number, so a line such as "3 steel 0,15" gives index 3.
            IndiceCoefficienteDiAttrito = Val(Riga)
            ' The coefficient is the text after the last space with its decimal comma turned into
            ' a point, because Val only accepts a point: "0,15" becomes "0.15" and then 0.15.
            Coefficientediattrito = Val(Replace(Mid(Riga, InStrRev(Riga, " ") + 1), ",", "."))
            ' Writing the box raises TextBox7_TextChanged, which passes the new text through
            ' LeggiCampo and stores the coefficient again.
            TextBox7.Text = Coefficientediattrito
        End If
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick




    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click



    End Sub
    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub WebBrowser1_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs)

    End Sub

    Private Sub DataGridView2_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellContentClick

    End Sub

    Private Sub DataGridView3_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView3.CellContentClick

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        ' SelezionaValvola is used through its default instance, so the grid, location and type
        ' set here stay on the one form all three valve buttons share. Each button sets all three
        ' before Show, which opens the selector without blocking this form.
        SelezionaValvola.FormCheMiHaAperto = Me.DataGridView1

        SelezionaValvola.DesktopLocation = New Point(0, 0)

        ' Tipologia 1, 2 and 3 go with DataGridView1, 2 and 3 in Button2, Button4 and Button6.
        SelezionaValvola.Tipologia = 1
        SelezionaValvola.Show()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        SelezionaValvola.FormCheMiHaAperto = Me.DataGridView2

        SelezionaValvola.DesktopLocation = New Point(0, 0)
        SelezionaValvola.Tipologia = 2

        SelezionaValvola.Show()
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        SelezionaValvola.FormCheMiHaAperto = DataGridView3
        SelezionaValvola.DesktopLocation = New Point(0, 0)
        SelezionaValvola.Tipologia = 3

        SelezionaValvola.Show()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        ' The nominal diameter and type stored for row 1 become the current ones in PerOffline,
        ' and the cylinder number records that row 1 is being chosen, all before the selector is
        ' shown.
        PerOffline.DiametroNominale = PerOffline.DiametroNominaleRiga1c
        PerOffline.Tipologia = PerOffline.TipologiaRiga1c
        PerOffline.NumeroDiCIlindro = 1
        ' The cylinder selector and SelArticoliVirtuale are both pointed at the same grid, so both
        ' target row 1.
        SelezionaCilindro.FormCheMiHaAperto = DataGridView1
        SelArticoliVirtuale.FormCheMiHaApertoVir = DataGridView1
        SelezionaCilindro.Show()

    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        ' Same steps as Button3, using the values stored for row 2 and DataGridView2.
        PerOffline.DiametroNominale = PerOffline.DiametroNominaleRiga2c
        PerOffline.Tipologia = PerOffline.TipologiaRiga2c
        PerOffline.NumeroDiCIlindro = 2
        SelezionaCilindro.FormCheMiHaAperto = DataGridView2
        SelArticoliVirtuale.FormCheMiHaApertoVir = DataGridView2
        SelezionaCilindro.Show()

    End Sub


    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' Same steps as Button3, using the values stored for row 3 and DataGridView3.
        PerOffline.DiametroNominale = PerOffline.DiametroNominaleRiga3c
        PerOffline.Tipologia = PerOffline.TipologiaRiga3c

        PerOffline.NumeroDiCIlindro = 3
        SelezionaCilindro.FormCheMiHaAperto = DataGridView3
        SelArticoliVirtuale.FormCheMiHaApertoVir = DataGridView3
        SelezionaCilindro.Show()
    End Sub

    Private Sub MenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem10.Click
        ' Nomefilepdf is set through the class name, so it is shared and must be set before the
        ' new HelpMain is shown. ShowDialog blocks this form until the help window closes.
        HelpMain.Nomefilepdf = "attuatori.pdf"
        Dim hp As New HelpMain
        hp.ShowDialog()
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
        ' Each label click repeats the MenuItem10 steps with the same actuator PDF; Label2 to
        ' Label10 do the same.
        HelpMain.Nomefilepdf = "attuatori.pdf"
        Dim hp As New HelpMain
        hp.ShowDialog()
    End Sub

    Private Sub ToolTip1_Popup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PopupEventArgs) Handles ToolTip1.Popup

    End Sub

    Private Sub Label1_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.MouseHover
        ' The tooltip text is assigned on every hover rather than once at load. Every label and
        ' group box here gets the same text.
        ToolTip1.SetToolTip(Label1, "?")
    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click

        HelpMain.Nomefilepdf = "attuatori.pdf"
        Dim hp As New HelpMain
        hp.ShowDialog()

    End Sub

    Private Sub Label2_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.MouseHover
        ToolTip1.SetToolTip(Label2, "?")
    End Sub

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click

        HelpMain.Nomefilepdf = "attuatori.pdf"
        Dim hp As New HelpMain
        hp.ShowDialog()

    End Sub

    Private Sub Label3_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.MouseHover
        ToolTip1.SetToolTip(Label3, "?")
    End Sub

    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click

        HelpMain.Nomefilepdf = "attuatori.pdf"
        Dim hp As New HelpMain
        hp.ShowDialog()

    End Sub

    Private Sub Label4_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.MouseHover
        ToolTip1.SetToolTip(Label4, "?")
    End Sub

    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click
        HelpMain.Nomefilepdf = "attuatori.pdf"
        Dim hp As New HelpMain
        hp.ShowDialog()
    End Sub

    Private Sub Label5_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.MouseHover
        ToolTip1.SetToolTip(Label5, "?")
    End Sub

    Private Sub Label6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label6.Click


        HelpMain.Nomefilepdf = "attuatori.pdf"
        Dim hp As New HelpMain
        hp.ShowDialog()
    End Sub

    Private Sub Label6_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label6.MouseHover
        ToolTip1.SetToolTip(Label6, "?")


    End Sub

    Private Sub Label7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label7.Click


        HelpMain.Nomefilepdf = "attuatori.pdf"
        Dim hp As New HelpMain
        hp.ShowDialog()
    End Sub

    Private Sub Label7_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label7.MouseHover
        ToolTip1.SetToolTip(Label7, "?")
    End Sub

    Private Sub Label8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label8.Click

        HelpMain.Nomefilepdf = "attuatori.pdf"
        Dim hp As New HelpMain
        hp.ShowDialog()

    End Sub

    Private Sub Label8_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label8.MouseHover
        ToolTip1.SetToolTip(Label8, "?")
    End Sub

    Private Sub Label9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label9.Click

        HelpMain.Nomefilepdf = "attuatori.pdf"
        Dim hp As New HelpMain
        hp.ShowDialog()
    End Sub

    Private Sub Label9_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label9.MouseHover
        ToolTip1.SetToolTip(Label9, "?")
    End Sub

    Private Sub Label10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label10.Click


        HelpMain.Nomefilepdf = "attuatori.pdf"
        Dim hp As New HelpMain
        hp.ShowDialog()
    End Sub

    Private Sub Label10_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label10.MouseHover
        ToolTip1.SetToolTip(Label10, "?")
    End Sub

    Private Sub GroupBox1_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.MouseHover
        ' The group boxes get a hover tooltip but no click handler, so they open no help.
        ToolTip1.SetToolTip(GroupBox1, "?")
    End Sub

    Private Sub GroupBox2_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox2.MouseHover
        ToolTip1.SetToolTip(GroupBox2, "?")
    End Sub

    Private Sub Label19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label19.Click


        ' Label19 is the only help link here that opens output.pdf instead of attuatori.pdf.
        HelpMain.Nomefilepdf = "output.pdf"
        Dim hp As New HelpMain
        hp.ShowDialog()
    End Sub

    Private Sub Label19_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label19.MouseHover
        ToolTip1.SetToolTip(Label19, "?")
    End Sub

    Private Sub DefinizioneDati_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub DefinizioneDati_ResizeBegin(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

End Class
