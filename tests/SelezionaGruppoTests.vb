''' <summary>
''' SelezionaGruppo as the group form opens it: DataGridView1 filled with captions and one result
''' (group Modulare, family Modulare 1 1/4, tube 8, slots FIL and LUB of the shipped data), and
''' FormCheMiHaAperto set to a result grid of the test's own.
''' </summary>
Public Class SelezionaGruppoTests

    ''' <summary>
    ''' Prepares the shared state the form reads and then builds the form. Row 0 of DataGridView1
    ''' holds captions and row 1 holds the group, with the two slot codes in columns 3 and 4. Before
    ''' returning, it clicks cell (0,1), the group column of the data row, so every test starts from
    ''' that click.
    ''' </summary>
    Private Shared Function Apri(Optional Secondo As String = "LUB") As SelezionaGruppo
        Ambiente.Prepara()
        Traduci.LinguaInUso = "It"
        ' The composition slots are shared state, so slots 3 to 10 are emptied to keep values from
        ' an earlier test from reaching this form.
        For i As Integer = 1 To 10
            gruppiClasse1.ComposizioneGruppo(i) = ""
        Next
        gruppiClasse1.ComposizioneGruppo(1) = "FIL"
        gruppiClasse1.ComposizioneGruppo(2) = Secondo
        Dim Form As New SelezionaGruppo
        Form.DataGridView1.ColumnCount = 5
        Form.DataGridView1.Rows.Add("Gruppo", "Famiglia", "Tubo", "Seleziona FIL", "Seleziona " & Secondo)
        Form.DataGridView1.Rows.Add("Modulare", "Modulare 1 1/4", "8", "FIL", Secondo)
        ' The caller's grid has three columns, and IlComponenteSceltoTornaNellaGrigliaDelChiamante
        ' reads all three after confirming.
        Form.FormCheMiHaAperto = New DataGridView With {.ColumnCount = 3}
        Form.Show()
        Clic(Form.DataGridView1, 0, 1)
        Return Form
    End Function

    ''' <summary>A user's click on a cell: the grid raises CellContentClick.</summary>
    Friend Shared Sub Clic(Griglia As DataGridView, Colonna As Integer, Riga As Integer)
        ' OnCellContentClick is protected, so reflection is used to raise CellContentClick with no
        ' mouse input. The arguments are column first, then row, as DataGridViewCellEventArgs
        ' takes them.
        GetType(DataGridView).GetMethod("OnCellContentClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Griglia, {New DataGridViewCellEventArgs(Colonna, Riga)})
    End Sub

    Private Shared Function Colonna(Griglia As DataGridView, Indice As Integer) As String()
        ' The placeholder new row is skipped, so only rows holding data are returned.
        Return (From Riga As DataGridViewRow In Griglia.Rows Where Not Riga.IsNewRow Select CStr(Riga.Cells(Indice).Value)).ToArray()
    End Function

    Private Shared Sub Chiudi(Of T As Form)()
        ' ToList takes a copy first, because closing a form removes it from Application.OpenForms
        ' while the loop is still running.
        For Each Aperta As Form In Application.OpenForms.OfType(Of T)().ToList()
            Aperta.Close()
        Next
    End Sub

    <Fact>
    Public Sub UnoSlotElencaISuoiComponenti()
        Dim Form As SelezionaGruppo = Apri()
        ' Column 4 is the second slot, LUB here.
        Clic(Form.DataGridView1, 4, 1)
        ' Only the Modulare lubricator with the group's 1/4 port: not the 1/2 one, not a filter.
        Assert.Equal({"Componenti", "Seleziona ", "ML1-14"}, Colonna(Form.DataGridView2, 0))
        Assert.Equal("Lubrificatore Modulare 1, attacco 1/4""", Form.DataGridView2.Item(1, 2).Value)
        Assert.Empty(Application.OpenForms.OfType(Of SelArticoliVirtuale)())
        Form.Close()
    End Sub

    <Fact>
    Public Sub UnaFamigliaConfigurabileApreSelArticoliVirtuale()
        Dim Form As SelezionaGruppo = Apri()
        Clic(Form.DataGridView1, 4, 1)
        ' Clicking the FIL slot afterwards replaces the listing with the filter and also opens
        ' SelArticoliVirtuale.
        Clic(Form.DataGridView1, 3, 1)
        Assert.Equal({"Componenti", "Seleziona ", "MF1-14"}, Colonna(Form.DataGridView2, 0))
        Assert.Single(Application.OpenForms.OfType(Of SelArticoliVirtuale)())
        Assert.Equal(520, PerSelezioneCilindro.FamigliaInEsame)
        Chiudi(Of SelArticoliVirtuale)()
        Form.Close()
    End Sub

    <Fact>
    Public Sub UnComponenteInDueSlotPrendeLArticoloInEntrambi()
        ' Both slots hold FIL, so one pick must fill columns 3 and 4.
        Dim Form As SelezionaGruppo = Apri("FIL")
        Clic(Form.DataGridView1, 3, 1)
        Chiudi(Of SelArticoliVirtuale)()
        ' Row 2 is the first component, because rows 0 and 1 of DataGridView2 hold captions.
        Clic(Form.DataGridView2, 0, 2)
        Assert.Equal("MF1-14", Form.DataGridView1.Item(3, 1).Value)
        Assert.Equal("MF1-14", Form.DataGridView1.Item(4, 1).Value)
        Form.Close()
    End Sub

    <Fact>
    Public Sub IlComponenteSceltoTornaNellaGrigliaDelChiamante()
        Dim Form As SelezionaGruppo = Apri()
        Clic(Form.DataGridView1, 4, 1)
        Clic(Form.DataGridView2, 0, 2)
        Assert.Equal("ML1-14", Form.DataGridView1.Item(4, 1).Value)
        ' Confirming writes a caption row and the group row into the caller. It then writes one
        ' row per slot with the chosen article and its description. FIL was not picked, so its
        ' cells stay empty, and the form ends disposed.
        Form.MenuItem1.PerformClick()
        Dim Chiamante As DataGridView = Form.FormCheMiHaAperto
        Assert.Equal({"Gruppo", "Modulare", "FIL", "LUB"}, Colonna(Chiamante, 0))
        Assert.Equal({"Famiglia", "Modulare 1 1/4", "", "ML1-14"}, Colonna(Chiamante, 1))
        Assert.Equal({"8", "", "Lubrificatore Modulare 1, attacco 1/4"""}, Colonna(Chiamante, 2).Skip(1))
        Assert.True(Form.IsDisposed)
    End Sub

    <Fact>
    Public Sub LaColonnaStampaScriveLaSchedaTecnica()
        Dim Form As SelezionaGruppo = Apri()
        Clic(Form.DataGridView1, 4, 1)
        ' The one-second margin keeps the test from failing when the file time is rounded or the
        ' clock moves between steps.
        Dim Prima As Date = Now.AddSeconds(-1)
        ' Column 2 of the component grid is the print column.
        Clic(Form.DataGridView2, 2, 2)
        Assert.True(File.GetLastWriteTime(Vedi_pdf.NomeFIlePdf) >= Prima)
        ' The file must begin with the PDF signature.
        Assert.Equal("%PDF", File.ReadAllText(Vedi_pdf.NomeFIlePdf).Substring(0, 4))
        Assert.Single(Application.OpenForms.OfType(Of Vedi_pdf)())
        Chiudi(Of Vedi_pdf)()
        Form.Close()
    End Sub

End Class
