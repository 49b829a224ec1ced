Public Class Eb80Selector
    ''' <summary>
    ''' When 1, EstraiValvoleDaRadiceFamiglia1EB80 puts the flow read before the Ø between two §
    ''' marks in each tube entry's description. Any other value appends only the tube text. It is
    ''' read in one place, when that description is built.
    ''' </summary>
    Public Shared VisualizzaPortata As Long = 1
    ''' <summary>
    ''' When 0, the second pass of EstraiValvoleDaRadiceFamiglia1EB80 skips any article whose id is
    ''' already listed. With any other value only a matching description blocks an article, so one
    ''' article can appear once for each tube variant.
    ''' </summary>
    Public Shared VisualizzaStessoCodiceValvola As Long = 1

    ''' <summary>
    ''' Appends to ValvoleSelezionate the id of each valvoleeb80 row whose qnom reaches
    ''' PortataMassima rescaled by sqrt(6.3 / Pressionedialimentazione). The count is not reset
    ''' here, so new ids go after the ones the caller already holds. Pass NumeroValvoleSelezionate =
    ''' 0 for a fresh list; slot 0 then stays unwritten. The query sorts by qnom and then id, so the
    ''' ids appended in one call come out in ascending flow order, with ties in id order.
    ''' </summary>
    Public Shared Sub SelezionaValvoleEb80(ByVal PortataMassima As Single, ByVal Pressionedialimentazione As Single, ByRef ValvoleSelezionate() As Long, ByRef NumeroValvoleSelezionate As Long)
        'legge le valvole EB80 
        'Contenute nella tabella Valvoleeb80
        Dim cn As OleDb.OleDbConnection
        Dim STRINGACONNESSIONE As String = Connessioni.DaiConnessioneEasySizer
        cn = New OleDb.OleDbConnection(STRINGACONNESSIONE)
        cn.Open()
        Dim cmd As OleDb.OleDbCommand
        Dim strsql As String
        Dim rec As OleDb.OleDbDataReader
        Dim CoeffCd As Double
        strsql = "SELECT * from valvoleeb80  order by qnom asc,id"
        cmd = New OleDb.OleDbCommand(strsql, cn)
        rec = cmd.ExecuteReader
        Do While rec.Read
            ' CoeffCd holds the row's qnom as returned by NtZD. It is the value compared with the
            ' rescaled demand on the next line.
            CoeffCd = NtZD(rec("qnom"))
            ' Worked numbers: PortataMassima 500 at a pressure of 6.3 gives a factor of 1 and a
            ' threshold of 500. At a pressure of 4 the factor is sqrt(1.575) ≈ 1.255, so qnom must
            ' reach about 627.5. A pressure of zero makes 6.3 / 0 positive infinity, so no row
            ' passes for a positive demand. A negative pressure yields NaN, which fails every
            ' comparison, so nothing is selected.
            If CoeffCd >= PortataMassima * Math.Sqrt(6.3 / Pressionedialimentazione) Then
                NumeroValvoleSelezionate = NumeroValvoleSelezionate + 1
                ' ReDim Preserve grows the array by one slot per match and keeps the ids already
                ' stored, so the count and the upper bound stay equal.
                ReDim Preserve ValvoleSelezionate(NumeroValvoleSelezionate)
                ValvoleSelezionate(NumeroValvoleSelezionate) = rec("id")
            End If
        Loop
        rec.Close()
        cn.Close()
    End Sub
    ''' <summary>
    ''' Computes the pressure drop across the inlet valve IdValvola. It reads conduttanza and coeffb
    ''' from valvoleeb80 and adds 1 to the supply pressure to get an absolute p1. It then evaluates
    ''' (1 - coeffb) * (p1 - sqrt(p1² - (PortataMassima / conduttanza)²)) in Single. ErroreDiCalcolo
    ''' is cleared first and set only when the root would have a negative argument. In that case
    ''' DeltaPressioneValvolaDiIngresso keeps whatever value the caller passed in.
    ''' </summary>
    Public Shared Sub CalcolaPerditaPressioneValvolaDiIngressoeb80(ByVal IdValvola As Long, ByVal PortataMassima As Single, ByVal PressioneDiAlimentazione As Single, ByRef DeltaPressioneValvolaDiIngresso As Single, ByRef ErroreDiCalcolo As Boolean)
        Dim PressioneAbsDiIngresso As Single
        Dim LavoroDilatazioneAdiabatica As Single
        Dim PressioneAValleInAssolutoPrimaDellaDilatazione As Single
        ErroreDiCalcolo = False
        Dim Conduttanza As Single, Kb As Single

        Dim cn As OleDb.OleDbConnection
        Dim STRINGACONNESSIONE As String = Connessioni.DaiConnessioneEasySizer
        cn = New OleDb.OleDbConnection(STRINGACONNESSIONE)
        cn.Open()
        Dim cmd As OleDb.OleDbCommand
        Dim strsql As String
        Dim rec As OleDb.OleDbDataReader
        strsql = "SELECT * from valvoleeb80 where id=" & IdValvola
        cmd = New OleDb.OleDbCommand(strsql, cn)
        rec = cmd.ExecuteReader
        ' If several rows match the id, the last row's values win. If none match, Conduttanza and
        ' Kb stay 0. A zero conductance with a positive flow divides to Single infinity, so the
        ' test below reports an error rather than a number.
        Do While rec.Read
            Conduttanza = NtZD(rec("conduttanza"))
            Kb = NtZD(rec("coeffb"))
        Loop
        rec.Close()
        cn.Close()

        PressioneAbsDiIngresso = PressioneDiAlimentazione + 1 '(1 bar assoluto atmosferico) 
        ' Worked numbers: supply 6 gives p1 = 7. Flow 600 with conduttanza 100 gives a ratio of 6,
        ' and 49 - 36 = 13 is positive, so the calculation proceeds. Flow 800 would give 64 > 49
        ' and raise the error flag instead.
        If PressioneAbsDiIngresso ^ 2 - (PortataMassima / Conduttanza) ^ 2 < 0 Then
            ErroreDiCalcolo = True
        Else
            ' Continuing the example, sqrt(13) ≈ 3.606 is stored here, so the next line gives 7 -
            ' 3.606 ≈ 3.394.
            LavoroDilatazioneAdiabatica = Math.Sqrt(PressioneAbsDiIngresso ^ 2 - (PortataMassima / Conduttanza) ^ 2)
            PressioneAValleInAssolutoPrimaDellaDilatazione = PressioneAbsDiIngresso - LavoroDilatazioneAdiabatica
            ' With coeffb 0.3 the drop is 0.7 × 3.394 ≈ 2.376. A coeffb of 1 gives a drop of zero
            ' and one above 1 gives a negative drop, because Kb is used without a range check.
            DeltaPressioneValvolaDiIngresso = (1 - Kb) * PressioneAValleInAssolutoPrimaDellaDilatazione
        End If

    End Sub
    ''' <summary>
    ''' Picks the tube for valve IdValvola. Among the row's dint1..dint8 it takes the first slot, in
    ''' column order, whose inner diameter is strictly larger than UltimoDiametroSelezionato, and
    ''' returns that slot's dest and dint. If a row exists but no slot qualifies, both outputs
    ''' become 0. If no row matches the id, DEsterno and Dinterno keep the values the caller passed.
    ''' </summary>
    Public Shared Sub SelezionaTuboEB80(ByVal IdValvola As Long, ByVal UltimoDiametroSelezionato As Single, ByRef DEsterno As Single, ByRef Dinterno As Single)
        Dim i As Integer
        ' The arrays run from 0 to 10, but only slots 1 to 8 are filled and scanned. Slot 0 and
        ' slots 9 and 10 stay 0.
        Dim DisponibiliEsterni(10), DisponibiliInterni(10) As Single
        Dim cn As OleDb.OleDbConnection
        Dim STRINGACONNESSIONE As String
        STRINGACONNESSIONE = Connessioni.DaiConnessioneEasySizer
        For i = 1 To 10
            DisponibiliEsterni(i) = 0
            DisponibiliInterni(i) = 0
        Next i
        cn = New OleDb.OleDbConnection(STRINGACONNESSIONE)
        cn.Open()
        Dim cmd As OleDb.OleDbCommand
        Dim strsql As String
        Dim rec As OleDb.OleDbDataReader
        strsql = "SELECT * from valvoleeb80 where id=" & IdValvola
        cmd = New OleDb.OleDbCommand(strsql, cn)
        rec = cmd.ExecuteReader
        Do While rec.Read
            DisponibiliEsterni(1) = NtZD(rec("dest1"))
            DisponibiliEsterni(2) = NtZD(rec("dest2"))
            DisponibiliEsterni(3) = NtZD(rec("dest3"))
            DisponibiliEsterni(4) = NtZD(rec("dest4"))
            DisponibiliEsterni(5) = NtZD(rec("dest5"))
            DisponibiliEsterni(6) = NtZD(rec("dest6"))
            DisponibiliEsterni(7) = NtZD(rec("dest7"))
            DisponibiliEsterni(8) = NtZD(rec("dest8"))
            DisponibiliInterni(1) = NtZD(rec("dint1"))
            DisponibiliInterni(2) = NtZD(rec("dint2"))
            DisponibiliInterni(3) = NtZD(rec("dint3"))
            DisponibiliInterni(4) = NtZD(rec("dint4"))
            DisponibiliInterni(5) = NtZD(rec("dint5"))
            DisponibiliInterni(6) = NtZD(rec("dint6"))
            DisponibiliInterni(7) = NtZD(rec("dint7"))
            DisponibiliInterni(8) = NtZD(rec("dint8"))
            ' The reset happens inside the row loop, so a row with no qualifying slot returns 0/0.
            ' The caller can test DEsterno = 0 to detect that no tube fits.
            DEsterno = 0
            Dinterno = 0
            For i = 1 To 8
                ' Worked numbers: dint values 4, 6, 8, 10 with UltimoDiametroSelezionato 6 skip
                ' slot 2, because 6 is not greater than 6, and return slot 3. Empty columns read
                ' as 0 and cannot qualify while the last diameter is 0 or more.
                If DisponibiliInterni(i) > UltimoDiametroSelezionato Then
                    DEsterno = DisponibiliEsterni(i)
                    Dinterno = DisponibiliInterni(i)
                    Exit For
                End If
            Next i
        Loop
        rec.Close()
        cn.Close()
    End Sub
    ''' <summary>
    ''' Reorders ValvoleSelezionate(1..NUmeroValvoleSelezionate) by ascending nominal flow. It reads
    ''' qnom for each id into a parallel array and then bubble-sorts both arrays together. An id
    ''' with no row keeps flow 0 and moves to the front. Equal flows keep their input order, because
    ''' only a strictly greater value triggers a swap. The count is passed ByRef but is not changed.
    ''' </summary>
    Public Shared Sub OrdinaPerPortata(ByRef NUmeroValvoleSelezionate As Long, ByRef ValvoleSelezionate() As Long)
        Dim cn As OleDb.OleDbConnection
        Dim STRINGACONNESSIONE As String = Connessioni.DaiConnessioneEasySizer
        Dim cmd As OleDb.OleDbCommand
        Dim strsql As String
        Dim rec As OleDb.OleDbDataReader
        Dim Valore1 As Double, l As Long, m As Long
        ' The array is sized to the count, so with a count of 0 only slot 0 exists and both loops
        ' below do nothing.
        Dim PortataNominaleValvola(NUmeroValvoleSelezionate) As Double
        Dim NumeroValvola As Long
        Dim portata1, x As String

        For NumeroValvola = 1 To NUmeroValvoleSelezionate
            ' Ids below 1000 are looked up in the valvole table and the rest in valvoleeb80. For
            ' example, id 850 goes to valvole, while ids 1000 and 1002 go to valvoleeb80. A
            ' connection is opened and closed for each id, so the cost grows with the number of
            ' selected valves.
            If ValvoleSelezionate(NumeroValvola) < 1000 Then
                cn = New OleDb.OleDbConnection(STRINGACONNESSIONE)
                ' apre connessione
                cn.Open()
                strsql = "SELECT * from valvole  where id=" & ValvoleSelezionate(NumeroValvola)
                cmd = New OleDb.OleDbCommand(strsql, cn)
                rec = cmd.ExecuteReader
                Do While rec.Read
                    PortataNominaleValvola(NumeroValvola) = NtZD(rec("qnom"))
                Loop
                rec.Close()
                cn.Close()

            Else
                cn = New OleDb.OleDbConnection(STRINGACONNESSIONE)
                ' apre connessione
                cn.Open()
                strsql = "SELECT * from valvoleeb80  where id=" & ValvoleSelezionate(NumeroValvola)
                cmd = New OleDb.OleDbCommand(strsql, cn)
                rec = cmd.ExecuteReader
                Do While rec.Read
                    PortataNominaleValvola(NumeroValvola) = NtZD(rec("qnom"))
                Loop
                rec.Close()
                cn.Close()
            End If
        Next
        ' After pass l, the largest of the first n - l + 1 flows sits at position n - l + 1, so
        ' each inner pass can stop one slot earlier. Example: flows 800, 400, 600 become 400, 800,
        ' 600 and then 400, 600, 800 during pass 1, and pass 2 makes no swap.
        For l = 1 To NUmeroValvoleSelezionate


            For m = 1 To NUmeroValvoleSelezionate - l
                If PortataNominaleValvola(m) > PortataNominaleValvola(m + 1) Then
                    ' Each swap stages the value in the String x. The flow therefore passes
                    ' through CStr and CDbl, and the id through CStr and CLng, before being
                    ' written back, and the id moves together with its flow.
                    x = CStr(PortataNominaleValvola(m + 1))
                    PortataNominaleValvola(m + 1) = PortataNominaleValvola(m)
                    PortataNominaleValvola(m) = CDbl(x)
                    x = CStr(ValvoleSelezionate(m + 1))
                    ValvoleSelezionate(m + 1) = ValvoleSelezionate(m)
                    ValvoleSelezionate(m) = CLng(x)
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Computes the pressure drop across the exhaust valve IdValvola with the same formula as the
    ''' inlet routine, but in Double. Here PressioneIngressoValvola is used as p1 exactly as passed,
    ''' with no 1 added. When PresenzaScaricoRapido is True the drop is 0 and no table is read. When
    ''' the root argument is negative, ErroreDiCalcolo is set and DeltaPressioneValvolaInScarico
    ''' keeps the caller's value.
    ''' </summary>
    Public Shared Sub CalcolaPerditaPressioneValvolaInScaricoeb80(ByVal PresenzaScaricoRapido As Boolean, ByVal PressioneIngressoValvola As Single, ByVal IdValvola As Long, ByVal PortataMassima As Single, ByVal PressioneDiAlimentazione As Single, ByRef DeltaPressioneValvolaInScarico As Single, ByRef ErroreDiCalcolo As Boolean)
        Dim LavoroDilatazioneAdiabatica As Double

        ErroreDiCalcolo = False

        ' This exit comes after ErroreDiCalcolo has been cleared, so a True PresenzaScaricoRapido
        ' always returns a drop of 0 with no error.
        If PresenzaScaricoRapido = True Then
            DeltaPressioneValvolaInScarico = 0
            Exit Sub
        End If
        Dim Conduttanza As Double, Kb As Double
        Dim cn As OleDb.OleDbConnection
        Dim STRINGACONNESSIONE As String = Connessioni.DaiConnessioneEasySizer
        cn = New OleDb.OleDbConnection(STRINGACONNESSIONE)
        cn.Open()
        Dim cmd As OleDb.OleDbCommand
        Dim strsql As String
        Dim rec As OleDb.OleDbDataReader
        strsql = "SELECT * from valvoleeb80 where id=" & IdValvola
        cmd = New OleDb.OleDbCommand(strsql, cn)
        rec = cmd.ExecuteReader
        ' As in the inlet routine, the last matching row wins and a missing id leaves both values
        ' at 0. A zero Conduttanza with a positive flow makes the ratio infinite, so the error
        ' branch is taken.
        Do While rec.Read
            Conduttanza = NtZD(rec("conduttanza"))

            Kb = NtZD(rec("coeffb"))
        Loop
        rec.Close()
        cn.Close()

        Dim Pressione1 As Double = PressioneIngressoValvola
        ' Worked numbers: p1 = 5, flow 300 and Conduttanza 100 give a ratio of 3, and 25 - 9 = 16,
        ' so the root is 4. A ratio above 5 would set the error instead.
        If Pressione1 ^ 2 - (PortataMassima / Conduttanza) ^ 2 < 0 Then
            ErroreDiCalcolo = True
        Else
            LavoroDilatazioneAdiabatica = Math.Sqrt(Pressione1 ^ 2 - (PortataMassima / Conduttanza) ^ 2)
            ' The variable is reused to hold p1 minus the root, which is 5 - 4 = 1 in the example.
            ' With coeffb 0.2 the next line then gives a drop of 0.8.
            LavoroDilatazioneAdiabatica = Pressione1 - LavoroDilatazioneAdiabatica
            DeltaPressioneValvolaInScarico = (1 - Kb) * LavoroDilatazioneAdiabatica
        End If

    End Sub

    ''' <summary>
    ''' Fills Denominazione(1..NumeroDenominazione) with the distinct values of one field chosen by
    ''' TipoRicerca: 1 is Tipo, 2 is Schema vie, 3 is Serie di prodotto and 4 is Denominazione
    ''' funzionale. A catalogue query collects the values of valve-family articles that meet
    ''' PortataSel, PressioneSel and the other current selections. The searched field is not
    ''' filtered by its own selection, so all of its alternatives appear. A second pass over
    ''' valvoleeb80, run only when the Tipo and Serie selections allow it, adds translated labels or
    ''' conversionetipo1 values.
    ''' </summary>
    Public Shared Sub EstraiPerSelezioneEb80(ByRef Denominazione() As String, ByRef NumeroDenominazione As Long, ByRef TipoRicerca As Integer, ByVal MinimoTuboEsterno As Single)

        Dim i As Integer
        Dim cn As OleDb.OleDbConnection, rec As OleDb.OleDbDataReader
        Dim cmd As OleDb.OleDbCommand, rsTabelle As OleDb.OleDbDataReader, strSql As String
        Dim Cmd0 As OleDb.OleDbCommand
        Dim PortataNominale As Single, PressioneNominale As Single, StrCampo As String
        Dim PorataNominale As Single, SerieProdotto As String, BarraSerie As Boolean, BarraTipo As Boolean
        Dim Pzt As Integer, Valore As String, Codice As String, DeltavalV1 As Single, DeltavaLV2 As Single
        Dim CsDefaultRapportoL1L2 As Single, Campo As String
        Dim presenzascdef As Boolean, valoremassimo As Single, UnFattore As Single, Valida As Boolean, ValoreMassimoDelRapporto As Single
        Dim CodiceFamigliaValvola As Double
        Dim StrTipoTrovato As String
        Dim ExistText As Boolean, TrovatoGiaCodice As Boolean, CampoUguale As Boolean
        Dim ParametriSql As New List(Of String)

        Dim Strtabella, StrTabella1 As String

        Dim PortataIngresso As Single


        ' DaiIndFamiglieValvole must fill IndFamiglieValvole before index 1 is read below, so the
        ' WHERE clause has at least one family id to start from.
        Call DaiIndFamiglieValvole()
        NumeroDenominazione = 0
        ' The output is reset to a single unused slot 0. The dedupe loops below scan only slots 1
        ' to NumeroDenominazione.
        ReDim Denominazione(NumeroDenominazione)
        Dim STRINGACONNESSIONE As String = Connessioni.DaiConnessioneMetalWork
        cn = New OleDb.OleDbConnection(STRINGACONNESSIONE)

        cn.Open()
        Dim Condizione As String
        Dim PrimoCodiceFamiglia As Integer

        PrimoCodiceFamiglia = IndFamiglieValvole(1)
        Dim StrFamiglia1, StrFamiglia2 As String
        ' Table names end in the first letter of LinguaInUso: with "It" they are B00I and BH1I,
        ' and with "En" they are B00E and BH1E. The first query uses only StrFamiglia2.
        StrFamiglia1 = "B00" & Mid(LinguaInUso, 1, 1)
        StrFamiglia2 = "BH1" & Mid(LinguaInUso, 1, 1)

        ' BH1x is joined to BD1 six times on ID_ART. The unaliased copy is limited to flow items,
        ' BH1_1 to pressure items or items 141 and 182, and BH1_2 to BH1_5 to Tipo, Schema vie,
        ' Serie di prodotto and Denominazione funzionale. Each result row is one combination of
        ' matching item rows for an article, so an article can appear in several rows. The dedupe
        ' further down absorbs the repeats.
        strSql = "SELECT BD1.ID_FAM, BD1.ID_ART," & StrFamiglia2 & ".ID_ITEM," & StrFamiglia2 & ".VALORE, BH1_1.ID_ITEM, BH1_1.VALORE, BH1_2.ID_ITEM, BH1_2.VALORE, BH1_3.ID_ITEM, BH1_3.VALORE, BH1_4.ID_ITEM, BH1_4.VALORE, BH1_5.ID_ITEM, BH1_5.VALORE "
        strSql = strSql & " FROM (((((BD1 INNER JOIN " & StrFamiglia2 & _
         " ON BD1.ID_ART = " & StrFamiglia2 & _
         ".ID_ART) INNER JOIN " & StrFamiglia2 & _
         " AS BH1_1 ON BD1.ID_ART = BH1_1.ID_ART) INNER JOIN " & StrFamiglia2 & _
         " AS BH1_2 ON BD1.ID_ART = BH1_2.ID_ART) INNER JOIN " & StrFamiglia2 & _
         " AS BH1_3 ON BD1.ID_ART = BH1_3.ID_ART) INNER JOIN " & StrFamiglia2 & _
         " AS BH1_4 ON BD1.ID_ART = BH1_4.ID_ART) INNER JOIN " & StrFamiglia2 & _
         " AS BH1_5 ON BD1.ID_ART = BH1_5.ID_ART "

        ' The family ids IndFamiglieValvole(1..upper bound) are joined with OR inside one
        ' parenthesised group, so the AND conditions that follow apply to all of them.
        strSql = strSql & " WHERE ( BD1.id_fam =" & PrimoCodiceFamiglia
        For i = 2 To IndFamiglieValvole.GetUpperBound(0)
            PrimoCodiceFamiglia = IndFamiglieValvole(i)
            strSql = strSql & " or  bd1.id_fam= " & PrimoCodiceFamiglia
        Next i
        ' DaiIndiciParametri overwrites the shared IndiciParametri and NumeroIndiciParametri. Each
        ' call's indexes must therefore be written into the SQL before the next call, and the
        ' Pressione call below replaces these Portata indexes.
        Call DaiIndiciParametri("Portata")
        strSql = strSql & ") and ((" & StrFamiglia2 & ".ID_ITEM=" & IndiciParametri(1) & ")"
        For Pzt = 2 To NumeroIndiciParametri
            strSql = strSql & " or (" & StrFamiglia2 & ".ID_ITEM=" & IndiciParametri(Pzt) & ")"
        Next
        strSql = strSql & ")"

        Call DaiIndiciParametri("Pressione")
        Condizione = ""
        ' Numeric pressure items are filtered in SQL: their value, cast with csng, must reach
        ' PressioneSel. A decimal comma in the local text form is replaced by a point for the SQL
        ' literal, so 6,5 is written as 6.5. Items 141 and 182 are admitted without a numeric
        ' test, because the read loop parses their ÷ range text.
        Condizione = " AND ((BH1_1.ID_ITEM=" & IndiciParametri(1) & " AND csng(BH1_1.VALORE) >=" & Replace(CStr(CSng(PressioneSel)), ",", ".") & ")"
        For Pzt = 2 To NumeroIndiciParametri
            Condizione = Condizione & " or ( BH1_1.ID_ITEM=" & IndiciParametri(Pzt) & " AND csng(BH1_1.VALORE) >=" & Replace(CStr(CSng(PressioneSel)), ",", ".") & ")"
        Next

        Condizione = Condizione & " or ( BH1_1.ID_ITEM=141 )"
        Condizione = Condizione & " or ( BH1_1.ID_ITEM=182 )"

        strSql = strSql & Condizione
        strSql = strSql & ")"

        ' Each of the four fields is always tied to its item id through its alias. It also gets a
        ' VALORE =? test when its selection is not the sentinel and it is not the field being
        ' searched. OleDb placeholders are positional, so ParametriSql must receive the values in
        ' the same order as these four blocks append their ? marks.
        If TipoSel <> "EasySizer" And TipoRicerca <> 1 Then
            strSql = strSql & " AND BH1_2.ID_ITEM=" & DaiIndiceParametro("Tipo") & " AND BH1_2.VALORE =? "
            ParametriSql.Add(TipoSel)
        Else
            strSql = strSql & " AND BH1_2.ID_ITEM=" & DaiIndiceParametro("Tipo")

        End If

        If SchemaVieSel <> "EasySizer" And TipoRicerca <> 2 Then
            strSql = strSql & " AND BH1_3.ID_ITEM=" & DaiIndiceParametro("Schema vie") & " AND BH1_3.VALORE =? "
            ParametriSql.Add(SchemaVieSel)
        Else
            strSql = strSql & " AND BH1_3.ID_ITEM=" & DaiIndiceParametro("Schema vie")

        End If
        If SerieDiProdottoSel <> "EasySizer" And TipoRicerca <> 3 Then
            strSql = strSql & " AND BH1_4.ID_ITEM=" & DaiIndiceParametro("Serie di prodotto") & " AND BH1_4.VALORE =? "
            ParametriSql.Add(SerieDiProdottoSel)
        Else
            strSql = strSql & " AND BH1_4.ID_ITEM=" & DaiIndiceParametro("Serie di prodotto")

        End If

        If DenominazioneFunzionaleSel <> "EasySizer" And TipoRicerca <> 4 Then
            strSql = strSql & " AND BH1_5.ID_ITEM=" & DaiIndiceParametro("Denominazione funzionale") & " AND BH1_5.VALORE =? "
            ParametriSql.Add(DenominazioneFunzionaleSel)
        Else
            strSql = strSql & " AND BH1_5.ID_ITEM=" & DaiIndiceParametro("Denominazione funzionale")

        End If

        ' Sorting by the searched field makes the first-seen order kept by the dedupe an
        ' alphabetical one. A TipoRicerca outside 1 to 4 adds no ORDER BY clause.
        Select Case TipoRicerca
            Case 1
                strSql = strSql & " order by bh1_2.valore"
            Case 2
                strSql = strSql & " order by bh1_3.valore"
            Case 3
                strSql = strSql & " order by bh1_4.valore"
            Case 4
                strSql = strSql & " order by bh1_5.valore"
        End Select
        Cmd0 = New OleDb.OleDbCommand(strSql, cn)
        For Each ParametroSql As String In ParametriSql
            ' If(ParametroSql, "") passes an empty string in place of Nothing, so an unset
            ' selection still fills its placeholder.
            Cmd0.Parameters.AddWithValue("?", If(ParametroSql, ""))
        Next
        rec = Cmd0.ExecuteReader
        Dim CodiceTABELLAPressione As String, PressioneMinima As Single, PortataMaggiore As Single
        Do While (rec.Read)
            ' 999999 stands for "no limit read" and lets the row pass the flow test. It is
            ' replaced when the flow-joined item matches a flow index and holds a number.
            PortataMaggiore = 999999
            ' The Portata indexes are fetched again on every row, because the Pressione call made
            ' while building the query replaced IndiciParametri, and the loop below needs the flow
            ' indexes.
            Call DaiIndiciParametri("Portata")
            For Pzt = 1 To NumeroIndiciParametri
                If rec(StrFamiglia2 & ".id_item") = IndiciParametri(Pzt) Then
                    ' The values "*" and "<*>" are skipped, which leaves PortataMaggiore at 999999
                    ' so the row passes. Any other value goes through CSng and must be numeric
                    ' text. The loop stops at the first flow index that matches with a readable
                    ' number.
                    If rec(StrFamiglia2 & ".valore") <> "*" And rec(StrFamiglia2 & ".valore") <> "<*>" Then
                        PortataMaggiore = CSng(rec(StrFamiglia2 & ".valore"))
                        Exit For
                    End If
                End If
            Next
            If PortataMaggiore >= PortataSel Then
                'se la portata è soddisfatta aggiorno la lista con il tipo di Actuator piu adatto

                PressioneMinima = 9999999
                ' Numeric pressure rows were already filtered in SQL and keep PressioneMinima at
                ' 9999999. Only rows whose pressure item is 141 or 182 are checked here, on the
                ' number after ÷.
                If rec("BH1_1.ID_ITEM") = 141 Or rec("BH1_1.ID_ITEM") = 182 Then
                    CodiceTABELLAPressione = rec("BH1_1.valore")
                    ' The first word after ÷ is converted, so it must be a plain number.
                    ' Example: "2÷10 bar" gives 10. Without a ÷ the row keeps 9999999 and passes.
                    Pzt = InStr(CodiceTABELLAPressione, "÷")
                    If Pzt <> 0 Then
                        PressioneMinima = CSng(Split(Trim(Mid(CodiceTABELLAPressione, Pzt + 1)), " ")(0))
                    End If
                End If
                If PressioneMinima >= PressioneSel Then
                    'Aggiorna la lista del tipo di Actuator piu adatto richiesto
                    StrTipoTrovato = ""

                    ' The candidate value comes from the alias of the searched field and is
                    ' trimmed. With a TipoRicerca outside 1 to 4 it stays empty, and a single
                    ' empty entry can then be added.
                    Select Case TipoRicerca
                        Case 1
                            StrTipoTrovato = Trim(rec("bh1_2.valore"))
                        Case 2
                            StrTipoTrovato = Trim(rec("bh1_3.valore"))
                        Case 3
                            StrTipoTrovato = Trim(rec("bh1_4.valore"))
                        Case 4
                            StrTipoTrovato = Trim(rec("bh1_5.valore"))
                    End Select


                    TrovatoGiaCodice = False
                    CampoUguale = False
                    ' The dedupe is a case-insensitive linear scan of the entries so far. "ABC"
                    ' and "abc" count as one value, and the first spelling is kept.
                    For Pzt = 1 To NumeroDenominazione
                        If UCase(Denominazione(Pzt)) = UCase(StrTipoTrovato) Then TrovatoGiaCodice = True
                    Next
                    If Not TrovatoGiaCodice Then
                        NumeroDenominazione = NumeroDenominazione + 1
                        ReDim Preserve Denominazione(NumeroDenominazione)
                        Denominazione(NumeroDenominazione) = StrTipoTrovato
                    End If


                End If
            End If
        Loop
        ' The catalogue connection is closed before the second pass, which opens a connection of
        ' its own.
        rec.Close()

        cn.Close()

        Dim StrTabellaA, StrTabellaB, StrDenominazioneFunzionale, StrSchemaVie, StrConversioneTipo1 As String
        Dim StrDenominazioneSerieDiProdotto, StrCod1Serie As String
        Dim presenzaB02, PresenzaBarraIniziale, PresenzaDenominazioneFunzionaleHS, PresenzaBn2Condensa, PresenzaDenSerie As Boolean
        Dim CodiceTipoSerieProdotto As Double, CodiceTipoSerieProdottoABbB As Integer
        Dim Descrizione As String, StrAzionamento As String, StrCodice1Serie As String
        Dim NumeroRecordConTipoSupSel As Integer

        PresenzaBarraIniziale = False : PresenzaDenSerie = False

        ' And binds tighter than Or. Each of these lines therefore reads: the sentinel, or a
        ' non-sentinel value equal to the translated label with case ignored. The second pass runs
        ' only when both flags are True.
        If TipoSel = "EasySizer" Or TipoSel <> "EasySizer" And UCase(TipoSel) = UCase(Traduci.DaiLingua(Testo0227, "Elettropneumatica su base")) Then PresenzaBarraIniziale = True
        If SerieDiProdottoSel = "EasySizer" Or SerieDiProdottoSel <> "EasySizer" And UCase(SerieDiProdottoSel) = UCase(Traduci.DaiLingua(Testo0226, "Valvole serie EB 80")) Then PresenzaDenSerie = True

        If PresenzaBarraIniziale And PresenzaDenSerie Then
            'deve cercare le eb80
            MinimoTuboEsterno = CylinderSizer.MinimoTuboEsterno

            ' This pass reads valvoleeb80 through the same connection source as the sizing
            ' routines at the top of the class, not the one used by the catalogue query.
            STRINGACONNESSIONE = Connessioni.DaiConnessioneEasySizer
            cn = New OleDb.OleDbConnection(STRINGACONNESSIONE)
            cn.Open()

            strSql = "Select * from valvoleeb80 "
            cmd = New OleDb.OleDbCommand(strSql, cn)

            rsTabelle = cmd.ExecuteReader
            Dim PrincipaleVecchia As String
            Do While rsTabelle.Read

                ' A row qualifies when qnom reaches PortataSel and at least one of dest1..dest8
                ' reaches the minimum outer tube. Example: with a minimum of 8 and dest values 6,
                ' 8, 0 and so on, the row passes through dest2.
                If rsTabelle("qnom") >= PortataSel And (rsTabelle("dest1") >= MinimoTuboEsterno Or rsTabelle("dest2") >= MinimoTuboEsterno Or rsTabelle("dest3") >= MinimoTuboEsterno Or rsTabelle("dest4") >= MinimoTuboEsterno Or rsTabelle("dest5") >= MinimoTuboEsterno Or rsTabelle("dest6") >= MinimoTuboEsterno Or rsTabelle("dest7") >= MinimoTuboEsterno Or rsTabelle("dest8") >= MinimoTuboEsterno) Then
                    ' tipo1 is the key looked up in conversionetipo1 for each qualifying row.
                    PrincipaleVecchia = rsTabelle("tipo1")
                    Descrizione = ""
                    StrTabella = ""
                    ' From here on StrFamiglia1 and StrFamiglia2 hold the translated Tipo and
                    ' Serie labels, not table names. The catalogue query that needed the table
                    ' names has already finished.
                    StrFamiglia1 = Traduci.DaiLingua(Testo0227, "Elettropneumatica su base")
                    StrFamiglia2 = Traduci.DaiLingua(Testo0226, "Valvole serie EB 80")

                    ' ParametriSql is cleared and refilled for every row, in the order the ? marks
                    ' are appended to StrTabella1: tipo1 first, then the schema and denominazione
                    ' filters when they apply.
                    StrTabella1 = "Select * from conversionetipo1 where valoretipo1=?"
                    ParametriSql.Clear()
                    ParametriSql.Add(PrincipaleVecchia)

                    If SchemaVieSel <> "EasySizer" And TipoRicerca <> 2 Then
                        StrTabella1 = StrTabella1 & " and  valoreschemavie=?"
                        ParametriSql.Add(SchemaVieSel)
                    End If


                    If DenominazioneFunzionaleSel <> "EasySizer" And TipoRicerca <> 4 Then
                        ' Only the exact value "It" selects the Italian column. Every other
                        ' language uses denominazionefunzionaleen, both in this filter and when
                        ' Descrizione is read below.
                        If LinguaInUso = "It" Then
                            StrTabella1 = StrTabella1 & " AND denominazionefunzionale=?"
                        Else
                            StrTabella1 = StrTabella1 & " AND denominazionefunzionaleen=?"
                        End If
                        ParametriSql.Add(DenominazioneFunzionaleSel)
                    End If

                    cmd = New OleDb.OleDbCommand(StrTabella1, cn)
                    For Each ParametroSql As String In ParametriSql
                        cmd.Parameters.AddWithValue("?", If(ParametroSql, ""))
                    Next

                    rec = cmd.ExecuteReader
                    Do While rec.Read
                        If LinguaInUso = "It" Then
                            Descrizione = CStr(rec("denominazionefunzionale"))
                        Else
                            Descrizione = CStr(rec("denominazionefunzionaleen"))
                        End If
                        StrTabella = CStr(rec("valoreschemavie"))

                        ' For Tipo and Serie the value added is the translated label itself, not a
                        ' column value. Every qualifying row offers the same text, and the dedupe
                        ' keeps it only once.
                        If (TipoSel = "EasySizer" Or TipoSel = StrFamiglia1) And TipoRicerca = 1 Then
                            TrovatoGiaCodice = False
                            CampoUguale = False
                            StrTipoTrovato = Trim(StrFamiglia1)
                            For Pzt = 1 To NumeroDenominazione
                                If UCase(Denominazione(Pzt)) = UCase(StrTipoTrovato) Then TrovatoGiaCodice = True
                            Next
                            If Not TrovatoGiaCodice Then
                                NumeroDenominazione = NumeroDenominazione + 1
                                ReDim Preserve Denominazione(NumeroDenominazione)
                                Denominazione(NumeroDenominazione) = StrTipoTrovato
                            End If


                        End If


                        ' The first part of this test holds for any SchemaVieSel, so only
                        ' TipoRicerca = 2 decides. In that case the valoreschemavie of each
                        ' conversionetipo1 row is a candidate.
                        If (SchemaVieSel = "EasySizer" Or SchemaVieSel <> "EasySizer") And TipoRicerca = 2 Then
                            TrovatoGiaCodice = False
                            CampoUguale = False
                            StrTipoTrovato = Trim(StrTabella)
                            For Pzt = 1 To NumeroDenominazione
                                If UCase(Denominazione(Pzt)) = UCase(StrTipoTrovato) Then TrovatoGiaCodice = True
                            Next
                            If Not TrovatoGiaCodice Then
                                NumeroDenominazione = NumeroDenominazione + 1
                                ReDim Preserve Denominazione(NumeroDenominazione)
                                Denominazione(NumeroDenominazione) = StrTipoTrovato
                            End If


                        End If

                        If (SerieDiProdottoSel = "EasySizer" Or SerieDiProdottoSel = StrFamiglia2) And TipoRicerca = 3 Then
                            TrovatoGiaCodice = False
                            CampoUguale = False
                            StrTipoTrovato = Trim(StrFamiglia2)
                            For Pzt = 1 To NumeroDenominazione
                                If UCase(Denominazione(Pzt)) = UCase(StrTipoTrovato) Then TrovatoGiaCodice = True
                            Next
                            If Not TrovatoGiaCodice Then
                                NumeroDenominazione = NumeroDenominazione + 1
                                ReDim Preserve Denominazione(NumeroDenominazione)
                                Denominazione(NumeroDenominazione) = StrTipoTrovato
                            End If
                        End If

                        ' The selection is compared exactly with Descrizione, while the dedupe
                        ' below ignores case. With the sentinel, every row's Descrizione is a
                        ' candidate.
                        If (DenominazioneFunzionaleSel = "EasySizer" Or DenominazioneFunzionaleSel = Descrizione) And TipoRicerca = 4 Then
                            TrovatoGiaCodice = False
                            CampoUguale = False
                            StrTipoTrovato = Trim(Descrizione)

                            For Pzt = 1 To NumeroDenominazione
                                If UCase(Denominazione(Pzt)) = UCase(StrTipoTrovato) Then TrovatoGiaCodice = True
                            Next
                            If Not TrovatoGiaCodice Then
                                NumeroDenominazione = NumeroDenominazione + 1
                                ReDim Preserve Denominazione(NumeroDenominazione)
                                Denominazione(NumeroDenominazione) = StrTipoTrovato
                            End If

                        End If
                    Loop
                    rec.Close()
                    rec = Nothing

                End If

            Loop

            rsTabelle.Close()
            cn.Close()

        End If

    End Sub
    ''' <summary>
    ''' Fills CodiciValvole and the shared parallel arrays IdValvolev, DescrizioneValvolav,
    ''' PortataNominalev, Pressionev, PressioneVS, Id_serieValvole and Id_serieValvoles, indexed 1
    ''' to NumeroValvole, with the valves that meet the current selections. A first pass runs the
    ''' six-way catalogue join with every non-sentinel selection as a filter, then adds each
    ''' article's B00x rows, flow, pressure and series. A second pass, gated by the series, tipo and
    ''' denominazione selections, walks the articles of IndFamiglieValvoleEb80. It checks flow,
    ''' pressure, schema and tube diameter item by item, and appends the survivors with a translated
    ''' prefix on the description.
    ''' </summary>
    Public Shared Sub EstraiValvoleDaRadiceFamiglia1EB80Old(ByRef CodiciValvole() As String, ByRef NumeroValvole As Long)
        'QUESTA PROC. E COQUELLA CHE SELEZIONA LE VALVOLE NEL CASO DI SELEZIONE DA MENU A TENDINA UBICATO IN SELEZIONE DATI
        Dim cn As OleDb.OleDbConnection, rec As OleDb.OleDbDataReader
        Dim cmd As OleDb.OleDbCommand, rsTabelle As OleDb.OleDbDataReader, strSql As String
        Dim Cmd0 As OleDb.OleDbCommand, rec0 As OleDb.OleDbDataReader, strSql0 As String
        Dim Cmd1 As OleDb.OleDbCommand, rec1 As OleDb.OleDbDataReader
        Dim Cmd2 As OleDb.OleDbCommand, rec2 As OleDb.OleDbDataReader
        Dim rsTabelleBd1 As OleDb.OleDbDataReader, cmdConvTipo1 As OleDb.OleDbCommand
        Dim StrConversioneTipo1 As String, rsConversioneTipo1 As OleDb.OleDbDataReader
        Dim ValvolaFiltro, ValvolaNegativa As Boolean, ParametroAllModificabile As Single
        Dim PortataNominale As Single, PressioneNominale As Single, StrCampo As String
        Dim PorataNominale As Single
        Dim Pzt As Integer, Valore As String, Codice As String, DeltavalV1 As Single, DeltavaLV2 As Single
        Dim CsDefaultRapportoL1L2 As Single, Campo As String
        Dim presenzascdef As Boolean, valoremassimo As Single, UnFattore As Single, Valida As Boolean, ValoreMassimoDelRapporto As Single
        Dim CodiceFamigliaValvola As Double, StrDescrizioneValvola As String, StrPortataNominale, StrPressioneNominale, StrPressioneMaxServizio As String
        Dim ValvoleId As Long
        Dim ValvoleIdDellaFiliera(0 To ValvoleId) As Long
        Dim StrTabella, StrTabella1 As String
        Dim StrFamigliaIniziale As String, KbdOAkd As String, IdFam As Long
        Dim ParametriSql As New List(Of String)

        Dim PortataIngresso As Single
        Dim MinimoTuboEsternoCorrente As Single


        ' All eight arrays are reset together to slot 0 only. Every append below grows all of them
        ' by one, so that index n describes the same valve in each array.
        NumeroValvole = 0
        NumeroIdValvole = 0
        ReDim CodiciValvole(NumeroValvole)
        ReDim IdValvolev(NumeroValvole)
        ReDim PortataNominalev(NumeroValvole)
        ReDim Pressionev(NumeroValvole)
        ReDim PressioneVS(NumeroValvole)
        ReDim DescrizioneValvolav(NumeroValvole)
        ReDim Id_serieValvole(NumeroValvole)
        ReDim Id_serieValvoles(NumeroValvole)
        ' The minimum tube size is copied once here, and the second pass compares tube diameters
        ' against this copy.
        MinimoTuboEsternoCorrente = CylinderSizer.MinimoTuboEsterno
        Call DaiIndFamiglieValvole()
        Dim STRINGACONNESSIONE As String = Connessioni.DaiConnessioneMetalWork
        cn = New OleDb.OleDbConnection(STRINGACONNESSIONE)

        cn.Open()
        Dim Condizione As String
        Dim PrimoCodiceFamiglia As Long

        PrimoCodiceFamiglia = IndFamiglieValvole(1)

        Dim StrFamiglia1, StrFamiglia2 As String
        StrFamiglia1 = "B00" & Mid(LinguaInUso, 1, 1)
        StrFamiglia2 = "BH1" & Mid(LinguaInUso, 1, 1)

        strSql = "SELECT BD1.ID_FAM, BD1.ID_ART," & StrFamiglia2 & ".ID_ITEM," & StrFamiglia2 & ".VALORE, BH1_1.ID_ITEM, BH1_1.VALORE, BH1_2.ID_ITEM, BH1_2.VALORE, BH1_3.ID_ITEM, BH1_3.VALORE, BH1_4.ID_ITEM, BH1_4.VALORE, BH1_5.ID_ITEM, BH1_5.VALORE "
        strSql = strSql & " FROM (((((BD1 INNER JOIN " & StrFamiglia2 & _
         " ON BD1.ID_ART = " & StrFamiglia2 & _
         ".ID_ART) INNER JOIN " & StrFamiglia2 & _
         " AS BH1_1 ON BD1.ID_ART = BH1_1.ID_ART) INNER JOIN " & StrFamiglia2 & _
         " AS BH1_2 ON BD1.ID_ART = BH1_2.ID_ART) INNER JOIN " & StrFamiglia2 & _
         " AS BH1_3 ON BD1.ID_ART = BH1_3.ID_ART) INNER JOIN " & StrFamiglia2 & _
         " AS BH1_4 ON BD1.ID_ART = BH1_4.ID_ART) INNER JOIN " & StrFamiglia2 & _
         " AS BH1_5 ON BD1.ID_ART = BH1_5.ID_ART "

        strSql = strSql & " WHERE ( BD1.id_fam =" & PrimoCodiceFamiglia
        For Pzt = 2 To IndFamiglieValvole.GetUpperBound(0)
            PrimoCodiceFamiglia = IndFamiglieValvole(Pzt)
            strSql = strSql & " or  bd1.id_fam= " & PrimoCodiceFamiglia
        Next Pzt

        'RIPRENDO AD ESTRARRE TUTTE LE VALVOLE CHE CONTENGONO UNA PORTATA PARI A PORTATASEL
        Call DaiIndiciParametri("Portata")
        strSql = strSql & ") and ((" & StrFamiglia2 & ".ID_ITEM=" & IndiciParametri(1) & ")"
        For Pzt = 2 To NumeroIndiciParametri
            strSql = strSql & " or (" & StrFamiglia2 & ".ID_ITEM=" & IndiciParametri(Pzt) & ")"
        Next
        strSql = strSql & ")"

        ' Here the pressure item ids only choose which row BH1_1 holds. The numeric comparison
        ' with PressioneSel happens in code, row by row.
        Call DaiIndiciParametri("Pressione")
        strSql = strSql & " AND ((BH1_1.ID_ITEM=" & IndiciParametri(1) & ")"
        For Pzt = 2 To NumeroIndiciParametri
            strSql = strSql & " or ( BH1_1.ID_ITEM=" & IndiciParametri(Pzt) & ")"
        Next


        strSql = strSql & " or ( BH1_1.ID_ITEM=141  )"
        strSql = strSql & " or ( BH1_1.ID_ITEM=182 )"

        strSql = strSql & ")"

        ' Every non-sentinel selection adds a VALORE =? test. Because the placeholders are
        ' positional, the values must be added to ParametriSql in the order of these four blocks.
        If TipoSel <> "EasySizer" Then
            strSql = strSql & " AND BH1_2.ID_ITEM=" & DaiIndiceParametro("Tipo") & " AND BH1_2.VALORE =? "
            ParametriSql.Add(TipoSel)
        Else
            strSql = strSql & " AND BH1_2.ID_ITEM=" & DaiIndiceParametro("Tipo")

        End If

        If SchemaVieSel <> "EasySizer" Then
            strSql = strSql & " AND BH1_3.ID_ITEM=" & DaiIndiceParametro("Schema vie") & " AND BH1_3.VALORE =? "
            ParametriSql.Add(SchemaVieSel)
        Else
            strSql = strSql & " AND BH1_3.ID_ITEM=" & DaiIndiceParametro("Schema vie")

        End If
        If SerieDiProdottoSel <> "EasySizer" Then
            strSql = strSql & " AND BH1_4.ID_ITEM=" & DaiIndiceParametro("Serie di prodotto") & " AND BH1_4.VALORE =? "
            ParametriSql.Add(SerieDiProdottoSel)
        Else
            strSql = strSql & " AND BH1_4.ID_ITEM=" & DaiIndiceParametro("Serie di prodotto")

        End If

        If DenominazioneFunzionaleSel <> "EasySizer" Then
            strSql = strSql & "AND BH1_5.ID_ITEM=" & DaiIndiceParametro("Denominazione funzionale") & " AND BH1_5.VALORE =? "
            ParametriSql.Add(DenominazioneFunzionaleSel)
        Else
            strSql = strSql & "AND BH1_5.ID_ITEM=" & DaiIndiceParametro("Denominazione funzionale")

        End If


        ' Ordering by id_art keeps the rows of one article together. The first row that passes
        ' adds the article, and its later rows are skipped by the id check below.
        strSql = strSql & " order by bd1.id_art"

        Cmd0 = New OleDb.OleDbCommand(strSql, cn)
        For Each ParametroSql As String In ParametriSql
            Cmd0.Parameters.AddWithValue("?", If(ParametroSql, ""))
        Next
        rec0 = Cmd0.ExecuteReader
        Dim CodiceTABELLAPressione As String, PressioneMinima As Single, PortataMaggiore As Single
        Dim Portata1 As String, PortataLetta As Single
        Dim TrovatoStessoCodice As Boolean
        Do While (rec0.Read)
            ' Abbiamo individuato una radice che corrisponde alla portata e alla pressione richiesta
            CodiceTABELLAPressione = ""
            PressioneMinima = 0
            '*******************VERIFICO CHE NON ESISTA GIA LA VALVOLA*******************
            TrovatoStessoCodice = False
            ' A linear search of the ids appended so far. Once an article is in the list, its
            ' remaining join rows add nothing.
            For Pzt = 1 To NumeroValvole
                If IdValvolev(Pzt) = rec0("id_art") Then
                    TrovatoStessoCodice = True
                    Exit For
                End If
            Next

            '********************CONTLLO LE VALVOLE CON LO STESSO CODICE*************************
            If Not TrovatoStessoCodice Then
                Dim Portata_Maggiore_disponibile As Boolean
                Portata_Maggiore_disponibile = False
                ' "*" and "<*>" pass the flow test without conversion. Any other value must be
                ' numeric for CSng.
                If (rec0(StrFamiglia2 & ".VALORE") = "*" Or rec0(StrFamiglia2 & ".VALORE") = "<*>") Then
                    Portata_Maggiore_disponibile = True

                Else

                    If CSng(rec0(StrFamiglia2 & ".VALORE")) >= CDbl(Replace(CStr(CSng(PortataSel)), ",", ".")) Then
                        Portata_Maggiore_disponibile = True
                    End If


                End If
                If Portata_Maggiore_disponibile = True Then


                    Dim CodiceFamigliaTrovato As Boolean
                    CodiceFamigliaTrovato = True

                    ' Rows whose BH1_1 item is 141 or 182 keep CodiceFamigliaTrovato True and are
                    ' tested on their range text below. Other pressure rows pass only on "*",
                    ' "<*>" or a value reaching PressioneSel.
                    If rec0("BH1_1.ID_ITEM") <> 141 And rec0("BH1_1.ID_ITEM") <> 182 Then
                        CodiceFamigliaTrovato = False

                        If rec0("BH1_1.valore") = "*" Or rec0("BH1_1.valore") = "<*>" Then
                            CodiceFamigliaTrovato = True

                        Else

                            If CSng(rec0("BH1_1.valore")) >= CDbl(Replace(CStr(CSng(PressioneSel)), ",", ".")) Then
                                CodiceFamigliaTrovato = True
                            End If


                        End If

                    End If

                    If CodiceFamigliaTrovato = True Then
                        ' se la portata è soddisfatta aggiorno la lista con il tipo di Actuator piu adatto

                        PressioneMinima = 9999999

                        If rec0("BH1_1.ID_ITEM") = 141 Or rec0("BH1_1.ID_ITEM") = 182 Then
                            CodiceTABELLAPressione = rec0("BH1_1.valore")
                            ' The whole text after ÷ goes to CSng, so it must be a plain number:
                            ' "2÷10" gives 10. Without a ÷ the value stays 9999999 and the row
                            ' passes.
                            Pzt = InStr(CodiceTABELLAPressione, "÷")
                            If Pzt <> 0 Then
                                PressioneMinima = CSng(Mid(CodiceTABELLAPressione, Pzt + 1))
                            End If
                        End If
                        If PressioneMinima >= PressioneSel Then
                            'Aggiorna la lista del tipo di Actuator piu adatto richiesto

                            ValvoleId = rec0("id_art")

                            strSql = ""
                            strSql = strSql & " SELECT * "
                            ' Each B00x row of the article is appended as its own entry, with
                            ' code, long description (empty when null) and id. The flow, pressure
                            ' and series steps below all write to the last entry, NumeroValvole.
                            strSql = strSql & " from  " & StrFamiglia1 & " where id_art=" & ValvoleId

                            Cmd1 = New OleDb.OleDbCommand(strSql, cn)
                            rec1 = Cmd1.ExecuteReader
                            Do While rec1.Read
                                Dim Valvola As String = rec1("cod_art")
                                Dim DescrizioneLungaValvola As String = ""
                                If Not IsDBNull(rec1("descri_lunga")) Then
                                    DescrizioneLungaValvola = rec1("descri_lunga")
                                End If
                                NumeroValvole = NumeroValvole + 1
                                ReDim Preserve IdValvolev(NumeroValvole)
                                ReDim Preserve CodiciValvole(NumeroValvole)
                                ReDim Preserve DescrizioneValvolav(NumeroValvole)
                                ReDim Preserve PortataNominalev(NumeroValvole)
                                ReDim Preserve Pressionev(NumeroValvole)
                                ReDim Preserve PressioneVS(NumeroValvole)
                                ReDim Preserve Id_serieValvole(NumeroValvole)
                                ReDim Preserve Id_serieValvoles(NumeroValvole)
                                CodiciValvole(NumeroValvole) = Valvola
                                DescrizioneValvolav(NumeroValvole) = DescrizioneLungaValvola
                                IdValvolev(NumeroValvole) = rec1("id_art")
                                Id_serieValvole(NumeroValvole) = 0  'presa della pneumatica eb80
                                Id_serieValvoles(NumeroValvole) = ""
                            Loop
                            rec1.Close()

                            strSql = ""
                            strSql = strSql & " SELECT * "
                            strSql = strSql & " from  " & StrFamiglia2 & " where id_art=" & ValvoleId

                            Cmd1 = New OleDb.OleDbCommand(strSql, cn)

                            rec1 = Cmd1.ExecuteReader
                            Do While rec1.Read

                                ' For each item row, the flow comes from the first
                                ' IndParametriPerValvole entry that VerificaIndiceParametro
                                ' returns for Portata at that position and that equals the row's
                                ' id_item. "*" and "<*>" are stored as 99999, and anything else
                                ' goes through CSng.
                                For Pzt = 0 To IndParametriPerValvole.GetUpperBound(0)
                                    If VerificaIndiceParametro("Portata", Pzt) = IndParametriPerValvole(Pzt) Then
                                        If rec1("id_item") = IndParametriPerValvole(Pzt) Then
                                            If rec1("valore") = "*" Or rec1("valore") = "<*>" Then
                                                PortataNominalev(NumeroValvole) = 99999
                                            Else
                                                PortataNominalev(NumeroValvole) = CSng(rec1("valore"))
                                            End If
                                            Exit For
                                        End If

                                    End If
                                Next Pzt

                                ' DaiIndiceParametro is evaluated for each item row. The matching
                                ' row's value must be numeric text, because CSng is applied to it
                                ' without a wildcard check.
                                If rec1("id_item") = DaiIndiceParametro("Pressione") Then
                                    Pressionev(NumeroValvole) = CSng(rec1("valore"))
                                End If

                                ' While Pressionev is still 0 and PressioneMinima is set, the
                                ' range text read from BH1_1 is copied into PressioneVS. The entry
                                ' then carries the text form of its pressure limits.
                                If Pressionev(NumeroValvole) = 0 And PressioneMinima <> 0 Then
                                    PressioneVS(NumeroValvole) = CodiceTABELLAPressione

                                End If

                            Loop
                            rec1.Close()
                            'qui entra per impostare la serie di prodotto della valvola
                            StrFamigliaIniziale = "D1" & Mid(LinguaInUso, 1, 1)
                            strSql = ""
                            strSql = "SELECT BD1.ID_ART, " & StrFamigliaIniziale & ".TIPOFAM, " & StrFamigliaIniziale & ".ID_FAM FROM BD1 INNER JOIN " & StrFamigliaIniziale & " ON BD1.ID_FAM = " & StrFamigliaIniziale & ".ID_FAM "

                            strSql = strSql & " WHERE id_art=" & ValvoleId & " and " & StrFamigliaIniziale & ".TIPOFAM='CV'"
                            Cmd1 = New OleDb.OleDbCommand(strSql, cn)
                            rec1 = Cmd1.ExecuteReader
                            IdFam = 0
                            Do While (rec1.Read)
                                IdFam = rec1("id_fam")
                                '9/06/2014 RIABILITAZIONE DELLA SERIE DI PRODOTTO K CHE CONTIENE LA EB8023
                                KbdOAkd = "Kbd"
                                strSql0 = "Select * from " & KbdOAkd & " where id_item=" & IdFam & " and id_file='D01'"

                                Cmd2 = New OleDb.OleDbCommand(strSql0, cn)
                                rec2 = Cmd2.ExecuteReader
                                Do While rec2.Read
                                    ' Wrapping both sides in dashes makes the test match whole ids
                                    ' only. With the list "12-7", id 7 is found in "-12-7-" and
                                    ' skipped, while id 1 is not found because "-1-" does not
                                    ' occur. Id_serieValvole keeps the last id added, and
                                    ' Id_serieValvoles keeps the dash-joined list.
                                    If InStr("-" & Id_serieValvoles(NumeroValvole) & "-", "-" & rec2("id_serie") & "-") = 0 Then
                                        Id_serieValvole(NumeroValvole) = rec2("id_serie")
                                        If Id_serieValvoles(NumeroValvole) = "" Then
                                            Id_serieValvoles(NumeroValvole) = rec2("id_serie")
                                        Else
                                            Id_serieValvoles(NumeroValvole) = Id_serieValvoles(NumeroValvole) & "-" & rec2("id_serie")
                                        End If

                                    End If

                                Loop
                                rec2.Close()


                            Loop
                            rec1.Close()

                        End If
                    End If
                End If
            End If
        Loop
        rec0.Close()
        rec0 = Nothing

        ' The first connection is closed here, and the second pass opens a new one from the same
        ' source.
        cn.Close()

        Dim IndiceValvola, IndexValvola As Long
        Dim PrimoCodiceFamiglia0 As Long
        Dim StrFamiglia10, StrFamiglia20 As String
        Dim CodiceTABELLAPressione0 As String, PressioneMinima0 As Single
        Dim ValvoleIdEb80 As Long, IDFAMiGLIAevEB80 As Long, StrDescrizioneValvolaEb80 As String, CodiceValvolaEb80 As String
        Dim CodiceFamigliaTrovatoEB80 As Boolean, CodicePressione As Boolean
        Dim GiaInserita As Boolean
        Dim StringaPortataLetta As String, StringaValore As String, Conta As Long, PosizioneSimbolo As Integer
        Dim ValvolaValida As Boolean, NumeroSchemiTrovati As Long
        Dim TuboTrovato As Boolean, PresenzaDiametroTubo As Boolean, StringaTubo As String
        Dim ValoreTubo As String, DiametroTubo As Single
        Dim IndiceValvolaEsistente As Long

        ' And binds tighter than Or, so a sentinel SerieDiProdottoSel opens the second pass
        ' whatever TipoSel holds. Otherwise the series must equal the translated label exactly,
        ' and TipoSel must be the sentinel or match its translated label with case ignored.
        If SerieDiProdottoSel = "EasySizer" Or SerieDiProdottoSel = Traduci.DaiLingua(Testo0226, "Valvole serie EB 80") And (TipoSel = "EasySizer" Or UCase(TipoSel) = UCase(Traduci.DaiLingua(Testo0227, "elettropneumatica su base"))) Then

            'controllo se va eseguita sulle IS non domiciliate
            If DenominazioneFunzionaleSel = "EasySizer" Or InStr(UCase(DenominazioneFunzionaleSel), UCase(Traduci.DaiLingua(Testo0229, "Valvole lettropneumatiche"))) Then
                ' The enclosing test passes when the denominazione is the sentinel or contains the
                ' translated label with case ignored. A nonzero InStr position counts as True.
                STRINGACONNESSIONE = Connessioni.DaiConnessioneMetalWork
                cn = New OleDb.OleDbConnection(STRINGACONNESSIONE)
                cn.Open()

                ' IndFamiglieValvoleEb80 must hold a family id at index 1. The query yields each
                ' family and article pair once, grouped and ordered by id_art.
                PrimoCodiceFamiglia0 = IndFamiglieValvoleEb80(1)
                StrFamiglia10 = "B00" & Mid(LinguaInUso, 1, 1)
                StrFamiglia20 = "BH1" & Mid(LinguaInUso, 1, 1)
                strSql0 = "SELECT ID_FAM, ID_ART from bd1 where id_fam=" & PrimoCodiceFamiglia0
                For Pzt = 2 To IndFamiglieValvoleEb80.GetUpperBound(0)
                    PrimoCodiceFamiglia0 = IndFamiglieValvoleEb80(Pzt)
                    strSql0 = strSql0 & " or  id_fam= " & PrimoCodiceFamiglia0
                Next Pzt
                strSql0 = strSql0 & " group by ID_FAM, ID_ART order by id_art"
                Cmd0 = New OleDb.OleDbCommand(strSql0, cn)
                rec0 = Cmd0.ExecuteReader
                Do While (rec0.Read)
                    ' Abbiamo individuato una radice che corrisponde alla portata e alla pressione richiesta
                    CodiceTABELLAPressione0 = ""
                    PressioneMinima0 = 0
                    StrDescrizioneValvolaEb80 = ""
                    ValvoleIdEb80 = rec0("id_art")
                    IDFAMiGLIAevEB80 = rec0("id_fam")

                    strSql = ""
                    strSql = strSql & " SELECT * "
                    ' The article's long description is read first. With several rows the last
                    ' non-null one wins, and with none it stays empty.
                    strSql = strSql & " from  " & StrFamiglia10 & " where id_art=" & ValvoleIdEb80
                    Cmd1 = New OleDb.OleDbCommand(strSql, cn)

                    rec1 = Cmd1.ExecuteReader
                    Do While rec1.Read
                        If Not IsDBNull(rec1("descri_lunga")) Then
                            StrDescrizioneValvolaEb80 = rec1("descri_lunga")
                        End If
                    Loop
                    rec1.Close()
                    rec1 = Nothing
                    ' Articles whose long description contains INTERMED, V3V or the translated
                    ' Sezionatrice word, in any case, are skipped before any of their items is
                    ' read.
                    If InStr(UCase(StrDescrizioneValvolaEb80), "INTERMED") = 0 And InStr(UCase(StrDescrizioneValvolaEb80), "V3V") = 0 And InStr(UCase(StrDescrizioneValvolaEb80), UCase(Traduci.DaiLingua(Testo0230, "Sezionatrice"))) = 0 Then
                        GiaInserita = False
                        ' Ids already in the list, whether from the first pass or from earlier in
                        ' this one, are skipped.
                        For IndexValvola = 1 To NumeroValvole
                            If IdValvolev(IndexValvola) = rec0("id_art") Then
                                GiaInserita = True
                                Exit For
                            End If
                        Next

                        If Not GiaInserita Then
                            'CHE ESISTA LA PORTATA
                            CodiceFamigliaTrovatoEB80 = False
                            strSql = ""
                            strSql = strSql & " SELECT * "
                            strSql = strSql & " from  " & StrFamiglia20 & " where id_art=" & rec0("id_art")
                            Call DaiIndiciParametri("Portata")
                            strSql = strSql & " and (" & StrFamiglia20 & ".ID_ITEM=" & IndiciParametri(1)
                            For Pzt = 2 To NumeroIndiciParametri
                                strSql = strSql & " or " & StrFamiglia20 & ".ID_ITEM=" & IndiciParametri(Pzt)
                            Next
                            strSql = strSql & " )"
                            Cmd1 = New OleDb.OleDbCommand(strSql, cn)
                            rec1 = Cmd1.ExecuteReader
                            Do While rec1.Read

                                ' CodiceFamigliaTrovatoEB80 becomes True as soon as any flow row
                                ' passes. Non-wildcard values are cut to their first four
                                ' characters and trimmed: "650 Nl/min" gives 650 and "1000 Nl/min"
                                ' gives 1000.
                                If rec1("VALORE") = "*" Or rec1("VALORE") = "<*>" Then
                                    CodiceFamigliaTrovatoEB80 = True
                                Else
                                    If CSng(Trim(Mid(rec1("VALORE"), 1, 4))) >= CDbl(Replace(CStr(CSng(PortataSel)), ",", ".")) Then
                                        CodiceFamigliaTrovatoEB80 = True
                                    End If
                                End If
                            Loop
                            rec1.Close()
                            rec1 = Nothing

                            If CodiceFamigliaTrovatoEB80 Then

                                'Controllo che la pressione sia superiore a quella richiesta
                                CodicePressione = True
                                strSql = ""
                                strSql = strSql & " SELECT * "
                                strSql = strSql & " from  " & StrFamiglia20 & " where id_art=" & rec0("id_art")

                                Call DaiIndiciParametri("Pressione")
                                strSql = strSql & " and (" & StrFamiglia20 & ".ID_ITEM=" & IndiciParametri(1)
                                For Pzt = 2 To NumeroIndiciParametri
                                    strSql = strSql & " or " & StrFamiglia20 & ".ID_ITEM=" & IndiciParametri(Pzt)
                                Next
                                strSql = strSql & " or " & StrFamiglia20 & ".ID_ITEM=141"
                                strSql = strSql & " or " & StrFamiglia20 & ".ID_ITEM=182"
                                strSql = strSql & " )"

                                Cmd1 = New OleDb.OleDbCommand(strSql, cn)
                                rec1 = Cmd1.ExecuteReader

                                Do While rec1.Read

                                    If rec1("ID_ITEM") <> 141 And rec1("ID_ITEM") <> 182 Then
                                        CodicePressione = False
                                        If rec1("valore") = "*" Or rec1("valore") = "<*>" Then
                                            CodicePressione = True
                                        Else
                                            If CSng(rec1("valore")) >= CDbl(Replace(CStr(CSng(PressioneSel)), ",", ".")) Then
                                                CodicePressione = True
                                            End If
                                        End If
                                    End If
                                    If CodicePressione = True Then

                                        ' A passing row starts at 9999999, which numeric pressure
                                        ' rows keep. A range row replaces it with the number
                                        ' parsed after ÷.
                                        PressioneMinima0 = 9999999
                                        If rec1("ID_ITEM") = 141 Or rec1("ID_ITEM") = 182 Then
                                            CodiceTABELLAPressione0 = rec1("valore")
                                            PosizioneSimbolo = InStr(CodiceTABELLAPressione0, "÷")
                                            If PosizioneSimbolo <> 0 Then
                                                StringaPortataLetta = ""

                                                ' Reading starts two characters after ÷, which skips
                                                ' one separator, and takes digits and spaces up to
                                                ' the first other character. Example: in "2 ÷ 10
                                                ' bar" the ÷ is at position 3, reading starts at 5,
                                                ' and the result "10 " converts to 10.
                                                For Conta = PosizioneSimbolo + 2 To Len(CodiceTABELLAPressione0)

                                                    If Not IsNumeric(Mid(CodiceTABELLAPressione0, Conta, 1)) And Mid(CodiceTABELLAPressione0, Conta, 1) <> " " Then
                                                        Exit For
                                                    End If
                                                    StringaPortataLetta = StringaPortataLetta & Mid(CodiceTABELLAPressione0, Conta, 1)
                                                Next Conta

                                                PressioneMinima0 = CSng(StringaPortataLetta)
                                            End If
                                        End If

                                        If PressioneMinima0 >= PressioneSel Then
                                            ValvolaValida = False
                                            ' A valve is valid when the schema selection is the
                                            ' sentinel or appears in the description
                                            ' (case-sensitive), and none of the excluded words
                                            ' appears. It is then rejected if more than one
                                            ' SchemaVieEb80 entry, counted from index 1, occurs in
                                            ' the description.
                                            If (SchemaVieSel = "EasySizer" Or SchemaVieSel <> "Easysizer" And InStr(StrDescrizioneValvolaEb80, SchemaVieSel) <> 0) And (InStr(UCase(StrDescrizioneValvolaEb80), UCase("Intermed")) = 0 And InStr(UCase(StrDescrizioneValvolaEb80), "V3V") = 0 And InStr(UCase(StrDescrizioneValvolaEb80), UCase(Traduci.DaiLingua(Testo0230, "Sezionatrice"))) = 0) Then
                                                ValvolaValida = True
                                                NumeroSchemiTrovati = 0
                                                For Conta = 1 To SchemaVieEb80.GetUpperBound(0)
                                                    If InStr(StrDescrizioneValvolaEb80, SchemaVieEb80(Conta)) <> 0 Then NumeroSchemiTrovati = NumeroSchemiTrovati + 1
                                                Next
                                                If NumeroSchemiTrovati > 1 Then ValvolaValida = False
                                            Else
                                                ValvolaValida = False
                                            End If

                                            If ValvolaValida Then
                                                ' When a denominazione is selected, the description
                                                ' must contain, with case ignored, the selection
                                                ' text from character 35 on in Italian or from
                                                ' character 34 on in English. Other languages skip
                                                ' this check.
                                                If DenominazioneFunzionaleSel <> "EasySizer" Then
                                                    Select Case LinguaInUso
                                                        Case "It"
                                                            If InStr(UCase(StrDescrizioneValvolaEb80), UCase(Mid(DenominazioneFunzionaleSel, 35))) = 0 Then ValvolaValida = False
                                                        Case "En"
                                                            If InStr(UCase(StrDescrizioneValvolaEb80), UCase(Mid(DenominazioneFunzionaleSel, 34))) = 0 Then ValvolaValida = False
                                                    End Select
                                                End If
                                            End If

                                            If ValvolaValida Then
                                                strSql = ""
                                                strSql = strSql & " SELECT * "
                                                ' Item 132 rows are scanned for a Ø diameter,
                                                ' reading the digits and spaces after Ø: "Ø8 mm"
                                                ' gives "8 " and so 8. The scan stops at the first
                                                ' diameter that reaches MinimoTuboEsternoCorrente,
                                                ' and that row's text becomes StringaTubo.
                                                strSql = strSql & " from  " & StrFamiglia20 & " where id_art=" & ValvoleIdEb80 & " and id_item=132"
                                                cmd = New OleDb.OleDbCommand(strSql, cn)
                                                rec = cmd.ExecuteReader
                                                TuboTrovato = False
                                                PresenzaDiametroTubo = False
                                                StringaTubo = ""
                                                Do While rec.Read And Not TuboTrovato
                                                    ValoreTubo = rec("valore")
                                                    PosizioneSimbolo = InStr(ValoreTubo, "Ø")
                                                    If PosizioneSimbolo <> 0 Then
                                                        PresenzaDiametroTubo = True
                                                        StringaPortataLetta = ""
                                                        For Conta = PosizioneSimbolo + 1 To Len(ValoreTubo)
                                                            If Not IsNumeric(Mid(ValoreTubo, Conta, 1)) And Mid(ValoreTubo, Conta, 1) <> " " Then
                                                                Exit For
                                                            End If
                                                            StringaPortataLetta = StringaPortataLetta & Mid(ValoreTubo, Conta, 1)
                                                        Next Conta
                                                        DiametroTubo = CSng(StringaPortataLetta)
                                                        If DiametroTubo >= MinimoTuboEsternoCorrente Then
                                                            TuboTrovato = True
                                                            StringaTubo = ValoreTubo
                                                        End If
                                                    End If
                                                Loop
                                                rec.Close()
                                                rec = Nothing
                                            End If

                                            ' The valve is added when a large enough tube was
                                            ' found, or when none of its item 132 rows had a Ø.
                                            If ValvolaValida And (TuboTrovato Or Not PresenzaDiametroTubo) Then
                                                strSql = ""
                                                strSql = strSql & " SELECT * "
                                                strSql = strSql & " from  " & StrFamiglia10 & " where id_art=" & ValvoleIdEb80
                                                cmd = New OleDb.OleDbCommand(strSql, cn)
                                                rec = cmd.ExecuteReader
                                                Do While rec.Read
                                                    ' IndiceValvolaEsistente records an earlier entry
                                                    ' with the same id. Only a new id is appended, with
                                                    ' the translated prefix in front of its long
                                                    ' description.
                                                    IndiceValvolaEsistente = 0
                                                    For IndiceValvola = 1 To NumeroValvole
                                                        If IdValvolev(IndiceValvola) = ValvoleIdEb80 Then
                                                            IndiceValvolaEsistente = IndiceValvola
                                                            Exit For
                                                        End If
                                                    Next
                                                    CodiceValvolaEb80 = rec("cod_art")
                                                    StrDescrizioneValvolaEb80 = ""
                                                    If Not IsDBNull(rec("descri_lunga")) Then
                                                        StrDescrizioneValvolaEb80 = rec("descri_lunga")
                                                    End If
                                                    If IndiceValvolaEsistente = 0 Then
                                                        NumeroValvole = NumeroValvole + 1
                                                        ReDim Preserve IdValvolev(NumeroValvole)
                                                        ReDim Preserve CodiciValvole(NumeroValvole)
                                                        ReDim Preserve DescrizioneValvolav(NumeroValvole)
                                                        ReDim Preserve PortataNominalev(NumeroValvole)
                                                        ReDim Preserve Pressionev(NumeroValvole)
                                                        ReDim Preserve PressioneVS(NumeroValvole)
                                                        ReDim Preserve Id_serieValvole(NumeroValvole)
                                                        ReDim Preserve Id_serieValvoles(NumeroValvole)
                                                        CodiciValvole(NumeroValvole) = CodiceValvolaEb80
                                                        DescrizioneValvolav(NumeroValvole) = Traduci.DaiLingua(Testo0228, "Valvola serie EB 80") & " " & StrDescrizioneValvolaEb80
                                                        IdValvolev(NumeroValvole) = rec("id_art")
                                                        Id_serieValvole(NumeroValvole) = 0
                                                        Id_serieValvoles(NumeroValvole) = ""
                                                    End If
                                                Loop
                                                rec.Close()
                                                rec = Nothing

                                                strSql = ""
                                                strSql = strSql & " SELECT * "
                                                strSql = strSql & " from  " & StrFamiglia20 & " where id_art=" & ValvoleIdEb80
                                                cmd = New OleDb.OleDbCommand(strSql, cn)
                                                rec = cmd.ExecuteReader
                                                Do While rec.Read
                                                    ' Flow and pressure are written to the last entry.
                                                    ' Items 4, 41 and 132 supply the flow: from
                                                    ' StringaTubo when a tube was chosen, otherwise from
                                                    ' the row value, where "*" and "<*>" give 99999.
                                                    For Pzt = 0 To IndParametriPerValvole.GetUpperBound(0)
                                                        If rec("id_item") = IndParametriPerValvole(Pzt) Or rec("id_item") = 141 Or rec("id_item") = 182 Then
                                                            If rec("id_Item") = 4 Or rec("id_item") = 41 Or rec("id_Item") = 132 Then
                                                                ' The flow is the text before the first space or
                                                                ' "x": "650 Ø8" gives 650. Without a space, the
                                                                ' whole text is used only when it is numeric. Exit
                                                                ' For ends the IndParametriPerValvole scan for this
                                                                ' row.
                                                                If StringaTubo <> "" And InStr(StringaTubo, "Ø") <> 0 Then
                                                                    StringaValore = StringaTubo
                                                                    PosizioneSimbolo = InStr(StringaValore, " ")
                                                                    If PosizioneSimbolo <> 0 Then
                                                                        StringaPortataLetta = ""
                                                                        For Conta = 1 To Len(StringaValore)
                                                                            If Mid(StringaValore, Conta, 1) = " " Or Mid(StringaValore, Conta, 1) = "x" Then
                                                                                Exit For
                                                                            End If
                                                                            StringaPortataLetta = StringaPortataLetta & Mid(StringaValore, Conta, 1)
                                                                        Next Conta
                                                                        PortataLetta = CSng(StringaPortataLetta)
                                                                        PortataNominalev(NumeroValvole) = PortataLetta
                                                                        Exit For
                                                                    End If
                                                                    If IsNumeric(StringaValore) Then PortataNominalev(NumeroValvole) = CSng(StringaValore)
                                                                Else
                                                                    If rec("valore") = "*" Or rec("valore") = "<*>" Then
                                                                        PortataNominalev(NumeroValvole) = 99999
                                                                        Exit For
                                                                    End If
                                                                    StringaValore = rec("valore")
                                                                    PosizioneSimbolo = InStr(StringaValore, " ")
                                                                    If PosizioneSimbolo <> 0 Then
                                                                        StringaPortataLetta = ""
                                                                        For Conta = 1 To Len(StringaValore)
                                                                            If Mid(StringaValore, Conta, 1) = " " Or Mid(StringaValore, Conta, 1) = "x" Then
                                                                                Exit For
                                                                            End If
                                                                            StringaPortataLetta = StringaPortataLetta & Mid(StringaValore, Conta, 1)
                                                                        Next Conta
                                                                        PortataLetta = CSng(StringaPortataLetta)
                                                                        PortataNominalev(NumeroValvole) = PortataLetta
                                                                        Exit For
                                                                    End If
                                                                    If IsNumeric(StringaValore) Then PortataNominalev(NumeroValvole) = CSng(StringaValore)
                                                                End If
                                                            End If
                                                            ' Pressione rows and rows with item 141 or 182
                                                            ' supply pressure text. A new entry stores it in
                                                            ' PressioneVS. An existing entry gets it appended
                                                            ' after a space unless the text is already there, so
                                                            ' "2÷10" and "3÷8" become "2÷10 3÷8".
                                                            If rec("id_item") = DaiIndiceParametro("Pressione") Or rec("id_item") = 141 Or rec("id_item") = 182 Then
                                                                CodiceTABELLAPressione0 = rec("valore")
                                                                If Pressionev(NumeroValvole) = 0 And CodiceTABELLAPressione0 <> "" Then
                                                                    If IndiceValvolaEsistente = 0 Then PressioneVS(NumeroValvole) = CodiceTABELLAPressione0
                                                                    If IndiceValvolaEsistente <> 0 Then
                                                                        'aggiorna la pressione nella prima valvola che ha lo stesso codice
                                                                        If InStr(PressioneVS(IndiceValvolaEsistente), CodiceTABELLAPressione0) = 0 Then PressioneVS(IndiceValvolaEsistente) = PressioneVS(IndiceValvolaEsistente) & " " & CodiceTABELLAPressione0
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    Next Pzt
                                                Loop
                                                rec.Close()
                                                rec = Nothing

                                                'qui entra per impostare la serie di prodotto della valvola
                                                StrFamigliaIniziale = "D1" & Mid(LinguaInUso, 1, 1)
                                                strSql = ""
                                                strSql = "SELECT BD1.ID_ART, " & StrFamigliaIniziale & ".TIPOFAM, " & StrFamigliaIniziale & ".ID_FAM FROM BD1 INNER JOIN " & StrFamigliaIniziale & " ON BD1.ID_FAM = " & StrFamigliaIniziale & ".ID_FAM "
                                                strSql = strSql & " WHERE id_art=" & ValvoleIdEb80 & " and " & StrFamigliaIniziale & ".TIPOFAM='CV'"
                                                cmd = New OleDb.OleDbCommand(strSql, cn)
                                                rec = cmd.ExecuteReader
                                                IdFam = 0
                                                Do While (rec.Read)
                                                    IdFam = rec("id_fam")
                                                    KbdOAkd = "Kbd"
                                                    strSql0 = "Select * from " & KbdOAkd & " where id_item=" & IdFam & " and id_file='D01'"

                                                    Cmd2 = New OleDb.OleDbCommand(strSql0, cn)
                                                    rec2 = Cmd2.ExecuteReader
                                                    Do While rec2.Read
                                                        If InStr("-" & Id_serieValvoles(NumeroValvole) & "-", "-" & rec2("id_serie") & "-") = 0 Then
                                                            Id_serieValvole(NumeroValvole) = rec2("id_serie")
                                                            If Id_serieValvoles(NumeroValvole) = "" Then
                                                                Id_serieValvoles(NumeroValvole) = rec2("id_serie")
                                                            Else
                                                                Id_serieValvoles(NumeroValvole) = Id_serieValvoles(NumeroValvole) & "-" & rec2("id_serie")
                                                            End If
                                                        End If
                                                    Loop
                                                    rec2.Close()
                                                    rec2 = Nothing
                                                Loop
                                                rec.Close()
                                                rec = Nothing
                                            End If

                                        End If 'pressione minima

                                    End If

                                Loop
                                rec1.Close()
                                rec1 = Nothing
                            End If
                        End If
                    End If

                Loop

                rec0.Close()
                rec0 = Nothing
                ' When the gating tests above fail, only the first pass has filled the arrays.
                cn.Close()
                cn = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills the same outputs as the routine above, with the same first pass. Its second pass over
    ''' the IndFamiglieValvoleEb80 articles can add one entry per qualifying tube row. Each entry's
    ''' description joins the translated prefix, the long description and the tube text, with the
    ''' flow between § marks when VisualizzaPortata is 1. Duplicates are found by that description.
    ''' An article is skipped when its raw long description matches a listed one, and, when
    ''' VisualizzaStessoCodiceValvola is 0, when its id is already listed.
    ''' </summary>
    Public Shared Sub EstraiValvoleDaRadiceFamiglia1EB80(ByRef CodiciValvole() As String, ByRef NumeroValvole As Long)

        'QUESTA PROC. E COQUELLA CHE SELEZIONA LE VALVOLE NEL CASO DI SELEZIONE DA MENU A TENDINA UBICATO IN SELEZIONE DATI
        Dim cn As OleDb.OleDbConnection, rec As OleDb.OleDbDataReader
        Dim cmd As OleDb.OleDbCommand, rsTabelle As OleDb.OleDbDataReader, strSql As String
        Dim Cmd0 As OleDb.OleDbCommand, rec0 As OleDb.OleDbDataReader, strSql0 As String
        Dim Cmd1 As OleDb.OleDbCommand, rec1 As OleDb.OleDbDataReader
        Dim Cmd2 As OleDb.OleDbCommand, rec2 As OleDb.OleDbDataReader
        Dim Cmd3 As OleDb.OleDbCommand, rec3 As OleDb.OleDbDataReader
        Dim rsTabelleBd1 As OleDb.OleDbDataReader, cmdConvTipo1 As OleDb.OleDbCommand
        Dim StrConversioneTipo1 As String, rsConversioneTipo1 As OleDb.OleDbDataReader
        Dim ValvolaFiltro, ValvolaNegativa As Boolean, ParametroAllModificabile As Single
        Dim PortataNominale As Single, PressioneNominale As Single, StrCampo As String
        Dim PorataNominale As Single
        Dim Pzt As Integer, Valore As String, Codice As String, DeltavalV1 As Single, DeltavaLV2 As Single
        Dim CsDefaultRapportoL1L2 As Single, Campo As String
        Dim presenzascdef As Boolean, valoremassimo As Single, UnFattore As Single, Valida As Boolean, ValoreMassimoDelRapporto As Single
        Dim CodiceFamigliaValvola As Double, StrDescrizioneValvola As String, StrPortataNominale, StrPressioneNominale, StrPressioneMaxServizio As String
        Dim ValvoleId As Long
        Dim ValvoleIdDellaFiliera(0 To ValvoleId) As Long
        Dim StrTabella, StrTabella1 As String
        Dim StrFamigliaIniziale As String, KbdOAkd As String, IdFam As Long
        Dim ParametriSql As New List(Of String)

        Dim PortataIngresso As Single
        Dim MinimoTuboEsternoCorrente As Single


        ' All eight arrays and the shared NumeroIdValvole counter are reset together. Every append
        ' below grows the arrays in step, so that one index names one valve.
        NumeroValvole = 0
        NumeroIdValvole = 0
        ReDim CodiciValvole(NumeroValvole)
        ReDim IdValvolev(NumeroValvole)
        ReDim PortataNominalev(NumeroValvole)
        ReDim Pressionev(NumeroValvole)
        ReDim PressioneVS(NumeroValvole)
        ReDim DescrizioneValvolav(NumeroValvole)
        ReDim Id_serieValvole(NumeroValvole)
        ReDim Id_serieValvoles(NumeroValvole)
        MinimoTuboEsternoCorrente = CylinderSizer.MinimoTuboEsterno
        Call DaiIndFamiglieValvole()
        Dim STRINGACONNESSIONE As String = Connessioni.DaiConnessioneMetalWork
        cn = New OleDb.OleDbConnection(STRINGACONNESSIONE)

        cn.Open()
        Dim Condizione As String
        Dim PrimoCodiceFamiglia As Long

        PrimoCodiceFamiglia = IndFamiglieValvole(1)

        Dim StrFamiglia1, StrFamiglia2 As String
        StrFamiglia1 = "B00" & Mid(LinguaInUso, 1, 1)
        StrFamiglia2 = "BH1" & Mid(LinguaInUso, 1, 1)

        ' The six-way self-join yields one row per combination of flow, pressure and the four
        ' descriptive items of an article, so an article can appear in several rows.
        strSql = "SELECT BD1.ID_FAM, BD1.ID_ART," & StrFamiglia2 & ".ID_ITEM," & StrFamiglia2 & ".VALORE, BH1_1.ID_ITEM, BH1_1.VALORE, BH1_2.ID_ITEM, BH1_2.VALORE, BH1_3.ID_ITEM, BH1_3.VALORE, BH1_4.ID_ITEM, BH1_4.VALORE, BH1_5.ID_ITEM, BH1_5.VALORE "
        strSql = strSql & " FROM (((((BD1 INNER JOIN " & StrFamiglia2 & _
         " ON BD1.ID_ART = " & StrFamiglia2 & _
         ".ID_ART) INNER JOIN " & StrFamiglia2 & _
         " AS BH1_1 ON BD1.ID_ART = BH1_1.ID_ART) INNER JOIN " & StrFamiglia2 & _
         " AS BH1_2 ON BD1.ID_ART = BH1_2.ID_ART) INNER JOIN " & StrFamiglia2 & _
         " AS BH1_3 ON BD1.ID_ART = BH1_3.ID_ART) INNER JOIN " & StrFamiglia2 & _
         " AS BH1_4 ON BD1.ID_ART = BH1_4.ID_ART) INNER JOIN " & StrFamiglia2 & _
         " AS BH1_5 ON BD1.ID_ART = BH1_5.ID_ART "

        strSql = strSql & " WHERE ( BD1.id_fam =" & PrimoCodiceFamiglia
        For Pzt = 2 To IndFamiglieValvole.GetUpperBound(0)
            PrimoCodiceFamiglia = IndFamiglieValvole(Pzt)
            strSql = strSql & " or  bd1.id_fam= " & PrimoCodiceFamiglia
        Next Pzt

        'RIPRENDO AD ESTRARRE TUTTE LE VALVOLE CHE CONTENGONO UNA PORTATA PARI A PORTATASEL
        Call DaiIndiciParametri("Portata")
        ' The Portata indexes must be written into the SQL before the Pressione call below
        ' overwrites the shared IndiciParametri.
        strSql = strSql & ") and ((" & StrFamiglia2 & ".ID_ITEM=" & IndiciParametri(1) & ")"
        For Pzt = 2 To NumeroIndiciParametri
            strSql = strSql & " or (" & StrFamiglia2 & ".ID_ITEM=" & IndiciParametri(Pzt) & ")"
        Next
        strSql = strSql & ")"

        Call DaiIndiciParametri("Pressione")
        strSql = strSql & " AND ((BH1_1.ID_ITEM=" & IndiciParametri(1) & ")"
        For Pzt = 2 To NumeroIndiciParametri
            strSql = strSql & " or ( BH1_1.ID_ITEM=" & IndiciParametri(Pzt) & ")"
        Next


        strSql = strSql & " or ( BH1_1.ID_ITEM=141  )"
        strSql = strSql & " or ( BH1_1.ID_ITEM=182 )"

        strSql = strSql & ")"

        ' Each non-sentinel selection adds a positional ? mark. ParametriSql receives the values
        ' in the same order, Tipo first and Denominazione funzionale last.
        If TipoSel <> "EasySizer" Then
            strSql = strSql & " AND BH1_2.ID_ITEM=" & DaiIndiceParametro("Tipo") & " AND BH1_2.VALORE =? "
            ParametriSql.Add(TipoSel)
        Else
            strSql = strSql & " AND BH1_2.ID_ITEM=" & DaiIndiceParametro("Tipo")

        End If

        If SchemaVieSel <> "EasySizer" Then
            strSql = strSql & " AND BH1_3.ID_ITEM=" & DaiIndiceParametro("Schema vie") & " AND BH1_3.VALORE =? "
            ParametriSql.Add(SchemaVieSel)
        Else
            strSql = strSql & " AND BH1_3.ID_ITEM=" & DaiIndiceParametro("Schema vie")

        End If
        If SerieDiProdottoSel <> "EasySizer" Then
            strSql = strSql & " AND BH1_4.ID_ITEM=" & DaiIndiceParametro("Serie di prodotto") & " AND BH1_4.VALORE =? "
            ParametriSql.Add(SerieDiProdottoSel)
        Else
            strSql = strSql & " AND BH1_4.ID_ITEM=" & DaiIndiceParametro("Serie di prodotto")

        End If

        If DenominazioneFunzionaleSel <> "EasySizer" Then
            strSql = strSql & "AND BH1_5.ID_ITEM=" & DaiIndiceParametro("Denominazione funzionale") & " AND BH1_5.VALORE =? "
            ParametriSql.Add(DenominazioneFunzionaleSel)
        Else
            strSql = strSql & "AND BH1_5.ID_ITEM=" & DaiIndiceParametro("Denominazione funzionale")

        End If


        strSql = strSql & " order by bd1.id_art"

        Cmd0 = New OleDb.OleDbCommand(strSql, cn)
        For Each ParametroSql As String In ParametriSql
            Cmd0.Parameters.AddWithValue("?", If(ParametroSql, ""))
        Next
        rec0 = Cmd0.ExecuteReader
        Dim CodiceTABELLAPressione As String, PressioneMinima As Single, PortataMaggiore As Single
        Dim Portata1 As String, PortataLetta As Single
        Dim TrovatoStessoCodice As Boolean
        Do While (rec0.Read)
            ' Abbiamo individuato una radice che corrisponde alla portata e alla pressione richiesta
            CodiceTABELLAPressione = ""
            PressioneMinima = 0
            '*******************VERIFICO CHE NON ESISTA GIA LA VALVOLA*******************
            TrovatoStessoCodice = False
            ' An article already listed by an earlier row of the join is skipped.
            For Pzt = 1 To NumeroValvole
                If IdValvolev(Pzt) = rec0("id_art") Then
                    TrovatoStessoCodice = True
                    Exit For
                End If
            Next

            '********************CONTLLO LE VALVOLE CON LO STESSO CODICE*************************
            If Not TrovatoStessoCodice Then
                Dim Portata_Maggiore_disponibile As Boolean
                Portata_Maggiore_disponibile = False
                If (rec0(StrFamiglia2 & ".VALORE") = "*" Or rec0(StrFamiglia2 & ".VALORE") = "<*>") Then
                    Portata_Maggiore_disponibile = True

                Else

                    ' The flow and pressure values are compared as numbers with PortataSel and
                    ' PressioneSel. "*" and "<*>" bypass the conversion.
                    If CSng(rec0(StrFamiglia2 & ".VALORE")) >= PortataSel Then
                        Portata_Maggiore_disponibile = True
                    End If


                End If
                If Portata_Maggiore_disponibile = True Then


                    Dim CodiceFamigliaTrovato As Boolean
                    CodiceFamigliaTrovato = True

                    ' Rows whose pressure item is 141 or 182 pass here and are judged on their ÷
                    ' range below.
                    If rec0("BH1_1.ID_ITEM") <> 141 And rec0("BH1_1.ID_ITEM") <> 182 Then
                        CodiceFamigliaTrovato = False

                        If rec0("BH1_1.valore") = "*" Or rec0("BH1_1.valore") = "<*>" Then
                            CodiceFamigliaTrovato = True

                        Else

                            If CSng(rec0("BH1_1.valore")) >= PressioneSel Then
                                CodiceFamigliaTrovato = True
                            End If


                        End If

                    End If

                    If CodiceFamigliaTrovato = True Then
                        ' se la portata è soddisfatta aggiorno la lista con il tipo di Actuator piu adatto

                        PressioneMinima = 9999999

                        If rec0("BH1_1.ID_ITEM") = 141 Or rec0("BH1_1.ID_ITEM") = 182 Then
                            CodiceTABELLAPressione = rec0("BH1_1.valore")
                            Pzt = InStr(CodiceTABELLAPressione, "÷")
                            If Pzt <> 0 Then
                                ' Only the first word after ÷ is converted, so "2÷10 bar" gives
                                ' 10. Without a ÷ the value stays 9999999 and the row passes.
                                PressioneMinima = CSng(Split(Trim(Mid(CodiceTABELLAPressione, Pzt + 1)), " ")(0))
                            End If
                        End If
                        If PressioneMinima >= PressioneSel Then
                            'Aggiorna la lista del tipo di Actuator piu adatto richiesto

                            ValvoleId = rec0("id_art")

                            strSql = ""
                            strSql = strSql & " SELECT * "
                            strSql = strSql & " from  " & StrFamiglia1 & " where id_art=" & ValvoleId

                            ' Each B00x row of the article becomes its own entry. The flow,
                            ' pressure and series steps below write to the last entry.
                            Cmd1 = New OleDb.OleDbCommand(strSql, cn)
                            rec1 = Cmd1.ExecuteReader
                            Do While rec1.Read
                                Dim Valvola As String = rec1("cod_art")
                                Dim DescrizioneLungaValvola As String = ""
                                If Not IsDBNull(rec1("descri_lunga")) Then
                                    DescrizioneLungaValvola = rec1("descri_lunga")
                                End If
                                NumeroValvole = NumeroValvole + 1
                                ReDim Preserve IdValvolev(NumeroValvole)
                                ReDim Preserve CodiciValvole(NumeroValvole)
                                ReDim Preserve DescrizioneValvolav(NumeroValvole)
                                ReDim Preserve PortataNominalev(NumeroValvole)
                                ReDim Preserve Pressionev(NumeroValvole)
                                ReDim Preserve PressioneVS(NumeroValvole)
                                ReDim Preserve Id_serieValvole(NumeroValvole)
                                ReDim Preserve Id_serieValvoles(NumeroValvole)
                                CodiciValvole(NumeroValvole) = Valvola
                                DescrizioneValvolav(NumeroValvole) = DescrizioneLungaValvola
                                IdValvolev(NumeroValvole) = rec1("id_art")
                                Id_serieValvole(NumeroValvole) = 0  'presa della pneumatica eb80
                                Id_serieValvoles(NumeroValvole) = ""
                            Loop
                            rec1.Close()

                            strSql = ""
                            strSql = strSql & " SELECT * "
                            strSql = strSql & " from  " & StrFamiglia2 & " where id_art=" & ValvoleId

                            Cmd1 = New OleDb.OleDbCommand(strSql, cn)

                            rec1 = Cmd1.ExecuteReader
                            Do While rec1.Read

                                ' The flow is taken from the first IndParametriPerValvole position
                                ' that VerificaIndiceParametro confirms for Portata and that
                                ' matches the row's id_item. Wildcards are stored as 99999.
                                For Pzt = 0 To IndParametriPerValvole.GetUpperBound(0)
                                    If VerificaIndiceParametro("Portata", Pzt) = IndParametriPerValvole(Pzt) Then
                                        If rec1("id_item") = IndParametriPerValvole(Pzt) Then
                                            If rec1("valore") = "*" Or rec1("valore") = "<*>" Then
                                                PortataNominalev(NumeroValvole) = 99999
                                            Else
                                                PortataNominalev(NumeroValvole) = CSng(rec1("valore"))
                                            End If
                                            Exit For
                                        End If

                                    End If
                                Next Pzt

                                ' Wildcard pressure values are excluded before CSng. A "*"
                                ' pressure leaves Pressionev at 0, which lets PressioneVS take the
                                ' range text.
                                If rec1("id_item") = DaiIndiceParametro("Pressione") And rec1("valore") <> "*" And rec1("valore") <> "<*>" Then
                                    Pressionev(NumeroValvole) = CSng(rec1("valore"))
                                End If

                                If Pressionev(NumeroValvole) = 0 And PressioneMinima <> 0 Then
                                    PressioneVS(NumeroValvole) = CodiceTABELLAPressione

                                End If

                            Loop
                            rec1.Close()
                            'qui entra per impostare la serie di prodotto della valvola
                            StrFamigliaIniziale = "D1" & Mid(LinguaInUso, 1, 1)
                            strSql = ""
                            strSql = "SELECT BD1.ID_ART, " & StrFamigliaIniziale & ".TIPOFAM, " & StrFamigliaIniziale & ".ID_FAM FROM BD1 INNER JOIN " & StrFamigliaIniziale & " ON BD1.ID_FAM = " & StrFamigliaIniziale & ".ID_FAM "

                            strSql = strSql & " WHERE id_art=" & ValvoleId & " and " & StrFamigliaIniziale & ".TIPOFAM='CV'"
                            Cmd1 = New OleDb.OleDbCommand(strSql, cn)
                            rec1 = Cmd1.ExecuteReader
                            IdFam = 0
                            Do While (rec1.Read)
                                IdFam = rec1("id_fam")
                                '9/06/2014 RIABILITAZIONE DELLA SERIE DI PRODOTTO K CHE CONTIENE LA EB8023
                                KbdOAkd = "Kbd"
                                strSql0 = "Select * from " & KbdOAkd & " where id_item=" & IdFam & " and id_file='D01'"

                                Cmd2 = New OleDb.OleDbCommand(strSql0, cn)
                                rec2 = Cmd2.ExecuteReader
                                Do While rec2.Read
                                    ' The dash-wrapped test adds each id_serie only once. The list
                                    ' grows as "12", then "12-7", and Id_serieValvole keeps the
                                    ' last id added.
                                    If InStr("-" & Id_serieValvoles(NumeroValvole) & "-", "-" & rec2("id_serie") & "-") = 0 Then
                                        Id_serieValvole(NumeroValvole) = rec2("id_serie")
                                        If Id_serieValvoles(NumeroValvole) = "" Then
                                            Id_serieValvoles(NumeroValvole) = rec2("id_serie")
                                        Else
                                            Id_serieValvoles(NumeroValvole) = Id_serieValvoles(NumeroValvole) & "-" & rec2("id_serie")
                                        End If

                                    End If

                                Loop
                                rec2.Close()


                            Loop
                            rec1.Close()

                        End If
                    End If
                End If
            End If
        Loop
        rec0.Close()
        rec0 = Nothing

        cn.Close()

        Dim IndiceValvola, IndexValvola As Long
        Dim PrimoCodiceFamiglia0 As Long
        Dim StrFamiglia10, StrFamiglia20 As String
        Dim CodiceTABELLAPressione0 As String, PressioneMinima0 As Single
        Dim ValvoleIdEb80 As Long, IDFAMiGLIAevEB80 As Long, StrDescrizioneValvolaEb80 As String, CodiceValvolaEb80 As String
        Dim CodiceFamigliaTrovatoEB80 As Boolean, CodicePressione As Boolean
        Dim GiaInserita As Boolean, StessoCodiceInserito As Boolean
        Dim StringaPortataLetta As String, StringaPollici As String, StringaValore As String, Conta As Long, PosizioneSimbolo As Integer
        Dim ValvolaValida As Boolean, NumeroSchemiTrovati As Long
        Dim TuboTrovato As Boolean, PresenzaDiametroTubo As Boolean, StringaTubo As String
        Dim PortataTubo As String, DescrizioneTubo As String
        Dim ValoreTubo As String, DiametroTubo As Single
        Dim IndiceValvolaEsistente As Long

        If (SerieDiProdottoSel = "EasySizer" Or SerieDiProdottoSel = Traduci.DaiLingua(Testo0226, "Valvole serie EB 80")) And (TipoSel = "EasySizer" Or UCase(TipoSel) = UCase(Traduci.DaiLingua(Testo0227, "elettropneumatica su base"))) Then

            'controllo se va eseguita sulle IS non domiciliate
            If DenominazioneFunzionaleSel = "EasySizer" Or InStr(UCase(DenominazioneFunzionaleSel), UCase(Traduci.DaiLingua(Testo0229, "Valvole elettropneumatiche"))) Then
                STRINGACONNESSIONE = Connessioni.DaiConnessioneMetalWork
                cn = New OleDb.OleDbConnection(STRINGACONNESSIONE)
                cn.Open()

                ' IndFamiglieValvoleEb80 must hold an id at index 1. The query yields each family
                ' and article pair once, ordered by id_art.
                PrimoCodiceFamiglia0 = IndFamiglieValvoleEb80(1)
                StrFamiglia10 = "B00" & Mid(LinguaInUso, 1, 1)
                StrFamiglia20 = "BH1" & Mid(LinguaInUso, 1, 1)
                strSql0 = "SELECT ID_FAM, ID_ART from bd1 where id_fam=" & PrimoCodiceFamiglia0
                For Pzt = 2 To IndFamiglieValvoleEb80.GetUpperBound(0)
                    PrimoCodiceFamiglia0 = IndFamiglieValvoleEb80(Pzt)
                    strSql0 = strSql0 & " or  id_fam= " & PrimoCodiceFamiglia0
                Next Pzt
                strSql0 = strSql0 & " group by ID_FAM, ID_ART order by id_art"
                Cmd0 = New OleDb.OleDbCommand(strSql0, cn)
                rec0 = Cmd0.ExecuteReader
                Do While (rec0.Read)
                    ' Abbiamo individuato una radice che corrisponde alla portata e alla pressione richiesta
                    CodiceTABELLAPressione0 = ""
                    PressioneMinima0 = 0
                    StrDescrizioneValvolaEb80 = ""
                    ValvoleIdEb80 = rec0("id_art")
                    IDFAMiGLIAevEB80 = rec0("id_fam")

                    strSql = ""
                    strSql = strSql & " SELECT * "
                    ' The long description is read first, and with several rows the last non-null
                    ' one wins. It drives the exclusion words, the duplicate test and the schema
                    ' check.
                    strSql = strSql & " from  " & StrFamiglia10 & " where id_art=" & ValvoleIdEb80
                    Cmd1 = New OleDb.OleDbCommand(strSql, cn)

                    rec1 = Cmd1.ExecuteReader
                    Do While rec1.Read
                        If Not IsDBNull(rec1("descri_lunga")) Then
                            StrDescrizioneValvolaEb80 = rec1("descri_lunga")
                        End If
                    Loop
                    rec1.Close()
                    rec1 = Nothing
                    ' Articles whose description contains INTERMED, V3V or the translated
                    ' Sezionatrice word, in any case, are skipped.
                    If InStr(UCase(StrDescrizioneValvolaEb80), "INTERMED") = 0 And InStr(UCase(StrDescrizioneValvolaEb80), "V3V") = 0 And InStr(UCase(StrDescrizioneValvolaEb80), UCase(Traduci.DaiLingua(Testo0230, "Sezionatrice"))) = 0 Then
                        StessoCodiceInserito = False
                        GiaInserita = False
                        For IndexValvola = 1 To NumeroValvole
                            ' First-pass entries store the raw long description, so an article
                            ' whose description equals one of them is skipped. Entries made in
                            ' this pass have the translated prefix in front of the description.
                            If DescrizioneValvolav(IndexValvola) = StrDescrizioneValvolaEb80 Then
                                GiaInserita = True
                                Exit For
                            End If
                        Next

                        ' When the flag is 0, any article id already listed is also skipped.
                        ' Otherwise the same article can be added again here through its tube
                        ' variants.
                        If VisualizzaStessoCodiceValvola = 0 Then
                            For IndexValvola = 1 To NumeroValvole
                                If IdValvolev(IndexValvola) = rec0("id_art") Then
                                    StessoCodiceInserito = True
                                    Exit For
                                End If
                            Next

                        End If

                        If Not GiaInserita And Not StessoCodiceInserito Then
                            'CHE ESISTA LA PORTATA
                            CodiceFamigliaTrovatoEB80 = False
                            strSql = ""
                            strSql = strSql & " SELECT * "
                            strSql = strSql & " from  " & StrFamiglia20 & " where id_art=" & rec0("id_art")
                            Call DaiIndiciParametri("Portata")
                            strSql = strSql & " and (" & StrFamiglia20 & ".ID_ITEM=" & IndiciParametri(1)
                            For Pzt = 2 To NumeroIndiciParametri
                                strSql = strSql & " or " & StrFamiglia20 & ".ID_ITEM=" & IndiciParametri(Pzt)
                            Next
                            strSql = strSql & " )"
                            Cmd1 = New OleDb.OleDbCommand(strSql, cn)
                            rec1 = Cmd1.ExecuteReader
                            Do While rec1.Read

                                If rec1("VALORE") = "*" Or rec1("VALORE") = "<*>" Then
                                    CodiceFamigliaTrovatoEB80 = True
                                Else
                                    ' Val reads the leading number, with a point as decimal
                                    ' separator, and ignores the rest: "650 Nl/min" gives 650.
                                    ' Text with no leading digits gives 0.
                                    If Val(rec1("VALORE")) >= PortataSel Then
                                        CodiceFamigliaTrovatoEB80 = True
                                    End If
                                End If
                            Loop
                            rec1.Close()
                            rec1 = Nothing

                            If CodiceFamigliaTrovatoEB80 Then

                                'Controllo che la pressione sia superiore a quella richiesta
                                CodicePressione = True
                                strSql = ""
                                strSql = strSql & " SELECT * "
                                strSql = strSql & " from  " & StrFamiglia20 & " where id_art=" & rec0("id_art")

                                Call DaiIndiciParametri("Pressione")
                                strSql = strSql & " and (" & StrFamiglia20 & ".ID_ITEM=" & IndiciParametri(1)
                                For Pzt = 2 To NumeroIndiciParametri
                                    strSql = strSql & " or " & StrFamiglia20 & ".ID_ITEM=" & IndiciParametri(Pzt)
                                Next
                                strSql = strSql & " or " & StrFamiglia20 & ".ID_ITEM=141"
                                strSql = strSql & " or " & StrFamiglia20 & ".ID_ITEM=182"
                                strSql = strSql & " )"

                                Cmd1 = New OleDb.OleDbCommand(strSql, cn)
                                rec1 = Cmd1.ExecuteReader

                                Do While rec1.Read

                                    ' CodicePressione is reassigned only on rows with item ids
                                    ' other than 141 and 182. A range row therefore inherits the
                                    ' result of the row read before it for the same article.
                                    If rec1("ID_ITEM") <> 141 And rec1("ID_ITEM") <> 182 Then
                                        CodicePressione = False
                                        If rec1("valore") = "*" Or rec1("valore") = "<*>" Then
                                            CodicePressione = True
                                        Else
                                            If CSng(rec1("valore")) >= PressioneSel Then
                                                CodicePressione = True
                                            End If
                                        End If
                                    End If
                                    If CodicePressione = True Then

                                        PressioneMinima0 = 9999999
                                        If rec1("ID_ITEM") = 141 Or rec1("ID_ITEM") = 182 Then
                                            CodiceTABELLAPressione0 = rec1("valore")
                                            PosizioneSimbolo = InStr(CodiceTABELLAPressione0, "÷")
                                            If PosizioneSimbolo <> 0 Then
                                                StringaPortataLetta = ""

                                                ' Reading starts right after ÷ and keeps digits and
                                                ' spaces, so "2÷10 bar" gives "10 " and then 10.
                                                For Conta = PosizioneSimbolo + 1 To Len(CodiceTABELLAPressione0)

                                                    If Not IsNumeric(Mid(CodiceTABELLAPressione0, Conta, 1)) And Mid(CodiceTABELLAPressione0, Conta, 1) <> " " Then
                                                        Exit For
                                                    End If
                                                    StringaPortataLetta = StringaPortataLetta & Mid(CodiceTABELLAPressione0, Conta, 1)
                                                Next Conta

                                                PressioneMinima0 = CSng(StringaPortataLetta)
                                            End If
                                        End If

                                        If PressioneMinima0 >= PressioneSel Then
                                            ValvolaValida = False
                                            ' The schema selection must be the sentinel or appear
                                            ' in the description (case-sensitive), and no excluded
                                            ' word may appear. A description that contains more
                                            ' than one SchemaVieEb80 entry is then rejected.
                                            If (SchemaVieSel = "EasySizer" Or SchemaVieSel <> "Easysizer" And InStr(StrDescrizioneValvolaEb80, SchemaVieSel) <> 0) And (InStr(UCase(StrDescrizioneValvolaEb80), UCase("Intermed")) = 0 And InStr(UCase(StrDescrizioneValvolaEb80), "V3V") = 0 And InStr(UCase(StrDescrizioneValvolaEb80), UCase(Traduci.DaiLingua(Testo0230, "Sezionatrice"))) = 0) Then
                                                ValvolaValida = True
                                                NumeroSchemiTrovati = 0
                                                For Conta = 1 To SchemaVieEb80.GetUpperBound(0)
                                                    If InStr(StrDescrizioneValvolaEb80, SchemaVieEb80(Conta)) <> 0 Then NumeroSchemiTrovati = NumeroSchemiTrovati + 1
                                                Next
                                                If NumeroSchemiTrovati > 1 Then ValvolaValida = False
                                            Else
                                                ValvolaValida = False
                                            End If

                                            If ValvolaValida Then
                                                ' With a denominazione selected, the description
                                                ' must contain, with case ignored, the selection
                                                ' text from character 35 on in Italian or 34 on in
                                                ' English. Other languages skip this check.
                                                If DenominazioneFunzionaleSel <> "EasySizer" Then
                                                    Select Case LinguaInUso
                                                        Case "It"
                                                            If InStr(UCase(StrDescrizioneValvolaEb80), UCase(Mid(DenominazioneFunzionaleSel, 35))) = 0 Then ValvolaValida = False
                                                        Case "En"
                                                            If InStr(UCase(StrDescrizioneValvolaEb80), UCase(Mid(DenominazioneFunzionaleSel, 34))) = 0 Then ValvolaValida = False
                                                    End Select
                                                End If
                                            End If

                                            If ValvolaValida Then
                                                strSql = ""
                                                strSql = strSql & " SELECT * "
                                                strSql = strSql & " from  " & StrFamiglia20 & " where id_art=" & ValvoleIdEb80 & " and id_item=132"
                                                cmd = New OleDb.OleDbCommand(strSql, cn)
                                                rec = cmd.ExecuteReader
                                                TuboTrovato = False
                                                PresenzaDiametroTubo = False
                                                StringaTubo = ""
                                                PortataTubo = ""
                                                DescrizioneTubo = ""
                                                ' Every item 132 row is read, and each row can reach
                                                ' the append block below, so an article with several
                                                ' tubes can produce several entries.
                                                Do While rec.Read
                                                    ValoreTubo = rec("valore")
                                                    PosizioneSimbolo = InStr(ValoreTubo, "Ø")
                                                    If PosizioneSimbolo <> 0 Then
                                                        ' PortataTubo takes the text before the Ø, minus one
                                                        ' separator character. DescrizioneTubo takes the
                                                        ' text from that separator on. Example: "650 Ø8"
                                                        ' gives "650" and " Ø8". If the Ø is the first
                                                        ' character there is no flow: "Ø8" gives "" and
                                                        ' "Ø8".
                                                        PortataTubo = Mid(ValoreTubo, 1, Math.Max(PosizioneSimbolo - 2, 0))
                                                        DescrizioneTubo = Mid(ValoreTubo, Math.Max(PosizioneSimbolo - 1, 1))
                                                        PresenzaDiametroTubo = True
                                                        ' Each row that contains a Ø recomputes TuboTrovato
                                                        ' from its own diameter.
                                                        TuboTrovato = False
                                                        StringaPortataLetta = ""
                                                        StringaPollici = ""
                                                        ' StringaPollici also accepts "/", while
                                                        ' StringaPortataLetta stops at it. Example: "Ø1/4"
                                                        ' gives "1/4" and "1". 25.4 × 1 / 4 = 6.35 mm is
                                                        ' tested first, and only if that fails is the plain
                                                        ' number, here 1, compared. Both tests use
                                                        ' CylinderSizer.MinimoTuboEsterno as read at that
                                                        ' moment.
                                                        For Conta = PosizioneSimbolo + 1 To Len(ValoreTubo)
                                                            If Not IsNumeric(Mid(ValoreTubo, Conta, 1)) And Mid(ValoreTubo, Conta, 1) <> " " And Mid(ValoreTubo, Conta, 1) <> "/" Then
                                                                Exit For
                                                            End If
                                                            StringaPollici = StringaPollici & Mid(ValoreTubo, Conta, 1)
                                                        Next Conta
                                                        For Conta = PosizioneSimbolo + 1 To Len(ValoreTubo)
                                                            If Not IsNumeric(Mid(ValoreTubo, Conta, 1)) And Mid(ValoreTubo, Conta, 1) <> " " Then
                                                                Exit For
                                                            End If
                                                            StringaPortataLetta = StringaPortataLetta & Mid(ValoreTubo, Conta, 1)
                                                        Next Conta
                                                        'diametro in pollici frazionari convertito in mm
                                                        If StringaPollici <> "" And InStr(StringaPollici, "/") <> 0 Then
                                                            If 25.4 * CSng(Mid(StringaPollici, 1, InStr(StringaPollici, "/") - 1)) / CSng(Mid(StringaPollici, InStr(StringaPollici, "/") + 1)) >= CylinderSizer.MinimoTuboEsterno Then
                                                                TuboTrovato = True
                                                                StringaTubo = ValoreTubo
                                                            Else
                                                                TuboTrovato = False
                                                            End If
                                                        End If
                                                        ' A metric value such as "Ø8" has no "/", so the
                                                        ' inch test is skipped and 8 is compared with the
                                                        ' minimum.
                                                        DiametroTubo = CSng(StringaPortataLetta)
                                                        If Not TuboTrovato Then
                                                            If DiametroTubo >= CylinderSizer.MinimoTuboEsterno Then
                                                                TuboTrovato = True
                                                                StringaTubo = ValoreTubo
                                                            Else
                                                                TuboTrovato = False
                                                            End If
                                                        End If
                                                    End If

                                                    ' Only a row with a Ø sets TuboTrovato afresh, and
                                                    ' PresenzaDiametroTubo is never cleared per row. A row
                                                    ' without a Ø therefore inherits the result of the
                                                    ' previous tube row. A valve is
                                                    ' offered when a tube is large enough, or when no Ø
                                                    ' value has been seen yet.
                                                    If ValvolaValida And (TuboTrovato Or Not PresenzaDiametroTubo) Then
                                                        strSql = ""
                                                        strSql = strSql & " SELECT * "
                                                        strSql = strSql & " from  " & StrFamiglia10 & " where id_art=" & ValvoleIdEb80
                                                        Cmd3 = New OleDb.OleDbCommand(strSql, cn)
                                                        rec3 = Cmd3.ExecuteReader
                                                        Do While rec3.Read
                                                            CodiceValvolaEb80 = rec3("cod_art")
                                                            StrDescrizioneValvolaEb80 = ""
                                                            ' With VisualizzaPortata = 1, "ABC" with PortataTubo
                                                            ' "650" and DescrizioneTubo " Ø8" becomes "ABC §650§
                                                            ' Ø8". Otherwise it becomes "ABC" followed by a
                                                            ' space and " Ø8". A null long description leaves
                                                            ' the text empty.
                                                            If VisualizzaPortata = 1 Then
                                                                If Not IsDBNull(rec3("descri_lunga")) Then
                                                                    StrDescrizioneValvolaEb80 = rec3("descri_lunga") & " " & "§" & PortataTubo & "§" & DescrizioneTubo
                                                                End If
                                                            Else
                                                                If Not IsDBNull(rec3("descri_lunga")) Then
                                                                    StrDescrizioneValvolaEb80 = rec3("descri_lunga") & " " & DescrizioneTubo
                                                                End If
                                                            End If
                                                            ' The full prefixed description decides whether an
                                                            ' entry exists. The same article with a different
                                                            ' tube or flow text becomes a separate entry, while
                                                            ' an identical description reuses the existing one.
                                                            IndiceValvolaEsistente = 0
                                                            For IndiceValvola = 1 To NumeroValvole
                                                                If DescrizioneValvolav(IndiceValvola) = Traduci.DaiLingua(Testo0228, "Valvola serie EB 80") & " " & StrDescrizioneValvolaEb80 Then
                                                                    IndiceValvolaEsistente = IndiceValvola
                                                                    Exit For
                                                                End If
                                                            Next
                                                            If IndiceValvolaEsistente = 0 Then
                                                                NumeroValvole = NumeroValvole + 1
                                                                ReDim Preserve IdValvolev(NumeroValvole)
                                                                ReDim Preserve CodiciValvole(NumeroValvole)
                                                                ReDim Preserve DescrizioneValvolav(NumeroValvole)
                                                                ReDim Preserve PortataNominalev(NumeroValvole)
                                                                ReDim Preserve Pressionev(NumeroValvole)
                                                                ReDim Preserve PressioneVS(NumeroValvole)
                                                                ReDim Preserve Id_serieValvole(NumeroValvole)
                                                                ReDim Preserve Id_serieValvoles(NumeroValvole)
                                                                CodiciValvole(NumeroValvole) = CodiceValvolaEb80
                                                                DescrizioneValvolav(NumeroValvole) = Traduci.DaiLingua(Testo0228, "Valvola serie EB 80") & " " & StrDescrizioneValvolaEb80
                                                                IdValvolev(NumeroValvole) = rec3("id_art")
                                                                Id_serieValvole(NumeroValvole) = 0
                                                                Id_serieValvoles(NumeroValvole) = ""
                                                            End If
                                                        Loop
                                                        rec3.Close()
                                                        rec3 = Nothing

                                                        strSql = ""
                                                        strSql = strSql & " SELECT * "
                                                        strSql = strSql & " from  " & StrFamiglia20 & " where id_art=" & ValvoleIdEb80
                                                        Cmd3 = New OleDb.OleDbCommand(strSql, cn)
                                                        rec3 = Cmd3.ExecuteReader
                                                        Do While rec3.Read
                                                            For Pzt = 0 To IndParametriPerValvole.GetUpperBound(0)
                                                                If rec3("id_item") = IndParametriPerValvole(Pzt) Or rec3("id_item") = 141 Or rec3("id_item") = 182 Then
                                                                    If rec3("id_Item") = 4 Or rec3("id_item") = 41 Or rec3("id_Item") = 132 Then
                                                                        ' A flow read before the Ø takes precedence.
                                                                        ' Otherwise the chosen tube text, or the row value,
                                                                        ' is cut at the first space or "x", and "*" and
                                                                        ' "<*>" give 99999. All writes go to the last entry,
                                                                        ' NumeroValvole.
                                                                        If PortataTubo <> "" Then
                                                                            PortataNominalev(NumeroValvole) = CSng(PortataTubo)
                                                                        ElseIf StringaTubo <> "" And InStr(StringaTubo, "Ø") <> 0 And PortataTubo = "" Then
                                                                            StringaValore = StringaTubo
                                                                            PosizioneSimbolo = InStr(StringaValore, " ")
                                                                            If PosizioneSimbolo <> 0 Then
                                                                                StringaPortataLetta = ""
                                                                                For Conta = 1 To Len(StringaValore)
                                                                                    If Mid(StringaValore, Conta, 1) = " " Or Mid(StringaValore, Conta, 1) = "x" Then
                                                                                        Exit For
                                                                                    End If
                                                                                    StringaPortataLetta = StringaPortataLetta & Mid(StringaValore, Conta, 1)
                                                                                Next Conta
                                                                                PortataLetta = CSng(StringaPortataLetta)
                                                                                PortataNominalev(NumeroValvole) = PortataLetta
                                                                                Exit For
                                                                            End If
                                                                            If IsNumeric(StringaValore) Then PortataNominalev(NumeroValvole) = CSng(StringaValore)
                                                                        Else
                                                                            If rec3("valore") = "*" Or rec3("valore") = "<*>" Then
                                                                                PortataNominalev(NumeroValvole) = 99999
                                                                                Exit For
                                                                            End If
                                                                            StringaValore = rec3("valore")
                                                                            PosizioneSimbolo = InStr(StringaValore, " ")
                                                                            If PosizioneSimbolo <> 0 Then
                                                                                StringaPortataLetta = ""
                                                                                For Conta = 1 To Len(StringaValore)
                                                                                    If Mid(StringaValore, Conta, 1) = " " Or Mid(StringaValore, Conta, 1) = "x" Then
                                                                                        Exit For
                                                                                    End If
                                                                                    StringaPortataLetta = StringaPortataLetta & Mid(StringaValore, Conta, 1)
                                                                                Next Conta
                                                                                PortataLetta = CSng(StringaPortataLetta)
                                                                                PortataNominalev(NumeroValvole) = PortataLetta
                                                                                Exit For
                                                                            End If
                                                                            If IsNumeric(StringaValore) Then PortataNominalev(NumeroValvole) = CSng(StringaValore)
                                                                        End If
                                                                    End If
                                                                    ' Pressure text is stored in a new entry's
                                                                    ' PressioneVS, or appended after a space to the
                                                                    ' existing entry unless that entry already contains
                                                                    ' it.
                                                                    If rec3("id_item") = DaiIndiceParametro("Pressione") Or rec3("id_item") = 141 Or rec3("id_item") = 182 Then
                                                                        CodiceTABELLAPressione0 = rec3("valore")
                                                                        If Pressionev(NumeroValvole) = 0 And CodiceTABELLAPressione0 <> "" Then
                                                                            If IndiceValvolaEsistente = 0 Then PressioneVS(NumeroValvole) = CodiceTABELLAPressione0
                                                                            If IndiceValvolaEsistente <> 0 Then
                                                                                'aggiorna la pressione nella prima valvola che ha la stessa descrizione
                                                                                If InStr(PressioneVS(IndiceValvolaEsistente), CodiceTABELLAPressione0) = 0 Then PressioneVS(IndiceValvolaEsistente) = PressioneVS(IndiceValvolaEsistente) & " " & CodiceTABELLAPressione0
                                                                            End If
                                                                        End If
                                                                    End If
                                                                End If
                                                            Next Pzt
                                                        Loop
                                                        rec3.Close()
                                                        rec3 = Nothing

                                                        'qui entra per impostare la serie di prodotto della valvola
                                                        StrFamigliaIniziale = "D1" & Mid(LinguaInUso, 1, 1)
                                                        strSql = ""
                                                        ' The series lookup adds each Kbd id_serie once to
                                                        ' the dash-joined list of the last entry, and keeps
                                                        ' the last added id in Id_serieValvole.
                                                        strSql = "SELECT BD1.ID_ART, " & StrFamigliaIniziale & ".TIPOFAM, " & StrFamigliaIniziale & ".ID_FAM FROM BD1 INNER JOIN " & StrFamigliaIniziale & " ON BD1.ID_FAM = " & StrFamigliaIniziale & ".ID_FAM "
                                                        strSql = strSql & " WHERE id_art=" & ValvoleIdEb80 & " and " & StrFamigliaIniziale & ".TIPOFAM='CV'"
                                                        Cmd3 = New OleDb.OleDbCommand(strSql, cn)
                                                        rec3 = Cmd3.ExecuteReader
                                                        IdFam = 0
                                                        Do While (rec3.Read)
                                                            IdFam = rec3("id_fam")
                                                            KbdOAkd = "Kbd"
                                                            strSql0 = "Select * from " & KbdOAkd & " where id_item=" & IdFam & " and id_file='D01'"

                                                            Cmd2 = New OleDb.OleDbCommand(strSql0, cn)
                                                            rec2 = Cmd2.ExecuteReader
                                                            Do While rec2.Read
                                                                If InStr("-" & Id_serieValvoles(NumeroValvole) & "-", "-" & rec2("id_serie") & "-") = 0 Then
                                                                    Id_serieValvole(NumeroValvole) = rec2("id_serie")
                                                                    If Id_serieValvoles(NumeroValvole) = "" Then
                                                                        Id_serieValvoles(NumeroValvole) = rec2("id_serie")
                                                                    Else
                                                                        Id_serieValvoles(NumeroValvole) = Id_serieValvoles(NumeroValvole) & "-" & rec2("id_serie")
                                                                    End If
                                                                End If
                                                            Loop
                                                            rec2.Close()
                                                            rec2 = Nothing
                                                        Loop
                                                        rec3.Close()
                                                        rec3 = Nothing
                                                    End If
                                                Loop
                                                rec.Close()
                                                rec = Nothing
                                            End If

                                        End If 'pressione minima

                                    End If

                                Loop
                                rec1.Close()
                                rec1 = Nothing
                            End If
                        End If
                    End If

                Loop

                ' When the gating tests above fail, only the first pass has filled the arrays.
                rec0.Close()
                rec0 = Nothing
                cn.Close()
                cn = Nothing
            End If
        End If

    End Sub

End Class
