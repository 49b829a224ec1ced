''' <summary>
''' Sizes a cylindrical tank from a cylinder's bore and stroke and two pressures, then builds a tank
''' code string from the result. All state lives in shared fields. Callers set the input pressures,
''' AlesaggioCIlindro, CorsaCilindro and AlesaggioSerbatoio, then call CalcolaSerbatoio to fill
''' VolumeSerbatoio and LunghezzaSerbatoio. Only after that do they call EstraiCodice, which reads
''' AlesaggioSerbatoio and LunghezzaSerbatoio, uses DaiQuotaBase to look up the bore in QuoteBase,
''' and checks the result against MassimaLunghezza. Every call works on the same shared fields, so
''' one sequence must finish before another sets new inputs.
''' </summary>
Public Class SerbatoiClasse1

    Public Shared TipoDiCalcolo As Integer

    'Per Tester
    Public Shared PressioneInizialeInput As Single
    Public Shared PressioneFinaleAccettabileInput As Single

    Public Shared PressioneIniziale As Single
    Public Shared PressioneFinaleAccettabile As Single

    Public Shared AlesaggioCIlindro As Single
    Public Shared CorsaCilindro As Single

    ''' <summary>
    ''' Holds cubic millimetres briefly inside CalcolaSerbatoio but is left in litres, the unit
    ''' CalcolaLunghezza expects.
    ''' </summary>
    Public Shared VolumeSerbatoio As Single
    Public Shared AlesaggioSerbatoio As Single
    Public Shared LunghezzaSerbatoio As Single
    Public Shared CodiceSerbatoio As String

    ''' <summary>
    ''' Each row is a tank bore, a base length that EstraiCodice subtracts from the tank length, and
    ''' a code that selects the prefix and suffix; all are strings, converted to Single on lookup.
    ''' </summary>
    Public Shared QuoteBase(,) As String = New String(,) {{"32", "42", "32"}, {"40", "49", "40"}, {"50", "46", "50"}, {"63", "57", "63"}, {"80", "52", "80"}, {"100", "58", "A1"}, {"125", "70", "A2"}, {"160", "80", "A3"}, {"200", "80", "A4"}}
    ''' <summary>
    ''' Each row is a tank bore and the largest rounded length difference EstraiCodice accepts
    ''' before returning Error.
    ''' </summary>
    Public Shared MassimaLunghezza(,) As Single = New Single(,) {{32, 2800}, {40, 2800}, {50, 2800}, {63, 2800}, {80, 2600}, {100, 2600}, {125, 2600}, {160, 2800}, {200, 2800}}

    ''' <summary>
    ''' Linear search on the first column; the first matching bore sets both ByRef outputs and
    ''' returns. With no match the outputs keep what the caller passed, which in EstraiCodice is 0
    ''' and an empty code.
    ''' </summary>
    Shared Sub DaiQuotaBase(ByVal Alesaggio As Single, ByRef QuotaBase As Single, ByRef KKCodice As String)


        Dim IndiceMin As Integer = 0
        Dim IndiceMax As Integer = QuoteBase.GetUpperBound(0)

        For Indice As Integer = IndiceMin To IndiceMax
            Dim AlesaggioTemp As Single = QuoteBase(Indice, 0)
            Dim LunghezzaTemp As Single = QuoteBase(Indice, 1)
            Dim CodiceTemp As String = QuoteBase(Indice, 2)
            If AlesaggioTemp = Alesaggio Then
                QuotaBase = LunghezzaTemp
                KKCodice = CodiceTemp
                Exit Sub
            End If
        Next Indice
    End Sub

    Shared Sub TestSerbatoio()

        PressioneInizialeInput = 6
        PressioneFinaleAccettabileInput = 3
        AlesaggioCIlindro = 63
        CorsaCilindro = 200
        AlesaggioSerbatoio = 80

        CalcolaSerbatoio()

        ' Held in a local of the same name, so the shared CodiceSerbatoio field is not set; with
        ' these inputs the code comes out as 128B80A113OP.
        Dim CodiceSerbatoio As String = EstraiCodice()
    End Sub

    Public Shared Sub CalcolaSerbatoio()


        ' 1 is added to each entered pressure before the ratio below is taken.
        PressioneIniziale = PressioneInizialeInput + 1
        PressioneFinaleAccettabile = PressioneFinaleAccettabileInput + 1

        Dim DiametroCilindroCm As Single = AlesaggioCIlindro / 10
        Dim CorsaCilindroCm As Single = CorsaCilindro / 10
        Dim VolumeD As Single = CylinderSizer.Pigreco * CorsaCilindroCm * DiametroCilindroCm * DiametroCilindroCm / 4
        ' Scales the cylinder volume by final / (initial − final). Equal pressures make the
        ' divisor zero and give an infinite Single, not an exception. With the TestSerbatoio
        ' values, 7 and 4 turn 198.45 × CylinderSizer.Pigreco cm³ into 264.6 ×
        ' CylinderSizer.Pigreco cm³.
        VolumeD = VolumeD * (PressioneFinaleAccettabile / (PressioneIniziale - PressioneFinaleAccettabile))
        Dim VolumeLitri As Single = VolumeD / 1000

        ' Cubic centimetres × 1000 gives cubic millimetres, matching the tank bore in millimetres
        ' on the next line.
        VolumeSerbatoio = VolumeD * 1000

        ' Length in millimetres = volume / (CylinderSizer.Pigreco × bore² / 4).
        ' CylinderSizer.Pigreco cancels, so the example gives 264600 / 1600 = 165.375.
        LunghezzaSerbatoio = VolumeSerbatoio / (CylinderSizer.Pigreco * (AlesaggioSerbatoio * AlesaggioSerbatoio / 4))
        VolumeSerbatoio = VolumeLitri
    End Sub

    ''' <summary>
    ''' Recomputes LunghezzaSerbatoio with the formula CalcolaSerbatoio uses, from a VolumeSerbatoio
    ''' in litres (× 1,000,000 to mm³) and the current AlesaggioSerbatoio.
    ''' </summary>
    Shared Sub CalcolaLunghezza()

        Dim VolumeMM3 As Single = VolumeSerbatoio * 1000000
        LunghezzaSerbatoio = VolumeMM3 / (CylinderSizer.Pigreco * (AlesaggioSerbatoio * AlesaggioSerbatoio / 4))

    End Sub

    Shared Function EstraiCodice() As String
        Dim QuotaBase As Single
        Dim Lunghezza As Integer
        Dim KKCodice As String = ""
        Dim CodiceSerbatoio As String = ""

        DaiQuotaBase(AlesaggioSerbatoio, QuotaBase, KKCodice)

        ' This difference, not the full length, is what gets encoded and checked against
        ' MassimaLunghezza; for example 165.375 − 52 = 113.375.
        Dim DeltaLunghezza As Single = LunghezzaSerbatoio - QuotaBase

        ' A3 and A4 take the W128 prefix and the other listed codes take 128; an unmatched bore
        ' leaves the prefix empty.
        Select Case KKCodice
            Case "32", "40", "50", "63", "80", "A1", "A2"
                CodiceSerbatoio = "128"
            Case "A3", "A4"
                CodiceSerbatoio = "W128"
        End Select

        CodiceSerbatoio = CodiceSerbatoio & "B"
        CodiceSerbatoio = CodiceSerbatoio & FormatNumber(AlesaggioSerbatoio, 0, TriState.True, TriState.False, TriState.True)
        CodiceSerbatoio = CodiceSerbatoio & "A"
        ' Rounds to two decimals through a formatted string; the next line then rounds to a whole
        ' number with CInt's half-to-even rule: 113.375 → 113.38 → 11338 → 113.
        Lunghezza = CInt(FormatNumber(DeltaLunghezza, 2, TriState.True, TriState.False, TriState.True) * 100)
        Lunghezza = CInt(Lunghezza / 100)
        Dim LunghezzaTotale As Integer = Lunghezza

        ' Below 1000 the value is written as three zero-padded digits: 7 → 007, 45 → 045.
        If Lunghezza < 10 Then
            CodiceSerbatoio = CodiceSerbatoio & "00" & FormatNumber(Lunghezza, 0, TriState.True, TriState.False, TriState.True)
        End If
        If Lunghezza >= 10 And Lunghezza < 100 Then
            CodiceSerbatoio = CodiceSerbatoio & "0" & FormatNumber(Lunghezza, 0, TriState.True, TriState.False, TriState.True)
        End If
        If Lunghezza >= 100 And Lunghezza < 1000 Then
            CodiceSerbatoio = CodiceSerbatoio & FormatNumber(Lunghezza, 0, TriState.True, TriState.False, TriState.True)
        End If

        ' From 1000 to 2800 a letter encodes the hundreds, from A for 1000–1099 through R for
        ' 2700–2799 and S for exactly 2800. The remainder follows as two digits, so 1234 → C34 and
        ' 1005 → A05. Values from 100 to 999 match nothing here, and above 2800 nothing is
        ' appended.
        If Lunghezza >= 100 Then
            If Lunghezza >= 1000 And Lunghezza < 1100 Then
                CodiceSerbatoio = CodiceSerbatoio & "A"
                Lunghezza = Lunghezza - 1000
            End If
            If Lunghezza >= 1100 And Lunghezza < 1200 Then
                CodiceSerbatoio = CodiceSerbatoio & "B"
                Lunghezza = Lunghezza - 1100
            End If
            If Lunghezza >= 1200 And Lunghezza < 1300 Then
                CodiceSerbatoio = CodiceSerbatoio & "C"
                Lunghezza = Lunghezza - 1200
            End If
            If Lunghezza >= 1300 And Lunghezza < 1400 Then
                CodiceSerbatoio = CodiceSerbatoio & "D"
                Lunghezza = Lunghezza - 1300
            End If
            If Lunghezza >= 1400 And Lunghezza < 1500 Then
                CodiceSerbatoio = CodiceSerbatoio & "E"
                Lunghezza = Lunghezza - 1400
            End If
            If Lunghezza >= 1500 And Lunghezza < 1600 Then
                CodiceSerbatoio = CodiceSerbatoio & "F"
                Lunghezza = Lunghezza - 1500
            End If
            If Lunghezza >= 1600 And Lunghezza < 1700 Then
                CodiceSerbatoio = CodiceSerbatoio & "G"
                Lunghezza = Lunghezza - 1600
            End If
            If Lunghezza >= 1700 And Lunghezza < 1800 Then
                CodiceSerbatoio = CodiceSerbatoio & "H"
                Lunghezza = Lunghezza - 1700
            End If
            If Lunghezza >= 1800 And Lunghezza < 1900 Then
                CodiceSerbatoio = CodiceSerbatoio & "I"
                Lunghezza = Lunghezza - 1800
            End If
            If Lunghezza >= 1900 And Lunghezza < 2000 Then
                CodiceSerbatoio = CodiceSerbatoio & "J"
                Lunghezza = Lunghezza - 1900
            End If
            If Lunghezza >= 2000 And Lunghezza < 2100 Then
                CodiceSerbatoio = CodiceSerbatoio & "K"
                Lunghezza = Lunghezza - 2000
            End If
            If Lunghezza >= 2100 And Lunghezza < 2200 Then
                CodiceSerbatoio = CodiceSerbatoio & "L"
                Lunghezza = Lunghezza - 2100
            End If
            If Lunghezza >= 2200 And Lunghezza < 2300 Then
                CodiceSerbatoio = CodiceSerbatoio & "M"
                Lunghezza = Lunghezza - 2200
            End If
            If Lunghezza >= 2300 And Lunghezza < 2400 Then
                CodiceSerbatoio = CodiceSerbatoio & "N"
                Lunghezza = Lunghezza - 2300
            End If
            If Lunghezza >= 2400 And Lunghezza < 2500 Then
                CodiceSerbatoio = CodiceSerbatoio & "O"
                Lunghezza = Lunghezza - 2400
            End If
            If Lunghezza >= 2500 And Lunghezza < 2600 Then
                CodiceSerbatoio = CodiceSerbatoio & "P"
                Lunghezza = Lunghezza - 2500
            End If
            If Lunghezza >= 2600 And Lunghezza < 2700 Then
                CodiceSerbatoio = CodiceSerbatoio & "Q"
                Lunghezza = Lunghezza - 2600
            End If
            If Lunghezza >= 2700 And Lunghezza < 2800 Then
                CodiceSerbatoio = CodiceSerbatoio & "R"
                Lunghezza = Lunghezza - 2700
            End If
            If Lunghezza = 2800 Then
                CodiceSerbatoio = CodiceSerbatoio & "S"
                Lunghezza = Lunghezza - 2800
            End If

            If Lunghezza < 10 Then
                CodiceSerbatoio = CodiceSerbatoio & "0" & FormatNumber(Lunghezza, 0, TriState.True, TriState.False, TriState.True)
            End If
            If Lunghezza >= 10 And Lunghezza < 100 Then
                CodiceSerbatoio = CodiceSerbatoio & FormatNumber(Lunghezza, 0, TriState.True, TriState.False, TriState.True)
            End If

        End If

        ' A3 and A4 get no suffix, and an unmatched bore gets none either.
        Select Case KKCodice
            Case "32", "40", "50", "63", "80", "A1", "A2"
                CodiceSerbatoio = CodiceSerbatoio & "OP"
            Case "A3", "A4"
                CodiceSerbatoio = CodiceSerbatoio & ""
        End Select


        ' Uses the rounded difference saved before the letter step; above the bore's limit the
        ' whole code becomes Error. Bores missing from the table are not checked.
        For Indice As Integer = 0 To MassimaLunghezza.GetUpperBound(0)
            If MassimaLunghezza(Indice, 0) = AlesaggioSerbatoio Then
                If MassimaLunghezza(Indice, 1) < LunghezzaTotale Then
                    CodiceSerbatoio = "Error"
                    Exit For
                End If
            End If
        Next Indice

        Return CodiceSerbatoio

    End Function

End Class
