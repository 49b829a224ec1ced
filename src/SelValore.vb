' Shows a dialog listing the values one configurable parameter may take for the current series,
' filtered by the choices already made, and writes the picked value back into the shared
' configuration object. Load reads the parameter id from dato.GENERALE, finds its slot with
' GetOrdine, then calls FillCombo. FillCombo loads the candidate values into VALORE, hides some
' through per-parameter rules and the KLM2 link table, and copies the visible ones into List and
' ListID at matching positions. A double-click or the confirm button stores the chosen value in
' dato.SELEZIONE at that slot, opening InputValore first for variable parameters.
Imports System.Data
Imports System.Data.OleDb
Imports System.IO
Imports VBEasySizer.ModuloDb
Public Class SelValore
    ''' <summary>
    ''' Shared configuration that this form both reads (series, parameters, earlier selections) and
    ''' writes (the chosen value); the constructor replaces this default instance with the caller's
    ''' object.
    ''' </summary>
    Private dato As New Config()
    ''' <summary>
    ''' Id of the parameter being chosen, copied from dato.GENERALE.IDparametro on Load; FillCombo
    ''' does nothing while it is below 1.
    ''' </summary>
    Public IDP As Integer = 0
    ''' <summary>
    ''' Slot of IDP within dato.PARAMETRO and dato.SELEZIONE, as found by GetOrdine; -1 when no slot
    ''' matches.
    ''' </summary>
    Public ordinale As Integer = 0
    ''' <summary>
    ''' Index in VALORE of the value last confirmed, set by the selection handlers.
    ''' </summary>
    Public ordinaleValore As Integer = 0
    ''' <summary>
    ''' Slot 0 is not a value: its ID holds the count of rows read by FillCombo, and entries 1 to
    ''' that count hold the rows, so there is room for 63 values.
    ''' </summary>
    Private VALORE(63) As Valori
    ''' <summary>
    ''' Put in front of the parameter description to form the InputValore title, e.g. title
    ''' "Diametro" and description "stelo" give "Diametro stelo".
    ''' </summary>
    Public title As String = ""
    Public prompt1 As String = ""
    Public prompt2 As String = ""

    ''' <summary>
    ''' Takes the caller's configuration so that selections made here are seen by the caller after
    ''' the form closes.
    ''' </summary>
    Public Sub New(ByVal _dato As Object)

        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        dato = _dato
        prompt1 = "Selezionare un valore tra"
        prompt2 = "a passi di "
    End Sub

    ''' <summary>
    ''' Rebuilds VALORE and the two list boxes for parameter IDP, keeping one connection open across
    ''' every query and closing it at the end. Visibility starts as "S" per row; each rule can only
    ''' reset it, and the KLM2 passes only ever set "N", so their effects add up.
    ''' </summary>
    Private Sub FillCombo()

        Dim strConn As String = Connessioni.DaiConnessioneCalreVan
        Dim i As Integer = 0
        Dim idparametro As Integer
        Dim idvalore As Integer
        Dim idattrlink As Integer
        Dim jj, ktop, ispaziato As Integer
        Dim kchild, kparent As Integer

        Dim icon As String
        Dim strQuery As String
        Dim Dr As OleDbDataReader
        Dim cmd As OleDbCommand


        ' Without a parameter id there is nothing to query, so the lists keep their previous
        ' content and no connection is opened.
        If IDP < 1 Then
            Return
        End If

        jj = 0
        idparametro = 0
        idvalore = 0
        idattrlink = 0
        strQuery = ""

        Dim conn = New OleDbConnection(strConn)
        conn.Open()

        ' The description table name ends with the first character of LinguaInUso, so codes and
        ' descriptions come from the table for the language in use, joined to KLM on both value
        ' and attribute ids.
        strQuery = " SELECT "
        strQuery = strQuery & " M1" + Mid(LinguaInUso, 1, 1) & ".CODICE, "
        strQuery = strQuery & " M1" + Mid(LinguaInUso, 1, 1) & ".SUB_CODICE, "
        strQuery = strQuery & " M1" + Mid(LinguaInUso, 1, 1) & ".DESCRIZIONE,"
        strQuery = strQuery & " KLM.ID_VALORE "
        strQuery = strQuery & " FROM KLM INNER JOIN M1" + Mid(LinguaInUso, 1, 1) & " ON "
        strQuery = strQuery & " (KLM.ID_VALORE = M1" + Mid(LinguaInUso, 1, 1) & ".ID_VALORE) AND (KLM.ID_ATTR = M1" + Mid(LinguaInUso, 1, 1) & ".ID_ATTR)"
        strQuery = strQuery & " WHERE KLM.ID_SERIE=" & dato.SERIE.ID
        strQuery = strQuery & " AND KLM.ID_ATTR=" & IDP

        cmd = New OleDbCommand(strQuery, conn)
        Dr = cmd.ExecuteReader()

        ' Each row goes into the next VALORE slot starting at 1; a null column leaves that field
        ' of the slot as it was.
        Do While Dr.Read()
            jj = jj + 1
            VALORE(jj).VISIBILE = "S"
            If Dr.IsDBNull(3) = False Then
                VALORE(jj).ID = Dr.GetInt32(3)
            End If
            If Dr.IsDBNull(0) = False Then
                VALORE(jj).CODICE = Dr.GetString(0)
            End If
            If Dr.IsDBNull(1) = False Then
                VALORE(jj).SUB_CODICE = Dr.GetString(1)

            End If
            If Dr.IsDBNull(2) = False Then
                VALORE(jj).DESCRIZIONE = Dr.GetString(2)

            End If
            ' controllo aggiuntivo per evitare che riappaiano diametri non accessibili in altre serie  
            If IDP = CylinderCatalog.DaiIndiceParametroConfigurabile("Diametro") Then
                ' For the diameter parameter, only rows whose description yields the bore in
                ' AlesaggioPerScelta stay visible.
                If CylinderCatalog.EstraiDiametroDaTesto(VALORE(jj).DESCRIZIONE) <> AlesaggioPerScelta Then
                    VALORE(jj).VISIBILE = "N"
                End If
            End If
            ' controllo aggiuntivo per ammortizzo
            If IDP = CylinderCatalog.DaiIndiceParametroConfigurabile("Ammortizzo") Then
                If ConAmmortizzoPerScelta Then
                    VALORE(jj).VISIBILE = "N"
                    ' Both tests are needed because the "non ammortizzato" text itself contains
                    ' "ammortizzato"; only rows naming the cushioned option without the negated
                    ' phrase stay visible.
                    If (InStr(UCase(VALORE(jj).DESCRIZIONE), UCase(DaiLingua(Testo0157, "ammortizzato"))) <> 0) And (InStr(UCase(VALORE(jj).DESCRIZIONE), UCase(DaiLingua(Testo0158, "non ammortizzato"))) = 0) Then
                        VALORE(jj).VISIBILE = "S"
                    End If
                End If
            End If

            'aggiunte modifiche Gruppi di valvole
            If InSelezioneGruppo And Not InSelezioneOne Then
                ' In group selection (not the "one" mode) the size, inlet thread and outlet thread
                ' parameters are filtered against the group choices made earlier.
                If IDP = GruppiClasse2.DaiIndiceParametroConfigurabile("Taglia") Then
                    VALORE(jj).VISIBILE = "N"
                    If InStr(UCase(VALORE(jj).DESCRIZIONE), UCase(GruppTagliaPerScelta)) <> 0 Then
                        VALORE(jj).VISIBILE = "S"
                    End If
                End If
                '-------------------- gruppi filetto in ingresso -------------------
                If IDP = GruppiClasse2.DaiIndiceParametroConfigurabile("Filetto in ingresso") Then

                    VALORE(jj).VISIBILE = "N"
                    ' Thread rows whose description does not start with a digit stay visible
                    ' whatever was chosen; rows starting with a digit stay visible only when
                    ' VerificaFiletto accepts them for the chosen thread and size.
                    If Not IsNumeric(Mid(VALORE(jj).DESCRIZIONE, 1, 1)) Then
                        VALORE(jj).VISIBILE = "S"
                    End If
                    If IsNumeric(Mid(VALORE(jj).DESCRIZIONE, 1, 1)) Then
                        If VerificaFiletto(GruppFilettoPerScelta, VALORE(jj).DESCRIZIONE, GruppTagliaPerScelta) Then
                            VALORE(jj).VISIBILE = "S"
                        End If
                    End If

                End If
                '-------------------- gruppi filetto in uscita -------------------
                If IDP = GruppiClasse2.DaiIndiceParametroConfigurabile("Filetto in uscita") Then

                    VALORE(jj).VISIBILE = "N"
                    If Not IsNumeric(Mid(VALORE(jj).DESCRIZIONE, 1, 1)) Then
                        VALORE(jj).VISIBILE = "S"
                    End If
                    If IsNumeric(Mid(VALORE(jj).DESCRIZIONE, 1, 1)) Then
                        If VerificaFiletto(GruppFilettoPerScelta, VALORE(jj).DESCRIZIONE, GruppTagliaPerScelta) Then
                            VALORE(jj).VISIBILE = "S"
                        End If
                    End If

                End If
            End If
            ' The "one" mode applies its own thread rules through VerificaFilettoOne, without the
            ' size, plus the pressure, valve and pressure-switch rules below.
            If InSelezioneGruppo And InSelezioneOne Then

                If IDP = GruppiClasse2.DaiIndiceParametroConfigurabile("Filetto ingresso one") Then

                    VALORE(jj).VISIBILE = "N"
                    If Not IsNumeric(Mid(VALORE(jj).DESCRIZIONE, 1, 1)) Then
                        VALORE(jj).VISIBILE = "S"
                    End If
                    If IsNumeric(Mid(VALORE(jj).DESCRIZIONE, 1, 1)) Then
                        If VerificaFilettoOne(GruppFilettoPerScelta, VALORE(jj).DESCRIZIONE) Then
                            VALORE(jj).VISIBILE = "S"
                        End If
                    End If

                End If
                '-------------------- gruppi filetto in uscita -------------------
                If IDP = GruppiClasse2.DaiIndiceParametroConfigurabile("Filetto uscita one") Then

                    VALORE(jj).VISIBILE = "N"
                    If Not IsNumeric(Mid(VALORE(jj).DESCRIZIONE, 1, 1)) Then
                        VALORE(jj).VISIBILE = "S"
                    End If
                    If IsNumeric(Mid(VALORE(jj).DESCRIZIONE, 1, 1)) Then
                        If VerificaFilettoOne(GruppFilettoPerScelta, VALORE(jj).DESCRIZIONE) Then
                            VALORE(jj).VISIBILE = "S"
                        End If
                    End If

                End If

                '--------------------- pressione ---------------------------------------------
                If IDP = GruppiClasse2.DaiIndiceParametroConfigurabile("Regolazione pressione") Then
                    VALORE(jj).VISIBILE = "N"
                    Dim testo As String
                    testo = VALORE(jj).DESCRIZIONE
                    ' Picks the second-to-last space-separated word of the description. For "X 2 8
                    ' bar" the first scan stops at the space before "bar" (position 6), the text
                    ' is cut to "X 2 8", and the second scan runs back from position 6 to the
                    ' space at 4, leaving "8".
                    Dim i2 As Integer = Len(testo)
                    ' prende l'ultimo sub codice della stringa
                    While Not (Mid(testo, i2, 1) = " ")
                        i2 = i2 - 1
                    End While
                    testo = Mid(testo, 1, i2 - 1)

                    While Not (Mid(testo, i2, 1) = " ")
                        i2 = i2 - 1
                    End While
                    testo = Mid(testo, i2 + 1)
                    ' CSng parses with the current culture's decimal separator; the row stays
                    ' visible when its value is at least the chosen pressure.
                    If CSng(testo) >= CSng(GruppPressionePerScelta) Then
                        VALORE(jj).VISIBILE = "S"
                    End If
                    ' Rows not starting with a digit are shown regardless of the pressure
                    ' comparison.
                    If Not IsNumeric(Mid(VALORE(jj).DESCRIZIONE, 1, 1)) Then
                        VALORE(jj).VISIBILE = "S"
                    End If
                End If
                '------------ valvola ---------------------------------
                If IDP = GruppiClasse2.DaiIndiceParametroConfigurabile("Valvola") And Not GruppEsisteValvolaPerScelta Then
                    ' With no valve chosen, only the row whose description contains the "nessuna"
                    ' text is left.
                    VALORE(jj).VISIBILE = "N"
                    If InStr(UCase(VALORE(jj).DESCRIZIONE), UCase(DaiLingua(Testo0220, "nessuna"))) <> 0 Then
                        VALORE(jj).VISIBILE = "S"
                    End If
                End If

                ' With a valve but no APR option, rows mentioning the start-up text or "APR" are
                ' hidden and all others shown.
                If IDP = GruppiClasse2.DaiIndiceParametroConfigurabile("Valvola") And GruppEsisteValvolaPerScelta And Not GruppEsisteAprPerScelta Then
                    VALORE(jj).VISIBILE = "N"
                    If InStr(UCase(Dr("DESCRIZIONE")), UCase(DaiLingua(Testo0223, "Avviamento"))) = 0 And InStr(UCase(Dr("DESCRIZIONE")), UCase("APR")) = 0 Then
                        VALORE(jj).VISIBILE = "S"
                    End If
                End If
                ' pressostato
                If IDP = GruppiClasse2.DaiIndiceParametroConfigurabile("Pressostato") And Not GruppEsistePressostatoPerScelta Then
                    ' The two pressure-switch rules are exclusive: without a switch only the "no"
                    ' row stays, with one only the "si" row stays.
                    VALORE(jj).VISIBILE = "N"
                    If InStr(UCase(VALORE(jj).DESCRIZIONE), UCase(DaiLingua(Testo0222, "no"))) <> 0 Then
                        VALORE(jj).VISIBILE = "S"
                    End If
                End If
                If IDP = GruppiClasse2.DaiIndiceParametroConfigurabile("Pressostato") And GruppEsistePressostatoPerScelta Then
                    VALORE(jj).VISIBILE = "N"
                    If InStr(UCase(VALORE(jj).DESCRIZIONE), UCase(DaiLingua(Testo0221, "si"))) <> 0 Then
                        VALORE(jj).VISIBILE = "S"
                    End If
                End If
            End If

        Loop

        Dr.Close()
        ' The count is stored here because the later loops, the list emission and both selection
        ' handlers stop at VALORE(0).ID.
        VALORE(0).ID = jj
        '----------------------------------------------------------------------------------------
        ' PASSAGGIO 0 - TENENDO CONTO DE SELETTORI E PUNTATORI NASCONDE LE VOCI INCOMPATIBILI
        '-----------------------------------------------------------------------------------------
        For ispaziato = 1 To 8
            ' Each of the eight selection slots holding a chosen parameter adds its
            ' incompatibilities; empty slots (IDPARAMETRO 0) are skipped.
            idparametro = dato.SELEZIONE(ispaziato).IDPARAMETRO
            idvalore = dato.SELEZIONE(ispaziato).IDVALORE
            If idparametro > 0 Then

                ' NASCONDE I VALORI NON COMPATIBILI CON I CHILD GIA SCELTI
                '----------------------------------------------------------------
                strQuery = " SELECT KLM2.ID_VALORE_LINK FROM KLM2 WHERE  KLM2.ID_SERIE=" & dato.SERIE.ID
                strQuery = strQuery & " AND KLM2.ID_ATTR=" & idparametro
                strQuery = strQuery & " AND KLM2.ID_VALORE=" & idvalore
                strQuery = strQuery & " AND KLM2.ID_ATTR_LINK=" & IDP

                ' KLM2 rows where the already-chosen parameter/value is the source and IDP is the
                ' linked attribute list values of IDP to hide.
                cmd = New OleDbCommand(strQuery, conn)
                Dr = cmd.ExecuteReader()

                Do While Dr.Read()
                    idattrlink = Dr.GetInt32(0)
                    For kchild = 1 To jj
                        If VALORE(kchild).ID = idattrlink Then
                            VALORE(kchild).VISIBILE = "N"
                        End If
                    Next
                Loop
                Dr.Close()

                'NASCONDE I VALORI NON COMPATIBILI CON I PARENT GIA' SCELTI
                '----------------------------------------------------------
                strQuery = " SELECT KLM2.ID_VALORE FROM KLM2  WHERE KLM2.ID_SERIE=" & dato.SERIE.ID
                strQuery = strQuery & " AND KLM2.ID_ATTR=" & IDP
                strQuery = strQuery & " AND KLM2.ID_ATTR_LINK=" & idparametro
                strQuery = strQuery & " AND KLM2.ID_VALORE_LINK=" & idvalore

                ' The same link table read in the other direction: rows where a value of IDP
                ' points to the chosen parameter/value mark that value of IDP as incompatible, so
                ' a link stored once hides values either way.
                cmd = New OleDbCommand(strQuery, conn)
                Dr = cmd.ExecuteReader()

                Do While Dr.Read()
                    idattrlink = Dr.GetInt32(0)
                    For kparent = 1 To jj
                        If VALORE(kparent).ID = idattrlink Then
                            VALORE(kparent).VISIBILE = "N"
                        End If
                    Next
                Loop
            End If

            Dr.Close()
            ' --------------------------- PASSAGGIO 1 ----------------------------------------------
            'emissione della lista
            '---------------------------------------------------------------------------------------

            List.Items.Clear()
            ' The lists are refilled on each of the eight passes; since hiding only accumulates,
            ' the content left after the last pass reflects every selection slot.
            ListID.Items.Clear()
            ' List and ListID receive items in the same order, so an index in List gives the
            ' matching value id in ListID.
            For ktop = 1 To VALORE(0).ID
                If VALORE(ktop).VISIBILE = "S" Then
                    List.Items.Add((VALORE(ktop).DESCRIZIONE))
                    ListID.Items.Add((VALORE(ktop).ID))
                End If
            Next


        Next

        'Ricaricare l'icona
        '------------------------
        icon = Application.StartupPath & (dato.GENERALE.PathIco & dato.FAMIGLIA.ICONA)
        If System.IO.File.Exists(icon) = True Then
            ' The path is checked as built, and its backslashes are turned into the platform
            ' separator before the image is loaded.
            Icona.Image = Image.FromFile(Replace(icon, "\", IO.Path.DirectorySeparatorChar))
        Else
            Icona.Image = Nothing
        End If
        conn.Close()

    End Sub

    ''' <summary>
    ''' Applies the highlighted entry and closes the form; with nothing highlighted it returns and
    ''' leaves the form open.
    ''' </summary>
    Private Sub List_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles List.DoubleClick
        ' riempire struttura dato con la selezione
        Dim index As Integer = -1
        Dim idvalore As Integer = -1
        Dim i, min, max As Integer
        Dim myprompt, mytitling As String
        Dim mystep0 As Integer
        Dim stringa As String

        ' Reset first so the caller sees -1 unless a value is actually stored below.
        dato.GENERALE.IDvalore = -1
        index = System.Convert.ToInt16(List.SelectedIndex)
        If index < 0 Then Return
        ' ListID is kept in step with List, so selecting the same index yields the value id of the
        ' clicked description.
        ListID.SelectedIndex = index
        idvalore = System.Convert.ToInt32(ListID.SelectedItem)
        dato.GENERALE.IDvalore = idvalore
        ' Finds the VALORE entry for the chosen id and copies its code, sub-code and description
        ' into the parameter's selection slot, clearing any earlier typed input.
        For i = 1 To VALORE(0).ID
            If VALORE(i).ID = idvalore Then
                ordinaleValore = i
                dato.SELEZIONE(ordinale).IDVALORE = idvalore
                dato.SELEZIONE(ordinale).IDPARAMETRO = IDP
                dato.SELEZIONE(ordinale).CODICE = VALORE(i).CODICE
                dato.SELEZIONE(ordinale).SUB_CODICE = VALORE(i).SUB_CODICE
                dato.SELEZIONE(ordinale).DESCRIZIONE = VALORE(i).DESCRIZIONE
                dato.SELEZIONE(ordinale).INPUT = ""
                'GESTIONE DEI VALORI A SCELTA RIPETITIVA 
                If dato.PARAMETRO(ordinale).VARIABILE Then
                    ' mettere in sel ordinale il relativo valore numerico scelto
                    stringa = dato.SELEZIONE(ordinale).SUB_CODICE
                    ' For variable parameters the sub-code holds "min,max,step"; for "10,100,5"
                    ' this gives min 10, max 100 and step 5.
                    min = GetValue(stringa, 1)
                    max = GetValue(stringa, 2)
                    mystep0 = GetValue(stringa, 3)
                    ' costruire il prompt
                    mytitling = title & " " & dato.PARAMETRO(ordinale).DESCRIZIONE

                    ' With the default prompts and the values above this reads "Selezionare un
                    ' valore tra 10  100  a passi di  5".
                    myprompt = prompt1 & " " & min & "  " & max & "  " & prompt2 & " " & mystep0
                    ' mettere in sel ordinale il relativo valore numerico scelto

                    InputValore.titolo = mytitling
                    InputValore.prompt = myprompt
                    InputValore.min = min
                    InputValore.max = max
                    InputValore.step0 = mystep0
                    InputValore.LeftPos = Left + List.Left
                    InputValore.TopPos = Top + List.Top
                    ' INPUT is written only when the dialog returns OK, so cancelling it leaves
                    ' INPUT empty while the value itself stays selected.
                    If InputValore.ShowDialog() = DialogResult.OK Then
                        dato.SELEZIONE(ordinale).INPUT = System.Convert.ToString(InputValore.ValoreScelto)
                    End If

                End If
            End If
        Next
        Me.Close()

    End Sub

    ''' <summary>
    ''' Returns the posizione-th comma-separated field as an integer, with 0 for a field that does
    ''' not parse. For "10,100,5", position 2 gives 100; for "10,100", position 3 gives 100, the
    ''' last field read; an empty string gives 0.
    ''' </summary>
    Private Function GetValue(ByVal dato As String, ByVal posizione As Integer) As Integer

        Dim stringa As String
        Dim start As Integer
        Dim texto As String
        Dim output As Integer
        Dim cur As Integer
        Dim pos As Integer

        output = 0
        start = 0
        cur = 0
        pos = 0
        texto = ""
        ' The added comma terminates the last field, so every field, the last one included, is
        ' found by IndexOf.
        stringa = dato & ","
        Do
            pos = stringa.IndexOf(",", start)
            If pos < 0 Then Exit Do
            cur = cur + 1
            texto = stringa.Substring(start, pos - start)
            start = pos + 1
            Try
                output = System.Convert.ToInt32(texto)
            Catch
                output = 0
            End Try
            ' Stops at the requested field; a smaller field count ends the loop when IndexOf
            ' returns -1.
            If cur = posizione Then Return output
        Loop While pos > -1
        Return output

    End Function

    ''' <summary>
    ''' Returns the first index from 1 to 10 whose PARAMETRO id equals idpar, or -1 when none does.
    ''' </summary>
    Private Function GetOrdine(ByVal idpar As Integer) As Integer
        Dim ordinale As Integer = -1
        For i = 1 To 10
            If dato.PARAMETRO(i).ID = idpar Then
                ordinale = i
                Exit For
            End If
        Next
        Return ordinale
    End Function

    Private Sub SelValore_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' testo scritto sui pulsanti
        BTNannulla.Text = DaiLingua(Testo0159, "Cancella")
        BTNconferma.Text = DaiLingua(Testo0160, "Conferma")

        IDP = dato.GENERALE.IDparametro
        ' The slot found here decides which PARAMETRO description is shown and which SELEZIONE
        ' entry the handlers write.
        ordinale = GetOrdine(IDP)
        '-----------------------------------------------------------------------------------------------
        Titolo.Text = dato.SERIE.DESCRIZIONE
        '-----------------------------------------------------------------------------------------------
        LBL01.Text = dato.PARAMETRO(ordinale).DESCRIZIONE
        ' Caricare contenuto del combo
        '-------------------------------------------------------------------------------------------
        FillCombo()
        ' Once more after Mono has scaled the form and its controls for its default font.
        SelValore_Resize(Me, EventArgs.Empty)
    End Sub

    Private Sub Titolo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Titolo.Click

    End Sub

    ''' <summary>
    ''' Lays out the controls in a fixed order, since each rectangle is measured from those set
    ''' before it: the logo top-left, the title filling the rest of the width, the icon under the
    ''' logo, label and list to the right of the icon at the title's width, and the button bar below
    ''' the icon.
    ''' </summary>
    Private Sub SelValore_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Marchio.Bounds = New Rectangle(4, 4, 240, 100)
        Titolo.Bounds = New Rectangle(Marchio.Right + 4, Marchio.Top, Me.ClientSize.Width - (Marchio.Right + 8), 120)
        Icona.Bounds = New Rectangle(Marchio.Left, Marchio.Bottom + 4, 240, 244)
        LBL01.Bounds = New Rectangle(Icona.Right + 4, Icona.Top, Titolo.Width, 24)
        List.Bounds = New Rectangle(Icona.Right + 4, LBL01.Bottom + 4, Titolo.Width, 220)

        Riga.Bounds = New Rectangle(Marchio.Left, Icona.Top + Icona.Height + 2, Me.ClientSize.Width - 8, 30)
        ' Both buttons are right-aligned in the bar, confirm at the far right and cancel 82 pixels
        ' to its left.
        BTNconferma.Bounds = New Rectangle(Riga.Right - 82, Riga.Top + 2, 80, 26)
        BTNannulla.Bounds = New Rectangle(Riga.Right - 164, Riga.Top + 2, 80, 26)
    End Sub

    Private Sub List_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles List.Click

    End Sub

    Private Sub List_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles List.SelectedIndexChanged

    End Sub

    Private Sub BTNannulla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTNannulla.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Does the same as a double-click on the list: stores the highlighted value, asks for the
    ''' number on variable parameters, and closes; it returns without closing when nothing is
    ''' highlighted.
    ''' </summary>
    Private Sub BTNconferma_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTNconferma.Click
        ' riempire struttura dato con la selezione
        Dim index As Integer = -1
        Dim idvalore As Integer = -1
        Dim i, min, max As Integer
        Dim myprompt, mytitling As String
        Dim mystep0 As Integer
        Dim stringa As String

        dato.GENERALE.IDvalore = -1
        index = System.Convert.ToInt16(List.SelectedIndex)
        If index < 0 Then Return
        ListID.SelectedIndex = index
        idvalore = System.Convert.ToInt32(ListID.SelectedItem)
        dato.GENERALE.IDvalore = idvalore
        For i = 1 To VALORE(0).ID
            If VALORE(i).ID = idvalore Then
                ordinaleValore = i
                dato.SELEZIONE(ordinale).IDVALORE = idvalore
                dato.SELEZIONE(ordinale).IDPARAMETRO = IDP
                dato.SELEZIONE(ordinale).CODICE = VALORE(i).CODICE
                dato.SELEZIONE(ordinale).SUB_CODICE = VALORE(i).SUB_CODICE
                dato.SELEZIONE(ordinale).DESCRIZIONE = VALORE(i).DESCRIZIONE
                dato.SELEZIONE(ordinale).INPUT = ""
                'GESTIONE DEI VALORI A SCELTA RIPETITIVA 
                If dato.PARAMETRO(ordinale).VARIABILE Then
                    ' mettere in sel ordinale il relativo valore numerico scelto
                    stringa = dato.SELEZIONE(ordinale).SUB_CODICE
                    min = GetValue(stringa, 1)
                    max = GetValue(stringa, 2)
                    mystep0 = GetValue(stringa, 3)
                    ' costruire il prompt
                    mytitling = title & " " & dato.PARAMETRO(ordinale).DESCRIZIONE

                    myprompt = prompt1 & " " & min & "  " & max & "  " & prompt2 & " " & mystep0
                    ' mettere in sel ordinale il relativo valore numerico scelto

                    InputValore.titolo = mytitling
                    InputValore.prompt = myprompt
                    InputValore.min = min
                    InputValore.max = max
                    InputValore.step0 = mystep0
                    InputValore.LeftPos = Left + List.Left
                    InputValore.TopPos = Top + List.Top
                    If InputValore.ShowDialog() = DialogResult.OK Then
                        dato.SELEZIONE(ordinale).INPUT = System.Convert.ToString(InputValore.ValoreScelto)
                    End If

                End If
            End If
        Next
        Me.Close()

    End Sub
End Class
