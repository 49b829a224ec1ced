' Sizes a group of line components and its connecting pipe against a required downstream pressure,
' using the inputs held in the shared fields and coefficient tables read through OleDb. The three
' CalcolaRisultati routines are the entry points. Each walks groups, families and pipe diameters
' from the database and keeps the first combination that meets the pressure budget. Without a
' regulator, pressure is carried forward: line pressure plus 1, minus each component's loss, minus
' the pipe loss. With a regulator, pressure is also worked backward from the downstream target to
' the regulator outlet, and the regulator is then checked against flow tables.
' CercaIndiceRegolatore must refresh the shared IndiceRegolatore before the ante- and
' post-regulator routines run, and each routine that reads the database opens and closes its own
' connection.
Imports System.Data.OleDb

Public Class gruppiClasse1
    ''' <summary>
    ''' Inputs shared by all the Calcola routines, set by callers before asking for results.
    ''' PressioneDiLinea and PressioneAValle are compared as given, while the loss formulas receive
    ''' them with 1 added.
    ''' </summary>
    Public Shared PressioneDiLinea As Single
    Public Shared PressioneAValle As Single
    Public Shared LunghezzaTubiGruppi As Single
    ''' <summary>
    ''' Each fitting adds 200 to the pipe length in the loss formulas, so this count directly
    ''' lengthens the virtual pipe.
    ''' </summary>
    Public Shared NumeroRaccordiGruppi As Long
    Public Shared PortataErogataGruppi As Single

    ''' <summary>
    ''' Ordered component codes of the group being sized. Only indices 1 to 10 are read or written,
    ''' and slot 0 is never used. Unset slots hold Nothing, which VB string comparison treats as
    ''' equal to "", so every loop sees them as empty. Slot order is flow order: the forward
    ''' routines walk upward and the post-regulator routine walks downward.
    ''' </summary>
    Public Shared ComposizioneGruppo(10) As String
    ''' <summary>
    ''' Codes that CercaIndiceRegolatore treats as a regulator, matched by exact string comparison
    ''' against the entries of ComposizioneGruppo.
    ''' </summary>
    Public Shared ComponentiRegolatori() As String = {"FR", "REG"}
    ''' <summary>
    ''' Pairs of description and code: column 0 is the description that CercaSiglaComponente
    ''' searches, and column 1 is the code it returns.
    ''' </summary>
    Public Shared SiglaComponenti(,) As String = {{"Filtro", "FIL"}, {"Filtro regolatore", "FR"}, {"Regolatore", "REG"}, _
                                                  {"Lubrificatore", "LUB"}, {"Depuratore", "DEP"}, {"Valvola sezionatrice", "V3V"}, _
                                                  {"Avviamento progressivo", "APR"}, {"Presa d'aria", "PA"}, {"Filtro carboni attivi", "AC"}, _
                                                  {"Pressostato", "PS"}}
    ''' <summary>
    ''' Slot of the regulator in ComposizioneGruppo, or 0 when there is none.
    ''' CalcolaRisultatiConRegolatore refreshes it, and CalcolaPressioneAnteRegolatore and
    ''' CalcolaPressionePostRegolatore read it to split the group into the part before and after the
    ''' regulator. If the composition changes without a refresh, they split at the old slot.
    ''' </summary>
    Public Shared IndiceRegolatore As Integer

    Public Shared NumeroRisultati As Integer
    Public Shared GruppiRisultanti() As String
    Public Shared FamiglieRisultanti() As String
    Public Shared TubiRisultanti() As Single

    ''' <summary>
    ''' Returns the first slot, scanning 1 to 10, whose code appears in ComponentiRegolatori. For
    ''' example, with FIL in slot 1, FR in slot 2 and REG in slot 4 it returns 2. The local variable
    ''' shadows the shared field of the same name, so this function never updates the field itself;
    ''' the caller assigns the result.
    ''' </summary>
    Public Shared Function CercaIndiceRegolatore() As Integer
        Dim IndiceRegolatore As Integer = 0

        For i As Integer = 1 To 10
            If Not ComposizioneGruppo(i) = "" Then
                For j As Integer = 0 To ComponentiRegolatori.GetUpperBound(0)
                    If ComposizioneGruppo(i) = ComponentiRegolatori(j) Then IndiceRegolatore = i : Return IndiceRegolatore
                Next
            End If
        Next
        ' Reached only when no slot matches. A result of 0 makes the ante-regulator loop empty and
        ' lets the post-regulator loop cover all ten slots.
        IndiceRegolatore = 0
        Return IndiceRegolatore


    End Function


    ''' <summary>
    ''' Puts the code into the first empty slot from 1 upward, keeping occupied slots packed at the
    ''' front. When all ten slots are full the code is dropped without any signal.
    ''' </summary>
    Public Shared Sub AggiungiComponente(ByVal Gruppo As String)
        For i As Integer = 1 To 10
            If ComposizioneGruppo(i) = "" Then
                ComposizioneGruppo(i) = Gruppo
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Linear lookup of a description in column 0 of SiglaComponenti. For example, Filtro gives
    ''' FIL. An absent description returns an empty string.
    ''' </summary>
    Public Shared Function CercaSiglaComponente(ByVal ElementoInRicerca As String) As String
        For i As Integer = 0 To SiglaComponenti.GetUpperBound(0)
            If ElementoInRicerca = SiglaComponenti(i, 0) Then Return SiglaComponenti(i, 1)
        Next
        Return ""
    End Function

    ''' <summary>
    ''' True when the regulator outlet exceeds the final pressure by at most 1; a difference of
    ''' exactly 1 still passes because the test is strictly greater. Example: 6.8 against 5.5
    ''' differs by 1.3 and returns False, while 6.3 against 5.5 returns True.
    ''' </summary>
    Public Shared Function VerificaPerditaDopoRegolatore(ByVal PressioneInUscitaRegolatore As Single, ByVal PressioneFinale As Single) As Boolean
        Dim VerificaRegolatorioOR As Boolean = True

        If PressioneInUscitaRegolatore - PressioneFinale > 1 Then VerificaRegolatorioOR = False

        Return VerificaRegolatorioOR
    End Function

    ''' <summary>
    ''' Checks whether the regulator can deliver at least PortataPerConfronto according to the
    ''' portatadeltap05bar table. The upstream pressure picks two P-columns, and the set pressure
    ''' rounded to nearest picks the row. The two column values are averaged, and the result is True
    ''' only when that average is not below the required flow.
    ''' </summary>
    Public Shared Function VerificaRegolatore05Bar(ByVal Gruppo As String, ByVal Famiglia As String, ByVal PressioneMonte As Single, ByVal PressioneUtile As Single, _
                                                   ByVal PortataPerConfronto As Single, ByVal Componente As String) As Boolean
        Dim VerificaRegolatorioOR As Boolean = True
        Dim PressioneManometricaMonte, PressioneManometricaMonteAlta As Single
        Dim StringaPressioneMonte, StringaPressioneMonteAlta As String
        Dim PressioneUtile05, PressioneUtile05alta As Single
        Dim PressioneutileBassa, PressioneutileAlta As Single


        ' PressioneMonte arrives as the absolute regulator inlet, and subtracting 1 gives the
        ' whole value used to name a column. Int floors it for the lower column; adding 0.5 before
        ' Int rounds to nearest for the upper one. Example: 7.3 gives 6 and 6 (both P6), while 7.6
        ' gives 6 and 7 (P6 and P7).
        PressioneManometricaMonte = Int(PressioneMonte - 1)
        PressioneManometricaMonteAlta = Int(PressioneMonte - 1 + 0.5)
        PressioneUtile05 = Int(PressioneUtile)
        ' The set pressure rounded to nearest selects the row: 5.6 becomes 6 and 5.4 becomes 5.
        PressioneUtile05alta = Int(PressioneUtile + 0.5)

        ' Both flows start at 0. If no row or column matches, the average stays 0 and the check
        ' fails for any positive required flow.
        PressioneutileBassa = 0
        PressioneutileAlta = 0

        ' This opens a separate connection from the one CalcolaRisultatiConRegolatore keeps open
        ' with its readers, so the lookup runs alongside them.
        Dim ConnAccess As String = Connessioni.DaiConnessioneEasySizer
        Dim cnAccess As OleDbConnection = New OleDbConnection(ConnAccess)
        cnAccess.Open()
        Try

            ' "99" marks a pressure outside the 2 to 20 range covered by the P2 to P20 columns.
            ' The reader loop refuses to read a column while either marker remains.
            StringaPressioneMonte = "99"
            StringaPressioneMonteAlta = "99"

            ' Maps the floored value to its column name P2 to P20; any other value leaves the "99"
            ' marker.
            Select Case PressioneManometricaMonte
                Case 2
                    StringaPressioneMonte = "P2"
                Case 3
                    StringaPressioneMonte = "P3"
                Case 4
                    StringaPressioneMonte = "P4"
                Case 5
                    StringaPressioneMonte = "P5"
                Case 6
                    StringaPressioneMonte = "P6"
                Case 7
                    StringaPressioneMonte = "P7"
                Case 8
                    StringaPressioneMonte = "P8"
                Case 9
                    StringaPressioneMonte = "P9"
                Case 10
                    StringaPressioneMonte = "P10"
                Case 11
                    StringaPressioneMonte = "P11"
                Case 12
                    StringaPressioneMonte = "P12"
                Case 13
                    StringaPressioneMonte = "P13"
                Case 14
                    StringaPressioneMonte = "P14"
                Case 15
                    StringaPressioneMonte = "P15"
                Case 16
                    StringaPressioneMonte = "P16"
                Case 17
                    StringaPressioneMonte = "P17"
                Case 18
                    StringaPressioneMonte = "P18"
                Case 19
                    StringaPressioneMonte = "P19"
                Case 20
                    StringaPressioneMonte = "P20"
            End Select

            ' Same mapping for the rounded value. When rounding crosses 20, for example 20.6
            ' giving 21, the upper column stays "99" and the lookup is skipped even though the
            ' lower column is valid.
            Select Case PressioneManometricaMonteAlta
                Case 2
                    StringaPressioneMonteAlta = "P2"
                Case 3
                    StringaPressioneMonteAlta = "P3"
                Case 4
                    StringaPressioneMonteAlta = "P4"
                Case 5
                    StringaPressioneMonteAlta = "P5"
                Case 6
                    StringaPressioneMonteAlta = "P6"
                Case 7
                    StringaPressioneMonteAlta = "P7"
                Case 8
                    StringaPressioneMonteAlta = "P8"
                Case 9
                    StringaPressioneMonteAlta = "P9"
                Case 10
                    StringaPressioneMonteAlta = "P10"
                Case 11
                    StringaPressioneMonteAlta = "P11"
                Case 12
                    StringaPressioneMonteAlta = "P12"
                Case 13
                    StringaPressioneMonteAlta = "P13"
                Case 14
                    StringaPressioneMonteAlta = "P14"
                Case 15
                    StringaPressioneMonteAlta = "P15"
                Case 16
                    StringaPressioneMonteAlta = "P16"
                Case 17
                    StringaPressioneMonteAlta = "P17"
                Case 18
                    StringaPressioneMonteAlta = "P18"
                Case 19
                    StringaPressioneMonteAlta = "P19"
                Case 20
                    StringaPressioneMonteAlta = "P20"
            End Select

            ' Rows are filtered by group, family and regulator code and ordered by pregolata.
            ' OleDb binds the ? placeholders by position, so the AddWithValue calls must keep this
            ' order, and If(x, "") binds Nothing as an empty string.
            Dim Selezione As String = "SELECT * from portatadeltap05bar where gruppo=? and famiglia=? and componente=? order by pregolata"
            Dim cmd As New OleDbCommand(Selezione, cnAccess)
            cmd.Parameters.AddWithValue("@gruppo", If(Gruppo, ""))
            cmd.Parameters.AddWithValue("@famiglia", If(Famiglia, ""))
            cmd.Parameters.AddWithValue("@componente", If(Componente, ""))
            Dim rdr As OleDbDataReader = cmd.ExecuteReader()

            'Tento il primo tentativo lavorando con gli interi
            While rdr.Read()

                ' A row matches when its pregolata equals the rounded set pressure and both
                ' columns are valid. The loop does not stop at a match, so if several rows share
                ' that pregolata the last one read wins.
                If rdr("pregolata") = PressioneUtile05alta AndAlso StringaPressioneMonte <> "99" AndAlso StringaPressioneMonteAlta <> "99" Then
                    PressioneutileBassa = rdr(StringaPressioneMonte)
                    PressioneutileAlta = rdr(StringaPressioneMonteAlta)
                End If
            End While

            'Interpolo
            PressioneutileBassa = PressioneutileBassa + (PressioneutileAlta - PressioneutileBassa) / 2
            rdr.Close()

        Finally
            ' The connection is closed in Finally, so a failing query or an unknown column name
            ' still releases it.
            cnAccess.Close()
        End Try
        ' The value compared is the midpoint of the two column flows. With P6 = 800 and P7 = 1000
        ' it is 900, so a required 950 fails and 850 passes. When both columns are the same, the
        ' midpoint is just that column's flow.
        If PressioneutileBassa < PortataPerConfronto Then VerificaRegolatorioOR = False

        Return VerificaRegolatorioOR

    End Function

    ''' <summary>
    ''' Same check as VerificaRegolatore05Bar but against the portatadeltap1bar table.
    ''' CalcolaRisultatiConRegolatore calls it only after the 0.5 table check has refused, so a
    ''' regulator passes if either table allows the flow.
    ''' </summary>
    Public Shared Function VerificaRegolatore1Bar(ByVal Gruppo As String, ByVal Famiglia As String, ByVal PressioneMonte As Single, ByVal PressioneUtile As Single, _
                                                  ByVal PortataPerConfronto As Single, ByVal Componente As String) As Boolean
        Dim VerificaRegolatorioOR As Boolean = True
        Dim PressioneManometricaMonte, PressioneManometricaMonteAlta As Single
        Dim StringaPressioneMonte, StringaPressioneMonteAlta As String
        Dim PressioneUtile1, PressioneUtile1alta As Single
        Dim PressioneutileBassa, PressioneutileAlta As Single


        ' Same floor and round-to-nearest split as the 0.5 table check. For example, absolute 9.5
        ' gives 8.5, which selects columns P8 and P9.
        PressioneManometricaMonte = Int(PressioneMonte - 1)
        PressioneManometricaMonteAlta = Int(PressioneMonte - 1 + 0.5)
        PressioneUtile1 = Int(PressioneUtile)
        ' The rounded set pressure chooses the row; 4.5 rounds to 5 because Int(5.0) is 5.
        PressioneUtile1alta = Int(PressioneUtile + 0.5)

        PressioneutileBassa = 0
        PressioneutileAlta = 0

        Dim ConnAccess As String = Connessioni.DaiConnessioneEasySizer
        Dim cnAccess As OleDbConnection = New OleDbConnection(ConnAccess)
        cnAccess.Open()
        Try

            ' Same out-of-range marker as in the 0.5 table check.
            StringaPressioneMonte = "99"
            StringaPressioneMonteAlta = "99"

            Select Case PressioneManometricaMonte
                Case 2
                    StringaPressioneMonte = "P2"
                Case 3
                    StringaPressioneMonte = "P3"
                Case 4
                    StringaPressioneMonte = "P4"
                Case 5
                    StringaPressioneMonte = "P5"
                Case 6
                    StringaPressioneMonte = "P6"
                Case 7
                    StringaPressioneMonte = "P7"
                Case 8
                    StringaPressioneMonte = "P8"
                Case 9
                    StringaPressioneMonte = "P9"
                Case 10
                    StringaPressioneMonte = "P10"
                Case 11
                    StringaPressioneMonte = "P11"
                Case 12
                    StringaPressioneMonte = "P12"
                Case 13
                    StringaPressioneMonte = "P13"
                Case 14
                    StringaPressioneMonte = "P14"
                Case 15
                    StringaPressioneMonte = "P15"
                Case 16
                    StringaPressioneMonte = "P16"
                Case 17
                    StringaPressioneMonte = "P17"
                Case 18
                    StringaPressioneMonte = "P18"
                Case 19
                    StringaPressioneMonte = "P19"
                Case 20
                    StringaPressioneMonte = "P20"
            End Select

            Select Case PressioneManometricaMonteAlta
                Case 2
                    StringaPressioneMonteAlta = "P2"
                Case 3
                    StringaPressioneMonteAlta = "P3"
                Case 4
                    StringaPressioneMonteAlta = "P4"
                Case 5
                    StringaPressioneMonteAlta = "P5"
                Case 6
                    StringaPressioneMonteAlta = "P6"
                Case 7
                    StringaPressioneMonteAlta = "P7"
                Case 8
                    StringaPressioneMonteAlta = "P8"
                Case 9
                    StringaPressioneMonteAlta = "P9"
                Case 10
                    StringaPressioneMonteAlta = "P10"
                Case 11
                    StringaPressioneMonteAlta = "P11"
                Case 12
                    StringaPressioneMonteAlta = "P12"
                Case 13
                    StringaPressioneMonteAlta = "P13"
                Case 14
                    StringaPressioneMonteAlta = "P14"
                Case 15
                    StringaPressioneMonteAlta = "P15"
                Case 16
                    StringaPressioneMonteAlta = "P16"
                Case 17
                    StringaPressioneMonteAlta = "P17"
                Case 18
                    StringaPressioneMonteAlta = "P18"
                Case 19
                    StringaPressioneMonteAlta = "P19"
                Case 20
                    StringaPressioneMonteAlta = "P20"
            End Select

            ' Same positional parameter order as the 0.5 table query; only the table differs.
            Dim Selezione As String = "SELECT * from portatadeltap1bar where gruppo=? and famiglia=? and componente=? order by pregolata"
            Dim cmd As New OleDbCommand(Selezione, cnAccess)
            cmd.Parameters.AddWithValue("@gruppo", If(Gruppo, ""))
            cmd.Parameters.AddWithValue("@famiglia", If(Famiglia, ""))
            cmd.Parameters.AddWithValue("@componente", If(Componente, ""))
            Dim rdr As OleDbDataReader = cmd.ExecuteReader()

            'Tento il primo tentativo lavorando con gli interi
            While rdr.Read()
                ' The last matching row wins here too. If nothing matches, both flows stay 0, and
                ' their midpoint fails any positive requirement.
                If rdr("pregolata") = PressioneUtile1alta AndAlso StringaPressioneMonte <> "99" AndAlso StringaPressioneMonteAlta <> "99" Then
                    PressioneutileBassa = rdr(StringaPressioneMonte)
                    PressioneutileAlta = rdr(StringaPressioneMonteAlta)
                End If
            End While


            'Interpolo
            PressioneutileBassa = PressioneutileBassa + (PressioneutileAlta - PressioneutileBassa) / 2
            rdr.Close()
        Finally
            cnAccess.Close()
        End Try
        ' Midpoint rule as in the 0.5 table: the regulator passes when (lower column + upper
        ' column) / 2 is at least the required flow.
        If PressioneutileBassa < PortataPerConfronto Then VerificaRegolatorioOR = False

        Return VerificaRegolatorioOR
    End Function

    ''' <summary>
    ''' Sizes only a pipe, with no components. It scans the conduttanza table by ascending inner
    ''' diameter and records the first diameter whose loss keeps the line pressure at or above
    ''' PressioneAValle. At most one result is produced, stored at index 1 of TubiRisultati, and the
    ''' group and family arrays get no value for it. Nrisultati stays 0 when no diameter fits.
    ''' </summary>
    Public Shared Sub CalcolaRisultatiSoloTubo(ByRef Nrisultati As Long, ByRef GruppiRisultati() As String, ByRef FamiglieRisultati() As String, ByRef TubiRisultati() As Single)
        Dim DiametroInterno, PressioneIngressoTubo As Single
        Dim ErroredelCalcolo As Boolean

        Nrisultati = 0

        Dim Flag2 As Boolean = False


        ' The arrays are reset to a single unused element at index 0. Results therefore start at
        ' index 1, and Nrisultati equals the last valid index.
        ReDim GruppiRisultati(Nrisultati)
        ReDim FamiglieRisultati(Nrisultati)
        ReDim TubiRisultati(Nrisultati)

        'Apertura connessione con Easy
        Dim ConnessioneEasy As String = Connessioni.DaiConnessioneEasySizer
        Dim cnnEasy As OleDbConnection = New OleDbConnection(ConnessioneEasy)
        cnnEasy.Open()
        Try


            Flag2 = False
            'Riempe set di dati con sceta di tubo partendo dal piu piccolo
            Dim sqlRisultati As String = "SELECT * from conduttanza order by dinterno"
            Dim cmdRisultati As New OleDbCommand(sqlRisultati, cnnEasy)
            Dim rdrRisultati As OleDbDataReader = cmdRisultati.ExecuteReader()

            ' Flag2 becomes True on the first fitting diameter and ends the scan. Smaller
            ' diameters are read first because of the order by dinterno, so they take precedence.
            While rdrRisultati.Read() And Flag2 = False


                DiametroInterno = rdrRisultati("dinterno")

                'Calcolo la pressione ingresso tubi
                CalcolaPerditaPressioneTubi((PressioneDiLinea + 1), LunghezzaTubiGruppi, NumeroRaccordiGruppi, PortataErogataGruppi, DiametroInterno, PressioneIngressoTubo, ErroredelCalcolo)

                If ErroredelCalcolo = False Then
                    If PressioneDiLinea - PressioneIngressoTubo >= PressioneAValle Then
                        Flag2 = True
                        Nrisultati += 1

                        ReDim Preserve GruppiRisultati(Nrisultati)
                        ReDim Preserve FamiglieRisultati(Nrisultati)
                        ReDim Preserve TubiRisultati(Nrisultati)

                        TubiRisultati(Nrisultati) = DiametroInterno

                    End If
                End If


            End While

            rdrRisultati.Close()
        Finally
            cnnEasy.Close()
        End Try


    End Sub

    ''' <summary>
    ''' Sizes groups without a regulator check. For every distinct group it verifies that each
    ''' requested component exists with nonzero coefficients. It then tries the group's families
    ''' and, inside each family, its pipes from the smallest, keeping the first combination whose
    ''' outlet pressure reaches PressioneAValle. Each group contributes at most one result, appended
    ''' at the next index.
    ''' </summary>
    Public Shared Sub CalcolaRisultatiSenzaRegolatore(ByRef Nrisultati As Long, ByRef GruppiRisultati() As String, ByRef FamiglieRisultati() As String, ByRef TubiRisultati() As Single)
        Dim Flag As Boolean = False
        Dim Flag2 As Boolean = False
        Dim ErrorediCalcolo As Boolean
        Dim PLinea, PTubo As Single
        Dim Gruppo, Famiglia, StringaCercaFamiglie, StringaruppoTubo, SelectUnicoGruppo As String
        Dim Diametrointerno As Single

        Nrisultati = 0

        ReDim GruppiRisultati(Nrisultati)
        ReDim FamiglieRisultati(Nrisultati)
        ReDim TubiRisultati(Nrisultati)

        'Apertura connessione con Easy
        Dim ConnessioneEasy As String = Connessioni.DaiConnessioneEasySizer
        Dim cnnEasy As OleDbConnection = New OleDbConnection(ConnessioneEasy)
        cnnEasy.Open()
        Try

            'Estraggo dei gruppi con un unico risultato
            SelectUnicoGruppo = "select gruppo from gruppi group by gruppo order by gruppo"
            Dim cmdUnicoGruppo As New OleDbCommand(SelectUnicoGruppo, cnnEasy)
            Dim rdrUnicoGruppo As OleDbDataReader = cmdUnicoGruppo.ExecuteReader()

            While rdrUnicoGruppo.Read()
                Gruppo = rdrUnicoGruppo("gruppo")
                ' Flag2 is reset per group, so a result for one group does not stop the search for
                ' the next.
                Flag2 = False
                Dim Condizione As Boolean = True
                ' A group qualifies only if every non-empty slot has a gruppi row for that
                ' component with nonzero valoreb and valorec. This check is per group, not per
                ' family. A family lacking a component still reaches CalcolaPressioneAnteTubo,
                ' which then reports an error, and that family is skipped.
                For i As Integer = 1 To 10
                    If Not ComposizioneGruppo(i) = "" Then
                        Dim StringaGruppoPerVerificaRegolatore As String = "SELECT * from gruppi where gruppo=? and componente=? and valoreb <> 0 and valorec <> 0 "
                        Dim cmdGruppoPerVerificaRegolatore As New OleDbCommand(StringaGruppoPerVerificaRegolatore, cnnEasy)
                        cmdGruppoPerVerificaRegolatore.Parameters.AddWithValue("@gruppo", Gruppo)
                        cmdGruppoPerVerificaRegolatore.Parameters.AddWithValue("@componente", ComposizioneGruppo(i))
                        Dim rdrGruppoPerVerificaRegolatore As OleDbDataReader = cmdGruppoPerVerificaRegolatore.ExecuteReader()

                        If rdrGruppoPerVerificaRegolatore.HasRows = False Then
                            Condizione = False
                        End If
                        rdrGruppoPerVerificaRegolatore.Close()
                    End If
                Next

                If Condizione = True Then

                    'Estraggo le famiglie che soddisfano dal punto di vista delle pressione massima
                    StringaCercaFamiglie = "SELECT gruppo,ordine,famiglia from gruppi where gruppo=? group by gruppo,famiglia,ordine order by famiglia,ordine"
                    ' Families are visited ordered by famiglia then ordine, and the first family
                    ' that yields a fitting pipe ends the family loop for this group.
                    ' CalcolaRisultatiConRegolatore orders by ordine first, so the two routines
                    ' can prefer different families.
                    Dim cmdCercaFamiglie As New OleDbCommand(StringaCercaFamiglie, cnnEasy)
                    cmdCercaFamiglie.Parameters.AddWithValue("@gruppo", Gruppo)
                    Dim rdrCercaFamiglie As OleDbDataReader = cmdCercaFamiglie.ExecuteReader()


                    While rdrCercaFamiglie.Read() And Flag2 = False
                        Famiglia = rdrCercaFamiglie("famiglia")
                        Dim PressioneMaxFamiglia As Single = 0

                        'Prendo la Pressione Massima per Famiglia
                        Dim StringaPressioneMassimaFamiglia As String = "SELECT top 1 * from famiglie where famiglia=? and taglia=? order by maxpressione desc"
                        Dim cmdPressioneMassimaFamiglia As New OleDbCommand(StringaPressioneMassimaFamiglia, cnnEasy)
                        ' The group is bound to the famiglia column and the family to the taglia
                        ' column of the famiglie table. With positional binding, the order of
                        ' these two calls decides which value meets which column.
                        cmdPressioneMassimaFamiglia.Parameters.AddWithValue("@famiglia", Gruppo)
                        cmdPressioneMassimaFamiglia.Parameters.AddWithValue("@taglia", Famiglia)
                        Dim rdrPressioneMassimaFamiglia As OleDbDataReader = cmdPressioneMassimaFamiglia.ExecuteReader()

                        While rdrPressioneMassimaFamiglia.Read()
                            If rdrPressioneMassimaFamiglia("maxpressione") >= PressioneDiLinea Then PressioneMaxFamiglia = rdrPressioneMassimaFamiglia("Maxpressione")
                        End While
                        rdrPressioneMassimaFamiglia.Close()

                        ' Zero here means either no famiglie row or a rating below the line
                        ' pressure, and both cases skip the family.
                        If PressioneMaxFamiglia > 0 Then
                            'Calcolo la Pressione Allineando le linee 
                            CalcolaPressioneAnteTubo(PortataErogataGruppi, PressioneDiLinea + 1, Gruppo, Famiglia, PLinea, ErrorediCalcolo)

                            ' PLinea is the pressure left after every component in slot order,
                            ' starting from line pressure plus 1. An error means some component
                            ' had no coefficient row or its flow formula had no real root, and the
                            ' family is skipped.
                            If ErrorediCalcolo = False Then 'Prima verifica della linea 

                                'Cerco di scegliere il tubo più piccolo possibile.
                                'Con Easy si allineano tutti i tubi al valore più grande possibile
                                StringaruppoTubo = "SELECT * from gruppi_tubi where gruppo=? and famiglia=? order by tubo"
                                ' Pipes are tried from the smallest tubo value. That value is
                                ' passed as the inner diameter, so it must equal a dinterno in
                                ' conduttanza for the loss routine to find coefficients.
                                Dim cmdGruppoTubo As New OleDbCommand(StringaruppoTubo, cnnEasy)
                                cmdGruppoTubo.Parameters.AddWithValue("@gruppo", Gruppo)
                                cmdGruppoTubo.Parameters.AddWithValue("@famiglia", Famiglia)
                                Dim rdrGruppoTubo As OleDbDataReader = cmdGruppoTubo.ExecuteReader()

                                While rdrGruppoTubo.Read() And Flag2 = False
                                    Diametrointerno = rdrGruppoTubo("tubo")
                                    'Calcolo la pressione ingresso tubi
                                    CalcolaPerditaPressioneTubi(PLinea, LunghezzaTubiGruppi, NumeroRaccordiGruppi, PortataErogataGruppi, Diametrointerno, PTubo, ErrorediCalcolo)
                                    If ErrorediCalcolo = False Then 'Seconda verifica della linea 
                                        ' The pipe loss is subtracted and 1 removed before
                                        ' comparing with PressioneAValle. Example: PLinea 7.2 and
                                        ' a loss of 0.4 give 5.8, enough for a downstream 5.5.
                                        ' Flag2 then stops both the pipe loop and the family loop.
                                        If PLinea - PTubo - 1 >= PressioneAValle Then
                                            Flag2 = True
                                            Nrisultati += 1
                                            ' ReDim Preserve grows each array by one element and
                                            ' keeps earlier results, so index Nrisultati holds the
                                            ' newest group, family and diameter together.
                                            ReDim Preserve GruppiRisultati(Nrisultati)
                                            ReDim Preserve FamiglieRisultati(Nrisultati)
                                            ReDim Preserve TubiRisultati(Nrisultati)
                                            GruppiRisultati(Nrisultati) = Gruppo
                                            FamiglieRisultati(Nrisultati) = Famiglia
                                            TubiRisultati(Nrisultati) = Diametrointerno
                                        End If
                                    End If
                                End While
                                rdrGruppoTubo.Close()
                            End If
                        End If
                    End While
                    rdrCercaFamiglie.Close()
                End If
            End While
            rdrUnicoGruppo.Close()

        Finally
            cnnEasy.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Same search as CalcolaRisultatiSenzaRegolatore, but the group is split at the regulator.
    ''' Pressure is carried forward from the line to the regulator inlet, and backward from the
    ''' downstream target through the pipe and the downstream components to the regulator outlet. A
    ''' candidate is kept when the regulator drop to the target is at most 1 and the regulator
    ''' passes either the 0.5 or the 1 flow table check.
    ''' </summary>
    Public Shared Sub CalcolaRisultatiConRegolatore(ByRef Nrisultati As Long, ByRef GruppiRisultati() As String, ByRef FamiglieRisultati() As String, ByRef TubiRisultati() As Single)
        Dim Flag As Boolean = False
        Dim Flag2 As Boolean = False
        Dim ErrorediCalcolo As Boolean
        Dim PressioneAssolutaIngressoRegolatore As Single
        Dim Gruppo, Famiglia, StringaCercaFamiglie, StringaruppoTubo, SelectUnicoGruppo, Regolatore As String
        Dim Diametrointerno, PressioneRegolatore As Single

        Nrisultati = 0

        ReDim GruppiRisultati(Nrisultati)
        ReDim FamiglieRisultati(Nrisultati)
        ReDim TubiRisultati(Nrisultati)

        ' Must run before any pressure routine below, because CalcolaPressioneAnteRegolatore and
        ' CalcolaPressionePostRegolatore read the shared IndiceRegolatore.
        IndiceRegolatore = CercaIndiceRegolatore()

        'Apertura connessione con Easy
        Dim ConnessioneEasy As String = Connessioni.DaiConnessioneEasySizer
        Dim cnnEasy As OleDbConnection = New OleDbConnection(ConnessioneEasy)
        cnnEasy.Open()
        Try

            'Estraggo dei gruppi con un unico risultato
            SelectUnicoGruppo = "select gruppo from gruppi group by gruppo order by gruppo"
            Dim cmdUnicoGruppo As New OleDbCommand(SelectUnicoGruppo, cnnEasy)
            Dim rdrUnicoGruppo As OleDbDataReader = cmdUnicoGruppo.ExecuteReader()

            While rdrUnicoGruppo.Read()
                Gruppo = rdrUnicoGruppo("gruppo")
                Dim Condizione As Boolean = True

                For i As Integer = 1 To 10
                    ' The regulator slot is left out of the existence check, so only the other
                    ' components need nonzero coefficients. Not binds tighter than And, so the
                    ' test reads as (slot not empty) And (slot is not the regulator).
                    If Not ComposizioneGruppo(i) = "" And Not i = IndiceRegolatore Then
                        Dim StringaGruppoPerVerificaRegolatore As String = "SELECT * from gruppi where gruppo=? and componente=? and valoreb <> 0 and valorec <> 0 "
                        Dim cmdGruppoPerVerificaRegolatore As New OleDbCommand(StringaGruppoPerVerificaRegolatore, cnnEasy)
                        cmdGruppoPerVerificaRegolatore.Parameters.AddWithValue("@gruppo", Gruppo)
                        cmdGruppoPerVerificaRegolatore.Parameters.AddWithValue("@componente", ComposizioneGruppo(i))
                        Dim rdrGruppoPerVerificaRegolatore As OleDbDataReader = cmdGruppoPerVerificaRegolatore.ExecuteReader()

                        If rdrGruppoPerVerificaRegolatore.HasRows = False Then
                            Condizione = False
                        End If
                        rdrGruppoPerVerificaRegolatore.Close()
                    End If
                Next

                Regolatore = ""
                ' Regolatore is the code in the regulator slot, passed to the flow table checks as
                ' the componente filter. With no regulator it stays empty, so those queries look
                ' up an empty componente.
                If Condizione = True And Not IndiceRegolatore = 0 Then Regolatore = ComposizioneGruppo(IndiceRegolatore)

                If Condizione = True Then


                    Flag2 = False

                    'Estraggo le famiglie che soddisfano dal punto di vista delle pressione massima
                    StringaCercaFamiglie = "SELECT gruppo,ordine,famiglia from gruppi where gruppo=? group by gruppo,famiglia,ordine order by ordine,famiglia"
                    ' Here families are ordered by ordine first, then famiglia. The first family
                    ' to yield an accepted pipe ends the loop for this group.
                    Dim cmdCercaFamiglie As New OleDbCommand(StringaCercaFamiglie, cnnEasy)
                    cmdCercaFamiglie.Parameters.AddWithValue("@gruppo", Gruppo)
                    Dim rdrCercaFamiglie As OleDbDataReader = cmdCercaFamiglie.ExecuteReader()

                    While rdrCercaFamiglie.Read() And Flag2 = False
                        Famiglia = rdrCercaFamiglie("famiglia")
                        Dim PressioneMaxFamiglia As Single = 0

                        'Prendo la Pressione Massima per Famiglia
                        Dim StringaPressioneMassimaFamiglia As String = "SELECT top 1 * from famiglie where famiglia=? and taglia=? order by maxpressione desc"
                        Dim cmdPressioneMassimaFamiglia As New OleDbCommand(StringaPressioneMassimaFamiglia, cnnEasy)
                        ' As in the routine without regulator, the group fills the famiglia
                        ' parameter and the family fills the taglia parameter.
                        cmdPressioneMassimaFamiglia.Parameters.AddWithValue("@famiglia", Gruppo)
                        cmdPressioneMassimaFamiglia.Parameters.AddWithValue("@taglia", Famiglia)
                        Dim rdrPressioneMassimaFamiglia As OleDbDataReader = cmdPressioneMassimaFamiglia.ExecuteReader()

                        While rdrPressioneMassimaFamiglia.Read()
                            If rdrPressioneMassimaFamiglia("maxpressione") >= PressioneDiLinea Then PressioneMaxFamiglia = rdrPressioneMassimaFamiglia("Maxpressione")
                        End While
                        rdrPressioneMassimaFamiglia.Close()

                        If PressioneMaxFamiglia > 0 Then
                            'Calcolo la Pressione Allineando le linee 
                            CalcolaPressioneAnteRegolatore(PortataErogataGruppi, PressioneDiLinea + 1, Gruppo, Famiglia, PressioneAssolutaIngressoRegolatore, ErrorediCalcolo)

                            ' PressioneAssolutaIngressoRegolatore is line pressure plus 1 minus
                            ' the losses of the slots before the regulator. It becomes the
                            ' upstream pressure for the flow table checks, which subtract 1 again
                            ' to pick a column.
                            If ErrorediCalcolo = False Then 'Prima verifica della linea 

                                'Cerco di scegliere il tubo più piccolo possibile.
                                'Con Easy si allineano tutti i tubi al valore più grande possibile
                                StringaruppoTubo = "SELECT * from gruppi_tubi where gruppo=? and famiglia=? order by tubo"
                                Dim cmdGruppoTubo As New OleDbCommand(StringaruppoTubo, cnnEasy)
                                cmdGruppoTubo.Parameters.AddWithValue("@gruppo", Gruppo)
                                cmdGruppoTubo.Parameters.AddWithValue("@famiglia", Famiglia)
                                Dim rdrGruppoTubo As OleDbDataReader = cmdGruppoTubo.ExecuteReader()

                                While rdrGruppoTubo.Read() And Flag2 = False
                                    ' For each pipe, the downstream target plus 1 is taken as the
                                    ' pipe outlet and worked back to the regulator outlet, which
                                    ' comes back with 1 removed in PressioneRegolatore.
                                    Diametrointerno = rdrGruppoTubo("tubo")
                                    'Calcolo la Pressione Utile in uscita dal regolatore 
                                    CalcolaPressioneUtileRegolatore(Gruppo, Famiglia, PortataErogataGruppi, PressioneAValle + 1, Diametrointerno, LunghezzaTubiGruppi, NumeroRaccordiGruppi, ErrorediCalcolo, PressioneRegolatore)

                                    If ErrorediCalcolo = False Then 'Seconda verifica della linea 

                                        ' The regulator must not have to drop more than 1 to the
                                        ' target. The 0.5 table is tried first and, only if it
                                        ' refuses, the 1 table. Example: a regulator outlet of 6.4
                                        ' with a target of 6 passes the first test with a drop of
                                        ' 0.4.
                                        If VerificaPerditaDopoRegolatore(PressioneRegolatore, PressioneAValle) = True Then
                                            If VerificaRegolatore05Bar(Gruppo, Famiglia, PressioneAssolutaIngressoRegolatore, PressioneRegolatore, PortataErogataGruppi, Regolatore) Then
                                                Flag2 = True ' Verifica del Regolatore
                                                Nrisultati += 1
                                                ReDim Preserve GruppiRisultati(Nrisultati)
                                                ReDim Preserve FamiglieRisultati(Nrisultati)
                                                ReDim Preserve TubiRisultati(Nrisultati)

                                                GruppiRisultati(Nrisultati) = Gruppo
                                                FamiglieRisultati(Nrisultati) = Famiglia
                                                TubiRisultati(Nrisultati) = Diametrointerno

                                            Else
                                                If VerificaRegolatore1Bar(Gruppo, Famiglia, PressioneAssolutaIngressoRegolatore, PressioneRegolatore, PortataErogataGruppi, Regolatore) Then
                                                    Flag2 = True 'Verifica del Regolatore
                                                    Nrisultati += 1
                                                    ReDim Preserve GruppiRisultati(Nrisultati)
                                                    ReDim Preserve FamiglieRisultati(Nrisultati)
                                                    ReDim Preserve TubiRisultati(Nrisultati)

                                                    GruppiRisultati(Nrisultati) = Gruppo
                                                    FamiglieRisultati(Nrisultati) = Famiglia
                                                    TubiRisultati(Nrisultati) = Diametrointerno
                                                End If

                                            End If
                                        End If

                                    End If
                                End While
                                rdrGruppoTubo.Close()
                            End If
                        End If
                    End While
                    rdrCercaFamiglie.Close()
                End If
            End While

            rdrUnicoGruppo.Close()

        Finally
            cnnEasy.Close()
        End Try


    End Sub


    ''' <summary>
    ''' Works backward from the pipe outlet pressure: first through the pipe to its inlet, then
    ''' through the components after the regulator to the regulator outlet, and finally subtracts 1.
    ''' ErroreNelCalcolo is True if either step fails, and PressioneRegolatore then keeps the value
    ''' the caller passed.
    ''' </summary>
    Public Shared Sub CalcolaPressioneUtileRegolatore(ByVal Gruppo As String, ByVal Famiglia As String, ByVal Portata As Single, ByVal PressioneAssolutaUscitaTubo As Single, _
                                                      ByVal DiametroTubo As Single, ByVal LunghezzaTubo As Single, ByVal NumeroRaccordi As Long, ByRef ErroreNelCalcolo As Boolean, ByRef PressioneRegolatore As Single)
        Dim ErroreNelCalcolo1, ErroreNelCalcolo2 As Boolean
        Dim PressioneAssolutaIngressoTubo, PressioneAssolutaUscitaRegolatore As Single

        ErroreNelCalcolo = False
        'Calcolo la pressione di ingresso Tubo
        CalcolaPressioneIngressoTubi(Portata, PressioneAssolutaUscitaTubo, DiametroTubo, LunghezzaTubo, NumeroRaccordi, ErroreNelCalcolo1, PressioneAssolutaIngressoTubo)

        If ErroreNelCalcolo1 = True Then
            ErroreNelCalcolo = True
        Else

            CalcolaPressionePostRegolatore(Portata, PressioneAssolutaIngressoTubo, Gruppo, Famiglia, PressioneAssolutaUscitaRegolatore, ErroreNelCalcolo2)
            If ErroreNelCalcolo2 = True Then
                ErroreNelCalcolo = True

            Else
                ' Example: if the backward walk reaches 6.7 at the regulator outlet, the result is
                ' 5.7.
                PressioneRegolatore = PressioneAssolutaUscitaRegolatore - 1
            End If

        End If


    End Sub

    ''' <summary>
    ''' Returns in DeltaPressioneTubi the pressure lost along a pipe of the given inner diameter,
    ''' for an inlet pressure and flow. Coefficients c1, cmax and b come from the conduttanza row
    ''' whose dinterno equals the diameter. The conductance falls with the virtual length (length
    ''' plus 200 per fitting) raised to 0.65 and is capped at cmax.
    ''' </summary>
    Public Shared Sub CalcolaPerditaPressioneTubi(ByVal PressioneIngressoTubi As Single, ByVal LunghezzaTubiDiCollegamento As Single, ByVal Numeroraccordi As Long, ByVal PortataMassima As Single, _
                                                  ByVal DiametroInterno As Single, ByRef DeltaPressioneTubi As Single, ByRef ErrorediCalcolo As Boolean)
        Dim smax, LunghezzaTubiDiCollegamentoVirtuale, c1, cmax, b, PressioneUscitaTubi As Double
        Dim PressioneIngressoTuboD, Discriminante As Double

        ErrorediCalcolo = False

        'Apertura connessione con Easy
        Dim ConnessioneEasy As String = Connessioni.DaiConnessioneEasySizer
        Dim cnnEasy As OleDbConnection = New OleDbConnection(ConnessioneEasy)
        cnnEasy.Open()
        Try


            'Riempe set di dati con sceta di tubo partendo dal piu piccolo
            Dim sqlRisultati As String = "SELECT * from conduttanza order by id"
            Dim cmdRisultati As New OleDbCommand(sqlRisultati, cnnEasy)
            Dim rdrRisultati As OleDbDataReader = cmdRisultati.ExecuteReader()

            ' The whole table is scanned, and the last row with an equal dinterno supplies the
            ' coefficients; the diameter must match a stored value exactly. With no match, c1,
            ' cmax and b stay 0 and smax becomes 0. For a positive flow and length, the
            ' discriminant is then negative infinity, which raises the error flag.
            While rdrRisultati.Read()

                If rdrRisultati("dinterno") = DiametroInterno Then
                    c1 = CylinderSizer.NtZD(rdrRisultati("c1metro"))
                    cmax = CylinderSizer.NtZD(rdrRisultati("cmax"))
                    b = CylinderSizer.NtZD(rdrRisultati("b"))

                End If

            End While

            rdrRisultati.Close()
        Finally
            cnnEasy.Close()
        End Try

        ' Example: 10 of pipe with 2 fittings gives 410. Divided by 1000 that is 0.41, and
        ' 0.41^0.65 is about 0.56, so smax is about 1.79 times c1 before the cap.
        LunghezzaTubiDiCollegamentoVirtuale = LunghezzaTubiDiCollegamento + 200 * Numeroraccordi 'm
        smax = c1 * 1 / ((LunghezzaTubiDiCollegamentoVirtuale / 1000) ^ (0.65)) 'Nm3/min

        'Controllo non allineamento rete
        If smax > cmax Then smax = cmax
        PressioneIngressoTuboD = PressioneIngressoTubi


        ' The loss is (1 - b) times (P1 - sqrt(P1² - (Q/smax)²)). A negative discriminant means
        ' the flow exceeds what the pipe passes at this inlet pressure. The error flag is then
        ' raised, and DeltaPressioneTubi keeps whatever value the caller had.
        Discriminante = PressioneIngressoTuboD ^ 2 - (PortataMassima / smax) ^ 2


        If Discriminante < 0 Then
            ErrorediCalcolo = True
            Exit Sub
        End If

        ' Example: P1 = 7 and Q/smax = 2 give sqrt(45) ≈ 6.708, a raw drop of 0.292. With b = 0.3
        ' the loss is 0.7 × 0.292 ≈ 0.204.
        PressioneUscitaTubi = (1 - b) * (PressioneIngressoTuboD - (PressioneIngressoTuboD ^ 2 - (PortataMassima / smax) ^ 2) ^ 0.5)
        DeltaPressioneTubi = CSng(PressioneUscitaTubi)


    End Sub

    ''' <summary>
    ''' Inverse of the pipe loss: given the outlet pressure, it solves for the inlet pressure that
    ''' would produce it at this flow. Coefficients, virtual length and the smax cap are computed as
    ''' in CalcolaPerditaPressioneTubi.
    ''' </summary>
    Public Shared Sub CalcolaPressioneIngressoTubi(ByVal Portata As Single, ByVal PressioneAssolutaUscitaTubo As Single, ByVal DiametroTubo As Single, ByVal LunghezzaTubo As Single, _
                                                   ByVal NumeroRaccordi As Long, ByRef ErroreNelCalcolo As Boolean, ByRef PressioneAssolutaIngressoTubo As Single)

        ErroreNelCalcolo = False

        Dim smax, LunghezzaTuboVirtuale, c1, cmax, b As Double
        Dim Due_p1_p1_p2_2_p2, p12_p22_p, RadicaleNumeratore, Numeratore, Denominatore As Single

        ' The outlet value is copied into the result first, so after an early error exit the inlet
        ' pressure equals the outlet pressure.
        PressioneAssolutaIngressoTubo = PressioneAssolutaUscitaTubo

        'Apertura connessione con Easy
        Dim ConnessioneEasy As String = Connessioni.DaiConnessioneEasySizer
        Dim cnnEasy As OleDbConnection = New OleDbConnection(ConnessioneEasy)
        cnnEasy.Open()
        Try


            'Riempe set di dati con sceta di tubo partendo dal piu piccolo
            Dim sqlRisultati As String = "SELECT * from conduttanza order by id"
            Dim cmdRisultati As New OleDbCommand(sqlRisultati, cnnEasy)
            Dim rdrRisultati As OleDbDataReader = cmdRisultati.ExecuteReader()

            While rdrRisultati.Read()

                If rdrRisultati("dinterno") = DiametroTubo Then
                    c1 = CylinderSizer.NtZD(rdrRisultati("c1metro"))
                    cmax = CylinderSizer.NtZD(rdrRisultati("cmax"))
                    b = CylinderSizer.NtZD(rdrRisultati("b"))

                End If

            End While

            rdrRisultati.Close()
        Finally
            cnnEasy.Close()
        End Try

        LunghezzaTuboVirtuale = LunghezzaTubo + 200 * NumeroRaccordi 'm
        smax = c1 * 1 / ((LunghezzaTuboVirtuale / 1000) ^ (0.65)) 'Nm3/min

        '23/06/2016 Controllo non allineamento rete
        If smax > cmax Then smax = cmax

        ' With k = Q/smax, the closed form is P1 = (b·P2 - sqrt(b²P2² + (1 - 2b)(k²(1 - b)² +
        ' P2²))) / (2b - 1), using 1 + b² - 2b = (1 - b)². Example with b = 0: P1 = sqrt(P2² +
        ' k²), so P2 = 6 and k = 2 give about 6.325. The forward formula on that inlet returns a
        ' loss of 0.325.
        Due_p1_p1_p2_2_p2 = (1 - 2 * b) * ((Portata ^ 2 / (smax ^ 2)) * (1 + b ^ 2 - 2 * b) + PressioneAssolutaUscitaTubo ^ 2)
        p12_p22_p = PressioneAssolutaUscitaTubo ^ 2 * b ^ 2

        p12_p22_p = p12_p22_p + Due_p1_p1_p2_2_p2

        ' A negative value under the root means no real inlet pressure fits, so the error flag is
        ' raised.
        If p12_p22_p < 0 Then
            ErroreNelCalcolo = True
            Exit Sub
        End If

        RadicaleNumeratore = p12_p22_p ^ 0.5
        Numeratore = CSng(PressioneAssolutaUscitaTubo * b) - RadicaleNumeratore
        Denominatore = 2 * b - 1
        PressioneAssolutaIngressoTubo = Numeratore / Denominatore


    End Sub

    ''' <summary>
    ''' Carries a pressure forward through slots 1 to IndiceRegolatore - 1, subtracting each
    ''' element's loss in turn; the result is the regulator inlet. With IndiceRegolatore at 0 or 1
    ''' the loop is empty and the input is returned unchanged. Empty slots are not skipped, so they
    ''' are looked up as an empty component name.
    ''' </summary>
    Public Shared Sub CalcolaPressioneAnteRegolatore(ByVal Portata As Single, ByVal PressioneAssolutaInIngresso As Single, ByVal Gruppo As String, ByVal Famiglia As String, _
                                                 ByRef PressioneAssolutaInUscita As Single, ByRef ErroreDiCalcolo As Boolean)
        Dim Errore As Boolean = False
        Dim Perdita As Single = 0
        Dim PressioneTemporanea As Single

        PressioneTemporanea = PressioneAssolutaInIngresso
        PressioneAssolutaInUscita = PressioneTemporanea
        ErroreDiCalcolo = False

        'Scorro tutta la composizione Del gruppo
        For i As Integer = 1 To IndiceRegolatore - 1
            'Calcolo la pressione assoluta poche valle di ogni elemento
            CalcolaPerditaDiCaricoElementiIningresso(Portata, PressioneTemporanea, Gruppo, Famiglia, ComposizioneGruppo(i), Perdita, Errore)

            If Errore = True Then
                ErroreDiCalcolo = True
                Exit Sub
            Else
                ' Each step feeds the reduced pressure to the next element, so losses accumulate
                ' in slot order. Example: 8 in, with losses of 0.2 then 0.3, gives 7.5 at the
                ' regulator inlet.
                PressioneAssolutaInUscita = PressioneTemporanea - Perdita
                PressioneTemporanea -= Perdita
            End If
        Next

    End Sub

    ''' <summary>
    ''' Same forward walk as CalcolaPressioneAnteRegolatore, but over every non-empty slot from 1 to
    ''' 10, giving the pressure after the whole group. An element error stops the walk and leaves
    ''' the output at the pressure reached before that element.
    ''' </summary>
    Public Shared Sub CalcolaPressioneAnteTubo(ByVal Portata As Single, ByVal PressioneAssolutaInIngresso As Single, ByVal Gruppo As String, ByVal Famiglia As String, ByRef PressioneAssolutaInUscita As Single, ByRef ErroreDiCalcolo As Boolean)
        Dim Errore As Boolean
        Dim PressioneTemporanea, Perdita As Single

        PressioneTemporanea = PressioneAssolutaInIngresso
        PressioneAssolutaInUscita = PressioneTemporanea
        ErroreDiCalcolo = False

        'Scorro tutta la composizione Del gruppo
        For i As Integer = 1 To 10
            If Not ComposizioneGruppo(i) = "" Then

                'Calcolo la pressione assoluta poche valle di ogni elemento

                CalcolaPerditaDiCaricoElementiIningresso(Portata, PressioneTemporanea, Gruppo, Famiglia, ComposizioneGruppo(i), Perdita, Errore)

                If Errore = True Then
                    ErroreDiCalcolo = True
                    Exit Sub
                Else
                    PressioneAssolutaInUscita = PressioneTemporanea - Perdita
                    PressioneTemporanea -= Perdita
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Walks backward from slot 10 down to the slot after the regulator, turning each element's
    ''' outlet pressure into its inlet pressure; the last inlet computed is the regulator outlet.
    ''' Empty slots are skipped. With no element after the regulator the input is returned
    ''' unchanged, and with IndiceRegolatore at 0 the walk covers all ten slots.
    ''' </summary>
    Public Shared Sub CalcolaPressionePostRegolatore(ByVal Portata As Single, ByVal PressioneAssolutaInUscita As Single, ByVal Gruppo As String, ByVal Famiglia As String, _
                                                     ByRef PressioneAssolutaInUscitaDalRegolatore As Single, ByRef ErroreDiCalcolo As Boolean)
        Dim Errore As Boolean = False
        Dim PressioneTemporanea As Single

        PressioneTemporanea = PressioneAssolutaInUscita
        PressioneAssolutaInUscitaDalRegolatore = PressioneTemporanea
        ErroreDiCalcolo = False

        'Scorro tutta la composizione Del gruppo
        For i As Integer = 10 To IndiceRegolatore + 1 Step -1
            'Calcolo la pressione assoluta di ingresso ad ogni elemento
            If Not ComposizioneGruppo(i) = "" Then
                ' The inlet is written straight into the output argument, and on success the next
                ' element upstream starts from it.
                CalcolaPressioneIngressoElemento(Portata, PressioneTemporanea, Gruppo, Famiglia, ComposizioneGruppo(i), Errore, PressioneAssolutaInUscitaDalRegolatore)

                If Errore = True Then
                    ErroreDiCalcolo = True
                    Exit Sub
                Else
                    PressioneTemporanea = PressioneAssolutaInUscitaDalRegolatore
                End If
            End If
        Next


    End Sub

    ''' <summary>
    ''' Inverse element model: given the pressure after a component, it solves for the inlet using
    ''' valoreb (a) and valorec (C) from the gruppi row for the group, family and code. It uses the
    ''' same closed form as CalcolaPressioneIngressoTubi, with C in place of smax and a in place of
    ''' b.
    ''' </summary>
    Public Shared Sub CalcolaPressioneIngressoElemento(ByVal Portata As Single, ByVal PressioneAssolutaUscitaElemento As Single, _
                                                       ByVal Gruppo As String, ByVal Famiglia As String, ByVal Elemento As String, _
                                                       ByRef ErroreNelCalcolo As Boolean, ByRef PressioneAssolutaIngressoElemento As Single)
        Dim aValvolaAperta, cValvolaAperta, c1_pa2_pa1_pa1_2_pa1, c1_pa1_pa2_pa1_2 As Single

        ErroreNelCalcolo = False
        PressioneAssolutaIngressoElemento = PressioneAssolutaUscitaElemento

        'Apertura connessione con Easy
        Dim ConnessioneEasy As String = Connessioni.DaiConnessioneEasySizer
        Dim cnnEasy As OleDbConnection = New OleDbConnection(ConnessioneEasy)
        cnnEasy.Open()
        Try

            Dim sqlRisultati As String = "SELECT * from gruppi where gruppo=? and famiglia=? and componente=?"
            Dim cmdRisultati As New OleDbCommand(sqlRisultati, cnnEasy)
            cmdRisultati.Parameters.AddWithValue("@gruppo", If(Gruppo, ""))
            cmdRisultati.Parameters.AddWithValue("@famiglia", If(Famiglia, ""))
            cmdRisultati.Parameters.AddWithValue("@componente", If(Elemento, ""))
            Dim rdrRisultati As OleDbDataReader = cmdRisultati.ExecuteReader()

            'Estraggo la valvola Cv dello gruppo
            ErroreNelCalcolo = True
            ' The flag starts True and is cleared only when a row is read. After a missing row the
            ' formula below still runs, but the caller sees the error. If several rows match, the
            ' last one read supplies the coefficients.
            While rdrRisultati.Read()
                ErroreNelCalcolo = False
                cValvolaAperta = CylinderSizer.NtZD(rdrRisultati("valorec"))
                aValvolaAperta = CylinderSizer.NtZD(rdrRisultati("valoreb"))
            End While

            rdrRisultati.Close()
        Finally
            cnnEasy.Close()
        End Try

        ' Example with a = 0: the inlet is sqrt(P2² + (Q/C)²), so P2 = 5 and Q/C = 1.5 give about
        ' 5.22.
        c1_pa2_pa1_pa1_2_pa1 = (1 - 2 * aValvolaAperta) * ((Portata ^ 2 / (cValvolaAperta ^ 2)) * (1 + aValvolaAperta ^ 2 - 2 * aValvolaAperta) + PressioneAssolutaUscitaElemento ^ 2)
        c1_pa1_pa2_pa1_2 = PressioneAssolutaUscitaElemento ^ 2 * aValvolaAperta ^ 2

        c1_pa2_pa1_pa1_2_pa1 = c1_pa1_pa2_pa1_2 + c1_pa2_pa1_pa1_2_pa1

        ' With no real root, the error is reported and the output stays at the outlet pressure set
        ' at the start.
        If c1_pa2_pa1_pa1_2_pa1 < 0 Then
            ErroreNelCalcolo = True
            Exit Sub
        End If

        Dim RadicaleNumeratore As Single = c1_pa2_pa1_pa1_2_pa1 ^ 0.5
        Dim Numeratore As Single = PressioneAssolutaUscitaElemento * aValvolaAperta - RadicaleNumeratore
        Dim Denominatore As Single = 2 * aValvolaAperta - 1
        PressioneAssolutaIngressoElemento = Numeratore / Denominatore

    End Sub

    ''' <summary>
    ''' Forward element model: loss = (1 - B)(P - sqrt(P² - (Q/C)²)), with C and B read as valorec
    ''' and valoreb from the gruppi row for the group, family and component. PerditaDiCarico is 0
    ''' whenever an error is reported, because it is zeroed first and assigned only at the end.
    ''' </summary>
    Public Shared Sub CalcolaPerditaDiCaricoElementiIningresso(ByVal Portata As Single, ByVal PressioneAssolutaIngresso As Single, ByVal Gruppo As String, ByVal Famiglia As String, ByVal Elemento As String, _
                                                               ByRef PerditaDiCarico As Single, ByRef ErroreNelCalcolo As Boolean)
        Dim ValoreCValvolaAperta, ValoreBValvolaAperta, ElevatoUno, ElevatoDue As Single
        ErroreNelCalcolo = False

        PerditaDiCarico = 0
        'Apertura connessione con Easy
        Dim ConnessioneEasy As String = Connessioni.DaiConnessioneEasySizer
        Dim cnnEasy As OleDbConnection = New OleDbConnection(ConnessioneEasy)
        cnnEasy.Open()
        Try

            Dim sqlRisultati As String = "SELECT * from gruppi where gruppo=? and famiglia=? and componente=?"
            Dim cmdRisultati As New OleDbCommand(sqlRisultati, cnnEasy)
            cmdRisultati.Parameters.AddWithValue("@gruppo", If(Gruppo, ""))
            cmdRisultati.Parameters.AddWithValue("@famiglia", If(Famiglia, ""))
            cmdRisultati.Parameters.AddWithValue("@componente", If(Elemento, ""))
            Dim rdrRisultati As OleDbDataReader = cmdRisultati.ExecuteReader()

            'Estraggo la valvola Cv dello gruppo
            ErroreNelCalcolo = True
            While rdrRisultati.Read()
                ErroreNelCalcolo = False
                ValoreCValvolaAperta = CylinderSizer.NtZD(rdrRisultati("valorec"))
                ValoreBValvolaAperta = CylinderSizer.NtZD(rdrRisultati("valoreb"))
            End While

            rdrRisultati.Close()
        Finally
            cnnEasy.Close()
        End Try

        ' A missing coefficient row stops here, before the formula, so the loss stays 0 and no
        ' division by a zero C is attempted.
        If ErroreNelCalcolo = True Then Exit Sub

        ElevatoUno = PressioneAssolutaIngresso ^ 2
        ElevatoDue = (Portata / ValoreCValvolaAperta) ^ 2

        'Perdita in mbar
        If ElevatoUno - ElevatoDue < 0 Then
            ' A flow above what the component passes at this inlet pressure leaves no real root,
            ' so the error is reported with a zero loss.
            ErroreNelCalcolo = True
            Exit Sub
        End If

        ElevatoUno = (ElevatoUno - ElevatoDue) ^ 0.5
        ElevatoUno = PressioneAssolutaIngresso - ElevatoUno
        ElevatoDue = 1 - ValoreBValvolaAperta
        ' Example: P = 8 and Q/C = 2 give sqrt(60) ≈ 7.746, a raw drop of 0.254. With B = 0.2 the
        ' loss is 0.8 × 0.254 ≈ 0.203.
        PerditaDiCarico = ElevatoDue * ElevatoUno


    End Sub


End Class
