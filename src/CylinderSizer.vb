Imports System.Math
Imports System.Data.OleDb

Public Class CylinderSizer


    ''' <summary>
    ''' Outer tube diameter chosen by SelezionaTubo or Eb80Selector.SelezionaTuboEB80 for the
    ''' cushioned-cylinder group; Desternona and DesternoEs play the same role for the Na and Es
    ''' groups, and each is passed ByRef together with the matching inner diameter field.
    ''' </summary>
    Public Shared Desterno As Single
    Public Shared Desternona As Single
    Public Shared DesternoEs As Single
    Public Shared RicalcoloEnergiaCinetica As Boolean = True
    Public Shared ForzaTeoricaDiSpintaAp As Single
    Public Shared ForzaRealeDiSpintaAp As Single
    Public Shared ForzaTeoricaDiSpintaNa As Single
    Public Shared ForzaRealeDiSpintaNa As Single
    Public Shared ForzaTeoricaDiSpintaAe As Single
    Public Shared ForzaRealeDiSpintaAe As Single
    ''' <summary>
    ''' Overwritten as a side effect every time DaiTempoESafety runs, so after any thrust
    ''' recalculation it holds the factor of the last bore looked up;
    ''' RicalcolaDatiDadiametroDefinito multiplies the kinetic energy by it.
    ''' </summary>
    Public Shared SafetyFactor As Single
    Public Shared ForzaTeoricaDiSpintaSt As Single
    Public Shared ForzaRealeDiSpintaSt As Single
    Public Shared AccelerazioneSt As Single
    Public Shared VelocitaMassimaPistoneSt As Single
    Public Shared AccelerazioneAp As Single
    Public Shared AccelerazioneNa As Single
    Public Shared AccelerazioneAe As Single
    Public Shared VelocitaMassimaPistoneAp As Single
    Public Shared VelocitaMassimaPistoneNa As Single
    Public Shared VelocitaMassimaPistoneAe As Single
    Public Shared SeparatoreDecimale As String
    Public Shared SeparatoreGruppo As String
    ''' <summary>
    ''' Read by the VerificaEnergiaCineticaAssorbibile routines: with 2, a user bore in
    ''' AlesaggioCilindro that is at least DiametroMinimo replaces DiametroMinimo and seeds the
    ''' external-cushion bore; with any other value only a DiametroMinimo smaller than
    ''' AlesaggioCilindro is normalised into that bore.
    ''' </summary>
    Public Shared MetodologiaPerSoluzione As Integer = 2
    Public Shared AlesaggioSenzaAmmortizzo As Single 'DIAMETRO TROVATO SENZA AMMORTIZZO
    Public Shared AlesaggioConAmmorizzoPneumatico As Single 'DIAMETRO TROVATO CON AMMORTIZZO PNEUMATICO
    Public Shared AlesaggioConAmmortizzoEsterno As Single ' DIAMETRO TROVATO CON AMMORTIZZO ESTERNO
    ''' <summary>
    ''' In CalcolaDiametroMinimo, True keeps the minimum bore with two decimals, while False
    ''' truncates it to a whole number.
    ''' </summary>
    Public Shared CalcolaConArr As Boolean = False
    ''' <summary>
    ''' When True, CalcolaDiametroMinimo adds 1 to the supply pressure in its denominator.
    ''' CalcolaForzaTotale resets it to False, so it must be set after that call to take effect.
    ''' </summary>
    Public Shared CalcolaConPass As Boolean
    Public Shared Debugga As Boolean
    Public Shared Abl As String
    ''' <summary>
    ''' Inputs for the force and motion calculations: external force, moving mass, stroke,
    ''' inclination angle in degrees (the formulas multiply by Pigreco / 180) and friction
    ''' coefficient, passed as arguments by the energy checks.
    ''' </summary>
    Public Shared ForzaEsterna As Single
    Public Shared Massa As Single
    Public Shared Corsadilavoro As Single
    Public Shared AngoloALfa As Single
    Public Shared Coefficientediattrito As Single
    Public Shared IndiceCoefficienteDiAttrito As Long
    ''' <summary>
    ''' Supply pressure, supply-tube length and number of curved fittings are shared by all three
    ''' valve and tube searches, so changing them between searches changes every group's result.
    ''' </summary>
    Public Shared Pressionedialimentazione As Single
    Public Shared Lunghezzatubicollegamento As Single
    Public Shared Numeroraccordicurvi As Long
    ''' <summary>
    ''' Impact-speed limit tested by VerificaVelocitaDiImpatto; a bore is accepted once its computed
    ''' impact speed is less than or equal to this value.
    ''' </summary>
    Public Shared VelocitaMassimaAmmessa As Single
    Public Shared Tempoperunacorsa As Single
    Public Shared PresenzaScaricoConvogliato As Boolean
    Public Shared ValvolaScaricoRapido As Boolean
    ''' <summary>
    ''' Passed as PresenzaScaricoRapido to the exhaust tube and exhaust valve calculations, where
    ''' True makes both drops zero. The Calcoli routines switch it on to retry a failing valve and
    ''' reset it to ValvolaScaricoRapido before moving on, so on return it tells whether the
    ''' accepted valve needed the forced dump.
    ''' </summary>
    Public Shared ValvolaScaricoRapidoForzata As Boolean
    Public Shared CalcoloAlesaggioCilindro As Long
    ''' <summary>
    ''' Bore entered by the user, with 0 meaning none. TrovaDiametroNormalizzato lets it override
    ''' the computed standard bore when it is not smaller, and the energy checks compare
    ''' DiametroMinimo against it.
    ''' </summary>
    Public Shared AlesaggioCilindro As Single
    ''' <summary>
    ''' Five-digit approximation used in every area, force and angle formula here instead of
    ''' Math.PI, so all results carry the same small offset.
    ''' </summary>
    Public Shared Pigreco As Single = 3.14159
    Public Shared VelocitaMassimaCalcolata As Single
    Public Shared VelocitaMassimaPistone As Single
    Public Shared VelocitaMassimaPistoneSenzaAmmortizzo As Single
    Public Shared VelocitaMassimaPistoneConAmmortizzoEsterno As Single
    ''' <summary>
    ''' Upper clamp applied by CalcolaAccelerazione; there is no lower clamp, so negative
    ''' accelerations pass through to the callers.
    ''' </summary>
    Public Shared MassimaAccelerazioneconsentita As Single = 50
    ''' <summary>
    ''' Returned by CalcolaAccelerazione whenever Massa is zero or negative instead of dividing by
    ''' it.
    ''' </summary>
    Public Shared AccelerazioneDiDefault As Single = 50
    ''' <summary>
    ''' Fallback returned by LeggiMassimaVelocitaDiDefault when the setup table gives no usable
    ''' value.
    ''' </summary>
    Public Shared VelocitaMassimaAmmessaDiDefault As Single = 1.5
    Public Shared TipoDiagramma As Long
    ''' <summary>
    ''' Ascending list of standard bores; the normalisation routines return the first entry not
    ''' smaller than the input, and VerificaVelocitaDiImpatto tries them in this order. The same
    ''' bores appear in column 0 of EnergiaAssorbibile and TempiDiRitardo, and lookups there use
    ''' exact equality, so a bore outside this list matches no row.
    ''' </summary>
    Public Shared DiametriNormalizzati() As Single = {8, 10, 12, 16, 20, 25, 32, 40, 50, 63, 80, 100, 125, 160, 200, 250, 320}
    'ARRAY PER LA SELEZIONE DELLE ENERGIE ASSORBIBILI
    'col 0 = alesaggio
    'col 1 = energia cinetica assorbibile senza ammortizzo
    'col 2 = energia cinetica assorbibile con ammortizzo
    Public Shared EnergiaAssorbibile(,) As Single = {{8, 0.02, 0}, _
                                                    {10, 0.03, 0}, _
                                                    {12, 0.05, 0}, _
                                                    {16, 0.07, 0.42}, _
                                                    {20, 0.093, 0.56}, _
                                                    {25, 0.12, 0.7}, _
                                                    {32, 0.4, 2.38}, _
                                                    {40, 0.7, 4.2}, _
                                                    {50, 1.17, 7}, _
                                                    {63, 2.8, 16.8}, _
                                                    {80, 5.83, 35}, _
                                                    {100, 9.33, 56}, _
                                                    {125, 14.12, 84.7}, _
                                                    {160, 23.33, 140}, _
                                                    {200, 35, 210}, _
                                                    {250, 54.7, 328.1}, _
                                                    {320, 89.6, 537.6}}

    'col 0 = alesaggio, col 1 = tempo di ritardo
    Public Shared TempiDiRitardo(,) As Single = {{8, 0.025}, _
                                                {10, 0.025}, _
                                                {12, 0.025}, _
                                                {16, 0.05}, _
                                                {20, 0.05}, _
                                                {25, 0.05}, _
                                                {32, 0.05}, _
                                                {40, 0.1}, _
                                                {50, 0.1}, _
                                                {63, 0.1}, _
                                                {80, 0.15}, _
                                                {100, 0.15}, _
                                                {125, 0.15}, _
                                                {160, 0.2}, _
                                                {200, 0.2}, _
                                                {250, 0.25}, _
                                                {320, 0.25}}
    ''' <summary>
    ''' Multiplier from theoretical to real thrust in ForzaRealeDiSpinta; changing it shifts every
    ''' acceleration, impact speed and bore choice.
    ''' </summary>
    Public Shared CorrettoreForzaReale As Single = 0.8
    ''' <summary>
    ''' Shared working values: VerificaVelocitaDiImpatto and RicalcolaDatiDadiametro overwrite
    ''' Accelerazione, while ForzaTotale is the load the Calcoli routines turn into the cylinder
    ''' pressure drop, so it must be set before they run.
    ''' </summary>
    Public Shared Accelerazione, ForzaAccelerazione, ForzaTotale As Single

    ''' <summary>
    ''' Minimum bore from CalcolaDiametroMinimo; the energy checks read it and, when
    ''' MetodologiaPerSoluzione is 2, may overwrite it with AlesaggioCilindro.
    ''' </summary>
    Public Shared DiametroMinimo As Single
    Public Shared DiametroNormalizzato As Single
    ''' <summary>
    ''' Standard bore used for the cylinder pressure drop in CalcoliCilindroConAmmortizzoPneumatico;
    ''' the Na and Es copies serve the other two search routines.
    ''' </summary>
    Public Shared NuovoDiametroNormalizzato As Single
    Public Shared VelocitaEffettiva As Single
    Public Shared EnergiaCinetica As Single


    ''' <summary>
    ''' DiametroCilindroAmmortizzoEsterno is written by the energy checks: it starts as the bore
    ''' under test, can be replaced by a normalised minimum bore, and is cleared to 0 when the input
    ''' bore itself absorbs the energy without cushioning.
    ''' </summary>
    Public Shared DiametroCilindroNoAmmortizzo As Single
    Public Shared DiametroCilindroAmmortizzoEsterno As Single
    Public Shared TipoRisultatoAmmortizzo As Long

    ''' <summary>
    ''' Valve ids filled by SelezionaValvole from index 1; index 0 comes from ReDim(0) and is not
    ''' read by the selection loops, which run from 1 to NumeroValvoleSelezionate.
    ''' </summary>
    Public Shared ValvoleSelezionate() As Long
    Public Shared NumeroValvoleSelezionate As Long
    ''' <summary>
    ''' Average and peak flow, normally from CalcolaPortataMassimaEMedia; PortataMassima drives
    ''' valve selection and every pressure-drop formula in the cushioned-cylinder routine.
    ''' </summary>
    Public Shared PortataMedia As Single
    Public Shared PortataMassima As Single
    Public Shared TipoRisultatoPortata As Single
    Public Shared PerditaDiPressione As Single
    Public Shared PressioneDisponibile As Single
    Public Shared PressioneAssoluta As Single
    ''' <summary>
    ''' Inner diameter of the tube under test. A value of 0 means the tube selection found no larger
    ''' tube for the valve, which ends the tube loop.
    ''' </summary>
    Public Shared Dinterno As Single
    ''' <summary>
    ''' Threshold handed to the tube selection: after each failed tube it is set to the current
    ''' inner diameter so the next call returns a larger one, and it restarts at 0 for each valve.
    ''' </summary>
    Public Shared UltimoTuboSelezionato As Single
    ''' <summary>
    ''' Id of the valve under test; ids below 1000 go to the valvole table routines, ids from 1000
    ''' up to the Eb80Selector routines.
    ''' </summary>
    Public Shared IdValvolaInUso As Long
    Public Shared DescValvolaSelezionata As String
    Public Shared PortataValvola As Single
    Public Shared DeltaPvalvolainingresso As Single
    Public Shared DeltaPtuboalimentazione As Single
    ''' <summary>
    ''' Cle and Le receive the capped tube conductance and the equivalent length computed by the
    ''' supply-tube calculation.
    ''' </summary>
    Public Shared CleTuboIngresso As Single
    Public Shared LeTuboIngresso As Single
    Public Shared DeltaPRaccordiCurviIn As Single
    Public Shared DeltaPRaccordiCurviOut As Single
    ''' <summary>
    ''' DeltaPcilindro is the load drop from CalcolaPerditaDiPressioneCilindro, computed once per
    ''' search before any valve is tried and subtracted between supply and exhaust sides.
    ''' </summary>
    Public Shared DeltaPcilindro As Single
    Public Shared DeltaPTuboScarico As Single
    Public Shared DeltaPValvolaInScarico As Single
    ''' <summary>
    ''' Pressures along the chain: supply plus 1 minus inlet valve drop gives PressioneIngressoTubi,
    ''' minus supply tube drop gives PressioneIngressoCilindro, minus cylinder drop gives the
    ''' exhaust tube inlet, minus exhaust tube drop gives the exhaust valve inlet, minus exhaust
    ''' valve drop gives PressioneAlloScarico.
    ''' </summary>
    Public Shared PressioneIngressoTubi As Single
    Public Shared PressioneIngressoCilindro As Single
    Public Shared PressioneIngressoTubiDiScarico As Single
    Public Shared PressioneIngressoValvolaPerScarico As Single
    Public Shared PressioneAlloScarico As Single
    Public Shared PressioneUscitaCilindro As Single
    Public Shared PressioneUtile As Single
    ''' <summary>
    ''' Kv and Dn are the outputs of CalcolaKveDn for a nominal flow.
    ''' </summary>
    Public Shared Kv, Dn As Single
    'VARIABILI PER SERVIRE IL CILINDRO NO AMMORTIZZO PNEUMATICO
    Public Shared ValvoleSelezionateNa() As Long
    ''' <summary>
    ''' The Na fields mirror the unsuffixed valve and tube fields one for one and are written by the
    ''' CalcoliCilindroNoAmmortizzoPneumatico routines; both groups read the same shared inputs such
    ''' as supply pressure and tube length.
    ''' </summary>
    Public Shared NumeroValvoleSelezionateNa As Long
    Public Shared PortataMediaNa As Single
    Public Shared PortataMassimaNa As Single
    Public Shared TipoRisultatoPortataNa As Single
    Public Shared PerditaDiPressioneNa As Single
    Public Shared PressioneDisponibileNa As Single
    Public Shared NuovoDiametroNormalizzatoNa As Single
    Public Shared PressioneIngressoCilindroNa As Single
    Public Shared DinternoNa As Single
    Public Shared UltimoTuboSelezionatoNa As Single
    Public Shared IdValvolaInUsoNa As Long
    Public Shared DescValvolaSelezionataNa As String
    Public Shared PortataValvolaNa As Single
    Public Shared DeltaPvalvolainingressoNa As Single
    Public Shared DeltaPtuboalimentazioneNa As Single
    Public Shared CleTuboIngressoNa As Single
    Public Shared LeTuboIngressoNa As Single
    Public Shared DeltaPRaccordiCurviInNa As Single
    Public Shared DeltaPRaccordiCurviOutNa As Single
    Public Shared DeltaPcilindroNa As Single
    Public Shared DeltaPTuboScaricoNa As Single
    Public Shared DeltaPValvolaInScaricoNa As Single
    Public Shared PressioneIngressoTubiNa As Single
    Public Shared PressioneIngressoTubiDiScaricoNa As Single
    Public Shared PressioneIngressoValvolaPerScaricoNa As Single
    Public Shared PressioneAlloScaricoNa As Single
    Public Shared PressioneUscitaCilindroNa As Single
    Public Shared PressioneUtileNa As Single
    Public Shared KvNa, DnNa As Single
    '******************************************************************************************************
    'VARIABILI PER SERVIRE IL CILINDRO  AMMORTIZZO CON TRATTO ESTERNO
    Public Shared ValvoleSelezionateEs() As Long
    ''' <summary>
    ''' The Es fields mirror the same set for the CalcoliCilndroAmmortizzoEsterno routines, fed by
    ''' NuovoDiametroNormalizzatoEs and PortataMassimaEs.
    ''' </summary>
    Public Shared NumeroValvoleSelezionateEs As Long
    Public Shared PortataMediaEs As Single
    Public Shared PortataMassimaEs As Single
    Public Shared TipoRisultatoPortataEs As Single
    Public Shared PerditaDiPressioneEs As Single
    Public Shared PressioneDisponibileEs As Single
    Public Shared NuovoDiametroNormalizzatoEs As Single
    Public Shared PressioneIngressoCilindroEs As Single
    Public Shared DinternoEs As Single
    Public Shared UltimoTuboSelezionatoEs As Single
    Public Shared IdValvolaInUsoEs As Long
    Public Shared DescValvolaSelezionataEs As String
    Public Shared PortataValvolaEs As Single
    Public Shared DeltaPvalvolainingressoEs As Single
    Public Shared DeltaPtuboalimentazioneEs As Single
    Public Shared CleTuboIngressoEs As Single
    Public Shared LeTuboIngressoEs As Single
    Public Shared DeltaPRaccordiCurviInEs As Single
    Public Shared DeltaPRaccordiCurviOutEs As Single
    Public Shared DeltaPcilindroEs As Single
    Public Shared DeltaPTuboScaricoEs As Single
    Public Shared DeltaPValvolaInScaricoEs As Single
    Public Shared PressioneIngressoTubiEs As Single
    Public Shared PressioneIngressoTubiDiScaricoEs As Single
    Public Shared PressioneIngressoValvolaPerScaricoEs As Single
    Public Shared PressioneAlloScaricoEs As Single
    Public Shared PressioneUscitaCilindroEs As Single
    Public Shared PressioneUtileEs As Single
    Public Shared KvEs, DnEs As Single


    ''' <summary>
    ''' Equal to the last entry of DiametriNormalizzati; the normalisation routines find no table
    ''' bore for inputs above it.
    ''' </summary>
    Public Shared MaxCilindroNormalizzato As Single = 320
    Public Shared MinimoTuboEsterno As Single

    ''' <summary>
    ''' Turns the text into a Single and back into text, swapping any comma for a dot, so Val, which
    ''' only accepts a dot, reads the number whatever the culture's decimal separator. Empty input
    ''' becomes 0. Example: under a comma culture 12.5 formats as 12,5 and comes back as 12.5; text
    ''' that CSng cannot parse throws.
    ''' </summary>
    Public Shared Function ScriviReal(ByVal Valore As String) As String

        Dim LValore As String
        LValore = Valore
        If LValore = "" Then
            LValore = "0"
        End If
        Return Replace(CSng(LValore), ",", ".")
    End Function
    ''' <summary>
    ''' Looks up the delay time and safety factor of a bore in the tempidiritardo table, returning 0
    ''' and 1 when no row matches; if several rows match, the last one read wins. The bore is sent
    ''' as a Double parameter through ScriviReal and Val, so the match is on the exact numeric
    ''' value.
    ''' </summary>
    Public Shared Sub DaiTempoESafety(ByVal Diametro As Single, ByRef TempoDiRitardo As Single, ByRef safety As Single)
        'restituisce il tempo di ritardo e il safety factor per il diametro dato
        Dim conn As String
        TempoDiRitardo = 0
        safety = 1
        conn = Connessioni.DaiConnessioneEasySizer()

        Dim conection As New OleDbConnection(conn)
        Dim comando As OleDbCommand

        conection.Open()
        Dim reader As OleDbDataReader

        Dim strSQL As String
        ' OleDb binds parameters by position, so the ? receives the single parameter added below
        ' whatever its name.
        strSQL = "select * from tempidiritardo where diametro=?"
        comando = New OleDbCommand(strSQL, conection)
        comando.Parameters.Add("@diametro", OleDbType.Double).Value = Val(ScriviReal(Diametro))

        reader = comando.ExecuteReader()
        While reader.Read()
            TempoDiRitardo = reader("tempotdtr")
            safety = reader("safetyfactor")
        End While
        reader.Close()
        reader = Nothing

        conection.Close()
        conection = Nothing
    End Sub

    ''' <summary>
    ''' Computes a = (real thrust - external force) / mass - 9.81 × (sin α + μ cos α) on the
    ''' absolute angle, clamps it at MassimaAccelerazioneconsentita and rounds to two decimals.
    ''' Example: thrust 400, external 100, mass 10, angle 0, μ 0.1 gives 30 - 0.981 = 29.019,
    ''' returned as 29.02. A negative result is returned as is, and callers read it as a cylinder
    ''' that does not move.
    ''' </summary>
    Public Shared Function CalcolaAccelerazione(ByVal ForzaReale As Single, ByVal ForzaEsterna As Single, ByVal Massa As Single, ByVal Angolo As Single, ByVal Attrito As Single) As Single
        'CALCOLA L'ACCELERAZIONE SULLA BASE DEI PARAMETRI FORNITI
        Dim ForzaAccelerazione, X, Y As Single
        Dim Accelerazione As Single
        Dim ForzaGravita As Single
        Accelerazione = 0
        ForzaAccelerazione = ForzaReale

        ForzaAccelerazione -= ForzaEsterna

        If Massa > 0 Then
            ForzaAccelerazione = ForzaAccelerazione / Massa

            ' Sine and cosine are rounded to five decimals through FormatNumber and NtZD; the same
            ' rounding is used in CalcolaForzaTotale and RicalcolaDatiDadiametroDefinito, so their
            ' force terms agree with this one.
            X = Cos(Abs(Angolo) * Pigreco / 180)
            X = NtZD(FormatNumber(X, 5, TriState.True, TriState.False, TriState.True))
            Y = Sin(Abs(Angolo) * Pigreco / 180)
            Y = NtZD(FormatNumber(Y, 5, TriState.True, TriState.False, TriState.True))
            ' ForzaGravita is an acceleration here, 9.81 times the slope and friction terms,
            ' because ForzaAccelerazione has already been divided by the mass.
            ForzaGravita = 9.81 * (Y + (Attrito * X))
            ForzaAccelerazione -= ForzaGravita
        Else
            ' With no positive mass the fixed default replaces the whole expression, including the
            ' external force already subtracted.
            ForzaAccelerazione = AccelerazioneDiDefault
        End If
        If ForzaAccelerazione > MassimaAccelerazioneconsentita Then
            ForzaAccelerazione = MassimaAccelerazioneconsentita
        End If
        ' The rounded value is produced as text in the current culture and converted straight back
        ' to Single.
        ForzaAccelerazione = FormatNumber(ForzaAccelerazione, 2, TriState.True, TriState.False, TriState.True)
        Accelerazione = ForzaAccelerazione
        Return Accelerazione
    End Function
    ''' <summary>
    ''' Walks the standard bores from smallest up; for each it fetches delay and safety factor,
    ''' computes thrusts, acceleration, acceleration time, profile and impact speed, and stops at
    ''' the first bore whose impact speed is within VelocitaMassimaAmmessa. ok stays False when none
    ''' qualifies. VelocitaMassimaPistone and the shared Accelerazione and SafetyFactor keep the
    ''' values of the last bore evaluated, and each step opens a database connection.
    ''' </summary>
    Public Shared Sub VerificaVelocitaDiImpatto(ByVal Pressione As Single, ByVal ForzaEsterna As Single, ByVal Massa As Single, ByVal Angolo As Single, ByVal Attrito As Single, ByVal Corsa As Single, ByVal TempoCiclo As Single, ByRef ok As Boolean)
        ok = False
        Dim Diametro As Single
        Dim fSpintaTeorica As Single
        Dim fSpintaReale As Single
        Dim indice As Long
        Dim TempoAcceler As Single, TempoRitardo As Single
        indice = 0

        Dim Profilo As String
        Dim Vmedia, Vimpatto, TempoDiRitardo As Single

        For indice = 0 To DiametriNormalizzati.GetUpperBound(0)
            Diametro = DiametriNormalizzati(indice)
            DaiTempoESafety(Diametro, TempoDiRitardo, SafetyFactor)
            ' The delay is reused as the deceleration time in both the profile choice and the
            ' speed calculation.
            TempoRitardo = TempoDiRitardo
            fSpintaTeorica = ForzaTeoricaDiSpinta(Diametro, Pressione)
            ' Thrusts are rounded to two decimals before use, so the chosen bore rests on rounded
            ' forces.
            fSpintaTeorica = FormatNumber(fSpintaTeorica, 2, TriState.True, TriState.False, TriState.True)
            fSpintaReale = ForzaRealeDiSpinta(fSpintaTeorica)
            fSpintaReale = FormatNumber(fSpintaReale, 2, TriState.True, TriState.False, TriState.True)
            Accelerazione = CalcolaAccelerazione(fSpintaReale, ForzaEsterna, Massa, Angolo, Attrito)
            ' Bores whose thrust cannot overcome the load are skipped and leave
            ' VelocitaMassimaPistone as it was.
            If Accelerazione >= 0 Then
                'se l'accelerazione calcolata è <0 il cilindro non si muove
                TempoAcceler = CalcolaTempoDiAccelerazione(Accelerazione, Corsa)
                TempoAcceler = FormatNumber(TempoAcceler, 3, TriState.True, TriState.False, TriState.True)
                Profilo = CalcolaTipoProfilo(TempoDiRitardo, TempoAcceler, TempoRitardo, TempoCiclo)
                CalcolaVmediaVimpatto(Profilo, Corsa, TempoDiRitardo, TempoAcceler, TempoRitardo, TempoCiclo, Accelerazione, Vmedia, Vimpatto)
                Vmedia = FormatNumber(Vmedia, 2, TriState.True, TriState.False, TriState.True)
                VelocitaMassimaPistone = Vimpatto
                If Vimpatto <= VelocitaMassimaAmmessa Then
                    ok = True
                    Exit For
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Performs the same steps, in the same order and with the same outputs, as
    ''' VerificaVelocitaDiImpatto.
    ''' </summary>
    Public Shared Sub VerificaVelocitaDiImpattoOld(ByVal Pressione As Single, ByVal ForzaEsterna As Single, ByVal Massa As Single, ByVal Angolo As Single, ByVal Attrito As Single, ByVal Corsa As Single, ByVal TempoCiclo As Single, ByRef ok As Boolean)
        ok = False
        Dim Diametro As Single
        Dim fSpintaTeorica As Single
        Dim fSpintaReale As Single
        Dim indice As Long
        Dim TempoAcceler As Single, TempoRitardo As Single
        indice = 0

        Dim Profilo As String
        Dim Vmedia, Vimpatto, TempoDiRitardo As Single

        For indice = 0 To DiametriNormalizzati.GetUpperBound(0)
            Diametro = DiametriNormalizzati(indice)
            DaiTempoESafety(Diametro, TempoDiRitardo, SafetyFactor)
            TempoRitardo = TempoDiRitardo
            fSpintaTeorica = ForzaTeoricaDiSpinta(Diametro, Pressione)
            fSpintaTeorica = FormatNumber(fSpintaTeorica, 2, TriState.True, TriState.False, TriState.True)
            fSpintaReale = ForzaRealeDiSpinta(fSpintaTeorica)
            fSpintaReale = FormatNumber(fSpintaReale, 2, TriState.True, TriState.False, TriState.True)
            Accelerazione = CalcolaAccelerazione(fSpintaReale, ForzaEsterna, Massa, Angolo, Attrito)
            If Accelerazione >= 0 Then
                'se l'accelerazione calcolata è <0 il cilindro non si muove
                TempoAcceler = CalcolaTempoDiAccelerazione(Accelerazione, Corsa)
                TempoAcceler = FormatNumber(TempoAcceler, 3, TriState.True, TriState.False, TriState.True)
                Profilo = CalcolaTipoProfilo(TempoDiRitardo, TempoAcceler, TempoRitardo, TempoCiclo)
                CalcolaVmediaVimpatto(Profilo, Corsa, TempoDiRitardo, TempoAcceler, TempoRitardo, TempoCiclo, Accelerazione, Vmedia, Vimpatto)
                Vmedia = FormatNumber(Vmedia, 2, TriState.True, TriState.False, TriState.True)
                VelocitaMassimaPistone = Vimpatto
                If Vimpatto <= VelocitaMassimaAmmessa Then
                    ok = True
                    Exit For
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Gives the average speed Corsa / ((TempoCiclo - TempoRitardo) × 1000) and an impact speed.
    ''' For a trapezoid it takes Corsa / 500 divided by 2 × (TempoCiclo - TempoRitardo) minus
    ''' acceleration and deceleration times, and keeps the larger of that and the average. Example:
    ''' stroke 100, cycle 1, delay 0.1, acceleration 0.2, deceleration 0.1 give average 0.1111,
    ''' divisor 1.5 and impact 0.1333. For a triangle the impact speed is 2 × Corsa / (1000 ×
    ''' (TempoCiclo - TempoRitardo)).
    ''' </summary>
    Public Shared Sub CalcolaVmediaVimpattoWellenor(ByVal TipoProfilo As String, ByVal Corsa As Single, ByVal TempoRitardo As Single, ByVal TempoAccelerazione As Single, ByVal TempoDecelerazione As Single, ByVal TempoCiclo As Single, ByVal Accelerazione As Single, ByRef VMedia As Single, ByRef VImpatto As Single)
        Dim VMx1, VMx2, Temptot As Single
        'Corsa input in mm
        VImpatto = 100000
        VMedia = Corsa / ((TempoCiclo - TempoRitardo) * 1000)
        VMedia = FormatNumber(VMedia, 4, TriState.True, TriState.False, TriState.True)
        ' Any profile text other than the two cases leaves VImpatto at 100000.
        Select Case TipoProfilo
            Case "Trapezio"
                Temptot = TempoCiclo
                Temptot = Temptot - TempoRitardo
                Temptot = Temptot + TempoCiclo
                Temptot = Temptot - TempoRitardo
                Temptot = Temptot - TempoAccelerazione
                Temptot = Temptot - TempoDecelerazione
                VMx2 = Corsa / 500
                VMx2 = VMx2 / Temptot
                ' A non-positive VMx2 skips the assignment and leaves VImpatto at 100000.
                If VMx2 > 0 Then
                    ' If this speed is below the average, VMx1 keeps its default 0 and the average
                    ' becomes the impact speed.
                    If VMx2 > 0 And VMx2 <> 100000 And VMx2 >= VMedia Then
                        VMx1 = VMx2
                    End If

                    VImpatto = VMedia
                    Dim Pw As Single
                    Pw = VMx1
                    If Pw > VImpatto Then
                        VImpatto = Pw
                    End If
                    VImpatto = FormatNumber(VImpatto, 4, TriState.True, TriState.False, TriState.True)
                End If

            Case "Triangolare"
                VImpatto = Corsa
                VImpatto = VImpatto / ((TempoCiclo - TempoRitardo) * 500)
                VImpatto = FormatNumber(VImpatto, 4, TriState.True, TriState.False, TriState.True)
        End Select

    End Sub

    ''' <summary>
    ''' Reads column n1 from the setup row with key 1; a null or zero value, or no row, yields
    ''' VelocitaMassimaAmmessaDiDefault. If several rows match, the last non-null value read is
    ''' used.
    ''' </summary>
    Public Shared Function LeggiMassimaVelocitaDiDefault() As Single
        'RESTITUISCE LA MASSIMA VELOCITA DI IMPATTO DI DEFAULT LETTA NELLA TABELLA SETUP
        Dim conn As String
        Dim LVelocitaMassima As Single
        LVelocitaMassima = VelocitaMassimaAmmessaDiDefault
        Dim ValoreLetto As Single
        ValoreLetto = 0
        conn = Connessioni.DaiConnessioneEasySizer()
        Dim conection As New OleDbConnection(conn)
        Dim comando As OleDbCommand
        conection.Open()
        Dim reader As OleDbDataReader
        Dim strSQL As String
        strSQL = "SELECT * from setup where key = 1"

        comando = New OleDbCommand(strSQL, conection)

        reader = comando.ExecuteReader()


        While reader.Read()

            If Not IsDBNull(reader("n1")) Then
                ValoreLetto = reader("n1")
            End If

        End While

        reader.Close()
        reader = Nothing

        conection.Close()
        conection = Nothing
        'assegna la variabile solo se è diversa da 0, ed è diversa dal valore di Default
        If ValoreLetto <> 0 And ValoreLetto <> VelocitaMassimaAmmessaDiDefault Then
            LVelocitaMassima = ValoreLetto
        End If
        Return LVelocitaMassima
    End Function
    ''' <summary>
    ''' Theoretical thrust π/4 × D² × p / 10; with D in mm and p in bar the division by 10 gives
    ''' newtons, since one bar is 0.1 N/mm². The bore parameter is a Long, so a fractional Single
    ''' bore is rounded to a whole number on the way in. Example: bore 32 at 6 gives 0.7853975 ×
    ''' 1024 × 6 / 10 ≈ 482.55.
    ''' </summary>
    Public Shared Function ForzaTeoricaDiSpinta(ByVal DiametroCilindro As Long, ByVal Pressione As Single) As Single
        Dim TempForzaTeoricaDiSpinta As Single


        TempForzaTeoricaDiSpinta = (Pigreco / 4)
        TempForzaTeoricaDiSpinta = TempForzaTeoricaDiSpinta * DiametroCilindro
        TempForzaTeoricaDiSpinta = TempForzaTeoricaDiSpinta * DiametroCilindro

        TempForzaTeoricaDiSpinta = TempForzaTeoricaDiSpinta * Pressione
        TempForzaTeoricaDiSpinta = TempForzaTeoricaDiSpinta / 10
        Return TempForzaTeoricaDiSpinta
    End Function

    ''' <summary>
    ''' Example: a theoretical thrust of 482.55 becomes 386.04 with the 0.8 multiplier.
    ''' </summary>
    Public Shared Function ForzaRealeDiSpinta(ByVal ForzaTeorica As Single) As Single
        'la forza reale di spinta la considero l'80% della forza teorica
        Return ForzaTeorica * CorrettoreForzaReale
    End Function
    ''' <summary>
    ''' Finds the trapezoidal impact speed V as a root of (500/a)V² - 500(2TempoCiclo -
    ''' 2TempoRitardo - TempoDecelerazione)V + Corsa = 0. Roots that are positive and at least the
    ''' average speed are candidates; the smaller candidate is taken, and the average if it is
    ''' larger. Example: stroke 100, cycle 1, delay 0.1, deceleration 0.1, a 10 give roots 16.88 and
    ''' 0.1185 against average 0.1111, so VImpatto is 0.1185.
    ''' </summary>
    Public Shared Sub CalcolaVmediaVimpatto(ByVal TipoProfilo As String, ByVal Corsa As Single, ByVal TempoRitardo As Single, ByVal TempoAccelerazione As Single, ByVal TempoDecelerazione As Single, ByVal TempoCiclo As Single, ByVal Accelerazione As Single, ByRef VMedia As Single, ByRef VImpatto As Single)
        Dim VMx1, VMx2, Temptot, Analis, ZZ, Pw1, Pw2, Delta As Single
        'Corsa input in mm
        VImpatto = 100000
        VMedia = Corsa / ((TempoCiclo - TempoRitardo) * 1000)
        VMedia = FormatNumber(VMedia, 4, TriState.True, TriState.False, TriState.True)
        Select Case TipoProfilo
            Case "Trapezio"
                VMx1 = 100000
                VMx2 = 100000
                Pw1 = 100000
                Pw2 = 100000
                Analis = 500 / Accelerazione
                ZZ = 500 * (-2 * TempoRitardo - TempoDecelerazione + 2 * TempoCiclo)
                ZZ = -ZZ
                Temptot = Corsa
                Delta = ZZ * ZZ
                Delta = Delta - 4 * Analis * Temptot
                ' A negative discriminant skips the roots and leaves VImpatto at 100000.
                If Delta >= 0 Then
                    Delta = Sqrt(Delta)
                    VMx1 = -ZZ + Delta
                    VMx1 = VMx1 / (2 * Analis)

                    VMx2 = -ZZ - Delta
                    VMx2 = VMx2 / (2 * Analis)

                    ' A root that fails the test keeps 100000, so when neither qualifies the
                    ' minimum is 100000 and that value becomes the impact speed.
                    If VMx1 > 0 And VMx1 <> 100000 And VMx1 >= VMedia Then
                        Pw1 = VMx1
                    End If
                    If VMx2 > 0 And VMx2 <> 100000 And VMx2 >= VMedia Then
                        Pw2 = VMx2
                    End If
                    'prende la minore delle due soluzioni valide
                    VImpatto = VMedia
                    Dim Pw As Single
                    Pw = Pw1
                    If Pw2 < Pw Then
                        Pw = Pw2
                    End If
                    If Pw > VImpatto Then
                        VImpatto = Pw
                    End If
                    VImpatto = FormatNumber(VImpatto, 4, TriState.True, TriState.False, TriState.True)
                End If

            ' The triangular peak speed is twice the average over the moving time; the average
            ' itself is still returned rounded to four decimals.
            Case "Triangolare"
                VImpatto = Corsa
                VImpatto = VImpatto / ((TempoCiclo - TempoRitardo) * 500)
                VImpatto = FormatNumber(VImpatto, 4, TriState.True, TriState.False, TriState.True)
        End Select

    End Sub
    ''' <summary>
    ''' Time to cover the whole stroke from rest at constant acceleration, t = √(2 × Corsa / (a ×
    ''' 1000)), with the stroke divided by 1000. Example: stroke 100 and a = 10 give √0.02, returned
    ''' as 0.141.
    ''' </summary>
    Public Shared Function CalcolaTempoDiAccelerazione(ByVal Accelerazione As Single, ByVal Corsa As Single) As Single
        Dim TempoAccel As Single
        'profilo trapezoidale composto da una parte di ACC, una di DCC ed una parte a v costante.
        TempoAccel = 0
        TempoAccel = 2 * Corsa
        TempoAccel = TempoAccel / Accelerazione
        TempoAccel = TempoAccel / 1000
        TempoAccel = Sqrt(TempoAccel)
        TempoAccel = FormatNumber(TempoAccel, 3, TriState.True, TriState.False, TriState.True)
        Return TempoAccel
    End Function
    ''' <summary>
    ''' Chooses Trapezio only when the stroke time is strictly longer than delay plus acceleration
    ''' plus deceleration; equality or less gives Triangolare. Example: 1 s against 0.1 + 0.141 +
    ''' 0.1 = 0.341 s gives Trapezio.
    ''' </summary>
    Public Shared Function CalcolaTipoProfilo(ByVal TempoRitardo As Single, ByVal TempoAccelerazione As Single, ByVal TempoDecelerazione As Single, ByVal TempoCorsa As Single) As String
        Dim Profilo As String
        Profilo = "Trapezio"
        If TempoCorsa > (TempoRitardo + TempoAccelerazione + TempoDecelerazione) Then
            Profilo = "Trapezio"
        Else
            Profilo = "Triangolare"
        End If
        Return Profilo
    End Function
    ''' <summary>
    ''' Sizes valve and tube for the externally cushioned cylinder. It computes the cylinder drop
    ''' from ForzaTotale and NuovoDiametroNormalizzatoEs, lists candidate valves for
    ''' PortataMassimaEs from both valve sources sorted by flow, then for each valve tries its tubes
    ''' from the smallest inner diameter upward until the pressure chain passes VerificaPressione. A
    ''' failing valve is retried once with ValvolaScaricoRapidoForzata set when dump is allowed.
    ''' With no candidates both loops are skipped, RisultatoPerValvole is 0 and RisultatoPerTUbo
    ''' keeps the caller's value.
    ''' </summary>
    Public Shared Sub CalcoliCilndroAmmortizzoEsterno(ByVal VietaScaricoRapido As Integer, ByRef RisultatoPerValvole As Integer, ByRef RisultatoPerTUbo As Integer)
        'ESEGUE I CALCOLI PER IL CILINDRO CON AMMORTIZZO ESTERNO
        'RESTITUISCE I VALORI PER VALVOLE E TUBO ---1 IL PASSAGGIO è OK; 0 non ok
        'VA RIPETUTO A SECONDA SE PRESENTE O NO IL FORCED DUMP
        Dim VerPressione As Boolean
        Dim indice As Integer

        CalcolaPerditaDiPressioneCilindro(ForzaTotale, NuovoDiametroNormalizzatoEs, DeltaPcilindroEs)
        CalcolaPressioneDisponibile(Pressionedialimentazione, PresenzaScaricoConvogliato, PressioneDisponibileEs)
        PressioneUtileEs = PressioneDisponibileEs - DeltaPcilindroEs
        SelezionaValvole(PortataMassimaEs, Pressionedialimentazione, ValvoleSelezionateEs, NumeroValvoleSelezionateEs)
        'SELEZIONA ANCHE LE VALVOLE EB80 (ID MAGGIORE O UGUALE A 1000)
        Eb80Selector.SelezionaValvoleEb80(PortataMassimaEs, Pressionedialimentazione, ValvoleSelezionateEs, NumeroValvoleSelezionateEs)
        Eb80Selector.OrdinaPerPortata(NumeroValvoleSelezionateEs, ValvoleSelezionateEs)
        RisultatoPerValvole = 0
        ' The index starts at 1 because SelezionaValvole leaves slot 0 empty.
        indice = 1
        ' The search stops at the first valve that passes both checks or when the list runs out.
        Do While indice <= NumeroValvoleSelezionateEs And RisultatoPerValvole = 0
            ' Reset so the first tube call returns the smallest tube with a positive inner
            ' diameter.
            UltimoTuboSelezionatoEs = 0
            IdValvolaInUsoEs = ValvoleSelezionateEs(indice)
            RisultatoPerTUbo = 0
            'seleziono il tubo
            If IdValvolaInUsoEs < 1000 Then
                SelezionaTubo(IdValvolaInUsoEs, UltimoTuboSelezionatoEs, DesternoEs, DinternoEs)
            Else
                Eb80Selector.SelezionaTuboEB80(IdValvolaInUsoEs, UltimoTuboSelezionatoEs, DesternoEs, DinternoEs)
            End If

            ' Starting the threshold at the first tube's inner diameter makes every later tube
            ' call return a strictly larger tube, so the inner loop never revisits a tube and ends
            ' once no larger one exists.
            UltimoTuboSelezionatoEs = DinternoEs
            ' The tube loop ends when no larger tube is found (inner diameter 0), when the inlet
            ' valve cannot pass the flow, or when RisultatoPerTUbo becomes 1. RisultatoPerTUbo also
            ' becomes 1 in the branch where the exhaust valve check fails afterwards.
            Do Until DinternoEs = 0 Or Not (RisultatoPerTUbo = 0)
                If IdValvolaInUsoEs < 1000 Then
                    CalcolaPerditaPressioneValvolaDiIngresso(IdValvolaInUsoEs, PortataMassimaEs, Pressionedialimentazione, DeltaPvalvolainingressoEs, VerPressione)
                Else
                    Eb80Selector.CalcolaPerditaPressioneValvolaDiIngressoeb80(IdValvolaInUsoEs, PortataMassimaEs, Pressionedialimentazione, DeltaPvalvolainingressoEs, VerPressione)
                End If
                ' An inlet-valve error ends the tube loop at once, since the inlet valve drop does
                ' not depend on the tube and larger tubes would repeat the same failure.
                If VerPressione Then Exit Do
                ' Adds 1 to the supply pressure, the same offset the inlet-valve calculation uses
                ' for its upstream pressure, before subtracting the valve drop.
                PressioneIngressoTubiEs = Pressionedialimentazione + 1 - DeltaPvalvolainingressoEs
                CalcolaPerditaPressioneTuboAlimentazione(PressioneIngressoTubiEs, Pressionedialimentazione, Lunghezzatubicollegamento, Numeroraccordicurvi, PortataMassimaEs, DesternoEs, DinternoEs, DeltaPtuboalimentazioneEs, CleTuboIngressoEs, LeTuboIngressoEs, VerPressione)
                If Not VerPressione Then
                    PressioneIngressoCilindroEs = PressioneIngressoTubiEs - DeltaPtuboalimentazioneEs
                    ' The cylinder drop sits between supply and exhaust sides of the chain.
                    PressioneIngressoTubiDiScaricoEs = PressioneIngressoCilindroEs - DeltaPcilindroEs
                    CalcolaPerditaPressioneTuboScarico(ValvolaScaricoRapidoForzata, PressioneIngressoTubiDiScaricoEs, Lunghezzatubicollegamento, Numeroraccordicurvi, PortataMassimaEs, DesternoEs, DinternoEs, DeltaPTuboScaricoEs, VerPressione)
                    If Not VerPressione Then
                        PressioneIngressoValvolaPerScaricoEs = PressioneIngressoTubiDiScaricoEs - DeltaPTuboScaricoEs
                        ' Passing here marks both results as 1 before the exhaust valve is
                        ' checked; the branches below undo RisultatoPerValvole if the exhaust
                        ' valve fails.
                        If VerificaPressione(PressioneIngressoValvolaPerScaricoEs, PressioneDisponibileEs) Then
                            RisultatoPerTUbo = 1
                            RisultatoPerValvole = 1
                        Else
                            RisultatoPerTUbo = 0
                        End If
                        ' When the exhaust valve inlet check passes, the exhaust valve is
                        ' evaluated; when it fails, the branch further down moves to the next
                        ' larger tube.
                        If RisultatoPerTUbo = 1 Then
                            If IdValvolaInUsoEs < 1000 Then
                                CalcolaPerditaPressioneValvolaInScarico(ValvolaScaricoRapidoForzata, PressioneIngressoValvolaPerScaricoEs, IdValvolaInUsoEs, PortataMassimaEs, Pressionedialimentazione, DeltaPValvolaInScaricoEs, VerPressione)
                            Else
                                Eb80Selector.CalcolaPerditaPressioneValvolaInScaricoeb80(ValvolaScaricoRapidoForzata, PressioneIngressoValvolaPerScaricoEs, IdValvolaInUsoEs, PortataMassimaEs, Pressionedialimentazione, DeltaPValvolaInScaricoEs, VerPressione)

                            End If

                            If Not VerPressione Then
                                PressioneAlloScaricoEs = PressioneIngressoValvolaPerScaricoEs - DeltaPValvolaInScaricoEs
                                If VerificaPressione(PressioneAlloScaricoEs, PressioneDisponibileEs) Then
                                    RisultatoPerValvole = 1
                                Else
                                    'la valvola non regge, ripulisco il diametro
                                    RisultatoPerTUbo = 1
                                    RisultatoPerValvole = 0
                                    If IdValvolaInUsoEs < 1000 Then
                                        SelezionaTubo(IdValvolaInUsoEs, UltimoTuboSelezionatoEs, DesternoEs, DinternoEs)
                                    Else
                                        Eb80Selector.SelezionaTuboEB80(IdValvolaInUsoEs, UltimoTuboSelezionatoEs, DesternoEs, DinternoEs)
                                    End If
                                    UltimoTuboSelezionatoEs = DinternoEs
                                End If
                            Else
                                'la valvola non regge, ripulisco il diametro
                                RisultatoPerValvole = 0
                                ' An exhaust-valve calculation error clears both results, so the
                                ' loop continues with the next larger tube for the same valve.
                                RisultatoPerTUbo = 0

                                If IdValvolaInUsoEs < 1000 Then
                                    SelezionaTubo(IdValvolaInUsoEs, UltimoTuboSelezionatoEs, DesternoEs, DinternoEs)
                                Else
                                    Eb80Selector.SelezionaTuboEB80(IdValvolaInUsoEs, UltimoTuboSelezionatoEs, DesternoEs, DinternoEs)
                                End If
                                UltimoTuboSelezionatoEs = DinternoEs
                            End If
                        Else
                            'non sussiste il tubo ,reimposto il DE e DI Esterno
                            If IdValvolaInUsoEs < 1000 Then
                                SelezionaTubo(IdValvolaInUsoEs, UltimoTuboSelezionatoEs, DesternoEs, DinternoEs)
                            Else
                                Eb80Selector.SelezionaTuboEB80(IdValvolaInUsoEs, UltimoTuboSelezionatoEs, DesternoEs, DinternoEs)
                            End If
                            UltimoTuboSelezionatoEs = DinternoEs
                        End If
                    Else
                        'non sussiste il tubo ,reimposto il DE e DI Esterno
                        If IdValvolaInUsoEs < 1000 Then
                            SelezionaTubo(IdValvolaInUsoEs, UltimoTuboSelezionatoEs, DesternoEs, DinternoEs)
                        Else
                            Eb80Selector.SelezionaTuboEB80(IdValvolaInUsoEs, UltimoTuboSelezionatoEs, DesternoEs, DinternoEs)
                        End If
                        UltimoTuboSelezionatoEs = DinternoEs
                    End If
                Else
                    'non sussiste il tubo ,reimposto il DE e DI Esterno
                    If IdValvolaInUsoEs < 1000 Then
                        SelezionaTubo(IdValvolaInUsoEs, UltimoTuboSelezionatoEs, DesternoEs, DinternoEs)
                    Else
                        Eb80Selector.SelezionaTuboEB80(IdValvolaInUsoEs, UltimoTuboSelezionatoEs, DesternoEs, DinternoEs)
                    End If
                    UltimoTuboSelezionatoEs = DinternoEs
                End If
            Loop
            'GESTIONE DEL FORCED DUMP
            If RisultatoPerValvole = 0 Then
                'le valvole selezionate non vanno bene anche con lo scarico forzato-
                'queste possono avere o no il dump, settaggio della variabile

                If Not ValvolaScaricoRapidoForzata And VietaScaricoRapido = 0 And Not ValvolaScaricoRapido Then
                    'le tre condizioni sono:
                    'lo scarico rapido non è forzato
                    'lo scarico rapido non è vietato per indicazioni da ambiente
                    'non è impostato da casella di testo
                    ValvolaScaricoRapidoForzata = True
                Else
                    'lo scarico rapido è vietato in uno dei tre casi
                    ValvolaScaricoRapidoForzata = ValvolaScaricoRapido
                    ' Only this branch advances to the next valve, so each valve is evaluated at
                    ' most twice: once as configured and once with the forced dump. Example: with
                    ' VietaScaricoRapido 0 and no user dump, a failing valve sets the flag and the
                    ' same valve is tried again.
                    indice += 1
                End If
            End If
        Loop
    End Sub

    ''' <summary>
    ''' Follows the same pressure chain and forced-dump retry as CalcoliCilndroAmmortizzoEsterno,
    ''' but takes valves only from SelezionaValvole, always uses SelezionaTubo and the valvole-table
    ''' valve routines, and does not stop on an inlet-valve error: that flag is overwritten by the
    ''' supply-tube call that follows.
    ''' </summary>
    Public Shared Sub CalcoliCilndroAmmortizzoEsternoOld(ByVal VietaScaricoRapido As Integer, ByRef RisultatoPerValvole As Integer, ByRef RisultatoPerTUbo As Integer)
        'ESEGUE I CALCOLI PER IL CILINDRO CON AMMORTIZZO ESTERNO
        'RESTITUISCE I VALORI PER VALVOLE E TUBO ---1 IL PASSAGGIO è OK; 0 non ok
        'VA RIPETUTO A SECONDA SE PRESENTE O NO IL FORCED DUMP
        Dim VerPressione As Boolean
        Dim indice As Integer

        CalcolaPerditaDiPressioneCilindro(ForzaTotale, NuovoDiametroNormalizzatoEs, DeltaPcilindroEs)
        CalcolaPressioneDisponibile(Pressionedialimentazione, PresenzaScaricoConvogliato, PressioneDisponibileEs)
        PressioneUtileEs = PressioneDisponibileEs - DeltaPcilindroEs
        SelezionaValvole(PortataMassimaEs, Pressionedialimentazione, ValvoleSelezionateEs, NumeroValvoleSelezionateEs)
        RisultatoPerValvole = 0
        indice = 1
        Do While indice <= NumeroValvoleSelezionateEs And RisultatoPerValvole = 0
            UltimoTuboSelezionatoEs = 0
            IdValvolaInUsoEs = ValvoleSelezionateEs(indice)
            RisultatoPerTUbo = 0
            'seleziono il tubo
            SelezionaTubo(IdValvolaInUsoEs, UltimoTuboSelezionatoEs, DesternoEs, DinternoEs)
            UltimoTuboSelezionatoEs = DinternoEs
            Do Until DinternoEs = 0 Or Not (RisultatoPerTUbo = 0)
                CalcolaPerditaPressioneValvolaDiIngresso(IdValvolaInUsoEs, PortataMassimaEs, Pressionedialimentazione, DeltaPvalvolainingressoEs, VerPressione)
                PressioneIngressoTubiEs = Pressionedialimentazione + 1 - DeltaPvalvolainingressoEs
                CalcolaPerditaPressioneTuboAlimentazione(PressioneIngressoTubiEs, Pressionedialimentazione, Lunghezzatubicollegamento, Numeroraccordicurvi, PortataMassimaEs, DesternoEs, DinternoEs, DeltaPtuboalimentazioneEs, CleTuboIngressoEs, LeTuboIngressoEs, VerPressione)
                If Not VerPressione Then
                    PressioneIngressoCilindroEs = PressioneIngressoTubiEs - DeltaPtuboalimentazioneEs
                    PressioneIngressoTubiDiScaricoEs = PressioneIngressoCilindroEs - DeltaPcilindroEs
                    CalcolaPerditaPressioneTuboScarico(ValvolaScaricoRapidoForzata, PressioneIngressoTubiDiScaricoEs, Lunghezzatubicollegamento, Numeroraccordicurvi, PortataMassimaEs, DesternoEs, DinternoEs, DeltaPTuboScaricoEs, VerPressione)
                    If Not VerPressione Then
                        PressioneIngressoValvolaPerScaricoEs = PressioneIngressoTubiDiScaricoEs - DeltaPTuboScaricoEs
                        If VerificaPressione(PressioneIngressoValvolaPerScaricoEs, PressioneDisponibileEs) Then
                            RisultatoPerTUbo = 1
                            RisultatoPerValvole = 1
                        Else
                            RisultatoPerTUbo = 0
                        End If
                        If RisultatoPerTUbo = 1 Then
                            CalcolaPerditaPressioneValvolaInScarico(ValvolaScaricoRapidoForzata, PressioneIngressoValvolaPerScaricoEs, IdValvolaInUsoEs, PortataMassimaEs, Pressionedialimentazione, DeltaPValvolaInScaricoEs, VerPressione)
                            If Not VerPressione Then
                                PressioneAlloScaricoEs = PressioneIngressoValvolaPerScaricoEs - DeltaPValvolaInScaricoEs
                                If VerificaPressione(PressioneAlloScaricoEs, PressioneDisponibileEs) Then
                                    RisultatoPerValvole = 1
                                Else
                                    'la valvola non regge, ripulisco il diametro
                                    RisultatoPerTUbo = 1
                                    RisultatoPerValvole = 0
                                    SelezionaTubo(IdValvolaInUsoEs, UltimoTuboSelezionatoEs, DesternoEs, DinternoEs)
                                    UltimoTuboSelezionatoEs = DinternoEs
                                End If
                            Else
                                'la valvola non regge, ripulisco il diametro
                                RisultatoPerValvole = 0
                                RisultatoPerTUbo = 0

                                SelezionaTubo(IdValvolaInUsoEs, UltimoTuboSelezionatoEs, DesternoEs, DinternoEs)
                                UltimoTuboSelezionatoEs = DinternoEs
                            End If
                        Else
                            'non sussiste il tubo ,reimposto il DE e DI Esterno
                            SelezionaTubo(IdValvolaInUsoEs, UltimoTuboSelezionatoEs, DesternoEs, DinternoEs)
                            UltimoTuboSelezionatoEs = DinternoEs
                        End If
                    Else
                        'non sussiste il tubo ,reimposto il DE e DI Esterno
                        SelezionaTubo(IdValvolaInUsoEs, UltimoTuboSelezionatoEs, DesternoEs, DinternoEs)
                        UltimoTuboSelezionatoEs = DinternoEs
                    End If
                Else
                    'non sussiste il tubo ,reimposto il DE e DI Esterno
                    SelezionaTubo(IdValvolaInUsoEs, UltimoTuboSelezionatoEs, DesternoEs, DinternoEs)
                    UltimoTuboSelezionatoEs = DinternoEs
                End If
            Loop
            'GESTIONE DEL FORCED DUMP
            If RisultatoPerValvole = 0 Then
                'le valvole selezionate non vanno bene anche con lo scarico forzato-
                'queste possono avere o no il dump, settaggio della variabile

                If Not ValvolaScaricoRapidoForzata And VietaScaricoRapido = 0 And Not ValvolaScaricoRapido Then
                    'le tre condizioni sono:
                    'lo scarico rapido non è forzato
                    'lo scarico rapido non è vietato per indicazioni da ambiente
                    'non è impostato da casella di testo
                    ValvolaScaricoRapidoForzata = True
                Else
                    'lo scarico rapido è vietato in uno dei tre casi
                    ValvolaScaricoRapidoForzata = ValvolaScaricoRapido
                    indice += 1
                End If
            End If
        Loop
    End Sub


    '***************************************************************************
    '**************************************************************************
    'VERIFICA L'ENERGIA CINETICA RICALCOLANDO I DATI PER OGNI DIAMETRO PROVATO
    Public Shared Sub VerificaEnergiaCineticaAssorbibilenew(ByVal EnergiaCinetica1 As Single, ByRef DiametroCilindro As Single, ByRef TipoRisultato As Long, ByRef DiametroCilindroNoAmmortizzo As Single, ByRef ok As Boolean)
        'RESTITUISCE IL DIAMETRO CORRETTO, IL TIPO DI RISP: 0=nessuna; 1 per Diametro;2 per trovato ma e' corretto usare ammortizzo
        Dim Temp11 As Single
        ' Chooses a bore by kinetic energy, recomputing the energy for each bore tried through
        ' RicalcolaDatiDadiametroDefinito. For the current bore it finds the EnergiaAssorbibile
        ' row with the same value: energy within column 1 gives TipoRisultato 1, within column 2
        ' gives 2, otherwise the bore moves up to the next table bore and the check repeats. ok
        ' ends False, with the original bore restored, only when the largest bore still fails.
        Dim FTeorica, FReale, Acc, Vmed, Vimp, Vmax, ECinetica, FAcc, FTot As Single
        ' Temp11 keeps the caller's bore so it can be restored on failure and compared with the
        ' bore finally accepted.
        Temp11 = DiametroCilindro
        DiametroCilindroAmmortizzoEsterno = DiametroCilindro
        ok = True
        ' The external-cushion bore starts as the input bore and is replaced by a normalised bore
        ' from DiametroMinimo or AlesaggioCilindro depending on MetodologiaPerSoluzione; a
        ' DiametroMinimo above AlesaggioCilindro keeps the input bore.
        If Not MetodologiaPerSoluzione = 2 Then
            If DiametroMinimo < AlesaggioCilindro Then
                DiametroCilindroAmmortizzoEsterno = DiametroMinimo
                TrovaDiametroNormalizzatoEs(DiametroMinimo, DiametroCilindroAmmortizzoEsterno)

            End If
        Else
            If DiametroMinimo <= AlesaggioCilindro Then
                DiametroCilindroAmmortizzoEsterno = AlesaggioCilindro
                DiametroMinimo = AlesaggioCilindro
                TrovaDiametroNormalizzatoEs(DiametroMinimo, DiametroCilindroAmmortizzoEsterno)
            End If
        End If

        Dim Alesaggio, maxenergia, minenergyFree As Single
        Dim Indice As Integer


        Dim TrovatoValido As Boolean
        TrovatoValido = False
Riciclo:
        DiametroCilindroNoAmmortizzo = 0
        TipoRisultato = 0
        ' Each pass recomputes forces, speeds and energy for the bore under test, which also
        ' overwrites the shared SafetyFactor through DaiTempoESafety.
        RicalcolaDatiDadiametroDefinito(DiametroCilindro, Pressionedialimentazione, ForzaEsterna, Massa, AngoloALfa, Coefficientediattrito, Corsadilavoro, Tempoperunacorsa, FTeorica, FReale, Acc, Vmed, Vimp, Vmax, ECinetica, FAcc, FTot)
        For Indice = 0 To EnergiaAssorbibile.GetUpperBound(0)

            Alesaggio = EnergiaAssorbibile(Indice, 0)
            minenergyFree = EnergiaAssorbibile(Indice, 1)
            maxenergia = EnergiaAssorbibile(Indice, 2)

            ' Exact equality: a bore not present in column 0 matches no row, gives TipoRisultato 0
            ' and is stepped to the next larger table bore. The rows for 8, 10 and 12 hold 0 in
            ' column 2, so above their column 1 value they can only give 0.
            If DiametroCilindro = Alesaggio Then
                'energia assorbibile senza ammortizzo
                If ECinetica <= minenergyFree Then
                    TipoRisultato = 1
                    TrovatoValido = True
                    ' When the accepted bore is the one passed in, no separate external-cushion
                    ' bore is reported.
                    If Math.Abs(Alesaggio - Temp11) < 0.1 Then
                        DiametroCilindroAmmortizzoEsterno = 0
                    End If

                    Exit For
                End If
                'energia assorbibile con ammortizzo
                If ECinetica <= maxenergia Then
                    TipoRisultato = 2
                    Exit For
                End If
            End If
        Next

        ' Example: energy 0.5 at bore 32 exceeds 0.4 but is within 2.38, so TipoRisultato is 2;
        ' the scan below then finds 40, whose column 1 value 0.7 is the first to cover 0.5, as the
        ' smallest bore without cushioning. If no row covers the energy,
        ' DiametroCilindroNoAmmortizzo stays 0.
        If TipoRisultato = 2 Then
            'cerca il diametro minore che risulta verificato senza ammortizzo
            For Indice = 0 To EnergiaAssorbibile.GetUpperBound(0)
                Alesaggio = EnergiaAssorbibile(Indice, 0)
                minenergyFree = EnergiaAssorbibile(Indice, 1)
                maxenergia = EnergiaAssorbibile(Indice, 2)
                If ECinetica <= minenergyFree Then
                    DiametroCilindroNoAmmortizzo = Alesaggio

                    TrovatoValido = True
                    Exit For
                End If
            Next
            TrovatoValido = True
        End If
        ' No fit at this bore: the first table bore larger than it becomes the new bore and the
        ' check restarts at Riciclo with ok True again; at 320 there is nothing larger, so ok
        ' stays False and the input bore is restored.
        If TipoRisultato = 0 Then
            TrovatoValido = False
            'Non è stato trovato un valore verificato: passa al diametro standard successivo
            ok = False

            For Indice = 0 To EnergiaAssorbibile.GetUpperBound(0)
                Alesaggio = EnergiaAssorbibile(Indice, 0)
                If Alesaggio > DiametroCilindro Then
                    DiametroCilindro = Alesaggio

                    ok = True
                    Exit For
                End If
            Next
            If Not ok Then
                DiametroCilindro = Temp11
                Exit Sub
            End If
        End If
        If Not TrovatoValido Then GoTo Riciclo


    End Sub

    ''' <summary>
    ''' Same decision as VerificaEnergiaCineticaAssorbibilenew, but the energy is the fixed
    ''' EnergiaCinetica argument rather than being recomputed per bore. Because the table values
    ''' grow with the bore, stepping up reaches a covering bore unless the energy exceeds 537.6, the
    ''' largest column 2 value, or the starting bore is above 320.
    ''' </summary>
    Public Shared Sub VerificaEnergiaCineticaAssorbibile(ByVal EnergiaCinetica As Single, ByRef DiametroCilindro As Single, ByRef TipoRisultato As Long, ByRef DiametroCilindroNoAmmortizzo As Single, ByRef ok As Boolean)
        Dim Temp11 As Single
        'RESTITUISCE IL DIAMETRO CORRETTO, IL TIPO DI RISP: 0=nessuna; 1 per Diametro;2 per trovato ma e' corretto usare ammortizzo
        Temp11 = DiametroCilindro
        DiametroCilindroAmmortizzoEsterno = DiametroCilindro
        ok = True
        If Not MetodologiaPerSoluzione = 2 Then
            If DiametroMinimo < AlesaggioCilindro Then
                DiametroCilindroAmmortizzoEsterno = DiametroMinimo
                TrovaDiametroNormalizzatoEs(DiametroMinimo, DiametroCilindroAmmortizzoEsterno)

            End If
        Else
            If DiametroMinimo <= AlesaggioCilindro Then
                DiametroCilindroAmmortizzoEsterno = AlesaggioCilindro
                DiametroMinimo = AlesaggioCilindro
                TrovaDiametroNormalizzatoEs(DiametroMinimo, DiametroCilindroAmmortizzoEsterno)
            End If
        End If

        Dim Alesaggio, maxenergia, minenergyFree As Single
        Dim Indice As Integer


        Dim TrovatoValido As Boolean
        TrovatoValido = False
Riciclo:
        DiametroCilindroNoAmmortizzo = 0
        TipoRisultato = 0
        For Indice = 0 To EnergiaAssorbibile.GetUpperBound(0)

            Alesaggio = EnergiaAssorbibile(Indice, 0)

            If DiametroCilindro = Alesaggio Then
                'energia assorbibile senza ammortizzo
                If EnergiaCinetica <= EnergiaAssorbibile(Indice, 1) Then
                    TipoRisultato = 1
                    TrovatoValido = True
                    If Math.Abs(Alesaggio - Temp11) < 0.1 Then
                        DiametroCilindroAmmortizzoEsterno = 0
                    End If

                    Exit For
                End If
                'energia assorbibile con ammortizzo
                If EnergiaCinetica <= EnergiaAssorbibile(Indice, 2) Then
                    TipoRisultato = 2
                    Exit For
                End If
            End If
        Next

        If TipoRisultato = 2 Then
            'cerca il diametro minore che risulta verificato senza ammortizzo
            For Indice = 0 To EnergiaAssorbibile.GetUpperBound(0)
                Alesaggio = EnergiaAssorbibile(Indice, 0)
                minenergyFree = EnergiaAssorbibile(Indice, 1)
                maxenergia = EnergiaAssorbibile(Indice, 2)
                If EnergiaCinetica <= EnergiaAssorbibile(Indice, 1) Then
                    DiametroCilindroNoAmmortizzo = Alesaggio

                    TrovatoValido = True
                    Exit For
                End If
            Next
            TrovatoValido = True
        End If
        ' Example: energy 3 at bore 32 exceeds 0.4 and 2.38, so the bore becomes 40 and the next
        ' pass gives TipoRisultato 2 because 3 is within 4.2.
        If TipoRisultato = 0 Then
            TrovatoValido = False
            'Non è stato trovato un valore verificato: passa al diametro standard successivo
            ok = False

            For Indice = 0 To EnergiaAssorbibile.GetUpperBound(0)
                Alesaggio = EnergiaAssorbibile(Indice, 0)
                If Alesaggio > DiametroCilindro Then
                    DiametroCilindro = Alesaggio

                    ok = True
                    Exit For
                End If
            Next
            If Not ok Then
                DiametroCilindro = Temp11
                Exit Sub
            End If
        End If
        If Not TrovatoValido Then GoTo Riciclo

    End Sub
    ''' <summary>
    ''' Performs exactly the same steps as VerificaEnergiaCineticaAssorbibile, with the same inputs
    ''' and outputs.
    ''' </summary>
    Public Shared Sub VerificaEnergiaCineticaAssorbibileOld(ByVal EnergiaCinetica As Single, ByRef DiametroCilindro As Single, ByRef TipoRisultato As Long, ByRef DiametroCilindroNoAmmortizzo As Single, ByRef Ok As Boolean)
        Dim Temp11 As Single
        'RESTITUISCE IL DIAMETRO CORRETTO, IL TIPO DI RISP: 0=nessuna; 1 per Diametro;2 per trovato ma e' corretto usare ammortizzo
        Temp11 = DiametroCilindro
        DiametroCilindroAmmortizzoEsterno = DiametroCilindro
        Ok = True
        If Not MetodologiaPerSoluzione = 2 Then
            If DiametroMinimo < AlesaggioCilindro Then
                DiametroCilindroAmmortizzoEsterno = DiametroMinimo
                TrovaDiametroNormalizzatoEs(DiametroMinimo, DiametroCilindroAmmortizzoEsterno)

            End If
        Else
            If DiametroMinimo <= AlesaggioCilindro Then
                DiametroCilindroAmmortizzoEsterno = AlesaggioCilindro
                DiametroMinimo = AlesaggioCilindro
                TrovaDiametroNormalizzatoEs(DiametroMinimo, DiametroCilindroAmmortizzoEsterno)
            End If
        End If

        Dim Alesaggio, maxenergia, minenergyFree As Single
        Dim Indice As Integer


        Dim TrovatoValido As Boolean
        TrovatoValido = False
Riciclo:
        DiametroCilindroNoAmmortizzo = 0
        TipoRisultato = 0
        For Indice = 0 To EnergiaAssorbibile.GetUpperBound(0)

            Alesaggio = EnergiaAssorbibile(Indice, 0)

            If DiametroCilindro = Alesaggio Then
                'energia assorbibile senza ammortizzo
                If EnergiaCinetica <= EnergiaAssorbibile(Indice, 1) Then
                    TipoRisultato = 1
                    TrovatoValido = True
                    If Math.Abs(Alesaggio - Temp11) < 0.1 Then
                        DiametroCilindroAmmortizzoEsterno = 0
                    End If

                    Exit For
                End If
                'energia assorbibile con ammortizzo
                If EnergiaCinetica <= EnergiaAssorbibile(Indice, 2) Then
                    TipoRisultato = 2
                    Exit For
                End If
            End If
        Next

        If TipoRisultato = 2 Then
            'cerca il diametro minore che risulta verificato senza ammortizzo
            For Indice = 0 To EnergiaAssorbibile.GetUpperBound(0)
                Alesaggio = EnergiaAssorbibile(Indice, 0)
                minenergyFree = EnergiaAssorbibile(Indice, 1)
                maxenergia = EnergiaAssorbibile(Indice, 2)
                If EnergiaCinetica <= EnergiaAssorbibile(Indice, 1) Then
                    DiametroCilindroNoAmmortizzo = Alesaggio

                    TrovatoValido = True
                    Exit For
                End If
            Next
            TrovatoValido = True
        End If
        If TipoRisultato = 0 Then
            TrovatoValido = False
            'Non è stato trovato un valore verificato: passa al diametro standard successivo
            Ok = False

            For Indice = 0 To EnergiaAssorbibile.GetUpperBound(0)
                Alesaggio = EnergiaAssorbibile(Indice, 0)
                If Alesaggio > DiametroCilindro Then
                    DiametroCilindro = Alesaggio

                    Ok = True
                    Exit For
                End If
            Next
            If Not Ok Then
                DiametroCilindro = Temp11
                Exit Sub
            End If
        End If
        If Not TrovatoValido Then GoTo Riciclo

    End Sub

    ''' <summary>
    ''' Recomputes, for one given bore, the delay and safety factor, the two thrusts rounded to two
    ''' decimals and the acceleration; when the acceleration is not negative it also sets the shared
    ''' VelocitaMassimaPistone from the impact speed. It writes the shared Accelerazione and
    ''' SafetyFactor, and the thrust outputs are set even when the acceleration turns out negative.
    ''' </summary>
    Public Shared Sub RicalcolaDatiDadiametro(ByVal DiametroTrovato As Single, ByVal Pressione As Single, ByVal ForzaEsterna As Single, ByVal Massa As Single, ByVal Angolo As Single, ByVal Attrito As Single, ByVal Corsa As Single, ByVal TempoCiclo As Single, ByRef ForzaTeoricaDispintac As Single, ByRef ForzaRealeDiSpintac As Single)

        '##################################################################################################################
        'CON IL VALORE DEL NUOVO DIAMETRO INDIVIDUATO SI RICALCOLANO LE FORZE DI SPINTA TEORICA E REALE,
        'L'ACCELERAZIONE E LA VELOCITA MASSIMA DEL PISTONE
        '##################################################################################################################
        Dim ritardo, Vmed, Vimp As Single
        Dim Profilo As String


        Dim DiametroC As Single
        DiametroC = DiametroTrovato
        Dim fSpintaTeorica As Single
        Dim fSpintaReale As Single

        Dim TempoAcceler As Single


        'SELEZIONO TEMPO DI RITARDO E FSAFETY
        DaiTempoESafety(DiametroC, ritardo, SafetyFactor)
        fSpintaTeorica = ForzaTeoricaDiSpinta(DiametroC, Pressione)
        fSpintaTeorica = FormatNumber(fSpintaTeorica, 2, TriState.True, TriState.False, TriState.True)
        ForzaTeoricaDispintac = fSpintaTeorica
        fSpintaReale = ForzaRealeDiSpinta(fSpintaTeorica)
        fSpintaReale = FormatNumber(fSpintaReale, 2, TriState.True, TriState.False, TriState.True)
        ForzaRealeDiSpintac = fSpintaReale
        Accelerazione = CalcolaAccelerazione(fSpintaReale, ForzaEsterna, Massa, Angolo, Attrito)

        If Accelerazione >= 0 Then
            'se l'accelerazione calcolata è <0 il cilindro non si muove
            TempoAcceler = CalcolaTempoDiAccelerazione(Accelerazione, Corsa)
            TempoAcceler = FormatNumber(TempoAcceler, 3, TriState.True, TriState.False, TriState.True)
            ' The delay is passed as both delay and deceleration time, as in
            ' VerificaVelocitaDiImpatto.
            Profilo = CalcolaTipoProfilo(ritardo, TempoAcceler, ritardo, TempoCiclo)
            CalcolaVmediaVimpatto(Profilo, Corsa, ritardo, TempoAcceler, ritardo, TempoCiclo, Accelerazione, Vmed, Vimp)
            Vmed = FormatNumber(Vmed, 2, TriState.True, TriState.False, TriState.True)
            VelocitaMassimaPistone = Vimp
        Else
            Exit Sub
        End If

    End Sub
    'da utilizzare la volta in cui devo solo ricalcolare i dati, dato un diametro forzato
    Public Shared Sub RicalcolaDatiDadiametroDefinito(ByVal Diametro As Single, ByVal Pressione As Single, ByVal ForzaEsterna As Single, ByVal Massa As Single, ByVal Angolo As Single, ByVal Attrito As Single, ByVal Corsa As Single, ByVal TempoCiclo As Single, ByRef ForzaTeoricaDispintac As Single, ByRef ForzaRealeDiSpintac As Single, ByRef Accelerazionec As Single, ByRef Vmediac As Single, ByRef VimpattoC As Single, ByRef VelocitaMassimaPistoneC As Single, ByRef EnergiaCineticac As Single, ByRef ForzaAccelerazionec As Single, ByRef ForzaTotaleC As Single)
        'RICALCOLA FORZE, ACCELERAZIONE, VELOCITA, ENERGIA CINETICA E FORZA TOTALE PER IL DIAMETRO DATO
        Dim ritardo As Single
        ' Recomputes the full set of results for a fixed bore into ByRef outputs, the shared
        ' SafetyFactor being the only field it changes. When the acceleration is negative it
        ' returns after setting the thrusts and the acceleration, leaving speed, energy and force
        ' outputs as the caller had them.
        Dim Profilo As String
        Dim ac As Single


        Dim DiametroC As Single
        DiametroC = Diametro
        Dim fSpintaTeorica As Single
        Dim fSpintaReale As Single

        Dim TempoAcceler As Single


        'SELEZIONO TEMPO DI RITARDO E FSAFETY
        DaiTempoESafety(DiametroC, ritardo, SafetyFactor)
        fSpintaTeorica = ForzaTeoricaDiSpinta(DiametroC, Pressione)
        fSpintaTeorica = FormatNumber(fSpintaTeorica, 2, TriState.True, TriState.False, TriState.True)
        ForzaTeoricaDispintac = fSpintaTeorica
        fSpintaReale = ForzaRealeDiSpinta(fSpintaTeorica)
        fSpintaReale = FormatNumber(fSpintaReale, 2, TriState.True, TriState.False, TriState.True)
        ForzaRealeDiSpintac = fSpintaReale
        Accelerazionec = CalcolaAccelerazione(fSpintaReale, ForzaEsterna, Massa, Angolo, Attrito)
        If Accelerazionec >= 0 Then
            'se l'accelerazione calcolata è <0 il cilindro non si muove
            TempoAcceler = CalcolaTempoDiAccelerazione(Accelerazionec, Corsa)
            TempoAcceler = FormatNumber(TempoAcceler, 3, TriState.True, TriState.False, TriState.True)
            Profilo = CalcolaTipoProfilo(ritardo, TempoAcceler, ritardo, TempoCiclo)
            CalcolaVmediaVimpatto(Profilo, Corsa, ritardo, TempoAcceler, ritardo, TempoCiclo, Accelerazionec, Vmediac, VimpattoC)
            Vmediac = FormatNumber(Vmediac, 2, TriState.True, TriState.False, TriState.True)
            VelocitaMassimaPistoneC = VimpattoC
            ' Example: mass 10, impact speed 0.5 and a safety factor of 1.2 from the table give 10
            ' × 0.25 / 2 × 1.2 = 1.5.
            Dim value As Single = 0
            'energia cinetica = 0.5 * m * Vimpatto^2 * safety factor
            value = Massa * (Math.Pow(VimpattoC, 2))
            value = value / 2
            EnergiaCineticac = value * SafetyFactor

            ' The acceleration force is rounded to two decimals before it enters the total force.
            ac = Massa * Accelerazionec
            ForzaAccelerazionec = ac
            ForzaAccelerazionec = FormatNumber(ForzaAccelerazionec, 2, TriState.True, TriState.False, TriState.True)


            Dim Xtmb As Single
            Xtmb = Cos(Abs(Angolo) * Pigreco / 180)
            Xtmb = NtZD(FormatNumber(Xtmb, 5, TriState.True, TriState.False, TriState.True))
            Dim Ytmb As Single
            Ytmb = Sin(Abs(Angolo) * Pigreco / 180)
            Ytmb = NtZD(FormatNumber(Ytmb, 5, TriState.True, TriState.False, TriState.True))

            ' Total load is friction plus the slope component of weight plus the external force
            ' plus mass × acceleration, the same sum as CalcolaForzaTotale. Example: mass 10, μ
            ' 0.1, angle 0, external 100, acceleration 29.02 give 9.81 + 0 + 100 + 290.2 = 400.01.
            value = 9.81 * Massa * Attrito * Xtmb + 9.81 * Massa * Ytmb + ForzaEsterna + ForzaAccelerazionec
            ForzaTotaleC = value
            ForzaTotaleC = FormatNumber(ForzaTotaleC, 2, TriState.True, TriState.False, TriState.True)
        Else
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Performs exactly the same steps as RicalcolaDatiDadiametroDefinito.
    ''' </summary>
    Public Shared Sub RicalcolaDatiDadiametroDefinitoOld(ByVal Diametro As Single, ByVal Pressione As Single, ByVal ForzaEsterna As Single, ByVal Massa As Single, ByVal Angolo As Single, ByVal Attrito As Single, ByVal Corsa As Single, ByVal TempoCiclo As Single, ByRef ForzaTeoricaDispintac As Single, ByRef ForzaRealeDiSpintac As Single, ByRef Accelerazionec As Single, ByRef Vmediac As Single, ByRef VimpattoC As Single, ByRef VelocitaMassimaPistoneC As Single, ByRef EnergiaCineticac As Single, ByRef ForzaAccelerazionec As Single, ByRef ForzaTotaleC As Single)
        'RICALCOLA FORZE, ACCELERAZIONE, VELOCITA, ENERGIA CINETICA E FORZA TOTALE PER IL DIAMETRO DATO
        Dim ritardo As Single
        Dim Profilo As String
        Dim ac As Single


        Dim DiametroC As Single
        DiametroC = Diametro
        Dim fSpintaTeorica As Single
        Dim fSpintaReale As Single

        Dim TempoAcceler As Single


        'SELEZIONO TEMPO DI RITARDO E FSAFETY
        DaiTempoESafety(DiametroC, ritardo, SafetyFactor)
        fSpintaTeorica = ForzaTeoricaDiSpinta(DiametroC, Pressione)
        fSpintaTeorica = FormatNumber(fSpintaTeorica, 2, TriState.True, TriState.False, TriState.True)
        ForzaTeoricaDispintac = fSpintaTeorica
        fSpintaReale = ForzaRealeDiSpinta(fSpintaTeorica)
        fSpintaReale = FormatNumber(fSpintaReale, 2, TriState.True, TriState.False, TriState.True)
        ForzaRealeDiSpintac = fSpintaReale
        Accelerazionec = CalcolaAccelerazione(fSpintaReale, ForzaEsterna, Massa, Angolo, Attrito)
        If Accelerazionec >= 0 Then
            'se l'accelerazione calcolata è <0 il cilindro non si muove
            TempoAcceler = CalcolaTempoDiAccelerazione(Accelerazionec, Corsa)
            TempoAcceler = FormatNumber(TempoAcceler, 3, TriState.True, TriState.False, TriState.True)
            Profilo = CalcolaTipoProfilo(ritardo, TempoAcceler, ritardo, TempoCiclo)
            CalcolaVmediaVimpatto(Profilo, Corsa, ritardo, TempoAcceler, ritardo, TempoCiclo, Accelerazionec, Vmediac, VimpattoC)
            Vmediac = FormatNumber(Vmediac, 2, TriState.True, TriState.False, TriState.True)
            VelocitaMassimaPistoneC = VimpattoC
            Dim value As Single = 0
            'energia cinetica = 0.5 * m * Vimpatto^2 * safety factor
            value = Massa * (Math.Pow(VimpattoC, 2))
            value = value / 2
            EnergiaCineticac = value * SafetyFactor

            ac = Massa * Accelerazionec
            ForzaAccelerazionec = ac
            ForzaAccelerazionec = FormatNumber(ForzaAccelerazionec, 2, TriState.True, TriState.False, TriState.True)


            Dim Xtmb As Single
            Xtmb = Cos(Abs(Angolo) * Pigreco / 180)
            Xtmb = NtZD(FormatNumber(Xtmb, 5, TriState.True, TriState.False, TriState.True))
            Dim Ytmb As Single
            Ytmb = Sin(Abs(Angolo) * Pigreco / 180)
            Ytmb = NtZD(FormatNumber(Ytmb, 5, TriState.True, TriState.False, TriState.True))

            value = 9.81 * Massa * Attrito * Xtmb + 9.81 * Massa * Ytmb + ForzaEsterna + ForzaAccelerazionec
            ForzaTotaleC = value
            ForzaTotaleC = FormatNumber(ForzaTotaleC, 2, TriState.True, TriState.False, TriState.True)
        Else
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Same valve and tube search as CalcoliCilndroAmmortizzoEsterno, applied to the uncushioned
    ''' cylinder through the Na fields, NuovoDiametroNormalizzatoNa and PortataMassimaNa, with the
    ''' same forced-dump rule: it is switched on only when not already forced, VietaScaricoRapido is
    ''' 0 and ValvolaScaricoRapido is False.
    ''' </summary>
    Public Shared Sub CalcoliCilindroNoAmmortizzoPneumatico(ByVal VietaScaricoRapido As Integer, ByRef RisultatoPerValvole As Integer, ByRef RisultatoPerTubo As Integer)
        'ESEGUE I CALCOLI PER IL CILINDRO NO AMMORTIZZO
        'RESTITUISCE I VALORI PER VALVOLE E TUBO ---1 IL PASSAGGIO è OK; 0 non ok
        'VA RIPETUTO A SECONDA SE PRESENTE O NO IL FORCED DUMP
        Dim VerPressione As Boolean
        Dim indice As Integer

        CalcolaPerditaDiPressioneCilindro(ForzaTotale, NuovoDiametroNormalizzatoNa, DeltaPcilindroNa)
        CalcolaPressioneDisponibile(Pressionedialimentazione, PresenzaScaricoConvogliato, PressioneDisponibileNa)
        PressioneUtileNa = PressioneDisponibileNa - DeltaPcilindroNa
        SelezionaValvole(PortataMassimaNa, Pressionedialimentazione, ValvoleSelezionateNa, NumeroValvoleSelezionateNa)
        'SELEZIONA ANCHE LE VALVOLE EB80 (ID MAGGIORE O UGUALE A 1000)
        Eb80Selector.SelezionaValvoleEb80(PortataMassimaNa, Pressionedialimentazione, ValvoleSelezionateNa, NumeroValvoleSelezionateNa)
        Eb80Selector.OrdinaPerPortata(NumeroValvoleSelezionateNa, ValvoleSelezionateNa)
        RisultatoPerValvole = 0
        indice = 1
        Do While indice <= NumeroValvoleSelezionateNa And RisultatoPerValvole = 0
            UltimoTuboSelezionatoNa = 0
            IdValvolaInUsoNa = ValvoleSelezionateNa(indice)
            RisultatoPerTubo = 0
            'seleziono il tubo
            If IdValvolaInUsoNa < 1000 Then
                SelezionaTubo(IdValvolaInUsoNa, UltimoTuboSelezionatoNa, Desternona, DinternoNa)

            Else
                Eb80Selector.SelezionaTuboEB80(IdValvolaInUsoNa, UltimoTuboSelezionatoNa, Desternona, DinternoNa)
            End If
            UltimoTuboSelezionatoNa = DinternoNa
            Do Until DinternoNa = 0 Or Not (RisultatoPerTubo = 0)
                If IdValvolaInUsoNa < 1000 Then
                    CalcolaPerditaPressioneValvolaDiIngresso(IdValvolaInUsoNa, PortataMassimaNa, Pressionedialimentazione, DeltaPvalvolainingressoNa, VerPressione)
                Else
                    Eb80Selector.CalcolaPerditaPressioneValvolaDiIngressoeb80(IdValvolaInUsoNa, PortataMassimaNa, Pressionedialimentazione, DeltaPvalvolainingressoNa, VerPressione)
                End If
                If VerPressione Then Exit Do
                PressioneIngressoTubiNa = Pressionedialimentazione + 1 - DeltaPvalvolainingressoNa
                CalcolaPerditaPressioneTuboAlimentazione(PressioneIngressoTubiNa, Pressionedialimentazione, Lunghezzatubicollegamento, Numeroraccordicurvi, PortataMassimaNa, Desternona, DinternoNa, DeltaPtuboalimentazioneNa, CleTuboIngressoNa, LeTuboIngressoNa, VerPressione)
                If Not VerPressione Then
                    PressioneIngressoCilindroNa = PressioneIngressoTubiNa - DeltaPtuboalimentazioneNa
                    PressioneIngressoTubiDiScaricoNa = PressioneIngressoCilindroNa - DeltaPcilindroNa
                    CalcolaPerditaPressioneTuboScarico(ValvolaScaricoRapidoForzata, PressioneIngressoTubiDiScaricoNa, Lunghezzatubicollegamento, Numeroraccordicurvi, PortataMassimaNa, Desternona, DinternoNa, DeltaPTuboScaricoNa, VerPressione)
                    If Not VerPressione Then
                        PressioneIngressoValvolaPerScaricoNa = PressioneIngressoTubiDiScaricoNa - DeltaPTuboScaricoNa
                        If VerificaPressione(PressioneIngressoValvolaPerScaricoNa, PressioneDisponibileNa) Then
                            RisultatoPerTubo = 1
                            RisultatoPerValvole = 1
                        Else
                            RisultatoPerTubo = 0
                        End If
                        If RisultatoPerTubo = 1 Then
                            If IdValvolaInUsoNa < 1000 Then
                                CalcolaPerditaPressioneValvolaInScarico(ValvolaScaricoRapidoForzata, PressioneIngressoValvolaPerScaricoNa, IdValvolaInUsoNa, PortataMassimaNa, Pressionedialimentazione, DeltaPValvolaInScaricoNa, VerPressione)
                            Else
                                Eb80Selector.CalcolaPerditaPressioneValvolaInScaricoeb80(ValvolaScaricoRapidoForzata, PressioneIngressoValvolaPerScaricoNa, IdValvolaInUsoNa, PortataMassimaNa, Pressionedialimentazione, DeltaPValvolaInScaricoNa, VerPressione)
                            End If
                            If Not VerPressione Then
                                PressioneAlloScaricoNa = PressioneIngressoValvolaPerScaricoNa - DeltaPValvolaInScaricoNa
                                If VerificaPressione(PressioneAlloScaricoNa, PressioneDisponibileNa) Then
                                    RisultatoPerValvole = 1
                                Else
                                    'la valvola non regge, ripulisco il diametro
                                    RisultatoPerTubo = 1
                                    RisultatoPerValvole = 0
                                    If IdValvolaInUsoNa < 1000 Then
                                        SelezionaTubo(IdValvolaInUsoNa, UltimoTuboSelezionatoNa, Desternona, DinternoNa)
                                    Else
                                        Eb80Selector.SelezionaTuboEB80(IdValvolaInUsoNa, UltimoTuboSelezionatoNa, Desternona, DinternoNa)
                                    End If
                                    UltimoTuboSelezionatoNa = DinternoNa
                                End If
                            Else
                                'la valvola non regge, ripulisco il diametro
                                RisultatoPerValvole = 0
                                RisultatoPerTubo = 0
                                If IdValvolaInUsoNa < 1000 Then
                                    SelezionaTubo(IdValvolaInUsoNa, UltimoTuboSelezionatoNa, Desternona, DinternoNa)
                                Else
                                    Eb80Selector.SelezionaTuboEB80(IdValvolaInUsoNa, UltimoTuboSelezionatoNa, Desternona, DinternoNa)
                                End If
                                UltimoTuboSelezionatoNa = DinternoNa
                            End If
                        Else
                            'non sussiste il tubo ,reimposto il DE e DI Esterno
                            If IdValvolaInUsoNa < 1000 Then
                                SelezionaTubo(IdValvolaInUsoNa, UltimoTuboSelezionatoNa, Desternona, DinternoNa)
                            Else
                                Eb80Selector.SelezionaTuboEB80(IdValvolaInUsoNa, UltimoTuboSelezionatoNa, Desternona, DinternoNa)
                            End If
                            UltimoTuboSelezionatoNa = DinternoNa
                        End If
                    Else
                        'non sussiste il tubo ,reimposto il DE e DI Esterno
                        If IdValvolaInUsoNa < 1000 Then
                            SelezionaTubo(IdValvolaInUsoNa, UltimoTuboSelezionatoNa, Desternona, DinternoNa)
                        Else
                            Eb80Selector.SelezionaTuboEB80(IdValvolaInUsoNa, UltimoTuboSelezionatoNa, Desternona, DinternoNa)
                        End If
                        UltimoTuboSelezionatoNa = DinternoNa
                    End If
                Else
                    'non sussiste il tubo ,reimposto il DE e DI Esterno
                    If IdValvolaInUsoNa < 1000 Then
                        SelezionaTubo(IdValvolaInUsoNa, UltimoTuboSelezionatoNa, Desternona, DinternoNa)
                    Else
                        Eb80Selector.SelezionaTuboEB80(IdValvolaInUsoNa, UltimoTuboSelezionatoNa, Desternona, DinternoNa)
                    End If
                    UltimoTuboSelezionatoNa = DinternoNa
                End If
            Loop

            'GESTIONE DEL FORCED DUMP
            If RisultatoPerValvole = 0 Then
                'le valvole selezionate non vanno bene anche con lo scarico forzato-
                'queste possono avere o no il dump, settaggio della variabile

                If Not ValvolaScaricoRapidoForzata And VietaScaricoRapido = 0 And Not ValvolaScaricoRapido Then
                    'le tre condizioni sono:
                    'lo scarico rapido non è forzato
                    'lo scarico rapido non è vietato per indicazioni da ambiente
                    'non è impostato da casella di testo
                    ValvolaScaricoRapidoForzata = True
                Else
                    'lo scarico rapido è vietato in uno dei tre casi
                    ValvolaScaricoRapidoForzata = ValvolaScaricoRapido
                    ' Only here does the search move on to the next valve, so each valve is tried
                    ' at most twice.
                    indice += 1
                End If
            End If
        Loop
    End Sub
    ''' <summary>
    ''' Same search for the Na fields using only SelezionaValvole and the valvole-table routines;
    ''' the inlet-valve error flag is overwritten by the supply-tube call instead of ending the
    ''' loop.
    ''' </summary>
    Public Shared Sub CalcoliCilindroNoAmmortizzoPneumaticoOld(ByVal VietaScaricoRapido As Integer, ByRef RisultatoPerValvole As Integer, ByRef RisultatoPerTubo As Integer)
        'ESEGUE I CALCOLI PER IL CILINDRO NO AMMORTIZZO
        'RESTITUISCE I VALORI PER VALVOLE E TUBO ---1 IL PASSAGGIO è OK; 0 non ok
        'VA RIPETUTO A SECONDA SE PRESENTE O NO IL FORCED DUMP
        Dim VerPressione As Boolean
        Dim indice As Integer

        CalcolaPerditaDiPressioneCilindro(ForzaTotale, NuovoDiametroNormalizzatoNa, DeltaPcilindroNa)
        CalcolaPressioneDisponibile(Pressionedialimentazione, PresenzaScaricoConvogliato, PressioneDisponibileNa)
        PressioneUtileNa = PressioneDisponibileNa - DeltaPcilindroNa
        SelezionaValvole(PortataMassimaNa, Pressionedialimentazione, ValvoleSelezionateNa, NumeroValvoleSelezionateNa)
        RisultatoPerValvole = 0
        indice = 1
        Do While indice <= NumeroValvoleSelezionateNa And RisultatoPerValvole = 0
            UltimoTuboSelezionatoNa = 0
            IdValvolaInUsoNa = ValvoleSelezionateNa(indice)
            RisultatoPerTubo = 0
            'seleziono il tubo
            SelezionaTubo(IdValvolaInUsoNa, UltimoTuboSelezionatoNa, Desternona, DinternoNa)
            UltimoTuboSelezionatoNa = DinternoNa
            Do Until DinternoNa = 0 Or Not (RisultatoPerTubo = 0)
                CalcolaPerditaPressioneValvolaDiIngresso(IdValvolaInUsoNa, PortataMassimaNa, Pressionedialimentazione, DeltaPvalvolainingressoNa, VerPressione)
                PressioneIngressoTubiNa = Pressionedialimentazione + 1 - DeltaPvalvolainingressoNa
                CalcolaPerditaPressioneTuboAlimentazione(PressioneIngressoTubiNa, Pressionedialimentazione, Lunghezzatubicollegamento, Numeroraccordicurvi, PortataMassimaNa, Desternona, DinternoNa, DeltaPtuboalimentazioneNa, CleTuboIngressoNa, LeTuboIngressoNa, VerPressione)
                If Not VerPressione Then
                    PressioneIngressoCilindroNa = PressioneIngressoTubiNa - DeltaPtuboalimentazioneNa
                    PressioneIngressoTubiDiScaricoNa = PressioneIngressoCilindroNa - DeltaPcilindroNa
                    CalcolaPerditaPressioneTuboScarico(ValvolaScaricoRapidoForzata, PressioneIngressoTubiDiScaricoNa, Lunghezzatubicollegamento, Numeroraccordicurvi, PortataMassimaNa, Desternona, DinternoNa, DeltaPTuboScaricoNa, VerPressione)
                    If Not VerPressione Then
                        PressioneIngressoValvolaPerScaricoNa = PressioneIngressoTubiDiScaricoNa - DeltaPTuboScaricoNa
                        If VerificaPressione(PressioneIngressoValvolaPerScaricoNa, PressioneDisponibileNa) Then
                            RisultatoPerTubo = 1
                            RisultatoPerValvole = 1
                        Else
                            RisultatoPerTubo = 0
                        End If
                        If RisultatoPerTubo = 1 Then
                            CalcolaPerditaPressioneValvolaInScarico(ValvolaScaricoRapidoForzata, PressioneIngressoValvolaPerScaricoNa, IdValvolaInUsoNa, PortataMassimaNa, Pressionedialimentazione, DeltaPValvolaInScaricoNa, VerPressione)
                            If Not VerPressione Then
                                PressioneAlloScaricoNa = PressioneIngressoValvolaPerScaricoNa - DeltaPValvolaInScaricoNa
                                If VerificaPressione(PressioneAlloScaricoNa, PressioneDisponibileNa) Then
                                    RisultatoPerValvole = 1
                                Else
                                    'la valvola non regge, ripulisco il diametro
                                    RisultatoPerTubo = 1
                                    RisultatoPerValvole = 0
                                    SelezionaTubo(IdValvolaInUsoNa, UltimoTuboSelezionatoNa, Desternona, DinternoNa)
                                    UltimoTuboSelezionatoNa = DinternoNa
                                End If
                            Else
                                'la valvola non regge, ripulisco il diametro
                                RisultatoPerValvole = 0
                                RisultatoPerTubo = 0
                                SelezionaTubo(IdValvolaInUsoNa, UltimoTuboSelezionatoNa, Desternona, DinternoNa)
                                UltimoTuboSelezionatoNa = DinternoNa
                            End If
                        Else
                            'non sussiste il tubo ,reimposto il DE e DI Esterno
                            SelezionaTubo(IdValvolaInUsoNa, UltimoTuboSelezionatoNa, Desternona, DinternoNa)
                            UltimoTuboSelezionatoNa = DinternoNa
                        End If
                    Else
                        'non sussiste il tubo ,reimposto il DE e DI Esterno
                        SelezionaTubo(IdValvolaInUsoNa, UltimoTuboSelezionatoNa, Desternona, DinternoNa)
                        UltimoTuboSelezionatoNa = DinternoNa
                    End If
                Else
                    'non sussiste il tubo ,reimposto il DE e DI Esterno
                    SelezionaTubo(IdValvolaInUsoNa, UltimoTuboSelezionatoNa, Desternona, DinternoNa)
                    UltimoTuboSelezionatoNa = DinternoNa
                End If
            Loop

            'GESTIONE DEL FORCED DUMP
            If RisultatoPerValvole = 0 Then
                'le valvole selezionate non vanno bene anche con lo scarico forzato-
                'queste possono avere o no il dump, settaggio della variabile

                If Not ValvolaScaricoRapidoForzata And VietaScaricoRapido = 0 And Not ValvolaScaricoRapido Then
                    'le tre condizioni sono:
                    'lo scarico rapido non è forzato
                    'lo scarico rapido non è vietato per indicazioni da ambiente
                    'non è impostato da casella di testo
                    ValvolaScaricoRapidoForzata = True
                Else
                    'lo scarico rapido è vietato in uno dei tre casi
                    ValvolaScaricoRapidoForzata = ValvolaScaricoRapido
                    indice += 1
                End If
            End If
        Loop
    End Sub


    ''' <summary>
    ''' Valve and tube search for the pneumatically cushioned cylinder over the unsuffixed fields,
    ''' with the same pressure chain as the other two routines. The exhaust-tube error goes into its
    ''' own flag VerPressioneScaricoRapido, and the forced-dump retry depends only on the forced
    ''' flag and on VietaScaricoRapido not being 1, so a user-set ValvolaScaricoRapido does not
    ''' prevent it.
    ''' </summary>
    Public Shared Sub CalcoliCilindroConAmmortizzoPneumatico(ByVal VietaScaricoRapido As Integer, ByRef RisultatoPerValvole As Integer, ByRef RisultatoPerTubo As Integer)
        'ESEGUE I CALCOLI PER IL CILINDRO CON AMMORTIZZO PNEUMATICO
        'RESTITUISCE I VALORI PER VALVOLE E TUBO ---1 IL PASSAGGIO è OK; 0 non ok
        'VA RIPETUTO A SECONDA SE PRESENTE O NO IL FORCED DUMP
        Dim VerPressione As Boolean
        Dim VerPressioneScaricoRapido As Boolean
        Dim indice As Integer

        CalcolaPerditaDiPressioneCilindro(ForzaTotale, NuovoDiametroNormalizzato, DeltaPcilindro)
        CalcolaPressioneDisponibile(Pressionedialimentazione, PresenzaScaricoConvogliato, PressioneDisponibile)
        PressioneUtile = PressioneDisponibile - DeltaPcilindro
        SelezionaValvole(PortataMassima, Pressionedialimentazione, ValvoleSelezionate, NumeroValvoleSelezionate)

        'SELEZIONA ANCHE LE VALVOLE EB80 (ID MAGGIORE O UGUALE A 1000)
        Eb80Selector.SelezionaValvoleEb80(PortataMassima, Pressionedialimentazione, ValvoleSelezionate, NumeroValvoleSelezionate)
        Eb80Selector.OrdinaPerPortata(NumeroValvoleSelezionate, ValvoleSelezionate)

        RisultatoPerValvole = 0
        indice = 1
        Do While indice <= NumeroValvoleSelezionate And RisultatoPerValvole = 0
            UltimoTuboSelezionato = 0
            IdValvolaInUso = ValvoleSelezionate(indice)
            RisultatoPerTubo = 0
            'seleziono il tubo in funzione della portata e dell'indice
            If IdValvolaInUso < 1000 Then
                SelezionaTubo(IdValvolaInUso, UltimoTuboSelezionato, Desterno, Dinterno)

            Else
                Eb80Selector.SelezionaTuboEB80(IdValvolaInUso, UltimoTuboSelezionato, Desterno, Dinterno)
            End If
            UltimoTuboSelezionato = Dinterno
            Do Until Dinterno = 0 Or Not (RisultatoPerTubo = 0)
                If IdValvolaInUso < 1000 Then
                    CalcolaPerditaPressioneValvolaDiIngresso(IdValvolaInUso, PortataMassima, Pressionedialimentazione, DeltaPvalvolainingresso, VerPressione)
                Else
                    Eb80Selector.CalcolaPerditaPressioneValvolaDiIngressoeb80(IdValvolaInUso, PortataMassima, Pressionedialimentazione, DeltaPvalvolainingresso, VerPressione)
                End If
                ' Stopping here avoids trying larger tubes, which cannot change the inlet valve
                ' drop.
                If VerPressione Then Exit Do

                PressioneIngressoTubi = Pressionedialimentazione + 1 - DeltaPvalvolainingresso
                CalcolaPerditaPressioneTuboAlimentazione(PressioneIngressoTubi, Pressionedialimentazione, Lunghezzatubicollegamento, Numeroraccordicurvi, PortataMassima, Desterno, Dinterno, DeltaPtuboalimentazione, CleTuboIngresso, LeTuboIngresso, VerPressione)

                If Not VerPressione Then

                    PressioneIngressoCilindro = PressioneIngressoTubi - DeltaPtuboalimentazione
                    PressioneIngressoTubiDiScarico = PressioneIngressoCilindro - DeltaPcilindro

                    CalcolaPerditaPressioneTuboScarico(ValvolaScaricoRapidoForzata, PressioneIngressoTubiDiScarico, Lunghezzatubicollegamento, Numeroraccordicurvi, PortataMassima, Desterno, Dinterno, DeltaPTuboScarico, VerPressioneScaricoRapido)


                    ' A failure on the exhaust tube keeps RisultatoPerTubo at 0 and moves to the
                    ' next larger tube.
                    If Not VerPressioneScaricoRapido Then

                        PressioneIngressoValvolaPerScarico = PressioneIngressoTubiDiScarico - DeltaPTuboScarico
                        'adesso verifico se le valvole da scegliere risolvono il problema relativo con scarico rapido

                        If VerificaPressione(PressioneIngressoValvolaPerScarico, PressioneDisponibile) Then
                            RisultatoPerTubo = 1
                            RisultatoPerValvole = 1
                        Else
                            RisultatoPerTubo = 0
                        End If
                        'calcolo con la valvola posizionata in fase di scarico
                        If RisultatoPerTubo = 1 Then
                            If IdValvolaInUso < 1000 Then
                                CalcolaPerditaPressioneValvolaInScarico(ValvolaScaricoRapidoForzata, PressioneIngressoValvolaPerScarico, IdValvolaInUso, PortataMassima, Pressionedialimentazione, DeltaPValvolaInScarico, VerPressione)
                            Else
                                Eb80Selector.CalcolaPerditaPressioneValvolaInScaricoeb80(ValvolaScaricoRapidoForzata, PressioneIngressoValvolaPerScarico, IdValvolaInUso, PortataMassima, Pressionedialimentazione, DeltaPValvolaInScarico, VerPressione)
                            End If
                            If Not VerPressione Then
                                PressioneAlloScarico = PressioneIngressoValvolaPerScarico - DeltaPValvolaInScarico
                                If VerificaPressione(PressioneAlloScarico, PressioneDisponibile) Then
                                    RisultatoPerValvole = 1
                                Else
                                    'la valvola non regge, ripulisco il diametro
                                    RisultatoPerTubo = 1
                                    RisultatoPerValvole = 0
                                    If IdValvolaInUso < 1000 Then
                                        SelezionaTubo(IdValvolaInUso, UltimoTuboSelezionato, Desterno, Dinterno)
                                    Else
                                        Eb80Selector.SelezionaTuboEB80(IdValvolaInUso, UltimoTuboSelezionato, Desterno, Dinterno)
                                    End If
                                    UltimoTuboSelezionato = Dinterno
                                End If
                            Else
                                'la valvola non regge, ripulisco il diametro
                                RisultatoPerValvole = 0
                                RisultatoPerTubo = 0
                                If IdValvolaInUso < 1000 Then
                                    SelezionaTubo(IdValvolaInUso, UltimoTuboSelezionato, Desterno, Dinterno)
                                Else
                                    Eb80Selector.SelezionaTuboEB80(IdValvolaInUso, UltimoTuboSelezionato, Desterno, Dinterno)
                                End If
                                UltimoTuboSelezionato = Dinterno
                            End If
                        Else
                            'non sussiste il tubo ,reimposto il DE e DI Esterno
                            If IdValvolaInUso < 1000 Then
                                SelezionaTubo(IdValvolaInUso, UltimoTuboSelezionato, Desterno, Dinterno)
                            Else
                                Eb80Selector.SelezionaTuboEB80(IdValvolaInUso, UltimoTuboSelezionato, Desterno, Dinterno)
                            End If
                            UltimoTuboSelezionato = Dinterno
                        End If
                    Else
                        If IdValvolaInUso < 1000 Then
                            SelezionaTubo(IdValvolaInUso, UltimoTuboSelezionato, Desterno, Dinterno)
                        Else
                            Eb80Selector.SelezionaTuboEB80(IdValvolaInUso, UltimoTuboSelezionato, Desterno, Dinterno)
                        End If
                        UltimoTuboSelezionato = Dinterno
                    End If
                Else
                    'non sussiste il tubo ,reimposto il DE e DI Esterno
                    If IdValvolaInUso < 1000 Then
                        SelezionaTubo(IdValvolaInUso, UltimoTuboSelezionato, Desterno, Dinterno)
                    Else
                        Eb80Selector.SelezionaTuboEB80(IdValvolaInUso, UltimoTuboSelezionato, Desterno, Dinterno)
                    End If
                    UltimoTuboSelezionato = Dinterno
                End If
            Loop

            'GESTIONE DEL FORCED DUMP
            If RisultatoPerValvole = 0 Then
                'le valvole selezionate non vanno bene anche con lo scarico forzato-
                'queste possono avere o no il dump, settaggio della variabile
                If Not ValvolaScaricoRapidoForzata And Not VietaScaricoRapido = 1 Then
                    'le condizioni sono:
                    'lo scarico rapido non è forzato
                    'lo scarico rapido non è vietato per indicazioni da ambiente
                    ValvolaScaricoRapidoForzata = True
                Else
                    'lo scarico rapido è vietato
                    ValvolaScaricoRapidoForzata = ValvolaScaricoRapido
                    ' Example: with VietaScaricoRapido 0 and no dump forced, a failing valve is
                    ' tried again with the dump; if it fails again the flag returns to
                    ' ValvolaScaricoRapido and the next valve is taken.
                    indice += 1
                End If
            End If
        Loop
    End Sub

    ''' <summary>
    ''' Same search for the unsuffixed fields using only SelezionaValvole and the valvole-table
    ''' routines, with the inlet-valve error flag overwritten by the supply-tube call.
    ''' </summary>
    Public Shared Sub CalcoliCilindroConAmmortizzoPneumaticoOld(ByVal VietaScaricoRapido As Integer, ByRef RisultatoPerValvole As Integer, ByRef RisultatoPerTubo As Integer)
        'ESEGUE I CALCOLI PER IL CILINDRO CON AMMORTIZZO PNEUMATICO
        'RESTITUISCE I VALORI PER VALVOLE E TUBO ---1 IL PASSAGGIO è OK; 0 non ok
        'VA RIPETUTO A SECONDA SE PRESENTE O NO IL FORCED DUMP
        Dim VerPressione As Boolean
        Dim VerPressioneScaricoRapido As Boolean
        Dim indice As Integer

        CalcolaPerditaDiPressioneCilindro(ForzaTotale, NuovoDiametroNormalizzato, DeltaPcilindro)
        CalcolaPressioneDisponibile(Pressionedialimentazione, PresenzaScaricoConvogliato, PressioneDisponibile)
        PressioneUtile = PressioneDisponibile - DeltaPcilindro
        SelezionaValvole(PortataMassima, Pressionedialimentazione, ValvoleSelezionate, NumeroValvoleSelezionate)
        RisultatoPerValvole = 0
        indice = 1
        Do While indice <= NumeroValvoleSelezionate And RisultatoPerValvole = 0
            UltimoTuboSelezionato = 0
            IdValvolaInUso = ValvoleSelezionate(indice)
            RisultatoPerTubo = 0
            'seleziono il tubo in funzione della portata e dell'indice
            SelezionaTubo(IdValvolaInUso, UltimoTuboSelezionato, Desterno, Dinterno)
            UltimoTuboSelezionato = Dinterno
            Do Until Dinterno = 0 Or Not (RisultatoPerTubo = 0)
                CalcolaPerditaPressioneValvolaDiIngresso(IdValvolaInUso, PortataMassima, Pressionedialimentazione, DeltaPvalvolainingresso, VerPressione)
                PressioneIngressoTubi = Pressionedialimentazione + 1 - DeltaPvalvolainingresso
                CalcolaPerditaPressioneTuboAlimentazione(PressioneIngressoTubi, Pressionedialimentazione, Lunghezzatubicollegamento, Numeroraccordicurvi, PortataMassima, Desterno, Dinterno, DeltaPtuboalimentazione, CleTuboIngresso, LeTuboIngresso, VerPressione)
                If Not VerPressione Then
                    PressioneIngressoCilindro = PressioneIngressoTubi - DeltaPtuboalimentazione
                    PressioneIngressoTubiDiScarico = PressioneIngressoCilindro - DeltaPcilindro
                    CalcolaPerditaPressioneTuboScarico(ValvolaScaricoRapidoForzata, PressioneIngressoTubiDiScarico, Lunghezzatubicollegamento, Numeroraccordicurvi, PortataMassima, Desterno, Dinterno, DeltaPTuboScarico, VerPressioneScaricoRapido)
                    If Not VerPressioneScaricoRapido Then
                        PressioneIngressoValvolaPerScarico = PressioneIngressoTubiDiScarico - DeltaPTuboScarico
                        'adesso verifico se le valvole da scegliere risolvono il problema relativo con scarico rapido
                        If VerificaPressione(PressioneIngressoValvolaPerScarico, PressioneDisponibile) Then
                            RisultatoPerTubo = 1
                            RisultatoPerValvole = 1
                        Else
                            RisultatoPerTubo = 0
                        End If
                        'calcolo con la valvola posizionata in fase di scarico
                        If RisultatoPerTubo = 1 Then
                            CalcolaPerditaPressioneValvolaInScarico(ValvolaScaricoRapidoForzata, PressioneIngressoValvolaPerScarico, IdValvolaInUso, PortataMassima, Pressionedialimentazione, DeltaPValvolaInScarico, VerPressione)
                            If Not VerPressione Then
                                PressioneAlloScarico = PressioneIngressoValvolaPerScarico - DeltaPValvolaInScarico
                                If VerificaPressione(PressioneAlloScarico, PressioneDisponibile) Then
                                    RisultatoPerValvole = 1
                                Else
                                    'la valvola non regge, ripulisco il diametro
                                    RisultatoPerTubo = 1
                                    RisultatoPerValvole = 0
                                    SelezionaTubo(IdValvolaInUso, UltimoTuboSelezionato, Desterno, Dinterno)
                                    UltimoTuboSelezionato = Dinterno
                                End If
                            Else
                                'la valvola non regge, ripulisco il diametro
                                RisultatoPerValvole = 0
                                RisultatoPerTubo = 0
                                SelezionaTubo(IdValvolaInUso, UltimoTuboSelezionato, Desterno, Dinterno)
                                UltimoTuboSelezionato = Dinterno
                            End If
                        Else
                            'non sussiste il tubo ,reimposto il DE e DI Esterno
                            SelezionaTubo(IdValvolaInUso, UltimoTuboSelezionato, Desterno, Dinterno)
                            UltimoTuboSelezionato = Dinterno
                        End If
                    Else
                        SelezionaTubo(IdValvolaInUso, UltimoTuboSelezionato, Desterno, Dinterno)
                        UltimoTuboSelezionato = Dinterno
                    End If
                Else
                    'non sussiste il tubo ,reimposto il DE e DI Esterno
                    SelezionaTubo(IdValvolaInUso, UltimoTuboSelezionato, Desterno, Dinterno)
                    UltimoTuboSelezionato = Dinterno
                End If
            Loop
            'GESTIONE DEL FORCED DUMP
            If RisultatoPerValvole = 0 Then
                'le valvole selezionate non vanno bene anche con lo scarico forzato-
                'queste possono avere o no il dump, settaggio della variabile
                If Not ValvolaScaricoRapidoForzata And Not VietaScaricoRapido = 1 Then
                    'le condizioni sono:
                    'lo scarico rapido non è forzato
                    'lo scarico rapido non è vietato per indicazioni da ambiente
                    ValvolaScaricoRapidoForzata = True
                Else
                    'lo scarico rapido è vietato
                    ValvolaScaricoRapidoForzata = ValvolaScaricoRapido
                    indice += 1
                End If
            End If
        Loop
    End Sub



    ''' <summary>
    ''' Kv scales linearly with the nominal flow and Dn with its square root, both through fixed
    ''' factors. Example: nominal flow 1000 gives kv 15.1 and dn √24.2 ≈ 4.92.
    ''' </summary>
    Public Shared Sub CalcolaKveDn(ByVal PortataNominale As Single, ByRef kv As Single, ByRef dn As Single)
        'CALCOLO DI KV E DN VALVOLA

        Dim TempoVar, TempoVar1 As Double
        TempoVar = PortataNominale * 0.0151
        TempoVar1 = Sqrt(PortataNominale * 0.0242)
        kv = TempoVar
        dn = TempoVar1

    End Sub
    ''' <summary>
    ''' Plain ½ m v² without the safety factor that RicalcolaDatiDadiametroDefinito applies.
    ''' Example: 10 kg at 0.5 gives 1.25.
    ''' </summary>
    Public Shared Sub CalcolaEnergiaCinetica(ByVal VelocitaEffettiva As Single, ByVal Massa As Single, ByRef EnergiaCinetica As Single)
        'CALCOLO DELL'ENERGIA CINETICA
        Dim TempoVar As Double = 0
        TempoVar = Massa * VelocitaEffettiva ^ 2
        TempoVar = TempoVar / 2
        EnergiaCinetica = TempoVar
    End Sub
    ''' <summary>
    ''' Pressure needed to carry the load, 40F / (πD²): the load over the piston area times the same
    ''' 10 that ForzaTeoricaDiSpinta divides by, plus a fixed 0.2. Example: 400 on bore 32 gives
    ''' 16000 / 3216.99 ≈ 4.97, so 5.17. A zero bore makes the Double division infinite rather than
    ''' throwing.
    ''' </summary>
    Public Shared Sub CalcolaPerditaDiPressioneCilindro(ByVal ForzaTotale As Single, ByVal DiametroCilindro As Single, ByRef PerditadiPressione As Single)
        'CALCOLA LA PERDITA DI PRESSIONE DEL CILINDRO IN FUNZIONE DELL'ALESAGGIO.

        Dim TempoVar As Double
        TempoVar = 40 * ForzaTotale
        TempoVar = TempoVar / (Pigreco * DiametroCilindro ^ 2)
        TempoVar = TempoVar + 0.2
        PerditadiPressione = TempoVar
    End Sub
    Public Shared Sub CalcolaPressioneDisponibile(ByVal PressioneDiAlimentazione As Single, ByVal PresenzaScaricoConvogliato As Boolean, ByRef PressioneDisponibile As Single)
        'CALCOLA LA PRESSIONE DISPONIBILE IN QUANTO IN PRESENZA DI SCARICO CONVOGLIATO SI HA PERDITA DI 0.3

        If PresenzaScaricoConvogliato Then
            PressioneDisponibile = PressioneDiAlimentazione - 0.3

        Else
            PressioneDisponibile = PressioneDiAlimentazione
        End If


    End Sub
    ''' <summary>
    ''' Estimates a peak piston speed by trying accelerations 1, 2, 5, 10 and 20 in turn: a base
    ''' value, stroke / 1000 over Tempo - 0.2, is divided by the trial acceleration and subtracted
    ''' with 0.12 from Tempo, and stroke / 1000 over that remainder is the candidate. The first
    ''' candidate that is positive and not above VelMax is returned with its acceleration; otherwise
    ''' VelMaxPistone is 0 and Acc is left unchanged. Example: stroke 100, Tempo 1 give base 0.125
    ''' and, at a = 1, 0.1 / 0.755 ≈ 0.132.
    ''' </summary>
    Public Shared Sub CalcoloVelocitaMaxPistone(ByVal Corsa As Single, ByVal Tempo As Single, ByVal VelMax As Single, ByRef VelMaxPistone As Single, ByRef Acc As Single)
        'CALCOLO VELOCITA MASSIMA DEL PISTONE PROVANDO ACCELERAZIONI CRESCENTI
        Dim tStazionario, acc05, Vmax05, acc10, Vmax10, acc20, Vmax20, acc50, Vmax50, acc1, Vmax1 As Single

        'CALCOLA LA VELOCITA STAZIONARIA DA UTILIZZARE

        tStazionario = (Corsa / 1000) / (Tempo - 0.12 - 0.08)

        acc05 = 1
        Vmax05 = tStazionario / acc05
        Vmax05 = Corsa / 1000 / (Tempo - 0.12 - Vmax05)

        If Vmax05 > 0 And Vmax05 <= VelMax Then
            VelMaxPistone = Vmax05
            Acc = acc05
        Else
            acc10 = 2

            Vmax10 = tStazionario / acc10
            Vmax10 = Corsa / 1000 / (Tempo - 0.12 - Vmax10)

            If Vmax10 > 0 And Vmax10 <= VelMax Then
                VelMaxPistone = Vmax10
                Acc = acc10

            Else
                acc20 = 5
                Vmax20 = tStazionario / acc20
                Vmax20 = Corsa / 1000 / (Tempo - 0.12 - Vmax20)

                If Vmax20 > 0 And Vmax20 <= VelMax Then
                    VelMaxPistone = Vmax20
                    Acc = acc20


                Else
                    acc50 = 10
                    Vmax50 = tStazionario / acc50
                    Vmax50 = Corsa / 1000 / (Tempo - 0.12 - Vmax50)

                    If Vmax50 > 0 And Vmax50 <= VelMax Then
                        VelMaxPistone = Vmax50
                        Acc = acc50

                    Else
                        acc1 = 20
                        Vmax1 = tStazionario / acc1
                        Vmax1 = Corsa / 1000 / (Tempo - 0.12 - Vmax1)

                        If Vmax1 > 0 And Vmax1 <= VelMax Then
                            VelMaxPistone = Vmax1
                            Acc = acc1

                        Else
                            'nessuna accelerazione soddisfa la velocita massima
                            VelMaxPistone = 0
                        End If

                    End If
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Same search with three trial accelerations, 0.5, 9.81 and 20, returning 0 when none gives a
    ''' positive speed within VelMax.
    ''' </summary>
    Public Shared Sub CalcoloVelocitaMaxPistoneold(ByVal Corsa As Single, ByVal Tempo As Single, ByVal VelMax As Single, ByRef VelMaxPistone As Single, ByRef Acc As Single)

        Dim tStazionario, acc05, Vmax05, acc10, Vmax10, acc20, Vmax20 As Single
        'CALCOLA LA VELOCITA STAZIONARIA DA UTILIZZARE
        tStazionario = (Corsa / 1000) / (Tempo - 0.12 - 0.08)
        acc05 = 0.5

        Vmax05 = tStazionario / acc05
        Vmax05 = Corsa / 1000 / (Tempo - 0.12 - Vmax05)

        If Vmax05 > 0 And Vmax05 <= VelMax Then
            VelMaxPistone = Vmax05
            Acc = acc05
        Else
            acc10 = 9.81
            Vmax10 = tStazionario / acc10
            Vmax10 = Corsa / 1000 / (Tempo - 0.12 - Vmax10)

            If Vmax10 > 0 And Vmax10 <= VelMax Then
                VelMaxPistone = Vmax10
                Acc = acc10

            Else
                acc20 = 20
                Vmax20 = tStazionario / acc20
                Vmax20 = Corsa / 1000 / (Tempo - 0.12 - Vmax20)

                If Vmax20 > 0 And Vmax20 <= VelMax Then
                    VelMaxPistone = Vmax20
                    Acc = acc20
                Else
                    VelMaxPistone = 0
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Reads one friction row by id: the value comes from column attrito, the description from
    ''' descrizione or descrizioneinglese depending on Traduci.LinguaInUso being It or En. Any other
    ''' language leaves the description as passed in, and a missing row leaves both outputs
    ''' untouched.
    ''' </summary>
    Public Shared Sub DaiAttrito(ByVal Idattrito As Long, ByRef DescrizioneAttrito As String, ByRef ValoreAttrito As Single)

        Dim conn As String
        conn = Connessioni.DaiConnessioneEasySizer()

        Dim conection As New OleDbConnection(conn)
        Dim comando As OleDbCommand

        conection.Open()
        Dim reader As OleDbDataReader

        Dim strSQL As String
        strSQL = "SELECT * from attriti where id =?"
        comando = New OleDbCommand(strSQL, conection)
        comando.Parameters.Add("@id", OleDbType.Integer).Value = Idattrito

        reader = comando.ExecuteReader()


        While reader.Read()
            Select Case Traduci.LinguaInUso
                Case "It"
                    DescrizioneAttrito = reader("descrizione")
                Case "En"
                    DescrizioneAttrito = reader("descrizioneinglese")

            End Select
            ValoreAttrito = reader("attrito")
        End While

        reader.Close()


        conection.Close()

    End Sub
    ''' <summary>
    ''' Scans the whole conduttanza table and keeps the last row whose outer and inner diameters
    ''' equal the tube's exactly. The equivalent length adds 200 per curved fitting to the tube
    ''' length; the one-metre conductance is divided by (length / 1000)^0.65 and capped at cmax. The
    ''' drop is (1 - b)(p - √(p² - (Q/C)²)). Example: C 100 at length 1000, p 7, Q 300, b 0.3 give
    ''' 0.7 × (7 - √40) ≈ 0.47.
    ''' </summary>
    Public Shared Sub CalcolaPerditaPressioneTuboAlimentazione(ByVal PressioneIngressoTubi As Single, ByVal PressioneDiAlimentazione As Single, ByVal LunghezzaTubiDiCollegamento As Single, ByVal Numeroraccordi As Long, ByVal PortataMassima As Single, ByVal DiametroEsterno As Single, ByVal DiametroInterno As Single, ByRef DeltaPressioneTuboCollegamento As Single, ByRef CleTuboIngresso As Single, ByRef LeTuboIngresso As Single, ByRef ErroreNelCalcolo As Boolean)
        'CALCOLA LA PERDITA DI PRESSIONE NEL TUBO DI COLLEGAMENTO
        ErroreNelCalcolo = False
        Dim ctmetriPoi, cmaxpoi, Lemetri, Ktmetri As Double
        Dim SavCxPref, PressioneVar, SavK1, PerditaVar As Double
        Dim conn As String
        conn = Connessioni.DaiConnessioneEasySizer()
        Dim conection As New OleDbConnection(conn)
        Dim comando As OleDbCommand
        conection.Open()

        'SELEZIONO LA CONDUTTANZA DEL TUBO
        Dim reader As OleDbDataReader

        Dim strSQL As String
        strSQL = "SELECT * from conduttanza order by id"
        comando = New OleDbCommand(strSQL, conection)

        reader = comando.ExecuteReader()


        While reader.Read()
            If reader("desterno") = DiametroEsterno And reader("dinterno") = DiametroInterno Then
                ctmetriPoi = NtZD(reader("c1metro"))
                cmaxpoi = NtZD(reader("cmax"))
                Ktmetri = NtZD(reader("b"))
            End If
        End While
        reader.Close()

        conection.Close()
        Lemetri = LunghezzaTubiDiCollegamento + (200 * Numeroraccordi)
        SavCxPref = ctmetriPoi * 1 / ((Lemetri / 1000) ^ 0.65)
        If SavCxPref > cmaxpoi Then SavCxPref = cmaxpoi
        ' The capped conductance and equivalent length are returned even when the drop cannot be
        ' computed.
        CleTuboIngresso = SavCxPref
        LeTuboIngresso = Lemetri
        SavK1 = Ktmetri
        PressioneVar = PressioneIngressoTubi

        ' A negative radicand flags an error and leaves DeltaPressioneTuboCollegamento as it was;
        ' with no matching row C is 0, Q/C is infinite and, for a positive flow, this branch is
        ' taken.
        If PressioneVar ^ 2 - (PortataMassima / SavCxPref) ^ 2 < 0 Then
            ErroreNelCalcolo = True
        Else
            PerditaVar = (1 - SavK1) * (PressioneVar - Math.Sqrt(PressioneVar ^ 2 - (PortataMassima / SavCxPref) ^ 2))
            DeltaPressioneTuboCollegamento = PerditaVar
        End If
    End Sub
    ''' <summary>
    ''' Same conductance lookup and drop formula as the supply tube, applied to the exhaust side.
    ''' With quick exhaust present the drop is 0 and no error is raised, although the table is still
    ''' read.
    ''' </summary>
    Public Shared Sub CalcolaPerditaPressioneTuboScarico(ByVal PresenzaScaricoRapido As Boolean, ByVal PressioneIngressoTubi As Single, ByVal LunghezzaTubiDiCollegamento As Single, ByVal Numeroraccordi As Long, ByVal PortataMassima As Single, ByVal DiametroEsterno As Single, ByVal DiametroInterno As Single, ByRef DeltaPressioneTuboScarico As Single, ByRef ErrorediCalcolo As Boolean)
        'CALCOLA LA PERDITA DI PRESSIONE DEL TUBO DI SCARICO 
        ErrorediCalcolo = False
        Dim ctmetriPoi, cmaxpoi, Lemetri, Ktmetri As Double
        Dim SavCxPref, PressioneVar, savK, PerditaVar As Double
        Dim conn As String
        conn = Connessioni.DaiConnessioneEasySizer()
        Dim conection As New OleDbConnection(conn)
        Dim comando As OleDbCommand
        conection.Open()

        'SELEZIONO LA CONDUTTANZA DEL TUBO
        Dim reader As OleDbDataReader

        Dim strSQL As String
        strSQL = "SELECT * from conduttanza order by id"
        comando = New OleDbCommand(strSQL, conection)

        reader = comando.ExecuteReader()


        While reader.Read()
            If reader("desterno") = DiametroEsterno And reader("dinterno") = DiametroInterno Then
                ctmetriPoi = NtZD(reader("c1metro"))
                cmaxpoi = NtZD(reader("cmax"))
                Ktmetri = NtZD(reader("b"))
            End If
        End While
        reader.Close()


        conection.Close()
        Lemetri = LunghezzaTubiDiCollegamento + (200 * Numeroraccordi)

        SavCxPref = ctmetriPoi * 1 / ((Lemetri / 1000) ^ 0.65)
        If SavCxPref > cmaxpoi Then SavCxPref = cmaxpoi

        savK = Ktmetri

        PressioneVar = PressioneIngressoTubi
        If PresenzaScaricoRapido Then

            DeltaPressioneTuboScarico = 0
        Else

            If PressioneVar ^ 2 - (PortataMassima / SavCxPref) ^ 2 < 0 Then

                ErrorediCalcolo = True
            Else

                PerditaVar = (1 - savK) * (PressioneVar - Math.Sqrt(PressioneVar ^ 2 - (PortataMassima / SavCxPref) ^ 2))
                DeltaPressioneTuboScarico = PerditaVar
            End If
        End If

    End Sub
    ''' <summary>
    ''' Exhaust-side drop of the valve from its conduttanza and coeffb columns in the valvole table,
    ''' with the same square-root formula as the tubes; the last matching row wins. With quick
    ''' exhaust present the drop is 0 and the database is not opened. Only the valvole table is
    ''' read, and callers send ids from 1000 up to Eb80Selector instead.
    ''' </summary>
    Public Shared Sub CalcolaPerditaPressioneValvolaInScarico(ByVal PresenzaScaricoRapido As Boolean, ByVal PressioneIngressoValvola As Single, ByVal IdValvola As Long, ByVal PortataMassima As Single, ByVal PressioneDiAlimentazione As Single, ByRef DeltaPressioneValvolaInScarico As Single, ByRef ErroreDiCalcolo As Boolean)
        'CALCOLA LA PERDITA DI PRESSIONE DELLA VALVOLA NEL CICLO DI SCARICO
        ErroreDiCalcolo = False
        Dim conn As String
        Dim PN2Var, SaveKValvolaDiScarico, PN1Var, PN2Poi, SaveConduttanzaValvolaDiScarico As Double

        Dim conection As OleDbConnection

        Dim comando As OleDbCommand
        Dim reader As OleDbDataReader

        Dim strSQL As String

        If PresenzaScaricoRapido Then

            DeltaPressioneValvolaInScarico = 0
        Else

            conn = Connessioni.DaiConnessioneEasySizer()
            conection = New OleDbConnection(conn)
            conection.Open()


            strSQL = "SELECT * from valvole where id=?"
            comando = New OleDbCommand(strSQL, conection)
            comando.Parameters.Add("@id", OleDbType.Integer).Value = IdValvola

            reader = comando.ExecuteReader()
            While reader.Read()

                SaveConduttanzaValvolaDiScarico = NtZD(reader("conduttanza"))

                SaveKValvolaDiScarico = NtZD(reader("coeffb"))

            End While
            reader.Close()
            conection.Close()
            'calcolo la perdita di pressione evitando
            'la radice quadrata di un numero negativo
            PN1Var = PressioneIngressoValvola
            ' Example: inlet 5, flow 300, conductance 100 give √16 = 4, a raw drop of 1, then 1 -
            ' coeffb times that.
            PN2Var = PN1Var * PN1Var - (PortataMassima / SaveConduttanzaValvolaDiScarico) ^ 2
            If PN2Var < 0 Then
                ErroreDiCalcolo = True
            Else
                PN2Poi = Math.Sqrt(PN2Var)
                PN2Poi = PN1Var - PN2Poi
                DeltaPressioneValvolaInScarico = (1 - SaveKValvolaDiScarico) * PN2Poi

            End If

        End If


    End Sub
    ''' <summary>
    ''' Accepts a pressure up to 0.7 above the available pressure. Example: 6.6 against 6 passes,
    ''' 6.8 fails.
    ''' </summary>
    Public Shared Function VerificaPressione(ByVal PressioneDaVerificare As Single, ByVal PressioneDisponibile As Single) As Boolean
        'RESTITUISCE TRUE SE LA PRESSIONE RISULTA VERIFICATA
        VerificaPressione = False
        If PressioneDaVerificare <= PressioneDisponibile + 0.7 Then
            VerificaPressione = True
        End If
        Return VerificaPressione
    End Function
    ''' <summary>
    ''' Inlet drop of the valve during the stroke: the upstream pressure PN1 is supply + 1, and the
    ''' drop is (1 - coeffb)(PN1 - √(PN1² - (Q/C)²)). Example: supply 6, flow 500, conductance 100,
    ''' coeffb 0.2 give PN1 7, √24 ≈ 4.90 and a drop of 0.8 × 2.10 ≈ 1.68. A negative radicand sets
    ''' ErroreDiCalcolo and leaves the drop unchanged.
    ''' </summary>
    Public Shared Sub CalcolaPerditaPressioneValvolaDiIngresso(ByVal IdValvola As Long, ByVal PortataMassima As Single, ByVal PressioneDiAlimentazione As Single, ByRef DeltaPressioneValvolaDiIngresso As Single, ByRef ErroreDiCalcolo As Boolean)
        'CALCOLA LA PERDITA DI CARICO DELLA VALVOLA DI INGRESSO NEL CICLO DI CORSA
        ErroreDiCalcolo = False
        Dim conn As String

        Dim Cleg1, PN1, SaveKValvola, SaveConduttanzaValvola As Single
        Dim PN2Var As Double

        Dim conection As OleDbConnection

        Dim comando As OleDbCommand
        Dim reader As OleDbDataReader

        conn = Connessioni.DaiConnessioneEasySizer()
        conection = New OleDbConnection(conn)
        conection.Open()


        Dim strSQL As String

        strSQL = "SELECT * from valvole where id=?"
        comando = New OleDbCommand(strSQL, conection)
        comando.Parameters.Add("@id", OleDbType.Integer).Value = IdValvola

        reader = comando.ExecuteReader()
        While reader.Read()

            SaveConduttanzaValvola = NtZD(reader("conduttanza"))

            SaveKValvola = NtZD(reader("coeffb"))

        End While
        reader.Close()
        conection.Close()

        PN1 = PressioneDiAlimentazione + 1
        PN2Var = PN1 ^ 2 - (PortataMassima / SaveConduttanzaValvola) ^ 2
        If PN2Var < 0 Then
            ErroreDiCalcolo = True
        Else

            Cleg1 = Math.Sqrt(PN2Var)
            Cleg1 = PN1 - Cleg1
            DeltaPressioneValvolaDiIngresso = (1 - SaveKValvola) * Cleg1

        End If

    End Sub

    ''' <summary>
    ''' Delay time from the in-memory TempiDiRitardo table by exact bore match, 0 when the bore is
    ''' not listed; DaiTempoESafety reads the database instead.
    ''' </summary>
    Public Shared Function DaiTempoDiRitardo(ByVal DiametroCilindro As Single) As Single
        Dim Alesaggio, ritardo As Single
        Dim Indice As Integer
        ritardo = 0
        For Indice = 0 To TempiDiRitardo.GetUpperBound(0)
            Alesaggio = TempiDiRitardo(Indice, 0)
            If DiametroCilindro = Alesaggio Then
                ritardo = TempiDiRitardo(Indice, 1)
                Exit For
            End If
        Next
        Return ritardo
    End Function
    ''' <summary>
    ''' Both energies stay 0 for a bore not present in column 0.
    ''' </summary>
    Public Shared Sub DaiEnergiaCineticaAssorbibile(ByVal DiametroCilindro As Single, ByRef EnergiaSenzaAmmortizzo As Single, ByRef EnergiaConAmmortizzo As Single)
        'RESTITUISCE LE ENERGIE CINETICHE SENZA E CON AMMORTIZZO IN FUNZIONE DEL DIAMETRO NORMALIZZATO 
        EnergiaSenzaAmmortizzo = 0
        EnergiaConAmmortizzo = 0
        Dim Alesaggio, maxenergia, minenergyFree As Single
        Dim Indice As Integer
        For Indice = 0 To EnergiaAssorbibile.GetUpperBound(0)
            Alesaggio = EnergiaAssorbibile(Indice, 0)
            minenergyFree = EnergiaAssorbibile(Indice, 1)
            maxenergia = EnergiaAssorbibile(Indice, 2)
            If DiametroCilindro = Alesaggio Then
                EnergiaSenzaAmmortizzo = minenergyFree
                EnergiaConAmmortizzo = maxenergia

                Exit For

            End If
        Next
    End Sub
    ''' <summary>
    ''' Average flow is 15π × stroke × D² × (p + 1) / (Tempo × 10⁶); peak flow is average × Tempo ×
    ''' 1.2 / (Tempo - 0.12). Example: stroke 100, bore 32, pressure 6, time 1 give 33.78 average
    ''' and 46.06 peak, so TipoRisultato 0. TipoRisultato is 1 when the peak is not positive or
    ''' exceeds three times the average, which covers any positive Tempo up to 0.12.
    ''' </summary>
    Public Shared Sub CalcolaPortataMassimaEMedia(ByVal PressioneDiAlimentazione As Single, ByVal Corsa As Single, ByVal Diametro As Single, ByVal Tempo As Single, ByRef PortataMedia As Single, ByRef PortataMassima As Single, ByRef TipoRisultato As Long)
        'CALCOLA LA PORTATA MASSIMA E MEDIA DEL CILINDRO
        Dim tempvar As Double
        tempvar = 15 * Pigreco
        tempvar = tempvar * Corsa
        tempvar = tempvar * Diametro ^ 2
        tempvar = tempvar * (PressioneDiAlimentazione + 1.0)
        tempvar = tempvar / (Tempo * 1000000.0)
        PortataMedia = tempvar
        tempvar = tempvar * Tempo * 1.2
        tempvar = tempvar / (Tempo - 0.12)
        PortataMassima = tempvar
        TipoRisultato = 0
        If PortataMassima <= 0 Or PortataMassima > 3 * PortataMedia Then TipoRisultato = 1

    End Sub


    ''' <summary>
    ''' Returns, for a valve in the valvole table, the first of its eight tube slots in slot order
    ''' whose inner diameter exceeds UltimoDiametroSelezionato, or 0 and 0 when none does; empty
    ''' slots read as 0 and are never chosen for a non-negative threshold. Example: slots 4, 6, 8
    ''' give 4 for threshold 0, 6 for 4 and none for 8. With no row for the id, the outputs are not
    ''' touched.
    ''' </summary>
    Public Shared Sub SelezionaTubo(ByVal IdValvola As Long, ByVal UltimoDiametroSelezionato As Single, ByRef DEsterno As Single, ByRef Dinterno As Single)
        Dim conn As String
        Dim indice As Integer

        Dim AdaleDI(10), AdaleDE(10) As Single

        conn = Connessioni.DaiConnessioneEasySizer()

        For indice = 1 To 10
            AdaleDE(indice) = 0
            AdaleDI(indice) = 0
        Next

        Dim conection As OleDbConnection

        Dim comando As OleDbCommand
        Dim reader As OleDbDataReader

        Dim strSQL As String
        conection = New OleDbConnection(conn)
        conection.Open()
        'SELEZIONO I DIAMETRI DEI TUBI VALIDI PER LA VALVOLA


        strSQL = "SELECT * from valvole where id=?"
        comando = New OleDbCommand(strSQL, conection)
        comando.Parameters.Add("@id", OleDbType.Integer).Value = IdValvola

        reader = comando.ExecuteReader()
        ' Slots are read and the outputs reset for every matching row, so the last row for the id
        ' decides.
        While reader.Read()

            AdaleDE(1) = NtZD(reader("dest1"))

            AdaleDE(2) = NtZD(reader("dest2"))

            AdaleDE(3) = NtZD(reader("dest3"))

            AdaleDE(4) = NtZD(reader("dest4"))

            AdaleDE(5) = NtZD(reader("dest5"))

            AdaleDE(6) = NtZD(reader("dest6"))

            AdaleDE(7) = NtZD(reader("dest7"))

            AdaleDE(8) = NtZD(reader("dest8"))

            AdaleDI(1) = NtZD(reader("dint1"))

            AdaleDI(2) = NtZD(reader("dint2"))

            AdaleDI(3) = NtZD(reader("dint3"))

            AdaleDI(4) = NtZD(reader("dint4"))

            AdaleDI(5) = NtZD(reader("dint5"))

            AdaleDI(6) = NtZD(reader("dint6"))

            AdaleDI(7) = NtZD(reader("dint7"))

            AdaleDI(8) = NtZD(reader("dint8"))

            DEsterno = 0
            Dinterno = 0
            For indice = 1 To 8
                If AdaleDI(indice) > UltimoDiametroSelezionato Then
                    'controllo prima che il tubo abbia diametro interno maggiore di quello appena selezionato
                    'in ingresso alla valvola
                    DEsterno = AdaleDE(indice)
                    Dinterno = AdaleDI(indice)
                    Exit For
                End If
            Next

        End While
        reader.Close()


        conection.Close()
    End Sub

    ''' <summary>
    ''' Scales millimetres by a fixed factor; 10 gives 30.78.
    ''' </summary>
    Public Shared Function ConvertiMMInPixel(ByVal MInput As Single) As Single

        Return MInput * 3.0779528

    End Function
    ''' <summary>
    ''' Reads type description and nominal flow, from valvoleeb80 for ids of 1000 and above and from
    ''' valvole otherwise; a missing row leaves both outputs unchanged.
    ''' </summary>
    Public Shared Sub SelezionaDescValvola(ByVal IdValvola As Long, ByRef Descvalvola As String, ByRef PortataValvola As Single)
        Dim conn As String

        conn = Connessioni.DaiConnessioneEasySizer()

        Dim conection As New OleDbConnection(conn)
        Dim comando As OleDbCommand

        conection.Open()

        Dim reader As OleDbDataReader

        Dim strSQL As String
        If IdValvola < 1000 Then


            strSQL = "SELECT * from valvole where id=?"
        Else

            strSQL = "SELECT * from valvoleeb80 where id=?"

        End If
        comando = New OleDbCommand(strSQL, conection)
        comando.Parameters.Add("@id", OleDbType.Integer).Value = IdValvola

        reader = comando.ExecuteReader()
        While reader.Read()

            Descvalvola = reader("tipo")
            PortataValvola = reader("qnom")

        End While
        reader.Close()

        conection.Close()
    End Sub


    ''' <summary>
    ''' Same lookup restricted to the valvole table.
    ''' </summary>
    Public Shared Sub SelezionaDescValvolaOld(ByVal IdValvola As Long, ByRef Descvalvola As String, ByRef PortataValvola As Single)
        Dim conn As String

        conn = Connessioni.DaiConnessioneEasySizer()

        Dim conection As New OleDbConnection(conn)
        Dim comando As OleDbCommand

        conection.Open()

        Dim reader As OleDbDataReader

        Dim strSQL As String


        strSQL = "SELECT * from valvole where id=?"
        comando = New OleDbCommand(strSQL, conection)
        comando.Parameters.Add("@id", OleDbType.Integer).Value = IdValvola

        reader = comando.ExecuteReader()
        While reader.Read()

            Descvalvola = reader("tipo")
            PortataValvola = reader("qnom")

        End While
        reader.Close()

        conection.Close()
    End Sub

    ''' <summary>
    ''' Rebuilds the list from scratch and appends, in ascending nominal flow then id, every valve
    ''' whose qnom is at least PortataMassima × √(6.3 / supply pressure); entries start at index 1.
    ''' Example: flow 300 needs qnom 300 at pressure 6.3 and about 376.5 at 4. A zero supply
    ''' pressure makes the threshold infinite, so a positive flow selects nothing.
    ''' </summary>
    Public Shared Sub SelezionaValvole(ByVal PortataMassima As Single, ByVal Pressionedialimentazione As Single, ByRef ValvoleSelezionate() As Long, ByRef NumeroValvoleSelezionate As Long)
        'Seleziona in ordine crescente di portata le valvole valide per il singolo cilindro

        ReDim ValvoleSelezionate(0)
        NumeroValvoleSelezionate = 0

        Dim tempD As Double


        Dim conn As String

        conn = Connessioni.DaiConnessioneEasySizer()

        Dim conection As New OleDbConnection(conn)
        Dim comando As OleDbCommand

        conection.Open()
        Dim reader As OleDbDataReader

        Dim strSQL As String
        strSQL = "SELECT * from valvole  order by qnom asc,id"
        comando = New OleDbCommand(strSQL, conection)

        reader = comando.ExecuteReader()

        While reader.Read()

            tempD = NtZD(reader("qnom"))

            If tempD >= PortataMassima * Math.Sqrt(6.3 / Pressionedialimentazione) Then
                NumeroValvoleSelezionate += 1
                ' ReDim Preserve grows the array by one on each hit while keeping the ids already
                ' stored.
                ReDim Preserve ValvoleSelezionate(NumeroValvoleSelezionate)
                ValvoleSelezionate(NumeroValvoleSelezionate) = reader("id")
            End If
        End While
        reader.Close()


        conection.Close()

    End Sub
    ''' <summary>
    ''' Sums friction (9.81 m μ cos α), the slope component (9.81 m sin α), the external force and
    ''' the acceleration force, rounded to two decimals; it also resets CalcolaConPass to False as a
    ''' side effect.
    ''' </summary>
    Public Shared Sub CalcolaForzaTotale(ByVal CoeffAttrito As Single, ByVal Angolo As Single, ByVal Massa As Single, ByVal ForzaEsterna As Single, ByVal ForzaDiAccelerazione As Single, ByRef ForzaTotale As Single)
        'CALCOLA LA FORZA TOTALE DEL CILINDRO
        CalcolaConPass = False
        Dim x, Y As Double
        Dim forzaGrav As Double
        x = Cos(Abs(Angolo) * Pigreco / 180)
        x = NtZD(FormatNumber(x, 5, TriState.True, TriState.False, TriState.True))
        Y = Sin(Abs(Angolo) * Pigreco / 180)
        Y = NtZD(FormatNumber(Y, 5, TriState.True, TriState.False, TriState.True))

        forzaGrav = 9.81 * Massa * CoeffAttrito * x + 9.81 * Massa * Y + ForzaEsterna + ForzaDiAccelerazione
        ForzaTotale = forzaGrav
        ForzaTotale = FormatNumber(ForzaTotale, 2, TriState.True, TriState.False, TriState.True)
    End Sub


    ''' <summary>
    ''' Bore needed to carry the load: D = √(40F / ((0.7p - 0.4)π)), with p + 1 in place of p when
    ''' CalcolaConPass is set. Example: load 400 at pressure 6 gives √(16000 / 11.938) ≈ 36.61,
    ''' stored as 36.61 with CalcolaConArr and as 36 otherwise.
    ''' </summary>
    Public Shared Sub CalcolaDiametroMinimo(ByVal ForzaTotale As Single, ByVal PressioneAlimentazione As Single, ByRef DiametroMinimo As Single)
        'CALCOLA IL DIAMETRO MINIMO DEL CILINDRO
        Dim D0min As Double
        Dim modalita322 As Double

        D0min = 40 * ForzaTotale
        If CalcolaConPass Then
            modalita322 = (0.7 * (PressioneAlimentazione + 1.0) - 0.4) * Pigreco
        Else
            modalita322 = (0.7 * PressioneAlimentazione - 0.4) * Pigreco
        End If

        D0min = Math.Sqrt(D0min / modalita322)

        If CalcolaConArr Then
            DiametroMinimo = NtZD(FormatNumber(D0min, 2, TriState.True, TriState.False, TriState.True))

        Else
            ' Truncate drops the fraction, so 36.61 becomes 36 rather than 37.
            D0min = Truncate(D0min)
            DiametroMinimo = NtZD(FormatNumber(D0min, 0, TriState.True, TriState.False, TriState.True))
        End If

    End Sub

    ''' <summary>
    ''' Rounds up to the first standard bore not below the input; above 320 no table bore fits and
    ''' the outputs are 0 unless AlesaggioCilindro is set. A non-zero AlesaggioCilindro that is at
    ''' least that bore replaces it in both outputs, even when it is not in the table. Example:
    ''' 36.61 becomes 40; with AlesaggioCilindro 50 it becomes 50, with 32 it stays 40.
    ''' </summary>
    Public Shared Sub TrovaDiametroNormalizzato(ByVal DiametroInInput As Single, ByRef DiametroNormalizzato As Single, ByRef NuovoDiametroNormalizzato As Single)
        'ORDINA PER NORMALIZZARE AL DIAMETRO DISPONIBILE
        Dim indice As Integer
        DiametroNormalizzato = 0
        NuovoDiametroNormalizzato = 0

        For indice = 1 To DiametriNormalizzati.Length

            If DiametriNormalizzati(indice - 1) >= DiametroInInput Then

                DiametroNormalizzato = DiametriNormalizzati(indice - 1)
                NuovoDiametroNormalizzato = DiametriNormalizzati(indice - 1)
                'l'array diam normalizzati risulta in ordine crescente e quindi ne
                'interessa il primo valore maggiore o uguale all'input
                Exit For
            End If
        Next

        ' The user bore only wins when it is not smaller; a smaller entry is ignored rather than
        ' lowering the computed bore.
        If Not AlesaggioCilindro = 0 Then

            If AlesaggioCilindro >= DiametroNormalizzato Then
                'SE DIVERSO DA 0 A SEGUITO DI INSERIMENTO A VIDEO C'E' GIA' UN ALESAGGIO ASSEGNATO:
                'LO ASSEGNO SE E' MAGGIORE O UGUALE AL DIAMETRO NORMALIZZATO CALCOLATO
                DiametroNormalizzato = AlesaggioCilindro
                NuovoDiametroNormalizzato = AlesaggioCilindro
            End If
        End If

    End Sub
    ''' <summary>
    ''' Same rounding up without the AlesaggioCilindro override; returns 0 for inputs above 320.
    ''' </summary>
    Public Shared Sub TrovaDiametroNormalizzatoEs(ByVal DiametroInInput As Single, ByRef DiametroNormalizzatoEs As Single)
        'ORDINA PER NORMALIZZARE AL DIAMETRO DISPONIBILE

        Dim indice As Integer
        DiametroNormalizzatoEs = 0


        For indice = 1 To DiametriNormalizzati.Length
            If DiametriNormalizzati(indice - 1) >= DiametroInInput Then

                DiametroNormalizzatoEs = DiametriNormalizzati(indice - 1)

                Exit For

            End If
        Next

    End Sub
    ''' <summary>
    ''' Twice the average speed, 2 × stroke / (1000 × time), capped at VelocitaMassima. Example:
    ''' stroke 100 over 1 s gives 0.2, below a cap of 1.5.
    ''' </summary>
    Public Shared Sub DaiVelocitaEffettiva(ByVal VelocitaMassima As Single, ByVal Corsa As Single, ByVal TempoperCorsa As Single, ByRef VelocitaEffettiva As Single)
        Dim Vtemp As Single
        Dim VelMassima As Single
        VelMassima = VelocitaMassima
        Vtemp = 2 * Corsa / (1000 * TempoperCorsa)
        VelocitaEffettiva = Vtemp
        ' The cap applies only when VelocitaMassima is smaller; equality keeps the computed speed.
        If VelMassima < VelocitaEffettiva Then VelocitaEffettiva = VelMassima
    End Sub
    ''' <summary>
    ''' Trapezoidal (2) when the allowed maximum speed reaches twice the average speed, 2 × stroke /
    ''' (time × 1000), and triangular (1) otherwise. Example: stroke 100 in time 1 needs at least
    ''' 0.2 for type 2.
    ''' </summary>
    Public Shared Sub CalcolaTipoDiagramma(ByVal Corsa As Single, ByVal Tempo As Single, ByRef TipoDiagramma As Long, ByVal VelocitaMassima As Single)
        'TIPO DIAGRAMMA: 1- triangolare     2 trapezoidale
        Dim Fvtemp As Single
        Fvtemp = 2 * Corsa
        Fvtemp = Fvtemp / Tempo
        Fvtemp = Fvtemp / 1000
        If VelocitaMassima >= Fvtemp Then
            TipoDiagramma = 2
        Else
            TipoDiagramma = 1

        End If

    End Sub
    Public Shared Sub CalcolaForzaDiaccelerazione(ByVal Massa As Single, ByVal Acc As Single, ByRef ForzaAccelerazione As Single)
        'CALCOLA LA FORZA DI ACCELERAZIONE
        Dim x As Single
        x = Massa * Acc
        ForzaAccelerazione = x
    End Sub
    ''' <summary>
    ''' Each pass finds the first occurrence of c1, keeps the text before it, appends c2 and
    ''' continues after the first character of the match, repeating until c1 no longer occurs.
    ''' </summary>
    Shared Function SostChar(ByVal sString As String, _
                         ByVal c1 As String, _
                         ByVal c2 As String) As String
        'SOSTITUISCE C1 CON C2 IN STRINGA RESTITUENDO STRINGA
        Dim indice As Integer
        If Not IsDBNull(sString) Then
            While (InStr(sString, c1) <> 0)
                indice = InStr(sString, c1)
                sString = Strings.Left(sString, indice - 1) & c2 & Mid(sString, indice + 1)
            End While
        End If
        SostChar = sString
    End Function
    ''' <summary>
    ''' Converts text that IsNumeric accepts in the current culture to Double and anything else,
    ''' including empty text, to 0; it turns FormatNumber output and table values back into numbers
    ''' throughout.
    ''' </summary>
    Public Shared Function NtZD(ByVal par As String) As Double
        'RESTITUISCE DOUBLE
        If IsNumeric(par) Then
            Return par
        Else
            Return 0
        End If
    End Function
    ''' <summary>
    ''' Int rounds toward negative infinity, so 2.9 gives 2 and -2.5 gives -3; non-numeric text
    ''' gives 0.
    ''' </summary>
    Public Shared Function NtZL(ByVal par As String) As Long
        'RESTITUISCE INTERO
        If IsNumeric(par) Then
            Return Int(par)
        Else
            Return 0
        End If
    End Function
End Class
