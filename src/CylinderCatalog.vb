' Looks up catalogue articles and configurable families in an OleDb database that match a
' selection held in shared fields (DiametroSelC, CorsaSelC, TipoSelC, SerieSelC), so callers must
' set those before calling any search. DaiIndFamiglieCilindri gathers family ids.
' EstraiCilindriDaRadiceFamiglia1 and EstraiPerSelezione then filter those families with a
' four-way self-join on a language-specific parameter table. EstraiFamiglieConfigurabili instead
' tests each configurable family's series attributes, and the two PreparaStringa methods turn one
' family into query-string fragments. Most results go into parallel 1-based arrays with slot 0
' unused and a running count. Every method opens and closes its own connection.
Imports System.Data.OleDb

Public Class CylinderCatalog
    ''' <summary>
    ''' Parallel to IndParametriPerCilindri: the name at position i maps to the parameter id at the
    ''' same position, so DaiIndiceParametro and DaiIndiciParametri rely on both arrays keeping the
    ''' same length and order.
    ''' </summary>
    Public Shared ParametriPerCilindri() As String = {"Diametro", "Corsa", "Ammortizzo", "Serie"}
    Public Shared IndParametriPerCilindri() As Integer = {17, 208, 30, 27}
    ''' <summary>
    ''' Same pairing for the attribute ids of configurable series, read by
    ''' DaiIndiceParametroConfigurabile; "Serie" is not listed here, so looking it up there yields
    ''' 0.
    ''' </summary>
    Public Shared ParametriPerCilindriConfigurabili() As String = {"Diametro", "Corsa", "Ammortizzo"}
    Public Shared IndParametriPerCilindriConfigurabili() As Integer = {55, 56, 59}
    Public Shared RadiciFamiglieCilindri() As String = {"01", "03", "04"}
    ''' <summary>
    ''' Per result row, from slot 1: the article id (id_art) after EstraiCilindriDaRadiceFamiglia1,
    ''' the family id (id_fam) after EstraiFamiglieConfigurabili.
    ''' </summary>
    Public Shared IdCilindriv() As Long

    Public Shared CodiciCilindri() As String
    ''' <summary>
    ''' Reset to 0 by both extractors, which keep their row count in their NumeroCilindri argument
    ''' instead.
    ''' </summary>
    Public Shared NumeroIdCilindri As Long
    Public Shared NumeroCilindri As Long
    ''' <summary>
    ''' Filled alongside IdCilindriv by EstraiCilindriDaRadiceFamiglia1 from each article's
    ''' parameter rows; EstraiFamiglieConfigurabili only resizes them, so its rows keep 0 here.
    ''' </summary>
    Public Shared Diametroc() As Single
    Public Shared Corsac() As Single
    Public Shared TipoC() As String
    Public Shared Seriec() As String
    Public Shared NumeroSerieC As Long
    Public Shared NumeroTipoC As Long
    Public Shared DescrizioneCilindric() As String
    ''' <summary>
    ''' Selection inputs read by every search and string builder: diameter and stroke are compared
    ''' numerically, TipoSelC case-insensitively against "Non ammortizzato" or "ammortizzato", and
    ''' SerieSelC is bound as the series value.
    ''' </summary>
    Public Shared DiametroSelC As Single
    Public Shared CorsaSelC As Single
    Public Shared TipoSelC As String
    Public Shared SerieSelC As String
    ''' <summary>
    ''' Output of DaiIndiciParametri: NumeroIndiciParametriC ids in IndiciParametriC(1..n). Each
    ''' call overwrites both, so a caller must read them before the next call.
    ''' </summary>
    Public Shared NumeroIndiciParametriC As Integer
    Public Shared IndiciParametriC() As Long
    ''' <summary>
    ''' Family ids from DaiIndFamiglieCilindri in slots 1 to the upper bound; slot 0 stays 0 and the
    ''' query builders start reading at 1.
    ''' </summary>
    Public Shared IndFamiglieCilindri() As Long
    ''' <summary>
    ''' Filled by EstraiFamiglieConfigurabili per accepted family, 1-based: the series id found in
    ''' Kbd, or 0 when none is found; IdParamFamiglieConfigurabili is only set to 0 there.
    ''' </summary>
    Public Shared IdSerieFamiglieConfigurabili() As Long
    Public Shared IdParamFamiglieConfigurabili() As Long

    Public Shared CodiceCilindroSelezionato1 As String
    Public Shared CodiceCilindroSelezionato2 As String
    Public Shared CodiceCilindroSelezionato3 As String

    Public Shared DescrizioneCilindroSelezionato1 As String
    Public Shared DescrizioneCilindroSelezionato2 As String
    Public Shared DescrizioneCilindroSelezionato3 As String

    Public Shared CodiceSelezionato As String

    ''' <summary>
    ''' Rebuilds IndFamiglieCilindri from d1i rows whose descri contains "cilin", in cod_ind order,
    ''' keeping a row unless tipofam is "CC" or tipo_comp is "e"; a null in either column does not
    ''' exclude it. For example rows with (tipofam, tipo_comp) = (null, null), ("CC", null) and
    ''' ("X", "e") yield one entry, from the first row.
    ''' </summary>
    Shared Sub DaiIndFamiglieCilindri()
        Dim num As Long = 0
        ' Starting with a single slot 0 makes the array 1-based: after n accepted rows its upper
        ' bound equals n, which the query builders use as the count.
        ReDim IndFamiglieCilindri(num)
        Dim conta As Long = 0
        Dim RisultatoOk As Boolean
        Dim RecordsetRicerca As OleDb.OleDbDataReader
        Dim ImpostaDatabase As String
        Dim DatabaseImpiantoOil As OleDbConnection
        Dim Comand As OleDbCommand
        ImpostaDatabase = Connessioni.DaiConnessioneMetalWork
        DatabaseImpiantoOil = New OleDb.OleDbConnection(ImpostaDatabase)
        DatabaseImpiantoOil.Open()

        Dim stringa As String = ""
        stringa = stringa & " SELECT * "
        stringa = stringa & " from  d1i where descri like '%cilin%'   order by cod_ind"

        Comand = New OleDbCommand(stringa, DatabaseImpiantoOil)

        RecordsetRicerca = Comand.ExecuteReader()
        While RecordsetRicerca.Read() = True
            RisultatoOk = True

            ' The DBNull test comes first because comparing DBNull with a string through late
            ' binding throws.
            If IsDBNull(RecordsetRicerca.Item("tipofam")) = False Then
                If RecordsetRicerca.Item("tipofam") = "CC" Then
                    RisultatoOk = False
                End If
            End If
            If IsDBNull(RecordsetRicerca.Item("tipo_comp")) = False Then
                If RecordsetRicerca.Item("tipo_comp") = "e" Then
                    RisultatoOk = False
                End If
            End If
            ' conta is both the count and the last used index, so each kept row grows the array by
            ' exactly one slot.
            If RisultatoOk = True Then
                conta = conta + 1
                ReDim Preserve IndFamiglieCilindri(conta)
                IndFamiglieCilindri(conta) = RecordsetRicerca.Item("id_fam")
            End If
        End While
        RecordsetRicerca.Close()

        DatabaseImpiantoOil.Close()
    End Sub
    ''' <summary>
    ''' Linear search of ParametriPerCilindri that returns the id at the first matching position, or
    ''' 0 when the name is absent. "Corsa" sits at position 1, so it returns
    ''' IndParametriPerCilindri(1), which is 208.
    ''' </summary>
    Shared Function DaiIndiceParametro(ByVal Parametro As String) As Integer
        Dim i As Integer
        Dim indice As Integer = 0
        For i = 0 To ParametriPerCilindri.GetUpperBound(0)
            If ParametriPerCilindri(i) = Parametro Then
                indice = IndParametriPerCilindri(i)
                Exit For
            End If
        Next
        Return indice
    End Function
    ''' <summary>
    ''' Same search over the configurable tables: "Ammortizzo" at position 2 returns 59, while
    ''' "Serie" is not in this list and returns 0. Callers compare that 0 against real attribute
    ''' ids.
    ''' </summary>
    Shared Function DaiIndiceParametroConfigurabile(ByVal Parametro As String) As Integer
        Dim i As Integer
        Dim indice As Integer = 0
        For i = 0 To ParametriPerCilindriConfigurabili.GetUpperBound(0)
            If ParametriPerCilindriConfigurabili(i) = Parametro Then
                indice = IndParametriPerCilindriConfigurabili(i)
                Exit For
            End If
        Next
        Return indice
    End Function
    ''' <summary>
    ''' Unlike DaiIndiceParametro, this collects every id whose name matches, so a name listed twice
    ''' would yield two entries. With an unknown name the count stays 0 and only slot 0 exists.
    ''' </summary>
    Shared Sub DaiIndiciParametri(ByVal Parametro As String)
        Dim i As Integer
        NumeroIndiciParametriC = 0
        ReDim IndiciParametriC(NumeroIndiciParametriC)
        For i = 0 To ParametriPerCilindri.GetUpperBound(0)
            If ParametriPerCilindri(i) = Parametro Then
                NumeroIndiciParametriC = NumeroIndiciParametriC + 1
                ReDim Preserve IndiciParametriC(NumeroIndiciParametriC)
                IndiciParametriC(NumeroIndiciParametriC) = IndParametriPerCilindri(i)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Reads a numeric range that follows the word "per" in Descrizione and tells whether Alesaggio
    ''' lies inside it, both bounds included. With no "per", no digit after it, or a first digit
    ''' only in the last position, it returns True. With one number the range shrinks to that value.
    ''' Example: "per 32-63" gives alest 32 and alesgra 63, so 40 passes and 80 fails; "per 50"
    ''' accepts only 50.
    ''' </summary>
    Shared Function VerificaCorsaSuAlesaggio(ByVal Alesaggio As Single, ByVal Descrizione As String) As Boolean
        Dim i As Integer
        Dim j As Integer
        Dim stringaglobale As String
        Dim alest As Single = 0
        Dim alesgra As Single
        Dim GiustoDescrizione As Boolean
        alesgra = 999999
        GiustoDescrizione = True
        i = InStr(Descrizione, "per")
        If i = 0 Then Return GiustoDescrizione
        ' The scan starts inside "per" itself and stops at the first digit. When there is none, j
        ' ends at Len + 1, which the next test treats as no range.
        For j = i + 1 To Len(Descrizione)
            If Mid(Descrizione, j, 1) >= "0" And Mid(Descrizione, j, 1) <= "9" Then
                Exit For
            End If
        Next
        If j >= Len(Descrizione) Then Return GiustoDescrizione
        i = j
        stringaglobale = ""
        ' Mid past the end returns an empty string, which fails the digit test, so the run also
        ' stops at the end of the text.
        Do While Mid(Descrizione, i, 1) >= "0" And Mid(Descrizione, i, 1) <= "9"
            stringaglobale = stringaglobale & Mid(Descrizione, i, 1)
            i = i + 1
        Loop
        If stringaglobale <> "" Then
            ' The lower bound also becomes the upper bound until a second number is found.
            alest = CSng(stringaglobale)
            alesgra = alest
        Else
            Return GiustoDescrizione
        End If
        ' Starting at i + 1 skips the character right after the first number before looking for
        ' the second one.
        For j = i + 1 To Len(Descrizione)
            If Mid(Descrizione, j, 1) >= "0" And Mid(Descrizione, j, 1) <= "9" Then
                Exit For
            End If
        Next
        stringaglobale = ""
        i = j
        Do While Mid(Descrizione, i, 1) >= "0" And Mid(Descrizione, i, 1) <= "9"
            stringaglobale = stringaglobale & Mid(Descrizione, i, 1)
            i = i + 1
        Loop
        If stringaglobale <> "" Then
            alesgra = CSng(stringaglobale)
        End If
        ' Both bounds are inclusive: Alesaggio equal to either end still passes.
        If Alesaggio < alest Or Alesaggio > alesgra Then
            GiustoDescrizione = False
        Else
        End If
        Return GiustoDescrizione
    End Function
    ''' <summary>
    ''' Fills the caller's CodiciCilindri and NumeroCilindri (these parameters hide the shared
    ''' fields of the same names), plus the shared DescrizioneCilindric, IdCilindriv, Diametroc and
    ''' Corsac, with every article of the collected families whose parameters match the selection.
    ''' One SQL statement finds the matching article ids; then, per article, two more queries read
    ''' its code and description and its diameter and stroke values. Needs at least one family from
    ''' DaiIndFamiglieCilindri, since slot 1 is read directly.
    ''' </summary>
    Shared Sub EstraiCilindriDaRadiceFamiglia1(ByRef CodiciCilindri() As String, ByRef NumeroCilindri As Long)
        Dim num As Long = 0
        Dim Famiglie(num) As Long
        Dim RecordsetRicerca As OleDb.OleDbDataReader
        Dim ImpostaDatabase As String
        Dim DatabaseImpiantoOil As OleDbConnection
        Dim CercoArticolo As OleDbCommand
        Dim RisultatiArticoli As OleDbDataReader
        Dim Comand As OleDbCommand
        Dim i, k As Integer
        Dim indfamiglia As Long
        Dim codicecilindro, stringaarticoli, descrizione As String
        Dim codicearticolo As Long

        Dim CercoValoriParametro As OleDbCommand
        Dim RisultatiValoriParametri As OleDbDataReader
        Dim valoreAmmortizzo, valoreSerie As String

        Dim stringadiragg, anagrafiche As String
        NumeroCilindri = 0
        NumeroIdCilindri = 0
        ' All result arrays are cut back to slot 0 so a previous search leaves no rows behind.
        ReDim CodiciCilindri(NumeroCilindri)
        ReDim IdCilindriv(NumeroCilindri)
        ReDim Diametroc(NumeroCilindri)
        ReDim Corsac(NumeroCilindri)
        ReDim DescrizioneCilindric(NumeroCilindri)
        ' Must run before the query is built, because the WHERE list of families comes from
        ' IndFamiglieCilindri.
        DaiIndFamiglieCilindri()

        ImpostaDatabase = Connessioni.DaiConnessioneMetalWork
        DatabaseImpiantoOil = New OleDb.OleDbConnection(ImpostaDatabase)
        DatabaseImpiantoOil.Open()
        indfamiglia = IndFamiglieCilindri(1)
        ' Table names end with the first letter of the language in use, and the same letter picks
        ' both tables: the B00 table supplies cod_art and descri_lunga, and the BH1 table supplies
        ' the parameter rows.
        anagrafiche = "B00" & Mid(Traduci.LinguaInUso, 1, 1)
        stringaarticoli = "BH1" & Mid(Traduci.LinguaInUso, 1, 1)
        ' The parameter table is joined to BD1 four times, one alias per condition. The unaliased
        ' copy tests the diameter, BH1_1 the stroke, BH1_2 Ammortizzo and BH1_3 Serie, so a row
        ' survives only when one article has all four parameter rows.
        stringadiragg = "SELECT BD1.ID_FAM, BD1.ID_ART," & stringaarticoli & ".ID_ITEM," & stringaarticoli & ".VALORE, BH1_1.ID_ITEM, BH1_1.VALORE, BH1_2.ID_ITEM, BH1_2.VALORE, BH1_3.ID_ITEM, BH1_3.VALORE "
        stringadiragg = stringadiragg & " FROM ((((BD1 INNER JOIN " & stringaarticoli & " ON BD1.ID_ART = " & stringaarticoli & ".ID_ART) INNER JOIN " & stringaarticoli & " AS BH1_1 ON BD1.ID_ART = BH1_1.ID_ART) INNER JOIN " & stringaarticoli & " AS BH1_2 ON BD1.ID_ART = BH1_2.ID_ART) INNER JOIN " & stringaarticoli & " AS BH1_3 ON BD1.ID_ART = BH1_3.ID_ART)  "
        ' Families are chained with OR inside one bracket: ids 5 and 8 give "( BD1.id_fam =5 or
        ' bd1.id_fam= 8". That bracket is closed by the text that starts the diameter condition.
        stringadiragg = stringadiragg & " WHERE ( BD1.id_fam =" & indfamiglia
        For k = 2 To IndFamiglieCilindri.GetUpperBound(0)
            indfamiglia = IndFamiglieCilindri(k)
            stringadiragg = stringadiragg & " or  bd1.id_fam= " & indfamiglia
        Next
        ' IndiciParametriC is consumed here, before the next DaiIndiciParametri call replaces it
        ' with the stroke ids.
        DaiIndiciParametri("Diametro")
        ' Replace swaps a decimal comma for a dot so the SQL literal parses whatever the current
        ' culture: a DiametroSelC of 32.5 printed as "32,5" becomes 32.5. csng turns the stored
        ' text value into a number for the comparison.
        stringadiragg = stringadiragg & ") and ((" & stringaarticoli & ".ID_ITEM=" & IndiciParametriC(1) & " AND csng(" & stringaarticoli & ".VALORE) =" & Replace(DiametroSelC, ",", ".") & ")"
        For i = 2 To NumeroIndiciParametriC
            stringadiragg = stringadiragg & " or (" & stringaarticoli & ".ID_ITEM=" & IndiciParametriC(i) & " AND csng(" & stringaarticoli & ".VALORE) =" & Replace(DiametroSelC, ",", ".") & ")"
        Next i
        stringadiragg = stringadiragg & ")"
        DaiIndiciParametri("Corsa")
        stringadiragg = stringadiragg & "AND ((BH1_1.ID_ITEM=" & IndiciParametriC(1) & " AND csng(BH1_1.VALORE) =" & Replace(CorsaSelC, ",", ".") & ")"
        For i = 2 To NumeroIndiciParametriC
            stringadiragg = stringadiragg & " or ( BH1_1.ID_ITEM=" & IndiciParametriC(i) & " AND csng(BH1_1.VALORE) =" & Replace(CorsaSelC, ",", ".") & ")"
        Next i
        stringadiragg = stringadiragg & ")"

        ' Only a non-empty type other than "Non ammortizzato" (any case) adds a value filter.
        ' Otherwise BH1_2 is limited to the Ammortizzo item with any value.
        If TipoSelC <> "" And UCase(TipoSelC) <> UCase("Non ammortizzato") Then
            stringadiragg = stringadiragg & " AND BH1_2.ID_ITEM=" & DaiIndiceParametro("Ammortizzo") & " AND BH1_2.VALORE = ? "
            ' The translated, upper-cased text fills the first ? placeholder. If(…, "") keeps the
            ' variable non-Nothing whenever the placeholder was written, so the matching parameter
            ' is added below.
            valoreAmmortizzo = If(UCase(Traduci.DaiLingua(Traduci.Testo0157, "ammortizzato")), "")
        Else
            stringadiragg = stringadiragg & " AND BH1_2.ID_ITEM=" & DaiIndiceParametro("Ammortizzo")
        End If

        ' Any SerieSelC other than the literal tested here restricts BH1_3 to that series; the
        ' literal keeps only the item condition.
        If SerieSelC <> "EasySizer" Then
            stringadiragg = stringadiragg & " AND BH1_3.ID_ITEM=" & DaiIndiceParametro("Serie") & " AND BH1_3.VALORE = ? "
            valoreSerie = If(SerieSelC, "")
        Else
            stringadiragg = stringadiragg & " AND BH1_3.ID_ITEM=" & DaiIndiceParametro("Serie")
        End If
        stringadiragg = stringadiragg & " order by bd1.id_art"
        ' OleDb binds ? placeholders by position, not by name, so parameters are added in the
        ' order the placeholders appear: Ammortizzo first, then Serie. Each is added only when its
        ' branch above set the variable, which VB otherwise leaves as Nothing.
        Comand = New OleDbCommand(stringadiragg, DatabaseImpiantoOil)
        If valoreAmmortizzo IsNot Nothing Then Comand.Parameters.AddWithValue("?", valoreAmmortizzo)
        If valoreSerie IsNot Nothing Then Comand.Parameters.AddWithValue("?", valoreSerie)

        RecordsetRicerca = Comand.ExecuteReader()
        ' Rows come ordered by id_art, and each one triggers two further queries on the same
        ' connection.
        While RecordsetRicerca.Read() = True
            codicearticolo = RecordsetRicerca.Item("id_art")
            stringadiragg = ""
            stringadiragg = stringadiragg & " SELECT * "
            stringadiragg = stringadiragg & " from  " & anagrafiche & " where id_art=" & codicearticolo
            CercoArticolo = New OleDbCommand(stringadiragg, DatabaseImpiantoOil)
            RisultatiArticoli = CercoArticolo.ExecuteReader()
            While RisultatiArticoli.Read = True
                ' An article with several B00 rows adds one result row per B00 row, all carrying
                ' the same id_art.
                codicecilindro = RisultatiArticoli.Item("cod_art")
                descrizione = ""
                If IsDBNull(RisultatiArticoli.Item("descri_lunga")) = False Then
                    descrizione = RisultatiArticoli.Item("descri_lunga")
                End If
                ' NumeroCilindri is both the count and the index of the new last row; all five
                ' arrays grow together so their indices stay aligned.
                NumeroCilindri = NumeroCilindri + 1
                ReDim Preserve CodiciCilindri(NumeroCilindri)
                ReDim Preserve DescrizioneCilindric(NumeroCilindri)
                ReDim Preserve Diametroc(NumeroCilindri)
                ReDim Preserve Corsac(NumeroCilindri)
                ReDim Preserve IdCilindriv(NumeroCilindri)
                CodiciCilindri(NumeroCilindri) = codicecilindro
                DescrizioneCilindric(NumeroCilindri) = descrizione
                IdCilindriv(NumeroCilindri) = codicearticolo
            End While
            RisultatiArticoli.Close()
            stringadiragg = ""
            stringadiragg = stringadiragg & " SELECT * "
            ' Every parameter row of the article is read, and the diameter and stroke values are
            ' written at NumeroCilindri, which is the row appended last for this article.
            stringadiragg = stringadiragg & " from  " & stringaarticoli & " where id_art=" & codicearticolo
            CercoValoriParametro = New OleDbCommand(stringadiragg, DatabaseImpiantoOil)
            RisultatiValoriParametri = CercoValoriParametro.ExecuteReader()
            While RisultatiValoriParametri.Read = True
                ' The stored value is converted to Single on assignment; rows for other items are
                ' ignored.
                If RisultatiValoriParametri.Item("id_item") = DaiIndiceParametro("Diametro") Then
                    Diametroc(NumeroCilindri) = RisultatiValoriParametri.Item("valore")
                End If
                If RisultatiValoriParametri.Item("id_item") = DaiIndiceParametro("Corsa") Then
                    Corsac(NumeroCilindri) = RisultatiValoriParametri.Item("valore")
                End If

            End While
            RisultatiValoriParametri.Close()

        End While
        RecordsetRicerca.Close()
        DatabaseImpiantoOil.Close()

    End Sub
    ''' <summary>
    ''' Maps one family to a series and builds StringaCollegamento, a "&amp;idSerie=…&amp;valExt=…"
    ''' fragment with one ;-terminated token per series attribute in Kl1 ordine order. The diameter
    ''' and stroke tokens carry the id_valore chosen for DiametroSelC and CorsaSelC. Example: series
    ''' 12 with attributes Diametro, Corsa and Ammortizzo, matched ids 5 and 9, CorsaSelC 100 and an
    ''' empty TipoSelC give "&amp;idSerie=12&amp;valExt=v$5;i$9=100;;".
    ''' </summary>
    Shared Sub PreparaStringaPerCilindroConfigurabile(ByRef CodiceFamiglia As Long, ByRef StringaCollegamento As String)
        ' idparametro holds up to 10 attribute ids in slots 1..10. A slot left at 0 means no
        ' attribute, and both later loops skip it.
        Dim idparametro(10), IdSerie As Long
        Dim DiametroMin, DiametroMax, passo As Single
        Dim i, idvaloredinferiorearg As Integer
        Dim VettoreRisultanti(10) As Long
        Dim TipoTabella, Elem As String

        Dim ValoriParametroRecordSet As OleDbDataReader
        Dim ImpostaDatabase, Querystring As String
        Dim DatabaseImpiantoOil As OleDbConnection
        Dim ComandoSql As OleDbCommand

        Dim VettoreRisultanti1(10) As String

        StringaCollegamento = ""

        ImpostaDatabase = Connessioni.DaiConnessioneMetalWork

        DatabaseImpiantoOil = New OleDb.OleDbConnection(ImpostaDatabase)
        DatabaseImpiantoOil.Open()

        ' Clearing slots 1..10 means an attribute with no matching value keeps id 0 in its token,
        ' for example "v$0;".
        For i = 1 To 10
            idparametro(i) = 0
            VettoreRisultanti(i) = 0
            VettoreRisultanti1(i) = 0
        Next
        TipoTabella = "Kbd"
        Querystring = "Select * from " & TipoTabella & " where id_item=" & CodiceFamiglia & " and id_file='D01'"
        ComandoSql = New OleDbCommand(Querystring, DatabaseImpiantoOil)
        ValoriParametroRecordSet = ComandoSql.ExecuteReader()
        ' If several Kbd rows match, the last one read wins; with none IdSerie stays 0.
        While ValoriParametroRecordSet.Read = True
            IdSerie = ValoriParametroRecordSet.Item("id_serie")
        End While
        ValoriParametroRecordSet.Close()

        idvaloredinferiorearg = 0
        TipoTabella = "Kl1"
        Querystring = "Select * from " & TipoTabella & " where id_serie=" & IdSerie & " order by ordine"
        ComandoSql = New OleDbCommand(Querystring, DatabaseImpiantoOil)
        ValoriParametroRecordSet = ComandoSql.ExecuteReader()
        ' Attributes fill the slots in ordine order, which fixes the token order of
        ' StringaCollegamento; more than 10 rows would exceed the array.
        While ValoriParametroRecordSet.Read = True
            idvaloredinferiorearg += 1
            idparametro(idvaloredinferiorearg) = ValoriParametroRecordSet.Item("id_attr")
        End While
        ValoriParametroRecordSet.Close()

        For idvaloredinferiorearg = 1 To 10
            If idparametro(idvaloredinferiorearg) <> 0 Then
                ' The M1 value table is again chosen by the first letter of the language in use.
                ' The join pairs each KLM value of this series and attribute with its text.
                TipoTabella = "M1" & Mid(Traduci.LinguaInUso, 1, 1)
                Elem = "Klm"
                Querystring = " SELECT "
                Querystring = Querystring & TipoTabella & ".CODICE, "
                Querystring = Querystring & TipoTabella & ".SUB_CODICE, "
                Querystring = Querystring & TipoTabella & ".DESCRIZIONE,"
                Querystring = Querystring & " KLM.ID_VALORE "
                Querystring = Querystring & " FROM KLM INNER JOIN " & TipoTabella & " ON "
                Querystring = Querystring & " (KLM.ID_VALORE = " & TipoTabella & ".ID_VALORE) AND (KLM.ID_ATTR = " & TipoTabella & ".ID_ATTR)"
                Querystring = Querystring & " WHERE (((KLM.ID_SERIE)=" & IdSerie & ")"
                Querystring = Querystring & " AND ((KLM.ID_ATTR)=" & idparametro(idvaloredinferiorearg) & ") "
                Querystring = Querystring & " )"
                ComandoSql = New OleDbCommand(Querystring, DatabaseImpiantoOil)
                ValoriParametroRecordSet = ComandoSql.ExecuteReader()
                While ValoriParametroRecordSet.Read = True
                    ' An attribute that is neither Diametro nor Corsa has its values read, but
                    ' nothing is recorded for it.
                    Select Case idparametro(idvaloredinferiorearg)
                        Case DaiIndiceParametroConfigurabile("Diametro")  'diametro
                            ' EstraiDiametroDaTesto keeps only the digits of the description, so
                            ' "Ø 32" matches a DiametroSelC of 32. A later matching row overwrites
                            ' an earlier one.
                            If EstraiDiametroDaTesto(ValoriParametroRecordSet.Item("descrizione")) = DiametroSelC Then
                                VettoreRisultanti(idvaloredinferiorearg) = ValoriParametroRecordSet.Item("id_valore")
                                VettoreRisultanti1(idvaloredinferiorearg) = Int(DiametroSelC)
                            End If
                        Case DaiIndiceParametroConfigurabile("Corsa") 'corsa
                            ' sub_codice holds "min,max,step". Starting one step below min and
                            ' stepping up until reaching CorsaSelC or max shows whether CorsaSelC
                            ' lies on the grid. With "25,500,25", a value of 100 is reached
                            ' exactly, 110 stops at 125 and 600 stops at 500, so only 100 matches.
                            EstraiCorseDaTesto(ValoriParametroRecordSet.Item("sub_codice"), DiametroMin, DiametroMax, passo)
                            DiametroMin = DiametroMin - passo
                            Do While DiametroMin < DiametroMax And DiametroMin < CorsaSelC
                                DiametroMin = DiametroMin + passo
                            Loop
                            If DiametroMin = CorsaSelC Then
                                VettoreRisultanti(idvaloredinferiorearg) = ValoriParametroRecordSet.Item("id_valore")
                                VettoreRisultanti1(idvaloredinferiorearg) = Int(CorsaSelC)
                            End If
                    End Select

                End While
                ValoriParametroRecordSet.Close()
            End If
        Next
        DatabaseImpiantoOil.Close()

        ' Trim removes the spaces around the literal, leaving "&valExt=" right after the series
        ' id.
        StringaCollegamento = "&idSerie=" & IdSerie
        StringaCollegamento = StringaCollegamento & Trim(" &valExt= ")
        For idvaloredinferiorearg = 1 To 10
            If idparametro(idvaloredinferiorearg) <> 0 Then
                If idparametro(idvaloredinferiorearg) = DaiIndiceParametroConfigurabile("Diametro") Then
                    ' diametro
                    StringaCollegamento = StringaCollegamento & "v$" & VettoreRisultanti(idvaloredinferiorearg) & ";"
                End If
                If idparametro(idvaloredinferiorearg) = DaiIndiceParametroConfigurabile("Corsa") Then
                    'corsa
                    StringaCollegamento = StringaCollegamento & "i$" & VettoreRisultanti(idvaloredinferiorearg) & "=" & VettoreRisultanti1(idvaloredinferiorearg) & ";"
                End If
                If idparametro(idvaloredinferiorearg) = DaiIndiceParametroConfigurabile("Ammortizzo") Then
                    'ammortizzo
                    If UCase(TipoSelC) = UCase("non ammortizzato") Or TipoSelC = "" Then
                        StringaCollegamento = StringaCollegamento & ";"
                    Else
                        StringaCollegamento = StringaCollegamento & "ns$a;"
                    End If
                End If
                ' Any other attribute gets an empty ";" token, so every attribute contributes
                ' exactly one token.
                If idparametro(idvaloredinferiorearg) <> DaiIndiceParametroConfigurabile("Diametro") And idparametro(idvaloredinferiorearg) <> DaiIndiceParametroConfigurabile("Corsa") And idparametro(idvaloredinferiorearg) <> DaiIndiceParametroConfigurabile("Ammortizzo") Then
                    StringaCollegamento = StringaCollegamento & ";"
                End If

            End If
        Next
    End Sub
    ''' <summary>
    ''' Repeats the series lookup and StringaCollegamento build of
    ''' PreparaStringaPerCilindroConfigurabile step for step, then also fills StringaDIritorno with
    ''' the row number and the selection. Example: RigaCIlindro 2, DiametroSelC 32, TipoSelC "Non
    ''' ammortizzato" and CorsaSelC 2 give "&amp;stringadiritorno=2;32;Nonçammortizzato;" followed
    ''' by 2000 written with the culture's digit grouping.
    ''' </summary>
    Shared Sub PreparaStringaPerCilindroConfigurabileComplessa(ByRef CodiceFamiglia As Long, ByRef StringaCollegamento As String, ByRef StringaDIritorno As String, ByVal RigaCIlindro As Long)
        Dim idparametro(10), IdSerie As Long
        Dim DiametroMin, DiametroMax, passo As Single
        Dim i, idvaloredinferiorearg As Integer
        Dim VettoreRisultanti(10) As Long
        Dim TipoTabella, Elem As String

        Dim ValoriParametroRecordSet As OleDbDataReader
        Dim ImpostaDatabase, Querystring As String
        Dim DatabaseImpiantoOil As OleDbConnection
        Dim ComandoSql As OleDbCommand

        Dim VettoreRisultanti1(10) As String
        StringaCollegamento = ""
        StringaDIritorno = ""
        ImpostaDatabase = Connessioni.DaiConnessioneMetalWork

        DatabaseImpiantoOil = New OleDb.OleDbConnection(ImpostaDatabase)
        DatabaseImpiantoOil.Open()

        For i = 1 To 10
            idparametro(i) = 0
            VettoreRisultanti(i) = 0
            VettoreRisultanti1(i) = 0
        Next
        TipoTabella = "Kbd"
        ' As in the simpler method, the last matching Kbd row sets IdSerie, which stays 0 when
        ' none is found.
        Querystring = "Select * from " & TipoTabella & " where id_item=" & CodiceFamiglia & " and id_file='D01'"
        ComandoSql = New OleDbCommand(Querystring, DatabaseImpiantoOil)
        ValoriParametroRecordSet = ComandoSql.ExecuteReader()
        While ValoriParametroRecordSet.Read = True
            IdSerie = ValoriParametroRecordSet.Item("id_serie")
        End While
        ValoriParametroRecordSet.Close()

        idvaloredinferiorearg = 0
        TipoTabella = "Kl1"
        ' Kl1 rows in ordine order set the token order, and at most 10 fit in idparametro.
        Querystring = "Select * from " & TipoTabella & " where id_serie=" & IdSerie & " order by ordine"
        ComandoSql = New OleDbCommand(Querystring, DatabaseImpiantoOil)
        ValoriParametroRecordSet = ComandoSql.ExecuteReader()
        While ValoriParametroRecordSet.Read = True
            idvaloredinferiorearg += 1
            idparametro(idvaloredinferiorearg) = ValoriParametroRecordSet.Item("id_attr")
        End While
        ValoriParametroRecordSet.Close()

        For idvaloredinferiorearg = 1 To 10
            If idparametro(idvaloredinferiorearg) <> 0 Then
                TipoTabella = "M1" & Mid(Traduci.LinguaInUso, 1, 1)
                Elem = "Klm"
                Querystring = " SELECT "
                Querystring = Querystring & TipoTabella & ".CODICE, "
                Querystring = Querystring & TipoTabella & ".SUB_CODICE, "
                Querystring = Querystring & TipoTabella & ".DESCRIZIONE,"
                Querystring = Querystring & " KLM.ID_VALORE "
                Querystring = Querystring & " FROM KLM INNER JOIN " & TipoTabella & " ON "
                Querystring = Querystring & " (KLM.ID_VALORE = " & TipoTabella & ".ID_VALORE) AND (KLM.ID_ATTR = " & TipoTabella & ".ID_ATTR)"
                Querystring = Querystring & " WHERE (((KLM.ID_SERIE)=" & IdSerie & ")"
                Querystring = Querystring & " AND ((KLM.ID_ATTR)=" & idparametro(idvaloredinferiorearg) & ") "
                Querystring = Querystring & " )"
                ComandoSql = New OleDbCommand(Querystring, DatabaseImpiantoOil)
                ValoriParametroRecordSet = ComandoSql.ExecuteReader()
                While ValoriParametroRecordSet.Read = True
                    Select Case idparametro(idvaloredinferiorearg)
                        Case DaiIndiceParametroConfigurabile("Diametro")  'diametro
                            If EstraiDiametroDaTesto(ValoriParametroRecordSet.Item("descrizione")) = DiametroSelC Then
                                VettoreRisultanti(idvaloredinferiorearg) = ValoriParametroRecordSet.Item("id_valore")
                                VettoreRisultanti1(idvaloredinferiorearg) = Int(DiametroSelC)
                            End If
                        Case DaiIndiceParametroConfigurabile("Corsa") 'corsa
                            ' Same grid test as in the simpler method: a stroke matches only when
                            ' stepping from one step below min lands exactly on CorsaSelC.
                            EstraiCorseDaTesto(ValoriParametroRecordSet.Item("sub_codice"), DiametroMin, DiametroMax, passo)
                            DiametroMin = DiametroMin - passo
                            Do While DiametroMin < DiametroMax And DiametroMin < CorsaSelC
                                DiametroMin = DiametroMin + passo
                            Loop
                            If DiametroMin = CorsaSelC Then
                                VettoreRisultanti(idvaloredinferiorearg) = ValoriParametroRecordSet.Item("id_valore")
                                VettoreRisultanti1(idvaloredinferiorearg) = Int(CorsaSelC)
                            End If
                    End Select

                End While
                ValoriParametroRecordSet.Close()
            End If
        Next
        DatabaseImpiantoOil.Close()

        StringaCollegamento = "&idSerie=" & IdSerie
        StringaCollegamento = StringaCollegamento & Trim(" &valExt= ")
        For idvaloredinferiorearg = 1 To 10
            If idparametro(idvaloredinferiorearg) <> 0 Then
                If idparametro(idvaloredinferiorearg) = DaiIndiceParametroConfigurabile("Diametro") Then
                    ' diametro
                    StringaCollegamento = StringaCollegamento & "v$" & VettoreRisultanti(idvaloredinferiorearg) & ";"
                End If
                If idparametro(idvaloredinferiorearg) = DaiIndiceParametroConfigurabile("Corsa") Then
                    'corsa
                    StringaCollegamento = StringaCollegamento & "i$" & VettoreRisultanti(idvaloredinferiorearg) & "=" & VettoreRisultanti1(idvaloredinferiorearg) & ";"
                End If
                If idparametro(idvaloredinferiorearg) = DaiIndiceParametroConfigurabile("Ammortizzo") Then
                    'ammortizzo
                    If UCase(TipoSelC) = UCase("non ammortizzato") Or TipoSelC = "" Then
                        StringaCollegamento = StringaCollegamento & ";"
                    Else
                        StringaCollegamento = StringaCollegamento & "ns$a;"
                    End If
                End If
                If idparametro(idvaloredinferiorearg) <> DaiIndiceParametroConfigurabile("Diametro") And idparametro(idvaloredinferiorearg) <> DaiIndiceParametroConfigurabile("Corsa") And idparametro(idvaloredinferiorearg) <> DaiIndiceParametroConfigurabile("Ammortizzo") Then
                    StringaCollegamento = StringaCollegamento & ";"
                End If

            End If
        Next
        ' FormatNumber with 0 decimals rounds to a whole number and, with digit grouping on,
        ' inserts the culture's group separator from 1000 upward.
        StringaDIritorno = "&stringadiritorno=" & RigaCIlindro & ";" & FormatNumber(DiametroSelC, 0, TriState.True, TriState.False, TriState.True)
        ' Spaces in TipoSelC become "ç" and the stroke is multiplied by 1000 before formatting.
        ' The fields are ;-separated in the order row, diameter, type, stroke.
        StringaDIritorno = StringaDIritorno & ";" & Replace(TipoSelC, " ", "ç") & ";" & FormatNumber(CorsaSelC * 1000, 0, TriState.True, TriState.False, TriState.True)
    End Sub
    ''' <summary>
    ''' Lists the configurable families (D1 rows with tipofam "CC" and tipo_comp not "e") whose
    ''' series accept the whole selection. It appends cod_ind, descri and id_fam to the caller's
    ''' CodiciCilindri and NumeroCilindri and to the shared DescrizioneCilindric and IdCilindriv.
    ''' Three passes share one connection: read the families, find each family's series in Kbd, then
    ''' test the series' Diametro, Corsa and Ammortizzo values. A family is kept only when all three
    ''' flags end at 1.
    ''' </summary>
    Shared Sub EstraiFamiglieConfigurabili(ByRef CodiciCilindri() As String, ByRef NumeroCilindri As Long)
        Dim Famiglie() As Long
        Dim ImpostaDatabase As String
        Dim DatabaseImpiantoOil As OleDbConnection
        Dim ComandoSql As OleDbCommand
        Dim TabRecordSet As OleDbDataReader
        Dim GiustoTabella As Integer
        Dim i, k, livello As Integer
        Dim querypresa As String
        Dim parametrocodici() As Long
        Dim rigaserie() As String
        Dim rigadescrizioni() As String
        Dim tabellanomi, tabellalingualogica As String
        Dim vettorevaloriassoluti() As Long
        Dim DiametroMin, DiametroMax, passo As Single
        Dim diametroTrovato, corsadiCil, tipoAmmortizzato As Integer

        ReDim Famiglie(0)
        NumeroCilindri = 0
        NumeroIdCilindri = 0
        ReDim CodiciCilindri(NumeroCilindri)
        ReDim IdCilindriv(NumeroCilindri)
        ReDim Diametroc(NumeroCilindri)
        ReDim Corsac(NumeroCilindri)
        ReDim DescrizioneCilindric(NumeroCilindri)
        ReDim IdParamFamiglieConfigurabili(0)
        ReDim vettorevaloriassoluti(10)
        ImpostaDatabase = Connessioni.DaiConnessioneMetalWork

        DatabaseImpiantoOil = New OleDb.OleDbConnection(ImpostaDatabase)
        DatabaseImpiantoOil.Open()
        ' livello counts accepted families and indexes the four per-family arrays, which keep slot
        ' 0 unused.
        livello = 0
        ReDim parametrocodici(livello)
        ReDim rigaserie(livello)
        ReDim rigadescrizioni(livello)
        ReDim IdSerieFamiglieConfigurabili(livello)
        ReDim IdParamFamiglieConfigurabili(livello)
        tabellanomi = "D1" & Mid(Traduci.LinguaInUso, 1, 1)
        querypresa = "Select * from " & tabellanomi & " where tipofam='CC'  order by cod_ind"

        ComandoSql = New OleDbCommand(querypresa, DatabaseImpiantoOil)
        TabRecordSet = ComandoSql.ExecuteReader()
        While TabRecordSet.Read = True
            GiustoTabella = 1
            ' A null tipo_comp keeps the family; only the value "e" drops it.
            If IsDBNull(TabRecordSet.Item("tipo_comp")) = False Then
                If TabRecordSet.Item("tipo_comp") = "e" Then
                    GiustoTabella = 0
                End If
            End If
            If GiustoTabella = 1 Then
                livello = livello + 1
                ReDim Preserve parametrocodici(livello)
                ReDim Preserve rigadescrizioni(livello)
                ReDim Preserve IdSerieFamiglieConfigurabili(livello)
                ReDim Preserve rigaserie(livello)
                ReDim Preserve IdParamFamiglieConfigurabili(livello)
                parametrocodici(livello) = TabRecordSet.Item("id_fam")
                rigadescrizioni(livello) = TabRecordSet.Item("descri")
                IdSerieFamiglieConfigurabili(livello) = 0
                rigaserie(livello) = TabRecordSet.Item("cod_ind")
                IdParamFamiglieConfigurabili(livello) = 0
            End If
        End While
        TabRecordSet.Close()

        ' For each family the last Kbd row wins. Without one, the series id stays 0, no attributes
        ' are found and the family cannot be kept.
        For i = 1 To livello
            tabellanomi = "Kbd"
            querypresa = "Select * from " & tabellanomi & " where id_item=" & parametrocodici(i) & " and id_file='D01'"
            ComandoSql = New OleDbCommand(querypresa, DatabaseImpiantoOil)
            TabRecordSet = ComandoSql.ExecuteReader()
            While TabRecordSet.Read = True
                IdSerieFamiglieConfigurabili(i) = TabRecordSet.Item("id_serie")
            End While
            TabRecordSet.Close()
        Next

        For i = 1 To livello
            ' Slots are cleared per family so attributes of the previous series don't carry over;
            ' k then counts this series' attributes, at most 10.
            For k = 1 To 10
                vettorevaloriassoluti(k) = 0
            Next
            k = 0
            tabellanomi = "Kl1"
            ' Here attributes come in id_attr order, which doesn't matter because each one sets
            ' only its own flag.
            querypresa = "Select * from " & tabellanomi & " where id_serie=" & IdSerieFamiglieConfigurabili(i) & " order by id_attr"
            ComandoSql = New OleDbCommand(querypresa, DatabaseImpiantoOil)
            TabRecordSet = ComandoSql.ExecuteReader()
            While TabRecordSet.Read = True
                k = k + 1
                vettorevaloriassoluti(k) = TabRecordSet.Item("id_attr")
            End While
            TabRecordSet.Close()
            ' Each flag becomes 1 at most once per family; once set, later value rows for that
            ' attribute are ignored.
            GiustoTabella = 0
            diametroTrovato = 0
            corsadiCil = 0
            tipoAmmortizzato = 0
            For k = 1 To 10
                ' Only the three configurable attributes are queried; any other attribute of the
                ' series plays no part in acceptance.
                If vettorevaloriassoluti(k) = DaiIndiceParametroConfigurabile("Diametro") Or vettorevaloriassoluti(k) = DaiIndiceParametroConfigurabile("Corsa") Or vettorevaloriassoluti(k) = DaiIndiceParametroConfigurabile("Ammortizzo") Then
                    tabellanomi = "M1" & Mid(Traduci.LinguaInUso, 1, 1)
                    tabellalingualogica = "Klm"
                    querypresa = " SELECT "
                    querypresa = querypresa & tabellanomi & ".CODICE, "
                    querypresa = querypresa & tabellanomi & ".SUB_CODICE, "
                    querypresa = querypresa & tabellanomi & ".DESCRIZIONE,"
                    querypresa = querypresa & " KLM.ID_VALORE "
                    querypresa = querypresa & " FROM KLM INNER JOIN " & tabellanomi & " ON "
                    querypresa = querypresa & " (KLM.ID_VALORE = " & tabellanomi & ".ID_VALORE) AND (KLM.ID_ATTR = " & tabellanomi & ".ID_ATTR)"
                    querypresa = querypresa & " WHERE (((KLM.ID_SERIE)=" & IdSerieFamiglieConfigurabili(i) & ")"
                    querypresa = querypresa & " AND ((KLM.ID_ATTR)=" & vettorevaloriassoluti(k) & ") "
                    querypresa = querypresa & " )"

                    ComandoSql = New OleDbCommand(querypresa, DatabaseImpiantoOil)
                    TabRecordSet = ComandoSql.ExecuteReader()
                    ' With "Non ammortizzato" the type condition is met as soon as any of the
                    ' three attributes is queried, so such a series needs no Ammortizzo attribute
                    ' at all.
                    If UCase(TipoSelC) = UCase("Non ammortizzato") Then
                        tipoAmmortizzato = 1
                    End If
                    While TabRecordSet.Read = True
                        Select Case vettorevaloriassoluti(k)
                            Case DaiIndiceParametroConfigurabile("Diametro")  'diametro
                                If diametroTrovato = 0 Then
                                    ' Matches when the digits of some value description equal
                                    ' DiametroSelC, for example "Ø 40" for 40.
                                    If EstraiDiametroDaTesto(TabRecordSet.Item("descrizione")) = DiametroSelC Then
                                        diametroTrovato = 1
                                    End If
                                End If
                            Case DaiIndiceParametroConfigurabile("Corsa") 'corsa
                                If corsadiCil = 0 Then
                                    ' Same grid test as in PreparaStringaPerCilindroConfigurabile.
                                    ' The range after "per" in the same description must then
                                    ' contain DiametroSelC; otherwise the flag drops back to 0 and
                                    ' the next row may try again.
                                    EstraiCorseDaTesto(TabRecordSet.Item("sub_codice"), DiametroMin, DiametroMax, passo)
                                    DiametroMin = DiametroMin - passo
                                    Do While DiametroMin < DiametroMax And DiametroMin < CorsaSelC
                                        DiametroMin = DiametroMin + passo
                                    Loop
                                    If DiametroMin = CorsaSelC Then
                                        corsadiCil = 1
                                    End If
                                    If VerificaCorsaSuAlesaggio(DiametroSelC, TabRecordSet.Item("descrizione")) = False Then
                                        corsadiCil = 0
                                    End If
                                End If
                            Case DaiIndiceParametroConfigurabile("Ammortizzo")
                                If tipoAmmortizzato = 0 Then
                                    ' For "ammortizzato", a value description must contain the
                                    ' translated "ammortizzato" and not the translated "non
                                    ' ammortizzato". Any other type, including an empty one,
                                    ' accepts the first value row.
                                    If UCase(TipoSelC) = UCase("ammortizzato") Then
                                        If InStr(UCase(TabRecordSet.Item("descrizione")), UCase(Traduci.DaiLingua(Traduci.Testo0157, "ammortizzato"))) <> 0 And InStr(UCase(TabRecordSet.Item("descrizione")), UCase(Traduci.DaiLingua(Traduci.Testo0158, "non ammortizzato"))) = 0 Then
                                            tipoAmmortizzato = 1
                                        End If
                                    Else
                                        tipoAmmortizzato = 1
                                    End If
                                End If
                        End Select

                    End While
                    TabRecordSet.Close()
                End If
            Next

            ' The sum reaches 3 only when diameter, stroke and type all matched. The arrays then
            ' grow together so their indices stay aligned, with the code taken from cod_ind.
            If diametroTrovato + corsadiCil + tipoAmmortizzato = 3 Then
                NumeroCilindri = NumeroCilindri + 1
                ReDim Preserve CodiciCilindri(NumeroCilindri)
                ReDim Preserve DescrizioneCilindric(NumeroCilindri)
                ReDim Preserve Diametroc(NumeroCilindri)
                ReDim Preserve Corsac(NumeroCilindri)
                ReDim Preserve IdCilindriv(NumeroCilindri)
                CodiciCilindri(NumeroCilindri) = rigaserie(i)
                DescrizioneCilindric(NumeroCilindri) = rigadescrizioni(i)
                IdCilindriv(NumeroCilindri) = parametrocodici(i)
            End If
        Next
        DatabaseImpiantoOil.Close()
    End Sub
    ''' <summary>
    ''' Joins every digit in the text, wherever it is, into one number: "Ø 32 mm" gives 32, "32/40"
    ''' gives 3240, and text without digits gives 0.
    ''' </summary>
    Shared Function EstraiDiametroDaTesto(ByVal Stringa As String) As Single
        Dim i As Integer
        Dim stringaglobale As String
        EstraiDiametroDaTesto = 0
        stringaglobale = ""
        For i = 1 To Len(Stringa)
            If Mid(Stringa, i, 1) >= "0" And Mid(Stringa, i, 1) <= "9" Then
                stringaglobale = stringaglobale & Mid(Stringa, i, 1)
            End If
        Next i
        If stringaglobale = "" Then
            EstraiDiametroDaTesto = 0
        Else
            EstraiDiametroDaTesto = CSng(stringaglobale)
        End If
    End Function
    ''' <summary>
    ''' Splits "min,max,step" at the first two commas, so "25,500,25" gives 25, 500 and 25, and
    ''' everything after the second comma is taken as the step. Needs at least two commas: with
    ''' fewer, InStr returns 0, Mid gets a length of -1 and throws.
    ''' </summary>
    Shared Sub EstraiCorseDaTesto(ByVal Stringa As String, ByRef Dmin As Single, ByRef Dmax As Single, ByRef Passo As Single)
        Dim i As Integer
        Dim stringa1, stringa2, stringa3, stringa4 As String
        i = InStr(Stringa, ",")
        stringa1 = Mid(Stringa, 1, i - 1)
        stringa2 = Mid(Stringa, i + 1)
        i = InStr(stringa2, ",")
        stringa3 = Mid(stringa2, 1, i - 1)
        stringa4 = Mid(stringa2, i + 1)
        Dmin = CSng(stringa1)
        Dmax = CSng(stringa3)
        Passo = CSng(stringa4)
    End Sub
    ''' <summary>
    ''' Collects the distinct Serie values of articles in the collected families that match
    ''' DiametroSelC, CorsaSelC and, when set, TipoSelC, into Denominazione(1..NumeroDenominazione).
    ''' With TipoRicerca = 1 the series filter is dropped, so every series matching the other
    ''' conditions is listed.
    ''' </summary>
    Shared Sub EstraiPerSelezione(ByRef Denominazione() As String, ByRef NumeroDenominazione As Long, ByRef TipoRicerca As Integer)
        Dim RecordsetRicerca As OleDb.OleDbDataReader
        Dim DatabaseImpiantoOil As OleDbConnection
        Dim ImpostaDatabase As String
        Dim i, k As Integer
        Dim indfamiglia As Long
        Dim LiquidoPresente As Boolean
        Dim stringadiragg, anagrafiche, stringaarticoli As String
        Dim invio As Boolean
        Dim Comand As OleDbCommand
        Dim stringavalori As String
        Dim valoreAmmortizzo, valoreserie As String


        NumeroDenominazione = 0
        ReDim Denominazione(NumeroDenominazione)
        ' Family ids must be refreshed before the WHERE list is built; at least one is needed
        ' because slot 1 is read directly.
        DaiIndFamiglieCilindri()

        ImpostaDatabase = Connessioni.DaiConnessioneMetalWork
        DatabaseImpiantoOil = New OleDb.OleDbConnection(ImpostaDatabase)
        DatabaseImpiantoOil.Open()
        indfamiglia = IndFamiglieCilindri(1)
        anagrafiche = "B00" & Mid(Traduci.LinguaInUso, 1, 1)
        stringaarticoli = "BH1" & Mid(Traduci.LinguaInUso, 1, 1)
        ' Same four-alias join as EstraiCilindriDaRadiceFamiglia1, with BH1_3 supplying the series
        ' value that is collected.
        stringadiragg = "SELECT BD1.ID_FAM, BD1.ID_ART," & stringaarticoli & ".ID_ITEM," & stringaarticoli & ".VALORE, BH1_1.ID_ITEM, BH1_1.VALORE, BH1_2.ID_ITEM, BH1_2.VALORE, BH1_3.ID_ITEM, BH1_3.VALORE "
        stringadiragg = stringadiragg & " FROM ((((BD1 INNER JOIN " & stringaarticoli & " ON BD1.ID_ART = " & stringaarticoli & ".ID_ART) INNER JOIN " & stringaarticoli & " AS BH1_1 ON BD1.ID_ART = BH1_1.ID_ART) INNER JOIN " & stringaarticoli & " AS BH1_2 ON BD1.ID_ART = BH1_2.ID_ART) INNER JOIN " & stringaarticoli & " AS BH1_3 ON BD1.ID_ART = BH1_3.ID_ART)  "
        stringadiragg = stringadiragg & " WHERE ( BD1.id_fam =" & indfamiglia
        For k = 2 To IndFamiglieCilindri.GetUpperBound(0)
            indfamiglia = IndFamiglieCilindri(k)
            stringadiragg = stringadiragg & " or  bd1.id_fam= " & indfamiglia
        Next
        DaiIndiciParametri("Diametro")
        stringadiragg = stringadiragg & ") and ((" & stringaarticoli & ".ID_ITEM=" & IndiciParametriC(1) & " AND csng(" & stringaarticoli & ".VALORE) =" & Replace(DiametroSelC, ",", ".") & ")"
        For i = 2 To NumeroIndiciParametriC
            stringadiragg = stringadiragg & " or (" & stringaarticoli & ".ID_ITEM=" & IndiciParametriC(i) & " AND csng(" & stringaarticoli & ".VALORE) =" & Replace(DiametroSelC, ",", ".") & ")"
        Next i
        stringadiragg = stringadiragg & ")"
        DaiIndiciParametri("Corsa")
        stringadiragg = stringadiragg & "AND ((BH1_1.ID_ITEM=" & IndiciParametriC(1) & " AND csng(BH1_1.VALORE) =" & Replace(CorsaSelC, ",", ".") & ")"
        For i = 2 To NumeroIndiciParametriC
            stringadiragg = stringadiragg & " or ( BH1_1.ID_ITEM=" & IndiciParametriC(i) & " AND csng(BH1_1.VALORE) =" & Replace(CorsaSelC, ",", ".") & ")"
        Next i
        stringadiragg = stringadiragg & ")"

        ' When this branch is skipped, no BH1_2 condition is added at all, so that alias is joined
        ' on the article alone.
        If TipoSelC <> "" And UCase(TipoSelC) <> UCase("Non ammortizzato") Then
            stringadiragg = stringadiragg & " AND BH1_2.ID_ITEM=" & DaiIndiceParametro("Ammortizzo") & " AND BH1_2.VALORE = ? "
            ' The translated "ammortizzato" text is bound first, matching its placeholder's
            ' position in the SQL.
            valoreAmmortizzo = If(Traduci.DaiLingua(Traduci.Testo0157, "ammortizzato"), "")
        End If
        If SerieSelC <> "EasySizer" And TipoRicerca <> 1 Then
            stringadiragg = stringadiragg & " AND BH1_3.ID_ITEM=" & DaiIndiceParametro("Serie") & " AND BH1_3.VALORE = ? "
            valoreserie = If(SerieSelC, "")
        Else
            stringadiragg = stringadiragg & " AND BH1_3.ID_ITEM=" & DaiIndiceParametro("Serie")
        End If
        ' Ordering by the series value makes Denominazione come out sorted, since only the first
        ' occurrence of each value is appended.
        stringadiragg = stringadiragg & " order by bh1_3.valore"
        Comand = New OleDbCommand(stringadiragg, DatabaseImpiantoOil)
        If valoreAmmortizzo IsNot Nothing Then Comand.Parameters.AddWithValue("?", valoreAmmortizzo)
        If valoreserie IsNot Nothing Then Comand.Parameters.AddWithValue("?", valoreserie)
        RecordsetRicerca = Comand.ExecuteReader()
        While RecordsetRicerca.Read() = True
            stringavalori = ""
            stringavalori = RecordsetRicerca.Item("bh1_3.valore")
            invio = False
            LiquidoPresente = False
            ' Linear scan of the values kept so far; a value already present, as when several
            ' articles share a series, is not appended again.
            For i = 1 To NumeroDenominazione
                If Denominazione(i) = stringavalori Then
                    invio = True
                End If
            Next
            If invio = False Then
                NumeroDenominazione = NumeroDenominazione + 1
                ReDim Preserve Denominazione(NumeroDenominazione)
                Denominazione(NumeroDenominazione) = stringavalori
            End If
        End While
        RecordsetRicerca.Close()
        DatabaseImpiantoOil.Close()
    End Sub
End Class
