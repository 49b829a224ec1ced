''' <summary>
''' The choosers opened from the sizing's result tables: valves (SelezionaValvola), cylinders
''' (SelezionaCilindro), the code configurator (SelArticoliVirtuale with SelValore) and the data
''' sheets, on the shipped catalogue. Each test sets the shared fields the sizing sets and hands
''' the chooser a result grid of its own, as DefinizioneDati does.
''' </summary>
Public Class SceltaComponentiTests

    ''' <summary>
    ''' Reaches protected and private instance members that the tests call: OnCellContentClick,
    ''' OnDoubleClick, the field dato and FillVideo.
    ''' </summary>
    Private Const Nascosto As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    ''' <summary>
    ''' English is set so that the texts asserted below match. The valve filters are emptied because
    ''' they are shared, and a value left by another test would narrow every list.
    ''' </summary>
    Public Sub New()
        Ambiente.Prepara()
        Traduci.LinguaInUso = "En"
        Unitamisura.AssegnaUnitaStandard()
        ValveCatalog.TipoSel = ""
        ValveCatalog.SchemaVieSel = ""
        ValveCatalog.SerieDiProdottoSel = ""
        ValveCatalog.DenominazioneFunzionaleSel = ""
    End Sub

    ''' <summary>A result grid of the sizing: four columns, array entry k on row k - 2.</summary>
    Private Shared Function Risultati() As DataGridView
        Dim Griglia As New DataGridView()
        ' The choosers write the code into column 0 and the description into column 3; 8 rows
        ' leave room for the rows they write to.
        Griglia.ColumnCount = 4
        Griglia.RowCount = 8
        Return Griglia
    End Function

    ''' <summary>A click on a cell, as DataGridView raises CellContentClick.</summary>
    Private Shared Sub Clicca(ByVal Griglia As DataGridView, ByVal Colonna As Integer, ByVal Riga As Integer)
        ' The current cell is set first, so a handler that reads CurrentCell sees the clicked
        ' cell.
        Griglia.CurrentCell = Griglia(Colonna, Riga)
        ' OnCellContentClick is protected; calling it raises CellContentClick just as a user click
        ' would.
        GetType(DataGridView).GetMethod("OnCellContentClick", Nascosto).Invoke(Griglia, {New DataGridViewCellEventArgs(Colonna, Riga)})
    End Sub

    ''' <summary>The form the program opened through its default instance.</summary>
    Private Shared Function Aperta(Of T As Form)() As T
        ' Single fails when the form is not open, or is open more than once.
        Return Application.OpenForms.OfType(Of T)().Single()
    End Function

    Private Shared Function Testi(ByVal Lista As ComboBox) As List(Of String)
        ' Items holds objects, so each one is converted to its text.
        Return Lista.Items.Cast(Of Object).Select(Function(x) CStr(x)).ToList()
    End Function

    Private Shared Function Colonna0(ByVal Griglia As DataGridView) As List(Of String)
        Return Griglia.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)).ToList()
    End Function

    Private Shared Function ApriValvole(ByVal Griglia As DataGridView) As SelezionaValvola
        ' The values the sizing would set: 500 Nl/min at 6 bar. The chooser offers only valves
        ' that meet them, as the first test checks.
        SelezionaValvola.PortataValvola = 500
        SelezionaValvola.PressioneInUso = 6
        SelezionaValvola.Tipologia = 1
        CylinderSizer.Desterno = 6
        PerOffline.RigaPerUno = 6
        Dim Forma As New SelezionaValvola()
        Forma.FormCheMiHaAperto = Griglia
        Forma.Show()
        Return Forma
    End Function

    <Fact>
    Public Sub LeValvoleSonoQuelleCheDannoPortataEPressione()
        Dim Griglia As DataGridView = Risultati()
        Dim Forma As SelezionaValvola = ApriValvole(Griglia)
        ' VE32NC-18 gives 450 Nl/min: its functional name is not offered, nor is the valve listed.
        Assert.Contains("Single solenoid", Testi(Forma.ComboBox4))
        Assert.DoesNotContain("Normally closed", Testi(Forma.ComboBox4))
        ' Button1 fills DataGridView1 with the valves that pass the current filters.
        Forma.Button1.PerformClick()
        Dim Codici As List(Of String) = Colonna0(Forma.DataGridView1)
        Assert.Contains("VE52M-14", Codici)
        Assert.Contains("EB80-52M", Codici)
        Assert.DoesNotContain("VE32NC-18", Codici)
        Assert.DoesNotContain("VE52M-M5", Codici)

        ' A click on the code in column 0 is the choice; the row is found from the listed codes,
        ' not fixed.
        Clicca(Forma.DataGridView1, 0, Codici.IndexOf("VE52M-14"))
        Assert.Equal("VE52M-14", Griglia(0, 3).Value)
        Assert.Equal("Solenoid valve 5/2 single solenoid, ports G1/4, 24 V DC", Griglia(3, 3).Value)
        Assert.Equal("VE52M-14", ValveCatalog.CodiceValvolaSelezionata1)
        Assert.Equal("Solenoid valve 5/2 single solenoid, ports G1/4, 24 V DC", ValveCatalog.DescrizioneValvolaSelezionata1)
        Assert.Equal("Solenoid valve 5/2 single solenoid, ports G1/4, 24 V DC", PerOffline.DescrizioneValvolaSelezionata1)
        ' The chooser hides once a valve is chosen.
        Assert.False(Forma.Visible)
    End Sub

    ''' <summary>
    ''' From the sizing: its valve button opens the chooser, the valve chosen lands under "Valve
    ''' selected" and the report prints it.
    ''' </summary>
    <Fact>
    Public Sub LaValvolaSceltaTornaAlDimensionamentoEAlRapporto()
        Dim Cultura As Globalization.NumberFormatInfo = Globalization.CultureInfo.CurrentCulture.NumberFormat
        CylinderSizer.SeparatoreDecimale = Cultura.NumberDecimalSeparator
        CylinderSizer.SeparatoreGruppo = Cultura.NumberGroupSeparator
        Dim Forma As New DefinizioneDati()
        Forma.Show()
        ' MenuItem3 starts a new application, so the values typed next are the only input.
        Forma.MenuItem3.PerformClick()
        Forma.TextBox1.Text = "1000"
        Forma.TextBox2.Text = "100"
        Forma.TextBox3.Text = "6"
        Forma.TextBox4.Text = "500"
        Forma.TextBox7.Text = "0,1"
        Forma.TextBox9.Text = "1"
        Forma.TextBox10.Text = "2"
        ' Button8 runs the sizing and Button2 opens the valve chooser on its results.
        Forma.Button8.PerformClick()
        Forma.Button2.PerformClick()
        Dim Valvole As SelezionaValvola = Aperta(Of SelezionaValvola)()
        Valvole.Button1.PerformClick()
        Clicca(Valvole.DataGridView1, 0, Colonna0(Valvole.DataGridView1).IndexOf("VE52M-14"))
        ' The chosen valve goes on the row right after the "Valve selected" caption row.
        Dim Riga As Integer = Colonna0(Forma.DataGridView1).IndexOf("Valve selected") + 1
        Assert.Equal("VE52M-14", Forma.DataGridView1(0, Riga).Value)
        Assert.Equal("Solenoid valve 5/2 single solenoid, ports G1/4, 24 V DC", Forma.DataGridView1(3, Riga).Value)

        Forma.MenuItem6.PerformClick()
        Dim Rapporto As New iTextSharp.text.pdf.PdfReader(Vedi_pdf.NomeFIlePdf)
        ' The content streams of every page are read as ASCII; PDF prints text from string
        ' literals in parentheses, so "(VE52M-14)" shows that the code was printed as text.
        Dim Testo As String = String.Concat(Enumerable.Range(1, Rapporto.NumberOfPages).Select(Function(n) Text.Encoding.ASCII.GetString(Rapporto.GetPageContent(n))))
        Rapporto.Close()
        Assert.Contains("(VE52M-14)", Testo)
        Aperta(Of Vedi_pdf)().Close()
        Forma.Close()
    End Sub

    <Fact>
    Public Sub UnaSceltaRestringeLeAltreListe()
        Dim Forma As SelezionaValvola = ApriValvole(Risultati())
        ' Choosing a type narrows the series and port-scheme lists to the entries that match, plus
        ' "EasySizer", while the choice itself stays selected.
        Forma.ComboBox1.SelectedItem = "Pneumatic"
        Assert.Equal({"EasySizer", "5/2"}, Testi(Forma.ComboBox2))
        Assert.Equal({"EasySizer", "VP series"}, Testi(Forma.ComboBox3))
        Assert.Equal("Pneumatic", Forma.ComboBox1.SelectedItem)
        Forma.Button1.PerformClick()
        ' A caption row, then the only valve that matches.
        Assert.Equal({"Select valve", "VP52-14"}, Colonna0(Forma.DataGridView1))
        Forma.Close()
    End Sub

    <Fact>
    Public Sub LaSchedaTecnicaDellaValvolaVaNelVisore()
        Dim Forma As SelezionaValvola = ApriValvole(Risultati())
        Forma.Button1.PerformClick()
        Dim Riga As Integer = Colonna0(Forma.DataGridView1).IndexOf("VE52M-14")
        ' Clearing the name and deleting the file means the asserts below can only pass on a file
        ' that this click wrote.
        Vedi_pdf.NomeFIlePdf = ""
        If File.Exists(Application.StartupPath & "\chap0101.pdf") Then File.Delete(Application.StartupPath & "\chap0101.pdf")
        ' Column 4 holds the data sheet link.
        Clicca(Forma.DataGridView1, 4, Riga)
        Assert.Equal(Application.StartupPath & "\chap0101.pdf", Vedi_pdf.NomeFIlePdf)
        Assert.StartsWith("%PDF", File.ReadAllText(Vedi_pdf.NomeFIlePdf).Substring(0, 4))
        Aperta(Of Vedi_pdf)().Close()
        Forma.Close()
    End Sub

    Private Shared Function ApriCilindri(ByVal Griglia As DataGridView, ByVal Alesaggio As Single, ByVal Corsa As Single) As SelezionaCilindro
        ' The values the sizing would set for the first cylinder: bore, cushioned type and no
        ' series; the stroke comes from CylinderSizer.
        PerOffline.DiametroNominale = Alesaggio
        PerOffline.Tipologia = "ammortizzato"
        PerOffline.SerieDiProdottoC = ""
        PerOffline.NumeroDiCIlindro = 1
        PerOffline.RigaCilindroscelto1 = 4
        CylinderSizer.Corsadilavoro = Corsa
        Dim Forma As New SelezionaCilindro()
        Forma.FormCheMiHaAperto = Griglia
        Forma.Show()
        Return Forma
    End Function

    <Fact>
    Public Sub ICilindriSonoQuelliDiAlesaggioECorsa()
        Dim Griglia As DataGridView = Risultati()
        Dim Forma As SelezionaCilindro = ApriCilindri(Griglia, 50, 200)
        ' The 50x200 without cushioning and the 50x100 are left out.
        Assert.Equal({"CL50-200A"}, Colonna0(Forma.DataGridView1))
        ' DataGridView2 lists the configurable families, separate from the catalogue codes.
        Assert.Equal({"Configurable compact cylinders"}, Colonna0(Forma.DataGridView2))

        File.Delete(Application.StartupPath & "\chap0101.pdf")
        ' The file is deleted first, so the PDF check proves that the data sheet click in column 2
        ' wrote it.
        Clicca(Forma.DataGridView1, 2, 0)
        Assert.StartsWith("%PDF", File.ReadAllText(Application.StartupPath & "\chap0101.pdf").Substring(0, 4))
        Aperta(Of Vedi_pdf)().Close()

        Clicca(Forma.DataGridView1, 0, 0)
        Assert.Equal("CL50-200A", Griglia(0, 2).Value)
        Assert.Equal("ISO 15552 cylinder Ø50 stroke 200 cushioned", Griglia(3, 2).Value)
        Assert.Equal("CL50-200A", CylinderCatalog.CodiceCilindroSelezionato1)
        Assert.False(Forma.Visible)
    End Sub

    <Fact>
    Public Sub IlCodiceConfiguratoTornaAllaTabella()
        Dim Griglia As DataGridView = Risultati()
        ' As a group component configured earlier in the session leaves it.
        PerOffline.InSelezioneGruppo = True
        Dim Cilindri As SelezionaCilindro = ApriCilindri(Griglia, 32, 100)
        ' Column 1 of the configurable family opens the configurator SelArticoliVirtuale.
        Clicca(Cilindri.DataGridView2, 1, 0)
        Dim Configuratore As SelArticoliVirtuale = Aperta(Of SelArticoliVirtuale)()
        Assert.True(Configuratore.Visible)
        Dim Dato As ModuloDb.Config = GetType(SelArticoliVirtuale).GetField("dato", Nascosto).GetValue(Configuratore)
        ' The bore comes from the sizing; the cushioning is chosen in SelValore as button 3 opens it.
        Assert.Equal("032", Dato.SELEZIONE(1).CODICE)
        ' The parameter named in GENERALE.IDparametro is the one whose values SelValore lists.
        Dato.GENERALE.IDparametro = Dato.PARAMETRO(3).ID
        Dim Valori As New SelValore(Dato)
        Valori.Show()
        Dim Lista As ListBox = Valori.Controls.Find("List", True)(0)
        Assert.Equal({"Cushioned"}, Lista.Items.Cast(Of Object).Select(Function(x) CStr(x)))
        Lista.SelectedIndex = 0
        ' OnDoubleClick is protected; a double click on a value confirms it and hides the dialog.
        GetType(ListBox).GetMethod("OnDoubleClick", Nascosto).Invoke(Lista, {EventArgs.Empty})
        Assert.False(Valori.Visible)
        ' The stroke is a typed-in value: SelValore asks it through InputValore (a dialog), so the
        ' test gives the selection that dialog leaves.
        Dato.SELEZIONE(2).IDPARAMETRO = Dato.PARAMETRO(2).ID
        Dato.SELEZIONE(2).IDVALORE = 561
        Dato.SELEZIONE(2).CODICE = "0000"
        Dato.SELEZIONE(2).DESCRIZIONE = "Stroke 5-300 mm per bore 32 to 63"
        Dato.SELEZIONE(2).INPUT = "100"
        ' The private FillVideo is run so that the configurator works from the selections just
        ' set; then BTNconferma confirms them.
        GetType(SelArticoliVirtuale).GetMethod("FillVideo", Nascosto).Invoke(Configuratore, Nothing)
        DirectCast(Configuratore.Controls.Find("BTNconferma", True)(0), Button).PerformClick()

        ' The expected code reads 032 for the bore, 0100 for the typed stroke of 100, and A for
        ' cushioned.
        Assert.Equal("0320100A", CylinderCatalog.CodiceCilindroSelezionato1)
        Assert.Equal("0320100A", Griglia(0, 2).Value)
        Assert.Equal("Configurable compact cylinder Ø 32 mm Stroke 5-300 mm per bore 32 to 63 = 100 Cushioned", Griglia(3, 2).Value)
        Assert.False(Configuratore.Visible)
    End Sub

    <Fact>
    Public Sub UnValoreSceltoEscludeQuelliCheNonVannoConLui()
        ' Filter unit series 21: size 1 rules out the 1/2" thread (KLM2).
        Dim Dato As New ModuloDb.Config()
        Dato.SERIE.ID = 21
        Dato.PARAMETRO(1).ID = 118
        Dato.PARAMETRO(2).ID = 119
        Dato.SELEZIONE(1).IDPARAMETRO = 118
        Dato.SELEZIONE(1).IDVALORE = 1181
        ' Parameter 118 is already set to value 1181, and the dialog lists the values of 119.
        Dato.GENERALE.IDparametro = 119
        Dim Valori As New SelValore(Dato)
        Valori.Show()
        Dim Lista As ListBox = Valori.Controls.Find("List", True)(0)
        ' Only one thread is left to choose.
        Assert.Equal({"Thread 1/4"""}, Lista.Items.Cast(Of Object).Select(Function(x) CStr(x)))
        Valori.Close()

        ' The other way round: the 1/2" thread chosen first rules out size 1.
        Dato.SELEZIONE(1).IDPARAMETRO = 119
        Dato.SELEZIONE(1).IDVALORE = 1192
        Dato.GENERALE.IDparametro = 118
        Valori = New SelValore(Dato)
        Valori.Show()
        Lista = Valori.Controls.Find("List", True)(0)
        ' Only size 2 is left once the 1/2" thread is chosen.
        Assert.Equal({"Size Modulare 2"}, Lista.Items.Cast(Of Object).Select(Function(x) CStr(x)))
        Valori.Close()
    End Sub

    ''' <summary>Mono scales the dialogs for its own default font; their buttons and list must stay in the window.</summary>
    <Fact>
    Public Sub IDialoghiDeiValoriTengonoIBottoniNellaFinestra()
        Dim Dato As New ModuloDb.Config()
        Dato.SERIE.ID = 21
        Dato.PARAMETRO(1).ID = 118
        Dato.GENERALE.IDparametro = 118
        ' The numeric dialog gets a range and a step so it can lay itself out without a
        ' configuration.
        Dim Numero As New InputValore With {.min = 10, .max = 500, .step0 = 10}
        For Each Dialogo As Form In {New SelValore(Dato), Numero}
            Dialogo.Show()
            ' With searchAllChildren False only direct children are found, and a name that a
            ' dialog does not have yields nothing, so each dialog checks just the controls it has.
            For Each Controllo As Control In {"BTNconferma", "BTNannulla", "List"}.SelectMany(Function(Nome) Dialogo.Controls.Find(Nome, False))
                ' The message gives the control's bounds and the client size, so a failure shows
                ' how far the control lies outside.
                Assert.True(Dialogo.ClientRectangle.Contains(Controllo.Bounds), Dialogo.Name & "." & Controllo.Name & " " & Controllo.Bounds.ToString() & " in " & Dialogo.ClientSize.ToString())
            Next
            Dialogo.Close()
        Next
    End Sub

End Class
