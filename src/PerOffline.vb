' Turns inch thread sizes written as a whole part plus a fraction into numbers so they can be
' compared, fills a list control with friction entries from the database in the language in use,
' and saves or restores the units of measure in a text file under the application's help folder.
' ScriviUnitadimisuraInUso writes column 1 of UnitaInUso one line per row, and
' LeggiUnitaDiMisuraInUso reads it back in the same order, so line k always maps to row k.
Imports System
Imports System.Data.OleDb
Imports System.IO

Public Class PerOffline

    ''' <summary>
    ''' These shared fields are process-wide state that any caller can reach; none of the methods in
    ''' this class reads or writes them.
    ''' </summary>
    Public Shared ElencoAttivita() As Long
    Public Shared NumeroAttivita As Long
    Public Shared RigaCilindroscelto1 As Integer
    Public Shared RigaCilindroScelto2 As Integer
    Public Shared RigaCilindroScelto3 As Integer
    Public Shared RigaPerUno As Integer
    Public Shared RigaPerDue As Integer
    Public Shared RigaPerTre As Integer
    Public Shared RigaPerUnoC As Integer
    Public Shared RigaPerDueC As Integer
    Public Shared RigaPerTreC As Integer
    Public Shared StatoProgetto As String
    Public Shared AlesaggioSenzaAmmortizzo As Single
    Public Shared AlesaggioConAmmorizzoPneumatico As Single
    Public Shared AlesaggioConAmmortizzoEsterno As Single
    Public Shared VietaScaricoRapido As Integer
    Public Shared Portata As Single
    Public Shared CodiceValvola As Long
    Public Shared Pressione As Single
    Public Shared PortataNa As Single
    Public Shared PortatEs As Single
    Public Shared CodiceValvolaNA As Long
    Public Shared CodiceValvolaEs As Long
    Public Shared DiametroNominaleRiga1c As Single
    Public Shared TipologiaRiga1c As String
    Public Shared DiametroNominaleRiga2c As Single
    Public Shared TipologiaRiga2c As String
    Public Shared DiametroNominaleRiga3c As Single
    Public Shared TipologiaRiga3c As String
    Public Shared DiametroNominale As String
    Public Shared Tipologia As String
    Public Shared SerieDiProdottoC As String
    Public Shared IdFamigliaScelta As Integer
    Public Shared AlesaggioPerScelta As Single
    Public Shared CorsaPerScelta As Single
    Public Shared ConAmmortizzoPerScelta As Boolean
    Public Shared PrimaRIgaFamigliaCIlindri As Integer
    Public Shared FamigliaValvolaSelezionata1 As String
    Public Shared FamigliaValvolaSelezionata2 As String
    Public Shared FamigliaValvolaSelezionata3 As String
    Public Shared NumeroDiCIlindro As Integer
    Public Shared ChiavePerSceltaGruppo As String
    Public Shared InSelezioneCilindro As Boolean
    Public Shared InSelezioneGruppo As Boolean
    Public Shared GruppoInSelezione As String
    Public Shared ColonnaSelezioneGruppo As Integer
    Public Shared InSelezioneOne As Boolean
    Public Shared GruppTagliaPerScelta As String
    Public Shared GruppFilettoPerScelta As String
    Public Shared GruppElementoPerScelta As String
    Public Shared GruppPressionePerScelta As String
    Public Shared GruppEsisteValvolaPerScelta As Boolean
    Public Shared GruppEsistePressostatoPerScelta As Boolean
    Public Shared GruppEsisteAprPerScelta As Boolean
    Public Shared Desterno As Single
    Public Shared DesternoEs As Single
    Public Shared DesternoNa As Single
    Public Shared PortataVavola As Single
    Public Shared PortataVavolaNa As Single
    Public Shared PortataVavolaEs As Single
    Public Shared DescrizioneValvolaSelezionata1 As String
    Public Shared DescrizioneValvolaSelezionata2 As String
    Public Shared DescrizioneValvolaSelezionata3 As String
    Public Shared MinimoTuboEsterno As Single


    ''' <summary>
    ''' Each size is parsed as an optional whole-inch part before the first space, plus either a
    ''' fraction "n/d" or a plain number, and the result is True when the tested size is at least
    ''' the minimum. Example: minimum "3/8"" gives 0.375 and tested "1 1/4"" gives 1 + 0.25 = 1.25,
    ''' so the result is True.
    ''' </summary>
    Public Shared Function VerificaFilettoOne(ByVal FilettoMinimo As String, ByVal FilettoInTest As String) As Boolean
        Dim InIZIO As Integer
        Dim s As String
        Dim DenominatoreSomma As Single
        Dim SommaCalcolata As Single
        Dim FilettoEsteso As Single
        Dim NumeratoreSomma As Single
        Dim rit As Boolean
        'Elaborazione filetto Minimo
        rit = False
        s = Trim(FilettoMinimo)
        ' Quotes are removed before splitting so that a trailing inch mark does not end up in the
        ' denominator text.
        s = Replace(s, Chr(34), "")
        InIZIO = InStr(s, " ")
        If InIZIO <> 0 Then
            ' Assigning text to a Single relies on implicit conversion, so a piece that is not a
            ' number raises a conversion error instead of making the function return False.
            FilettoEsteso = Mid(s, 1, InIZIO - 1)
            s = Mid(s, InIZIO + 1)
        End If
        InIZIO = InStr(s, "/")
        If InIZIO <> 0 Then
            NumeratoreSomma = Mid(s, 1, InIZIO - 1)
            DenominatoreSomma = Mid(s, InIZIO + 1)
            FilettoEsteso += NumeratoreSomma / DenominatoreSomma
        Else
            NumeratoreSomma = s
            FilettoEsteso += NumeratoreSomma
        End If
        s = Trim(FilettoInTest)
        InIZIO = InStr(s, " ")
        If InIZIO <> 0 Then
            SommaCalcolata = Mid(s, 1, InIZIO - 1)
            s = Mid(s, InIZIO + 1)
        End If
        ' For the tested size the whole part is split off before quotes are removed, so only the
        ' fractional text is cleaned here.
        s = Replace(s, Chr(34), "")
        InIZIO = InStr(s, "/")
        If InIZIO <> 0 Then
            NumeratoreSomma = Mid(s, 1, InIZIO - 1)
            DenominatoreSomma = Mid(s, InIZIO + 1)
            SommaCalcolata += NumeratoreSomma / DenominatoreSomma
        Else
            NumeratoreSomma = s
            SommaCalcolata += NumeratoreSomma
        End If
        ' Equal sizes count as acceptable.
        If SommaCalcolata >= FilettoEsteso Then rit = True
        Return rit
    End Function


    ''' <summary>
    ''' Uses the same parsing and comparison as VerificaFilettoOne, but first resets both totals to
    ''' zero explicitly, and the tested size passes when its value is greater than or equal to the
    ''' minimum.
    ''' </summary>
    Public Shared Function VerificaFiletto(ByVal FilettoMinimo As String, ByVal FilettoInTest As String, ByVal Taglia As String) As Boolean
        Dim InIZIO As Integer
        Dim s As String
        Dim ss As String
        Dim SommaCalcolata As Single
        Dim RifDenominatoreSomma As Single
        Dim RifSommaCalcolata As Single
        Dim NumeratoreSomma As Single
        Dim rit As Boolean
        'Elaborazione filetto Minimo
        rit = False
        SommaCalcolata = 0
        RifSommaCalcolata = 0
        s = Trim(FilettoMinimo)
        s = Replace(s, Chr(34), "")
        'E' possibile che il filetto non abbia la struttura Pollici / frazione, ma le ultime
        'versioni abbiano solo i pollici
        'Dobbiamo gestire anche questo caso
        InIZIO = InStr(s, " ")
        If InIZIO <> 0 Then
            SommaCalcolata = Mid(s, 1, InIZIO - 1)
            s = Mid(s, InIZIO + 1)
        End If

        InIZIO = InStr(s, "/")
        If InIZIO <> 0 Then
            NumeratoreSomma = Mid(s, 1, InIZIO - 1)
            RifDenominatoreSomma = Mid(s, InIZIO + 1)
            SommaCalcolata = SommaCalcolata + (NumeratoreSomma / RifDenominatoreSomma)
        Else
            NumeratoreSomma = s
            SommaCalcolata = SommaCalcolata + NumeratoreSomma
        End If
        s = Trim(FilettoInTest)
        InIZIO = InStr(s, " ")
        If InIZIO <> 0 Then
            ss = Mid(s, 1, InIZIO - 1)
            ' The whole part goes through the string ss before it is converted to Single.
            RifSommaCalcolata = ss
            s = Mid(s, InIZIO + 1)
        End If
        s = Replace(s, Chr(34), "")
        InIZIO = InStr(s, "/")
        If InIZIO <> 0 Then
            NumeratoreSomma = Mid(s, 1, InIZIO - 1)
            RifDenominatoreSomma = Mid(s, InIZIO + 1)
            RifSommaCalcolata = RifSommaCalcolata + (NumeratoreSomma / RifDenominatoreSomma)
        Else
            NumeratoreSomma = s
            RifSommaCalcolata = RifSommaCalcolata + NumeratoreSomma
        End If
        ' Example: minimum "1/2"" is 0.5 and tested "3/8"" is 0.375, so the result is False.
        If RifSommaCalcolata >= SommaCalcolata Then
            rit = True
        End If
        Return rit
    End Function

    ''' <summary>
    ''' Opens a new connection from the EasySizer connection string and reads every row of attriti
    ''' ordered by id. A blank item is added first, then one text item per row is appended to
    ''' Elemento.Items. Elemento is late bound, so any object that exposes Items.Add works, and the
    ''' function always returns True.
    ''' </summary>
    Public Shared Function PrelevaAttriti(ByVal Elemento As Object) As Boolean
        Dim DbC As OleDbConnection
        Dim Conn2 As String
        Dim stringasql As String
        Dim DbCmd As OleDbCommand
        Dim Ctr As Integer
        Dim RsAttriti As OleDbDataReader
        Dim rit As Boolean
        rit = True
        Conn2 = Connessioni.DaiConnessioneEasySizer()
        DbC = New OleDbConnection(Conn2)
        DbC.Open()
        stringasql = "SELECT * from attriti order by id"

        DbCmd = New OleDbCommand(stringasql, DbC)
        RsAttriti = DbCmd.ExecuteReader
        Ctr = 0

        Elemento.Items.Add("")
        Ctr += 1
        While RsAttriti.Read
            ' Each item reads "id description friction". Only "It" and "En" add any text, so with
            ' any other language only the blank item is added.
            Select Case Traduci.LinguaInUso
                Case "It"
                    Elemento.items.add(RsAttriti("id") & " " & RsAttriti("descrizione") & " " & RsAttriti("attrito"))
                Case "En"
                    Elemento.items.add(RsAttriti("id") & " " & RsAttriti("descrizioneinglese") & " " & RsAttriti("attrito"))
            End Select
            Ctr += 1
        End While
        RsAttriti.Close()
        DbC.Close()

        Return rit
    End Function

    ''' <summary>
    ''' Fills column 1 of UnitaInUso either from the saved file or from the standard units, and
    ''' always returns True.
    ''' </summary>
    Public Shared Function LeggiUnitaDiMisuraInUso() As Boolean
        Dim NomeFile As String
        Dim sr As StreamReader
        Dim Riga As String
        Dim Ctr As Integer
        Dim rit As Boolean
        NomeFile = Application.StartupPath & "\\help\\unimis.txt"
        rit = True
        ' Dir returns an empty string when the file does not exist, and in that case the standard
        ' units are copied row by row, so a missing file means the default units are used.
        If Dir(NomeFile) = "" Then
            For Ctr = 0 To Unitamisura.UnitaInUso.GetUpperBound(0)
                Unitamisura.UnitaInUso(Ctr, 1) = Unitamisura.UnitaStandard(Ctr, 1)
            Next
        Else
            sr = File.OpenText(NomeFile)

            Ctr = 0
            ' Line k goes into row k. The file must not have more lines than UnitaInUso has rows,
            ' or the indexing fails. With fewer lines, the rows after the last one keep their
            ' previous values.
            While sr.Peek() <> -1
                Riga = sr.ReadLine()
                Unitamisura.UnitaInUso(Ctr, 1) = Riga
                Ctr += 1
            End While
            sr.Close()
        End If
        Return rit
    End Function

    ''' <summary>
    ''' Overwrites the file with one line per row of column 1, from top to bottom, which is the
    ''' layout that LeggiUnitaDiMisuraInUso reads back. The function always returns True.
    ''' </summary>
    Public Shared Function ScriviUnitadimisuraInUso() As Boolean
        Dim NomeFile As String
        Dim sw As StreamWriter
        Dim Ctr As Integer
        Dim rit As Boolean
        NomeFile = Application.StartupPath & "\\help\\unimis.txt"
        rit = True

        ' CreateText replaces any existing file, so settings from an earlier save are lost even if
        ' this write stops partway.
        sw = File.CreateText(NomeFile)
        For Ctr = 0 To Unitamisura.UnitaInUso.GetUpperBound(0)
            sw.WriteLine(Unitamisura.UnitaInUso(Ctr, 1))
        Next
        sw.Close()
        Return rit
    End Function

End Class
