''' <summary>
''' Looks up, in OleDb databases reached through Connessioni, which component families and articles
''' can fill one component slot of a product group and size, and builds URL-style fragments for
''' configurable groups. DaiIndFamiglieCompConfigurabili and DaiIndFamiglieComp read a famiglie row
''' for the group and size, turn its index text into cod_ind prefixes, and store the matching id_fam
''' values from d1i in the shared IndFamiglieComp. EstraiFamiglieConfigurabili and
''' EstraiComponentiDaRadiceFamiglia call one of them first and then read IndFamiglieComp to fill
''' the 1-based parallel lists CodiciComp, DescrizioneCompc and IdCompv. EstraiAttacco and
''' EstraiGruppoFamiglia filter articles by the text of their long description. All results live in
''' Shared fields, so each call replaces what an earlier call left there.
''' </summary>
Public Class GruppiClasse2

    Public Shared GruppoScelto, FamigliaScelta As String
    Public Shared TuboScelto As Long
    Public Shared Comp1Scelto, Comp2Scelto, Comp3Scelto, Comp4Scelto, Comp5Scelto, Comp6Scelto, Comp7Scelto, Comp8Scelto, Comp9Scelto, Comp10Scelto As String
    Public Shared DescComp1Scelto, DescComp2Scelto, DescComp3Scelto, DescComp4Scelto, DescComp5Scelto, DescComp6Scelto, DescComp7Scelto, DescComp8Scelto, DescComp9Scelto, DescComp10Scelto As String
    ''' <summary>
    ''' Codes of the components found, 1-based (element 0 unused); kept parallel with
    ''' DescrizioneCompc and IdCompv, with NumeroComp as the count.
    ''' </summary>
    Public Shared CodiciComp() As String
    Public Shared NumeroIdComp, NumeroComp As Long
    Public Shared IdCompv() As Long
    ''' <summary>
    ''' id_fam values found by DaiIndFamiglieCompConfigurabili or DaiIndFamiglieComp, 1-based with
    ''' element 0 unused; an upper bound of 0 means no family was found.
    ''' </summary>
    Public Shared IndFamiglieComp() As Long
    Public Shared DescrizioneCompc() As String
    ''' <summary>
    ''' Filled by EstraiFamiglieConfigurabili in step with its CodiciGruppi list: the id_serie read
    ''' from Kbd for each family, while IdParamFamiglieConfigurabili is set only to 0 there.
    ''' </summary>
    Public Shared IdSerieFamiglieConfigurabili() As Long
    Public Shared IdParamFamiglieConfigurabili() As Long

    ''' <summary>
    ''' Parallel to IndParametriPerGruppiConfigurabili: the name at position i maps to the number at
    ''' the same position, so both arrays must keep the same length and order.
    ''' </summary>
    Public Shared ParametriPerGruppiConfigurabili() As String = {"Taglia", "Filetto in ingresso", "Filetto in uscita", "Elemento", "Filetto ingresso one", "Filetto uscita one", "Regolazione pressione", "Valvola", "Pressostato"}
    Public Shared IndParametriPerGruppiConfigurabili() As Integer = {118, 119, 122, 120, 70, 77, 74, 75, 76}

    ''' <summary>
    ''' Linear search of the parameter names with an exact, case-sensitive match; returns the paired
    ''' number for the first match and 0 when the name is absent, e.g. "Elemento" sits at position 3
    ''' and gives 120.
    ''' </summary>
    Public Shared Function DaiIndiceParametroConfigurabile(ByVal Parametro As String) As Integer
        Dim Ind As Integer
        ' PARAMETRI PER GRUPPI CONFIGURABILI: 
        Ind = 0
        Dim i As Integer
        For i = 0 To ParametriPerGruppiConfigurabili.GetUpperBound(0)
            If ParametriPerGruppiConfigurabili(i) = Parametro Then
                Ind = IndParametriPerGruppiConfigurabili(i)
                Exit For
            End If
        Next i
        DaiIndiceParametroConfigurabile = Ind
    End Function

    ''' <summary>
    ''' Fills the shared IndFamiglieComp with families of type 'CC' whose tipo_comp is empty or "g";
    ''' the NumeroIdComp declared here is local, so the shared field of that name is not changed.
    ''' </summary>
    Public Shared Sub DaiIndFamiglieCompConfigurabili(ByVal Comp As String, ByVal Gruppo As String, ByVal Famiglia As String)
        Dim IndFamiglie(0) As String, Carattere1 As String
        Dim i, k As Integer
        Dim Presente As Boolean
        Dim NumeroFiglie As Integer = 0
        Dim NumeroIdComp As Long
        Dim StringaCollegamento As String
        Dim ConnessioneF As String
        Dim Connessione2 As OleDb.OleDbConnection
        Dim Comando2 As OleDb.OleDbCommand
        Dim Reader As OleDb.OleDbDataReader

        NumeroIdComp = 0
        ReDim IndFamiglie(NumeroIdComp)
        Carattere1 = ""
        ConnessioneF = Connessioni.DaiConnessioneEasySizer
        Connessione2 = New OleDb.OleDbConnection(ConnessioneF)
        Connessione2.Open()
        StringaCollegamento = ""
        ' OleDb binds "?" placeholders by position, not by name, so the first added value goes to
        ' famiglia (the group) and the second to taglia (the size); the order of the AddWithValue
        ' calls must match the query.
        StringaCollegamento = StringaCollegamento & " SELECT * from famiglie where famiglia=? and taglia=?"
        Comando2 = New OleDb.OleDbCommand(StringaCollegamento, Connessione2)
        Comando2.Parameters.AddWithValue("@famiglia", If(Gruppo, ""))
        Comando2.Parameters.AddWithValue("@taglia", If(Famiglia, ""))
        Reader = Comando2.ExecuteReader()
        ' If several rows match, only the last row's value is kept; the column read is "IND_"
        ' followed by the component code, so Comp must name an existing column.
        Do While Reader.Read
            Carattere1 = Reader("IND_" + Comp)
        Loop
        Reader.Close()
        Connessione2.Close()
        ' "00" marks a slot with no family. Any other value is one prefix or a dash-separated
        ' list, e.g. "12-34-5" gives IndFamiglie(1)="12", (2)="34", (3)="5".
        If Carattere1 <> "00" Then
            If InStr(Carattere1, "-") = 0 Then
                NumeroFiglie = 1
                ReDim Preserve IndFamiglie(NumeroFiglie)
                IndFamiglie(NumeroFiglie) = Carattere1
            Else
                ' Each pass cuts the text before the first dash and keeps the rest; the final
                ' piece has no dash and ends the loop by emptying Carattere1.
                Do While Carattere1 <> ""
                    k = InStr(Carattere1, "-")
                    If k <> 0 Then
                        NumeroFiglie = NumeroFiglie + 1
                        ReDim Preserve IndFamiglie(NumeroFiglie)
                        IndFamiglie(NumeroFiglie) = Mid(Carattere1, 1, k - 1)
                        Carattere1 = Mid(Carattere1, k + 1)
                    Else
                        NumeroFiglie = NumeroFiglie + 1
                        ReDim Preserve IndFamiglie(NumeroFiglie)
                        IndFamiglie(NumeroFiglie) = Carattere1
                        Carattere1 = ""
                    End If
                Loop
            End If
        End If
        Carattere1 = ""
        NumeroIdComp = 0
        ' Resets the shared result before the search, so a call with no prefixes leaves
        ' IndFamiglieComp with upper bound 0.
        ReDim IndFamiglieComp(NumeroIdComp)
        For i = 1 To NumeroFiglie
            Carattere1 = IndFamiglie(i)
            ConnessioneF = Connessioni.DaiConnessioneCalreVan
            Connessione2 = New OleDb.OleDbConnection(ConnessioneF)
            Connessione2.Open()
            StringaCollegamento = ""
            ' Each prefix becomes a LIKE pattern ending in "%", so "12" matches every cod_ind that
            ' starts with "12"; a new connection is opened and closed for each prefix.
            StringaCollegamento = StringaCollegamento & " SELECT * from d1i  where cod_ind like ? and tipofam='CC' "
            Comando2 = New OleDb.OleDbCommand(StringaCollegamento, Connessione2)
            Comando2.Parameters.AddWithValue("@cod_ind", Carattere1 & "%")
            Reader = Comando2.ExecuteReader()
            Do While Reader.Read
                Presente = True
                ' A row counts when tipo_comp is null or exactly "g"; any other value excludes it,
                ' and each kept row appends its id_fam.
                If Not IsDBNull(Reader("tipo_comp")) Then
                    If Reader("tipo_comp") <> "g" Then Presente = False
                End If
                If Presente Then
                    NumeroIdComp = NumeroIdComp + 1
                    ReDim Preserve IndFamiglieComp(NumeroIdComp)
                    IndFamiglieComp(NumeroIdComp) = Reader("id_fam")
                End If
            Loop
            Reader.Close()
            Connessione2.Close()
        Next i

    End Sub
    ''' <summary>
    ''' Returns in Valore the coupling size that follows the word "Attacco" (Italian) or "Coupling"
    ''' (English) in a description; any other Lingua keeps "Attacco". Valore is "" when the word is
    ''' absent.
    ''' </summary>
    Public Shared Sub EstraiAttacco(ByVal Desc As String, ByVal Lingua As String, ByRef Valore As String)
        Dim StringaDescr As String = Desc
        Dim Attacco As String = "Attacco"
        Dim k As Integer
        Select Case Lingua
            Case "It"
                Attacco = "Attacco"
            Case "En"
                Attacco = "Coupling"
        End Select

        ' ESTRAGGO IL VALORE DELL'ATTACO
        Valore = ""
        ' The search ignores case, so "ATTACCO", "attacco" and "Attacco" all match; only the first
        ' occurrence is used.
        k = InStr(1, UCase(StringaDescr), UCase(Attacco))
        If k <> 0 Then
            ' Skips past the keyword, e.g. in "Valvola attacco 1/2\" filtro" the rest becomes "
            ' 1/2\" filtro".
            StringaDescr = Mid(StringaDescr, k + Len(Attacco))
            Dim kk As Integer
            For kk = 1 To Len(StringaDescr)
                ' Collects digits, "/", double quotes and spaces up to the first other character;
                ' in the example above it stops at "f" with " 1/2\" ".
                If (Mid(StringaDescr, kk, 1) >= "0" And Mid(StringaDescr, kk, 1) <= "9") Or Mid(StringaDescr, kk, 1) = "/" Or Mid(StringaDescr, kk, 1) = Chr(34) Or Mid(StringaDescr, kk, 1) = " " Then
                    Valore = Valore & Mid(StringaDescr, kk, 1)
                Else
                    Exit For
                End If
            Next kk
        End If
        ' CANCELLO LE VIRGOLETTE DA VALORE, SE SONO PRESENTI
        If Valore <> "" Then
            ' Quotes become spaces and Trim removes the edges, so " 1/2\" " ends as "1/2", which
            ' EstraiComponentiDaRadiceFamiglia compares with the group's attacco.
            For kk = 1 To Len(Valore)
                If Mid(Valore, kk, 1) = Chr(34) Then Mid(Valore, kk, 1) = " "
            Next kk
            Valore = Trim(Valore)
        End If
    End Sub
    ''' <summary>
    ''' Returns 1 when the family text, minus its trailing coupling, appears in Desc (case ignored),
    ''' else 0. The cut drops Len(Attacco)+1 characters, e.g. Famiglia "R 1/2" with Attacco "1/2"
    ''' keeps "R"; Famiglia must be at least that long, as Mid rejects a negative length.
    ''' </summary>
    Public Shared Function EstraiGruppoFamiglia(ByVal Desc As String, ByVal Gruppo As String, ByVal Famiglia As String, ByVal Attacco As String) As Integer
        Dim StringaDescr As String = Desc
        Dim k, ok As Integer
        Dim Valore As String

        ' ESTRAGGO IL VALORE DEL GRUPPO E DELLA FAMIGLIA
        Valore = Trim(Famiglia)

        ' elimino l'attacco dalla famiglia
        Valore = Mid(Valore, 1, Len(Valore) - (Len(Attacco) + 1))
        ' restituisco la posizione della famiglia nella stringa, se trovata, 
        ' 0 se non trovata

        ok = 0
        k = InStr(1, UCase(StringaDescr), UCase(Valore))
        If k <> 0 Then
            ok = 1
        End If
        EstraiGruppoFamiglia = ok

    End Function
    ''' <summary>
    ''' Like DaiIndFamiglieCompConfigurabili, but also adds the families linked to the parameter
    ''' combinations of the group, and keeps only d1i rows whose tipofam is not 'CC'.
    ''' </summary>
    Public Shared Sub DaiIndFamiglieComp(ByVal Comp As String, ByVal Gruppo As String, ByVal Famiglia As String)
        Dim IndParam(10) As String, Carattere1, Param(10) As String
        Dim IndFamiglie(0) As String
        Dim i, k As Integer
        Dim Presente As Boolean
        Dim NumeroFiglie As Integer = 0
        Dim NumeroIdComp As Long
        Dim StringaCollegamento, Collegamento As String
        Dim ind As Integer
        Dim i1 As Integer
        Dim ConnessioneF As String
        Dim Connessione2 As OleDb.OleDbConnection
        Dim Comando2 As OleDb.OleDbCommand
        Dim Reader As OleDb.OleDbDataReader

        ' Param and IndParam are used from 1 to 10; element 0 is left unset and never read.
        For i = 1 To 10
            IndParam(i) = ""
            Param(i) = ""
        Next i

        NumeroIdComp = 0
        ReDim IndFamiglie(NumeroIdComp)
        Carattere1 = ""
        ConnessioneF = Connessioni.DaiConnessioneEasySizer
        Connessione2 = New OleDb.OleDbConnection(ConnessioneF)
        Connessione2.Open()
        StringaCollegamento = ""
        StringaCollegamento = StringaCollegamento & " SELECT * from famiglie where famiglia=? and taglia=?"
        Comando2 = New OleDb.OleDbCommand(StringaCollegamento, Connessione2)
        Comando2.Parameters.AddWithValue("@famiglia", If(Gruppo, ""))
        Comando2.Parameters.AddWithValue("@taglia", If(Famiglia, ""))
        Reader = Comando2.ExecuteReader()
        Do While Reader.Read
            Carattere1 = Reader("IND_" + Comp)
        Loop
        Reader.Close()
        Connessione2.Close()
        If Carattere1 <> "00" Then
            If InStr(Carattere1, "-") = 0 Then
                NumeroFiglie = 1
                ReDim Preserve IndFamiglie(NumeroFiglie)
                IndFamiglie(NumeroFiglie) = Carattere1
            Else
                Do While Carattere1 <> ""
                    k = InStr(Carattere1, "-")
                    If k <> 0 Then
                        NumeroFiglie = NumeroFiglie + 1
                        ReDim Preserve IndFamiglie(NumeroFiglie)
                        IndFamiglie(NumeroFiglie) = Mid(Carattere1, 1, k - 1)
                        Carattere1 = Mid(Carattere1, k + 1)
                    Else
                        NumeroFiglie = NumeroFiglie + 1
                        ReDim Preserve IndFamiglie(NumeroFiglie)
                        IndFamiglie(NumeroFiglie) = Carattere1
                        Carattere1 = ""
                    End If
                Loop
            End If
        End If

        ConnessioneF = Connessioni.DaiConnessioneEasySizer
        Connessione2 = New OleDb.OleDbConnection(ConnessioneF)
        Connessione2.Open()
        StringaCollegamento = ""
        StringaCollegamento = StringaCollegamento & " SELECT * from famiglie where famiglia=? and taglia=?"
        Comando2 = New OleDb.OleDbCommand(StringaCollegamento, Connessione2)
        Comando2.Parameters.AddWithValue("@famiglia", If(Gruppo, ""))
        Comando2.Parameters.AddWithValue("@taglia", If(Famiglia, ""))
        Reader = Comando2.ExecuteReader()
        ' Reads up to ten pairs of a combination text (tipoN_vario) and its family prefix
        ' (Ind_tipoN_vario); a null combination leaves that pair empty, and the last matching row
        ' wins.
        Do While Reader.Read
            If Not IsDBNull(Reader("tipo1_vario")) Then
                Param(1) = Reader("tipo1_vario")

                IndParam(1) = Reader("Ind_tipo1_vario")
            End If
            If Not IsDBNull(Reader("tipo2_vario")) Then
                Param(2) = Reader("tipo2_vario")

                IndParam(2) = Reader("Ind_tipo2_vario")
            End If
            If Not IsDBNull(Reader("tipo3_vario")) Then
                Param(3) = Reader("tipo3_vario")

                IndParam(3) = Reader("Ind_tipo3_vario")
            End If
            If Not IsDBNull(Reader("tipo4_vario")) Then
                Param(4) = Reader("tipo4_vario")

                IndParam(4) = Reader("Ind_tipo4_vario")
            End If
            If Not IsDBNull(Reader("tipo5_vario")) Then
                Param(5) = Reader("tipo5_vario")

                IndParam(5) = Reader("Ind_tipo5_vario")
            End If
            If Not IsDBNull(Reader("tipo6_vario")) Then
                Param(6) = Reader("tipo6_vario")

                IndParam(6) = Reader("Ind_tipo6_vario")
            End If
            If Not IsDBNull(Reader("tipo7_vario")) Then
                Param(7) = Reader("tipo7_vario")

                IndParam(7) = Reader("Ind_tipo7_vario")
            End If
            If Not IsDBNull(Reader("tipo8_vario")) Then
                Param(8) = Reader("tipo8_vario")

                IndParam(8) = Reader("Ind_tipo8_vario")
            End If
            If Not IsDBNull(Reader("tipo9_vario")) Then
                Param(9) = Reader("tipo9_vario")

                IndParam(9) = Reader("Ind_tipo9_vario")
            End If
            If Not IsDBNull(Reader("tipo10_vario")) Then
                Param(10) = Reader("tipo10_vario")

                IndParam(10) = Reader("Ind_tipo10_vario")
            End If
        Loop
        Reader.Close()
        Connessione2.Close()
        ' controllo se il comp che sto cercando fa parte delle famglie configurabili

        ind = 0
        ' Finds the first slot of gruppiClasse1.ComposizioneGruppo that holds Comp; ind stays 0
        ' when Comp is not in slots 1 to 10.
        For i1 = 1 To 10
            If gruppiClasse1.ComposizioneGruppo(i1) = Comp Then
                ind = i1
                Exit For
            End If
        Next i1

        ' The loop runs once, for slot ind, and builds combinations that start at Comp and grow by
        ' each later non-empty slot in order.
        For i = ind To ind
            If gruppiClasse1.ComposizioneGruppo(i) <> "" Then
                Collegamento = ""
                Collegamento = gruppiClasse1.ComposizioneGruppo(i)
                ' Example: slots "F", "R", "L" with Comp "F" give "FR" and then "FRL"; each
                ' growing string is compared with all ten Param values.
                For iii = i + 1 To 10
                    If gruppiClasse1.ComposizioneGruppo(iii) <> "" Then
                        Collegamento = Collegamento & gruppiClasse1.ComposizioneGruppo(iii)
                        For jjj = 1 To 10
                            ' Each match appends its IndParam prefix after any prefixes already
                            ' taken from the IND_ column, so NumeroFiglie counts both sources.
                            If Collegamento <> "" And Collegamento = Param(jjj) Then
                                NumeroFiglie = NumeroFiglie + 1
                                ReDim Preserve IndFamiglie(NumeroFiglie)

                                IndFamiglie(NumeroFiglie) = IndParam(jjj)
                            End If
                        Next jjj
                    End If
                Next iii
            End If
        Next i
        NumeroIdComp = 0
        ReDim IndFamiglieComp(0)
        For i = 1 To NumeroFiglie
            Carattere1 = IndFamiglie(i)
            ConnessioneF = Connessioni.DaiConnessioneCalreVan
            Connessione2 = New OleDb.OleDbConnection(ConnessioneF)
            Connessione2.Open()
            StringaCollegamento = ""
            ' No tipofam filter in SQL here: the check below keeps rows whose tipofam is null or
            ' anything other than "CC", the opposite set to DaiIndFamiglieCompConfigurabili.
            StringaCollegamento = StringaCollegamento & " SELECT * from d1i  where cod_ind like ?"
            Comando2 = New OleDb.OleDbCommand(StringaCollegamento, Connessione2)
            Comando2.Parameters.AddWithValue("@cod_ind", Carattere1 & "%")
            Reader = Comando2.ExecuteReader()
            Do While Reader.Read
                Presente = True
                If Not IsDBNull(Reader("tipofam")) Then
                    If Reader("tipofam") = "CC" Then Presente = False
                End If
                If Presente Then
                    NumeroIdComp = NumeroIdComp + 1
                    ReDim Preserve IndFamiglieComp(NumeroIdComp)
                    IndFamiglieComp(NumeroIdComp) = Reader("id_fam")
                End If
            Loop
            Reader.Close()
            Connessione2.Close()
        Next i
    End Sub

    Public Shared CodiceSelezionato As String
    Public Shared CodiceCompSelezionato1, DescrizioneCompSelezionato1, CodiceCompSelezionato2, DescrizioneCompSelezionato2, CodiceCompSelezionato3, DescrizioneCompSelezionato3, CodiceCompSelezionato4 As String
    Public Shared DescrizioneCompSelezionato4, CodiceCompSelezionato5, DescrizioneCompSelezionato5, CodiceCompSelezionato6, DescrizioneCompSelezionato6 As String
    Public Shared CodiceCompSelezionato7, DescrizioneCompSelezionato7, CodiceCompSelezionato8, DescrizioneCompSelezionato8, CodiceCompSelezionato9, DescrizioneCompSelezionato9 As String
    Public Shared CodiceCompSelezionato10, DescrizioneCompSelezionato10 As String

    ''' <summary>
    ''' Builds two fragments from the family's series: StringaCollegamento with the series id and
    ''' one ";" per attribute, and StringaDIritorno from the shared GruppoScelto, FamigliaScelta and
    ''' TuboScelto plus funzione. Both ByRef strings are cleared first.
    ''' </summary>
    Public Shared Sub PreparaStringaPerGruppoConfigurabileComplessa(ByRef CodiceFamiglia As Long, ByRef StringaCollegamento As String, ByRef StringaDIritorno As String, ByVal funzione As String)
        Dim Id_Attr(10) As Long
        Dim IdSerie As Long
        Dim ConnessioneF As String
        Dim Connessione2 As OleDb.OleDbConnection
        Dim Comando2 As OleDb.OleDbCommand
        Dim Reader As OleDb.OleDbDataReader
        Dim serie As String
        Dim StringaDiAppoggio As String
        Dim ParametroStringa(10) As Long
        Dim i As Integer
        Dim Conta As Integer
        Dim ordine(10) As String

        StringaCollegamento = ""
        StringaDIritorno = ""

        ConnessioneF = Connessioni.DaiConnessioneCalreVan
        Connessione2 = New OleDb.OleDbConnection(ConnessioneF)
        Connessione2.Open()
        For i = 1 To 10
            Id_Attr(i) = 0
            ParametroStringa(i) = 0
            ordine(i) = 0
        Next i

        serie = "Kbd"
        ' Kbd maps the family id_item to its series for file 'D01'; with several rows the last one
        ' wins, and with none IdSerie stays 0.
        StringaDiAppoggio = "Select * from " & serie & " where id_item=" & CodiceFamiglia & " and id_file='D01'"
        Comando2 = New OleDb.OleDbCommand(StringaDiAppoggio, Connessione2)
        Reader = Comando2.ExecuteReader
        Do While Reader.Read
            IdSerie = Reader("id_serie")
        Loop
        Reader.Close()
        Conta = 0
        serie = "Kl1"
        ' Attributes are read in their ordine column order into Id_Attr(1..), which has room for
        ' ten; more rows would exceed the array.
        StringaDiAppoggio = "Select * from " & serie & " where id_serie=" & IdSerie & " order by ordine"
        Comando2 = New OleDb.OleDbCommand(StringaDiAppoggio, Connessione2)
        Reader = Comando2.ExecuteReader
        Do While Reader.Read
            Conta = Conta + 1
            Id_Attr(Conta) = Reader("id_attr")
        Loop
        Reader.Close()
        Connessione2.Close()

        StringaCollegamento = "&idSerie=" & IdSerie
        ' Trim turns " &valExt= " into "&valExt=", so e.g. series 42 with three attributes gives
        ' "&idSerie=42&valExt=;;;".
        StringaCollegamento = StringaCollegamento & Trim(" &valExt= ")

        For i = 1 To 10
            If Id_Attr(i) <> 0 Then StringaCollegamento = StringaCollegamento & ";"
        Next i
        ' Spaces become "§" and the tube value is formatted with no decimals, a leading zero, no
        ' parentheses and digit grouping, so its separator follows the current culture (1234 can
        ' become "1,234" or "1.234").
        StringaDIritorno = "&stringadiritorno=" & Replace(GruppoScelto, " ", "§") & ";" & Replace(FamigliaScelta, " ", "§") & ";" & FormatNumber(TuboScelto, 0, TriState.True, TriState.False, TriState.True) & ";" & funzione
        ' Applies to the whole fragment: e.g. GruppoScelto "FR 1/2", FamigliaScelta "A",
        ' TuboScelto 12, funzione "x" give "&stringadiritorno=FR§1(2;A;12;x".
        StringaDIritorno = Replace(StringaDIritorno, "/", "(")

    End Sub
    ''' <summary>
    ''' Lists the configurable ('CC', tipo_comp "g") families available for Comp in the given group
    ''' and size, returning their cod_ind in CodiciGruppi (1-based) and appending code, description
    ''' and id_fam to the shared component lists.
    ''' </summary>
    Public Shared Sub EstraiFamiglieConfigurabili(ByRef CodiciGruppi As String(), ByRef NumeroGruppi As Long, ByVal Comp As String, ByVal Gruppo As String, ByVal Famiglia As String)
        Dim vett(0) As Long
        Dim i As Integer
        Dim ConnessioneF As String
        Dim Connessione2 As OleDb.OleDbConnection
        Dim Comando2 As OleDb.OleDbCommand
        Dim Reader As OleDb.OleDbDataReader
        Dim i1 As Integer
        Dim ser As String
        Dim StringaCollegamento As String
        Dim StringaDiAppoggio As String
        Dim conta0, conta As Integer
        Dim DescrizioneTipo() As String
        Dim conta1 As Integer
        Dim percorso As String
        Dim OrdineAttr(10) As Long
        Dim NumeroFiglie As Integer = 0


        ' Clears the shared lists before DaiIndFamiglieCompConfigurabili fills IndFamiglieComp,
        ' which the filter below depends on.
        NumeroGruppi = 0
        NumeroIdComp = 0
        ReDim CodiciComp(0)
        ReDim IdCompv(0)
        ReDim DescrizioneCompc(0)

        ReDim IdParamFamiglieConfigurabili(0)


        ' ricavo gli indici delle famiglie da cui posso ricavare i componenti
        DaiIndFamiglieCompConfigurabili(Comp, Gruppo, Famiglia)

        ConnessioneF = Connessioni.DaiConnessioneCalreVan
        Connessione2 = New OleDb.OleDbConnection(ConnessioneF)
        Connessione2.Open()

        NumeroFiglie = 0
        ReDim vett(NumeroFiglie)
        ReDim CodiciGruppi(NumeroFiglie)
        ReDim DescrizioneTipo(NumeroFiglie)

        ReDim IdSerieFamiglieConfigurabili(NumeroFiglie)
        ReDim IdParamFamiglieConfigurabili(NumeroFiglie)


        ' The table name is "D1" plus the first letter of Traduci.LinguaInUso, so descriptions
        ' come in the language in use; rows are read in cod_ind order.
        percorso = "D1" & Mid(Traduci.LinguaInUso, 1, 1)
        StringaCollegamento = "Select * from " & percorso & " where tipofam='CC' order by cod_ind"

        Comando2 = New OleDb.OleDbCommand(StringaCollegamento, Connessione2)
        Reader = Comando2.ExecuteReader
        Do While Reader.Read

            conta0 = 0
            ' A row is kept only when tipo_comp is "g" and its Id_fam is one of the
            ' IndFamiglieComp entries (the scan starts at 1, skipping the unused element 0).
            If Not IsDBNull(Reader("tipo_comp")) Then
                If Reader("tipo_comp") = "g" Then conta0 = 1
            End If

            conta1 = 0
            For i = 1 To IndFamiglieComp.GetUpperBound(0)
                If Reader("Id_fam") = IndFamiglieComp(i) Then conta1 = 1
            Next i

            ' The five local and shared arrays grow together so that position NumeroFiglie refers
            ' to one family in all of them.
            If conta0 = 1 And conta1 = 1 Then

                NumeroFiglie = NumeroFiglie + 1
                ReDim Preserve vett(NumeroFiglie)
                ReDim Preserve DescrizioneTipo(NumeroFiglie)
                ReDim Preserve IdSerieFamiglieConfigurabili(NumeroFiglie)
                ReDim Preserve CodiciGruppi(NumeroFiglie)
                ReDim Preserve IdParamFamiglieConfigurabili(NumeroFiglie)

                vett(NumeroFiglie) = Reader("id_fam")
                DescrizioneTipo(NumeroFiglie) = Reader("descri")
                IdSerieFamiglieConfigurabili(NumeroFiglie) = 0
                CodiciGruppi(NumeroFiglie) = Reader("cod_ind")
                IdParamFamiglieConfigurabili(NumeroFiglie) = 0
            End If
        Loop
        Reader.Close()

        ' Looks up each kept family's series in Kbd; a family without a Kbd row keeps the 0 set
        ' above.
        For i = 1 To NumeroFiglie
            ser = "Kbd"
            StringaDiAppoggio = "Select * from " & ser & " where id_item=" & vett(i) & " and id_file='D01'"

            Comando2 = New OleDb.OleDbCommand(StringaDiAppoggio, Connessione2)
            Reader = Comando2.ExecuteReader
            Do While Reader.Read
                IdSerieFamiglieConfigurabili(i) = Reader("id_serie")
            Loop
            Reader.Close()
        Next i

        For i = 1 To NumeroFiglie
            For i1 = 1 To 10
                OrdineAttr(i1) = 0
            Next i1


            conta = 0
            ser = "Kl1"
            ' Reads the series attributes in id_attr order into OrdineAttr, which holds ten; the
            ' values are not used further in this method.
            StringaDiAppoggio = "Select * from " & ser & " where id_serie=" & IdSerieFamiglieConfigurabili(i) & " order by id_attr"
            Comando2 = New OleDb.OleDbCommand(StringaDiAppoggio, Connessione2)
            Reader = Comando2.ExecuteReader
            Do While Reader.Read
                conta = conta + 1
                OrdineAttr(conta) = Reader("id_attr")
            Loop
            Reader.Close()
            conta0 = 0


            ' Appends at NumeroComp + 1, continuing from the field's current count, which this
            ' method does not reset.
            NumeroComp = NumeroComp + 1
            ReDim Preserve CodiciComp(NumeroComp)
            ReDim Preserve DescrizioneCompc(NumeroComp)
            ReDim Preserve IdCompv(NumeroComp)

            CodiciComp(NumeroComp) = CodiciGruppi(i)
            DescrizioneCompc(NumeroComp) = DescrizioneTipo(i)
            IdCompv(NumeroComp) = vett(i)

        Next i
        Connessione2.Close()

    End Sub

    ''' <summary>
    ''' Fills CodiciComp and NumeroComp (the ByRef arguments, which hide the shared fields of the
    ''' same names) and the shared DescrizioneCompc and IdCompv with articles of the families from
    ''' DaiIndFamiglieComp whose description fits the group's family and coupling.
    ''' </summary>
    Public Shared Sub EstraiComponentiDaRadiceFamiglia(ByRef CodiciComp() As String, ByRef NumeroComp As Long, ByVal Comp As String, ByVal Gruppo As String, ByVal Famiglia As String)
        Dim vett() As Long
        Dim ConnessioneF, Attacco As String
        Dim Connessione2 As OleDb.OleDbConnection
        Dim Comando2, Comando3 As OleDb.OleDbCommand
        Dim Reader, Reader2 As OleDb.OleDbDataReader
        Dim i1 As Integer
        Dim id_fam, Idart As Long
        Dim SingoloDato As String
        Dim TipoRic As Integer
        Dim descr1 As String
        Dim StringaCollegamento As String
        Dim tabella, tabella1 As String
        Dim StringaEstratta As String = ""

        ReDim vett((0))
        NumeroComp = 0
        NumeroIdComp = 0
        ReDim CodiciComp((NumeroComp))
        ReDim IdCompv(NumeroComp)

        ' Ricavo l'attacco richiesto
        Attacco = ""

        ConnessioneF = Connessioni.DaiConnessioneEasySizer
        Connessione2 = New OleDb.OleDbConnection(ConnessioneF)
        Connessione2.Open()
        StringaCollegamento = ""
        ' The group's coupling comes from the attacco column of its famiglie row, bound by
        ' position as group then size; it stays "" when no row matches.
        StringaCollegamento = StringaCollegamento & " SELECT attacco from famiglie where famiglia=? and taglia=?"
        Comando3 = New OleDb.OleDbCommand(StringaCollegamento, Connessione2)
        Comando3.Parameters.AddWithValue("@famiglia", If(Gruppo, ""))
        Comando3.Parameters.AddWithValue("@taglia", If(Famiglia, ""))
        Reader2 = Comando3.ExecuteReader()
        Do While Reader2.Read
            Attacco = Reader2("attacco")
        Loop
        Reader2.Close()
        Connessione2.Close()


        ' ricavo gli indici delle famiglie da cui posso ricavare i componenti
        DaiIndFamiglieComp(Comp, Gruppo, Famiglia)

        ' Se ho indFamiglie Comp con almeno un indice di famiglia allora carico la lista delle descrizioni dei componenti 
        If IndFamiglieComp.GetUpperBound(0) >= 1 Then

            ' Runs only when DaiIndFamiglieComp found at least one family; otherwise the lists
            ' stay at their empty size.
            ConnessioneF = Connessioni.DaiConnessioneCalreVan
            Connessione2 = New OleDb.OleDbConnection(ConnessioneF)
            Connessione2.Open()

            id_fam = IndFamiglieComp(1)

            ' Table names end with the first letter of Traduci.LinguaInUso, so article data and
            ' descriptions are read in the language in use.
            tabella = "B00" & Mid(Traduci.LinguaInUso, 1, 1)
            tabella1 = "BH1" & Mid(Traduci.LinguaInUso, 1, 1)

            ' The inner join keeps only BD1 articles that also have a row in the language's BH1
            ' table.
            StringaCollegamento = "SELECT BD1.ID_FAM, BD1.ID_ART"
            StringaCollegamento = StringaCollegamento & " FROM BD1 INNER JOIN " & tabella1 & " ON BD1.ID_ART = " & tabella1 & ".ID_ART  "
            StringaCollegamento = StringaCollegamento & " WHERE ( BD1.id_fam =" & id_fam
            ' One OR term per family, e.g. families 7 and 9 give "( BD1.id_fam =7 or  bd1.id_fam=
            ' 9)".
            For i1 = 2 To IndFamiglieComp.GetUpperBound(0)
                id_fam = IndFamiglieComp(i1)
                StringaCollegamento = StringaCollegamento & " or  bd1.id_fam= " & id_fam
            Next i1
            StringaCollegamento = StringaCollegamento & ")"
            ' Grouping by family and article yields each pair once, ordered by article id.
            StringaCollegamento = StringaCollegamento & " group by bd1.id_fam,bd1.id_art order by bd1.id_art"
            Comando2 = New OleDb.OleDbCommand(StringaCollegamento, Connessione2)
            Reader = Comando2.ExecuteReader()
            ' For each article, a second reader on the same connection reads its code and long
            ' description; a null description is treated as "".
            Do While Reader.Read
                Idart = Reader("id_art")

                StringaCollegamento = ""
                StringaCollegamento = StringaCollegamento & " SELECT * "
                StringaCollegamento = StringaCollegamento & " from  " & tabella & " where id_art=" & Idart

                Comando3 = New OleDb.OleDbCommand(StringaCollegamento, Connessione2)
                Reader2 = Comando3.ExecuteReader()
                Do While Reader2.Read
                    SingoloDato = Reader2("cod_art")
                    descr1 = ""
                    If Not IsDBNull(Reader2("descri_lunga")) Then descr1 = Reader2("descri_lunga")

                    StringaEstratta = ""
                    ' EstraiAttacco receives the full LinguaInUso value and matches only "It" or
                    ' "En" exactly; for other values it looks for "Attacco".
                    EstraiAttacco(descr1, Traduci.LinguaInUso, StringaEstratta)

                    TipoRic = EstraiGruppoFamiglia(descr1, Gruppo, Famiglia, Attacco)

                    ' An article is kept when its coupling equals the group's attacco or none is
                    ' written in the text, and the family text is found. Example: attacco "1/2",
                    ' Famiglia "R 1/2", description "Riduttore R attacco 1/2\"" gives "1/2" and a
                    ' match on "R", so it is added.
                    If (Attacco = StringaEstratta Or StringaEstratta = "") And TipoRic <> 0 Then


                        NumeroComp = NumeroComp + 1
                        ReDim Preserve CodiciComp(NumeroComp)
                        ReDim Preserve DescrizioneCompc(NumeroComp)
                        ReDim Preserve IdCompv(NumeroComp)
                        CodiciComp(NumeroComp) = SingoloDato
                        DescrizioneCompc(NumeroComp) = descr1
                        IdCompv(NumeroComp) = Idart
                    End If

                Loop
                Reader2.Close()
            Loop
            Reader.Close()
            Connessione2.Close()
        End If
    End Sub

End Class
