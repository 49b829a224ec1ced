''' <summary>
''' Selects pneumatic valve articles from an OLE DB catalog, using flow and pressure thresholds and
''' up to four text attribute filters held in shared fields. Static parallel arrays map attribute
''' names to the numeric ID_ITEM codes used in the BH1 attribute tables. DaiIndFamiglieValvole must
''' run first, because every query builder reads IndFamiglieValvole(1) onwards to build its family
''' filter. The extraction routines fill shared 1-based parallel arrays, one slot per valve, with
''' slot 0 left empty. EstraiPerSelezione instead collects the distinct values of one attribute into
''' a list the caller passes in.
''' </summary>
Public Class ValveCatalog

    ''' <summary>
    ''' Parallel to IndParametriPerValvole: position i pairs a name with its ID_ITEM code. "Portata"
    ''' occupies positions 0 to 2 (codes 4, 41, 132), so a name can map to several codes, and the
    ''' lookups below differ in how they treat that.
    ''' </summary>
    Public Shared ParametriPerValvole() As String = {"Portata", "Portata", "Portata", "Pressione", "Tipo", "Schema vie", "Serie di prodotto", "Denominazione funzionale"}
    Public Shared IndParametriPerValvole() As Integer = {4, 41, 132, 13, 30, 5, 27, 26}
    Public Shared RadiciFamiglieValvole() As String = {"02", "0120", "04"}
    ''' <summary>
    ''' Holds eight names, but IndParametriPerIsoleConfigurabili has only three codes, so
    ''' DaiIndiceParametroConfigurabile searches only positions 0 to 2, which are all "Portata".
    ''' </summary>
    Public Shared ParametriPerIsoleConfigurabili() As String = {"Portata", "Portata", "Portata", "Pressione", "Tipo", "Schema vie", "Serie di prodotto", "Denominazione funzionale"}
    Public Shared IndParametriPerIsoleConfigurabili() As Integer = {55, 56, 59}

    ''' <summary>
    ''' Both family arrays are filled by DaiIndFamiglieValvole from index 1 upwards, and index 0 is
    ''' always left as 0. The query builders start reading at index 1.
    ''' </summary>
    Public Shared IndFamiglieValvole() As Long
    Public Shared IndFamiglieValvoleEb80() As Long
    Public Shared SchemaVieEb80() As String = {"2/2 NC", "3/2 NC", "3/2 NO", "5/2", "5/3 CC", "3/2 NO + 3/2 NC"}

    ''' <summary>
    ''' Per-valve series data parallel to CodiciValvole. EstraiValvoleDaRadiceFamiglia1 stores the
    ''' last series found in the Long array and every distinct series, joined with "-", in the
    ''' string array.
    ''' </summary>
    Public Shared Id_serieValvole() As Long
    Public Shared Id_serieValvoles() As String

    ''' <summary>
    ''' Parallel per-valve arrays written by the extraction routines. Slot k (1..NumeroValvole)
    ''' across all of them describes the same article, so any new array must be ReDim'd and grown
    ''' together with them.
    ''' </summary>
    Public Shared IdValvolev() As Long
    Public Shared CodiciValvole() As String
    Public Shared NumeroIdValvole As Long
    Public Shared NumeroValvole As Long
    Public Shared PortataNominalev() As Single
    Public Shared Pressionev() As Single
    Public Shared PressioneVS() As String
    Public Shared TipoV() As String
    Public Shared NumeroTipov As Long
    Public Shared SchemaVieV() As String
    Public Shared NumeroSchemaVieV As Long
    Public Shared SerieDiProdottoV() As String
    Public Shared NumeroSeriediProdottoV As Long
    Public Shared DenominazioneFunzionaleV() As String
    Public Shared NumeroDenominazioneFunzionaleV As Long
    Public Shared DescrizioneValvolav() As String


    ''' <summary>
    ''' Selection criteria read by the query builders. They are formatted into SQL text with the
    ''' decimal comma replaced by a dot.
    ''' </summary>
    Public Shared PortataSel As Single
    Public Shared PressioneSel As Single

    ''' <summary>
    ''' Text filters. A value equal to the sentinel string tested in the query builders means "no
    ''' filter on this attribute". Nothing is compared as an empty string in VB, so a Nothing value
    ''' still adds a filter, on "".
    ''' </summary>
    Public Shared TipoSel As String
    Public Shared SchemaVieSel As String
    Public Shared SerieDiProdottoSel As String
    Public Shared DenominazioneFunzionaleSel As String

    ''' <summary>
    ''' Output of DaiIndiciParametri: the codes sit in IndiciParametri(1..NumeroIndiciParametri),
    ''' and slot 0 is unused.
    ''' </summary>
    Public Shared NumeroIndiciParametri As Integer
    Public Shared IndiciParametri() As Long
    Public Shared CodiceValvolaSelezionata1 As String
    Public Shared CodiceValvolaSelezionata2 As String
    Public Shared CodiceValvolaSelezionata3 As String
    Public Shared DescrizioneValvolaSelezionata1 As String
    Public Shared DescrizioneValvolaSelezionata2 As String
    Public Shared DescrizioneValvolaSelezionata3 As String
    Public Shared CodiceSelezionato As String

    '*************************************************
    Public Shared Sub DaiIndFamiglieValvole()
        Dim Cmd1 As OleDb.OleDbCommand
        Dim Cmd2 As OleDb.OleDbCommand
        Dim Dbc As OleDb.OleDbConnection
        Dim Rs1 As OleDb.OleDbDataReader
        Dim Rs2 As OleDb.OleDbDataReader
        Dim StrCon As String
        Dim Strsql As String
        Dim NumInd As Long
        Dim NumIndEb80 As Long

        ' Both arrays are reset to a single empty slot 0, so each call rebuilds the lists from
        ' scratch instead of appending to earlier results.
        NumInd = 0
        ReDim IndFamiglieValvole(NumInd)
        NumIndEb80 = 0
        ReDim IndFamiglieValvoleEb80(NumIndEb80)
        StrCon = Connessioni.DaiConnessioneCalreVan()
        Dbc = New OleDb.OleDbConnection(StrCon)
        Dbc.Open()

        ' First pass: families whose description starts with "Valvol", keeping those with a null
        ' or non-"CV" tipofam and dropping any whose upper-cased description contains "EB 80".
        Strsql = ""
        Strsql = Strsql + " SELECT * "
        Strsql = Strsql + " from  d1i where descri like 'Valvol%'   order by cod_ind"
        Cmd1 = New OleDb.OleDbCommand(Strsql, Dbc)
        Rs1 = Cmd1.ExecuteReader

        While Rs1.Read
            If IsDBNull(Rs1.Item("tipofam")) = False Then
                ' Rows with a null tipofam take the Else branch and are still kept, provided their
                ' description has no "EB 80".
                If Rs1.Item("tipofam") <> "CV" Then
                    If InStr(UCase(Rs1.Item("descri")), "EB 80") = 0 Then
                        NumInd = NumInd + 1
                        ReDim Preserve IndFamiglieValvole(NumInd)
                        IndFamiglieValvole(NumInd) = Rs1.Item("id_fam")
                    End If
                End If
            Else
                If InStr(UCase(Rs1.Item("descri")), "EB 80") = 0 Then
                    NumInd = NumInd + 1
                    ReDim Preserve IndFamiglieValvole(NumInd)
                    IndFamiglieValvole(NumInd) = Rs1.Item("id_fam")
                End If
            End If
        End While
        Rs1.Close()

        ' Second pass appends the "CV" families without "EB 80", not restricted to "Valvol"
        ' descriptions. IndFamiglieValvole therefore lists the non-CV families in cod_ind order
        ' first, then the CV ones.
        Strsql = ""
        Strsql = Strsql + " SELECT * "
        Strsql = Strsql + " from  d1i where tipofam='CV' order by cod_ind"
        Cmd1 = New OleDb.OleDbCommand(Strsql, Dbc)
        Rs1 = Cmd1.ExecuteReader

        While Rs1.Read
            If IsDBNull(Rs1.Item("tipofam")) = False Then
                If Rs1.Item("tipofam") = "CV" Then
                    If InStr(UCase(Rs1.Item("descri")), "EB 80") = 0 Then
                        NumInd = NumInd + 1
                        ReDim Preserve IndFamiglieValvole(NumInd)
                        IndFamiglieValvole(NumInd) = Rs1.Item("id_fam")
                    End If
                End If
            End If
        End While
        Rs1.Close()
        Rs1 = Nothing

        ' Third pass fills the EB 80 list from families whose description starts with "EB 80" and
        ' whose tipofam is non-"CV" or null. Each family is kept only if BD1 holds at least one
        ' article for it.
        Strsql = ""
        Strsql = Strsql + " SELECT * "
        Strsql = Strsql + " from  d1i where descri like 'EB 80%'   order by cod_ind"
        Cmd1 = New OleDb.OleDbCommand(Strsql, Dbc)
        Rs1 = Cmd1.ExecuteReader

        While Rs1.Read
            If IsDBNull(Rs1.Item("tipofam")) = False Then
                If Rs1.Item("tipofam") <> "CV" Then
                    Strsql = ""
                    ' TOP 1 caps the inner read at one row, so each qualifying family is added at
                    ' most once, and a family with no articles in BD1 is skipped.
                    Strsql = Strsql + " SELECT top 1 id_fam"
                    Strsql = Strsql + " from  bd1 where id_fam=" & Rs1.Item("id_fam")
                    Cmd2 = New OleDb.OleDbCommand(Strsql, Dbc)
                    Rs2 = Cmd2.ExecuteReader
                    While Rs2.Read
                        NumIndEb80 = NumIndEb80 + 1
                        ReDim Preserve IndFamiglieValvoleEb80(NumIndEb80)
                        IndFamiglieValvoleEb80(NumIndEb80) = Rs1.Item("id_fam")
                    End While
                    Rs2.Close()
                    Rs2 = Nothing
                End If
            Else
                Strsql = ""
                Strsql = Strsql + " SELECT top 1 id_fam"
                Strsql = Strsql + " from  bd1 where id_fam=" & Rs1.Item("id_fam")
                Cmd2 = New OleDb.OleDbCommand(Strsql, Dbc)
                Rs2 = Cmd2.ExecuteReader
                While Rs2.Read
                    NumIndEb80 = NumIndEb80 + 1
                    ReDim Preserve IndFamiglieValvoleEb80(NumIndEb80)
                    IndFamiglieValvoleEb80(NumIndEb80) = Rs1.Item("id_fam")
                End While
                Rs2.Close()
                Rs2 = Nothing
            End If
        End While
        Rs1.Close()

        ' Fourth pass adds the "CV" families whose description contains "EB 80" anywhere, again
        ' only when BD1 has an article for them.
        Strsql = ""
        Strsql = Strsql + " SELECT * "
        Strsql = Strsql + " from  d1i where tipofam='CV' order by cod_ind"
        Cmd1 = New OleDb.OleDbCommand(Strsql, Dbc)
        Rs1 = Cmd1.ExecuteReader

        While Rs1.Read
            If IsDBNull(Rs1.Item("tipofam")) = False Then
                If Rs1.Item("tipofam") = "CV" Then
                    If InStr(UCase(Rs1.Item("descri")), "EB 80") <> 0 Then
                        Strsql = ""
                        Strsql = Strsql + " SELECT  top 1 id_fam  "
                        Strsql = Strsql + " from  bd1 where id_fam=" & Rs1.Item("id_fam")
                        Cmd2 = New OleDb.OleDbCommand(Strsql, Dbc)
                        Rs2 = Cmd2.ExecuteReader
                        While Rs2.Read
                            NumIndEb80 = NumIndEb80 + 1
                            ReDim Preserve IndFamiglieValvoleEb80(NumIndEb80)
                            IndFamiglieValvoleEb80(NumIndEb80) = Rs1.Item("id_fam")
                        End While
                        Rs2.Close()
                        Rs2 = Nothing
                    End If
                End If
            End If
        End While
        Rs1.Close()
        Rs1 = Nothing

        Dbc.Close()
        Dbc = Nothing
    End Sub
    '*************************************************
    Public Shared Function DaiIndiceParametro(ByVal Parametro As String) As Integer
        Dim Indice As Integer
        Dim i As Integer

        ' Returns the code of the first position whose name matches, or 0 when nothing matches.
        ' For example, "Portata" gives 4 (position 0, not 41 or 132) and "Pressione" gives 13.
        Indice = 0
        For i = 0 To ParametriPerValvole.GetUpperBound(0)
            If ParametriPerValvole(i) = Parametro Then
                Indice = IndParametriPerValvole(i)
                Exit For
            End If
        Next i
        DaiIndiceParametro = Indice
    End Function

    Public Shared Function VerificaIndiceParametro(ByVal Parametro As String, ByVal Indice As Integer) As Integer
        'controlla l'indice del parametro
        Dim i As Integer
        Dim IndiceControllato As Integer

        ' Returns IndParametriPerValvole(Indice) only when position Indice holds Parametro, and 0
        ' otherwise, including an out-of-range Indice. For example, ("Portata", 1) gives 41 and
        ' ("Portata", 3) gives 0, because position 3 is "Pressione".
        IndiceControllato = 0
        For i = 0 To ParametriPerValvole.GetUpperBound(0)
            If ParametriPerValvole(i) = Parametro And i = Indice Then
                IndiceControllato = IndParametriPerValvole(i)
                Exit For
            End If
        Next i
        VerificaIndiceParametro = IndiceControllato
    End Function
    '*************************************************
    Public Shared Function DaiIndiceParametroConfigurabile(ByVal Parametro As String) As Integer
        Dim Indice As Integer
        Dim i As Integer

        Indice = 0
        ' The upper bound is Math.Min(7, 2) = 2, so only "Portata" can match. It yields 55, and
        ' every other name yields 0.
        For i = 0 To Math.Min(ParametriPerIsoleConfigurabili.GetUpperBound(0), IndParametriPerIsoleConfigurabili.GetUpperBound(0))
            If ParametriPerIsoleConfigurabili(i) = Parametro Then
                Indice = IndParametriPerIsoleConfigurabili(i)
                Exit For
            End If
        Next i
        DaiIndiceParametroConfigurabile = Indice
    End Function
    '*************************************************
    Public Shared Sub DaiIndiciParametri(ByVal Parametro As String)
        Dim i As Integer

        ' Collects every code for the name, not just the first. "Portata" gives
        ' NumeroIndiciParametri = 3 with codes 4, 41, 132 in slots 1 to 3, "Pressione" gives 1
        ' with code 13, and an unknown name gives 0.
        NumeroIndiciParametri = 0
        ReDim IndiciParametri(NumeroIndiciParametri)
        For i = 0 To ParametriPerValvole.GetUpperBound(0)

            If ParametriPerValvole(i) = Parametro Then
                NumeroIndiciParametri = NumeroIndiciParametri + 1
                ReDim Preserve IndiciParametri(NumeroIndiciParametri)
                IndiciParametri(NumeroIndiciParametri) = IndParametriPerValvole(i)
            End If
        Next i
    End Sub
    '*************************************************
    'selezione da famiglia in CalreVan
    Public Shared Sub EstraiValvoleDaRadiceFamiglia1(ByRef CodiciValvole() As String, ByRef NumeroValvole As Long)
        Dim Cmd1 As OleDb.OleDbCommand
        Dim Cmd2 As OleDb.OleDbCommand
        Dim Cmd3 As OleDb.OleDbCommand
        Dim DbcCalreVan As OleDb.OleDbConnection
        Dim PressioneSup As Single
        Dim NomeFileD1 As String
        Dim Strsql As String
        Dim STRCon As String
        Dim NomeFileB00 As String
        Dim NomeFileBH1 As String
        Dim NomeFileBd1 As String
        Dim Rs1 As OleDb.OleDbDataReader
        Dim Rs2 As OleDb.OleDbDataReader
        Dim Rs3 As OleDb.OleDbDataReader

        Dim Arrindfam() As Long
        Dim IndFam As Long
        Dim descrci As String
        Dim codart As String
        Dim INT1 As Integer
        Dim Ind As Integer
        Dim Trovato As Boolean
        Dim i As Integer
        Dim NumInt As Integer

        Dim StringaAppoggio1 As String
        Dim StringaAppoggio2 As String
        Dim NumInd As Long

        ' Clears the caller's array and the shared per-valve arrays down to slot 0, so the results
        ' reflect only this call.
        ReDim Arrindfam(NumInd)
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

        ' Refreshes IndFamiglieValvole before the query is built. At least one family must be
        ' found, because index 1 is read without a check.
        DaiIndFamiglieValvole()
        STRCon = Connessioni.DaiConnessioneCalreVan()

        DbcCalreVan = New OleDb.OleDbConnection(STRCon)

        DbcCalreVan.Open()
        ' The Finally block closes the connection whether the reading loops finish or throw.
        Try

            IndFam = IndFamiglieValvole(1)
            ' The attribute and description tables are chosen by appending the first character of
            ' Traduci.LinguaInUso to "B00" and "BH1", so each language has its own tables.
            NomeFileB00 = "B00" & Mid(Traduci.LinguaInUso, 1, 1)
            NomeFileBH1 = "BH1" & Mid(Traduci.LinguaInUso, 1, 1)

            ' BH1 is joined six times on ID_ART so that one result row can carry six different
            ' attributes of the same article. Only the unaliased copy and BH1_1 are filtered here,
            ' so an article appears once for every combination of its BH1 rows.
            Strsql = "SELECT BD1.ID_FAM, BD1.ID_ART," & NomeFileBH1 & ".ID_ITEM," & NomeFileBH1 & ".VALORE, BH1_1.ID_ITEM, BH1_1.VALORE, BH1_2.ID_ITEM, BH1_2.VALORE, BH1_3.ID_ITEM, BH1_3.VALORE, BH1_4.ID_ITEM, BH1_4.VALORE, BH1_5.ID_ITEM, BH1_5.VALORE "
            Strsql = Strsql & " FROM (((((BD1 INNER JOIN " & NomeFileBH1 & " ON BD1.ID_ART = " & NomeFileBH1 & ".ID_ART) INNER JOIN " & NomeFileBH1 & " AS BH1_1 ON BD1.ID_ART = BH1_1.ID_ART) INNER JOIN " & NomeFileBH1 & " AS BH1_2 ON BD1.ID_ART = BH1_2.ID_ART) INNER JOIN " & NomeFileBH1 & " AS BH1_3 ON BD1.ID_ART = BH1_3.ID_ART) INNER JOIN " & NomeFileBH1 & " AS BH1_4 ON BD1.ID_ART = BH1_4.ID_ART) INNER JOIN " & NomeFileBH1 & " AS BH1_5 ON BD1.ID_ART = BH1_5.ID_ART "
            ' Family filter: "BD1.id_fam = f1 or bd1.id_fam = f2 ..." for every entry from index 1
            ' upwards, wrapped in parentheses and closed when the flow clause is added.
            Strsql = Strsql & " WHERE ( BD1.id_fam =" & IndFam
            For INT1 = 2 To IndFamiglieValvole.GetUpperBound(0)
                IndFam = IndFamiglieValvole(INT1)
                Strsql = Strsql & " or  bd1.id_fam= " & IndFam
            Next
            DaiIndiciParametri("Portata")

            ' Flow clause: the unaliased BH1 row must be one of the flow codes with a value at
            ' least PortataSel. AND binds tighter than OR, so each "ID_ITEM=c AND value>=x" pair
            ' stays together. In an Italian locale, 2.5 formats as "2,5" and Replace turns it into
            ' "2.5".
            Strsql = Strsql & ") and (" & NomeFileBH1 & ".ID_ITEM=" & IndiciParametri(1) & " AND csng(" & NomeFileBH1 & ".VALORE) >=" & Replace(PortataSel, ",", ".")
            For INT1 = 2 To NumeroIndiciParametri
                Strsql = Strsql & " or " & NomeFileBH1 & ".ID_ITEM=" & IndiciParametri(INT1) & " AND csng(" & NomeFileBH1 & ".VALORE) >=" & Replace(PortataSel, ",", ".")
            Next
            Strsql = Strsql & ")"

            DaiIndiciParametri("Pressione")
            ' Pressure clause on BH1_1: the pressure code with a value at least PressioneSel, or
            ' item 141 or 182 with no value test. Rows for those two items are checked in code
            ' after reading.
            Strsql = Strsql & "AND ((BH1_1.ID_ITEM=" & IndiciParametri(1) & " AND csng(BH1_1.VALORE) >=" & Replace(PressioneSel, ",", ".") & ")"
            For INT1 = 2 To NumeroIndiciParametri
                Strsql = Strsql & " or ( BH1_1.ID_ITEM=" & IndiciParametri(INT1) & " AND csng(BH1_1.VALORE) >=" & Replace(PressioneSel, ",", ".") & ")"
            Next
            Strsql = Strsql & " or ( BH1_1.ID_ITEM=141  )"
            Strsql = Strsql & " or ( BH1_1.ID_ITEM=182 )"
            Strsql = Strsql & ")"
            Strsql = Strsql & " order by bd1.id_art"

            Cmd1 = New OleDb.OleDbCommand(Strsql, DbcCalreVan)
            Rs1 = Cmd1.ExecuteReader
            While Rs1.Read
                StringaAppoggio1 = ""
                PressioneSup = 0
                Trovato = False

                'Se è già presente Id_art in lista
                For i = 1 To NumeroValvole
                    ' The join returns the same id_art on many rows, so an article already stored
                    ' in IdValvolev is skipped. The scan is linear over all valves found so far.
                    If IdValvolev(i) = Rs1.Item("id_art") Then
                        Trovato = True
                        Exit For
                    End If
                Next

                If Not Trovato Then ' Id_art diverso da precedente

                    ' The sentinel upper pressure makes the check on the next lines pass whenever
                    ' BH1_1 is not item 141 or 182, or its value has no "÷".
                    PressioneSup = 9999999
                    If Rs1.Item("BH1_1.ID_ITEM") = 141 Or Rs1.Item("BH1_1.ID_ITEM") = 182 Then 'Pressione
                        StringaAppoggio1 = Rs1.Item("BH1_1.valore")
                        ' For a range value the text after "÷" is converted implicitly to Single.
                        ' For example, "2÷10" gives PressioneSup = 10, which passes when
                        ' PressioneSel is 6 and is rejected when it is 12.
                        Ind = InStr(StringaAppoggio1, "÷")
                        If Ind <> 0 Then PressioneSup = Mid(StringaAppoggio1, Ind + 1)
                    End If
                    If PressioneSup >= PressioneSel Then
                        'Leggo Codice
                        IndFam = Rs1.Item("id_art")
                        StringaAppoggio2 = ""
                        StringaAppoggio2 = StringaAppoggio2 + " SELECT * "
                        StringaAppoggio2 = StringaAppoggio2 + " from  " & NomeFileB00 & " where id_art=" & IndFam
                        Cmd2 = New OleDb.OleDbCommand(StringaAppoggio2, DbcCalreVan)
                        Rs2 = Cmd2.ExecuteReader
                        ' Each B00 row for the article appends one slot to every per-valve array.
                        ' The series fields are reset here so that the Kbd lookup below starts
                        ' empty.
                        While Rs2.Read
                            codart = Rs2.Item("cod_art")
                            descrci = ""
                            If Not IsDBNull(Rs2.Item("descri_lunga")) Then
                                descrci = Rs2.Item("descri_lunga")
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

                            CodiciValvole(NumeroValvole) = codart
                            DescrizioneValvolav(NumeroValvole) = descrci
                            IdValvolev(NumeroValvole) = Rs2.Item("id_art")
                            Id_serieValvole(NumeroValvole) = 0
                            Id_serieValvoles(NumeroValvole) = ""
                        End While
                        Rs2.Close()

                        StringaAppoggio2 = ""
                        StringaAppoggio2 = StringaAppoggio2 + " SELECT * "
                        StringaAppoggio2 = StringaAppoggio2 + " from  " & NomeFileBH1 & " where id_art=" & IndFam
                        Cmd2 = New OleDb.OleDbCommand(StringaAppoggio2, DbcCalreVan)
                        Rs2 = Cmd2.ExecuteReader

                        ' The attribute rows of the article are written into slot NumeroValvole,
                        ' the slot just appended by the B00 read.
                        While Rs2.Read
                            ' VerificaIndiceParametro("Portata", n) equals the code at position n
                            ' only for positions 0 to 2, so this loop matches a row whose item is
                            ' any of the three flow codes. A later matching row overwrites an
                            ' earlier one.
                            For NumInt = 0 To IndParametriPerValvole.GetUpperBound(0)
                                If VerificaIndiceParametro("Portata", NumInt) = IndParametriPerValvole(NumInt) Then
                                    If Rs2.Item("id_item") = IndParametriPerValvole(NumInt) Then
                                        PortataNominalev(NumeroValvole) = Rs2.Item("valore")
                                        Exit For
                                    End If
                                End If
                            Next NumInt

                            If Rs2.Item("id_item") = DaiIndiceParametro("Pressione") Then
                                Pressionev(NumeroValvole) = Rs2.Item("valore")
                            End If
                            ' When no numeric pressure has been stored yet, the raw range text
                            ' read from BH1_1 is kept in PressioneVS instead.
                            If Pressionev(NumeroValvole) = 0 And PressioneSup <> 0 Then
                                PressioneVS(NumeroValvole) = StringaAppoggio1
                            End If
                        End While
                        Rs2.Close()

                        NomeFileD1 = "D1" & Mid(Traduci.LinguaInUso, 1, 1)
                        StringaAppoggio2 = ""
                        ' Finds the "CV" families in the language-specific D1 table that contain
                        ' this article, then reads their series from Kbd rows whose id_item is the
                        ' family and whose id_file is "D01".
                        StringaAppoggio2 = "SELECT BD1.ID_ART, " & NomeFileD1 & ".TIPOFAM, " & NomeFileD1 & ".ID_FAM FROM BD1 INNER JOIN " & NomeFileD1 & " ON BD1.ID_FAM = " & NomeFileD1 & ".ID_FAM "
                        StringaAppoggio2 = StringaAppoggio2 + " WHERE id_art=" & IndFam & " and " & NomeFileD1 & ".TIPOFAM='CV'"
                        Cmd2 = New OleDb.OleDbCommand(StringaAppoggio2, DbcCalreVan)
                        Rs2 = Cmd2.ExecuteReader
                        Dim Padres As Long
                        Padres = 0
                        While Rs2.Read()
                            Padres = Rs2.Item("id_fam")

                            NomeFileBd1 = "Kbd"
                            Strsql = "Select * from " & NomeFileBd1 & " where id_item=" & Padres & " and id_file='D01'"
                            Cmd3 = New OleDb.OleDbCommand(Strsql, DbcCalreVan)
                            Rs3 = Cmd3.ExecuteReader
                            While Rs3.Read
                                ' Both the list and the candidate are wrapped in dashes before
                                ' searching, so series 1 does not match inside "3-12". With
                                ' "3-12", series 1 is appended to give "3-12-1", and
                                ' Id_serieValvole becomes 1.
                                If InStr("-" & Id_serieValvoles(NumeroValvole) & "-", "-" & Rs3.Item("id_serie") & "-") = 0 Then

                                    Id_serieValvole(NumeroValvole) = Rs3.Item("id_serie")

                                    If Id_serieValvoles(NumeroValvole) = "" Then
                                        Id_serieValvoles(NumeroValvole) = Rs3.Item("id_serie")
                                    Else
                                        Id_serieValvoles(NumeroValvole) = Id_serieValvoles(NumeroValvole) & "-" & Rs3.Item("id_serie")
                                    End If
                                End If
                            End While
                            Rs3.Close()
                        End While
                        Rs2.Close()
                    End If
                End If
            End While
            Rs1.Close()

        Finally
            DbcCalreVan.Close()
        End Try
    End Sub

    '*************************************************
    'selezione da famiglia in CalreVan
    Public Shared Sub EstraiValvoleDaRadiceFamiglia1old(ByRef CodiciValvole() As String, ByRef NumeroValvole As Long)
        Dim Cmd1 As OleDb.OleDbCommand
        Dim Cmd2 As OleDb.OleDbCommand
        Dim DbcCalreVan As OleDb.OleDbConnection
        Dim PressioneSup As Single
        Dim NomeFileD1 As String
        Dim Strsql As String
        Dim STRCon As String
        Dim NomeFileB00 As String
        Dim NomeFileBH1 As String
        Dim NomeFileBd1 As String
        Dim Rs1 As OleDb.OleDbDataReader
        Dim Rs2 As OleDb.OleDbDataReader

        Dim Arrindfam() As Long
        Dim IndFam As Long
        Dim descrci As String
        Dim codart As String
        Dim INT1 As Integer
        Dim Ind As Integer
        Dim Trovato As Boolean
        Dim i As Integer
        Dim NumInt As Integer

        Dim StringaAppoggio1 As String
        Dim StringaAppoggio2 As String
        ' Holds the values of the positional "?" markers in the order they are added to the SQL.
        ' OLE DB binds parameters by position, so that order must match the order of AddWithValue
        ' below.
        Dim ValoriFiltro As New List(Of String)

        Dim NumInd As Long

        ReDim Arrindfam(NumInd)
        NumeroValvole = 0
        NumeroIdValvole = 0
        ReDim CodiciValvole(NumeroValvole)
        ReDim IdValvolev(NumeroValvole)
        ReDim PortataNominalev(NumeroValvole)
        ReDim Pressionev(NumeroValvole)
        ReDim PressioneVS(NumeroValvole)
        ReDim DescrizioneValvolav(NumeroValvole)
        ReDim Id_serieValvole(NumeroValvole)

        DaiIndFamiglieValvole()
        STRCon = Connessioni.DaiConnessioneCalreVan()

        DbcCalreVan = New OleDb.OleDbConnection(STRCon)

        DbcCalreVan.Open()

        ' Builds the same family, flow and pressure clauses as EstraiValvoleDaRadiceFamiglia1,
        ' then adds the four attribute filters on BH1_2 to BH1_5.
        IndFam = IndFamiglieValvole(1)
        NomeFileB00 = "B00" & Mid(Traduci.LinguaInUso, 1, 1)
        NomeFileBH1 = "BH1" & Mid(Traduci.LinguaInUso, 1, 1)

        Strsql = "SELECT BD1.ID_FAM, BD1.ID_ART," & NomeFileBH1 & ".ID_ITEM," & NomeFileBH1 & ".VALORE, BH1_1.ID_ITEM, BH1_1.VALORE, BH1_2.ID_ITEM, BH1_2.VALORE, BH1_3.ID_ITEM, BH1_3.VALORE, BH1_4.ID_ITEM, BH1_4.VALORE, BH1_5.ID_ITEM, BH1_5.VALORE "
        Strsql = Strsql & " FROM (((((BD1 INNER JOIN " & NomeFileBH1 & " ON BD1.ID_ART = " & NomeFileBH1 & ".ID_ART) INNER JOIN " & NomeFileBH1 & " AS BH1_1 ON BD1.ID_ART = BH1_1.ID_ART) INNER JOIN " & NomeFileBH1 & " AS BH1_2 ON BD1.ID_ART = BH1_2.ID_ART) INNER JOIN " & NomeFileBH1 & " AS BH1_3 ON BD1.ID_ART = BH1_3.ID_ART) INNER JOIN " & NomeFileBH1 & " AS BH1_4 ON BD1.ID_ART = BH1_4.ID_ART) INNER JOIN " & NomeFileBH1 & " AS BH1_5 ON BD1.ID_ART = BH1_5.ID_ART "
        Strsql = Strsql & " WHERE ( BD1.id_fam =" & IndFam
        For INT1 = 2 To IndFamiglieValvole.GetUpperBound(0)
            IndFam = IndFamiglieValvole(INT1)
            Strsql = Strsql & " or  bd1.id_fam= " & IndFam
        Next
        DaiIndiciParametri("Portata")

        Strsql = Strsql & ") and (" & NomeFileBH1 & ".ID_ITEM=" & IndiciParametri(1) & " AND csng(" & NomeFileBH1 & ".VALORE) >=" & Replace(PortataSel, ",", ".")
        For INT1 = 2 To NumeroIndiciParametri
            Strsql = Strsql & " or " & NomeFileBH1 & ".ID_ITEM=" & IndiciParametri(INT1) & " AND csng(" & NomeFileBH1 & ".VALORE) >=" & Replace(PortataSel, ",", ".")
        Next
        Strsql = Strsql & ")"

        DaiIndiciParametri("Pressione")
        Strsql = Strsql & "AND ((BH1_1.ID_ITEM=" & IndiciParametri(1) & " AND csng(BH1_1.VALORE) >=" & Replace(PressioneSel, ",", ".") & ")"
        For INT1 = 2 To NumeroIndiciParametri
            Strsql = Strsql & " or ( BH1_1.ID_ITEM=" & IndiciParametri(INT1) & " AND csng(BH1_1.VALORE) >=" & Replace(PressioneSel, ",", ".") & ")"
        Next
        Strsql = Strsql & " or ( BH1_1.ID_ITEM=141  )"
        Strsql = Strsql & " or ( BH1_1.ID_ITEM=182 )"
        Strsql = Strsql & ")"

        ' Each of BH1_2 to BH1_5 is always pinned to its attribute code, which limits the row
        ' multiplication from the joins. The value is compared, through a parameter, only when the
        ' selection differs from the sentinel string.
        If TipoSel <> "EasySizer" Then
            Strsql = Strsql & " AND BH1_2.ID_ITEM=" & DaiIndiceParametro("Tipo") & " AND BH1_2.VALORE = ? "
            ValoriFiltro.Add(If(TipoSel, ""))
        Else
            Strsql = Strsql & " AND BH1_2.ID_ITEM=" & DaiIndiceParametro("Tipo")
        End If

        If SchemaVieSel <> "EasySizer" Then
            Strsql = Strsql & " AND BH1_3.ID_ITEM=" & DaiIndiceParametro("Schema vie") & " AND BH1_3.VALORE = ? "
            ValoriFiltro.Add(If(SchemaVieSel, ""))
        Else
            Strsql = Strsql & " AND BH1_3.ID_ITEM=" & DaiIndiceParametro("Schema vie")
        End If

        If SerieDiProdottoSel <> "EasySizer" Then
            Strsql = Strsql & " AND BH1_4.ID_ITEM=" & DaiIndiceParametro("Serie di prodotto") & " AND BH1_4.VALORE = ? "
            ValoriFiltro.Add(If(SerieDiProdottoSel, ""))
        Else
            Strsql = Strsql & " AND BH1_4.ID_ITEM=" & DaiIndiceParametro("Serie di prodotto")
        End If

        If DenominazioneFunzionaleSel <> "EasySizer" Then
            ' This fragment has no leading space, so the SQL relies on the preceding clause ending
            ' in a space or a digit next to "AND".
            Strsql = Strsql & "AND BH1_5.ID_ITEM=" & DaiIndiceParametro("Denominazione funzionale") & " AND BH1_5.VALORE = ? "
            ValoriFiltro.Add(If(DenominazioneFunzionaleSel, ""))
        Else
            Strsql = Strsql & "AND BH1_5.ID_ITEM=" & DaiIndiceParametro("Denominazione funzionale")
        End If

        Strsql = Strsql & " order by bd1.id_art"

        Cmd1 = New OleDb.OleDbCommand(Strsql, DbcCalreVan)
        For Each ValoreFiltro As String In ValoriFiltro
            Cmd1.Parameters.AddWithValue("?", ValoreFiltro)
        Next
        Rs1 = Cmd1.ExecuteReader
        ' The per-row logic matches EstraiValvoleDaRadiceFamiglia1: duplicate id_art rows are
        ' skipped, the upper bound of a "÷" range is checked, and one slot is added per B00 row.
        While Rs1.Read
            StringaAppoggio1 = ""
            PressioneSup = 0
            Trovato = False

            'Se è già presente Id_art in lista
            For i = 1 To NumeroValvole
                If IdValvolev(i) = Rs1.Item("id_art") Then
                    Trovato = True
                    Exit For
                End If
            Next

            If Not Trovato Then ' Id_art diverso da precedente
                PressioneSup = 9999999
                If Rs1.Item("BH1_1.ID_ITEM") = 141 Or Rs1.Item("BH1_1.ID_ITEM") = 182 Then 'Pressione
                    StringaAppoggio1 = Rs1.Item("BH1_1.valore")
                    Ind = InStr(StringaAppoggio1, "÷")
                    If Ind <> 0 Then PressioneSup = Mid(StringaAppoggio1, Ind + 1)
                End If
                If PressioneSup >= PressioneSel Then
                    'Leggo Codice
                    IndFam = Rs1.Item("id_art")
                    StringaAppoggio2 = ""
                    StringaAppoggio2 = StringaAppoggio2 + " SELECT * "
                    StringaAppoggio2 = StringaAppoggio2 + " from  " & NomeFileB00 & " where id_art=" & IndFam
                    Cmd2 = New OleDb.OleDbCommand(StringaAppoggio2, DbcCalreVan)
                    Rs2 = Cmd2.ExecuteReader
                    While Rs2.Read
                        codart = Rs2.Item("cod_art")
                        descrci = ""
                        If Not IsDBNull(Rs2.Item("descri_lunga")) Then
                            descrci = Rs2.Item("descri_lunga")
                        End If
                        NumeroValvole = NumeroValvole + 1
                        ReDim Preserve IdValvolev(NumeroValvole)
                        ReDim Preserve CodiciValvole(NumeroValvole)
                        ReDim Preserve DescrizioneValvolav(NumeroValvole)
                        ReDim Preserve PortataNominalev(NumeroValvole)
                        ReDim Preserve Pressionev(NumeroValvole)
                        ReDim Preserve PressioneVS(NumeroValvole)
                        ReDim Preserve Id_serieValvole(NumeroValvole)

                        CodiciValvole(NumeroValvole) = codart
                        DescrizioneValvolav(NumeroValvole) = descrci
                        IdValvolev(NumeroValvole) = Rs2.Item("id_art")
                        Id_serieValvole(NumeroValvole) = 0
                    End While
                    Rs2.Close()

                    StringaAppoggio2 = ""
                    StringaAppoggio2 = StringaAppoggio2 + " SELECT * "
                    StringaAppoggio2 = StringaAppoggio2 + " from  " & NomeFileBH1 & " where id_art=" & IndFam
                    Cmd2 = New OleDb.OleDbCommand(StringaAppoggio2, DbcCalreVan)
                    Rs2 = Cmd2.ExecuteReader

                    While Rs2.Read
                        For NumInt = 0 To IndParametriPerValvole.GetUpperBound(0)
                            If VerificaIndiceParametro("Portata", NumInt) = IndParametriPerValvole(NumInt) Then
                                If Rs2.Item("id_item") = IndParametriPerValvole(NumInt) Then
                                    PortataNominalev(NumeroValvole) = Rs2.Item("valore")
                                    Exit For
                                End If
                            End If
                        Next NumInt

                        If Rs2.Item("id_item") = DaiIndiceParametro("Pressione") Then
                            Pressionev(NumeroValvole) = Rs2.Item("valore")
                        End If
                        If Pressionev(NumeroValvole) = 0 And PressioneSup <> 0 Then
                            PressioneVS(NumeroValvole) = StringaAppoggio1
                        End If
                    End While
                    Rs2.Close()

                    NomeFileD1 = "D1" & Mid(Traduci.LinguaInUso, 1, 1)
                    StringaAppoggio2 = ""
                    StringaAppoggio2 = "SELECT BD1.ID_ART, " & NomeFileD1 & ".TIPOFAM, " & NomeFileD1 & ".ID_FAM FROM BD1 INNER JOIN " & NomeFileD1 & " ON BD1.ID_FAM = " & NomeFileD1 & ".ID_FAM "
                    StringaAppoggio2 = StringaAppoggio2 + " WHERE id_art=" & IndFam & " and " & NomeFileD1 & ".TIPOFAM='CV'"
                    Cmd2 = New OleDb.OleDbCommand(StringaAppoggio2, DbcCalreVan)
                    Rs2 = Cmd2.ExecuteReader
                    Dim Padres As Long
                    Padres = 0
                    ' Only the last "CV" family returned is kept, and Kbd is queried for it only
                    ' when one was found.
                    While Rs2.Read()
                        Padres = Rs2.Item("id_fam")
                    End While
                    Rs2.Close()

                    If Padres <> 0 Then
                        NomeFileBd1 = "Kbd"
                        StringaAppoggio2 = "Select * from " & NomeFileBd1 & " where id_item=" & Padres & " and id_file='D01'"
                        Cmd2 = New OleDb.OleDbCommand(StringaAppoggio2, DbcCalreVan)
                        Rs2 = Cmd2.ExecuteReader
                        ' Id_serieValvole ends up holding the last id_serie read, and
                        ' Id_serieValvoles is not filled by this routine.
                        While Rs2.Read
                            Id_serieValvole(NumeroValvole) = Rs2.Item("id_serie")

                        End While
                        Rs2.Close()
                    End If
                End If
            End If

        End While
        Rs1.Close()

        DbcCalreVan.Close()
    End Sub

    '*************************************************
    Public Shared Sub EstraiPerSelezione(ByRef Denominazione() As String, ByRef NumeroDenominazione As Long, ByRef TipoRicerca As Integer)
        Dim Rs1 As OleDb.OleDbDataReader
        Dim Cmd1 As OleDb.OleDbCommand
        Dim Strsql As String
        Dim Stringa As String
        Dim pressionevs As String

        ' Returns in Denominazione(1..NumeroDenominazione) the distinct values of one attribute
        ' among valves matching the other criteria. TipoRicerca chooses the attribute: 1 Tipo, 2
        ' Schema vie, 3 Serie di prodotto, 4 Denominazione funzionale.
        DaiIndFamiglieValvole()
        NumeroDenominazione = 0
        ReDim Denominazione(NumeroDenominazione)
        Dim I2 As Integer
        Dim INT1 As Integer


        Dim Ind As Integer
        Dim found As Boolean
        Dim Dbc As OleDb.OleDbConnection
        Dim STRCon As String
        Dim NomeFileB00 As String
        Dim NomeFileBH1 As String
        Dim IndFam As Integer
        Dim ValoriFiltro As New List(Of String)

        STRCon = Connessioni.DaiConnessioneCalreVan()

        Dbc = New OleDb.OleDbConnection(STRCon)

        Dbc.Open()

        ' The family filter needs DaiIndFamiglieValvole, called above, to have found at least one
        ' family.
        IndFam = IndFamiglieValvole(1)
        NomeFileB00 = "B00" & Mid(Traduci.LinguaInUso, 1, 1)
        NomeFileBH1 = "BH1" & Mid(Traduci.LinguaInUso, 1, 1)

        Strsql = "SELECT BD1.ID_FAM, BD1.ID_ART," & NomeFileBH1 & ".ID_ITEM," & NomeFileBH1 & ".VALORE, BH1_1.ID_ITEM, BH1_1.VALORE, BH1_2.ID_ITEM, BH1_2.VALORE, BH1_3.ID_ITEM, BH1_3.VALORE, BH1_4.ID_ITEM, BH1_4.VALORE, BH1_5.ID_ITEM, BH1_5.VALORE "
        Strsql = Strsql & " FROM (((((BD1 INNER JOIN " & NomeFileBH1 & " ON BD1.ID_ART = " & NomeFileBH1 & ".ID_ART) INNER JOIN " & NomeFileBH1 & " AS BH1_1 ON BD1.ID_ART = BH1_1.ID_ART) INNER JOIN " & NomeFileBH1 & " AS BH1_2 ON BD1.ID_ART = BH1_2.ID_ART) INNER JOIN " & NomeFileBH1 & " AS BH1_3 ON BD1.ID_ART = BH1_3.ID_ART) INNER JOIN " & NomeFileBH1 & " AS BH1_4 ON BD1.ID_ART = BH1_4.ID_ART) INNER JOIN " & NomeFileBH1 & " AS BH1_5 ON BD1.ID_ART = BH1_5.ID_ART "
        Strsql = Strsql & " WHERE ( BD1.id_fam =" & IndFam
        For INT1 = 2 To IndFamiglieValvole.GetUpperBound(0)
            IndFam = IndFamiglieValvole(INT1)
            Strsql = Strsql & " or  bd1.id_fam= " & IndFam
        Next
        '*****************************************************************************************
        DaiIndiciParametri("Portata")

        'TUTTA LA PORTATA, SUPERIORE A QUELLA IMPOSTATA
        Strsql = Strsql & ") and ((" & NomeFileBH1 & ".ID_ITEM=" & IndiciParametri(1) & " AND csng(" & NomeFileBH1 & ".VALORE) >=" & Replace(PortataSel, ",", ".") & ")"
        For INT1 = 2 To NumeroIndiciParametri
            Strsql = Strsql & " or (" & NomeFileBH1 & ".ID_ITEM=" & IndiciParametri(INT1) & " AND csng(" & NomeFileBH1 & ".VALORE) >=" & Replace(PortataSel, ",", ".") & ")"
        Next
        Strsql = Strsql & ")"
        '*********************************************************************************************

        DaiIndiciParametri("Pressione")
        'PRESSIONE
        pressionevs = ""
        ' The pressure clause is built in its own string and then appended. The closing
        ' parenthesis added next ends the outer group opened by "AND ((".
        pressionevs = " AND ((BH1_1.ID_ITEM=" & IndiciParametri(1) & " AND csng(BH1_1.VALORE) >=" & Replace(PressioneSel, ",", ".") & ")"
        For INT1 = 2 To NumeroIndiciParametri
            pressionevs = pressionevs + " or ( BH1_1.ID_ITEM=" & IndiciParametri(INT1) & " AND csng(BH1_1.VALORE) >=" & Replace(PressioneSel, ",", ".") & ")"
        Next
        pressionevs = pressionevs + " or ( BH1_1.ID_ITEM=141 )"
        pressionevs = pressionevs + " or ( BH1_1.ID_ITEM=182 )"
        Strsql = Strsql + pressionevs
        '******************************
        Strsql = Strsql + ")"

        ' The attribute being listed never receives a value filter, so every value it takes among
        ' otherwise matching valves is returned. For example, with TipoRicerca = 2, every "Schema
        ' vie" allowed by the other three selections comes back.
        If TipoSel <> "EasySizer" And TipoRicerca <> 1 Then
            Strsql = Strsql & " AND BH1_2.ID_ITEM=" & DaiIndiceParametro("Tipo") & " AND BH1_2.VALORE = ? "
            ValoriFiltro.Add(If(TipoSel, ""))
        Else
            Strsql = Strsql & " AND BH1_2.ID_ITEM=" & DaiIndiceParametro("Tipo")
        End If

        If SchemaVieSel <> "EasySizer" And TipoRicerca <> 2 Then
            Strsql = Strsql & " AND BH1_3.ID_ITEM=" & DaiIndiceParametro("Schema vie") & " AND BH1_3.VALORE = ? "
            ValoriFiltro.Add(If(SchemaVieSel, ""))
        Else
            Strsql = Strsql & " AND BH1_3.ID_ITEM=" & DaiIndiceParametro("Schema vie")
        End If

        If SerieDiProdottoSel <> "EasySizer" And TipoRicerca <> 3 Then
            Strsql = Strsql & " AND BH1_4.ID_ITEM=" & DaiIndiceParametro("Serie di prodotto") & " AND BH1_4.VALORE = ? "
            ValoriFiltro.Add(If(SerieDiProdottoSel, ""))
        Else
            Strsql = Strsql & " AND BH1_4.ID_ITEM=" & DaiIndiceParametro("Serie di prodotto")
        End If

        If DenominazioneFunzionaleSel <> "EasySizer" And TipoRicerca <> 4 Then
            Strsql = Strsql & "AND BH1_5.ID_ITEM=" & DaiIndiceParametro("Denominazione funzionale") & " AND BH1_5.VALORE = ? "
            ValoriFiltro.Add(If(DenominazioneFunzionaleSel, ""))
        Else
            Strsql = Strsql & "AND BH1_5.ID_ITEM=" & DaiIndiceParametro("Denominazione funzionale")
        End If

        ' The rows are ordered by the listed attribute, so the distinct list is built in that
        ' order. Any TipoRicerca outside 1 to 4 adds no ORDER BY clause.
        Select Case TipoRicerca
            Case 1
                Strsql = Strsql & " order by bh1_2.valore"
            Case 2
                Strsql = Strsql & " order by bh1_3.valore"
            Case 3
                Strsql = Strsql & " order by bh1_4.valore"
            Case 4
                Strsql = Strsql & " order by bh1_5.valore"

        End Select

        Cmd1 = New OleDb.OleDbCommand(Strsql, Dbc)
        For Each ValoreFiltro As String In ValoriFiltro
            Cmd1.Parameters.AddWithValue("?", ValoreFiltro)
        Next
        Rs1 = Cmd1.ExecuteReader
        Dim pressiones1 As Single
        While Rs1.Read
            ' Uses the same upper-bound test as the extraction routines. The sentinel lets rows
            ' pass whenever BH1_1 is not item 141 or 182 or has no "÷".
            pressiones1 = 9999999
            If Rs1.Item("BH1_1.ID_ITEM") = 141 Or Rs1.Item("BH1_1.ID_ITEM") = 182 Then 'Pressione
                Stringa = Rs1.Item("BH1_1.valore")
                Ind = InStr(Stringa, "÷")
                If Ind <> 0 Then pressiones1 = Mid(Stringa, Ind + 1)
            End If
            If pressiones1 >= PressioneSel Then
                Stringa = ""
                ' When TipoRicerca is outside 1 to 4, Stringa stays empty, so the list receives a
                ' single "" entry if any row passes.
                Select Case TipoRicerca
                    Case 1
                        Stringa = Rs1.Item("bh1_2.valore")
                    Case 2
                        Stringa = Rs1.Item("bh1_3.valore")
                    Case 3
                        Stringa = Rs1.Item("bh1_4.valore")
                    Case 4
                        Stringa = Rs1.Item("bh1_5.valore")
                End Select

                found = False
                Dim PressioneV As Boolean
                PressioneV = False
                ' Linear duplicate scan over the values collected so far. It continues after a
                ' match, so found only records whether at least one match exists.
                For I2 = 1 To NumeroDenominazione
                    If Denominazione(I2) = Stringa Then
                        found = True
                    End If
                Next

                If found = False Then
                    NumeroDenominazione = NumeroDenominazione + 1
                    ReDim Preserve Denominazione(NumeroDenominazione)
                    Denominazione(NumeroDenominazione) = Stringa
                End If

            End If

        End While

        ' The output array is 1-based and slot 0 stays empty. With no matching rows,
        ' NumeroDenominazione is 0.
        Rs1.Close()

        Dbc.Close()
    End Sub

End Class
