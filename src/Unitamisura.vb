''' <summary>
''' Units of measure. CylinderSizer computes in the standard units (column 1 of UnitaStandard);
''' the forms show and read values in the units in use (column 1 of UnitaInUso, empty until
''' AssegnaUnitaStandard or PerOffline.LeggiUnitaDiMisuraInUso fills it). Rows never change order,
''' so help\unimis.txt stores column 1 one line a row.
''' </summary>
Public Class Unitamisura

    Public Shared UnitaStandard(,) As String = { _
        {"Forza", "N"}, {"Corsa", "mm"}, {"Pressione", "bar"}, {"Lunghezza", "mm"}, {"Massa", "kg"}, _
        {"Angolo", "°"}, {"Velocità", "m/s"}, {"Tempo", "s"}, {"Portata", "Nl/min"}, {"Diametro", "mm"}}

    Public Shared UnitaInUso(9, 1) As String

    ''' <summary>
    ''' The units each quantity can be shown in: quantity, unit, how many standard units one unit
    ''' is worth, and the decimals to show. The standard unit of each quantity has factor 1.
    ''' </summary>
    Public Shared Conversioni(,) As Object = { _
        {"Forza", "N", 1.0, 0}, {"Forza", "kgf", 9.80665, 1}, {"Forza", "lbf", 4.448222, 1}, _
        {"Corsa", "mm", 1.0, 0}, {"Corsa", "in", 25.4, 2}, _
        {"Pressione", "bar", 1.0, 2}, {"Pressione", "psi", 0.0689476, 1}, {"Pressione", "MPa", 10.0, 3}, _
        {"Lunghezza", "mm", 1.0, 0}, {"Lunghezza", "m", 1000.0, 3}, {"Lunghezza", "ft", 304.8, 2}, _
        {"Massa", "kg", 1.0, 2}, {"Massa", "lb", 0.45359237, 2}, _
        {"Angolo", "°", 1.0, 1}, {"Angolo", "rad", 180.0 / Math.PI, 3}, _
        {"Velocità", "m/s", 1.0, 2}, {"Velocità", "ft/s", 0.3048, 2}, _
        {"Tempo", "s", 1.0, 2}, {"Tempo", "ms", 0.001, 0}, _
        {"Portata", "Nl/min", 1.0, 0}, {"Portata", "scfm", 28.3168, 1}, {"Portata", "Nm3/h", 1000.0 / 60.0, 1}, _
        {"Diametro", "mm", 1.0, 0}, {"Diametro", "in", 25.4, 2}}

    Public Shared Sub AssegnaUnitaStandard()
        Dim Ctr As Integer
        For Ctr = 0 To UnitaStandard.GetUpperBound(0)
            UnitaInUso(Ctr, 0) = UnitaStandard(Ctr, 0)
            UnitaInUso(Ctr, 1) = UnitaStandard(Ctr, 1)
        Next
    End Sub

    Public Shared Function IndiceGrandezza(ByVal Grandezza As String) As Integer
        Dim Ctr As Integer
        For Ctr = 0 To UnitaStandard.GetUpperBound(0)
            If UnitaStandard(Ctr, 0) = Grandezza Then Return Ctr
        Next
        Return -1
    End Function

    ''' <summary>The row of Conversioni for a unit of a quantity, or -1.</summary>
    Private Shared Function IndiceUnita(ByVal Grandezza As String, ByVal Unita As String) As Integer
        Dim Ctr As Integer
        For Ctr = 0 To Conversioni.GetUpperBound(0)
            If Conversioni(Ctr, 0) = Grandezza And Conversioni(Ctr, 1) = Unita Then Return Ctr
        Next
        Return -1
    End Function

    Public Shared Function DaiUnitaStandard(ByVal Grandezza As String) As String
        Dim Indice As Integer = IndiceGrandezza(Grandezza)
        If Indice < 0 Then Return ""
        Return UnitaStandard(Indice, 1)
    End Function

    ''' <summary>The unit in use; the standard one while none is set for the quantity.</summary>
    Public Shared Function DaiUnitaInUso(ByVal Grandezza As String) As String
        Dim Indice As Integer = IndiceGrandezza(Grandezza)
        If Indice < 0 Then Return ""
        If UnitaInUso(Indice, 1) = "" Then Return UnitaStandard(Indice, 1)
        Return UnitaInUso(Indice, 1)
    End Function

    ''' <summary>Decimals of a unit; 2 for a value with no unit, such as a friction coefficient.</summary>
    Private Shared Function DaiDecimali(ByVal Grandezza As String, ByVal Unita As String) As Integer
        Dim Indice As Integer = IndiceUnita(Grandezza, Unita)
        If Indice < 0 Then Return 2
        Return Conversioni(Indice, 3)
    End Function

    Public Shared Function DaiDecimaliUnita(ByVal Grandezza As String) As Integer
        Return DaiDecimali(Grandezza, DaiUnitaInUso(Grandezza))
    End Function

    Public Shared Function DaiDecimaliUnitaStandard(ByVal Grandezza As String) As Integer
        Return DaiDecimali(Grandezza, DaiUnitaStandard(Grandezza))
    End Function

    ''' <summary>
    ''' Risultato = Valore converted from UnitaDa to UnitaA, two units of Grandezza; Valore is not
    ''' changed. Equal units, or a unit the quantity does not have, give the value unchanged.
    ''' </summary>
    Public Shared Sub ConvertiUnitaDiMIsura(ByVal Grandezza As String, ByVal UnitaDa As String, ByVal UnitaA As String, ByVal Valore As Single, ByRef Risultato As Single)
        Dim Da As Integer = IndiceUnita(Grandezza, UnitaDa)
        Dim A As Integer = IndiceUnita(Grandezza, UnitaA)
        If UnitaDa = UnitaA Or Da < 0 Or A < 0 Then
            Risultato = Valore
        Else
            Risultato = CDbl(Valore) * Conversioni(Da, 2) / Conversioni(A, 2)
        End If
    End Sub

    ''' <summary>A value in standard units as text in the unit in use, with its decimals and no group separators.</summary>
    Public Shared Function MostraInUso(ByVal Grandezza As String, ByVal Valore As Single) As String
        Dim Risultato As Single
        ConvertiUnitaDiMIsura(Grandezza, DaiUnitaStandard(Grandezza), DaiUnitaInUso(Grandezza), Valore, Risultato)
        Return FormatNumber(Risultato, DaiDecimaliUnita(Grandezza), TriState.True, TriState.False, TriState.False)
    End Function

    ''' <summary>Text typed in the unit in use as a value in standard units; "." and "," both mark decimals, empty is 0.</summary>
    Public Shared Function LeggiInUso(ByVal Grandezza As String, ByVal Testo As String) As Single
        Dim Risultato As Single
        ConvertiUnitaDiMIsura(Grandezza, DaiUnitaInUso(Grandezza), DaiUnitaStandard(Grandezza), Val(Replace(Testo, ",", ".")), Risultato)
        Return Risultato
    End Function

    ''' <summary>
    ''' LeggiInUso rounded to the standard unit's decimals, so a value shown rounded in another unit
    ''' reads back as it was (BoosterClasse1.VerificaPortata matches the inlet pressure exactly, so
    ''' 58 psi must come back as 4 bar, not 3.99896). A quantity not known here (the volume) is
    ''' taken as typed, to 2 decimals.
    ''' </summary>
    Public Shared Function LeggiInUsoArrotondato(ByVal Grandezza As String, ByVal Testo As String) As Single
        Return Math.Round(LeggiInUso(Grandezza, Testo), DaiDecimaliUnitaStandard(Grandezza))
    End Function

    ''' <summary>
    ''' Whether a value in standard units is one the sizing formulas can take: pressure above
    ''' 0.4/0.7 bar (CylinderSizer.CalcolaDiametroMinimo), stroke time above 0.12 s (the peak flow
    ''' divides by Tempo - 0.12), stroke, tube length and speed not negative, angle within ±90°.
    ''' </summary>
    Public Shared Function VerificaDatoInInput(ByVal Grandezza As String, ByVal Valore As Single) As Boolean
        Select Case Grandezza
            Case "Pressione"
                Return Valore > 0.4 / 0.7
            Case "Tempo"
                Return Valore > 0.12
            Case "Corsa", "Lunghezza", "Velocità"
                Return Valore >= 0
            Case "Angolo"
                Return Valore >= -90 And Valore <= 90
        End Select
        Return True
    End Function

End Class
