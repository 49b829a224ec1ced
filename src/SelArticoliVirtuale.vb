' Lets the user build a product code for one family and pass it back to the caller. On load it
' reads the family, its series, the attached documents and the ordered parameter list into dato,
' using tables named with a language letter, and shows the first ten parameters as rows. Some
' parameters get a preset value that depends on global cylinder or group selection flags. Each
' row's button opens a SelValore dialog, after which FillVideo rebuilds the padded code segments
' and the combined description. Conferma joins the segments, fills dato.ART, looks up a symbol
' file, writes code and description into the caller's grid and closes.
Imports System.IO

Public Class SelArticoliVirtuale
    ''' <summary>
    ''' Grid of the form that opened this one. Conferma writes the chosen code and description into
    ''' its cells, so it must be set before the user confirms.
    ''' </summary>
    Public FormCheMiHaApertoVir As DataGridView
    ''' <summary>
    ''' Working configuration used by every method here. LeggeDati fills FAMIGLIA, SERIE, DOCUMENTO
    ''' and PARAMETRO, and SettaValoriDiDefault fills SELEZIONE. The SelValore dialog receives this
    ''' object, and Conferma builds ART from it. For PARAMETRO and DOCUMENTO, slot 0 holds the count
    ''' in NUM and the data starts at index 1.
    ''' </summary>
    Private dato As ModuloDb.Config = New ModuloDb.Config
#Disable Warning BC40005, BC40005
    Private colonna(9) As String
    Public sqlART As String = ""
#Enable Warning BC40005, BC40005
    Public Narticoli As Integer = 0
    Public IDfamiglia As Integer = 0
    ''' <summary>
    ''' Set to True by both Conferma and Annulla, and reset to False after each value dialog in
    ''' DaiBottone.
    ''' </summary>
    Private bConferma As Boolean = False

    ''' <summary>
    ''' Each BTNn handler passes its own row number n. That is the same index used for PARAMETRO,
    ''' SELEZIONE and the row control arrays.
    ''' </summary>
    Private Sub BTN10_Click(sender As System.Object, e As System.EventArgs) Handles BTN10.Click
        DaiBottone(10)
    End Sub

    ''' <summary>
    ''' Presets a value for parameter IdPar of the current series. It reads every value row of that
    ''' attribute, copies into valore(1) a row that satisfies the rule for that parameter kind, then
    ''' stores it in the SELEZIONE slot whose PARAMETRO ID equals IdPar. LeggeDati must run first,
    ''' because the query uses dato.SERIE.ID and the slot search uses dato.PARAMETRO.
    ''' </summary>
    Private Sub SettaValoriDiDefault(IdPar As Integer)
        Dim connStringMW As String = DaiConnessioneMetalWork()
        Dim NumeroParametro As Integer = 0
        Dim I As Integer = 0
        Dim NumeroDiParametri As Integer = 0
        Dim J As Integer = 0

        Dim sql As String = ""
        Dim sqlface As String = ""
        Dim comando As OleDb.OleDbCommand
        Dim conn As OleDb.OleDbConnection

        Dim valore(1) As ModuloDb.Valori
        Dim ind As Integer
        Dim Legame As Integer

        Dim reader As OleDb.OleDbDataReader
        Legame = IdPar

        IdPar = IdPar

        conn = New OleDb.OleDbConnection(connStringMW)
        conn.Open()
#Disable Warning BC42016, BC42016
        sql = " SELECT "
        ' Each table name gets the first character of Traduci.LinguaInUso appended, so every
        ' language has its own M1 value table. KLM ties each value to a series and an attribute.
        sql += " M1" & Mid(Traduci.LinguaInUso, 1, 1) & ".CODICE, "
        sql += " M1" & Mid(Traduci.LinguaInUso, 1, 1) & ".SUB_CODICE, "
        sql += " M1" & Mid(Traduci.LinguaInUso, 1, 1) & ".DESCRIZIONE,"
#Enable Warning BC42016, BC42016
        sql += " KLM.ID_VALORE "
#Disable Warning BC42016, BC42353, BC42016, BC42016, BC42016, BC42016
        sql += " FROM KLM INNER JOIN M1" & Mid(Traduci.LinguaInUso, 1, 1) & " ON " &
            " (KLM.ID_VALORE = M1" & Mid(Traduci.LinguaInUso, 1, 1) & ".ID_VALORE) AND (KLM.ID_ATTR = M1" & Mid(Traduci.LinguaInUso, 1, 1) & ".ID_ATTR)"
#Enable Warning BC42016, BC42353, BC42016, BC42016, BC42016, BC42016
        sql += " WHERE KLM.ID_SERIE=?"
        sql += " AND KLM.ID_ATTR=?"

        comando = New OleDb.OleDbCommand(sql, conn)
        ' OleDb parameters are positional. The first ? is the series and the second is the
        ' attribute, so the AddWithValue order must follow the WHERE clause.
        comando.Parameters.AddWithValue("?", dato.SERIE.ID)
        comando.Parameters.AddWithValue("?", Legame)
        reader = comando.ExecuteReader
        ' The loop never stops early. When several rows satisfy a rule, the last row read is the
        ' one that ends up selected.
        While reader.Read()
            ' Diameter rule: the diameter parsed from the description must equal
            ' AlesaggioPerScelta. This test uses CylinderCatalog's index, while the following
            ' tests use GruppiClasse2's index.
            If Legame = CylinderCatalog.DaiIndiceParametroConfigurabile("Diametro") Then
                If CylinderCatalog.EstraiDiametroDaTesto(reader("DESCRIZIONE")) = AlesaggioPerScelta Then
                    valore(1).VISIBILE = "Y"
                    ' Each column is copied only when it is not DBNull. A null column leaves the
                    ' field with whatever an earlier matching row stored there.
                    If reader.IsDBNull(3) = False Then
                        valore(1).ID = CType(reader.GetInt32(3), Integer)
                    End If
                    If reader.IsDBNull(0) = False Then
                        valore(1).CODICE = reader.GetString(0)
                    End If
                    If reader.IsDBNull(1) = False Then
                        valore(1).SUB_CODICE = reader.GetString(1)
                    End If
                    If reader.IsDBNull(2) = False Then
                        valore(1).DESCRIZIONE = reader.GetString(2)
                    End If
                End If
            End If


            ' Element rule: in group phase one (InSelezioneGruppo set, InSelezioneOne clear) every
            ' row qualifies, so the last row returned becomes the default.
            If Legame = GruppiClasse2.DaiIndiceParametroConfigurabile("Elemento") Then
                If InSelezioneGruppo = True And InSelezioneOne = False Then
                    valore(1).VISIBILE = "Y"
                    If reader.IsDBNull(3) = False Then
                        valore(1).ID = CType(reader.GetInt32(3), Integer)
                    End If
                    If reader.IsDBNull(0) = False Then
                        valore(1).CODICE = reader.GetString(0)
                    End If
                    If reader.IsDBNull(1) = False Then
                        valore(1).SUB_CODICE = reader.GetString(1)
                    End If
                    If reader.IsDBNull(2) = False Then
                        valore(1).DESCRIZIONE = reader.GetString(2)
                    End If
                End If
            End If

            If Legame = GruppiClasse2.DaiIndiceParametroConfigurabile("Valvola") Then
                ' Valve rule: when no valve is chosen for the group, take the row whose
                ' upper-cased description contains the upper-cased DaiLingua text for Testo0220.
                ' InStr returns 0 when that text is absent.
                If InSelezioneGruppo = True And GruppEsisteValvolaPerScelta = False And InStr(UCase(reader("DESCRIZIONE")), UCase(DaiLingua(Testo0220, "Nessuna"))) <> 0 Then
                    valore(1).VISIBILE = "Y"
                    If reader.IsDBNull(3) = False Then
                        valore(1).ID = CType(reader.GetInt32(3), Integer)
                    End If
                    If reader.IsDBNull(0) = False Then
                        valore(1).CODICE = reader.GetString(0)
                    End If
                    If reader.IsDBNull(1) = False Then
                        valore(1).SUB_CODICE = reader.GetString(1)
                    End If
                    If reader.IsDBNull(2) = False Then
                        valore(1).DESCRIZIONE = reader.GetString(2)
                    End If
                End If
            End If

            ' The pressure switch has two mutually exclusive rules keyed on
            ' GruppEsistePressostatoPerScelta. When it is False, the description must contain the
            ' Testo0222 text; when it is True (next block), the Testo0221 text. Both are substring
            ' tests, so a match anywhere in the description counts.
            If Legame = GruppiClasse2.DaiIndiceParametroConfigurabile("Pressostato") Then
                If InSelezioneGruppo = True And GruppEsistePressostatoPerScelta = False And InStr(UCase(reader("DESCRIZIONE")), UCase(DaiLingua(Testo0222, "no"))) <> 0 Then
                    valore(1).VISIBILE = "Y"
                    If reader.IsDBNull(3) = False Then
                        valore(1).ID = CType(reader.GetInt32(3), Integer)
                    End If
                    If reader.IsDBNull(0) = False Then
                        valore(1).CODICE = reader.GetString(0)
                    End If
                    If reader.IsDBNull(1) = False Then
                        valore(1).SUB_CODICE = reader.GetString(1)
                    End If
                    If reader.IsDBNull(2) = False Then
                        valore(1).DESCRIZIONE = reader.GetString(2)
                    End If
                End If
            End If

            If Legame = GruppiClasse2.DaiIndiceParametroConfigurabile("Pressostato") Then
                If InSelezioneGruppo = True And GruppEsistePressostatoPerScelta = True And InStr(UCase(reader("DESCRIZIONE")), UCase(DaiLingua(Testo0221, "si"))) <> 0 Then
                    valore(1).VISIBILE = "Y"
                    If reader.IsDBNull(3) = False Then
                        valore(1).ID = CType(reader.GetInt32(3), Integer)
                    End If
                    If reader.IsDBNull(0) = False Then
                        valore(1).CODICE = reader.GetString(0)
                    End If
                    If reader.IsDBNull(1) = False Then
                        valore(1).SUB_CODICE = reader.GetString(1)
                    End If
                    If reader.IsDBNull(2) = False Then
                        valore(1).DESCRIZIONE = reader.GetString(2)
                    End If
                End If
            End If

            If Legame = GruppiClasse2.DaiIndiceParametroConfigurabile("Taglia") Then
                ' Size rule: the description must contain GruppTagliaPerScelta, compared in upper
                ' case. An empty GruppTagliaPerScelta makes InStr return 1 for every non-empty
                ' description, so the last such row wins.
                If InSelezioneGruppo = True And InStr(UCase(reader("DESCRIZIONE")), UCase(GruppTagliaPerScelta)) <> 0 Then
                    valore(1).VISIBILE = "Y"
                    If reader.IsDBNull(3) = False Then
                        valore(1).ID = CType(reader.GetInt32(3), Integer)
                    End If
                    If reader.IsDBNull(0) = False Then
                        valore(1).CODICE = reader.GetString(0)
                    End If
                    If reader.IsDBNull(1) = False Then
                        valore(1).SUB_CODICE = reader.GetString(1)
                    End If
                    If reader.IsDBNull(2) = False Then
                        valore(1).DESCRIZIONE = reader.GetString(2)
                    End If
                End If
            End If

        End While
        ' Reader and connection are closed before the slot search, which works only on dato.
        reader.Close()
        conn.Close()
        ind = -1
        ' IDvalore is set to -1 here and then overwritten with the chosen value's ID once the slot
        ' is found.
        dato.GENERALE.IDvalore = -1
        Dim numparam As Integer = -1


        ' Finds the 1-based slot of IdPar among parameters 1 to 10. SELEZIONE uses the same slot,
        ' so FillVideo shows the value on the matching row.
        For ind = 1 To 10
            If dato.PARAMETRO(ind).ID = IdPar Then
                numparam = ind
                Exit For
            End If
        Next
        I = numparam
        dato.GENERALE.IDvalore = valore(1).ID
        dato.SELEZIONE(I).IDVALORE = valore(1).ID
        dato.SELEZIONE(I).IDPARAMETRO = IdPar

        dato.SELEZIONE(I).CODICE = valore(1).CODICE
        dato.SELEZIONE(I).SUB_CODICE = valore(1).SUB_CODICE
        dato.SELEZIONE(I).DESCRIZIONE = valore(1).DESCRIZIONE
        ' INPUT is cleared so that FillVideo builds this row from CODICE and not from any earlier
        ' free input.
        dato.SELEZIONE(I).INPUT = ""
    End Sub


    ''' <summary>
    ''' Lays out the form with fixed pixel sizes: brand image top left, title to its right, icon
    ''' below it, and the parameter panel beside the icon with ten 24-pixel rows. A button strip
    ''' follows, then the code and description lines. Width is raised to at least 320. The body sits
    ''' in a Try whose Catch discards every exception, so an error, such as a control array slot not
    ''' yet assigned, silently ends the layout at that point.
    ''' </summary>
    Private Sub ridimensiona()
        Try
            Dim w As Integer = Me.ClientSize.Width
            Dim h As Integer = Me.ClientSize.Height
            Dim nRighe As Integer
            nRighe = 1

            If w < 320 Then
                w = 320
            End If

            If h < 240 Then
                h = 240
            End If

            If dato.PARAMETRO(0).NUM > 0 Then
                nRighe = Convert.ToInt32(dato.PARAMETRO(0).NUM)
            End If

            Marchio.Bounds = New Rectangle(4, 4, 240, 100)

            ' Example with a client width of 800: Marchio.Right is 244, so Titolo starts at 248
            ' and is 800 - 252 = 548 wide, ending 4 pixels from the edge. panel1 copies that
            ' width.
            Titolo.Bounds = New Rectangle(Marchio.Right + 4, Marchio.Top, w - (Marchio.Right + 8), 120)
            Icona.Bounds = New Rectangle(Marchio.Left, Marchio.Bottom + 4, 240, 244)
            panel1.Bounds = New Rectangle(Icona.Right + 4, Icona.Top, Titolo.Width, 244)

            ' Row ind sits at y = (ind - 1) * 24 + 2 inside panel1, so row 1 is at 2 and row 10 at
            ' 218. Title, button and code label have fixed widths of 180, 24 and 140, so each
            ' description label starts at x 346 and takes the rest of the panel: 548 - 346 - 2 =
            ' 200 for a width of 800.
            For ind = 1 To 10
                lTitolo(ind).Bounds = New Rectangle(2, (ind - 1) * 24 + 2, 180, 22)
                Bottone(ind).Bounds = New Rectangle(lTitolo(ind).Right, lTitolo(ind).Top, 24, lTitolo(ind).Height)
                lCodice(ind).Bounds = New Rectangle(Bottone(ind).Right, Bottone(ind).Top, 140, Bottone(ind).Height)
                lDesc(ind).Bounds = New Rectangle(lCodice(ind).Right, lCodice(ind).Top, panel1.Width - lCodice(ind).Right - 2, lCodice(ind).Height)
            Next

            ' The strip spans the width minus 8 just under the icon. Confirm is right-aligned in
            ' it and Cancel sits 82 pixels further left, for example at lefts 714 and 632 when the
            ' width is 800.
            Riga.Bounds = New Rectangle(Marchio.Left, Icona.Top + Icona.Height + 2, w - 8, 30)

            BTNconferma.Bounds = New Rectangle(Riga.Right - 82, Riga.Top + 2, 80, 26)
            BTNannulla.Bounds = New Rectangle(Riga.Right - 164, Riga.Top + 2, 80, 26)

            LBL01.Left = 4
            LBL01.Top = Riga.Bottom + 8
            Codice0.Left = panel1.Left
            Codice0.Top = LBL01.Top - 4

            LBL02.Left = 4
            LBL02.Top = Riga.Bottom + 48
            Descrizione.Bounds = New Rectangle(panel1.Left, LBL02.Top - 2, panel1.Width, 24)

            ' Only the tops of the per-parameter code boxes are set here. FillVideo sets their
            ' Left positions, placing each box after the previous one.
            For col = 1 To 10
                lCode(col).Top = Codice0.Top
            Next
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Load order matters. The control arrays must be filled before ridimensiona and LeggeDati
    ''' index them. LeggeDati must run before SettaValoriDiDefault, which uses dato.SERIE.ID and
    ''' dato.PARAMETRO. FillVideo runs last so that the presets are displayed.
    ''' </summary>
    Private Sub SelArticoliVirtuale_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        BTNannulla.Text = DaiLingua(Testo0159, "Cancella")
        BTNconferma.Text = DaiLingua(Testo0160, "Conferma")
        LBL01.Text = DaiLingua(Testo0161, "Codice prodotto")
        LBL02.Text = DaiLingua(Testo0131, "Descrizione")

        ' Relative folder that FillVideo inserts between Application.StartupPath and the family
        ' icon file name.
        dato.GENERALE.PathIco = "\Images"
        InizializzaSelArticoliVirtuale()

        ' Every control array is addressed with indexes 1 to 10, one index per parameter row.
        lTitolo(1) = LBLtitolo1
        lTitolo(2) = LBLtitolo2
        lTitolo(3) = LBLtitolo3
        lTitolo(4) = LBLtitolo4
        lTitolo(5) = LBLtitolo5
        lTitolo(6) = LBLtitolo6
        lTitolo(7) = LBLtitolo7
        lTitolo(8) = LBLtitolo8
        lTitolo(9) = LBLtitolo9
        lTitolo(10) = LBLtitolo10

        Bottone(1) = BTN1
        Bottone(2) = BTN2
        Bottone(3) = BTN3
        Bottone(4) = BTN4
        Bottone(5) = BTN5
        Bottone(6) = BTN6
        Bottone(7) = BTN7
        Bottone(8) = BTN8
        Bottone(9) = BTN9
        Bottone(10) = BTN10

        lCodice(1) = LBLcodice1
        lCodice(2) = LBLcodice2
        lCodice(3) = LBLcodice3
        lCodice(4) = LBLcodice4
        lCodice(5) = LBLcodice5
        lCodice(6) = LBLcodice6
        lCodice(7) = LBLcodice7
        lCodice(8) = LBLcodice8
        lCodice(9) = LBLcodice9
        lCodice(10) = LBLcodice10

        lDesc(1) = LBLdesc1
        lDesc(2) = LBLdesc2
        lDesc(3) = LBLdesc3
        lDesc(4) = LBLdesc4
        lDesc(5) = LBLdesc5
        lDesc(6) = LBLdesc6
        lDesc(7) = LBLdesc7
        lDesc(8) = LBLdesc8
        lDesc(9) = LBLdesc9
        lDesc(10) = LBLdesc10

        lCode(1) = Codice1
        lCode(2) = Codice2
        lCode(3) = Codice3
        lCode(4) = Codice4
        lCode(5) = Codice5
        lCode(6) = Codice6
        lCode(7) = Codice7
        lCode(8) = Codice8
        lCode(9) = Codice9
        lCode(10) = Codice10

        ' Position and size are copied from PerSelezioneCilindro, with the height taken from its
        ' H2 member.
        Me.Top = Convert.ToInt32(PerSelezioneCilindro.Top)
        Me.Left = Convert.ToInt32(PerSelezioneCilindro.Left)
        Me.Width = Convert.ToInt32(PerSelezioneCilindro.Width)
        Me.Height = Convert.ToInt32(PerSelezioneCilindro.H2)
        ridimensiona()
        ' FamigliaInEsame selects the family whose data is loaded.
        LeggeDati(FamigliaInEsame)

        ' Presets by mode: cylinder selection presets only the diameter, group phase one
        ' (InSelezioneOne False) presets element and size, and group phase two presets valve and
        ' pressure switch.
        If InSelezioneCilindro = True Then
            Dim IDpar As Integer
            IDpar = CylinderCatalog.DaiIndiceParametroConfigurabile("Diametro")
            SettaValoriDiDefault(IDpar)
        End If

        If InSelezioneGruppo = True And InSelezioneOne = False Then
            SettaValoriDiDefault(GruppiClasse2.DaiIndiceParametroConfigurabile("Elemento"))
            SettaValoriDiDefault(GruppiClasse2.DaiIndiceParametroConfigurabile("Taglia"))
        End If

        If InSelezioneGruppo = True And InSelezioneOne = True Then
            SettaValoriDiDefault(GruppiClasse2.DaiIndiceParametroConfigurabile("Valvola"))
        End If

        If InSelezioneGruppo = True And InSelezioneOne = True Then
            SettaValoriDiDefault(GruppiClasse2.DaiIndiceParametroConfigurabile("Pressostato"))
        End If

        FillVideo()
    End Sub

    Private Sub Codice0_Click(sender As System.Object, e As System.EventArgs) Handles Codice0.Click

    End Sub

    ''' <summary>
    ''' If Resize fires before Load has filled the control arrays, the empty Catch in ridimensiona
    ''' absorbs the failure. Load calls ridimensiona again afterwards.
    ''' </summary>
    Private Sub SelArticoliVirtuale_Resize(sender As Object, e As System.EventArgs) Handles MyBase.Resize

        ridimensiona()
    End Sub

    ''' <summary>
    ''' Loads everything for family IDFamiglia_ into dato over one open connection: the family row,
    ''' series ID, series texts, attached documents and the ordered parameter list. It then shows or
    ''' hides the ten parameter rows. Each reader is closed before the next ExecuteReader runs on
    ''' the same connection.
    ''' </summary>
    Private Sub LeggeDati(IDFamiglia_ As Integer)
        Dim sql As String = ""
        Dim NumColonna As Integer = 0
        Dim connStringMW As String = ""
        Dim comando As OleDb.OleDbCommand
        Dim conn As OleDb.OleDbConnection
        Dim tabella1 As String
        Dim tabella2 As String = ""
        Dim indice As Integer
        Dim path As String = ""
        Dim icona As String = ""
        Dim smbpath As String = ""
        Dim smb As String = ""
        Dim colonnap As Integer = -1
        Dim reader As OleDb.OleDbDataReader

        connStringMW = DaiConnessioneMetalWork()
        colonnap = 0

        conn = New OleDb.OleDbConnection(connStringMW)
        conn.Open()
        tabella1 = "D1" & Mid(Traduci.LinguaInUso, 1, 1)
#Disable Warning BC42016, BC42016, BC42016, BC42016
        sql = " SELECT " & tabella1 & ".* FROM " & tabella1 & " WHERE " & tabella1 & ".ID_FAM = ? ;"
#Enable Warning BC42016, BC42016, BC42016, BC42016
        comando = New OleDb.OleDbCommand(sql, conn)
        comando.Parameters.AddWithValue("?", IDFamiglia_)
        reader = comando.ExecuteReader
        ' Only the first family row is read. If there is none, the FAMIGLIA fields, ID included,
        ' keep their previous values.
        If reader.HasRows Then
            reader.Read()

            dato.FAMIGLIA.ID = IDFamiglia_


            ' The null checks use positions 1 and 2, while the values are read by the names
            ' COD_IND and DESCRI. Those columns must therefore stay at those positions in the
            ' table.
            If reader.IsDBNull(1) = False Then

                dato.FAMIGLIA.CODICE = reader("COD_IND").ToString
            End If
            If reader.IsDBNull(2) = False Then
                dato.FAMIGLIA.DESCRIZIONE = reader("DESCRI").ToString
            End If


            ' The bitmap and vector columns are located by name with GetOrdinal, which throws if a
            ' column is missing.
            colonnap = reader.GetOrdinal("PATH_BITMAP")
            If reader.IsDBNull(colonnap) = False Then
                path = reader(colonnap).ToString()
            End If

            colonnap = reader.GetOrdinal("FILE_BITMAP")
            If reader.IsDBNull(colonnap) = False Then
                icona = reader(colonnap).ToString
            End If

            colonnap = reader.GetOrdinal("PATH_VECT")
            If reader.IsDBNull(colonnap) = False Then
                smbpath = reader(colonnap).ToString()
            End If

            colonnap = reader.GetOrdinal("FILE_VECT")
            If reader.IsDBNull(colonnap) = False Then
                smb = reader(colonnap).ToString
            End If


            ' The symbol becomes folder\file. For example, PATH_VECT sym and FILE_VECT a.x give
            ' sym\a.x. An empty file name gives an empty symbol even when a folder is set.
            If smb.Length > 0 Then
                dato.FAMIGLIA.SIMBOLO = smbpath & "\" & smb
            Else
                dato.FAMIGLIA.SIMBOLO = ""
            End If
            If icona.Length > 0 Then
                ' The icon keeps only the file name with a leading backslash. FillVideo adds
                ' StartupPath and PathIco in front, and PATH_BITMAP is not used for it.
                dato.FAMIGLIA.ICONA = "\" & icona
            Else
                dato.FAMIGLIA.ICONA = ""
            End If
        End If
        reader.Close()

        ' The series ID comes from the KBD link table, filtered on ID_FILE D01 and this family. If
        ' no row exists, dato.SERIE.ID is left unchanged and every later query uses that old
        ' value.
        sql = " SELECT KBD.ID_SERIE FROM KBD WHERE KBD.ID_FILE = 'D01' AND KBD.ID_ITEM = ? ;"
#Disable Warning BC42016, BC42016, BC42016, BC42016, BC42016, BC42016, BC42016, BC42016
        comando = New OleDb.OleDbCommand(sql, conn)
#Enable Warning BC42016, BC42016, BC42016, BC42016, BC42016, BC42016, BC42016, BC42016
        comando.Parameters.AddWithValue("?", IDFamiglia_)
        reader = comando.ExecuteReader
        If reader.HasRows = True Then
            reader.Read()
            dato.SERIE.ID = reader.GetInt32(0)
        End If
        reader.Close()
        reader.Dispose()

        ' Series code and description are read from columns 1 and 2 of the first row in the
        ' language-specific K1 table.
        sql = " SELECT K1" & Mid(Traduci.LinguaInUso, 1, 1) & ".*" & " FROM K1" & Mid(Traduci.LinguaInUso, 1, 1) & " "
#Disable Warning BC42016, BC42016
        sql = sql & " WHERE  K1" & Mid(Traduci.LinguaInUso, 1, 1) & ".ID_SERIE = ?"
#Enable Warning BC42016, BC42016
        comando = New OleDb.OleDbCommand(sql, conn)
        comando.Parameters.AddWithValue("?", dato.SERIE.ID)
        reader = comando.ExecuteReader()
        If reader.HasRows Then
            reader.Read()
            If reader.IsDBNull(1) = False Then
                dato.SERIE.CODICE = reader.GetString(1)
            End If
            If reader.IsDBNull(2) = False Then
                dato.SERIE.DESCRIZIONE = reader.GetString(2)
            End If
        End If
        reader.Close()

        tabella2 = "CD1" & Mid(Traduci.LinguaInUso, 1, 1)
        indice = 0

#Disable Warning BC42016, BC42016, BC42016, BC42016, BC42016
        sql = " SELECT C00.TIPO_FILE, C00.PATH_FILE, C00.NOME_FILE, C00.TITOLO "
        sql = sql & " FROM " & tabella2 & " INNER JOIN C00 ON " & tabella2 & ".ID_DATO = C00.ID_DATO "
        sql = sql & " WHERE " & tabella2 & ".ID_LEGAME=?"
#Enable Warning BC42016, BC42016, BC42016, BC42016, BC42016


        ' Documents linked to the family are numbered from 1 in DOCUMENTO, and the count goes into
        ' DOCUMENTO(0).NUM. The path and icona variables carry across rows, so a null column
        ' reuses the previous row's value, or the family bitmap value on the first row.
        comando = New OleDb.OleDbCommand(sql, conn)
        comando.Parameters.AddWithValue("?", dato.FAMIGLIA.ID)
        reader = comando.ExecuteReader()
        Do While reader.Read()
            indice += 1
            If reader.IsDBNull(0) = False Then
                dato.DOCUMENTO(indice).TIPO = reader.GetString(0)
            End If

            If reader.IsDBNull(3) = False Then
                dato.DOCUMENTO(indice).TITOLO = reader.GetString(3)
            End If
            If reader.IsDBNull(1) = False Then
                path = reader.GetString(1)
            End If

            If reader.IsDBNull(2) = False Then
                icona = reader.GetString(2)
            End If
            dato.DOCUMENTO(indice).FILE = path & "\" & icona
        Loop
        dato.DOCUMENTO(0).NUM = indice
        reader.Close()


        indice = 0

#Disable Warning BC42016, BC42016, BC42016, BC42016, BC42016, BC42016, BC42016
        ' Parameters are read in KL1.ORDINE order, which fixes the row and the code segment
        ' position of each one. IDs, titles, the variable flag, segment length and fill character
        ' go into PARAMETRO(1..n), and n goes into PARAMETRO(0).NUM.
        sql = " SELECT L1" & Mid(Traduci.LinguaInUso, 1, 1) & ".ID_ATTR, L1" & Mid(Traduci.LinguaInUso, 1, 1) & ".TITOLO, L1" & Mid(Traduci.LinguaInUso, 1, 1) & ".DATO_VARIABILE, "
        sql = sql & " KL1.LUNGHEZZA, KL1.FIL_CHR "
        sql = sql & " FROM KL1 INNER JOIN L1" & Mid(Traduci.LinguaInUso, 1, 1) & " ON KL1.ID_ATTR = L1" & Mid(Traduci.LinguaInUso, 1, 1) & ".ID_ATTR"
        sql = sql & " WHERE KL1.ID_SERIE=?"
        sql = sql & " ORDER BY KL1.ORDINE; "
#Enable Warning BC42016, BC42016, BC42016, BC42016, BC42016, BC42016, BC42016
        comando = New OleDb.OleDbCommand(sql, conn)
        comando.Parameters.AddWithValue("?", dato.SERIE.ID)
        reader = comando.ExecuteReader()
        Do While reader.Read()
            indice += 1
            If reader.IsDBNull(0) = False Then
                dato.PARAMETRO(indice).ID = reader.GetInt32(0)
            End If
            If reader.IsDBNull(1) = False Then
                dato.PARAMETRO(indice).DESCRIZIONE = reader.GetString(1)
            End If

            If reader.IsDBNull(2) = False Then
                dato.PARAMETRO(indice).VARIABILE = reader.GetBoolean(2)
            End If

            If reader.IsDBNull(3) = False Then
                ' LUNGHEZZA is read as a 16-bit integer and FILLCHAR as a string. FillVideo uses
                ' both to pad each code segment.
                dato.PARAMETRO(indice).LUNGHEZZA = reader.GetInt16(3)
            End If

            If reader.IsDBNull(4) = False Then
                dato.PARAMETRO(indice).FILLCHAR = reader.GetString(4)
            End If
        Loop
        dato.PARAMETRO(0).NUM = indice
        reader.Close()
        reader.Dispose()


        Titolo.Text = dato.SERIE.DESCRIZIONE
        Descrizione.Text = dato.SERIE.DESCRIZIONE
        Codice0.Text = ""

        ' Rows 1 to NUM are shown with blank code and description, and the diameter row's button
        ' is disabled so the value preset in Load stays. Rows beyond NUM are hidden and their
        ' SELEZIONE IDs set to 0, which also keeps them out of CercaSimbolo's matching.
        For I As Integer = 1 To 10

            If I <= dato.PARAMETRO(0).NUM Then
                lTitolo(I).Visible = True
                Bottone(I).Visible = True
                lCodice(I).Visible = True
                lDesc(I).Visible = True
                lTitolo(I).Visible = True
                lCodice(I).Text = ""
                lDesc(I).Text = ""
                lTitolo(I).Text = dato.PARAMETRO(I).DESCRIZIONE

                If dato.PARAMETRO(I).ID = CylinderCatalog.DaiIndiceParametroConfigurabile("Diametro") Then
                    Bottone(I).enabled = False
                End If
            Else
                lTitolo(I).Visible = False
                lCodice(I).Visible = False
                lDesc(I).Visible = False
                Bottone(I).Visible = False
                dato.SELEZIONE(I).IDPARAMETRO = 0
                dato.SELEZIONE(I).IDVALORE = 0
            End If
        Next

        conn.Close()
    End Sub

    ''' <summary>
    ''' Redraws every row from dato.SELEZIONE. Each visible row gets its padded code segment in
    ''' lCodice and lCode and its value text in lDesc. The series description is extended with each
    ''' row's text, and the family icon is loaded. Runs at the end of Load and after every value
    ''' dialog.
    ''' </summary>
    Private Sub FillVideo()
        Dim codice As String = ""
        Dim NumeroDiParametri As Integer = 0
        Dim descrizione As String = dato.SERIE.DESCRIZIONE
        Dim path As String
        Dim immag As String

        For col = 1 To 10
            Dim lunghezza As Integer
            Dim fill As Char
            Dim fillstring As String
            Dim temp As String
            Dim tempinput As String
            Dim prezz As Double

            If col <= dato.PARAMETRO(0).NUM Then
                NumeroDiParametri += 1
                If dato.SELEZIONE(col).IDPARAMETRO >= 0 Then
                    lunghezza = 0
                    fillstring = ""
                    tempinput = ""
                    temp = ""
                    codice = ""
                    prezz = 0
                    If dato.SELEZIONE(col).CODICE Is Nothing = False Then
                        ' CompareTo(" ") > 0 requires the code to sort after a single space. An
                        ' empty string fails, so the row shows an empty code, which Conferma
                        ' treats as incomplete.
                        If dato.SELEZIONE(col).CODICE.CompareTo(" ") > 0 Then
                            codice = dato.SELEZIONE(col).CODICE
                            lunghezza = dato.PARAMETRO(col).LUNGHEZZA
                            ' Appending a space and keeping the first character turns an empty or
                            ' missing FILLCHAR into a space fill.
                            fillstring = dato.PARAMETRO(col).FILLCHAR & " "
                            fillstring = fillstring.Substring(0, 1)
                            fill = Convert.ToChar(fillstring)
                            tempinput = dato.SELEZIONE(col).INPUT
                            If fillstring.CompareTo("") > 0 Then
                                temp = New String(fill, lunghezza)
                            End If
                            ' Right-justifies the code in a field of LUNGHEZZA characters. With
                            ' length 3 and fill 0, code 5 becomes 0005 and then 005, while 1234
                            ' becomes 0001234 and then 234. A length of 0 gives an empty segment.
                            codice = temp & dato.SELEZIONE(col).CODICE
                            codice = codice.Substring(codice.Length - lunghezza, lunghezza)
                            ' A non-blank INPUT replaces the code, padded the same way. For
                            ' example, input 42 with length 4 and fill 0 gives 000042, then 0042.
                            If dato.SELEZIONE(col).INPUT Is Nothing = False Then
                                If dato.SELEZIONE(col).INPUT.CompareTo(" ") > 0 Then
                                    codice = temp & tempinput
                                    codice = codice.Substring(codice.Length - lunghezza, lunghezza)
                                End If
                            End If
                        End If
                    End If
                    lCode(col).Text = codice


                    lCodice(col).Text = codice
                    ' The row text is the value description, or description = input when free
                    ' input was given. It is appended to the running article description after a
                    ' space.
                    codice = dato.SELEZIONE(col).DESCRIZIONE
                    If dato.SELEZIONE(col).INPUT Is Nothing = False Then
                        If dato.SELEZIONE(col).INPUT.CompareTo(" ") > 0 Then
                            codice = dato.SELEZIONE(col).DESCRIZIONE & " = " & dato.SELEZIONE(col).INPUT
                        End If
                    End If
                    descrizione = descrizione & " " & codice

                    lDesc(col).Text = codice
                End If
            Else
                lCode(col).Text = ""
                lCodice(col).Text = ""
                lDesc(col).Text = ""
            End If

            ' Code boxes are chained left to right with a 2-pixel gap, starting from the position
            ' of lCode(1).
            If col >= 2 Then
                lCode(col).Left = lCode(col - 1).Right + 2

            End If

        Next
        Me.Descrizione.Text = descrizione


        ' The icon path is StartupPath, then \Images, then \file. Existence is checked on this
        ' string, and the load uses the same path with each backslash replaced by the platform
        ' separator. A missing file clears the image.
        path = Application.StartupPath & dato.GENERALE.PathIco & dato.FAMIGLIA.ICONA
        If File.Exists(path) = True Then
            Icona.Image = Image.FromFile(Replace(path, "\", IO.Path.DirectorySeparatorChar))
        Else
            Icona.Image = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Cancel: blanks the article, family and series data and the counters in dato, sets bConferma
    ''' to True just as Conferma does, and closes the form without touching the caller's grid.
    ''' </summary>
    Private Sub Annulla()

        dato.ART.ID = 0

        dato.ART.Produttore = ""
        dato.ART.Codice = ""
        dato.ART.Descrizione = ""

        dato.ART.Umisura = ""
        dato.ART.Prezzo = ""
        dato.ART.Icona = ""
        dato.ART.Quantita = ""

        dato.FAMIGLIA.ID = 0

        dato.FAMIGLIA.CODICE = ""
        dato.FAMIGLIA.DESCRIZIONE = ""
        dato.FAMIGLIA.ICONA = ""
        dato.FAMIGLIA.SIMBOLO = ""

        dato.SERIE.ID = 0
        dato.SERIE.CODICE = ""
        dato.SERIE.DESCRIZIONE = ""

        dato.DOCUMENTO(0).NUM = 0
        dato.PARAMETRO(0).NUM = 0
        dato.SELEZIONE(0).IDVALORE = 0

        bConferma = True
        Me.Close()

    End Sub


    ''' <summary>
    ''' Chooses the symbol file for the configured article, starting from the caller's default. A
    ''' SIM_SERIE row replaces it with the series-level PATH\FILE. If the series defines key
    ''' attributes and the current selections match them, SIM_CONFIGURA is searched for the exact
    ''' series and attribute/value combination. The most specific result found is returned.
    ''' </summary>
    Private Function CercaSimbolo(defalultSimbol As String) As String

        Dim sql As String = ""
        Dim sqlface As String = ""
        Dim comando As OleDb.OleDbCommand
        Dim conn As OleDb.OleDbConnection
        Dim connString As String = ""
        Dim Identificativo As String
        Dim I As Integer
        Dim idSerie As Integer = 0
        Dim Serie As Integer = dato.SERIE.ID

        ' With no series loaded (ID below 1) there is nothing to look up, so the caller's default
        ' is returned.
        If Serie < 1 Then
            Return defalultSimbol
        End If

        connString = DaiConnessioneMetalWork()
        conn = New OleDb.OleDbConnection(connString)

        conn.Open()

        Dim ATTRIBUTO(3) As Integer
        Dim NumeroDiParametri As Integer = 0
        Dim ATTRIBUTOSEL(3) As Integer
        Dim VALORE(3) As Integer

        Dim R As Integer
        Dim reader As OleDb.OleDbDataReader

        Dim ID_ATT As Integer = 0
        Dim codice As String = ""
        Dim Tabella As String = ""
        Dim path As String
        Dim immag As String

        Dim Cpath As String = "PATH"
        Dim Cfile As String = "FILE"
        ' Column names get a _X suffix, where X is the first character of Traduci.LinguaInUso.
        ' When that character is I, the plain PATH and FILE columns are used instead. The
        ' SIM_CONFIGURA columns below follow the same rule.
        If Mid(Traduci.LinguaInUso, 1, 1) <> "I" Then
            Cpath = Cpath + "_" & Mid(Traduci.LinguaInUso, 1, 1)
            Cfile = Cfile + "_" & Mid(Traduci.LinguaInUso, 1, 1)
        End If
#Disable Warning BC42016
        sql = "SELECT SIM_SERIE.ID_ATT1, SIM_SERIE.ID_ATT2, SIM_SERIE.ID_ATT3,SIM_SERIE." & Cpath & ",SIM_SERIE." & Cfile & " FROM SIM_SERIE WHERE SIM_SERIE.ID_SERIE = ? ;"
#Enable Warning BC42016
        comando = New OleDb.OleDbCommand(sql, conn)
        comando.Parameters.AddWithValue("?", Serie)
        reader = comando.ExecuteReader
        If reader.HasRows = True Then
            reader.Read()
            ' Positive attribute IDs are packed into ATTRIBUTO from index 1 in column order. For
            ' example, with ID_ATT1 = 0 and ID_ATT2 = 12, the value 12 lands in ATTRIBUTO(1).
            ID_ATT = reader.GetInt32(0)
            If ID_ATT > 0 Then
                NumeroDiParametri += 1
                ATTRIBUTO(NumeroDiParametri) = ID_ATT
            End If
            ID_ATT = reader.GetInt32(1)
            If ID_ATT > 0 Then
                NumeroDiParametri += 1
                ATTRIBUTO(NumeroDiParametri) = ID_ATT
            End If
            ID_ATT = reader.GetInt32(2)
            If ID_ATT > 0 Then
                NumeroDiParametri += 1
                ATTRIBUTO(NumeroDiParametri) = ID_ATT
            End If

            ' Any series row replaces the caller's default with its own PATH\FILE before the
            ' attributes are checked.
            defalultSimbol = reader.GetString(3) & "\" & reader.GetString(4)
        End If
        reader.Close()
        reader.Dispose()


        comando.Dispose()

        If NumeroDiParametri < 1 Then
            'ho serie, ma non legami
            Return defalultSimbol
        End If

        NumeroDiParametri = 0
        ' Collects the selected value for each key attribute. A selection counts only when both
        ' its parameter and value IDs are positive, and it is stored at the index of the ATTRIBUTO
        ' entry it matches. Attributes with no selection keep 0 in ATTRIBUTOSEL and VALORE.
        ' Example: ATTRIBUTO(1) = 12 and SELEZIONE(4) holding parameter 12 with value 40 give
        ' ATTRIBUTOSEL(1) = 12 and VALORE(1) = 40.
        For I = 1 To 11
            If dato.SELEZIONE(I).IDPARAMETRO > 0 And dato.SELEZIONE(I).IDVALORE > 0 Then
                If ATTRIBUTO(1) > 0 Then
                    If dato.SELEZIONE(I).IDPARAMETRO = ATTRIBUTO(1) Then
                        NumeroDiParametri += 1
                        ATTRIBUTOSEL(1) = dato.SELEZIONE(I).IDPARAMETRO
                        VALORE(1) = dato.SELEZIONE(I).IDVALORE
                    End If
                End If
                If ATTRIBUTO(2) > 0 Then
                    If dato.SELEZIONE(I).IDPARAMETRO = ATTRIBUTO(2) Then
                        NumeroDiParametri += 1
                        ATTRIBUTOSEL(2) = dato.SELEZIONE(I).IDPARAMETRO
                        VALORE(2) = dato.SELEZIONE(I).IDVALORE
                    End If
                End If
                If ATTRIBUTO(3) > 0 Then
                    If dato.SELEZIONE(I).IDPARAMETRO = ATTRIBUTO(3) Then
                        NumeroDiParametri += 1
                        ATTRIBUTOSEL(3) = dato.SELEZIONE(I).IDPARAMETRO
                        VALORE(3) = dato.SELEZIONE(I).IDVALORE
                    End If
                End If
            End If
        Next


        ' If no selection matched a key attribute, the series-level symbol is returned.
        If NumeroDiParametri < 1 Then
            Return defalultSimbol
        End If


        codice = ""
        Identificativo = ""

#Disable Warning BC42016, BC42016
        path = "SIM_CONFIGURA.PATH_" & Mid(Traduci.LinguaInUso, 1, 1)
#Enable Warning BC42016, BC42016
        If Mid(Traduci.LinguaInUso, 1, 1) = "I" Then
            path = "SIM_CONFIGURA.PATH"
        End If
#Disable Warning BC42016, BC42016
        immag = "SIM_CONFIGURA.FILE_" & Mid(Traduci.LinguaInUso, 1, 1)
#Enable Warning BC42016, BC42016
        If Mid(Traduci.LinguaInUso, 1, 1) = "I" Then
            immag = "SIM_CONFIGURA.FILE"
        End If

#Disable Warning BC42016, BC42016, BC42016, BC42016, BC42016
        sql = " SELECT " & path & " , " & immag & " FROM SIM_CONFIGURA "
#Enable Warning BC42016, BC42016, BC42016, BC42016
        ' All three attribute/value pairs must match exactly, with unused pairs compared as 0. For
        ' example, series 7 with pairs (12, 40), (0, 0), (0, 0).
        sql = sql & " WHERE ("
        sql = sql & " ( SIM_CONFIGURA.ID_SERIE = ? ) AND "
#Disable Warning BC42016, BC42016, BC42016, BC42016, BC42016
        sql = sql & " ( SIM_CONFIGURA.ID_ATT1  = ? AND SIM_CONFIGURA.ID_VAL1 = ? ) AND "
        sql = sql & " ( SIM_CONFIGURA.ID_ATT2 = ? AND SIM_CONFIGURA.ID_VAL2 = ? ) AND "
        sql = sql & " ( SIM_CONFIGURA.ID_ATT3 = ? AND SIM_CONFIGURA.ID_VAL3 = ? ) "
#Enable Warning BC42016, BC42016, BC42016, BC42016, BC42016

        sql = sql & " ) ;"

        comando = New OleDb.OleDbCommand(sql, conn)
        ' Seven positional parameters in WHERE order: the series, then attribute and value for
        ' pairs 1, 2 and 3.
        comando.Parameters.AddWithValue("?", Serie)
        comando.Parameters.AddWithValue("?", ATTRIBUTOSEL(1))
        comando.Parameters.AddWithValue("?", VALORE(1))
        comando.Parameters.AddWithValue("?", ATTRIBUTOSEL(2))
        comando.Parameters.AddWithValue("?", VALORE(2))
        comando.Parameters.AddWithValue("?", ATTRIBUTOSEL(3))
        comando.Parameters.AddWithValue("?", VALORE(3))
        reader = comando.ExecuteReader

        If reader.HasRows = True Then
            reader.Read()
            codice = reader.GetString(0)
            Identificativo = reader.GetString(1)
        End If
        reader.Close()
        reader.Dispose()
        comando.Dispose()
        ' A combined length above 1 means the row gave a usable path or file. Otherwise the
        ' series-level or caller's default is returned.
        If codice.Length + Identificativo.Length > 1 Then
            Return codice & "\" & Identificativo
        Else
            Return defalultSimbol
        End If
    End Function


    ''' <summary>
    ''' Opens the value picker for row NumeroBottone. The parameter ID goes through
    ''' dato.GENERALE.IDparametro and SelValore receives dato. After the modal dialog closes,
    ''' FillVideo redraws every row from dato and bConferma is reset to False.
    ''' </summary>
    Private Sub DaiBottone(ByVal NumeroBottone As Integer)
        dato.GENERALE.IDparametro = dato.PARAMETRO(NumeroBottone).ID

        Dim form As New SelValore(dato)
        form.ShowDialog()
        FillVideo()
        bConferma = False
    End Sub

    Private Sub BTNannulla_Click(sender As System.Object, e As System.EventArgs) Handles BTNannulla.Click

        Annulla()
    End Sub

    Private Sub BTN7_Click(sender As System.Object, e As System.EventArgs) Handles BTN7.Click
        DaiBottone(7)
    End Sub

    Private Sub BTN1_Click(sender As System.Object, e As System.EventArgs) Handles BTN1.Click
        DaiBottone(1)
    End Sub

    Private Sub BTN2_Click(sender As System.Object, e As System.EventArgs) Handles BTN2.Click
        DaiBottone(2)
    End Sub

    Private Sub BTN3_Click(sender As System.Object, e As System.EventArgs) Handles BTN3.Click
        DaiBottone(3)
    End Sub

    Private Sub BTN4_Click(sender As System.Object, e As System.EventArgs) Handles BTN4.Click
        DaiBottone(4)
    End Sub

    Private Sub BTN5_Click(sender As System.Object, e As System.EventArgs) Handles BTN5.Click
        DaiBottone(5)
    End Sub

    Private Sub BTN6_Click(sender As System.Object, e As System.EventArgs) Handles BTN6.Click
        DaiBottone(6)
    End Sub

    Private Sub BTN8_Click(sender As System.Object, e As System.EventArgs) Handles BTN8.Click
        DaiBottone(8)
    End Sub

    Private Sub BTN9_Click(sender As System.Object, e As System.EventArgs) Handles BTN9.Click
        DaiBottone(9)

    End Sub

    Private Sub LBLcodice5_Click(sender As System.Object, e As System.EventArgs) Handles LBLcodice5.Click

    End Sub

    Private Sub BTNconferma_Click(sender As System.Object, e As System.EventArgs) Handles BTNconferma.Click
        Conferma()

    End Sub

    ''' <summary>
    ''' Builds and publishes the article. It joins the ten code boxes and refuses if a visible one
    ''' is empty. It then fills dato.ART with code, description, icon, symbol and serialized
    ''' selections. Finally it writes code and description into the caller's grid and the global
    ''' variables according to the cylinder or group flags, and closes.
    ''' </summary>
    Private Sub Conferma()
        Dim codcil As String = ""
        Dim riga As String = ""
        Dim bPrenotaRigaSuccessiva As Boolean
        Dim trovato As Boolean = False
        Dim bri As Boolean = True
        Dim avanti As Integer = 0
        Dim nc As String = ""
        ' Boxes are read in index order, and hidden rows were cleared by FillVideo so they add
        ' nothing. Example: segments RM, 050 and 0100 give RM0500100.
        For col = 1 To 10
            If col <= dato.PARAMETRO(0).NUM Then
                ' Only boxes of loaded parameters are checked. One empty box stops the loop and
                ' blocks confirmation.
                If lCode(col).Text.Equals("") Then
                    bri = False
                    Exit For
                End If
            End If

            codcil = codcil + lCode(col).Text

        Next


        If bri = False Then
            MessageBox.Show("Codice non completato", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If


        ' Producer, unit, price and quantity are fixed literals, and the article ID reuses the
        ' family ID.
        dato.ART.ID = dato.FAMIGLIA.ID
        dato.ART.Produttore = "MWOR"
        dato.ART.Codice = codcil
        dato.ART.Descrizione = Descrizione.Text

        dato.ART.Umisura = "PZ"
        dato.ART.Prezzo = "0"
        dato.ART.Quantita = "1"
        dato.ART.Icona = dato.FAMIGLIA.ICONA
        ' The symbol starts from the family's vector file and is refined by CercaSimbolo using the
        ' current selections.
        dato.ART.Simb_name = CercaSimbolo(dato.FAMIGLIA.SIMBOLO)

        dato.ART.id_fam = dato.FAMIGLIA.ID.ToString
        dato.ART.paramConfigurati = dato.SelezioniToString()
        bConferma = True

        ' Cylinder mode: NumeroDiCIlindro 1 to 3 picks the global code/description pair and the
        ' grid row to fill, with the row index being the stored row number minus 2. Code goes to
        ' column 0 and description to column 3, and columns 0 to 3 turn yellow before this form
        ' and SelezionaCilindro close. Any other number writes nothing.
        If InSelezioneCilindro = True Then
            Select Case NumeroDiCIlindro
                Case 1
                    CylinderCatalog.CodiceCilindroSelezionato1 = codcil
                    CylinderCatalog.DescrizioneCilindroSelezionato1 = Descrizione.Text
                    FormCheMiHaApertoVir(0, RigaCilindroscelto1 - 2).Value = CylinderCatalog.CodiceCilindroSelezionato1
                    FormCheMiHaApertoVir(3, RigaCilindroscelto1 - 2).Value = CylinderCatalog.DescrizioneCilindroSelezionato1
                    FormCheMiHaApertoVir(0, RigaCilindroscelto1 - 2).Style.BackColor = Color.Yellow
                    FormCheMiHaApertoVir(1, RigaCilindroscelto1 - 2).Style.BackColor = Color.Yellow
                    FormCheMiHaApertoVir(2, RigaCilindroscelto1 - 2).Style.BackColor = Color.Yellow
                    FormCheMiHaApertoVir(3, RigaCilindroscelto1 - 2).Style.BackColor = Color.Yellow
                    Me.Close()
                    SelezionaCilindro.Close()
                Case 2

                    CylinderCatalog.CodiceCilindroSelezionato2 = codcil
                    CylinderCatalog.DescrizioneCilindroSelezionato2 = Descrizione.Text
                    FormCheMiHaApertoVir(0, RigaCilindroScelto2 - 2).Value = CylinderCatalog.CodiceCilindroSelezionato2
                    FormCheMiHaApertoVir(3, RigaCilindroScelto2 - 2).Value = CylinderCatalog.DescrizioneCilindroSelezionato2
                    FormCheMiHaApertoVir(0, RigaCilindroScelto2 - 2).Style.BackColor = Color.Yellow
                    FormCheMiHaApertoVir(1, RigaCilindroScelto2 - 2).Style.BackColor = Color.Yellow
                    FormCheMiHaApertoVir(2, RigaCilindroScelto2 - 2).Style.BackColor = Color.Yellow
                    FormCheMiHaApertoVir(3, RigaCilindroScelto2 - 2).Style.BackColor = Color.Yellow

                    Me.Close()
                    SelezionaCilindro.Close()
                Case 3
                    CylinderCatalog.CodiceCilindroSelezionato3 = codcil
                    CylinderCatalog.DescrizioneCilindroSelezionato3 = Descrizione.Text
                    FormCheMiHaApertoVir(0, RigaCilindroScelto3 - 2).Value = CylinderCatalog.CodiceCilindroSelezionato3
                    FormCheMiHaApertoVir(3, RigaCilindroScelto3 - 2).Value = CylinderCatalog.DescrizioneCilindroSelezionato3
                    FormCheMiHaApertoVir(0, RigaCilindroScelto3 - 2).Style.BackColor = Color.Yellow
                    FormCheMiHaApertoVir(1, RigaCilindroScelto3 - 2).Style.BackColor = Color.Yellow
                    FormCheMiHaApertoVir(2, RigaCilindroScelto3 - 2).Style.BackColor = Color.Yellow
                    FormCheMiHaApertoVir(3, RigaCilindroScelto3 - 2).Style.BackColor = Color.Yellow

                    Me.Close()
                    SelezionaCilindro.Close()

            End Select


        End If


        'FASE 1
        If InSelezioneGruppo = True Then
            ' Phase one: ColonnaSelezioneGruppo 3 to 12 maps to CodiceCompSelezionato1 to 10
            ' (column minus 2). Code goes to row 1 and description to row 2 of that grid column.
            ' Columns outside 3 to 12 update nothing.
            If InSelezioneOne = False Then
                Select Case ColonnaSelezioneGruppo
                    Case 3
                        CodiceCompSelezionato1 = codcil
                        DescrizioneCompSelezionato1 = Descrizione.Text
                        FormCheMiHaApertoVir(ColonnaSelezioneGruppo, 1).Value = codcil
                        FormCheMiHaApertoVir(ColonnaSelezioneGruppo, 2).Value = Descrizione.Text


                    Case 4
                        CodiceCompSelezionato2 = codcil
                        DescrizioneCompSelezionato2 = Descrizione.Text
                        FormCheMiHaApertoVir(ColonnaSelezioneGruppo, 1).Value = codcil
                        FormCheMiHaApertoVir(ColonnaSelezioneGruppo, 2).Value = Descrizione.Text

                    Case 5
                        CodiceCompSelezionato3 = codcil
                        DescrizioneCompSelezionato3 = Descrizione.Text
                        FormCheMiHaApertoVir(ColonnaSelezioneGruppo, 1).Value = codcil
                        FormCheMiHaApertoVir(ColonnaSelezioneGruppo, 2).Value = Descrizione.Text

                    Case 6
                        CodiceCompSelezionato4 = codcil
                        DescrizioneCompSelezionato4 = Descrizione.Text
                        FormCheMiHaApertoVir(ColonnaSelezioneGruppo, 1).Value = codcil
                        FormCheMiHaApertoVir(ColonnaSelezioneGruppo, 2).Value = Descrizione.Text

                    Case 7
                        CodiceCompSelezionato5 = codcil
                        DescrizioneCompSelezionato5 = Descrizione.Text
                        FormCheMiHaApertoVir(ColonnaSelezioneGruppo, 1).Value = codcil
                        FormCheMiHaApertoVir(ColonnaSelezioneGruppo, 2).Value = Descrizione.Text

                    Case 8
                        CodiceCompSelezionato6 = codcil
                        DescrizioneCompSelezionato6 = Descrizione.Text
                        FormCheMiHaApertoVir(ColonnaSelezioneGruppo, 1).Value = codcil
                        FormCheMiHaApertoVir(ColonnaSelezioneGruppo, 2).Value = Descrizione.Text

                    Case 9
                        CodiceCompSelezionato7 = codcil
                        DescrizioneCompSelezionato7 = Descrizione.Text
                        FormCheMiHaApertoVir(ColonnaSelezioneGruppo, 1).Value = codcil
                        FormCheMiHaApertoVir(ColonnaSelezioneGruppo, 2).Value = Descrizione.Text

                    Case 10
                        CodiceCompSelezionato8 = codcil
                        DescrizioneCompSelezionato8 = Descrizione.Text
                        FormCheMiHaApertoVir(ColonnaSelezioneGruppo, 1).Value = codcil
                        FormCheMiHaApertoVir(ColonnaSelezioneGruppo, 2).Value = Descrizione.Text

                    Case 11
                        CodiceCompSelezionato9 = codcil
                        DescrizioneCompSelezionato9 = Descrizione.Text
                        FormCheMiHaApertoVir(ColonnaSelezioneGruppo, 1).Value = codcil
                        FormCheMiHaApertoVir(ColonnaSelezioneGruppo, 2).Value = Descrizione.Text

                    Case 12
                        CodiceCompSelezionato10 = codcil
                        DescrizioneCompSelezionato10 = Descrizione.Text
                        FormCheMiHaApertoVir(ColonnaSelezioneGruppo, 1).Value = codcil
                        FormCheMiHaApertoVir(ColonnaSelezioneGruppo, 2).Value = Descrizione.Text


                End Select

            Else
                'FASE 2
                Dim Conta As Integer = 0
                Dim avl As Integer
                ' Phase two: Conta counts the non-empty entries in
                ' gruppiClasse1.ComposizioneGruppo(1..10).
                For j = 1 To 10
                    If gruppiClasse1.ComposizioneGruppo(j) <> "" Then
                        Conta += 1
                    End If
                Next

                ' The configured article becomes component 1, in grid column 3.
                CodiceCompSelezionato1 = codcil
                DescrizioneCompSelezionato1 = Descrizione.Text
                FormCheMiHaApertoVir(3, 1).Value = codcil
                FormCheMiHaApertoVir(3, 2).Value = Descrizione.Text

                ' The remaining Conta - 1 components, in columns 4 onward, are marked with ****.
                ' For example, Conta 4 fills columns 4, 5 and 6, while Conta 1 or 0 runs no
                ' iteration.
                For san = 4 To 3 + Conta - 1
                    Select Case san
                        Case 4
                            CodiceCompSelezionato2 = "****"
                            DescrizioneCompSelezionato2 = "****"
                            FormCheMiHaApertoVir(4, 1).Value = "****"
                            FormCheMiHaApertoVir(4, 2).Value = "****"

                        Case 5
                            CodiceCompSelezionato3 = "****"
                            DescrizioneCompSelezionato3 = "****"
                            FormCheMiHaApertoVir(5, 1).Value = "****"
                            FormCheMiHaApertoVir(5, 2).Value = "****"

                        Case 6
                            CodiceCompSelezionato4 = "****"
                            DescrizioneCompSelezionato4 = "****"
                            FormCheMiHaApertoVir(6, 1).Value = "****"
                            FormCheMiHaApertoVir(6, 2).Value = "****"

                        Case 7
                            CodiceCompSelezionato5 = "****"
                            DescrizioneCompSelezionato5 = "****"
                            FormCheMiHaApertoVir(7, 1).Value = "****"
                            FormCheMiHaApertoVir(7, 2).Value = "****"

                        Case 8
                            CodiceCompSelezionato6 = "****"
                            DescrizioneCompSelezionato6 = "****"
                            FormCheMiHaApertoVir(8, 1).Value = "****"
                            FormCheMiHaApertoVir(8, 2).Value = "****"

                        Case 9
                            CodiceCompSelezionato7 = "****"
                            DescrizioneCompSelezionato7 = "****"
                            FormCheMiHaApertoVir(9, 1).Value = "****"
                            FormCheMiHaApertoVir(9, 2).Value = "****"

                        Case 10
                            CodiceCompSelezionato8 = "****"
                            DescrizioneCompSelezionato8 = "****"
                            FormCheMiHaApertoVir(10, 1).Value = "****"
                            FormCheMiHaApertoVir(10, 2).Value = "****"

                        Case 11
                            CodiceCompSelezionato9 = "****"
                            DescrizioneCompSelezionato9 = "****"
                            FormCheMiHaApertoVir(11, 1).Value = "****"
                            FormCheMiHaApertoVir(11, 2).Value = "****"

                        Case 12
                            CodiceCompSelezionato10 = "****"
                            DescrizioneCompSelezionato10 = "****"
                            FormCheMiHaApertoVir(12, 1).Value = "****"
                            FormCheMiHaApertoVir(12, 2).Value = "****"

                    End Select
                Next

            End If
            ' Group mode closes both forms here. The final Me.Close also covers the cylinder case
            ' and the case with neither flag set.
            Me.Close()
            SelezionaCilindro.Close()
        End If

        Me.Close()

    End Sub

    Private Sub Titolo_Click(sender As System.Object, e As System.EventArgs) Handles Titolo.Click

    End Sub
End Class
