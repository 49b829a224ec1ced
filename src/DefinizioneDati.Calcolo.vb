' Sizes a pneumatic cylinder from the motion data already held in CylinderSizer and shows up to
' three alternative solutions, each as a title label above a four-column grid. The click handler
' first clears the form and the selection state shared through PerOffline, ValveCatalog and
' CylinderCatalog. It then runs the CylinderSizer steps in a fixed order: impact speed,
' accelerating and total force, minimum and normalized bore, recalculation at that bore,
' absorbable kinetic energy, and flow. It reads long descriptions of chosen valves and cylinders
' from the OLE DB catalog and fills three sets of four parallel string arrays: normal, uncushioned
' and externally cushioned. It then hands the results to PerOffline and SelezionaValvola and lays
' out labels, grids and selection buttons from the row positions recorded while filling.
Imports System.Data.OleDb


Partial Public Class DefinizioneDati
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole calculation on every click of Button8. Each CylinderSizer call reads fields
    ''' written by the call before it, so the order of calls below has to be kept. Any early Exit
    ''' Sub leaves the form in the cleared, hidden state set at the top, with only a message box
    ''' shown.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        ' These locals receive the outputs of RicalcolaDatiDadiametroDefinito and are copied into
        ' CylinderSizer fields after each call. Every later call overwrites them, so they only
        ' ever hold the values of the most recent recalculation.
        Dim Accelerazione, EnergiaCinetica, EnergiaCineticaConAmmortizzo, EnergiaCineticaNoAmmortizzo, ForzaRealeDiSpinta, ForzaTeoricaDiSpinta As Single
        Dim VelocitaMassimaPistone, ForzaTeoricaDiFrizione, ForzaTeoricaDiAccelerazione As Single
        ' SpinCalcoli, SpinCalcoliNa and SpinCalcoliEs are the last filled index of the first,
        ' second and third table's arrays. As locals they start at 0 on every click and grow by
        ' one for each row written. A value of 0 at the end means that table is not shown.
        Dim SpinCalcoli, SpinCalcoliNa, SpinCalcoliEs As Long
        Dim VelocitaNolimitata As Boolean
        ' Both start at 0 on every click and are handed to the cylinder sizing routines. Each
        ' table writes its tube, valve, Kv and Dn rows only when both equal 1 at the moment that
        ' table is built. Otherwise it writes a single no-solution valve row.
        Dim TipoRisultatoAmmortizzoAl, TipoRisultatoPortataAl As Long
        ' Each table uses four arrays indexed together. RigheSoluzioni is the description column,
        ' RigheWord the value, RigheExcel the unit and RigheCalcolo the note, matching the header
        ' row written for each table. Index 0 is never filled. Entry 1 becomes the label title and
        ' entries from 2 upward become grid rows.
        Dim RigheSoluzioni(), RigheWord(), RigheExcel(), RigheCalcolo() As String
        Dim RigheSoluzioniNA(), RigheWordNA(), RigheExcelNA(), RigheCalcoloNA() As String
        Dim RigheSoluzioniES(), RigheWordES(), RigheExcelES(), RigheCalcoloES() As String
        Dim RisultatoVerificaDati As Long
        Dim Decimale As Integer
        Dim StringaConmodifica, CarattereSBarrato As String
        Dim yTop As Single
        Dim SpinNew As Integer
        Dim StringaCollegamento As String
        Dim MioSql, MioSqlFamiglia, PrefissoCat As String
        Dim MiocommandSql, MiocommandSqlFamiglia As OleDbCommand
        Dim RisultatoReader, RisultatoReaderFamiglia As OleDbDataReader
        Dim DescrizioneValvola1, DescrizioneValvola2, DescrizioneValvola3 As String
        Dim IdSerie1, IdFamigliaValvola As Long
        Dim SpinScarica As Long
        Dim messaggioStampa As DialogResult
        Dim FlagMemorizzazione As Boolean
        Dim RigaDati() As String
        Dim SpinFor As DataGridViewRow
        Dim PosizioneIniziale As System.Drawing.Point

        ' The catalog queries and all calculations run on the UI thread, so the wait cursor is the
        ' only feedback until the tables appear.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' rendo le label non visibili
        Label19.Visible = False
        Label20.Visible = False
        Label21.Visible = False
        ' pulisco le tabelle
        DataGridView1.RowCount = 1
        DataGridView2.RowCount = 1
        DataGridView3.RowCount = 1
        ' Pulisco le altezze di tutte le tabelle utilizzate
        DataGridView1.Height = 24
        DataGridView2.Height = 24
        DataGridView3.Height = 24
        'rendo tutte le tabelle non visibili
        DataGridView1.Visible = False
        DataGridView2.Visible = False
        DataGridView3.Visible = False
        ' All six selection buttons are hidden here. They reappear only where a grid row index
        ' matches a recorded row position in the button loops at the end.
        Button2.Visible = False
        Button3.Visible = False
        Button4.Visible = False
        Button5.Visible = False
        Button6.Visible = False
        Button7.Visible = False
        'pulisco le altezze dei bottoni
        Button2.Height = 20
        Button3.Height = 20
        Button4.Height = 20
        Button5.Height = 20
        Button6.Height = 20
        Button7.Height = 20

        ' Repaints now so the cleared and hidden state is visible before the long calculation
        ' blocks the message loop.
        Me.Refresh()
        ' pulisco le variabili utilizzate per la preselezione delle valvole
        PerOffline.DiametroNominaleRiga1c = 0
        PerOffline.TipologiaRiga1c = ""
        PerOffline.DiametroNominaleRiga2c = 0
        PerOffline.TipologiaRiga2c = ""
        PerOffline.DiametroNominaleRiga3c = 0
        PerOffline.TipologiaRiga3c = ""

        ' Filters and chosen valve codes are emptied here. Any code tested further down in this
        ' handler can only have been set by a call made after this reset.
        ValveCatalog.TipoSel = ""
        ValveCatalog.SchemaVieSel = ""
        ValveCatalog.SerieDiProdottoSel = ""
        ValveCatalog.DenominazioneFunzionaleSel = ""
        ' The forced quick-exhaust flag is cleared here. If the data check passes, it is copied
        ' again from ValvolaScaricoRapido before the first calculation.
        CylinderSizer.ValvolaScaricoRapidoForzata = False
        ' pulisco i codici della valvole selezionate e le relative memorie
        ValveCatalog.CodiceValvolaSelezionata1 = ""
        ValveCatalog.CodiceValvolaSelezionata2 = ""
        ValveCatalog.CodiceValvolaSelezionata3 = ""
        ValveCatalog.DescrizioneValvolaSelezionata1 = ""
        ValveCatalog.DescrizioneValvolaSelezionata2 = ""
        ValveCatalog.DescrizioneValvolaSelezionata3 = ""
        ' pulisco i codici e le descrizioni dei cilindri selezionati
        CylinderCatalog.CodiceCilindroSelezionato1 = ""
        CylinderCatalog.CodiceCilindroSelezionato2 = ""
        CylinderCatalog.CodiceCilindroSelezionato3 = ""
        CylinderCatalog.DescrizioneCilindroSelezionato1 = ""
        CylinderCatalog.DescrizioneCilindroSelezionato2 = ""
        CylinderCatalog.DescrizioneCilindroSelezionato3 = ""

        PerOffline.DescrizioneValvolaSelezionata1 = ""
        PerOffline.DescrizioneValvolaSelezionata2 = ""
        PerOffline.DescrizioneValvolaSelezionata3 = ""

        ' VerificaDati runs before the three PerOffline bores are zeroed. Any nonzero result skips
        ' the whole calculation without a message from this handler, so the form stays cleared.
        RisultatoVerificaDati = VerificaDati()
        ' Each solution type's bore is zeroed, so after this run only the tables actually built
        ' have written a bore.
        PerOffline.AlesaggioSenzaAmmortizzo = 0
        PerOffline.AlesaggioConAmmorizzoPneumatico = 0
        PerOffline.AlesaggioConAmmortizzoEsterno = 0
        If RisultatoVerificaDati = 0 Then
            ' se ritorno 0 allora il test è superato nessun problema
            ' azzero la prima riga di risultati
            DataGridView1.RowCount = 1
            'calcolo iniziale senza forzatura scarico rapido
            Me.Refresh()
            ' Debugga is switched off for every calculation started from this button.
            CylinderSizer.Debugga = False
            ' diamo il valore della valvola assegnata nella finestra per le opzioni...
            CylinderSizer.ValvolaScaricoRapidoForzata = CylinderSizer.ValvolaScaricoRapido

            'verifico velocità impatto
            CylinderSizer.VerificaVelocitaDiImpatto(CylinderSizer.Pressionedialimentazione, CylinderSizer.ForzaEsterna, CylinderSizer.Massa, CylinderSizer.AngoloALfa, CylinderSizer.Coefficientediattrito, CylinderSizer.Corsadilavoro, CylinderSizer.Tempoperunacorsa, VelocitaNolimitata)

            ' VerificaVelocitaDiImpatto gets pressure, external force, mass, angle, friction
            ' coefficient, stroke and stroke time. VelocitaNolimitata is a local Boolean that
            ' starts False, so the handler stops here unless that call sets it True. The same flag
            ' is reused by the later energy check.
            If VelocitaNolimitata = False Then
                MsgBox(Traduci.DaiLingua(Traduci.Testo0079, "Non si trova nessuna soluzione aumentare il tempo T"), , )
                Exit Sub
            Else

                ' procedo al calcolo della forza di accelerazione
                CylinderSizer.CalcolaForzaDiaccelerazione(CylinderSizer.Massa, CylinderSizer.Accelerazione, CylinderSizer.ForzaAccelerazione)
                ' procedo al calcolo della forza  totale
                CylinderSizer.CalcolaForzaTotale(CylinderSizer.Coefficientediattrito, CylinderSizer.AngoloALfa, CylinderSizer.Massa, CylinderSizer.ForzaEsterna, CylinderSizer.ForzaAccelerazione, CylinderSizer.ForzaTotale)

                ' procedo al calcolo del diametro minimo
                CylinderSizer.CalcolaDiametroMinimo(CylinderSizer.ForzaTotale, CylinderSizer.Pressionedialimentazione, CylinderSizer.DiametroMinimo)
                ' verifico la presenza di soluzioni nel catalogo con controllo sul diametro massimo del cilindro
                If CylinderSizer.DiametroMinimo > CylinderSizer.MaxCilindroNormalizzato Then
                    ' Reached after the accelerating force, the total force and the minimum bore
                    ' have been computed, each call feeding the next through CylinderSizer fields.
                    ' The run stops when that minimum exceeds MaxCilindroNormalizzato. The literal
                    ' passed to DaiLingua is fixed text and does not read that field.
                    MsgBox(Traduci.DaiLingua(Traduci.Testo0225, "Minimo diametro > 200 mm"), , )
                    Exit Sub
                End If
                ' determino il nuovo diametro normalizzato del cilindro
                CylinderSizer.TrovaDiametroNormalizzato(CylinderSizer.DiametroMinimo, CylinderSizer.DiametroNormalizzato, CylinderSizer.NuovoDiametroNormalizzato)

                ' SE SELEZIONATO UN ALESAGGIO DIVERSO DA Zero VERIFICO LA VIEABILITa' DELLA SOLUZIONE SU CATALOGO
                If CylinderSizer.AlesaggioCilindro <> 0 And CylinderSizer.NuovoDiametroNormalizzato > CylinderSizer.AlesaggioCilindro Then
                    ' AlesaggioCilindro = 0 means no bore was chosen, so no check applies.
                    ' Otherwise the chosen bore must be at least the normalized bore found by
                    ' TrovaDiametroNormalizzato. For example, a computed 63 with a chosen 50 stops
                    ' here, while a chosen 80 continues. VB And evaluates both sides, but both
                    ' sides are plain comparisons.
                    MsgBox(Traduci.DaiLingua(Traduci.Testo0096, "ALesaggio cilindro scelto non sufficiente"), , )
                    Exit Sub
                End If


                ' ricalcolo il diametro minimo con il nuovo cilindro

                CylinderSizer.RicalcolaDatiDadiametroDefinito(CylinderSizer.NuovoDiametroNormalizzato, CylinderSizer.Pressionedialimentazione, CylinderSizer.ForzaEsterna, CylinderSizer.Massa, CylinderSizer.AngoloALfa, CylinderSizer.Coefficientediattrito, CylinderSizer.Corsadilavoro, CylinderSizer.Tempoperunacorsa, ForzaTeoricaDiSpinta, ForzaRealeDiSpinta, Accelerazione, ForzaTeoricaDiAccelerazione, ForzaTeoricaDiFrizione, VelocitaMassimaPistone, EnergiaCinetica, CylinderSizer.ForzaAccelerazione, CylinderSizer.ForzaTotale)

                ' RicalcolaDatiDadiametroDefinito repeats the force, acceleration, speed and
                ' energy calculation at the normalized bore. Its results are stored in the St
                ' fields for the first table. Accelerazione and EnergiaCinetica are shared fields
                ' that later recalculations for other bores overwrite.
                CylinderSizer.ForzaTeoricaDiSpintaSt = ForzaTeoricaDiSpinta
                CylinderSizer.ForzaRealeDiSpintaSt = ForzaRealeDiSpinta
                CylinderSizer.VelocitaMassimaPistoneSt = VelocitaMassimaPistone
                CylinderSizer.Accelerazione = Accelerazione
                CylinderSizer.EnergiaCinetica = EnergiaCinetica

                ' verifico la possibilità del calcolo senza ammortizzo 

                If CylinderSizer.RicalcoloEnergiaCinetica = True Then
                    ' RicalcoloEnergiaCinetica chooses between two variants of the
                    ' absorbable-energy check. Both take the kinetic energy and the normalized
                    ' bore and write three outputs: TipoRisultatoAmmortizzo,
                    ' DiametroCilindroNoAmmortizzo and VelocitaNolimitata. The tables below map
                    ' TipoRisultatoAmmortizzo 0 to no usable cylinder, 1 to no cushioning and 2 to
                    ' pneumatic cushioning.
                    CylinderSizer.VerificaEnergiaCineticaAssorbibilenew(CylinderSizer.EnergiaCinetica, CylinderSizer.NuovoDiametroNormalizzato, CylinderSizer.TipoRisultatoAmmortizzo, CylinderSizer.DiametroCilindroNoAmmortizzo, VelocitaNolimitata)
                Else

                    CylinderSizer.VerificaEnergiaCineticaAssorbibile(CylinderSizer.EnergiaCinetica, CylinderSizer.NuovoDiametroNormalizzato, CylinderSizer.TipoRisultatoAmmortizzo, CylinderSizer.DiametroCilindroNoAmmortizzo, VelocitaNolimitata)
                End If
                ' Second stop point on the same flag. The energy check can clear
                ' VelocitaNolimitata even though the impact check passed.
                If VelocitaNolimitata = False Then
                    MsgBox(Traduci.DaiLingua(Traduci.Testo0079, "Non si trova nessuna soluzione aumentare il tempo T"), , )

                    Exit Sub
                End If
                ' richiamo le routine di ricalcolo automatico dei dati

                If CylinderSizer.DiametroCilindroNoAmmortizzo = CylinderSizer.NuovoDiametroNormalizzato Then
                    ' When the bore found without cushioning equals the normalized bore, both
                    ' alternatives are zeroed. The second table needs DiametroCilindroNoAmmortizzo
                    ' <> 0 and the third needs DiametroCilindroAmmortizzoEsterno <> 0, so neither
                    ' of them appears.
                    CylinderSizer.DiametroCilindroNoAmmortizzo = 0
                    CylinderSizer.DiametroCilindroAmmortizzoEsterno = 0

                End If


                ' The recalculation at the normalized bore is repeated after the energy check and
                ' its outputs copied again. The St fields and shared fields therefore reflect this
                ' bore before the flow calculation reads them.
                CylinderSizer.RicalcolaDatiDadiametroDefinito(CylinderSizer.NuovoDiametroNormalizzato, CylinderSizer.Pressionedialimentazione, CylinderSizer.ForzaEsterna, CylinderSizer.Massa, CylinderSizer.AngoloALfa, CylinderSizer.Coefficientediattrito, CylinderSizer.Corsadilavoro, CylinderSizer.Tempoperunacorsa, ForzaTeoricaDiSpinta, ForzaRealeDiSpinta, Accelerazione, ForzaTeoricaDiAccelerazione, ForzaTeoricaDiFrizione, VelocitaMassimaPistone, EnergiaCinetica, CylinderSizer.ForzaAccelerazione, CylinderSizer.ForzaTotale)

                CylinderSizer.ForzaTeoricaDiSpintaSt = ForzaTeoricaDiSpinta
                CylinderSizer.ForzaRealeDiSpintaSt = ForzaRealeDiSpinta
                CylinderSizer.VelocitaMassimaPistoneSt = VelocitaMassimaPistone
                CylinderSizer.Accelerazione = Accelerazione
                CylinderSizer.EnergiaCinetica = EnergiaCinetica

                ' Writes mean flow, maximum flow and TipoRisultatoPortata for the normalized bore,
                ' using pressure, stroke and stroke time.
                CylinderSizer.CalcolaPortataMassimaEMedia(CylinderSizer.Pressionedialimentazione, CylinderSizer.Corsadilavoro, CylinderSizer.NuovoDiametroNormalizzato, CylinderSizer.Tempoperunacorsa, CylinderSizer.PortataMedia, CylinderSizer.PortataMassima, CylinderSizer.TipoRisultatoPortata)

                ' On flow result 1 only the message is shown and all table building is skipped.
                ' Flow then falls through to the hand-off and display code with all three counters
                ' at 0, so no grid is filled.
                If CylinderSizer.TipoRisultatoPortata = 1 Then
                    MsgBox(Traduci.DaiLingua(Traduci.Testo0097, "Velocità eccessiva aumentare il tempo t"), , )
                Else
                    ' Any nonzero energy result, 1 or 2, recalculates again before the
                    ' pneumatic-cushion sizing routine is called.
                    If CylinderSizer.TipoRisultatoAmmortizzo <> 0 Then
                        CylinderSizer.RicalcolaDatiDadiametroDefinito(CylinderSizer.NuovoDiametroNormalizzato, CylinderSizer.Pressionedialimentazione, CylinderSizer.ForzaEsterna, CylinderSizer.Massa, CylinderSizer.AngoloALfa, CylinderSizer.Coefficientediattrito, CylinderSizer.Corsadilavoro, CylinderSizer.Tempoperunacorsa, ForzaTeoricaDiSpinta, ForzaRealeDiSpinta, Accelerazione, ForzaTeoricaDiAccelerazione, ForzaTeoricaDiFrizione, VelocitaMassimaPistone, EnergiaCinetica, CylinderSizer.ForzaAccelerazione, CylinderSizer.ForzaTotale)

                        CylinderSizer.ForzaTeoricaDiSpintaSt = ForzaTeoricaDiSpinta
                        CylinderSizer.ForzaRealeDiSpintaSt = ForzaRealeDiSpinta
                        CylinderSizer.VelocitaMassimaPistoneSt = VelocitaMassimaPistone
                        CylinderSizer.Accelerazione = Accelerazione
                        CylinderSizer.EnergiaCinetica = EnergiaCinetica

                        ' CalcoliCilindroConAmmortizzoPneumatico receives the quick-exhaust
                        ' setting and the two local result codes. The first table later tests
                        ' those codes to decide whether tube and valve rows are written.
                        CylinderSizer.CalcoliCilindroConAmmortizzoPneumatico(PerOffline.VietaScaricoRapido, TipoRisultatoPortataAl, TipoRisultatoAmmortizzoAl)
                    End If

                    ' azzero le variabili dedicate alla scrittura
                    SpinCalcoli = 0
                    SpinCalcoliNa = 0
                    SpinCalcoliEs = 0

                    ' ReDim to a single slot discards the previous arrays. Every later row uses
                    ' ReDim Preserve to grow the array by one, keeping what is already written.
                    ReDim RigheSoluzioni(0)
                    ReDim RigheWord(0)
                    ReDim RigheExcel(0)
                    ReDim RigheCalcolo(0)

                    ReDim RigheSoluzioniNA(0)
                    ReDim RigheWordNA(0)
                    ReDim RigheExcelNA(0)
                    ReDim RigheCalcoloNA(0)

                    ReDim RigheSoluzioniES(0)
                    ReDim RigheWordES(0)
                    ReDim RigheExcelES(0)
                    ReDim RigheCalcoloES(0)

                    ' RigaPerUno, RigaPerDue and RigaPerTre are not declared in this handler, so
                    ' they keep their values between clicks until reset here. They stay 0 unless a
                    ' table reaches its valve rows. The button loops at the end then look for row
                    ' index -2, which never exists.
                    RigaPerUno = 0
                    RigaPerDue = 0
                    RigaPerTre = 0


                    ' The C variants record the bore row of each table. They stay 0 when that
                    ' table has no bore row.
                    RigaPerUnoC = 0
                    RigaPerDueC = 0
                    RigaPerTreC = 0

                    ' pulisco tutte le varibili dedicate alla scrittura dei cataloghi
                    PerOffline.RigaCilindroscelto1 = 0
                    PerOffline.RigaCilindroScelto2 = 0
                    PerOffline.RigaCilindroScelto3 = 0
                    DescrizioneValvola1 = ""
                    DescrizioneValvola2 = ""
                    DescrizioneValvola3 = ""
                    ' recupero la connessione al catalogo
                    StringaCollegamento = Connessioni.DaiConnessioneCalreVan()
                    Dim Conn2 As New System.Data.OleDb.OleDbConnection(StringaCollegamento)
                    Conn2.Open()

                    ' recupero i dati relativi alle valvole selezionate
                    If ValveCatalog.CodiceValvolaSelezionata1 <> "" Then
                        ' A description already held in ValveCatalog is used as is and the catalog
                        ' query is skipped. IdSerie1 is then not refreshed here. The family query
                        ' below uses whatever an earlier lookup in this click left in it, or 0.
                        If ValveCatalog.DescrizioneValvolaSelezionata1 <> "" Then
                            DescrizioneValvola1 = ValveCatalog.DescrizioneValvolaSelezionata1

                        Else

                            MioSql = ""
                            ' The table name is "B00" plus the first character of
                            ' Traduci.LinguaInUso, so the catalog table read depends on the
                            ' language in use. Mid on an empty language string gives just "B00".
                            PrefissoCat = "B00" & Mid(Traduci.LinguaInUso, 1, 1)
                            MioSql = MioSql & " SELECT * "
                            MioSql = MioSql & " from  " & PrefissoCat
                            MioSql = MioSql & " where cod_art=?"

                            MiocommandSql = New OleDbCommand(MioSql, Conn2)
                            ' OleDbCommand parameters are positional, so the "?" name is not
                            ' matched. The single value fills the single placeholder in the WHERE
                            ' clause.
                            MiocommandSql.Parameters.AddWithValue("?", ValveCatalog.CodiceValvolaSelezionata1)
                            RisultatoReader = MiocommandSql.ExecuteReader

                            ' If several rows share the code, the loop keeps the description and
                            ' ID_art of the last row read. With no row, both stay as they were.
                            While RisultatoReader.Read
                                DescrizioneValvola1 = ""
                                ' A null descri_lunga leaves the description as the empty string
                                ' set just above, instead of failing on the DBNull conversion.
                                If IsDBNull(RisultatoReader.Item("descri_lunga")) = False Then
                                    DescrizioneValvola1 = RisultatoReader.Item("descri_lunga")

                                End If

                                ' ID_art links the article to its family row in bd1 in the query
                                ' below.
                                IdSerie1 = RisultatoReader.Item("ID_art")
                            End While

                            ' The reader is closed before the family query opens another reader on
                            ' the same connection.
                            RisultatoReader.Close()
                            RisultatoReader = Nothing

                        End If

                        MioSqlFamiglia = ""
                        MioSqlFamiglia = MioSqlFamiglia & " SELECT * "
                        ' The family query is built by concatenating the numeric IdSerie1 into the
                        ' text rather than using a parameter. If no earlier lookup set IdSerie1,
                        ' the query runs with 0.
                        MioSqlFamiglia = MioSqlFamiglia & " from  bd1" & " where id_art=" & IdSerie1
                        MiocommandSqlFamiglia = New OleDbCommand(MioSqlFamiglia, Conn2)
                        RisultatoReaderFamiglia = MiocommandSqlFamiglia.ExecuteReader
                        While RisultatoReaderFamiglia.Read
                            ' Last row wins. IdFamigliaValvola is also shared by all three valve
                            ' blocks and is never reset, so with no bd1 row it keeps the family
                            ' found for an earlier valve.
                            IdFamigliaValvola = RisultatoReaderFamiglia.Item("ID_fam")

                        End While
                        RisultatoReaderFamiglia.Close()
                        RisultatoReaderFamiglia = Nothing
                        ' Starts at 1, so index 0 of IndFamiglieValvoleEb80 is never compared. An
                        ' array with upper bound 0 gives no iterations and leaves the description
                        ' unprefixed.
                        For SpinScarica = 1 To ValveCatalog.IndFamiglieValvoleEb80.GetUpperBound(0)
                            If ValveCatalog.IndFamiglieValvoleEb80(SpinScarica) = IdFamigliaValvola Then
                                ' A matching family prefixes the translated series text (key
                                ' Testo0228) and a space to the description.
                                DescrizioneValvola1 = Traduci.DaiLingua(Traduci.Testo0228, "Serie EB 80") & " " & DescrizioneValvola1

                                StringaConmodifica = DescrizioneValvola1
                                ' The text between the first two "§" marks is dropped together
                                ' with both marks. For "abc§def§ghi" the first Mid gives "abc",
                                ' the remainder is "def§ghi", and appending the part after its "§"
                                ' gives "abcghi". With a single mark, "abc§def" becomes "abcdef",
                                ' because InStr returns 0 and Mid from 1 keeps the whole
                                ' remainder.
                                If InStr(StringaConmodifica, "§") <> 0 Then

                                    CarattereSBarrato = Mid(StringaConmodifica, 1, InStr(StringaConmodifica, "§") - 1)
                                    StringaConmodifica = Mid(StringaConmodifica, InStr(StringaConmodifica, "§") + 1)
                                    CarattereSBarrato = CarattereSBarrato & Mid(StringaConmodifica, InStr(StringaConmodifica, "§") + 1)

                                Else
                                    CarattereSBarrato = DescrizioneValvola1
                                End If
                                DescrizioneValvola1 = CarattereSBarrato

                                ' Exit For stops after the first matching family, so the prefix is
                                ' added at most once per valve.
                                Exit For

                            End If

                        Next
                    End If
                    ' Same lookup, family test and prefixing as for the first valve, writing
                    ' DescrizioneValvola2. IdSerie1 and IdFamigliaValvola carry over from the
                    ' first block.
                    If ValveCatalog.CodiceValvolaSelezionata2 <> "" Then
                        If ValveCatalog.DescrizioneValvolaSelezionata2 <> "" Then
                            DescrizioneValvola2 = ValveCatalog.DescrizioneValvolaSelezionata2

                        Else

                            MioSql = ""
                            PrefissoCat = "B00" & Mid(Traduci.LinguaInUso, 1, 1)
                            MioSql = MioSql & " SELECT * "
                            MioSql = MioSql & " from  " & PrefissoCat
                            MioSql = MioSql & " where cod_art=?"

                            MiocommandSql = New OleDbCommand(MioSql, Conn2)
                            MiocommandSql.Parameters.AddWithValue("?", ValveCatalog.CodiceValvolaSelezionata2)
                            RisultatoReader = MiocommandSql.ExecuteReader
                            While RisultatoReader.Read
                                DescrizioneValvola2 = ""
                                If IsDBNull(RisultatoReader.Item("descri_lunga")) = False Then
                                    DescrizioneValvola2 = RisultatoReader.Item("descri_lunga")
                                End If
                                IdSerie1 = RisultatoReader.Item("ID_art")
                            End While

                            RisultatoReader.Close()
                            RisultatoReader = Nothing
                        End If
                        MioSqlFamiglia = ""
                        MioSqlFamiglia = MioSqlFamiglia & " SELECT * "
                        MioSqlFamiglia = MioSqlFamiglia & " from  bd1" & " where id_art=" & IdSerie1
                        MiocommandSqlFamiglia = New OleDbCommand(MioSqlFamiglia, Conn2)
                        RisultatoReaderFamiglia = MiocommandSqlFamiglia.ExecuteReader
                        While RisultatoReaderFamiglia.Read
                            IdFamigliaValvola = RisultatoReaderFamiglia.Item("ID_fam")

                        End While
                        RisultatoReaderFamiglia.Close()
                        RisultatoReaderFamiglia = Nothing
                        For SpinScarica = 1 To ValveCatalog.IndFamiglieValvoleEb80.GetUpperBound(0)
                            If ValveCatalog.IndFamiglieValvoleEb80(SpinScarica) = IdFamigliaValvola Then
                                DescrizioneValvola2 = Traduci.DaiLingua(Traduci.Testo0228, "Serie EB 80") & " " & DescrizioneValvola2

                                StringaConmodifica = DescrizioneValvola2
                                If InStr(StringaConmodifica, "§") <> 0 Then

                                    CarattereSBarrato = Mid(StringaConmodifica, 1, InStr(StringaConmodifica, "§") - 1)
                                    StringaConmodifica = Mid(StringaConmodifica, InStr(StringaConmodifica, "§") + 1)
                                    CarattereSBarrato = CarattereSBarrato & Mid(StringaConmodifica, InStr(StringaConmodifica, "§") + 1)

                                Else
                                    CarattereSBarrato = DescrizioneValvola2
                                End If
                                DescrizioneValvola2 = CarattereSBarrato

                                Exit For

                            End If

                        Next
                    End If
                    ' Third repetition for DescrizioneValvola3, with the same carry-over of
                    ' IdSerie1 and IdFamigliaValvola from the earlier blocks.
                    If ValveCatalog.CodiceValvolaSelezionata3 <> "" Then
                        If ValveCatalog.DescrizioneValvolaSelezionata3 <> "" Then
                            DescrizioneValvola3 = ValveCatalog.DescrizioneValvolaSelezionata3

                        Else

                            MioSql = ""
                            PrefissoCat = "B00" & Mid(Traduci.LinguaInUso, 1, 1)
                            MioSql = MioSql & " SELECT * "
                            MioSql = MioSql & " from  " & PrefissoCat
                            MioSql = MioSql & " where cod_art=?"
                            MiocommandSql = New OleDbCommand(MioSql, Conn2)
                            MiocommandSql.Parameters.AddWithValue("?", ValveCatalog.CodiceValvolaSelezionata3)
                            RisultatoReader = MiocommandSql.ExecuteReader
                            While RisultatoReader.Read
                                DescrizioneValvola3 = ""
                                If IsDBNull(RisultatoReader.Item("descri_lunga")) = False Then
                                    DescrizioneValvola3 = RisultatoReader.Item("descri_lunga")
                                End If

                                IdSerie1 = RisultatoReader.Item("ID_art")
                            End While

                            RisultatoReader.Close()
                            RisultatoReader = Nothing
                        End If

                        MioSqlFamiglia = ""
                        MioSqlFamiglia = MioSqlFamiglia & " SELECT * "
                        MioSqlFamiglia = MioSqlFamiglia & " from  bd1" & " where id_art=" & IdSerie1
                        MiocommandSqlFamiglia = New OleDbCommand(MioSqlFamiglia, Conn2)
                        RisultatoReaderFamiglia = MiocommandSqlFamiglia.ExecuteReader

                        While RisultatoReaderFamiglia.Read
                            IdFamigliaValvola = RisultatoReaderFamiglia.Item("ID_fam")

                        End While
                        RisultatoReaderFamiglia.Close()
                        RisultatoReaderFamiglia = Nothing
                        For SpinScarica = 1 To ValveCatalog.IndFamiglieValvoleEb80.GetUpperBound(0)
                            If ValveCatalog.IndFamiglieValvoleEb80(SpinScarica) = IdFamigliaValvola Then
                                DescrizioneValvola3 = Traduci.DaiLingua(Traduci.Testo0228, "Serie EB 80") & " " & DescrizioneValvola3

                                StringaConmodifica = DescrizioneValvola3
                                If InStr(StringaConmodifica, "§") <> 0 Then

                                    CarattereSBarrato = Mid(StringaConmodifica, 1, InStr(StringaConmodifica, "§") - 1)
                                    StringaConmodifica = Mid(StringaConmodifica, InStr(StringaConmodifica, "§") + 1)
                                    CarattereSBarrato = CarattereSBarrato & Mid(StringaConmodifica, InStr(StringaConmodifica, "§") + 1)

                                Else
                                    CarattereSBarrato = DescrizioneValvola3
                                End If
                                DescrizioneValvola3 = CarattereSBarrato

                                Exit For

                            End If

                        Next
                    End If

                    ' recupero il dato relativo alla descrizione lunga del cilindro della prima riga
                    If CylinderCatalog.CodiceCilindroSelezionato1 <> "" And CylinderCatalog.DescrizioneCilindroSelezionato1 = "" Then
                        MioSql = ""
                        PrefissoCat = "B00" & Mid(Traduci.LinguaInUso, 1, 1)
                        MioSql = MioSql & " SELECT * "
                        MioSql = MioSql & " from  " & PrefissoCat
                        MioSql = MioSql & " where cod_art=?"
                        MiocommandSql = New OleDbCommand(MioSql, Conn2)
                        MiocommandSql.Parameters.AddWithValue("?", CylinderCatalog.CodiceCilindroSelezionato1)
                        RisultatoReader = MiocommandSql.ExecuteReader
                        While RisultatoReader.Read
                            If IsDBNull(RisultatoReader.Item("descri_lunga")) = False Then
                                CylinderCatalog.DescrizioneCilindroSelezionato1 = RisultatoReader.Item("descri_lunga")
                            End If
                        End While
                        RisultatoReader.Close()
                        RisultatoReader = Nothing
                    End If

                    ' recupero il dato relativo alla descrizione lunga del cilindro della seconda riga
                    If CylinderCatalog.CodiceCilindroSelezionato2 <> "" And CylinderCatalog.DescrizioneCilindroSelezionato2 = "" Then
                        ' Same query for the second cylinder, writing
                        ' DescrizioneCilindroSelezionato2.
                        MioSql = ""
                        PrefissoCat = "B00" & Mid(Traduci.LinguaInUso, 1, 1)
                        MioSql = MioSql & " SELECT * "
                        MioSql = MioSql & " from  " & PrefissoCat
                        MioSql = MioSql & " where cod_art=?"
                        MiocommandSql = New OleDbCommand(MioSql, Conn2)
                        MiocommandSql.Parameters.AddWithValue("?", CylinderCatalog.CodiceCilindroSelezionato2)
                        RisultatoReader = MiocommandSql.ExecuteReader
                        While RisultatoReader.Read
                            If IsDBNull(RisultatoReader.Item("descri_lunga")) = False Then
                                CylinderCatalog.DescrizioneCilindroSelezionato2 = RisultatoReader.Item("descri_lunga")
                            End If

                        End While
                        RisultatoReader.Close()
                        RisultatoReader = Nothing
                    End If

                    ' recupero il dato relativo alla descrizione lunga del cilindro della terza riga
                    If CylinderCatalog.CodiceCilindroSelezionato3 <> "" And CylinderCatalog.DescrizioneCilindroSelezionato3 = "" Then
                        ' Same query for the third cylinder. Its description is later shown in the
                        ' third table's selected-cylinder row.
                        MioSql = ""
                        PrefissoCat = "B00" & Mid(Traduci.LinguaInUso, 1, 1)
                        MioSql = MioSql & " SELECT * "
                        MioSql = MioSql & " from  " & PrefissoCat
                        MioSql = MioSql & " where cod_art=?"
                        MiocommandSql = New OleDbCommand(MioSql, Conn2)
                        MiocommandSql.Parameters.AddWithValue("?", CylinderCatalog.CodiceCilindroSelezionato3)
                        RisultatoReader = MiocommandSql.ExecuteReader
                        While RisultatoReader.Read
                            If IsDBNull(RisultatoReader.Item("descri_lunga")) = False Then
                                CylinderCatalog.DescrizioneCilindroSelezionato3 = RisultatoReader.Item("descri_lunga")
                            End If

                        End While
                        RisultatoReader.Close()
                        RisultatoReader = Nothing
                    End If

                    ' All catalog reads are done. The rest of the handler only builds arrays and
                    ' lays out controls.
                    Conn2.Close()

                    ' VERIFICO SOLUZIONI CON ZCL -----------------------------------------------------------------------------------------------------------
                    ''''''''''''''''''''''''''''''''''''''''''''''''''''' PRIMA RIGA TABELLA
                    If CylinderSizer.TipoRisultatoAmmortizzo = 0 And CylinderSizer.MetodologiaPerSoluzione <> 2 Then
                        ' Energy result 0 with MetodologiaPerSoluzione other than 2 writes only a
                        ' title at index 1. The first table then shows the no-usable-cylinder text
                        ' as its label and an empty grid.
                        SpinCalcoli = SpinCalcoli + 1

                        ReDim Preserve RigheSoluzioni(SpinCalcoli)
                        ReDim Preserve RigheWord(SpinCalcoli)
                        ReDim Preserve RigheExcel(SpinCalcoli)
                        ReDim Preserve RigheCalcolo(SpinCalcoli)


                        RigheSoluzioni(SpinCalcoli) = Traduci.DaiLingua(Traduci.Testo0048, "Nessun cilindro utilizzabile,riprovarecon un cilindro di alesaggio maggiore")
                        RigheWord(SpinCalcoli) = ""
                        RigheExcel(SpinCalcoli) = ""
                        RigheCalcolo(SpinCalcoli) = ""
                    End If

                    'VERIFICA SOLUZIONI AMMORTIZZO------------------------------------------------------------------------------------------------------------
                    If CylinderSizer.TipoRisultatoAmmortizzo >= 1 Then
                        ' VERIFICO VALVOLA SCARICO RAPIDO E SCARICO RAPIDO SELEZIONATA ENTRAMBI
                        If CylinderSizer.ValvolaScaricoRapidoForzata = True And PerOffline.VietaScaricoRapido = 2 And CylinderSizer.ValvolaScaricoRapido = False Then
                            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                            '   RICHIAMO LA ROUTINE IN CUI CONTENGO GLI STESSI DATI  MA UTILIZZO VALVOLA SCARICO RAPIDO
                            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                            PerOffline.VietaScaricoRapido = 0
                            ' Reached when the energy result is at least 1, VietaScaricoRapido is
                            ' 2 and quick exhaust is forced although the user option
                            ' ValvolaScaricoRapido is off. Since the forced flag was copied from
                            ' that option at the start, a later sizing call must have turned it
                            ' on. VietaScaricoRapido is set to 0 before asking and stays 0 on Yes.
                            messaggioStampa = MessageBox.Show(Traduci.DaiLingua(Traduci.Testo0080, "individuata soluzione con scarico rapido"), Traduci.DaiLingua(Traduci.Testo0231, "Soluzione possibile"), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            ' definisce i pulsanti Si e No con icona 'Punto Interrogativo'
                            If messaggioStampa = System.Windows.Forms.DialogResult.No Then
                                ' On No, quick exhaust is barred with VietaScaricoRapido = 1 and
                                ' the forced flag returns to the user option. The sizing chain is
                                ' then rerun from the impact check to the normalized bore without
                                ' it.
                                PerOffline.VietaScaricoRapido = 1
                                CylinderSizer.ValvolaScaricoRapidoForzata = CylinderSizer.ValvolaScaricoRapido
                                CylinderSizer.VerificaVelocitaDiImpatto(CylinderSizer.Pressionedialimentazione, CylinderSizer.ForzaEsterna, CylinderSizer.Massa, CylinderSizer.AngoloALfa, CylinderSizer.Coefficientediattrito, CylinderSizer.Corsadilavoro, CylinderSizer.Tempoperunacorsa, VelocitaNolimitata)
                                ' procedo al calcolo della forza di accelerazione
                                CylinderSizer.CalcolaForzaDiaccelerazione(CylinderSizer.Massa, CylinderSizer.Accelerazione, CylinderSizer.ForzaAccelerazione)
                                ' procedo al calcolo della forza  totale
                                CylinderSizer.CalcolaForzaTotale(CylinderSizer.Coefficientediattrito, CylinderSizer.AngoloALfa, CylinderSizer.Massa, CylinderSizer.ForzaEsterna, CylinderSizer.ForzaAccelerazione, CylinderSizer.ForzaTotale)
                                ' procedo al calcolo del diametro minimo
                                CylinderSizer.CalcolaDiametroMinimo(CylinderSizer.ForzaTotale, CylinderSizer.Pressionedialimentazione, CylinderSizer.DiametroMinimo)
                                ' determino il nuovo diametro normalizzato del cilindro
                                CylinderSizer.TrovaDiametroNormalizzato(CylinderSizer.DiametroMinimo, CylinderSizer.DiametroNormalizzato, CylinderSizer.NuovoDiametroNormalizzato)
                                ' ricalcolo il diametro minimo con il nuovo cilindro
                                CylinderSizer.RicalcolaDatiDadiametroDefinito(CylinderSizer.NuovoDiametroNormalizzato, CylinderSizer.Pressionedialimentazione, CylinderSizer.ForzaEsterna, CylinderSizer.Massa, CylinderSizer.AngoloALfa, CylinderSizer.Coefficientediattrito, CylinderSizer.Corsadilavoro, CylinderSizer.Tempoperunacorsa, ForzaTeoricaDiSpinta, ForzaRealeDiSpinta, Accelerazione, ForzaTeoricaDiAccelerazione, ForzaTeoricaDiFrizione, VelocitaMassimaPistone, EnergiaCinetica, CylinderSizer.ForzaAccelerazione, CylinderSizer.ForzaTotale)

                                ' The rerun's recalculation results replace the St fields and
                                ' shared values written by the first pass.
                                CylinderSizer.ForzaTeoricaDiSpintaSt = ForzaTeoricaDiSpinta
                                CylinderSizer.ForzaRealeDiSpintaSt = ForzaRealeDiSpinta
                                CylinderSizer.VelocitaMassimaPistoneSt = VelocitaMassimaPistone
                                CylinderSizer.Accelerazione = Accelerazione
                                CylinderSizer.EnergiaCinetica = EnergiaCinetica
                                If CylinderSizer.RicalcoloEnergiaCinetica = True Then
                                    CylinderSizer.VerificaEnergiaCineticaAssorbibilenew(CylinderSizer.EnergiaCinetica, CylinderSizer.NuovoDiametroNormalizzato, CylinderSizer.TipoRisultatoAmmortizzo, CylinderSizer.DiametroCilindroNoAmmortizzo, VelocitaNolimitata)
                                Else

                                    CylinderSizer.VerificaEnergiaCineticaAssorbibile(CylinderSizer.EnergiaCinetica, CylinderSizer.NuovoDiametroNormalizzato, CylinderSizer.TipoRisultatoAmmortizzo, CylinderSizer.DiametroCilindroNoAmmortizzo, VelocitaNolimitata)
                                End If
                                ' The rerun can fail the speed check even though the first pass
                                ' did not. The handler then stops with nothing displayed.
                                If VelocitaNolimitata = False Then
                                    MsgBox(Traduci.DaiLingua(Traduci.Testo0079, "Non si trova nessuna soluzione aumentare il tempo T"), , )
                                    Exit Sub
                                End If

                                ' Same rule as in the first pass: an uncushioned bore equal to the
                                ' normalized bore suppresses the second and third tables.
                                If CylinderSizer.DiametroCilindroNoAmmortizzo = CylinderSizer.NuovoDiametroNormalizzato Then
                                    CylinderSizer.DiametroCilindroNoAmmortizzo = 0
                                    CylinderSizer.DiametroCilindroAmmortizzoEsterno = 0
                                End If
                                ' Se  il risultato è ammortizzo ricalcolo i miei dati
                                CylinderSizer.RicalcolaDatiDadiametroDefinito(CylinderSizer.NuovoDiametroNormalizzato, CylinderSizer.Pressionedialimentazione, CylinderSizer.ForzaEsterna, CylinderSizer.Massa, CylinderSizer.AngoloALfa, CylinderSizer.Coefficientediattrito, CylinderSizer.Corsadilavoro, CylinderSizer.Tempoperunacorsa, ForzaTeoricaDiSpinta, ForzaRealeDiSpinta, Accelerazione, ForzaTeoricaDiAccelerazione, ForzaTeoricaDiFrizione, VelocitaMassimaPistone, EnergiaCinetica, CylinderSizer.ForzaAccelerazione, CylinderSizer.ForzaTotale)

                                CylinderSizer.ForzaTeoricaDiSpintaSt = ForzaTeoricaDiSpinta
                                CylinderSizer.ForzaRealeDiSpintaSt = ForzaRealeDiSpinta
                                CylinderSizer.VelocitaMassimaPistoneSt = VelocitaMassimaPistone
                                CylinderSizer.Accelerazione = Accelerazione
                                CylinderSizer.EnergiaCinetica = EnergiaCinetica

                                ' Flow is recomputed here for the rerun. Unlike the first pass,
                                ' its TipoRisultatoPortata is not tested before the tables are
                                ' built.
                                CylinderSizer.CalcolaPortataMassimaEMedia(CylinderSizer.Pressionedialimentazione, CylinderSizer.Corsadilavoro, CylinderSizer.NuovoDiametroNormalizzato, CylinderSizer.Tempoperunacorsa, CylinderSizer.PortataMedia, CylinderSizer.PortataMassima, CylinderSizer.TipoRisultatoPortata)

                                If CylinderSizer.TipoRisultatoAmmortizzo <> 0 Then
                                    CylinderSizer.RicalcolaDatiDadiametroDefinito(CylinderSizer.NuovoDiametroNormalizzato, CylinderSizer.Pressionedialimentazione, CylinderSizer.ForzaEsterna, CylinderSizer.Massa, CylinderSizer.AngoloALfa, CylinderSizer.Coefficientediattrito, CylinderSizer.Corsadilavoro, CylinderSizer.Tempoperunacorsa, ForzaTeoricaDiSpinta, ForzaRealeDiSpinta, Accelerazione, ForzaTeoricaDiAccelerazione, ForzaTeoricaDiFrizione, VelocitaMassimaPistone, EnergiaCinetica, CylinderSizer.ForzaAccelerazione, CylinderSizer.ForzaTotale)

                                    CylinderSizer.ForzaTeoricaDiSpintaSt = ForzaTeoricaDiSpinta
                                    CylinderSizer.ForzaRealeDiSpintaSt = ForzaRealeDiSpinta
                                    CylinderSizer.VelocitaMassimaPistoneSt = VelocitaMassimaPistone
                                    CylinderSizer.Accelerazione = Accelerazione
                                    CylinderSizer.EnergiaCinetica = EnergiaCinetica

                                    ' Cushion sizing runs again with VietaScaricoRapido now 1,
                                    ' rewriting the two local result codes that decide the first
                                    ' table's valve rows.
                                    CylinderSizer.CalcoliCilindroConAmmortizzoPneumatico(PerOffline.VietaScaricoRapido, TipoRisultatoPortataAl, TipoRisultatoAmmortizzoAl)
                                End If

                            Else
                                ' On Yes, the user option itself is switched on and RadioButton3
                                ' is checked. The results of the quick-exhaust calculation stay in
                                ' place and the option persists into later clicks.
                                CylinderSizer.ValvolaScaricoRapido = True
                                RadioButton3.Checked = True
                            End If
                        End If


                        '''''''''''''''''''''''''''''''''''''''''''''''''''' ZCL AMMORTIZZO PRIMA RIGA
                        If CylinderSizer.TipoRisultatoAmmortizzo = 2 And (CylinderSizer.AlesaggioCilindro = 0 Or CylinderSizer.AlesaggioCilindro = CylinderSizer.NuovoDiametroNormalizzato) Then
                            ' Title for energy result 2, written only when no bore was chosen or
                            ' the chosen bore equals the computed one. With a larger chosen bore
                            ' this title and the rows below are left out of the first table.
                            SpinCalcoli = SpinCalcoli + 1

                            ReDim Preserve RigheSoluzioni(SpinCalcoli)
                            ReDim Preserve RigheWord(SpinCalcoli)
                            ReDim Preserve RigheExcel(SpinCalcoli)
                            ReDim Preserve RigheCalcolo(SpinCalcoli)


                            RigheSoluzioni(SpinCalcoli) = Traduci.DaiLingua(Traduci.Testo0137, "Soluzione con Alesaggio minimo e ammortizzo pneumatico")
                            RigheWord(SpinCalcoli) = ""
                            RigheExcel(SpinCalcoli) = ""
                            RigheCalcolo(SpinCalcoli) = ""
                        End If

                        '''''''''''''''''''''''''''''''''''''''''''''''''''' ZCL NO AMMORTIZZO PRIMA RIGA
                        If CylinderSizer.TipoRisultatoAmmortizzo = 1 And (CylinderSizer.AlesaggioCilindro = 0 Or CylinderSizer.AlesaggioCilindro = CylinderSizer.NuovoDiametroNormalizzato) Then
                            ' Title for energy result 1 under the same bore condition. Results 1
                            ' and 2 are exclusive, so at most one title reaches index 1.
                            SpinCalcoli = SpinCalcoli + 1

                            ReDim Preserve RigheSoluzioni(SpinCalcoli)
                            ReDim Preserve RigheWord(SpinCalcoli)
                            ReDim Preserve RigheExcel(SpinCalcoli)
                            ReDim Preserve RigheCalcolo(SpinCalcoli)

                            ' imposto i primi due dati delle righe di stampa word e excel
                            RigheSoluzioni(SpinCalcoli) = Traduci.DaiLingua(Traduci.Testo0138, "Soluzione con Alesaggio minimo senza ammortizzo ")
                            RigheWord(SpinCalcoli) = ""
                            RigheExcel(SpinCalcoli) = ""
                            RigheCalcolo(SpinCalcoli) = ""

                        End If

                        ' The body of the first table is built only under the same bore condition
                        ' as the titles. After a title it starts at index 2, the first grid row.
                        If CylinderSizer.AlesaggioCilindro = 0 Or CylinderSizer.AlesaggioCilindro = CylinderSizer.NuovoDiametroNormalizzato Then
                            ' Recalculated once more at the normalized bore, so the flow and speed
                            ' rows below read values for this bore. The quick-exhaust rerun may
                            ' have changed the state since the last recalculation.
                            CylinderSizer.RicalcolaDatiDadiametroDefinito(CylinderSizer.NuovoDiametroNormalizzato, CylinderSizer.Pressionedialimentazione, CylinderSizer.ForzaEsterna, CylinderSizer.Massa, CylinderSizer.AngoloALfa, CylinderSizer.Coefficientediattrito, CylinderSizer.Corsadilavoro, CylinderSizer.Tempoperunacorsa, ForzaTeoricaDiSpinta, ForzaRealeDiSpinta, Accelerazione, ForzaTeoricaDiAccelerazione, ForzaTeoricaDiFrizione, VelocitaMassimaPistone, EnergiaCinetica, CylinderSizer.ForzaAccelerazione, CylinderSizer.ForzaTotale)

                            CylinderSizer.ForzaTeoricaDiSpintaSt = ForzaTeoricaDiSpinta
                            CylinderSizer.ForzaRealeDiSpintaSt = ForzaRealeDiSpinta
                            CylinderSizer.VelocitaMassimaPistoneSt = VelocitaMassimaPistone
                            CylinderSizer.Accelerazione = Accelerazione
                            CylinderSizer.EnergiaCinetica = EnergiaCinetica

                            CylinderSizer.CalcolaPortataMassimaEMedia(CylinderSizer.Pressionedialimentazione, CylinderSizer.Corsadilavoro, CylinderSizer.NuovoDiametroNormalizzato, CylinderSizer.Tempoperunacorsa, CylinderSizer.PortataMedia, CylinderSizer.PortataMassima, CylinderSizer.TipoRisultatoPortata)

                            ' The header row holds the column captions in the four arrays and
                            ' becomes the first grid row, because index 1 went to the label.
                            SpinCalcoli = SpinCalcoli + 1
                            ReDim Preserve RigheSoluzioni(SpinCalcoli)

                            ReDim Preserve RigheWord(SpinCalcoli)
                            ReDim Preserve RigheExcel(SpinCalcoli)
                            ReDim Preserve RigheCalcolo(SpinCalcoli)

                            ' intestazione delle colonne
                            RigheSoluzioni(SpinCalcoli) = Traduci.DaiLingua(Traduci.Testo0018, "Descrizione")
                            RigheWord(SpinCalcoli) = Traduci.DaiLingua(Traduci.Testo0019, "Valore")
                            RigheExcel(SpinCalcoli) = Traduci.DaiLingua(Traduci.Testo0020, "Unità di misura")
                            RigheCalcolo(SpinCalcoli) = Traduci.DaiLingua(Traduci.Testo0021, "Note")

                            SpinCalcoli = SpinCalcoli + 1
                            ReDim Preserve RigheSoluzioni(SpinCalcoli)
                            ReDim Preserve RigheWord(SpinCalcoli)
                            ReDim Preserve RigheExcel(SpinCalcoli)
                            ReDim Preserve RigheCalcolo(SpinCalcoli)
                            ' portata media
                            RigheSoluzioni(SpinCalcoli) = Traduci.DaiLingua(Traduci.Testo0049, "Portata media")
                            Decimale = Unitamisura.DaiDecimaliUnitaStandard("Portata")
                            ' FormatNumber uses the decimal count for the standard flow unit, a
                            ' leading zero (TriState.True), no parentheses for negatives and digit
                            ' grouping. For example, 1234.5 with one decimal shows as "1,234.5" in
                            ' a culture using those separators.
                            RigheWord(SpinCalcoli) = FormatNumber(CylinderSizer.PortataMedia, Decimale, TriState.True, TriState.False, TriState.True)
                            RigheExcel(SpinCalcoli) = Unitamisura.DaiUnitaStandard("Portata")
                            RigheCalcolo(SpinCalcoli) = ""
                            ' The note is added whenever quick exhaust ended up forced, including
                            ' after a Yes answer to the question above.
                            If CylinderSizer.ValvolaScaricoRapidoForzata = True Then
                                RigheCalcolo(SpinCalcoli) = Traduci.DaiLingua(Traduci.Testo0055, "Utilizzare valvola con scarico rapido")
                            End If

                            SpinCalcoli = SpinCalcoli + 1
                            ReDim Preserve RigheSoluzioni(SpinCalcoli)
                            ReDim Preserve RigheWord(SpinCalcoli)
                            ReDim Preserve RigheExcel(SpinCalcoli)
                            ReDim Preserve RigheCalcolo(SpinCalcoli)
                            ' portata massima
                            RigheSoluzioni(SpinCalcoli) = Traduci.DaiLingua(Traduci.Testo0050, "Portata massima")
                            Decimale = Unitamisura.DaiDecimaliUnitaStandard("Portata")
                            RigheWord(SpinCalcoli) = FormatNumber(CylinderSizer.PortataMassima, Decimale, TriState.True, TriState.False, TriState.True)
                            RigheExcel(SpinCalcoli) = Unitamisura.DaiUnitaStandard("Portata")
                            RigheCalcolo(SpinCalcoli) = ""


                            SpinCalcoli = SpinCalcoli + 1

                            ReDim Preserve RigheSoluzioni(SpinCalcoli)

                            ReDim Preserve RigheWord(SpinCalcoli)
                            ReDim Preserve RigheExcel(SpinCalcoli)
                            ReDim Preserve RigheCalcolo(SpinCalcoli)

                            ' velocità massima pistone
                            RigheSoluzioni(SpinCalcoli) = Traduci.DaiLingua(Traduci.Testo0051, "Velocità massima pistone")
                            Decimale = Unitamisura.DaiDecimaliUnitaStandard("Velocità")
                            ' The speed shown is the St copy from the last recalculation at the
                            ' normalized bore.
                            RigheWord(SpinCalcoli) = FormatNumber(CylinderSizer.VelocitaMassimaPistoneSt, Decimale, TriState.True, TriState.False, TriState.True)
                            RigheExcel(SpinCalcoli) = Unitamisura.DaiUnitaStandard("Velocità")
                            RigheCalcolo(SpinCalcoli) = ""

                            ' parametri alesaggio ottimale
                            SpinCalcoli = SpinCalcoli + 1

                            ReDim Preserve RigheSoluzioni(SpinCalcoli)

                            ReDim Preserve RigheWord(SpinCalcoli)
                            ReDim Preserve RigheExcel(SpinCalcoli)
                            ReDim Preserve RigheCalcolo(SpinCalcoli)

                            RigheSoluzioni(SpinCalcoli) = Traduci.DaiLingua(Traduci.Testo0023, "Alesaggio cilindro")
                            ' The bore is assigned to a string element, so it appears with default
                            ' number formatting and no unit.
                            RigheWord(SpinCalcoli) = CylinderSizer.NuovoDiametroNormalizzato
                            RigheExcel(SpinCalcoli) = ""
                            RigheCalcolo(SpinCalcoli) = ""
                            ' RigaPerUnoC stores the array index of this bore row. For a table
                            ' with a title, header and three value rows, the title is 1, header 2,
                            ' flows 3 and 4, speed 5, so RigaPerUnoC = 6. The yellow button is
                            ' placed from it.
                            RigaPerUnoC = SpinCalcoli

                            ' For any result other than 2 the Na bore equals the normalized bore.
                            ' For result 2 it is set only if the second table is built.
                            If CylinderSizer.TipoRisultatoAmmortizzo <> 2 Then
                                CylinderSizer.NuovoDiametroNormalizzatoNa = CylinderSizer.NuovoDiametroNormalizzato
                            End If
                            ' For pneumatic cushioning an extra row is added, blank except for its
                            ' note. Every later index in this table shifts by one compared with
                            ' result 1.
                            If CylinderSizer.TipoRisultatoAmmortizzo = 2 Then
                                ' inserisco riga vuota
                                SpinCalcoli = SpinCalcoli + 1
                                ReDim Preserve RigheSoluzioni(SpinCalcoli)

                                ReDim Preserve RigheWord(SpinCalcoli)
                                ReDim Preserve RigheExcel(SpinCalcoli)
                                ReDim Preserve RigheCalcolo(SpinCalcoli)

                                RigheSoluzioni(SpinCalcoli) = ""
                                RigheWord(SpinCalcoli) = ""
                                RigheExcel(SpinCalcoli) = ""
                                RigheCalcolo(SpinCalcoli) = ""

                                RigheCalcolo(SpinCalcoli) = Traduci.DaiLingua(Traduci.Testo0052, "E' necessario un cilindro con ammortizzo pneumatico")
                                ' PerOffline receives the bore and the type string for the first
                                ' result row. That pair is what the variables cleared at the start
                                ' preselect from.
                                PerOffline.AlesaggioConAmmorizzoPneumatico = CylinderSizer.NuovoDiametroNormalizzato
                                PerOffline.DiametroNominaleRiga1c = CylinderSizer.NuovoDiametroNormalizzato
                                PerOffline.TipologiaRiga1c = "ammortizzato"
                            Else

                                ' Without cushioning, the same bore is recorded as the uncushioned
                                ' bore and the row type is "nonammortizzato".
                                PerOffline.AlesaggioSenzaAmmortizzo = CylinderSizer.NuovoDiametroNormalizzato
                                PerOffline.DiametroNominaleRiga1c = CylinderSizer.NuovoDiametroNormalizzato
                                PerOffline.TipologiaRiga1c = "nonammortizzato"

                            End If
                            ' riga del cilindro selezionato
                            SpinCalcoli = SpinCalcoli + 1
                            ReDim Preserve RigheSoluzioni(SpinCalcoli)
                            ReDim Preserve RigheWord(SpinCalcoli)
                            ReDim Preserve RigheExcel(SpinCalcoli)
                            ReDim Preserve RigheCalcolo(SpinCalcoli)
                            ' A header row followed by a blank row. The blank row's index is
                            ' recorded so a chosen cylinder can be shown there.
                            RigheSoluzioni(SpinCalcoli) = Traduci.DaiLingua(Traduci.Testo0094, "Cilindro selezionato")
                            RigheWord(SpinCalcoli) = ""
                            RigheExcel(SpinCalcoli) = ""
                            RigheCalcolo(SpinCalcoli) = ""


                            SpinCalcoli = SpinCalcoli + 1
                            ReDim Preserve RigheSoluzioni(SpinCalcoli)
                            ReDim Preserve RigheWord(SpinCalcoli)
                            ReDim Preserve RigheExcel(SpinCalcoli)
                            ReDim Preserve RigheCalcolo(SpinCalcoli)

                            RigheSoluzioni(SpinCalcoli) = ""
                            RigheWord(SpinCalcoli) = ""
                            RigheExcel(SpinCalcoli) = ""
                            RigheCalcolo(SpinCalcoli) = ""

                            ' With result 2 the sequence so far is bore 6, note row 7, header 8,
                            ' blank 9, so RigaCilindroscelto1 = 9. With result 1 there is no note
                            ' row and it is 8.
                            PerOffline.RigaCilindroscelto1 = SpinCalcoli
                            ' diametro interno ed esterno tubo
                            If TipoRisultatoAmmortizzoAl = 1 And TipoRisultatoPortataAl = 1 Then

                                ' Tube, valve, nominal flow, Kv and Dn rows need both
                                ' cushion-sizing codes equal to 1. The first table sets them only
                                ' through CalcoliCilindroConAmmortizzoPneumatico, which runs only
                                ' for a nonzero energy result. Otherwise they keep their starting
                                ' 0 and the else branch writes the no-solution row.
                                SpinCalcoli = SpinCalcoli + 1
                                ReDim Preserve RigheSoluzioni(SpinCalcoli)

                                ReDim Preserve RigheWord(SpinCalcoli)
                                ReDim Preserve RigheExcel(SpinCalcoli)
                                ReDim Preserve RigheCalcolo(SpinCalcoli)


                                RigheSoluzioni(SpinCalcoli) = Traduci.DaiLingua(Traduci.Testo0024, "Diametro tubo (est/int)")
                                ' External and internal tube diameters are joined with "/" in the
                                ' value column, using default number formatting.
                                RigheWord(SpinCalcoli) = CylinderSizer.Desterno & "/" & CylinderSizer.Dinterno
                                RigheExcel(SpinCalcoli) = "mm"
                                RigheCalcolo(SpinCalcoli) = ""
                                ' SelezionaDescValvola writes the description and flow for valve
                                ' IdValvolaInUso. CalcolaKveDn turns that flow into Kv and Dn,
                                ' which the rows below display.
                                CylinderSizer.SelezionaDescValvola(CylinderSizer.IdValvolaInUso, CylinderSizer.DescValvolaSelezionata, CylinderSizer.PortataValvola)
                                CylinderSizer.CalcolaKveDn(CylinderSizer.PortataValvola, CylinderSizer.Kv, CylinderSizer.Dn)

                                ' SCRIVO IL KV E LA PORTATA NOMINALE
                                SpinCalcoli = SpinCalcoli + 1
                                ' Blank spacer row ahead of the valve section header.
                                ReDim Preserve RigheSoluzioni(SpinCalcoli)
                                ReDim Preserve RigheWord(SpinCalcoli)
                                ReDim Preserve RigheExcel(SpinCalcoli)
                                ReDim Preserve RigheCalcolo(SpinCalcoli)
                                RigheSoluzioni(SpinCalcoli) = ""
                                RigheWord(SpinCalcoli) = ""
                                RigheExcel(SpinCalcoli) = ""
                                RigheCalcolo(SpinCalcoli) = ""

                                SpinCalcoli = SpinCalcoli + 1
                                ReDim Preserve RigheSoluzioni(SpinCalcoli)
                                ReDim Preserve RigheWord(SpinCalcoli)
                                ReDim Preserve RigheExcel(SpinCalcoli)
                                ReDim Preserve RigheCalcolo(SpinCalcoli)
                                RigheSoluzioni(SpinCalcoli) = Traduci.DaiLingua(Traduci.Testo0057, "Valvola")
                                RigheWord(SpinCalcoli) = ""
                                RigheExcel(SpinCalcoli) = ""
                                RigheCalcolo(SpinCalcoli) = Traduci.DaiLingua(Traduci.Testo0056, " Note")

                                ' When a valve code is set, two extra rows follow: a "+++" label
                                ' row and a row with the code in the description column and the
                                ' stripped description as its note. Every later index moves by
                                ' two.
                                If ValveCatalog.CodiceValvolaSelezionata1 <> "" Then
                                    SpinCalcoli = SpinCalcoli + 1
                                    ReDim Preserve RigheSoluzioni(SpinCalcoli)
                                    ReDim Preserve RigheWord(SpinCalcoli)
                                    ReDim Preserve RigheExcel(SpinCalcoli)
                                    ReDim Preserve RigheCalcolo(SpinCalcoli)
                                    ' Rows starting with "+++" are the ones that carry the chosen
                                    ' valve or cylinder in all three tables.
                                    RigheSoluzioni(SpinCalcoli) = "+++" & Traduci.DaiLingua(Traduci.Testo0093, "Valvola selezionata")
                                    RigheWord(SpinCalcoli) = ""
                                    RigheExcel(SpinCalcoli) = ""
                                    RigheCalcolo(SpinCalcoli) = ""
                                    SpinCalcoli = SpinCalcoli + 1
                                    ReDim Preserve RigheSoluzioni(SpinCalcoli)
                                    ReDim Preserve RigheWord(SpinCalcoli)
                                    ReDim Preserve RigheExcel(SpinCalcoli)
                                    ReDim Preserve RigheCalcolo(SpinCalcoli)
                                    RigheSoluzioni(SpinCalcoli) = "+++" & ValveCatalog.CodiceValvolaSelezionata1
                                    RigheWord(SpinCalcoli) = ""
                                    RigheExcel(SpinCalcoli) = ""

                                    ' The same "§" stripping is applied to the stored description.
                                    ' If the family check already stripped one pair of marks, this
                                    ' pass only acts on marks still left.
                                    StringaConmodifica = DescrizioneValvola1
                                    If InStr(StringaConmodifica, "§") <> 0 Then

                                        CarattereSBarrato = Mid(StringaConmodifica, 1, InStr(StringaConmodifica, "§") - 1)
                                        StringaConmodifica = Mid(StringaConmodifica, InStr(StringaConmodifica, "§") + 1)
                                        CarattereSBarrato = CarattereSBarrato & Mid(StringaConmodifica, InStr(StringaConmodifica, "§") + 1)

                                    Else
                                        CarattereSBarrato = DescrizioneValvola1
                                    End If

                                    RigheCalcolo(SpinCalcoli) = CarattereSBarrato

                                End If

                                SpinCalcoli = SpinCalcoli + 1
                                ReDim Preserve RigheSoluzioni(SpinCalcoli)
                                ReDim Preserve RigheWord(SpinCalcoli)
                                ReDim Preserve RigheExcel(SpinCalcoli)
                                ReDim Preserve RigheCalcolo(SpinCalcoli)
                                RigheSoluzioni(SpinCalcoli) = Traduci.DaiLingua(Traduci.Testo0062, "Portata nominale")
                                Decimale = Unitamisura.DaiDecimaliUnitaStandard("Portata")
                                ' Nominal flow of the selected valve uses the flow decimal count.
                                ' The unit column is a translated fixed text instead of the
                                ' standard unit used for the other flow rows.
                                RigheWord(SpinCalcoli) = FormatNumber(CylinderSizer.PortataValvola, Decimale, TriState.True, TriState.False, TriState.True)
                                RigheExcel(SpinCalcoli) = Traduci.DaiLingua(Traduci.Testo0058, " Nl/min (a 6 bar ?P=1 bar)")
                                RigheCalcolo(SpinCalcoli) = ""

                                SpinCalcoli = SpinCalcoli + 1
                                ReDim Preserve RigheSoluzioni(SpinCalcoli)
                                ReDim Preserve RigheWord(SpinCalcoli)
                                ReDim Preserve RigheExcel(SpinCalcoli)
                                ReDim Preserve RigheCalcolo(SpinCalcoli)
                                RigheSoluzioni(SpinCalcoli) = Traduci.DaiLingua(Traduci.Testo0059, "Coefficiente idraulico")
                                ' Kv and Dn are always shown with five decimals. For example, a Kv
                                ' of 0.123456 appears as 0.12346.
                                RigheWord(SpinCalcoli) = FormatNumber(CylinderSizer.Kv, 5, TriState.True, TriState.False, TriState.True)
                                RigheExcel(SpinCalcoli) = Traduci.DaiLingua(Traduci.Testo0060, " l/min [kg/(dm3 . bar)]1/2")
                                RigheCalcolo(SpinCalcoli) = ""

                                SpinCalcoli = SpinCalcoli + 1
                                ReDim Preserve RigheSoluzioni(SpinCalcoli)
                                ReDim Preserve RigheWord(SpinCalcoli)
                                ReDim Preserve RigheExcel(SpinCalcoli)
                                ReDim Preserve RigheCalcolo(SpinCalcoli)
                                RigheSoluzioni(SpinCalcoli) = Traduci.DaiLingua(Traduci.Testo0061, "DIametro nominale")
                                RigheWord(SpinCalcoli) = FormatNumber(CylinderSizer.Dn, 5, TriState.True, TriState.False, TriState.True)
                                RigheExcel(SpinCalcoli) = "mm"
                                RigheCalcolo(SpinCalcoli) = ""

                                SpinCalcoli = SpinCalcoli + 1
                                ReDim Preserve RigheSoluzioni(SpinCalcoli)
                                ReDim Preserve RigheWord(SpinCalcoli)
                                ReDim Preserve RigheExcel(SpinCalcoli)
                                ReDim Preserve RigheCalcolo(SpinCalcoli)
                                RigheSoluzioni(SpinCalcoli) = Traduci.DaiLingua(Traduci.Testo0093, "Valvola selezionata")
                                RigheWord(SpinCalcoli) = ""
                                RigheExcel(SpinCalcoli) = ""
                                RigheCalcolo(SpinCalcoli) = ""

                                SpinCalcoli = SpinCalcoli + 1
                                ReDim Preserve RigheSoluzioni(SpinCalcoli)
                                ReDim Preserve RigheWord(SpinCalcoli)
                                ReDim Preserve RigheExcel(SpinCalcoli)
                                ReDim Preserve RigheCalcolo(SpinCalcoli)
                                RigheSoluzioni(SpinCalcoli) = ""
                                RigheWord(SpinCalcoli) = ""
                                RigheExcel(SpinCalcoli) = ""
                                RigheCalcolo(SpinCalcoli) = ""
                                ' RigaPerUno is one past the last row written. Without a selected
                                ' valve code and with result 2, the rows run up to the final blank
                                ' row at 17, giving RigaPerUno = 18. The cyan button is placed
                                ' from that value.
                                RigaPerUno = SpinCalcoli + 1
                            Else
                                ' No usable valve: a single row whose note carries the no-solution
                                ' text, and RigaPerUno stays 0, so no cyan button appears for this
                                ' table.
                                SpinCalcoli = SpinCalcoli + 1
                                ReDim Preserve RigheSoluzioni(SpinCalcoli)
                                ReDim Preserve RigheWord(SpinCalcoli)
                                ReDim Preserve RigheExcel(SpinCalcoli)
                                ReDim Preserve RigheCalcolo(SpinCalcoli)
                                RigheSoluzioni(SpinCalcoli) = Traduci.DaiLingua(Traduci.Testo0057, "Valvola")
                                RigheWord(SpinCalcoli) = ""
                                RigheExcel(SpinCalcoli) = ""
                                RigheCalcolo(SpinCalcoli) = Traduci.DaiLingua(Traduci.Testo0063, "Nessuna soluzione possibile")

                            End If
                        End If
                    End If
                    ''' VERIFICA SOLUZIONI ZCL SENZA AMMORTIZZO MA CON RIDUZIONE DELLA VELOCITA'---------------------------------------------------------------------------
                    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''' SECONDA RIGA TABELLA

                    If CylinderSizer.TipoRisultatoAmmortizzo = 2 And CylinderSizer.DiametroCilindroNoAmmortizzo <> 0 And (CylinderSizer.AlesaggioCilindro = 0 Or CylinderSizer.MetodologiaPerSoluzione <> 2) Then
                        ' The second table needs energy result 2, a nonzero uncushioned bore, and
                        ' either no chosen bore or a method other than 2. The forced flag returns
                        ' to the user option, so quick exhaust forced for the first table does not
                        ' carry into this one.
                        CylinderSizer.ValvolaScaricoRapidoForzata = CylinderSizer.ValvolaScaricoRapido

                        ' The uncushioned bore from the energy check becomes the bore for every
                        ' recalculation and row of the second table.
                        CylinderSizer.NuovoDiametroNormalizzatoNa = CylinderSizer.DiametroCilindroNoAmmortizzo
                        CylinderSizer.RicalcolaDatiDadiametroDefinito(CylinderSizer.NuovoDiametroNormalizzatoNa, CylinderSizer.Pressionedialimentazione, CylinderSizer.ForzaEsterna, CylinderSizer.Massa, CylinderSizer.AngoloALfa, CylinderSizer.Coefficientediattrito, CylinderSizer.Corsadilavoro, CylinderSizer.Tempoperunacorsa, ForzaTeoricaDiSpinta, ForzaRealeDiSpinta, Accelerazione, ForzaTeoricaDiAccelerazione, ForzaTeoricaDiFrizione, VelocitaMassimaPistone, EnergiaCinetica, CylinderSizer.ForzaAccelerazione, CylinderSizer.ForzaTotale)


                        ' Forces and speed go into Na fields. Accelerazione and EnergiaCinetica
                        ' have no Na copy, so they now hold this bore's values and are overwritten
                        ' again by the third table.
                        CylinderSizer.ForzaTeoricaDiSpintaNa = ForzaTeoricaDiSpinta
                        CylinderSizer.ForzaRealeDiSpintaNa = ForzaRealeDiSpinta
                        CylinderSizer.VelocitaMassimaPistoneNa = VelocitaMassimaPistone
                        CylinderSizer.Accelerazione = Accelerazione
                        CylinderSizer.EnergiaCinetica = EnergiaCinetica

                        ' Flow for the uncushioned bore goes into the Na flow fields and result
                        ' code. The first table's flow values are left intact.
                        CylinderSizer.CalcolaPortataMassimaEMedia(CylinderSizer.Pressionedialimentazione, CylinderSizer.Corsadilavoro, CylinderSizer.NuovoDiametroNormalizzatoNa, CylinderSizer.Tempoperunacorsa, CylinderSizer.PortataMediaNa, CylinderSizer.PortataMassimaNa, CylinderSizer.TipoRisultatoPortataNa)

                        ' This routine receives the same two local codes as the cushioned one and
                        ' may rewrite them. The test for tube and valve rows below reads whatever
                        ' it leaves.
                        CylinderSizer.CalcoliCilindroNoAmmortizzoPneumatico(PerOffline.VietaScaricoRapido, TipoRisultatoPortataAl, TipoRisultatoAmmortizzoAl)

                        ' The enclosing test already requires result 2, so this holds unless the
                        ' calls just above changed TipoRisultatoAmmortizzo.
                        If CylinderSizer.TipoRisultatoAmmortizzo >= 1 Then
                            SpinCalcoliNa = SpinCalcoliNa + 1
                            ReDim Preserve RigheSoluzioniNA(SpinCalcoliNa)
                            ReDim Preserve RigheWordNA(SpinCalcoliNa)
                            ReDim Preserve RigheExcelNA(SpinCalcoliNa)
                            ReDim Preserve RigheCalcoloNA(SpinCalcoliNa)

                            ' imposto i primi due dati delle righe di stampa word e excel
                            RigheSoluzioniNA(SpinCalcoliNa) = Traduci.DaiLingua(Traduci.Testo0138, "Soluzione con Alesaggio minimo senza ammortizzo ")
                            ' Entry 1 is the title and becomes Label20's text, not a grid row.
                            RigheWordNA(SpinCalcoliNa) = ""
                            RigheExcelNA(SpinCalcoliNa) = ""
                            RigheCalcoloNA(SpinCalcoliNa) = ""

                            SpinCalcoliNa = SpinCalcoliNa + 1
                            ReDim Preserve RigheSoluzioniNA(SpinCalcoliNa)

                            ReDim Preserve RigheWordNA(SpinCalcoliNa)
                            ReDim Preserve RigheExcelNA(SpinCalcoliNa)
                            ReDim Preserve RigheCalcoloNA(SpinCalcoliNa)
                            ' Entry 2 is blank, so the second grid always starts with an empty
                            ' row. All indexes in this table are one higher than in the first
                            ' table.
                            RigheSoluzioniNA(SpinCalcoliNa) = ""
                            RigheWordNA(SpinCalcoliNa) = ""
                            RigheExcelNA(SpinCalcoliNa) = ""
                            RigheCalcoloNA(SpinCalcoliNa) = ""

                            ' intestazione delle colonne
                            SpinCalcoliNa = SpinCalcoliNa + 1
                            ReDim Preserve RigheSoluzioniNA(SpinCalcoliNa)
                            ReDim Preserve RigheWordNA(SpinCalcoliNa)
                            ReDim Preserve RigheExcelNA(SpinCalcoliNa)
                            ReDim Preserve RigheCalcoloNA(SpinCalcoliNa)
                            ' The header row sits at index 3 here, versus 2 in the first table,
                            ' because of the blank row before it.
                            RigheSoluzioniNA(SpinCalcoliNa) = Traduci.DaiLingua(Traduci.Testo0018, "Descrizione")
                            RigheWordNA(SpinCalcoliNa) = Traduci.DaiLingua(Traduci.Testo0019, "Valore")
                            RigheExcelNA(SpinCalcoliNa) = Traduci.DaiLingua(Traduci.Testo0020, "Unità di misura")
                            RigheCalcoloNA(SpinCalcoliNa) = Traduci.DaiLingua(Traduci.Testo0021, "Note")

                            SpinCalcoliNa = SpinCalcoliNa + 1
                            ReDim Preserve RigheSoluzioniNA(SpinCalcoliNa)
                            ReDim Preserve RigheWordNA(SpinCalcoliNa)
                            ReDim Preserve RigheExcelNA(SpinCalcoliNa)
                            ReDim Preserve RigheCalcoloNA(SpinCalcoliNa)


                            ' portata media
                            RigheSoluzioniNA(SpinCalcoliNa) = Traduci.DaiLingua(Traduci.Testo0049, "Portata media")

                            Decimale = Unitamisura.DaiDecimaliUnitaStandard("Portata")
                            ' Mean and maximum flow come from the Na fields filled by the flow
                            ' call for the uncushioned bore.
                            RigheWordNA(SpinCalcoliNa) = FormatNumber(CylinderSizer.PortataMediaNa, Decimale, TriState.True, TriState.False, TriState.True)
                            RigheExcelNA(SpinCalcoliNa) = Unitamisura.DaiUnitaStandard("Portata")
                            RigheCalcoloNA(SpinCalcoliNa) = ""
                            If CylinderSizer.ValvolaScaricoRapidoForzata = True Then
                                RigheCalcoloNA(SpinCalcoliNa) = Traduci.DaiLingua(Traduci.Testo0055, "Utilizzare valvola con scarico rapido")
                            End If

                            SpinCalcoliNa = SpinCalcoliNa + 1
                            ReDim Preserve RigheSoluzioniNA(SpinCalcoliNa)
                            ReDim Preserve RigheWordNA(SpinCalcoliNa)
                            ReDim Preserve RigheExcelNA(SpinCalcoliNa)
                            ReDim Preserve RigheCalcoloNA(SpinCalcoliNa)
                            ' portata massima
                            RigheSoluzioniNA(SpinCalcoliNa) = Traduci.DaiLingua(Traduci.Testo0050, "Portata massima")
                            Decimale = Unitamisura.DaiDecimaliUnitaStandard("Portata")
                            RigheWordNA(SpinCalcoliNa) = FormatNumber(CylinderSizer.PortataMassimaNa, Decimale, TriState.True, TriState.False, TriState.True)
                            RigheExcelNA(SpinCalcoliNa) = Unitamisura.DaiUnitaStandard("Portata")
                            RigheCalcoloNA(SpinCalcoliNa) = ""

                            SpinCalcoliNa = SpinCalcoliNa + 1
                            ReDim Preserve RigheSoluzioniNA(SpinCalcoliNa)

                            ReDim Preserve RigheWordNA(SpinCalcoliNa)
                            ReDim Preserve RigheExcelNA(SpinCalcoliNa)
                            ReDim Preserve RigheCalcoloNA(SpinCalcoliNa)

                            ' velocità massima pistone
                            RigheSoluzioniNA(SpinCalcoliNa) = Traduci.DaiLingua(Traduci.Testo0051, "Velocità massima del pistone")
                            Decimale = Unitamisura.DaiDecimaliUnitaStandard("Velocità")
                            RigheWordNA(SpinCalcoliNa) = FormatNumber(CylinderSizer.VelocitaMassimaPistoneNa, Decimale, TriState.True, TriState.False, TriState.True)
                            RigheExcelNA(SpinCalcoliNa) = Unitamisura.DaiUnitaStandard("Velocità")
                            RigheCalcoloNA(SpinCalcoliNa) = ""

                            ' parametri alesaggio ottimale
                            SpinCalcoliNa = SpinCalcoliNa + 1

                            ReDim Preserve RigheSoluzioniNA(SpinCalcoliNa)

                            ReDim Preserve RigheWordNA(SpinCalcoliNa)
                            ReDim Preserve RigheExcelNA(SpinCalcoliNa)
                            ReDim Preserve RigheCalcoloNA(SpinCalcoliNa)

                            RigheSoluzioniNA(SpinCalcoliNa) = Traduci.DaiLingua(Traduci.Testo0023, "Alesaggio cilindro")
                            ' Bore row of the second table, written with default number
                            ' formatting.
                            RigheWordNA(SpinCalcoliNa) = CylinderSizer.NuovoDiametroNormalizzatoNa
                            RigheExcelNA(SpinCalcoliNa) = ""
                            RigheCalcoloNA(SpinCalcoliNa) = ""
                            ' Title 1, blank 2, header 3, flows 4 and 5, speed 6, so RigaPerDueC =
                            ' 7 and Button5 is tied to this row.
                            RigaPerDueC = SpinCalcoliNa

                            ' ricavo i dati relativi all'implementazione
                            PerOffline.AlesaggioSenzaAmmortizzo = CylinderSizer.NuovoDiametroNormalizzatoNa
                            ' PerOffline.AlesaggioSenzaAmmortizzo may already hold the first
                            ' table's bore. Here it is overwritten with the second table's bore.
                            PerOffline.DiametroNominaleRiga2c = CylinderSizer.NuovoDiametroNormalizzatoNa
                            PerOffline.TipologiaRiga2c = "nonammortizzato"
                            ' Unlike the first table, the selected-cylinder header and blank row
                            ' appear only when a second cylinder code is set. RigaCilindroScelto2
                            ' keeps 0 otherwise.
                            If CylinderCatalog.CodiceCilindroSelezionato2 <> "" Then

                                SpinCalcoliNa = SpinCalcoliNa + 1
                                ReDim Preserve RigheSoluzioniNA(SpinCalcoliNa)

                                ReDim Preserve RigheWordNA(SpinCalcoliNa)
                                ReDim Preserve RigheExcelNA(SpinCalcoliNa)
                                ReDim Preserve RigheCalcoloNA(SpinCalcoliNa)

                                RigheSoluzioniNA(SpinCalcoliNa) = Traduci.DaiLingua(Traduci.Testo0094, "Cilindro selezionato")
                                RigheWordNA(SpinCalcoliNa) = ""
                                RigheExcelNA(SpinCalcoliNa) = ""
                                RigheCalcoloNA(SpinCalcoliNa) = ""

                                SpinCalcoliNa = SpinCalcoliNa + 1
                                ReDim Preserve RigheSoluzioniNA(SpinCalcoliNa)
                                ReDim Preserve RigheWordNA(SpinCalcoliNa)
                                ReDim Preserve RigheExcelNA(SpinCalcoliNa)
                                ReDim Preserve RigheCalcoloNA(SpinCalcoliNa)

                                RigheSoluzioniNA(SpinCalcoliNa) = ""
                                RigheWordNA(SpinCalcoliNa) = ""
                                RigheExcelNA(SpinCalcoliNa) = ""
                                RigheCalcoloNA(SpinCalcoliNa) = ""

                                PerOffline.RigaCilindroScelto2 = SpinCalcoliNa

                            End If

                            ' Same rule as the first table, but the codes are those left by the
                            ' uncushioned sizing call.
                            If TipoRisultatoAmmortizzoAl = 1 And TipoRisultatoPortataAl = 1 Then

                                SpinCalcoliNa = SpinCalcoliNa + 1
                                ReDim Preserve RigheSoluzioniNA(SpinCalcoliNa)

                                ReDim Preserve RigheWordNA(SpinCalcoliNa)
                                ReDim Preserve RigheExcelNA(SpinCalcoliNa)
                                ReDim Preserve RigheCalcoloNA(SpinCalcoliNa)


                                RigheSoluzioniNA(SpinCalcoliNa) = Traduci.DaiLingua(Traduci.Testo0024, "Diametro tubo (est/int)")
                                ' Uses the Na tube diameters. The field name Desternona is spelled
                                ' that way on CylinderSizer.
                                RigheWordNA(SpinCalcoliNa) = CylinderSizer.Desternona & "/" & CylinderSizer.DinternoNa
                                RigheExcelNA(SpinCalcoliNa) = "mm"
                                RigheCalcoloNA(SpinCalcoliNa) = ""
                                ' Valve selection and Kv/Dn use the Na fields, so the first
                                ' table's valve values are left unchanged.
                                CylinderSizer.SelezionaDescValvola(CylinderSizer.IdValvolaInUsoNa, CylinderSizer.DescValvolaSelezionataNa, CylinderSizer.PortataValvolaNa)
                                CylinderSizer.CalcolaKveDn(CylinderSizer.PortataValvolaNa, CylinderSizer.KvNa, CylinderSizer.DnNa)


                                ' SCRIVO IL KV E LA PORTATA NOMINALE
                                SpinCalcoliNa = SpinCalcoliNa + 1
                                ReDim Preserve RigheSoluzioniNA(SpinCalcoliNa)
                                ReDim Preserve RigheWordNA(SpinCalcoliNa)
                                ReDim Preserve RigheExcelNA(SpinCalcoliNa)
                                ReDim Preserve RigheCalcoloNA(SpinCalcoliNa)
                                RigheSoluzioniNA(SpinCalcoliNa) = ""
                                RigheWordNA(SpinCalcoliNa) = ""
                                RigheExcelNA(SpinCalcoliNa) = ""
                                RigheCalcoloNA(SpinCalcoliNa) = ""

                                SpinCalcoliNa = SpinCalcoliNa + 1
                                ReDim Preserve RigheSoluzioniNA(SpinCalcoliNa)
                                ReDim Preserve RigheWordNA(SpinCalcoliNa)
                                ReDim Preserve RigheExcelNA(SpinCalcoliNa)
                                ReDim Preserve RigheCalcoloNA(SpinCalcoliNa)
                                RigheSoluzioniNA(SpinCalcoliNa) = Traduci.DaiLingua(Traduci.Testo0057, "Valvola")
                                RigheWordNA(SpinCalcoliNa) = ""
                                RigheExcelNA(SpinCalcoliNa) = ""
                                RigheCalcoloNA(SpinCalcoliNa) = Traduci.DaiLingua(Traduci.Testo0056, " Note")
                                ' Rows for a chosen second valve, with the same "+++" prefix and
                                ' "§" stripping as the first table.
                                If ValveCatalog.CodiceValvolaSelezionata2 <> "" Then
                                    SpinCalcoliNa = SpinCalcoliNa + 1
                                    ReDim Preserve RigheSoluzioniNA(SpinCalcoliNa)
                                    ReDim Preserve RigheWordNA(SpinCalcoliNa)
                                    ReDim Preserve RigheExcelNA(SpinCalcoliNa)
                                    ReDim Preserve RigheCalcoloNA(SpinCalcoliNa)

                                    RigheSoluzioniNA(SpinCalcoliNa) = "+++" & Traduci.DaiLingua(Traduci.Testo0093, "Valvola selezionata")
                                    RigheWordNA(SpinCalcoliNa) = ""
                                    RigheExcelNA(SpinCalcoliNa) = ""
                                    RigheCalcoloNA(SpinCalcoliNa) = ""

                                    SpinCalcoliNa = SpinCalcoliNa + 1
                                    ReDim Preserve RigheSoluzioniNA(SpinCalcoliNa)
                                    ReDim Preserve RigheWordNA(SpinCalcoliNa)
                                    ReDim Preserve RigheExcelNA(SpinCalcoliNa)
                                    ReDim Preserve RigheCalcoloNA(SpinCalcoliNa)
                                    RigheSoluzioniNA(SpinCalcoliNa) = "+++" & ValveCatalog.CodiceValvolaSelezionata2
                                    RigheWordNA(SpinCalcoliNa) = ""
                                    RigheExcelNA(SpinCalcoliNa) = ""

                                    StringaConmodifica = DescrizioneValvola2
                                    If InStr(StringaConmodifica, "§") <> 0 Then

                                        CarattereSBarrato = Mid(StringaConmodifica, 1, InStr(StringaConmodifica, "§") - 1)
                                        StringaConmodifica = Mid(StringaConmodifica, InStr(StringaConmodifica, "§") + 1)
                                        CarattereSBarrato = CarattereSBarrato & Mid(StringaConmodifica, InStr(StringaConmodifica, "§") + 1)

                                    Else
                                        CarattereSBarrato = DescrizioneValvola2
                                    End If

                                    RigheCalcoloNA(SpinCalcoliNa) = CarattereSBarrato


                                End If

                                SpinCalcoliNa = SpinCalcoliNa + 1
                                ReDim Preserve RigheSoluzioniNA(SpinCalcoliNa)
                                ReDim Preserve RigheWordNA(SpinCalcoliNa)
                                ReDim Preserve RigheExcelNA(SpinCalcoliNa)
                                ReDim Preserve RigheCalcoloNA(SpinCalcoliNa)
                                RigheSoluzioniNA(SpinCalcoliNa) = Traduci.DaiLingua(Traduci.Testo0062, "Portata nominale")
                                Decimale = Unitamisura.DaiDecimaliUnitaStandard("Portata")
                                RigheWordNA(SpinCalcoliNa) = FormatNumber(CylinderSizer.PortataValvolaNa, Decimale, TriState.True, TriState.False, TriState.True)
                                RigheExcelNA(SpinCalcoliNa) = Traduci.DaiLingua(Traduci.Testo0058, " Nl/min (a 6 bar ?P=1 bar)")
                                RigheCalcoloNA(SpinCalcoliNa) = ""


                                SpinCalcoliNa = SpinCalcoliNa + 1
                                ReDim Preserve RigheSoluzioniNA(SpinCalcoliNa)
                                ReDim Preserve RigheWordNA(SpinCalcoliNa)
                                ReDim Preserve RigheExcelNA(SpinCalcoliNa)
                                ReDim Preserve RigheCalcoloNA(SpinCalcoliNa)
                                RigheSoluzioniNA(SpinCalcoliNa) = Traduci.DaiLingua(Traduci.Testo0059, "COefficiente idraulico")
                                RigheWordNA(SpinCalcoliNa) = FormatNumber(CylinderSizer.KvNa, 5, TriState.True, TriState.False, TriState.True)
                                RigheExcelNA(SpinCalcoliNa) = Traduci.DaiLingua(Traduci.Testo0060, " l/min [kg/(dm3 . bar)]1/2")
                                RigheCalcoloNA(SpinCalcoliNa) = ""

                                SpinCalcoliNa = SpinCalcoliNa + 1
                                ReDim Preserve RigheSoluzioniNA(SpinCalcoliNa)
                                ReDim Preserve RigheWordNA(SpinCalcoliNa)
                                ReDim Preserve RigheExcelNA(SpinCalcoliNa)
                                ReDim Preserve RigheCalcoloNA(SpinCalcoliNa)
                                RigheSoluzioniNA(SpinCalcoliNa) = Traduci.DaiLingua(Traduci.Testo0061, "DIametro nominale")
                                RigheWordNA(SpinCalcoliNa) = FormatNumber(CylinderSizer.DnNa, 5, TriState.True, TriState.False, TriState.True)
                                RigheExcelNA(SpinCalcoliNa) = "mm"
                                RigheCalcoloNA(SpinCalcoliNa) = ""

                                SpinCalcoliNa = SpinCalcoliNa + 1
                                ReDim Preserve RigheSoluzioniNA(SpinCalcoliNa)
                                ReDim Preserve RigheWordNA(SpinCalcoliNa)
                                ReDim Preserve RigheExcelNA(SpinCalcoliNa)
                                ReDim Preserve RigheCalcoloNA(SpinCalcoliNa)
                                RigheSoluzioniNA(SpinCalcoliNa) = Traduci.DaiLingua(Traduci.Testo0093, "Valvola selezionata")
                                RigheWordNA(SpinCalcoliNa) = ""
                                RigheExcelNA(SpinCalcoliNa) = ""
                                RigheCalcoloNA(SpinCalcoliNa) = ""

                                SpinCalcoliNa = SpinCalcoliNa + 1
                                ReDim Preserve RigheSoluzioniNA(SpinCalcoliNa)
                                ReDim Preserve RigheWordNA(SpinCalcoliNa)
                                ReDim Preserve RigheExcelNA(SpinCalcoliNa)
                                ReDim Preserve RigheCalcoloNA(SpinCalcoliNa)
                                RigheSoluzioniNA(SpinCalcoliNa) = ""
                                RigheWordNA(SpinCalcoliNa) = ""
                                RigheExcelNA(SpinCalcoliNa) = ""
                                RigheCalcoloNA(SpinCalcoliNa) = ""
                                ' As in the first table, RigaPerDue points one past the final
                                ' blank row and drives Button4.
                                RigaPerDue = SpinCalcoliNa + 1
                            Else

                                ' No-solution row for the second table. RigaPerDue stays 0, so
                                ' Button4 stays hidden.
                                SpinCalcoliNa = SpinCalcoliNa + 1
                                ReDim Preserve RigheSoluzioniNA(SpinCalcoliNa)
                                ReDim Preserve RigheWordNA(SpinCalcoliNa)
                                ReDim Preserve RigheExcelNA(SpinCalcoliNa)
                                ReDim Preserve RigheCalcoloNA(SpinCalcoliNa)
                                RigheSoluzioniNA(SpinCalcoliNa) = Traduci.DaiLingua(Traduci.Testo0057, "Valvola")
                                RigheWordNA(SpinCalcoliNa) = ""
                                RigheExcelNA(SpinCalcoliNa) = ""
                                RigheCalcoloNA(SpinCalcoliNa) = Traduci.DaiLingua(Traduci.Testo0063, "Non si trova nessuna soluzione aumentare il tempo T")
                            End If
                        End If
                    End If
                    ''' VERIFICA SOLUZIONI ZCL CON AMMORTIZZO ESTERNO E RIDUZIONE VELOCITà----------------------------------------------------------------------------

                    ''''''''''''''''''''''''''''''''''''''''''''''TERZA RIGA TABELLA
                    If CylinderSizer.DiametroCilindroAmmortizzoEsterno <> 0 Then
                        ' The third table is built whenever an external-cushion bore is nonzero,
                        ' subject to FlagMemorizzazione below. The forced flag is reset from the
                        ' user option as for the second table.
                        CylinderSizer.ValvolaScaricoRapidoForzata = CylinderSizer.ValvolaScaricoRapido
                        ' The external-cushion bore drives every recalculation and row of this
                        ' table.
                        CylinderSizer.NuovoDiametroNormalizzatoEs = CylinderSizer.DiametroCilindroAmmortizzoEsterno
                        CylinderSizer.RicalcolaDatiDadiametroDefinito(CylinderSizer.NuovoDiametroNormalizzatoEs, CylinderSizer.Pressionedialimentazione, CylinderSizer.ForzaEsterna, CylinderSizer.Massa, CylinderSizer.AngoloALfa, CylinderSizer.Coefficientediattrito, CylinderSizer.Corsadilavoro, CylinderSizer.Tempoperunacorsa, ForzaTeoricaDiSpinta, ForzaRealeDiSpinta, Accelerazione, ForzaTeoricaDiAccelerazione, ForzaTeoricaDiFrizione, VelocitaMassimaPistone, EnergiaCinetica, CylinderSizer.ForzaAccelerazione, CylinderSizer.ForzaTotale)
                        ' Forces and speed go into Ae fields. Accelerazione and EnergiaCinetica
                        ' are overwritten with this bore's values, which the energy note further
                        ' down prints.
                        CylinderSizer.ForzaTeoricaDiSpintaAe = ForzaTeoricaDiSpinta
                        CylinderSizer.ForzaRealeDiSpintaAe = ForzaRealeDiSpinta
                        CylinderSizer.VelocitaMassimaPistoneAe = VelocitaMassimaPistone
                        CylinderSizer.Accelerazione = Accelerazione
                        CylinderSizer.EnergiaCinetica = EnergiaCinetica

                        CylinderSizer.CalcolaPortataMassimaEMedia(CylinderSizer.Pressionedialimentazione, CylinderSizer.Corsadilavoro, CylinderSizer.NuovoDiametroNormalizzatoEs, CylinderSizer.Tempoperunacorsa, CylinderSizer.PortataMediaEs, CylinderSizer.PortataMassimaEs, CylinderSizer.TipoRisultatoPortataEs)
                        ' External-cushion sizing receives and may rewrite the same two local
                        ' codes used for the valve rows of this table.
                        CylinderSizer.CalcoliCilndroAmmortizzoEsterno(PerOffline.VietaScaricoRapido, TipoRisultatoPortataAl, TipoRisultatoAmmortizzoAl)
                        ' Ricerco le soluzioni con ZCL con ammortizzo esterno

                        FlagMemorizzazione = False
                        ' With method 2, VB gives And priority over Or, so the test is (result > 0
                        ' And no chosen bore) Or (result >= 1 And a chosen bore And an external
                        ' bore different from the normalized one). For example, a chosen bore of
                        ' 63 with equal external and normalized bores of 63 gives False and no
                        ' third table.
                        If CylinderSizer.MetodologiaPerSoluzione = 2 Then
                            If CylinderSizer.TipoRisultatoAmmortizzo > 0 And CylinderSizer.AlesaggioCilindro = 0 Or CylinderSizer.TipoRisultatoAmmortizzo >= 1 And CylinderSizer.AlesaggioCilindro <> 0 And CylinderSizer.NuovoDiametroNormalizzatoEs <> CylinderSizer.NuovoDiametroNormalizzato Then
                                FlagMemorizzazione = True

                            End If
                        End If
                        ' With any other method, any nonzero energy result is enough to show the
                        ' third table.
                        If CylinderSizer.MetodologiaPerSoluzione <> 2 Then
                            If CylinderSizer.TipoRisultatoAmmortizzo >= 1 Then
                                FlagMemorizzazione = True

                            End If
                        End If

                        ' FlagMemorizzazione starts False for each run, so without one of the two
                        ' cases above the third table stays empty and hidden.
                        If FlagMemorizzazione = True Then
                            ' inserisco una prima riga con il titolo

                            SpinCalcoliEs = SpinCalcoliEs + 1
                            ' Entry 1 is the title for Label21. Unlike the second table there is
                            ' no blank row, so the header lands at index 2.
                            ReDim Preserve RigheSoluzioniES(SpinCalcoliEs)

                            ReDim Preserve RigheWordES(SpinCalcoliEs)
                            ReDim Preserve RigheExcelES(SpinCalcoliEs)
                            ReDim Preserve RigheCalcoloES(SpinCalcoliEs)

                            RigheSoluzioniES(SpinCalcoliEs) = Traduci.DaiLingua(Traduci.Testo0139, "Soluzione con ammortizzo esterno ")
                            RigheWordES(SpinCalcoliEs) = ""
                            RigheExcelES(SpinCalcoliEs) = ""
                            RigheCalcoloES(SpinCalcoliEs) = ""

                            SpinCalcoliEs = SpinCalcoliEs + 1
                            ReDim Preserve RigheSoluzioniES(SpinCalcoliEs)

                            ReDim Preserve RigheWordES(SpinCalcoliEs)
                            ReDim Preserve RigheExcelES(SpinCalcoliEs)
                            ReDim Preserve RigheCalcoloES(SpinCalcoliEs)

                            ' Column captions for the third grid, same keys as the other two
                            ' tables.
                            RigheSoluzioniES(SpinCalcoliEs) = Traduci.DaiLingua(Traduci.Testo0018, "Descrizione")
                            RigheWordES(SpinCalcoliEs) = Traduci.DaiLingua(Traduci.Testo0019, "Valore")
                            RigheExcelES(SpinCalcoliEs) = Traduci.DaiLingua(Traduci.Testo0020, "Unità di misura")
                            RigheCalcoloES(SpinCalcoliEs) = Traduci.DaiLingua(Traduci.Testo0021, "Note")

                            SpinCalcoliEs = SpinCalcoliEs + 1
                            ReDim Preserve RigheSoluzioniES(SpinCalcoliEs)
                            ReDim Preserve RigheWordES(SpinCalcoliEs)
                            ReDim Preserve RigheExcelES(SpinCalcoliEs)
                            ReDim Preserve RigheCalcoloES(SpinCalcoliEs)

                            RigheSoluzioniES(SpinCalcoliEs) = Traduci.DaiLingua(Traduci.Testo0049, "Portata media")
                            Decimale = Unitamisura.DaiDecimaliUnitaStandard("Portata")
                            ' Mean and maximum flow come from the Es fields written by the flow
                            ' call for the external-cushion bore.
                            RigheWordES(SpinCalcoliEs) = FormatNumber(CylinderSizer.PortataMediaEs, Decimale, TriState.True, TriState.False, TriState.True)
                            RigheExcelES(SpinCalcoliEs) = Unitamisura.DaiUnitaStandard("Portata")
                            RigheCalcoloES(SpinCalcoliEs) = ""
                            If CylinderSizer.ValvolaScaricoRapidoForzata = True Then
                                RigheCalcoloES(SpinCalcoliEs) = Traduci.DaiLingua(Traduci.Testo0055, "Utilizzare valvola con scarico rapido")
                            End If
                            SpinCalcoliEs = SpinCalcoliEs + 1
                            ReDim Preserve RigheSoluzioniES(SpinCalcoliEs)
                            ReDim Preserve RigheWordES(SpinCalcoliEs)
                            ReDim Preserve RigheExcelES(SpinCalcoliEs)
                            ReDim Preserve RigheCalcoloES(SpinCalcoliEs)

                            RigheSoluzioniES(SpinCalcoliEs) = Traduci.DaiLingua(Traduci.Testo0050, "Portata massima")
                            Decimale = Unitamisura.DaiDecimaliUnitaStandard("Portata")
                            RigheWordES(SpinCalcoliEs) = FormatNumber(CylinderSizer.PortataMassimaEs, Decimale, TriState.True, TriState.False, TriState.True)
                            RigheExcelES(SpinCalcoliEs) = Unitamisura.DaiUnitaStandard("Portata")
                            RigheCalcoloES(SpinCalcoliEs) = ""

                            SpinCalcoliEs = SpinCalcoliEs + 1
                            ReDim Preserve RigheSoluzioniES(SpinCalcoliEs)

                            ReDim Preserve RigheWordES(SpinCalcoliEs)
                            ReDim Preserve RigheExcelES(SpinCalcoliEs)
                            ReDim Preserve RigheCalcoloES(SpinCalcoliEs)
                            RigheSoluzioniES(SpinCalcoliEs) = Traduci.DaiLingua(Traduci.Testo0051, "Velocità massima del pistone")
                            Decimale = Unitamisura.DaiDecimaliUnitaStandard("Velocità")
                            RigheWordES(SpinCalcoliEs) = FormatNumber(CylinderSizer.VelocitaMassimaPistoneAe, Decimale, TriState.True, TriState.False, TriState.True)
                            RigheExcelES(SpinCalcoliEs) = Unitamisura.DaiUnitaStandard("Velocità")
                            RigheCalcoloES(SpinCalcoliEs) = ""

                            ' parametri alesaggio ottimale
                            SpinCalcoliEs = SpinCalcoliEs + 1

                            ReDim Preserve RigheSoluzioniES(SpinCalcoliEs)

                            ReDim Preserve RigheWordES(SpinCalcoliEs)
                            ReDim Preserve RigheExcelES(SpinCalcoliEs)
                            ReDim Preserve RigheCalcoloES(SpinCalcoliEs)

                            RigheSoluzioniES(SpinCalcoliEs) = Traduci.DaiLingua(Traduci.Testo0023, "Alesaggio cilindro")
                            RigheWordES(SpinCalcoliEs) = CylinderSizer.NuovoDiametroNormalizzatoEs
                            RigheExcelES(SpinCalcoliEs) = ""
                            RigheCalcoloES(SpinCalcoliEs) = ""
                            ' Title 1, header 2, flows 3 and 4, speed 5, so RigaPerTreC = 6 and
                            ' Button7 is tied to this row.
                            RigaPerTreC = SpinCalcoliEs
                            RigheCalcoloES(SpinCalcoliEs) = ""
                            ' The third row type is recorded as "nonammortizzato", the same string
                            ' used for the uncushioned row.
                            PerOffline.AlesaggioConAmmortizzoEsterno = CylinderSizer.NuovoDiametroNormalizzatoEs
                            PerOffline.DiametroNominaleRiga3c = CylinderSizer.NuovoDiametroNormalizzatoEs
                            PerOffline.TipologiaRiga3c = "nonammortizzato"

                            ' A chosen third cylinder adds a "+++" header and a row with its code
                            ' and the description read from the catalog at the top of the handler.
                            If CylinderCatalog.CodiceCilindroSelezionato3 <> "" Then
                                SpinCalcoliEs = SpinCalcoliEs + 1
                                ReDim Preserve RigheSoluzioniES(SpinCalcoliEs)

                                ReDim Preserve RigheWordES(SpinCalcoliEs)
                                ReDim Preserve RigheExcelES(SpinCalcoliEs)
                                ReDim Preserve RigheCalcoloES(SpinCalcoliEs)

                                RigheSoluzioniES(SpinCalcoliEs) = "+++" & Traduci.DaiLingua(Traduci.Testo0094, "Cilindro selezionato")
                                RigheWordES(SpinCalcoliEs) = ""
                                RigheExcelES(SpinCalcoliEs) = ""
                                RigheCalcoloES(SpinCalcoliEs) = ""

                                SpinCalcoliEs = SpinCalcoliEs + 1
                                ReDim Preserve RigheSoluzioniES(SpinCalcoliEs)

                                ReDim Preserve RigheWordES(SpinCalcoliEs)
                                ReDim Preserve RigheExcelES(SpinCalcoliEs)
                                ReDim Preserve RigheCalcoloES(SpinCalcoliEs)

                                RigheSoluzioniES(SpinCalcoliEs) = "+++" & CylinderCatalog.CodiceCilindroSelezionato3
                                RigheWordES(SpinCalcoliEs) = ""
                                RigheExcelES(SpinCalcoliEs) = ""
                                RigheCalcoloES(SpinCalcoliEs) = CylinderCatalog.DescrizioneCilindroSelezionato3


                            End If


                            SpinCalcoliEs = SpinCalcoliEs + 1
                            ReDim Preserve RigheSoluzioniES(SpinCalcoliEs)
                            ReDim Preserve RigheWordES(SpinCalcoliEs)
                            ReDim Preserve RigheExcelES(SpinCalcoliEs)
                            ReDim Preserve RigheCalcoloES(SpinCalcoliEs)
                            RigheSoluzioniES(SpinCalcoliEs) = ""
                            RigheWordES(SpinCalcoliEs) = ""
                            RigheExcelES(SpinCalcoliEs) = ""
                            ' Two note rows give the external-cushion advice, with the text split
                            ' over consecutive rows in the note column.
                            RigheCalcoloES(SpinCalcoliEs) = Traduci.DaiLingua(Traduci.Testo0053, "Necessari deceleratori o battute meccaniche esterne al cilindro,oppure")

                            SpinCalcoliEs = SpinCalcoliEs + 1
                            ReDim Preserve RigheSoluzioniES(SpinCalcoliEs)
                            ReDim Preserve RigheWordES(SpinCalcoliEs)
                            ReDim Preserve RigheExcelES(SpinCalcoliEs)
                            ReDim Preserve RigheCalcoloES(SpinCalcoliEs)
                            RigheSoluzioniES(SpinCalcoliEs) = ""
                            RigheWordES(SpinCalcoliEs) = ""
                            RigheExcelES(SpinCalcoliEs) = ""
                            RigheCalcoloES(SpinCalcoliEs) = Traduci.DaiLingua(Traduci.Testo0054, "Provare con un cilindro di alesaggio maggiore")

                            SpinCalcoliEs = SpinCalcoliEs + 1
                            ReDim Preserve RigheSoluzioniES(SpinCalcoliEs)
                            ReDim Preserve RigheWordES(SpinCalcoliEs)
                            ReDim Preserve RigheExcelES(SpinCalcoliEs)
                            ReDim Preserve RigheCalcoloES(SpinCalcoliEs)
                            RigheSoluzioniES(SpinCalcoliEs) = ""
                            RigheWordES(SpinCalcoliEs) = ""
                            RigheExcelES(SpinCalcoliEs) = ""
                            ' Prints the shared EnergiaCinetica, which at this point holds the
                            ' value from the recalculation at the external-cushion bore, with
                            ' three decimals and the unit Joule.
                            RigheCalcoloES(SpinCalcoliEs) = Traduci.DaiLingua(Traduci.Testo0084, "ecinetica") & " " & FormatNumber(CylinderSizer.EnergiaCinetica, 3, TriState.True, TriState.False, TriState.True) & " Joule"
                            ' DaiEnergiaCineticaAssorbibile returns the energy absorbable at the
                            ' external-cushion bore without and with cushioning. These are shown
                            ' next to the kinetic energy for comparison.
                            CylinderSizer.DaiEnergiaCineticaAssorbibile(CylinderSizer.DiametroCilindroAmmortizzoEsterno, EnergiaCineticaNoAmmortizzo, EnergiaCineticaConAmmortizzo)
                            SpinCalcoliEs = SpinCalcoliEs + 1
                            ReDim Preserve RigheSoluzioniES(SpinCalcoliEs)
                            ReDim Preserve RigheWordES(SpinCalcoliEs)
                            ReDim Preserve RigheExcelES(SpinCalcoliEs)
                            ReDim Preserve RigheCalcoloES(SpinCalcoliEs)
                            RigheSoluzioniES(SpinCalcoliEs) = ""
                            RigheWordES(SpinCalcoliEs) = ""
                            RigheExcelES(SpinCalcoliEs) = ""
                            RigheCalcoloES(SpinCalcoliEs) = Traduci.DaiLingua(Traduci.Testo0082, "ec senza ammortizzo") & " " & FormatNumber(EnergiaCineticaNoAmmortizzo, 3, TriState.True, TriState.False, TriState.True) & " Joule"
                            ' The with-cushion energy row is written only when that value is
                            ' nonzero. A zero leaves the table one row shorter, and every later
                            ' index moves up by one.
                            If EnergiaCineticaConAmmortizzo <> 0 Then
                                SpinCalcoliEs = SpinCalcoliEs + 1
                                ReDim Preserve RigheSoluzioniES(SpinCalcoliEs)
                                ReDim Preserve RigheWordES(SpinCalcoliEs)
                                ReDim Preserve RigheExcelES(SpinCalcoliEs)
                                ReDim Preserve RigheCalcoloES(SpinCalcoliEs)
                                RigheSoluzioniES(SpinCalcoliEs) = ""
                                RigheWordES(SpinCalcoliEs) = ""
                                RigheExcelES(SpinCalcoliEs) = ""
                                RigheCalcoloES(SpinCalcoliEs) = Traduci.DaiLingua(Traduci.Testo0083, "ec con ammortizzo") & " " & FormatNumber(EnergiaCineticaConAmmortizzo, 3, TriState.True, TriState.False, TriState.True) & " Joule"
                            End If
                            ' riga del cilindro selezionato
                            SpinCalcoliEs = SpinCalcoliEs + 1
                            ReDim Preserve RigheSoluzioniES(SpinCalcoliEs)

                            ReDim Preserve RigheWordES(SpinCalcoliEs)
                            ReDim Preserve RigheExcelES(SpinCalcoliEs)
                            ReDim Preserve RigheCalcoloES(SpinCalcoliEs)
                            ' Unlike the second table, the selected-cylinder header and its blank
                            ' row are always written. RigaCilindroScelto3 therefore always
                            ' receives an index when this table is built.
                            RigheSoluzioniES(SpinCalcoliEs) = Traduci.DaiLingua(Traduci.Testo0094, "Cilindro selezionato")
                            RigheWordES(SpinCalcoliEs) = ""
                            RigheExcelES(SpinCalcoliEs) = ""
                            RigheCalcoloES(SpinCalcoliEs) = ""

                            SpinCalcoliEs = SpinCalcoliEs + 1
                            ReDim Preserve RigheSoluzioniES(SpinCalcoliEs)
                            ReDim Preserve RigheWordES(SpinCalcoliEs)
                            ReDim Preserve RigheExcelES(SpinCalcoliEs)
                            ReDim Preserve RigheCalcoloES(SpinCalcoliEs)
                            RigheSoluzioniES(SpinCalcoliEs) = ""
                            RigheWordES(SpinCalcoliEs) = ""
                            RigheExcelES(SpinCalcoliEs) = ""
                            RigheCalcoloES(SpinCalcoliEs) = ""

                            PerOffline.RigaCilindroScelto3 = SpinCalcoliEs
                            ' diametro interno ed esterno tubo
                            If TipoRisultatoAmmortizzoAl = 1 And TipoRisultatoPortataAl = 1 Then

                                ' Same rule for tube and valve rows, using the codes left by the
                                ' external-cushion sizing call.
                                SpinCalcoliEs = SpinCalcoliEs + 1
                                ReDim Preserve RigheSoluzioniES(SpinCalcoliEs)

                                ReDim Preserve RigheWordES(SpinCalcoliEs)
                                ReDim Preserve RigheExcelES(SpinCalcoliEs)
                                ReDim Preserve RigheCalcoloES(SpinCalcoliEs)


                                RigheSoluzioniES(SpinCalcoliEs) = Traduci.DaiLingua(Traduci.Testo0024, "Diametro tubo (est/int)")
                                ' Tube diameters for the external-cushion bore, joined with "/" as
                                ' in the other tables.
                                RigheWordES(SpinCalcoliEs) = CylinderSizer.DesternoEs & "/" & CylinderSizer.DinternoEs
                                RigheExcelES(SpinCalcoliEs) = "mm"
                                RigheCalcoloES(SpinCalcoliEs) = ""
                                ' Valve selection and Kv/Dn use the Es fields, so the values of
                                ' the other tables stay untouched.
                                CylinderSizer.SelezionaDescValvola(CylinderSizer.IdValvolaInUsoEs, CylinderSizer.DescValvolaSelezionataEs, CylinderSizer.PortataValvolaEs)
                                CylinderSizer.CalcolaKveDn(CylinderSizer.PortataValvolaEs, CylinderSizer.KvEs, CylinderSizer.DnEs)

                                ' AGGIUNGO LA GESTIONE DELLA VALVOLA SELEZIONATA
                                SpinCalcoliEs = SpinCalcoliEs + 1
                                ReDim Preserve RigheSoluzioniES(SpinCalcoliEs)
                                ReDim Preserve RigheWordES(SpinCalcoliEs)
                                ReDim Preserve RigheExcelES(SpinCalcoliEs)
                                ReDim Preserve RigheCalcoloES(SpinCalcoliEs)
                                RigheSoluzioniES(SpinCalcoliEs) = ""
                                RigheWordES(SpinCalcoliEs) = ""
                                RigheExcelES(SpinCalcoliEs) = ""
                                RigheCalcoloES(SpinCalcoliEs) = ""

                                SpinCalcoliEs = SpinCalcoliEs + 1
                                ReDim Preserve RigheSoluzioniES(SpinCalcoliEs)
                                ReDim Preserve RigheWordES(SpinCalcoliEs)
                                ReDim Preserve RigheExcelES(SpinCalcoliEs)
                                ReDim Preserve RigheCalcoloES(SpinCalcoliEs)
                                RigheSoluzioniES(SpinCalcoliEs) = Traduci.DaiLingua(Traduci.Testo0057, "Valvola")
                                RigheWordES(SpinCalcoliEs) = ""
                                RigheExcelES(SpinCalcoliEs) = ""
                                RigheCalcoloES(SpinCalcoliEs) = Traduci.DaiLingua(Traduci.Testo0056, " Note")
                                ' Rows for a chosen third valve, with the same "+++" prefix and
                                ' "§" stripping.
                                If ValveCatalog.CodiceValvolaSelezionata3 <> "" Then
                                    SpinCalcoliEs = SpinCalcoliEs + 1
                                    ReDim Preserve RigheSoluzioniES(SpinCalcoliEs)
                                    ReDim Preserve RigheWordES(SpinCalcoliEs)
                                    ReDim Preserve RigheExcelES(SpinCalcoliEs)
                                    ReDim Preserve RigheCalcoloES(SpinCalcoliEs)
                                    RigheSoluzioniES(SpinCalcoliEs) = "+++" & Traduci.DaiLingua(Traduci.Testo0093, "Valvola selezionata")
                                    RigheWordES(SpinCalcoliEs) = ""
                                    RigheExcelES(SpinCalcoliEs) = ""
                                    RigheCalcoloES(SpinCalcoliEs) = ""
                                    SpinCalcoliEs = SpinCalcoliEs + 1
                                    ReDim Preserve RigheSoluzioniES(SpinCalcoliEs)
                                    ReDim Preserve RigheWordES(SpinCalcoliEs)
                                    ReDim Preserve RigheExcelES(SpinCalcoliEs)
                                    ReDim Preserve RigheCalcoloES(SpinCalcoliEs)
                                    RigheSoluzioniES(SpinCalcoliEs) = "+++" & ValveCatalog.CodiceValvolaSelezionata3
                                    RigheWordES(SpinCalcoliEs) = ""
                                    RigheExcelES(SpinCalcoliEs) = ""

                                    StringaConmodifica = DescrizioneValvola3
                                    If InStr(StringaConmodifica, "§") <> 0 Then

                                        CarattereSBarrato = Mid(StringaConmodifica, 1, InStr(StringaConmodifica, "§") - 1)
                                        StringaConmodifica = Mid(StringaConmodifica, InStr(StringaConmodifica, "§") + 1)
                                        CarattereSBarrato = CarattereSBarrato & Mid(StringaConmodifica, InStr(StringaConmodifica, "§") + 1)

                                    Else
                                        CarattereSBarrato = DescrizioneValvola3
                                    End If

                                    RigheCalcoloES(SpinCalcoliEs) = CarattereSBarrato


                                End If

                                SpinCalcoliEs = SpinCalcoliEs + 1
                                ReDim Preserve RigheSoluzioniES(SpinCalcoliEs)
                                ReDim Preserve RigheWordES(SpinCalcoliEs)
                                ReDim Preserve RigheExcelES(SpinCalcoliEs)
                                ReDim Preserve RigheCalcoloES(SpinCalcoliEs)
                                RigheSoluzioniES(SpinCalcoliEs) = Traduci.DaiLingua(Traduci.Testo0062, "Portata nominale")
                                Decimale = Unitamisura.DaiDecimaliUnitaStandard("Portata")
                                RigheWordES(SpinCalcoliEs) = FormatNumber(CylinderSizer.PortataValvolaEs, Decimale, TriState.True, TriState.False, TriState.True)
                                RigheExcelES(SpinCalcoliEs) = Traduci.DaiLingua(Traduci.Testo0058, " Nl/min (a 6 bar ?P=1 bar)")
                                RigheCalcoloES(SpinCalcoliEs) = ""


                                SpinCalcoliEs = SpinCalcoliEs + 1
                                ReDim Preserve RigheSoluzioniES(SpinCalcoliEs)
                                ReDim Preserve RigheWordES(SpinCalcoliEs)
                                ReDim Preserve RigheExcelES(SpinCalcoliEs)
                                ReDim Preserve RigheCalcoloES(SpinCalcoliEs)
                                RigheSoluzioniES(SpinCalcoliEs) = Traduci.DaiLingua(Traduci.Testo0059, "COefficiente idraulico")
                                RigheWordES(SpinCalcoliEs) = FormatNumber(CylinderSizer.KvEs, 5, TriState.True, TriState.False, TriState.True)
                                RigheExcelES(SpinCalcoliEs) = Traduci.DaiLingua(Traduci.Testo0060, " l/min [kg/(dm3 . bar)]1/2")
                                RigheCalcoloES(SpinCalcoliEs) = ""

                                SpinCalcoliEs = SpinCalcoliEs + 1
                                ReDim Preserve RigheSoluzioniES(SpinCalcoliEs)
                                ReDim Preserve RigheWordES(SpinCalcoliEs)
                                ReDim Preserve RigheExcelES(SpinCalcoliEs)
                                ReDim Preserve RigheCalcoloES(SpinCalcoliEs)
                                RigheSoluzioniES(SpinCalcoliEs) = Traduci.DaiLingua(Traduci.Testo0061, "DIametro nominale")
                                RigheWordES(SpinCalcoliEs) = FormatNumber(CylinderSizer.DnEs, 5, TriState.True, TriState.False, TriState.True)
                                RigheExcelES(SpinCalcoliEs) = "mm"
                                RigheCalcoloES(SpinCalcoliEs) = ""

                                SpinCalcoliEs = SpinCalcoliEs + 1
                                ReDim Preserve RigheSoluzioniES(SpinCalcoliEs)
                                ReDim Preserve RigheWordES(SpinCalcoliEs)
                                ReDim Preserve RigheExcelES(SpinCalcoliEs)
                                ReDim Preserve RigheCalcoloES(SpinCalcoliEs)
                                RigheSoluzioniES(SpinCalcoliEs) = Traduci.DaiLingua(Traduci.Testo0093, "Valvola selezionata")
                                RigheWordES(SpinCalcoliEs) = ""
                                RigheExcelES(SpinCalcoliEs) = ""
                                RigheCalcoloES(SpinCalcoliEs) = ""

                                SpinCalcoliEs = SpinCalcoliEs + 1
                                ReDim Preserve RigheSoluzioniES(SpinCalcoliEs)
                                ReDim Preserve RigheWordES(SpinCalcoliEs)
                                ReDim Preserve RigheExcelES(SpinCalcoliEs)
                                ReDim Preserve RigheCalcoloES(SpinCalcoliEs)
                                RigheSoluzioniES(SpinCalcoliEs) = ""
                                RigheWordES(SpinCalcoliEs) = ""
                                RigheExcelES(SpinCalcoliEs) = ""
                                RigheCalcoloES(SpinCalcoliEs) = ""
                                ' RigaPerTre points one past the final blank row and drives the
                                ' cyan Button6.
                                RigaPerTre = SpinCalcoliEs + 1
                            Else
                                ' No-solution row for the third table. RigaPerTre stays 0, so
                                ' Button6 stays hidden.
                                SpinCalcoliEs = SpinCalcoliEs + 1
                                ReDim Preserve RigheSoluzioniES(SpinCalcoliEs)
                                ReDim Preserve RigheWordES(SpinCalcoliEs)
                                ReDim Preserve RigheExcelES(SpinCalcoliEs)
                                ReDim Preserve RigheCalcoloES(SpinCalcoliEs)
                                RigheSoluzioniES(SpinCalcoliEs) = Traduci.DaiLingua(Traduci.Testo0057, "Valvola")
                                RigheWordES(SpinCalcoliEs) = ""
                                RigheExcelES(SpinCalcoliEs) = ""
                                RigheCalcoloES(SpinCalcoliEs) = Traduci.DaiLingua(Traduci.Testo0063, "Non si trova nessuna soluzione aumentare il tempo T")
                            End If
                        End If
                    End If
                End If

                ' trasferisco i dati per il calcolo offline
                PerOffline.Portata = CylinderSizer.PortataValvola
                ' This hand-off also runs after the flow-result-1 path. There the valve flow and
                ' tube fields still hold whatever CylinderSizer had before this click. Valve codes
                ' are zeroed for all three rows.
                PerOffline.CodiceValvola = 0
                PerOffline.Pressione = CylinderSizer.Pressionedialimentazione
                PerOffline.PortataNa = CylinderSizer.PortataValvolaNa
                PerOffline.PortatEs = CylinderSizer.PortataValvolaEs
                PerOffline.Desterno = CylinderSizer.Desterno
                PerOffline.DesternoEs = CylinderSizer.DesternoEs
                PerOffline.DesternoNa = CylinderSizer.Desternona
                PerOffline.CodiceValvolaNA = 0
                PerOffline.CodiceValvolaEs = 0
                ' TRASFERISCO I DATI PER EVENTUALE SELEZIONE
                SelezionaValvola.PortataValvola = CylinderSizer.PortataValvola
                ' SelezionaValvola gets the three valve flows and the supply pressure. Both of its
                ' valve codes restart at 0.
                SelezionaValvola.PortataValvolaNa = CylinderSizer.PortataValvolaNa
                SelezionaValvola.PortataValvolaEs = CylinderSizer.PortataValvolaEs
                SelezionaValvola.PressioneInUso = CylinderSizer.Pressionedialimentazione
                SelezionaValvola.CodiceValvola = 0
                SelezionaValvola.CodiceValvolaNa = 0

                ' Pulisco la prima riga tabella
                DataGridView1.RowCount = 1


                ' The first-row cylinder family marker in PerOffline is reset with the rest of the
                ' selection state.
                PerOffline.PrimaRIgaFamigliaCIlindri = 0


                ' AZZERO TUTTO PER AVVIARE I NUOVI CALCOLI DI VERIFICA DISP VALVOLE COMPATIBILI E COLLEGATI
                ValveCatalog.CodiceValvolaSelezionata1 = ""
                ' Chosen valve codes and families are cleared after the tables are built, so the
                ' next click starts with no valve selection. The descriptions already written into
                ' the arrays are unaffected.
                PerOffline.FamigliaValvolaSelezionata1 = ""
                ValveCatalog.CodiceValvolaSelezionata2 = ""
                PerOffline.FamigliaValvolaSelezionata2 = ""
                ValveCatalog.CodiceValvolaSelezionata3 = ""
                PerOffline.FamigliaValvolaSelezionata3 = ""

                ' Cylinder codes and descriptions are cleared after display. A later click queries
                ' the catalog again only for codes set after this point.
                CylinderCatalog.CodiceCilindroSelezionato1 = ""
                CylinderCatalog.CodiceCilindroSelezionato3 = ""
                CylinderCatalog.CodiceCilindroSelezionato1 = ""
                CylinderCatalog.DescrizioneCilindroSelezionato1 = ""

                CylinderCatalog.DescrizioneCilindroSelezionato2 = ""

                CylinderCatalog.DescrizioneCilindroSelezionato3 = ""

                ' POPOLO LE TABELLE IN BASE AI RISULTATI------------------------------------------------------------------------------------------------
                For SpinNew = 1 To SpinCalcoli
                    ' Tipologia is set only when RigaPerUno lies in 1..SpinCalcoli. A RigaPerUno
                    ' of 0 never matches because the loop starts at 1.
                    If SpinNew = RigaPerUno Then
                        ' possiedo la tipologia relativa alla valvola per cui avvio le selezioni / determinazioni
                        SelezionaValvola.Tipologia = 1

                    End If
                Next SpinNew

                ' Same test for the second table. It runs after the first loop, so a match here
                ' overrides value 1 with 2.
                For SpinNew = 1 To SpinCalcoliNa
                    If SpinNew = RigaPerDue Then
                        SelezionaValvola.Tipologia = 2
                    End If
                Next SpinNew

                ' Runs last, so a match for the third table leaves Tipologia at 3 whatever the
                ' earlier loops set. With no match in any loop the previous value stays.
                For SpinNew = 1 To SpinCalcoliEs
                    If SpinNew = RigaPerTre Then
                        SelezionaValvola.Tipologia = 3
                    End If
                Next SpinNew

                ' INIZIO IL RIPOPOLAMENTO DELLE TABELLE ESISTENTI--------------------------------------------------------------------

                ' imposto la posizione iniziale delle tabelle dati da 1 a 3
                PosizioneIniziale = Label19.Location
                ' Label19's position is the layout origin. Each visible table pushes yTop down, so
                ' the next label and grid go below it.
                yTop = PosizioneIniziale.Y

                ' A table with only its title still shows the label and an empty grid, because the
                ' row loop below does not run when SpinCalcoli is 1.
                If SpinCalcoli > 0 Then
                    ' rendo visibile la label
                    Label19.Text = RigheSoluzioni(1)
                    ' Label19 carries the first table's title from index 1. Label19 and
                    ' DataGridView1 keep their designer positions, while the other two are moved.
                    Label19.Visible = True

                    ' Entries from 2 upward become rows in array order, so array index k ends up
                    ' as the (k-1)th row added.
                    For SpinNew = 2 To SpinCalcoli
                        ' datagridview imposto il numero delle colonne
                        DataGridView1.ColumnCount = 4
                        ' A new four-element array per row, in description, value, unit, note
                        ' order, matching the four columns set just above.
                        RigaDati = New String() {RigheSoluzioni(SpinNew), RigheWord(SpinNew), RigheExcel(SpinNew), RigheCalcolo(SpinNew)}
                        ' inserisco la stringa di dati calcolati nalla datagridview corrispondente
                        DataGridView1.Rows.Add(RigaDati)

                    Next SpinNew
                    ' The grid is made visible before Refresh, since only a visible grid gets
                    ' painted.
                    DataGridView1.Visible = True
                    ' The rows count as displayed only once the grid has been painted.
                    DataGridView1.Refresh()
                    ' Without the Refresh painting the grid first, no row would count as Displayed
                    ' yet, GetRowsHeight would give 0 and the grid would shrink to nothing. The
                    ' result is multiplied by Rows.Count.
                    DataGridView1.Height = DataGridView1.Rows.GetRowsHeight(DataGridViewElementStates.Displayed) * DataGridView1.Rows.Count
                    ' imposto la Label e l'altezza Datagridview e verifico la successiva posizione
                    yTop = yTop + Label19.Height + DataGridView1.Height + 20

                End If
                ' CON NA TROVATO SOLUZIONI SOTTO


                If SpinCalcoliNa > 0 Then
                    ' Label20 goes to the current yTop. When the first table was not shown, yTop
                    ' is still Label19's Y and the second table takes the first table's place.
                    Label20.Top = yTop
                    Label20.Left = Label19.Left
                    ' rendo visibile la label
                    Label20.Text = RigheSoluzioniNA(1)
                    Label20.Visible = True
                    ' For example, with Label19 at Y 100, height 20 and a 300-pixel grid, yTop is
                    ' 100 + 20 + 300 + 20 = 440 here. Label20 sits at 440 and the grid below at
                    ' 440 + 20 + 10 = 470.
                    yTop = yTop + Label20.Height + 10

                    ' The second grid is aligned with the first grid's left edge, not with the
                    ' labels.
                    DataGridView2.Top = yTop
                    DataGridView2.Left = DataGridView1.Left

                    For SpinNew = 2 To SpinCalcoliNa
                        ' datagridview imposto il numero delle colonne

                        DataGridView2.ColumnCount = 4
                        RigaDati = New String() {RigheSoluzioniNA(SpinNew), RigheWordNA(SpinNew), RigheExcelNA(SpinNew), RigheCalcoloNA(SpinNew)}
                        ' inserisco la stringa di dati calcolati nalla datagridview corrispondente
                        DataGridView2.Rows.Add(RigaDati)

                    Next SpinNew
                    DataGridView2.Visible = True
                    ' The rows count as displayed only once the grid has been painted.
                    DataGridView2.Refresh()
                    ' Same Refresh-first height rule as the first grid, plus 20 pixels. yTop then
                    ' advances by the grid height alone, so that margin is the only gap before the
                    ' third table.
                    DataGridView2.Height = DataGridView2.Rows.GetRowsHeight(DataGridViewElementStates.Displayed) * DataGridView2.Rows.Count + 20

                    ' The third table goes directly below the second grid, or higher up if the
                    ' earlier tables were not shown.
                    yTop = yTop + DataGridView2.Height
                End If


                ' CON ES TROVATO SOLUZIONI SOTTO
                ' controllo di eventuale riempimento delle righe
                If SpinCalcoliEs > 0 Then


                    ' Placed like Label20, starting from the current yTop and aligned with
                    ' Label19.
                    Label21.Top = yTop
                    Label21.Left = Label19.Left


                    ' rendo visibile la label
                    Label21.Text = RigheSoluzioniES(1)
                    Label21.Visible = True
                    ' Ten pixels separate the third label from its grid, as for the second table.
                    yTop = yTop + Label21.Height + 10

                    DataGridView3.Top = yTop
                    DataGridView3.Left = DataGridView1.Left

                    For SpinNew = 2 To SpinCalcoliEs
                        ' datagridview imposto il numero delle colonne

                        DataGridView3.ColumnCount = 4
                        RigaDati = New String() {RigheSoluzioniES(SpinNew), RigheWordES(SpinNew), RigheExcelES(SpinNew), RigheCalcoloES(SpinNew)}
                        ' inserisco la stringa di dati calcolati nalla datagridview corrispondente
                        DataGridView3.Rows.Add(RigaDati)

                    Next SpinNew
                    DataGridView3.Visible = True
                    ' The rows count as displayed only once the grid has been painted.
                    DataGridView3.Refresh()
                    ' Same Refresh-first height rule. No yTop update is needed because nothing is
                    ' laid out below the third grid.
                    DataGridView3.Height = DataGridView3.Rows.GetRowsHeight(DataGridViewElementStates.Displayed) * DataGridView3.Rows.Count

                End If
                ' imposto i bottoni di selezione -------------------------------------------------------------------------------------------------------------------------

                ' pulsanti riga 1—-------------------------------------------------------------------------------------------------

                For Each SpinFor In DataGridView1.Rows
                    ' The cyan Button2 is placed when a row with index RigaPerUno - 2 exists. With
                    ' RigaPerUno = 18 and rows 22 pixels high, it matches row index 16 and goes 15
                    ' * 22 - 5 = 325 pixels below the grid top, past the first three columns plus
                    ' 50 pixels.
                    If SpinFor.Index = RigaPerUno - 2 Then
                        Button2.Top = DataGridView1.Top + (RigaPerUno - 3) * SpinFor.Height - 5
                        Button2.Left = DataGridView1.Left + DataGridView1.Columns(0).Width + DataGridView1.Columns(1).Width + DataGridView1.Columns(2).Width + 50
                        Button2.BackColor = Color.Cyan
                        Button2.Visible = True
                    End If
                    ' The yellow Button3 uses RigaPerUnoC. With RigaPerUnoC = 6 and 22-pixel rows,
                    ' it matches row index 4 and is placed 5 * 22 - 5 = 105 pixels below the grid
                    ' top. The vertical formula differs from the cyan button's.
                    If SpinFor.Index = RigaPerUnoC - 2 Then
                        Button3.Top = DataGridView1.Top + (RigaPerUnoC - 1) * SpinFor.Height - 5
                        Button3.Left = DataGridView1.Left + DataGridView1.Columns(0).Width + DataGridView1.Columns(1).Width + DataGridView1.Columns(2).Width + 50
                        Button3.BackColor = Color.Yellow
                        Button3.Visible = True

                    End If
                Next SpinFor

                ' pulsanti riga 2—-------------------------------------------------------------------------------------------------

                For Each SpinFor In DataGridView2.Rows
                    ' Same placement for the second grid. DataGridView2.Top was set during layout
                    ' above, so the buttons follow the grid's moved position.
                    If SpinFor.Index = (RigaPerDue - 2) Then
                        Button4.Top = DataGridView2.Top + (RigaPerDue - 3) * SpinFor.Height - 5
                        Button4.Left = DataGridView2.Left + DataGridView2.Columns(0).Width + DataGridView2.Columns(1).Width + DataGridView2.Columns(2).Width + 50
                        Button4.BackColor = Color.Cyan
                        Button4.Visible = True
                        ' Only Button4 gets its caption from the translation table here. The other
                        ' buttons keep their existing text.
                        Button4.Text = Traduci.DaiLingua(Traduci.Testo0076, "Seleziona valvola")
                    End If
                    ' The yellow Button5 follows RigaPerDueC with the same formula as Button3. It
                    ' stays hidden when RigaPerDueC is 0, since no row has index -2.
                    If SpinFor.Index = RigaPerDueC - 2 Then
                        Button5.Top = DataGridView2.Top + (RigaPerDueC - 1) * SpinFor.Height - 5
                        Button5.Left = DataGridView2.Left + DataGridView2.Columns(0).Width + DataGridView2.Columns(1).Width + DataGridView2.Columns(2).Width + 50
                        Button5.BackColor = Color.Yellow
                        Button5.Visible = True

                    End If
                Next SpinFor

                ' pulsanti riga 3—-------------------------------------------------------------------------------------------------

                For Each SpinFor In DataGridView3.Rows
                    ' Cyan Button6 for the third grid, placed from RigaPerTre. It stays hidden
                    ' when that table has no valve rows.
                    If SpinFor.Index = (RigaPerTre - 2) Then
                        Button6.Top = DataGridView3.Top + (RigaPerTre - 3) * SpinFor.Height - 5
                        Button6.Left = DataGridView3.Left + DataGridView3.Columns(0).Width + DataGridView3.Columns(1).Width + DataGridView3.Columns(2).Width + 50
                        Button6.BackColor = Color.Cyan
                        Button6.Visible = True
                    End If
                    ' Yellow Button7 tracks the third table's bore row, RigaPerTreC = 6 in a full
                    ' table, with the same formula as the other yellow buttons.
                    If SpinFor.Index = RigaPerTreC - 2 Then
                        Button7.Top = DataGridView3.Top + (RigaPerTreC - 1) * SpinFor.Height - 5
                        Button7.Left = DataGridView3.Left + DataGridView3.Columns(0).Width + DataGridView3.Columns(1).Width + DataGridView3.Columns(2).Width + 50
                        Button7.BackColor = Color.Yellow
                        Button7.Visible = True

                    End If

                Next SpinFor
            End If
        End If

    End Sub
End Class
