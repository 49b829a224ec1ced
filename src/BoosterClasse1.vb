''' <summary>
''' Selects among four booster models, keeping its inputs and intermediate results in Shared fields
''' rather than passing them as arguments. A caller sets PressioneInIngresso and PressioneInUscita,
''' checks them with DaiErroreBooster, then runs CalcolaPortata so that the four Portata fields hold
''' each model's flow. VerificaPortataTabellare and VerificaPortata only read those fields, so
''' calling them before CalcolaPortata compares against stale or zero values. VerificaPortata and
''' DaiTempo each pick a model's table by its code string and evaluate a Lagrange polynomial through
''' rows of that table. DaiTempo reads PressioneInUscitaIniziale, PressioneInUscitaFinale and
''' VolumeDaRiempire and turns the interpolated difference between two pressure ratios into a fill
''' time.
''' </summary>
Public Class BoosterClasse1
    '*******************BOOSTER SELECTION*****************************************
    ' Dichiarazione variabili
    ' 1)CurvaXXXXXX(Indice1,Indice2) ;Indice1 :Numero della riga,Indice 2= 1:Pressione in mt colonna d'acqua,Indice2=2: Portate in mc/h;Indice2=3 Potenza del motore in KW PressioneInuscita/PressioneInIngresso
    ' 2)TipoDiCalcolo:variabile che indica se il calcolo richiesto è per determinare il tempo di riempimento(a)1 per determinare la portata (a)2 
    ' 3)BoosterXXXX: stato del Booster indica se è disponibile in funzione dei bar richiesti in Ingresso/Uscita e della portata richiesta
    ' 4)RiempimentoXXXXX(Indice1, Indice2): dove: Indice 1 numero della riga, Indice 2=1) 
    '      PressioneIngresso/PressioneUscita (IMPORTANTE:serbatoio non pressurizzato), rapporto dei bar di ingresso e di uscita utile per determinare il volume in una certa pressione
    '      2)velocità specifica delle pompe K=2Q/numero di pompe, dove Q è la portata della curva relativa alla pressione della pompa su cui calcolare V=K/("velocità specifica di un serbatoio F=319*Volume(mc)^0.5 (numero di giri al minuto di Nikkiso) "
    Public Shared TipoDiCalcolo As Integer
    Public Shared CodiceBooster As String
    ' Curve caratteristiche
    Public Shared Curva9002100(,) As Single = {{3, 40, 5.5}, {3, 75, 3.5}, {4, 50, 7.5}, {4, 100, 4.5}, {5, 50, 9.5}, {5, 140, 5.5}, {6, 60, 11.5}, _
                                               {6, 160, 6.2}, {7, 75, 13.5}, {7, 210, 7.7}}
    ''' <summary>
    ''' Like the other Curva tables, each row is {inlet pressure, flow, third value}.
    ''' VerificaPortata keeps only the rows whose first column equals PressioneInIngresso exactly,
    ''' so with these tables only whole inlet pressures from 3 to 7 find rows. Within one pressure
    ''' the flows must differ, because they become interpolation nodes.
    ''' </summary>
    Public Shared Curva9002200(,) As Single = {{3, 40, 5.5}, {3, 75, 3.5}, {4, 50, 7.5}, {4, 100, 4.5}, {5, 50, 9.5}, {5, 140, 5.5}, {6, 60, 11.5},
                        {6, 160, 6.2}, {7, 75, 13.5}, {7, 210, 7.7}}
    ''' <summary>
    ''' Holds five to seven rows per inlet pressure, so its interpolating polynomial has a higher
    ''' degree than the two-row groups of the other Curva tables. Each group must stay within 20
    ''' rows to fit the working arrays of VerificaPortata.
    ''' </summary>
    Public Shared Curva9002300(,) As Single = {{3, 130, 5}, {3, 150, 4.8}, {3, 200, 4.1}, {3, 250, 3.2}, {3, 255, 3}, {4, 175, 7.5}, {4, 200, 4.5}, {4, 250, 4.5}, {4, 300, 4.5}, {4, 350, 4.5}, _
                                               {5, 175, 9.5}, {5, 200, 9}, {5, 250, 8.2}, {5, 300, 7.8}, {5, 350, 7}, {5, 400, 6.1}, {5, 450, 5.2}, {5, 460, 5}, {6, 250, 11.5}, {6, 300, 10}, {6, 350, 9.5}, _
                                               {6, 400, 8.5}, {6, 450, 8}, {6, 500, 7}, {6, 550, 6.2}, {7, 350, 12}, {7, 400, 11.5}, {7, 450, 10.5}, {7, 500, 9.9}, {7, 550, 9}, {7, 600, 8}, {7, 650, 7}}
    Public Shared Curva9002600(,) As Single = {{3, 40, 5.5}, {3, 75, 3.5}, {4, 50, 7.5}, {4, 100, 4.5}, {5, 50, 9.5}, {5, 140, 5.5}, {6, 60, 11.5}, _
                                               {6, 160, 6.2}, {7, 75, 13.5}, {7, 210, 7.7}}
    ''' <summary>
    ''' Each Riempimento row is {interpolated value, pressure ratio}. DaiTempo uses the second
    ''' column as Lagrange nodes and evaluates at outlet/inlet ratios, which DaiErroreBooster limits
    ''' to above 1 and at most 2. All rows are used, so a table may hold at most 20 rows, and its
    ''' second-column values must be distinct.
    ''' </summary>
    Public Shared Riempimento9002100(,) As Single = {{0, 0}, {0.125, 0.05}, {0.2, 0.1}, {0.6, 0.18}, {2, 0.4}, {2.4, 0.45}, {2.8, 0.5}, {3.5, 0.6}, {5, 0.75}, {7.5, 1}, {10, 1.22}, _
                                                     {12.5, 1.4}, {15, 1.55}, {16.5, 1.62}, {20, 1.75}, {25, 1.9}, {27.5, 1.95}, {30, 2}, {33, 2.04}}
    Public Shared Riempimento9002200(,) As Single = {{0, 0}, {0.2, 0.05}, {0.6, 0.1}, {1.2, 0.18}, {3.3, 0.4}, {4.6, 0.5}, {6.08, 0.6}, {8, 0.75}, {11.6, 1}, {15.6, 1.2}, {20, 1.4}, _
                                                     {24, 1.55}, {26.4, 1.62}, {32, 1.75}, {40, 1.9}, {44, 1.95}, {48, 2}, {51.2, 2.04}}
    ''' <summary>
    ''' Its last node is 2.05, so a ratio of exactly 2 is interpolated rather than read directly
    ''' from a row.
    ''' </summary>
    Public Shared Riempimento9002300(,) As Single = {{0, 0}, {0.4, 0.1}, {0.7, 0.2}, {1.8, 0.5}, {2.5, 0.7}, {5, 1.2}, {7.5, 1.57}, {10, 1.8}, {12.5, 1.95}, {14.9, 2.05}}
    Public Shared Riempimento9002600(,) As Single = {{0, 0}, {0.25, 0.1}, {0.6, 0.2}, {1, 0.3}, {1.3, 0.4}, {1.7, 0.5}, {2.5, 0.7}, {3.8, 1}, {5, 1.2}, {5.6, 1.3}, {7.5, 1.56}, {10, 1.77}, _
                                            {11, 1.83}, {12.5, 1.9}, {15, 1.98}, {16, 2}}
    ' Variabili per la selezione
    Public Shared PressioneInIngresso As Single
    ''' <summary>
    ''' DaiErroreBooster accepts this only when it is strictly greater than the inlet pressure and
    ''' at most twice it.
    ''' </summary>
    Public Shared PressioneInUscita As Single
    ''' <summary>
    ''' Read only in VerificaPortataTabellare, where a model passes when its computed flow equals or
    ''' exceeds this value.
    ''' </summary>
    Public Shared PortataRichiesta As Single
    ''' <summary>
    ''' DaiTempo divides this field and PressioneInUscitaFinale by PressioneInIngresso, so the inlet
    ''' pressure must be non-zero before DaiTempo runs.
    ''' </summary>
    Public Shared PressioneInUscitaIniziale As Single
    Public Shared PressioneInUscitaFinale As Single
    ''' <summary>
    ''' Multiplied into the result of DaiTempo, so a zero volume gives a zero time whatever the
    ''' ratios are.
    ''' </summary>
    Public Shared VolumeDaRiempire As Single
    Public Shared TempoDiRiempimento As Single
    ' Portata tabellare 
    Public Shared Portata9002100 As Single
    ''' <summary>
    ''' The four Portata fields are written by CalcolaPortata and read by both Verifica functions.
    ''' </summary>
    Public Shared Portata9002200 As Single
    Public Shared Portata9002300 As Single
    Public Shared Portata9002600 As Single
    ' Tipologia di booster
    Public Shared Descrizione9002100 As Single
    Public Shared Descrizione9002200 As Single
    Public Shared Descrizione9002300 As Single
    Public Shared Descrizione9002600 As Single
    ' Variabile per la selezione del Serbatoio
    Public Shared VolumeSerbatoio As Single
    ' Numero di Booster Possibili
    Public Shared Booster9002100 As Boolean
    Public Shared Booster9002200 As Boolean
    Public Shared Booster9002300 As Boolean
    Public Shared Booster9002600 As Boolean
    ' Codice del Booster selezionato
    Public Shared CodiceBoosterScelto As String
    '                         ID
    Public Shared BoosterId9002100 As Long = 10788
    Public Shared BoosterId9002200 As Long = 10789
    Public Shared BoosterId9002300 As Long = 10956
    Public Shared BoosterId9002600 As Long = 10957
    ''' <summary>
    ''' Fills all four Portata fields from the current inlet and outlet pressures. The other methods
    ''' expect these fields to be up to date, so call this again after changing either pressure.
    ''' </summary>
    Public Shared Sub CalcolaPortata()
        ' Calcolo della portata scaricata dalle pompe
        Portata9002100 = (1.88 * (PressioneInIngresso ^ 1.1) - PressioneInUscita) / 0.025
        ' The denominator 0.0577 - 0.00225*inlet stays positive across the 2 to 10 range accepted
        ' by DaiErroreBooster (0.0352 at an inlet of 10). It would reach zero at an inlet of about
        ' 25.6.
        Portata9002200 = (2.71 * (PressioneInIngresso ^ 0.92) - PressioneInUscita) / (0.0577 - 0.00225 * PressioneInIngresso)
        Portata9002300 = (2.05 * PressioneInIngresso ^ 1.1 - PressioneInUscita) / (0.0104 + 0.0008 * PressioneInIngresso)
        ' Linear in the inlet pressure: inlet 4 and outlet 6 give (9.8 - 6)/0.0172 ≈ 220.9.
        Portata9002600 = (2.45 * PressioneInIngresso - PressioneInUscita) / 0.0172
    End Sub
    ''' <summary>
    ''' The checks run in this order, and the first one that fails sets the code, so 0 means all
    ''' checks passed. Boundaries are inclusive: an inlet of exactly 2 or 10 passes, and an inlet of
    ''' 4 passes with an outlet of 8 but returns 5 with an outlet of 9.
    ''' </summary>
    Public Shared Function DaiErroreBooster() As Integer
        ' Ritorna il tipo di errore
        Dim TipoErrore As Integer = 0
        If PressioneInIngresso < 2 Then
            TipoErrore = 2 ' La pressione di ingresso dei Booster deve essere superiore ai 2 BAR
        ElseIf PressioneInIngresso > 10 Then
            TipoErrore = 3 ' La pressione di ingresso dei Booster deve essere inferiore ai 10 BAR
        ElseIf PressioneInUscita <= PressioneInIngresso Then
            TipoErrore = 4 ' LA pressione di uscita deve essere maggiore della pressione di Ingresso pi? della pressione delle line
        ElseIf PressioneInUscita > 2 * PressioneInIngresso Then
            TipoErrore = 5 ' La pressione di uscita non deve superare 2 volte la pressione in ingresso 
        End If
        Return TipoErrore
    End Function
    ''' <summary>
    ''' Compares the model's flow from CalcolaPortata with PortataRichiesta, so CalcolaPortata must
    ''' have run with the current pressures. An equal flow passes, and a code matching no Case keeps
    ''' the default False. Curva is only read here, even though it is passed ByRef.
    ''' </summary>
    Public Shared Function VerificaPortataTabellare(ByRef Curva As String) As Boolean
        ' Ritorna la compatibilita del Booster in merito alla richiesta della portata
        Dim Test As Boolean = False 'impostata di default a false
        Select Case Curva
            Case "9002100"
                If Portata9002100 >= PortataRichiesta Then
                    Test = True
                Else
                    Test = False
                End If
            Case "9002200"
                If Portata9002200 >= PortataRichiesta Then
                    Test = True
                Else
                    Test = False
                End If
            Case "9002300"
                If Portata9002300 >= PortataRichiesta Then
                    Test = True
                Else
                    Test = False
                End If
            Case "9002600"
                If Portata9002600 >= PortataRichiesta Then
                    Test = True
                Else
                    Test = False
                End If
        End Select
        Return Test
    End Function
    ''' <summary>
    ''' Builds a Lagrange polynomial through the Curva rows for the current inlet pressure, using
    ''' the flow column as nodes and the third column as values. It evaluates the polynomial at the
    ''' model's CalcolaPortata flow and returns True when the result is at least PressioneInUscita.
    ''' </summary>
    Public Shared Function VerificaPortata(ByRef Curva As String) As Boolean
        ' Ritorna la copatibilit? della portata del booster con la richiesta idraulica in funzione della pressione di ingresso e di uscita
        Dim Check As Boolean = False ' inizializzata a impostata di default a false
        ' Dichiarazione delle variabili
        Dim a As Integer
        Dim b As Integer
        Dim k As Integer
        Dim Qmin(0 To 20) As Single
        Dim Pmin(0 To 20) As Single
        Dim Portata As Single
        Dim n As Integer
        Dim IndiceP As Integer
        Dim Qmax(0 To 20) As Single
        Dim Pmax(0 To 20) As Single
        Dim Pressione As Single
        Dim Q As Single
        Dim P As Single
        ' Index 0 of the work arrays is never used. Slots 1 to 20 start at the 10000 sentinel so
        ' that unfilled slots can be told apart from copied rows.
        IndiceP = 0 ' indicizazione della pressione
        For n = 1 To 20 'inizializzazione dei valori delle portate minime e massime
            Qmax(n) = 10000
            Pmax(n) = 10000
            Qmin(n) = 10000
            Pmin(n) = 10000
        Next n
        ' Selezione della curvaProcedura
        ' Estrazione dei valori in pressione 
        Select Case Curva
            Case "9002100"
                For n = 0 To Curva9002100.GetUpperBound(0)
                    P = Curva9002100(n, 0)
                    Q = Curva9002100(n, 1)
                    Pressione = Curva9002100(n, 2)
                    ' This is an exact Single equality. An inlet of 3.5 matches no row, leaving b
                    ' and Portata at 0, so the final check then passes only for an outlet pressure
                    ' of 0 or less.
                    If P = PressioneInIngresso Then
                        IndiceP = IndiceP + 1
                        Qmax(IndiceP) = Q
                        Pmax(IndiceP) = Pressione
                    End If
                Next n
                ' Individuazione delle pressioni massime
                b = 0
                For n = 20 To 1 Step -1
                    If Qmax(n) <> 10000 And Pmax(n) <> 10000 Then
                        b = b + 1
                        Qmin(b) = Qmax(n)
                        Pmin(b) = Pmax(n)
                    End If
                Next n
                ' Interpolazione della portata 
                Portata = 0
                For a = 1 To b
                    Q = Pmin(a)
                    For k = 1 To b
                        If k <> a Then
                            ' Two rows with the same flow at one pressure would make this
                            ' denominator zero. With Single arithmetic that yields Infinity or NaN
                            ' instead of an exception.
                            Q = Q * ((Portata9002100 - Qmin(k)) / (Qmin(a) - Qmin(k)))
                        End If
                    Next k
                    Portata = Portata + Q
                Next a
            Case "9002200"
                For n = 0 To Curva9002200.GetUpperBound(0)
                    P = Curva9002200(n, 0)
                    Q = Curva9002200(n, 1)
                    Pressione = Curva9002200(n, 2)
                    If P = PressioneInIngresso Then
                        IndiceP = IndiceP + 1
                        Qmax(IndiceP) = Q
                        Pmax(IndiceP) = Pressione
                    End If
                Next n
                ' Individuazione delle pressioni massime
                b = 0
                For n = 20 To 1 Step -1
                    If Qmax(n) <> 10000 And Pmax(n) <> 10000 Then
                        b = b + 1
                        Qmin(b) = Qmax(n)
                        Pmin(b) = Pmax(n)
                    End If
                Next n
                ' Interpolazione della portata 
                Portata = 0
                For a = 1 To b
                    Q = Pmin(a)
                    For k = 1 To b
                        If k <> a Then
                            Q = Q * ((Portata9002200 - Qmin(k)) / (Qmin(a) - Qmin(k)))
                        End If
                    Next k
                    Portata = Portata + Q
                Next a
            ' Same steps as the 9002100 case. With five to seven rows at one pressure, the
            ' polynomial has degree four to six and extrapolates when the computed flow lies
            ' outside that pressure's flow range.
            Case "9002300"
                For n = 0 To Curva9002300.GetUpperBound(0)
                    P = Curva9002300(n, 0)
                    Q = Curva9002300(n, 1)
                    Pressione = Curva9002300(n, 2)
                    If P = PressioneInIngresso Then
                        IndiceP = IndiceP + 1
                        Qmax(IndiceP) = Q
                        Pmax(IndiceP) = Pressione
                    End If
                Next n
                ' Individuazione delle pressioni massime
                b = 0
                For n = 20 To 1 Step -1
                    If Qmax(n) <> 10000 And Pmax(n) <> 10000 Then
                        b = b + 1
                        Qmin(b) = Qmax(n)
                        Pmin(b) = Pmax(n)
                    End If
                Next n
                ' Interpolazione della portata 
                Portata = 0
                For a = 1 To b
                    Q = Pmin(a)
                    For k = 1 To b
                        If k <> a Then
                            Q = Q * ((Portata9002300 - Qmin(k)) / (Qmin(a) - Qmin(k)))
                        End If
                    Next k
                    Portata = Portata + Q
                Next a
            Case "9002600"
                For n = 0 To Curva9002600.GetUpperBound(0)
                    P = Curva9002600(n, 0)
                    Q = Curva9002600(n, 1)
                    Pressione = Curva9002600(n, 2)
                    If P = PressioneInIngresso Then
                        IndiceP = IndiceP + 1
                        Qmax(IndiceP) = Q
                        Pmax(IndiceP) = Pressione
                    End If
                Next n
                ' Individuazione delle pressioni massime
                b = 0
                For n = 20 To 1 Step -1
                    If Qmax(n) <> 10000 And Pmax(n) <> 10000 Then
                        b = b + 1
                        Qmin(b) = Qmax(n)
                        Pmin(b) = Pmax(n)
                    End If
                Next n
                ' Interpolazione della portata 
                Portata = 0
                For a = 1 To b
                    Q = Pmin(a)
                    For k = 1 To b
                        If k <> a Then
                            Q = Q * ((Portata9002600 - Qmin(k)) / (Qmin(a) - Qmin(k)))
                        End If
                    Next k
                    Portata = Portata + Q
                Next a
        End Select
        ' A Curva string matching no Case skips every branch, so Portata is still its default 0
        ' here.
        If Portata >= PressioneInUscita Then
            Check = True
        End If
        Return Check
    End Function
    ''' <summary>
    ''' Evaluates a Lagrange polynomial through every row of the chosen Riempimento table, with the
    ''' ratio column as nodes and the first column as values. It does this once at the initial and
    ''' once at the final outlet/inlet ratio, then scales the difference by VolumeDaRiempire.
    ''' </summary>
    Public Shared Function DaiTempo(ByRef Curva As String) As Single
        ' Calcola il tempo di riempimento 
        Dim a As Integer
        Dim b As Integer
        Dim k As Integer
        Dim PortataSingola(0 To 20) As Single
        Dim PercentualeSingola(0 To 20) As Single
        Dim Portata As Single
        Dim n As Integer
        Dim QmaxTot As Single
        Dim QminTot As Single
        Dim RapportoIniziale As Single
        Dim RapportoFinale As Single
        Dim Qmin(0 To 20) As Single
        Dim Qmax(0 To 20) As Single
        Dim Pmin(0 To 20) As Single
        Dim Pmax(0 To 20) As Single
        Dim Pressione As Single
        Dim IndiceP As Integer
        Portata = 0
        ' Both ratios divide by PressioneInIngresso. A zero inlet gives Infinity or NaN here
        ' rather than an exception.
        RapportoIniziale = PressioneInUscitaIniziale / PressioneInIngresso
        RapportoFinale = PressioneInUscitaFinale / PressioneInIngresso
        IndiceP = 0
        For n = 1 To 20
            Pmin(n) = 10000
            Qmin(n) = 10000
            PortataSingola(n) = 0
            PercentualeSingola(n) = 0
        Next n
        ' Selezione della curva 
        Select Case Curva
            Case "9002100"
                For n = 0 To Riempimento9002100.GetUpperBound(0)
                    Pressione = Riempimento9002100(n, 0)
                    Portata = Riempimento9002100(n, 1)
                    ' Unlike VerificaPortata, nothing is filtered and every row is taken, so
                    ' IndiceP reaches the table's row count. A table longer than 20 rows would
                    ' index past the arrays and throw.
                    IndiceP = IndiceP + 1
                    Qmin(IndiceP) = Portata
                    Pmin(IndiceP) = Pressione
                Next n
                b = 0
                ' Copies in ascending order and skips slots still holding the 10000 sentinel, so b
                ' ends equal to the row count. The {0, 0} row is kept.
                For n = 1 To 20
                    If Qmin(n) <> 10000 And Pmin(n) <> 10000 Then
                        b = b + 1
                        PortataSingola(b) = Qmin(n)
                        PercentualeSingola(b) = Pmin(n)
                    End If
                Next n
                ' QmaxTot receives the value at the initial ratio and QminTot the value at the
                ' final ratio; the result uses QminTot minus QmaxTot.
                QmaxTot = 0
                QminTot = 0
                For a = 1 To b
                    Portata = PercentualeSingola(a)
                    For k = 1 To b
                        If k <> a Then
                            ' Lagrange basis factor: the product is 1 at this row's node and 0 at
                            ' every other node. A ratio that equals a node exactly therefore
                            ' returns that row's first column.
                            Portata = Portata * ((RapportoIniziale - PortataSingola(k)) / (PortataSingola(a) - PortataSingola(k)))
                        End If
                    Next k
                    QmaxTot = QmaxTot + Portata
                Next a
                For a = 1 To b
                    Portata = PercentualeSingola(a)
                    For k = 1 To b
                        If k <> a Then
                            Portata = Portata * ((RapportoFinale - PortataSingola(k)) / (PortataSingola(a) - PortataSingola(k)))
                        End If
                    Next k
                    QminTot = QminTot + Portata
                Next a
            Case "9002200"
                For n = 0 To Riempimento9002200.GetUpperBound(0)
                    Pressione = Riempimento9002200(n, 0)
                    Portata = Riempimento9002200(n, 1)
                    IndiceP = IndiceP + 1
                    Qmin(IndiceP) = Portata
                    Pmin(IndiceP) = Pressione
                Next n
                b = 0
                For n = 1 To 20
                    If Qmin(n) <> 10000 And Pmin(n) <> 10000 Then
                        b = b + 1
                        PortataSingola(b) = Qmin(n)
                        PercentualeSingola(b) = Pmin(n)
                    End If
                Next n
                QmaxTot = 0
                QminTot = 0
                For a = 1 To b
                    Portata = PercentualeSingola(a)
                    For k = 1 To b
                        If k <> a Then
                            Portata = Portata * ((RapportoIniziale - PortataSingola(k)) / (PortataSingola(a) - PortataSingola(k)))
                        End If
                    Next k
                    QmaxTot = QmaxTot + Portata
                Next a
                For a = 1 To b
                    Portata = PercentualeSingola(a)
                    For k = 1 To b
                        If k <> a Then
                            Portata = Portata * ((RapportoFinale - PortataSingola(k)) / (PortataSingola(a) - PortataSingola(k)))
                        End If
                    Next k
                    QminTot = QminTot + Portata
                Next a
            ' This table's nodes run up to 2.05, so every ratio up to the limit of 2 falls inside
            ' its range.
            Case "9002300"
                For n = 0 To Riempimento9002300.GetUpperBound(0)
                    Pressione = Riempimento9002300(n, 0)
                    Portata = Riempimento9002300(n, 1)
                    IndiceP = IndiceP + 1
                    Qmin(IndiceP) = Portata
                    Pmin(IndiceP) = Pressione
                Next n
                b = 0
                For n = 1 To 20
                    If Qmin(n) <> 10000 And Pmin(n) <> 10000 Then
                        b = b + 1
                        PortataSingola(b) = Qmin(n)
                        PercentualeSingola(b) = Pmin(n)
                    End If
                Next n
                QmaxTot = 0
                QminTot = 0
                For a = 1 To b
                    Portata = PercentualeSingola(a)
                    For k = 1 To b
                        If k <> a Then
                            Portata = Portata * ((RapportoIniziale - PortataSingola(k)) / (PortataSingola(a) - PortataSingola(k)))
                        End If
                    Next k
                    QmaxTot = QmaxTot + Portata
                Next a
                For a = 1 To b
                    Portata = PercentualeSingola(a)
                    For k = 1 To b
                        If k <> a Then
                            Portata = Portata * ((RapportoFinale - PortataSingola(k)) / (PortataSingola(a) - PortataSingola(k)))
                        End If
                    Next k
                    QminTot = QminTot + Portata
                Next a
            Case "9002600"
                For n = 0 To Riempimento9002600.GetUpperBound(0)
                    Pressione = Riempimento9002600(n, 0)
                    Portata = Riempimento9002600(n, 1)
                    IndiceP = IndiceP + 1
                    Qmin(IndiceP) = Portata
                    Pmin(IndiceP) = Pressione
                Next n
                b = 0
                For n = 1 To 20
                    If Qmin(n) <> 10000 And Pmin(n) <> 10000 Then
                        b = b + 1
                        PortataSingola(b) = Qmin(n)
                        PercentualeSingola(b) = Pmin(n)
                    End If
                Next n
                QmaxTot = 0
                QminTot = 0
                For a = 1 To b
                    Portata = PercentualeSingola(a)
                    For k = 1 To b
                        If k <> a Then
                            Portata = Portata * ((RapportoIniziale - PortataSingola(k)) / (PortataSingola(a) - PortataSingola(k)))
                        End If
                    Next k
                    QmaxTot = QmaxTot + Portata
                Next a
                For a = 1 To b
                    Portata = PercentualeSingola(a)
                    For k = 1 To b
                        If k <> a Then
                            Portata = Portata * ((RapportoFinale - PortataSingola(k)) / (PortataSingola(a) - PortataSingola(k)))
                        End If
                    Next k
                    QminTot = QminTot + Portata
                Next a
        End Select
        ' Worked example: Riempimento9002100 with inlet 5, initial outlet 5 and final outlet 10
        ' gives ratios 1 and 2. These are nodes returning 7.5 and 30, so a volume of 2 gives
        ' 2*(30-7.5)/10 = 4.5. A code matching no Case leaves both totals at 0, so the function
        ' returns 0.
        Portata = VolumeDaRiempire * (QminTot - QmaxTot) / 10
        ' Assigning to the function name sets the return value: 4.5 from the example above becomes
        ' 5.4. If the final ratio interpolates lower than the initial one, the returned time is
        ' negative.
        DaiTempo = Portata * 1.2
    End Function
End Class
