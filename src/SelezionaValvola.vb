''' <summary>
''' Lets the user narrow a valve catalogue with four filter lists, list the matching valves in a
''' grid, and pick one whose code and description are then written into the caller's grid. Before
''' the form is shown, the caller sets the shared Tipologia (1 to 3), the matching flow value,
''' PressioneInUso and FormCheMiHaAperto. Load reads these, seeds the shared filter values and fills
''' the four combo boxes. Changing a combo stores its text in the matching shared filter value and
''' rebuilds the lists, and Button1 lists the valves and adds a data-sheet image column. Clicking a
''' code cell hands the choice back and closes the form; clicking the image cell builds and shows a
''' PDF data sheet through StampaSchedaTecnica.
''' </summary>
Public Class SelezionaValvola
    ''' <summary>
    ''' Grid of the calling form. A picked valve's code goes into its column 0 and its
    ''' marker-stripped description into column 3, on the shared row number for the current
    ''' Tipologia minus 3.
    ''' </summary>
    Public FormCheMiHaAperto As DataGridView
    ''' <summary>
    ''' Chooses which of three slots this selection serves (1, 2 or 3). It decides the flow value
    ''' and minimum outer tube used in Load, and which shared code and description holders a pick
    ''' writes. Any other value takes none of those branches.
    ''' </summary>
    Public Shared Tipologia As Integer
    ''' <summary>
    ''' Flow values for slots 1, 2 and 3 (this and the next two fields), in standard units; Load
    ''' converts the chosen one to the unit in use only for display.
    ''' </summary>
    Public Shared PortataValvola As Single
    Public Shared PortataValvolaNa As Single
    Public Shared PortataValvolaEs As Single
    Public Shared PressioneInUso As Single
    Public Shared CodiceValvola As Long
    Public Shared CodiceValvolaNa As Long
    ''' <summary>
    ''' True while Load fills the combo boxes, so their SelectedIndexChanged handlers, which fire on
    ''' those programmatic changes, skip their rebuild work.
    ''' </summary>
    Public Shared Prima As Boolean

    ''' <summary>
    ''' Fills the grid with four text columns from the arrays the family extraction returns. The
    ''' local arrays are 1-based, with the translated header texts at index 1 and valve n at index
    ''' n+1. Unlike Button1_Click, it keeps one grid row before adding and appends no image column.
    ''' </summary>
    Private Sub ElencaValvole()
        Dim NumeroElementi As Long
        Dim indice As Integer
        Dim app(0) As String
        Dim appDes(0) As String
        Dim appPortata(0) As String
        Dim appPressione(0) As String


        ' The call fills the shared CodiciValvole array and the NumeroValvole count that the loop
        ' below reads back.
        Call EstraiValvoleDaRadiceFamiglia1(CodiciValvole, NumeroValvole)

        NumeroElementi = 0
        NumeroElementi = NumeroElementi + 1
        ReDim Preserve app(NumeroElementi)
        ReDim Preserve appDes(NumeroElementi)
        ReDim Preserve appPortata(NumeroElementi)
        ReDim Preserve appPressione(NumeroElementi)

        app(NumeroElementi) = DaiLingua(Testo0078, "Codice valvola")
        appDes(NumeroElementi) = DaiLingua(Testo0018, "Descrizione")
        appPortata(NumeroElementi) = DaiLingua(Testo0070, "Portata")
        appPressione(NumeroElementi) = DaiLingua(Testo0071, "Pressione")

        For indice = 1 To NumeroValvole
            NumeroElementi = NumeroElementi + 1
            ReDim Preserve app(NumeroElementi)
            ReDim Preserve appDes(NumeroElementi)
            ReDim Preserve appPortata(NumeroElementi)
            ReDim Preserve appPressione(NumeroElementi)

            app(NumeroElementi) = CodiciValvole(indice)
            appDes(NumeroElementi) = DescrizioneValvolav(indice)
            ' Flow and pressure are shown in the standard unit with that unit's decimal count,
            ' followed by a space and the unit text; e.g. 12.5 with 1 decimal gives "12.5" and
            ' then the unit.
            appPortata(NumeroElementi) = FormatNumber(PortataNominalev(indice), DaiDecimaliUnitaStandard("Portata")) & " " & DaiUnitaStandard("Portata")
            appPressione(NumeroElementi) = FormatNumber(Pressionev(indice), DaiDecimaliUnitaStandard("Pressione")) & " " & DaiUnitaStandard("Pressione")
        Next
        DataGridView1.RowCount = 1
        DataGridView1.ColumnCount = 4
        For indice = 1 To NumeroElementi
            Dim newRow As String() = New String() {app(indice), appDes(indice), appPortata(indice), appPressione(indice)}
            Me.DataGridView1.Rows.Add(newRow)
        Next
    End Sub


    ''' <summary>
    ''' Closes the form without writing anything back to the caller's grid.
    ''' </summary>
    Private Sub MenuItem1_Click(sender As Object, e As EventArgs) Handles MenuItem1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Sets up translated texts, copies the slot's flow and pressure into the shared PortataSel and
    ''' PressioneSel, and shows them converted to the units in use. It then fills the four filter
    ''' combo boxes. Prima is raised around the filling so the combo handlers do nothing until every
    ''' list is complete.
    ''' </summary>
    Private Sub SelezionaValvola_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim portataV As Single
        Dim PressioneV As Single

        Me.Text = DaiLingua(Testo0076, "Seleziona valvola")

        ' The grid is kept 30 pixels narrower than the form, here and in the Resize handler.
        Me.DataGridView1.Width = Me.Width - 30

        MenuItem1.Text = DaiLingua(Testo0111, "Uscita")
        ' Tipologia picks the flow value and copies the matching outer diameter into
        ' CylinderSizer.MinimoTuboEsterno, which every extraction call below receives. For a value
        ' outside 1 to 3, the flow and pressure stay 0 and the minimum keeps whatever it held
        ' before.
        Select Case Tipologia
            Case 1
                portataV = PortataValvola
                PressioneV = PressioneInUso
                CylinderSizer.MinimoTuboEsterno = CylinderSizer.Desterno
            Case 2
                portataV = PortataValvolaNa
                PressioneV = PressioneInUso
                CylinderSizer.MinimoTuboEsterno = CylinderSizer.Desternona
            Case 3
                portataV = PortataValvolaEs
                PressioneV = PressioneInUso
                CylinderSizer.MinimoTuboEsterno = CylinderSizer.DesternoEs
        End Select

        Label1.Text = DaiLingua(Testo0070, "Portata") & " >="
        Label2.Text = DaiLingua(Testo0071, "Pressione")
        Label3.Text = DaiLingua(Testo0072, "Tipo")
        Label4.Text = DaiLingua(Testo0073, "Schema vie")
        Label5.Text = DaiLingua(Testo0074, "Serie di prodotto")
        Label6.Text = DaiLingua(Testo0075, "Denominazione funzionale")
        Button1.Text = DaiLingua(Testo0077, "Visualizza valvole")

        Label9.Text = DaiUnitaInUso("Portata")
        Label10.Text = DaiUnitaInUso("Pressione")

        ' The selection values stay in standard units; only the two labels below show converted
        ' numbers.
        PortataSel = portataV
        PressioneSel = PressioneV


        Cursor.Current = Cursors.WaitCursor

        ' An empty filter value is replaced by the same fixed text that is the first item of every
        ' combo box. A fresh selection therefore matches that first item.
        If TipoSel = "" Then TipoSel = "EasySizer"
        If SchemaVieSel = "" Then SchemaVieSel = "EasySizer"
        If SerieDiProdottoSel = "" Then SerieDiProdottoSel = "EasySizer"
        If DenominazioneFunzionaleSel = "" Then DenominazioneFunzionaleSel = "EasySizer"

        Dim Portata As Single
        Dim Decimali As Integer
        ' Converts from the standard unit to the unit in use, with the result returned in the last
        ' argument. It is then shown with the in-use unit's decimals, a leading zero and digit
        ' grouping.
        Call ConvertiUnitaDiMIsura("Portata", DaiUnitaStandard("Portata"), DaiUnitaInUso("Portata"), portataV, Portata)
        Decimali = DaiDecimaliUnita("Portata")


        Label7.Text = FormatNumber(Portata, Decimali, True, False, True)

        ' The same variable is reused for the pressure, so it is cleared before the second
        ' conversion.
        Portata = 0
        Call ConvertiUnitaDiMIsura("Pressione", DaiUnitaStandard("Pressione"), DaiUnitaInUso("Pressione"), PressioneV, Portata)
        Decimali = DaiDecimaliUnita("Pressione")


        Label8.Text = FormatNumber(Portata, Decimali, True, False, True)

        Prima = True

        ' Each list starts with the fixed first item, selected just below, so index 0 exists
        ' before the extracted values are appended.
        ComboBox1.Items.Clear()
        ComboBox1.Items.Add("EasySizer")

        ComboBox2.Items.Clear()
        ComboBox2.Items.Add("EasySizer")

        ComboBox3.Items.Clear()
        ComboBox3.Items.Add("EasySizer")

        ComboBox4.Items.Clear()
        ComboBox4.Items.Add("EasySizer")

        Dim indice As Long

        ComboBox1.SelectedIndex = 0
        ComboBox2.SelectedIndex = 0
        ComboBox3.SelectedIndex = 0
        ComboBox4.SelectedIndex = 0

        ' The category number 1 to 4 selects which list the helper returns: type, way scheme,
        ' product series or functional name, matching the labels set above. The array and count
        ' arguments are read back after the call, and the loop copies entries 1 to the count.
        EstraiPerSelezioneEb80(TipoV, NumeroTipov, 1, CylinderSizer.MinimoTuboEsterno)
        For indice = 1 To NumeroTipov
            ComboBox1.Items.Add(TipoV(indice))
        Next


        EstraiPerSelezioneEb80(SchemaVieV, NumeroSchemaVieV, 2, CylinderSizer.MinimoTuboEsterno)
        For indice = 1 To NumeroSchemaVieV
            ComboBox2.Items.Add(SchemaVieV(indice))
        Next


        EstraiPerSelezioneEb80(SerieDiProdottoV, NumeroSeriediProdottoV, 3, CylinderSizer.MinimoTuboEsterno)
        For indice = 1 To NumeroSeriediProdottoV
            ComboBox3.Items.Add(SerieDiProdottoV(indice))
        Next


        EstraiPerSelezioneEb80(DenominazioneFunzionaleV, NumeroDenominazioneFunzionaleV, 4, CylinderSizer.MinimoTuboEsterno)
        For indice = 1 To NumeroDenominazioneFunzionaleV
            ' A functional name containing either upper-case marker text, matched
            ' case-insensitively through UCase, gets " D 10/8" appended. Because the handlers
            ' store SelectedItem, the stored filter value then carries that suffix too.
            If InStr(UCase(DenominazioneFunzionaleV(indice)), "ALTA PORTATA") > 0 Or InStr(UCase(DenominazioneFunzionaleV(indice)), "HIGH FLOW") Then
                ComboBox4.Items.Add(DenominazioneFunzionaleV(indice) & " D 10/8")
            Else
                ComboBox4.Items.Add(DenominazioneFunzionaleV(indice))
            End If
        Next


        ' From here on, changes made by the user run the combo handlers.
        Prima = False

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Runs when the type filter changes. It stores the new type, rebuilds all four lists and
    ''' reselects the stored value in each. The other three handlers follow the same pattern but
    ''' leave their own list untouched.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        Dim indice As Long
        Dim indice1 As Integer


        ' Skips the work during Load and when the selection already equals the stored value. The
        ' stored value is updated before any reselection, so the SelectedIndex assignments below
        ' set texts already stored, and the handlers they trigger stop at this test.
        If TipoSel <> ComboBox1.SelectedItem And Prima = False Then
            ' Cuts the results grid down to one row, so the listing must be requested again with
            ' Button1 under the new filter.
            DataGridView1.RowCount = 1

            Cursor.Current = Cursors.WaitCursor


            TipoSel = ComboBox1.SelectedItem

            ' The type list itself is rebuilt too, and the loop that follows finds the stored text
            ' and reselects it. If a stored value is missing from a rebuilt list, that list is
            ' left with no selected item after Clear.
            ComboBox1.Items.Clear()
            ComboBox1.Items.Add("EasySizer")
            EstraiPerSelezioneEb80(TipoV, NumeroTipov, 1, CylinderSizer.MinimoTuboEsterno)
            For indice = 1 To NumeroTipov
                ComboBox1.Items.Add(TipoV(indice))
            Next

            ' Item positions are 0-based while the counter starts at 1, hence the minus one. With
            ' duplicate texts, the last match stays selected.
            For indice1 = 1 To ComboBox1.Items.Count
                If ComboBox1.Items(indice1 - 1) = TipoSel Then
                    ComboBox1.SelectedIndex = indice1 - 1
                End If
            Next


            ComboBox2.Items.Clear()
            ComboBox2.Items.Add("EasySizer")
            EstraiPerSelezioneEb80(SchemaVieV, NumeroSchemaVieV, 2, CylinderSizer.MinimoTuboEsterno)
            For indice = 1 To NumeroSchemaVieV
                ComboBox2.Items.Add(SchemaVieV(indice))
            Next

            For indice1 = 1 To ComboBox2.Items.Count
                If ComboBox2.Items(indice1 - 1) = SchemaVieSel Then
                    ComboBox2.SelectedIndex = indice1 - 1
                End If
            Next


            ComboBox3.Items.Clear()
            ComboBox3.Items.Add("EasySizer")
            EstraiPerSelezioneEb80(SerieDiProdottoV, NumeroSeriediProdottoV, 3, CylinderSizer.MinimoTuboEsterno)
            For indice = 1 To NumeroSeriediProdottoV
                ComboBox3.Items.Add(SerieDiProdottoV(indice))
            Next

            For indice1 = 1 To ComboBox3.Items.Count
                If ComboBox3.Items(indice1 - 1) = SerieDiProdottoSel Then
                    ComboBox3.SelectedIndex = indice1 - 1
                End If
            Next


            ComboBox4.Items.Clear()
            ComboBox4.Items.Add("EasySizer")
            EstraiPerSelezioneEb80(DenominazioneFunzionaleV, NumeroDenominazioneFunzionaleV, 4, CylinderSizer.MinimoTuboEsterno)
            For indice = 1 To NumeroDenominazioneFunzionaleV
                If InStr(UCase(DenominazioneFunzionaleV(indice)), "ALTA PORTATA") > 0 Or InStr(UCase(DenominazioneFunzionaleV(indice)), "HIGH FLOW") Then
                    ComboBox4.Items.Add(DenominazioneFunzionaleV(indice) & " D 10/8")
                Else
                    ComboBox4.Items.Add(DenominazioneFunzionaleV(indice))
                End If
            Next

            For indice1 = 1 To ComboBox4.Items.Count
                If ComboBox4.Items(indice1 - 1) = DenominazioneFunzionaleSel Then
                    ComboBox4.SelectedIndex = indice1 - 1
                End If
            Next

            Cursor.Current = Cursors.Default

        End If
    End Sub

    ''' <summary>
    ''' Same rebuild as the type handler, for the way-scheme filter. Only the other three lists are
    ''' rebuilt, so this list keeps its items and the user's choice.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox2.SelectedIndexChanged
        Dim indice As Long
        Dim indice1 As Integer
        If SchemaVieSel <> ComboBox2.SelectedItem And Prima = False Then

            DataGridView1.RowCount = 1
            Cursor.Current = Cursors.WaitCursor

            SchemaVieSel = ComboBox2.SelectedItem

            ComboBox1.Items.Clear()
            ComboBox1.Items.Add("EasySizer")
            EstraiPerSelezioneEb80(TipoV, NumeroTipov, 1, CylinderSizer.MinimoTuboEsterno)
            For indice = 1 To NumeroTipov
                ComboBox1.Items.Add(TipoV(indice))
            Next

            For indice1 = 1 To ComboBox1.Items.Count
                If ComboBox1.Items(indice1 - 1) = TipoSel Then
                    ComboBox1.SelectedIndex = indice1 - 1
                End If
            Next


            ComboBox3.Items.Clear()
            ComboBox3.Items.Add("EasySizer")
            EstraiPerSelezioneEb80(SerieDiProdottoV, NumeroSeriediProdottoV, 3, CylinderSizer.MinimoTuboEsterno)
            For indice = 1 To NumeroSeriediProdottoV
                ComboBox3.Items.Add(SerieDiProdottoV(indice))
            Next

            For indice1 = 1 To ComboBox3.Items.Count
                If ComboBox3.Items(indice1 - 1) = SerieDiProdottoSel Then
                    ComboBox3.SelectedIndex = indice1 - 1
                End If
            Next


            ComboBox4.Items.Clear()
            ComboBox4.Items.Add("EasySizer")
            EstraiPerSelezioneEb80(DenominazioneFunzionaleV, NumeroDenominazioneFunzionaleV, 4, CylinderSizer.MinimoTuboEsterno)
            For indice = 1 To NumeroDenominazioneFunzionaleV
                If InStr(UCase(DenominazioneFunzionaleV(indice)), "ALTA PORTATA") > 0 Or InStr(UCase(DenominazioneFunzionaleV(indice)), "HIGH FLOW") Then
                    ComboBox4.Items.Add(DenominazioneFunzionaleV(indice) & " D 10/8")
                Else
                    ComboBox4.Items.Add(DenominazioneFunzionaleV(indice))
                End If
            Next

            For indice1 = 1 To ComboBox4.Items.Count
                If ComboBox4.Items(indice1 - 1) = DenominazioneFunzionaleSel Then
                    ComboBox4.SelectedIndex = indice1 - 1
                End If
            Next

            Cursor.Current = Cursors.Default

        End If
    End Sub

    ''' <summary>
    ''' Same rebuild for the product-series filter; types, way schemes and functional names are
    ''' refreshed while this list is kept.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox3.SelectedIndexChanged
        Dim indice As Long
        Dim indice1 As Integer
        If SerieDiProdottoSel <> ComboBox3.SelectedItem And Prima = False Then

            DataGridView1.RowCount = 1
            Cursor.Current = Cursors.WaitCursor

            SerieDiProdottoSel = ComboBox3.SelectedItem

            ComboBox1.Items.Clear()
            ComboBox1.Items.Add("EasySizer")
            EstraiPerSelezioneEb80(TipoV, NumeroTipov, 1, CylinderSizer.MinimoTuboEsterno)
            For indice = 1 To NumeroTipov
                ComboBox1.Items.Add(TipoV(indice))
            Next

            For indice1 = 1 To ComboBox1.Items.Count
                If ComboBox1.Items(indice1 - 1) = TipoSel Then
                    ComboBox1.SelectedIndex = indice1 - 1
                End If
            Next


            ComboBox2.Items.Clear()
            ComboBox2.Items.Add("EasySizer")
            EstraiPerSelezioneEb80(SchemaVieV, NumeroSchemaVieV, 2, CylinderSizer.MinimoTuboEsterno)
            For indice = 1 To NumeroSchemaVieV
                ComboBox2.Items.Add(SchemaVieV(indice))
            Next

            For indice1 = 1 To ComboBox2.Items.Count
                If ComboBox2.Items(indice1 - 1) = SchemaVieSel Then
                    ComboBox2.SelectedIndex = indice1 - 1
                End If
            Next


            ComboBox4.Items.Clear()
            ComboBox4.Items.Add("EasySizer")
            EstraiPerSelezioneEb80(DenominazioneFunzionaleV, NumeroDenominazioneFunzionaleV, 4, CylinderSizer.MinimoTuboEsterno)
            For indice = 1 To NumeroDenominazioneFunzionaleV
                If InStr(UCase(DenominazioneFunzionaleV(indice)), "ALTA PORTATA") > 0 Or InStr(UCase(DenominazioneFunzionaleV(indice)), "HIGH FLOW") Then
                    ComboBox4.Items.Add(DenominazioneFunzionaleV(indice) & " D 10/8")
                Else
                    ComboBox4.Items.Add(DenominazioneFunzionaleV(indice))
                End If
            Next

            For indice1 = 1 To ComboBox4.Items.Count
                If ComboBox4.Items(indice1 - 1) = DenominazioneFunzionaleSel Then
                    ComboBox4.SelectedIndex = indice1 - 1
                End If
            Next

        End If
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Same rebuild for the functional-name filter. The stored value includes any suffix added for
    ''' the high-flow names, and the rebuilt list gets the same suffix, so the reselection
    ''' comparisons match.
    ''' </summary>
    Private Sub ComboBox4_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox4.SelectedIndexChanged
        Dim indice As Long
        Dim indice1 As Integer
        If DenominazioneFunzionaleSel <> ComboBox4.SelectedItem And Prima = False Then

            DataGridView1.RowCount = 1
            Cursor.Current = Cursors.WaitCursor

            DenominazioneFunzionaleSel = ComboBox4.SelectedItem

            ComboBox1.Items.Clear()
            ComboBox1.Items.Add("EasySizer")
            EstraiPerSelezioneEb80(TipoV, NumeroTipov, 1, CylinderSizer.MinimoTuboEsterno)
            For indice = 1 To NumeroTipov
                ComboBox1.Items.Add(TipoV(indice))
            Next

            For indice1 = 1 To ComboBox1.Items.Count
                If ComboBox1.Items(indice1 - 1) = TipoSel Then
                    ComboBox1.SelectedIndex = indice1 - 1
                End If
            Next


            ComboBox2.Items.Clear()
            ComboBox2.Items.Add("EasySizer")
            EstraiPerSelezioneEb80(SchemaVieV, NumeroSchemaVieV, 2, CylinderSizer.MinimoTuboEsterno)
            For indice = 1 To NumeroSchemaVieV
                ComboBox2.Items.Add(SchemaVieV(indice))
            Next

            For indice1 = 1 To ComboBox2.Items.Count
                If ComboBox2.Items(indice1 - 1) = SchemaVieSel Then
                    ComboBox2.SelectedIndex = indice1 - 1
                End If
            Next


            ComboBox3.Items.Clear()
            ComboBox3.Items.Add("EasySizer")
            EstraiPerSelezioneEb80(SerieDiProdottoV, NumeroSeriediProdottoV, 3, CylinderSizer.MinimoTuboEsterno)
            For indice = 1 To NumeroSeriediProdottoV
                ComboBox3.Items.Add(SerieDiProdottoV(indice))
            Next

            For indice1 = 1 To ComboBox3.Items.Count
                If ComboBox3.Items(indice1 - 1) = SerieDiProdottoSel Then
                    ComboBox3.SelectedIndex = indice1 - 1
                End If
            Next


            Cursor.Current = Cursors.Default

        End If
    End Sub

    ''' <summary>
    ''' Lists the valves from the family extraction. It builds 1-based arrays with the translated
    ''' header texts at index 1 and valve n at index n+1, and loads them as grid rows starting at
    ''' row 0. It then marks the code cells and appends an image column whose cells open the data
    ''' sheet.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim NumeroElementi As Long
        Dim indice As Long
        Dim indicef As Integer
        Dim app(0) As String
        Dim appDes(0) As String
        Dim appPortata(0) As String
        Dim appPressione(0) As String
        Dim appScheda(0) As String
        Dim appAppoggio As String
        Dim appValvola As String

        Cursor.Current = Cursors.WaitCursor

        ' Fills the shared CodiciValvole, DescrizioneValvolav, PortataNominalev, Pressionev and
        ' PressioneVS arrays and the NumeroValvole count. All of them are read 1-based below, and
        ' again by the cell click handler through the row index.
        EstraiValvoleDaRadiceFamiglia1EB80(CodiciValvole, NumeroValvole)

        NumeroElementi = 0
        NumeroElementi = NumeroElementi + 1
        ReDim Preserve app(NumeroElementi)
        ReDim Preserve appDes(NumeroElementi)
        ReDim Preserve appPortata(NumeroElementi)
        ReDim Preserve appPressione(NumeroElementi)
        ReDim Preserve appScheda(NumeroElementi)

        app(NumeroElementi) = DaiLingua(Testo0076, "Seleziona valvola")
        appDes(NumeroElementi) = DaiLingua(Testo0018, "Descrizione")
        appPortata(NumeroElementi) = DaiLingua(Testo0070, "Portata")
        appPressione(NumeroElementi) = DaiLingua(Testo0071, "Pressione")
        appScheda(NumeroElementi) = DaiLingua(Testo0103, "Scheda tecnica")


        For indice = 1 To NumeroValvole
            appAppoggio = DescrizioneValvolav(indice)
            ' A description holding the § marker is shown with the text between its first two
            ' markers removed: "A§B§C" becomes "AC". With a single marker, as in "A§B", only the
            ' marker is dropped and the result is "AB".
            If InStr(appAppoggio, "§") <> 0 Then
                appValvola = Mid(appAppoggio, 1, InStr(appAppoggio, "§") - 1)
                appAppoggio = Mid(appAppoggio, InStr(appAppoggio, "§") + 1)
                appValvola = appValvola & Mid(appAppoggio, InStr(appAppoggio, "§") + 1)
            Else
                appValvola = DescrizioneValvolav(indice)
            End If
            NumeroElementi = NumeroElementi + 1
            ReDim Preserve app(NumeroElementi)
            ReDim Preserve appDes(NumeroElementi)
            ReDim Preserve appPortata(NumeroElementi)
            ReDim Preserve appPressione(NumeroElementi)
            ReDim Preserve appScheda(NumeroElementi)

            app(NumeroElementi) = CodiciValvole(indice)
            appDes(NumeroElementi) = appValvola
            appPortata(NumeroElementi) = FormatNumber(PortataNominalev(indice), DaiDecimaliUnitaStandard("Portata")) & " " & DaiUnitaStandard("Portata")

            ' Each pass overwrites the slot's shared description with the full text, markers kept.
            ' After the loop it holds the last listed valve's description, until a pick in the
            ' cell click handler replaces it.
            Select Case Tipologia
                Case 1
                    ValveCatalog.DescrizioneValvolaSelezionata1 = DescrizioneValvolav(indice)
                Case 2
                    ValveCatalog.DescrizioneValvolaSelezionata2 = DescrizioneValvolav(indice)
                Case 3
                    ValveCatalog.DescrizioneValvolaSelezionata3 = DescrizioneValvolav(indice)
            End Select

            ' A pressure of zero falls back to the text form of the pressure in PressioneVS, still
            ' followed by the standard unit.
            If Pressionev(indice) <> 0 Then
                appPressione(NumeroElementi) = FormatNumber(Pressionev(indice), DaiDecimaliUnitaStandard("Pressione")) & " " & DaiUnitaStandard("Pressione")
            Else
                appPressione(NumeroElementi) = PressioneVS(indice) & " " & DaiUnitaStandard("Pressione")
            End If
            appScheda(NumeroElementi) = DaiLingua(Testo0103, "Scheda tecnica")
        Next
        ' No row is left. The first added row, holding the header texts, becomes row 0 and
        ' valve n lands on row n.
        DataGridView1.RowCount = 0
        ' Setting the count to 4 also drops the image column appended by a previous click.
        ' Repeated clicks therefore end with five columns, not more.
        DataGridView1.ColumnCount = 4
        For indicef = 1 To NumeroElementi
            Dim newRow As String() = New String() {app(indicef), appDes(indicef), appPortata(indicef), appPressione(indicef)}
            Me.DataGridView1.Rows.Add(newRow)
        Next

        ' Every row from index 1 on, that is every valve row, gets a red code cell; these are the
        ' cells the click handler accepts as a pick.
        For Each row As DataGridViewRow In DataGridView1.Rows
            If row.Index >= 1 Then
                row.Cells(0).Style.BackColor = Color.Red()
            End If
        Next row

        ' The image column lands at index 4, which the click handler treats as a data-sheet
        ' request. Every row, header row included, shows image 0 of the list.
        Dim Colonnaimmagine As New DataGridViewImageColumn
        Colonnaimmagine.Image = ImageList1.Images.Item(0)
        Colonnaimmagine.HeaderText = DaiLingua(Testo0103, "Scheda tecnica")
        DataGridView1.Columns.Add(Colonnaimmagine)

        For Each row As DataGridViewRow In DataGridView1.Rows
            row.Cells(4).Value = ImageList1.Images.Item(0)
        Next

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Column 0 on a valve row (index above 0) picks that valve; column 4 on a valve row prints its
    ''' data sheet. Row 0 holds the header texts and is ignored. Row n maps to
    ''' DescrizioneValvolav(n) because Button1_Click puts valve n on row n, so the shared arrays
    ''' must still hold the last listing.
    ''' </summary>
    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
        Dim app As String = ""
        Dim colonna As Integer
        Dim riga As Integer
        Dim appDiComodo As String
        colonna = e.ColumnIndex
        riga = e.RowIndex
        If riga > 0 And colonna = 0 Then
            Select Case Tipologia
                Case 1
                    ' After a click on column 0, the current cell is the clicked code cell, so its
                    ' value is the valve code.
                    CodiceValvolaSelezionata1 = DataGridView1.CurrentCell.Value
                    ' The full description goes into both shared holders, while the caller's grid
                    ' gets the marker-stripped text built just below.
                    ValveCatalog.DescrizioneValvolaSelezionata1 = DescrizioneValvolav(riga)
                    PerOffline.DescrizioneValvolaSelezionata1 = DescrizioneValvolav(riga)
                    app = ValveCatalog.DescrizioneValvolaSelezionata1
                    appDiComodo = app
                    If InStr(appDiComodo, "§") <> 0 Then
                        app = Mid(appDiComodo, 1, InStr(appDiComodo, "§") - 1)
                        appDiComodo = Mid(appDiComodo, InStr(appDiComodo, "§") + 1)
                        app = app & Mid(appDiComodo, InStr(appDiComodo, "§") + 1)
                    Else
                        app = app
                    End If
                    ' The caller's target row is this slot's shared row number minus 3. Columns 0
                    ' to 3 of that row turn red, column 0 receives the code and column 3 the
                    ' description.
                    FormCheMiHaAperto(0, RigaPerUno - 3).Value = CodiceValvolaSelezionata1
                    FormCheMiHaAperto(3, RigaPerUno - 3).Value = app
                    FormCheMiHaAperto(0, RigaPerUno - 3).Style.BackColor = Color.Red
                    FormCheMiHaAperto(1, RigaPerUno - 3).Style.BackColor = Color.Red
                    FormCheMiHaAperto(2, RigaPerUno - 3).Style.BackColor = Color.Red
                    FormCheMiHaAperto(3, RigaPerUno - 3).Style.BackColor = Color.Red
                    ' Clearing the four filter values makes the next Load start again from the
                    ' fixed first item of each list.
                    TipoSel = ""
                    SchemaVieSel = ""
                    SerieDiProdottoSel = ""
                    DenominazioneFunzionaleSel = ""
                    Me.Close()
                Case 2
                    CodiceValvolaSelezionata2 = DataGridView1.CurrentCell.Value
                    ValveCatalog.DescrizioneValvolaSelezionata2 = DescrizioneValvolav(riga)
                    PerOffline.DescrizioneValvolaSelezionata2 = DescrizioneValvolav(riga)
                    app = ValveCatalog.DescrizioneValvolaSelezionata2
                    appDiComodo = app
                    If InStr(appDiComodo, "§") <> 0 Then
                        app = Mid(appDiComodo, 1, InStr(appDiComodo, "§") - 1)
                        appDiComodo = Mid(appDiComodo, InStr(appDiComodo, "§") + 1)
                        app = app & Mid(appDiComodo, InStr(appDiComodo, "§") + 1)
                    Else
                        app = app
                    End If
                    FormCheMiHaAperto(0, RigaPerDue - 3).Value = CodiceValvolaSelezionata2
                    FormCheMiHaAperto(3, RigaPerDue - 3).Value = app
                    FormCheMiHaAperto(0, RigaPerDue - 3).Style.BackColor = Color.Red
                    FormCheMiHaAperto(1, RigaPerDue - 3).Style.BackColor = Color.Red
                    FormCheMiHaAperto(2, RigaPerDue - 3).Style.BackColor = Color.Red
                    FormCheMiHaAperto(3, RigaPerDue - 3).Style.BackColor = Color.Red
                    TipoSel = ""
                    SchemaVieSel = ""
                    SerieDiProdottoSel = ""
                    DenominazioneFunzionaleSel = ""
                    Me.Close()

                Case 3
                    CodiceValvolaSelezionata3 = DataGridView1.CurrentCell.Value
                    ValveCatalog.DescrizioneValvolaSelezionata3 = DescrizioneValvolav(riga)
                    PerOffline.DescrizioneValvolaSelezionata3 = DescrizioneValvolav(riga)
                    app = ValveCatalog.DescrizioneValvolaSelezionata3
                    appDiComodo = app
                    If InStr(appDiComodo, "§") <> 0 Then
                        app = Mid(appDiComodo, 1, InStr(appDiComodo, "§") - 1)
                        appDiComodo = Mid(appDiComodo, InStr(appDiComodo, "§") + 1)
                        app = app & Mid(appDiComodo, InStr(appDiComodo, "§") + 1)
                    Else
                        app = app
                    End If
                    FormCheMiHaAperto(0, RigaPerTre - 3).Value = CodiceValvolaSelezionata3
                    FormCheMiHaAperto(3, RigaPerTre - 3).Value = app
                    FormCheMiHaAperto(0, RigaPerTre - 3).Style.BackColor = Color.Red
                    FormCheMiHaAperto(1, RigaPerTre - 3).Style.BackColor = Color.Red
                    FormCheMiHaAperto(2, RigaPerTre - 3).Style.BackColor = Color.Red
                    FormCheMiHaAperto(3, RigaPerTre - 3).Style.BackColor = Color.Red
                    TipoSel = ""
                    SchemaVieSel = ""
                    SerieDiProdottoSel = ""
                    DenominazioneFunzionaleSel = ""
                    Me.Close()
            End Select
        End If
        ' The code is read from column 0 of the clicked row, so the data sheet matches that row's
        ' valve whichever cell is current. All three slots do the same.
        If riga > 0 And colonna = 4 Then
            Select Case Tipologia
                Case 1
                    ValveCatalog.CodiceSelezionato = DataGridView1.Item(0, riga).Value
                    Call StampaSchedaTecnica(ValveCatalog.CodiceSelezionato)
                Case 2
                    ValveCatalog.CodiceSelezionato = DataGridView1.Item(0, riga).Value
                    Call StampaSchedaTecnica(ValveCatalog.CodiceSelezionato)
                Case 3
                    ValveCatalog.CodiceSelezionato = DataGridView1.Item(0, riga).Value
                    Call StampaSchedaTecnica(ValveCatalog.CodiceSelezionato)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Builds a PDF data sheet for one valve code and opens it in the Vedi_pdf form. It reads the
    ''' article row, then its technical features, from the database. It writes a file in the startup
    ''' folder with two images, a commercial table and a technical table, then shows it. Being
    ''' Shared, it needs no open instance of this form.
    ''' </summary>
    Friend Shared Sub StampaSchedaTecnica(ByVal Valvola As String)
        Dim AppoggioComando1 As OleDb.OleDbCommand
        Dim AppoggioConnessione1 As OleDb.OleDbConnection
        Dim AppoggioConnessione1Stringa As String
        Dim AppoggioComando1Stringa As String
        Dim TitoloOUT As iTextSharp.text.Paragraph

        Dim percorso As String = Application.StartupPath
        Dim document As iTextSharp.text.Document
        document = New iTextSharp.text.Document(iTextSharp.text.PageSize.A4)

        Dim AppoggioTitoli(0) As String
        Dim AppoggioCe As String = ""

        Dim AppoggioIdArt As Long
        Dim AppoggioCodiceEan As String = ""
        Dim AppoggioDescrizione As String = ""
        Dim AppoggioUnitaMisura As String = ""
        Dim DaScontrinoCartolaIDitem As Long = 0
        Dim AppoggioQInt As Long
        Dim AppoggioQOrd As Long
        Dim AppoggioIstruzione As String
        Dim NomeTabella As String
        Dim NomeRiga As String
        Dim NumMax As Long
        Dim AppoggioFile As String
        Dim AppoggioStringa As String
        Dim Immagine As iTextSharp.text.Image
        Dim Altezza As Long, Larghezza As Long
        Dim LarghezzaMM As Single, AltezzaMM As Single
        Dim Rapporto As Single
        Dim MyfileStream As System.IO.FileStream
        Dim percorsoHTML As String
        Dim AppoggioRigaOUT() As String
        Dim AppoggioRigaAppoggio() As String

        Dim RDRmw As OleDb.OleDbDataReader

        Dim Titoli() As String
        Dim Valore() As String
        Dim UnitaMisura() As String
        ReDim Titoli(0)
        ReDim Valore(0)
        ReDim UnitaMisura(0)
        Dim AppoggioDescrizioneValvola As String = ""
        Dim NumeroCaratteristicheTecniche As Integer = 0

        Dim AppoggioCodiceEsteso As String = ""

        Dim MieConnessioniString As String = ""
        ' The connection stays open across both readers and is closed only once the second reader
        ' is done.
        MieConnessioniString = DaiConnessioneMetalWork()
        AppoggioConnessione1 = New OleDb.OleDbConnection(MieConnessioniString)
        AppoggioConnessione1.Open()

        AppoggioComando1Stringa = ""
        ' Table names end with the first letter of LinguaInUso, so each language reads its own
        ' tables. The code is passed as a parameter, with Nothing turned into an empty string.
        NomeTabella = "B00" & Mid(LinguaInUso, 1, 1)

        AppoggioComando1Stringa = AppoggioComando1Stringa & " SELECT * "
        AppoggioComando1Stringa = AppoggioComando1Stringa & " from  " & NomeTabella & " where cod_art=?"
        AppoggioComando1 = New OleDb.OleDbCommand(AppoggioComando1Stringa, AppoggioConnessione1)
        AppoggioComando1.Parameters.AddWithValue("cod_art", If(Valvola, ""))
        RDRmw = AppoggioComando1.ExecuteReader

        ' If several rows match, the last one's values are kept. If none match, AppoggioIdArt
        ' stays 0, the texts stay empty and both quantities stay 0, because the defaults of 1 are
        ' set only inside the loop.
        While RDRmw.Read()
            AppoggioIdArt = RDRmw.Item("id_art")
            AppoggioDescrizioneValvola = ""
            AppoggioCodiceEan = ""
            AppoggioDescrizione = ""
            AppoggioQInt = 1
            AppoggioQOrd = 1
            AppoggioUnitaMisura = ""
            If Not IsDBNull(RDRmw.Item("descri_lunga")) Then
                AppoggioDescrizioneValvola = RDRmw.Item("descri_lunga")
            End If
            If Not IsDBNull(RDRmw.Item("cod_ean")) Then
                AppoggioCodiceEan = RDRmw.Item("cod_ean")
            End If
            If Not IsDBNull(RDRmw.Item("descri")) Then
                AppoggioDescrizione = RDRmw.Item("descri")
            End If
            If Not IsDBNull(RDRmw.Item("q_int")) Then
                AppoggioQInt = RDRmw.Item("q_int")
            End If
            If Not IsDBNull(RDRmw.Item("q_ord")) Then
                AppoggioQOrd = RDRmw.Item("q_ord")
            End If
            If Not IsDBNull(RDRmw.Item("umi")) Then
                AppoggioUnitaMisura = RDRmw.Item("umi")
            End If
        End While
        RDRmw.Close()


        AppoggioComando1Stringa = ""

        ' Features sit in a language table joined to a title table on ID_ITEM. The numeric article
        ' id is concatenated into the SQL, and rows come back sorted by title.
        NomeTabella = "BH1" & Mid(LinguaInUso, 1, 1)

        NomeRiga = "H1" & Mid(LinguaInUso, 1, 1)

        AppoggioComando1Stringa = "SELECT "
        AppoggioComando1Stringa = AppoggioComando1Stringa & NomeTabella & ".ID_ART, "
        AppoggioComando1Stringa = AppoggioComando1Stringa & NomeRiga & ".TITOLO, "
        AppoggioComando1Stringa = AppoggioComando1Stringa & NomeRiga & ".[UNITA DI MISURA],"
        AppoggioComando1Stringa = AppoggioComando1Stringa & NomeTabella & ".VALORE"
        AppoggioComando1Stringa = AppoggioComando1Stringa & " FROM " & NomeTabella
        AppoggioComando1Stringa = AppoggioComando1Stringa & " INNER JOIN " & NomeRiga
        AppoggioComando1Stringa = AppoggioComando1Stringa & " ON " & NomeTabella & ".ID_ITEM = " & NomeRiga & ".ID_ITEM"
        AppoggioComando1Stringa = AppoggioComando1Stringa & " where " & NomeTabella & ".id_art=" & AppoggioIdArt & " ORDER BY " & NomeRiga & ".TITOLO"

        AppoggioComando1 = New OleDb.OleDbCommand(AppoggioComando1Stringa, AppoggioConnessione1)
        RDRmw = AppoggioComando1.ExecuteReader

        ' Feature arrays are 1-based and grow one slot per row; a null column leaves its slot
        ' Nothing.
        While RDRmw.Read()
            NumeroCaratteristicheTecniche = NumeroCaratteristicheTecniche + 1
            ReDim Preserve Titoli(NumeroCaratteristicheTecniche)
            ReDim Preserve Valore(NumeroCaratteristicheTecniche)
            ReDim Preserve UnitaMisura(NumeroCaratteristicheTecniche)
            If Not IsDBNull(RDRmw.Item("titolo")) Then
                Titoli(NumeroCaratteristicheTecniche) = RDRmw.Item("titolo")
            End If

            If Not IsDBNull(RDRmw.Item("valore")) Then
                Valore(NumeroCaratteristicheTecniche) = RDRmw.Item("valore")
            End If

            If Not IsDBNull(RDRmw.Item("unita di misura")) Then
                UnitaMisura(NumeroCaratteristicheTecniche) = RDRmw.Item("unita di misura")
            End If

        End While
        RDRmw.Close()

        AppoggioConnessione1.Close()

        ' The sheet always goes to the same file name in the startup folder, and FileMode.Create
        ' overwrites the previous sheet.
        AppoggioFile = "chap0101.pdf"
        percorsoHTML = percorso & "\" & AppoggioFile
        MyfileStream = New System.IO.FileStream(percorsoHTML, IO.FileMode.Create)
        Dim writer1 As iTextSharp.text.pdf.PdfWriter = iTextSharp.text.pdf.PdfWriter.GetInstance(document, MyfileStream)


        document.Open()

        ' Each image is scaled to fit within 100 by 100 points and placed at an absolute position
        ' built from millimetre values through ConvertiMMInPixel. The logo goes near the top right
        ' and the second image further down on the left.
        Immagine = iTextSharp.text.Image.GetInstance(percorso & "\LogoMWBig.jpg")
        Larghezza = Immagine.Width
        Altezza = Immagine.Height
        LarghezzaMM = ConvertiMMInPixel(54)
        AltezzaMM = ConvertiMMInPixel(29)
        Rapporto = LarghezzaMM / Larghezza
        Immagine.ScaleToFit(100, 100)
        Immagine.Border = 15

        Immagine.SetAbsolutePosition(ConvertiMMInPixel(146), ConvertiMMInPixel(250))
        document.Add(Immagine)

        Immagine = iTextSharp.text.Image.GetInstance(percorso & "\vuoto.jpg")
        Larghezza = Immagine.Width
        Altezza = Immagine.Height
        LarghezzaMM = ConvertiMMInPixel(54)
        AltezzaMM = ConvertiMMInPixel(29)
        Rapporto = LarghezzaMM / Larghezza
        Immagine.ScaleToFit(100, 100)
        Immagine.Border = 15

        Immagine.SetAbsolutePosition(ConvertiMMInPixel(10), ConvertiMMInPixel(220))
        document.Add(Immagine)

        ' The date line is the first 10 characters of the current date-time as text, so its layout
        ' follows the system culture.
        document.Add(New iTextSharp.text.Paragraph(Mid(Now, 1, 10)))
        Dim BaseFont As iTextSharp.text.Font = iTextSharp.text.FontFactory.GetFont("Courier", 7)
        Dim BaseFontTitolo As iTextSharp.text.Font = iTextSharp.text.FontFactory.GetFont("Courier", 12)

        document.Add(New iTextSharp.text.Paragraph("EasySizer 2.1.1 " & DaiLingua(Testo0103, "Scheda tecnica"), BaseFontTitolo))
        document.Add(New iTextSharp.text.Paragraph(Valvola, BaseFontTitolo))
        document.Add(iTextSharp.text.Chunk.NEWLINE)
        document.Add(iTextSharp.text.Chunk.NEWLINE)
        document.Add(iTextSharp.text.Chunk.NEWLINE)
        document.Add(iTextSharp.text.Chunk.NEWLINE)
        document.Add(iTextSharp.text.Chunk.NEWLINE)
        document.Add(iTextSharp.text.Chunk.NEWLINE)

        document.Add(New iTextSharp.text.Paragraph(DaiLingua(Testo0104, "Caratteristiche commerciali"), BaseFontTitolo))

        Dim NumeroRigheOut As Long
        Dim RigheOutTitoli() As String
        Dim RigheOutCorrispondenza() As String
        Dim indice As Long
        Dim indice1 As Integer

        NumeroRigheOut = 0
        ReDim RigheOutTitoli(0)
        ReDim RigheOutCorrispondenza(0)

        ' Commercial rows are built 1-based as title and value pairs: EAN code, short description,
        ' pack quantity, minimum order and unit of measure.
        NumeroRigheOut = NumeroRigheOut + 1
        ReDim Preserve RigheOutTitoli(NumeroRigheOut)
        ReDim Preserve RigheOutCorrispondenza(NumeroRigheOut)
        RigheOutTitoli(NumeroRigheOut) = DaiLingua(Testo0105, "Codice Ean")
        RigheOutCorrispondenza(NumeroRigheOut) = AppoggioCodiceEan

        NumeroRigheOut = NumeroRigheOut + 1
        ReDim Preserve RigheOutTitoli(NumeroRigheOut)
        ReDim Preserve RigheOutCorrispondenza(NumeroRigheOut)
        RigheOutTitoli(NumeroRigheOut) = DaiLingua(Testo0106, "Descrizione sintetica")
        RigheOutCorrispondenza(NumeroRigheOut) = AppoggioDescrizione

        NumeroRigheOut = NumeroRigheOut + 1
        ReDim Preserve RigheOutTitoli(NumeroRigheOut)
        ReDim Preserve RigheOutCorrispondenza(NumeroRigheOut)
        RigheOutTitoli(NumeroRigheOut) = DaiLingua(Testo0107, "Q.tà per confezione")
        ' Quantities are formatted with no decimals and with digit grouping, e.g. 1000 shows as
        ' "1,000" or "1.000" depending on culture.
        RigheOutCorrispondenza(NumeroRigheOut) = FormatNumber(AppoggioQInt, 0, True, False, True)

        NumeroRigheOut = NumeroRigheOut + 1
        ReDim Preserve RigheOutTitoli(NumeroRigheOut)
        ReDim Preserve RigheOutCorrispondenza(NumeroRigheOut)
        RigheOutTitoli(NumeroRigheOut) = DaiLingua(Testo0108, "Q.tà minima ordine")
        RigheOutCorrispondenza(NumeroRigheOut) = FormatNumber(AppoggioQOrd, 0, True, False, True)

        AppoggioUnitaMisura = ""
        NumeroRigheOut = NumeroRigheOut + 1
        ReDim Preserve RigheOutTitoli(NumeroRigheOut)
        ReDim Preserve RigheOutCorrispondenza(NumeroRigheOut)
        RigheOutTitoli(NumeroRigheOut) = DaiLingua(Testo0109, "Unità di misura")
        RigheOutCorrispondenza(NumeroRigheOut) = AppoggioUnitaMisura

        ' Two equal-width columns without borders; each pair of cells added below fills one row,
        ' title then value.
        Dim f As New iTextSharp.text.Table(2)
        f.DisableBorderSide(-1)
        f.DefaultCellBorder = 0
        f.Dimension.SetSize(800, 1000)
        f.SetWidths({500, 500})

        For indice = 1 To NumeroRigheOut
            f.AddCell(New iTextSharp.text.Phrase(RigheOutTitoli(indice), BaseFont))
            f.AddCell(New iTextSharp.text.Phrase(RigheOutCorrispondenza(indice), BaseFont))
        Next


        document.Add(f)

        document.Add(New iTextSharp.text.Paragraph("", BaseFontTitolo))
        document.Add(New iTextSharp.text.Paragraph("", BaseFontTitolo))

        document.Add(New iTextSharp.text.Paragraph(DaiLingua(Testo0110, "Caratteristiche tecniche"), BaseFontTitolo))

        ' Technical rows are filled one ahead: the next slot is grown before the loop and after
        ' each entry. NumeroRigheOut equals the loop counter when an entry is written, so feature
        ' k lands in row k as value, space, unit.
        NumeroRigheOut = 0
        ReDim RigheOutTitoli(0)
        ReDim RigheOutCorrispondenza(0)

        NumeroRigheOut = NumeroRigheOut + 1
        ReDim Preserve RigheOutTitoli(NumeroRigheOut)
        ReDim Preserve RigheOutCorrispondenza(NumeroRigheOut)

        For indice1 = 1 To NumeroCaratteristicheTecniche
            RigheOutTitoli(NumeroRigheOut) = Titoli(indice1)
            RigheOutCorrispondenza(NumeroRigheOut) = Valore(indice1) & " " & UnitaMisura(NumeroRigheOut)

            NumeroRigheOut = NumeroRigheOut + 1
            ReDim Preserve RigheOutTitoli(NumeroRigheOut)
            ReDim Preserve RigheOutCorrispondenza(NumeroRigheOut)
        Next

        Dim f1 As New iTextSharp.text.Table(2)
        f1.DisableBorderSide(-1)
        f1.DefaultCellBorder = 0
        f1.Dimension.SetSize(800, 1000)
        f1.SetWidths({500, 500})

        For indice = 1 To NumeroRigheOut
            f1.AddCell(New iTextSharp.text.Phrase(RigheOutTitoli(indice), BaseFont))
            f1.AddCell(New iTextSharp.text.Phrase(RigheOutCorrispondenza(indice), BaseFont))
        Next


        document.Add(f1)


        ' The document is closed before its stream so all content is written out; the file path is
        ' then handed to the viewer form, which is shown.
        document.Close()
        MyfileStream.Close()

        Vedi_pdf.NomeFIlePdf = percorsoHTML

        Vedi_pdf.Show()

    End Sub

    Private Sub Label7_Click(sender As Object, e As EventArgs) Handles Label7.Click

    End Sub

    ''' <summary>
    ''' Keeps the grid 30 pixels narrower than the form whenever it is resized, matching Load.
    ''' </summary>
    Private Sub SelezionaValvola_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Me.DataGridView1.Width = Me.Width - 30

    End Sub
End Class
