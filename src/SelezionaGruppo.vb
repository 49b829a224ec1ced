' Reacts to a click on the first grid by storing the chosen group, family, tube diameter and
' per-slot component choices in shared variables, then rebuilding that grid from them. The rebuilt
' grid has a heading row, a row of current choices and, when any slot has a chosen code, a row of
' descriptions. Those descriptions come from an OleDb lookup by article code, in a table picked by
' the language in use. When the click falls on a column past the third once a group is chosen, a
' second grid lists the codes and descriptions read from CodiciComp and DescrizioneCompc after
' EstraiComponentiDaRadiceFamiglia runs, with an image column added. Shared selection values are
' then set and SelArticoliVirtuale is shown.
Partial Public Class SelezionaGruppo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles one click from start to finish: it updates the shared selection, rebuilds grid 1
    ''' from it, and may fill grid 2 and show SelArticoliVirtuale. A click on row 0 or a header
    ''' skips the selection update but still rebuilds the grid from what is already stored, so it
    ''' simply redisplays the current state.
    ''' </summary>
    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick


        ' Grid 2 is emptied and hidden first, so a click that never reaches the candidate listing
        ' further down leaves no stale list on screen.
        DataGridView2.RowCount = 1
        DataGridView2.Visible = False

        Dim conta As Integer
        Dim riga As Integer
        Dim colo As Integer
        Dim ii As Integer
        Dim contariga As Long
        Dim decimali As Integer

        Dim conta1 As Integer
        Dim myconn As OleDb.OleDbConnection
        Dim mycomm As OleDb.OleDbCommand
        Dim mystringSql As String
        Dim tabella As String
        Dim primaVolta As Boolean
        Dim DovrebbeEsserequi As String = ""

        Dim myreader1 As OleDb.OleDbDataReader
        Dim TestoLavoro As String
        Dim ColId As Long


        ' colo and riga drive everything below. colo chooses between starting a new group row (0
        ' to 2) and working on a component slot (3 to 12), and riga chooses the grid row the
        ' values are read from.
        colo = e.ColumnIndex
        riga = e.RowIndex

        ' A "****" in row 1 of the clicked column blocks the click, whether it lands on row 0 or
        ' row 1. AndAlso short-circuits, so a cell is read only when the click is on row 0 or
        ' row 1, and row 1 must then hold a value in this column.
        If (riga = 1 AndAlso DataGridView1.Item(colo, riga).Value.ToString = "****") OrElse (riga = 0 AndAlso DataGridView1.Item(colo, 1).Value.ToString = "****") Then
            Exit Sub
        End If

        ' ColonnaSelezioneGruppo holds the column of the last click that got past the marker
        ' check, whatever row it was on and whether or not a case below matches.
        ColonnaSelezioneGruppo = colo

        If riga > 0 Then
            Select Case colo
                ' A click on the group, family or diameter cell of a row starts a new selection.
                ' Those three cells become the chosen group, and every per-slot value is cleared
                ' so nothing from an earlier group survives. That covers both the Comp/DescComp
                ' set and the CodiceCompSelezionato/DescrizioneCompSelezionato set.
                Case 0 To 2
                    ii = 0
                    GruppoScelto = DataGridView1.Item(ii, riga).Value.ToString

                    ii = ii + 1
                    FamigliaScelta = DataGridView1.Item(ii, riga).Value.ToString

                    ii = ii + 1
                    ' Int floors the numeric value of the cell text, so a cell holding 25.7 gives
                    ' 25, and text that cannot be read as a number raises an error.
                    TuboScelto = Int(DataGridView1.Item(ii, riga).Value.ToString)
                    Comp1Scelto = ""
                    Comp2Scelto = ""
                    Comp3Scelto = ""
                    Comp4Scelto = ""
                    Comp5Scelto = ""
                    Comp6Scelto = ""
                    Comp7Scelto = ""
                    Comp8Scelto = ""
                    Comp9Scelto = ""
                    Comp10Scelto = ""
                    DescComp1Scelto = ""
                    DescComp2Scelto = ""
                    DescComp3Scelto = ""
                    DescComp4Scelto = ""
                    DescComp5Scelto = ""
                    DescComp6Scelto = ""
                    DescComp7Scelto = ""
                    DescComp8Scelto = ""
                    DescComp9Scelto = ""
                    DescComp10Scelto = ""
                    CodiceCompSelezionato1 = ""
                    CodiceCompSelezionato2 = ""
                    CodiceCompSelezionato3 = ""
                    CodiceCompSelezionato4 = ""
                    CodiceCompSelezionato5 = ""
                    CodiceCompSelezionato6 = ""
                    CodiceCompSelezionato7 = ""
                    CodiceCompSelezionato8 = ""
                    CodiceCompSelezionato9 = ""
                    CodiceCompSelezionato10 = ""
                    DescrizioneCompSelezionato1 = ""
                    DescrizioneCompSelezionato2 = ""
                    DescrizioneCompSelezionato3 = ""
                    DescrizioneCompSelezionato4 = ""
                    DescrizioneCompSelezionato5 = ""
                    DescrizioneCompSelezionato6 = ""
                    DescrizioneCompSelezionato7 = ""
                    DescrizioneCompSelezionato8 = ""
                    DescrizioneCompSelezionato9 = ""
                    DescrizioneCompSelezionato10 = ""


                ' A component column keeps the current selection and only refreshes the
                ' descriptions. A column index past 12 matches no case, so nothing changes here.
                Case 3 To 12
                    ' If no group has been chosen yet, the clicked row supplies it. The slot
                    ' choices are not cleared here, unlike the path for columns 0 to 2.
                    If GruppoScelto = "" Then
                        ii = 0
                        GruppoScelto = DataGridView1.Item(ii, riga).Value.ToString

                        ii = ii + 1
                        FamigliaScelta = DataGridView1.Item(ii, riga).Value.ToString

                        ii = ii + 1
                        TuboScelto = Int(DataGridView1.Item(ii, riga).Value.ToString)
                    End If

                    ' One connection serves all ten lookups below. Each reader is closed before
                    ' the next command runs on it.
                    mystringSql = Connessioni.DaiConnessioneCalreVan()
                    myconn = New OleDb.OleDbConnection(mystringSql)
                    myconn.Open()


                    ' For each slot with a chosen code, its long description is looked up. Slots 2
                    ' to 10 repeat this block with their own variables.
                    If Comp1Scelto <> "" Then
                        mystringSql = ""
                        ' The table name is B00 plus the first character of LinguaInUso, so a
                        ' language value starting with E reads table B00E. Only the article code
                        ' is passed as a parameter.
                        tabella = "B00" & Mid(LinguaInUso, 1, 1)

                        mystringSql = mystringSql & " SELECT * "
                        mystringSql = mystringSql & " from  " & tabella & " where cod_art=?"
                        ' OleDb binds ? placeholders by position, so the parameter name given
                        ' below plays no part in matching.
                        mycomm = New OleDb.OleDbCommand(mystringSql, myconn)
                        mycomm.Parameters.AddWithValue("@cod_art", Comp1Scelto)
                        myreader1 = mycomm.ExecuteReader()

                        ' If no row matches, DescComp1Scelto keeps whatever it held before. If
                        ' several rows match, the last one read wins. A DBNull description becomes
                        ' an empty string.
                        While myreader1.Read()
                            DescComp1Scelto = ""
                            If Not IsDBNull(myreader1("descri_lunga")) Then
                                DescComp1Scelto = myreader1("descri_lunga")
                            End If
                            DovrebbeEsserequi = myreader1("id_art")
                        End While
                        TestoLavoro = ""
                        myreader1.Close()
                    End If

                    ' Slot 2: the same lookup, writing DescComp2Scelto.
                    If Comp2Scelto <> "" Then
                        mystringSql = ""
                        tabella = "B00" & Mid(LinguaInUso, 1, 1)

                        mystringSql = mystringSql & " SELECT * "
                        mystringSql = mystringSql & " from  " & tabella & " where cod_art=?"
                        mycomm = New OleDb.OleDbCommand(mystringSql, myconn)
                        mycomm.Parameters.AddWithValue("@cod_art", Comp2Scelto)
                        myreader1 = mycomm.ExecuteReader()

                        While myreader1.Read()
                            DescComp2Scelto = ""
                            If Not IsDBNull(myreader1("descri_lunga")) Then
                                DescComp2Scelto = myreader1("descri_lunga")
                            End If
                            DovrebbeEsserequi = myreader1("id_art")
                        End While
                        TestoLavoro = ""
                        myreader1.Close()
                    End If

                    If Comp3Scelto <> "" Then
                        mystringSql = ""
                        tabella = "B00" & Mid(LinguaInUso, 1, 1)

                        mystringSql = mystringSql & " SELECT * "
                        mystringSql = mystringSql & " from  " & tabella & " where cod_art=?"
                        mycomm = New OleDb.OleDbCommand(mystringSql, myconn)
                        mycomm.Parameters.AddWithValue("@cod_art", Comp3Scelto)
                        myreader1 = mycomm.ExecuteReader()

                        While myreader1.Read()
                            DescComp3Scelto = ""
                            If Not IsDBNull(myreader1("descri_lunga")) Then
                                DescComp3Scelto = myreader1("descri_lunga")
                            End If
                            DovrebbeEsserequi = myreader1("id_art")
                        End While
                        TestoLavoro = ""
                        myreader1.Close()
                    End If

                    If Comp4Scelto <> "" Then
                        mystringSql = ""
                        tabella = "B00" & Mid(LinguaInUso, 1, 1)

                        mystringSql = mystringSql & " SELECT * "
                        mystringSql = mystringSql & " from  " & tabella & " where cod_art=?"
                        mycomm = New OleDb.OleDbCommand(mystringSql, myconn)
                        mycomm.Parameters.AddWithValue("@cod_art", Comp4Scelto)
                        myreader1 = mycomm.ExecuteReader()

                        While myreader1.Read()
                            DescComp4Scelto = ""
                            If Not IsDBNull(myreader1("descri_lunga")) Then
                                DescComp4Scelto = myreader1("descri_lunga")
                            End If
                            DovrebbeEsserequi = myreader1("id_art")
                        End While
                        TestoLavoro = ""
                        myreader1.Close()
                    End If

                    If Comp5Scelto <> "" Then
                        mystringSql = ""
                        tabella = "B00" & Mid(LinguaInUso, 1, 1)

                        mystringSql = mystringSql & " SELECT * "
                        mystringSql = mystringSql & " from  " & tabella & " where cod_art=?"
                        mycomm = New OleDb.OleDbCommand(mystringSql, myconn)
                        mycomm.Parameters.AddWithValue("@cod_art", Comp5Scelto)
                        myreader1 = mycomm.ExecuteReader()

                        While myreader1.Read()
                            DescComp5Scelto = ""
                            If Not IsDBNull(myreader1("descri_lunga")) Then
                                DescComp5Scelto = myreader1("descri_lunga")
                            End If
                            DovrebbeEsserequi = myreader1("id_art")
                        End While
                        TestoLavoro = ""
                        myreader1.Close()
                    End If

                    If Comp6Scelto <> "" Then
                        mystringSql = ""
                        tabella = "B00" & Mid(LinguaInUso, 1, 1)

                        mystringSql = mystringSql & " SELECT * "
                        mystringSql = mystringSql & " from  " & tabella & " where cod_art=?"
                        mycomm = New OleDb.OleDbCommand(mystringSql, myconn)
                        mycomm.Parameters.AddWithValue("@cod_art", Comp6Scelto)
                        myreader1 = mycomm.ExecuteReader()

                        While myreader1.Read()
                            DescComp6Scelto = ""
                            If Not IsDBNull(myreader1("descri_lunga")) Then
                                DescComp6Scelto = myreader1("descri_lunga")
                            End If
                            DovrebbeEsserequi = myreader1("id_art")
                        End While
                        TestoLavoro = ""
                        myreader1.Close()
                    End If

                    If Comp7Scelto <> "" Then
                        mystringSql = ""
                        tabella = "B00" & Mid(LinguaInUso, 1, 1)

                        mystringSql = mystringSql & " SELECT * "
                        mystringSql = mystringSql & " from  " & tabella & " where cod_art=?"
                        mycomm = New OleDb.OleDbCommand(mystringSql, myconn)
                        mycomm.Parameters.AddWithValue("@cod_art", Comp7Scelto)
                        myreader1 = mycomm.ExecuteReader()

                        While myreader1.Read()
                            DescComp7Scelto = ""
                            If Not IsDBNull(myreader1("descri_lunga")) Then
                                DescComp7Scelto = myreader1("descri_lunga")
                            End If
                            DovrebbeEsserequi = myreader1("id_art")
                        End While
                        TestoLavoro = ""
                        myreader1.Close()
                    End If

                    If Comp8Scelto <> "" Then
                        mystringSql = ""
                        tabella = "B00" & Mid(LinguaInUso, 1, 1)

                        mystringSql = mystringSql & " SELECT * "
                        mystringSql = mystringSql & " from  " & tabella & " where cod_art=?"
                        mycomm = New OleDb.OleDbCommand(mystringSql, myconn)
                        mycomm.Parameters.AddWithValue("@cod_art", Comp8Scelto)
                        myreader1 = mycomm.ExecuteReader()

                        While myreader1.Read()
                            DescComp8Scelto = ""
                            If Not IsDBNull(myreader1("descri_lunga")) Then
                                DescComp8Scelto = myreader1("descri_lunga")
                            End If
                            DovrebbeEsserequi = myreader1("id_art")
                        End While
                        TestoLavoro = ""
                        myreader1.Close()
                    End If

                    If Comp9Scelto <> "" Then
                        mystringSql = ""
                        tabella = "B00" & Mid(LinguaInUso, 1, 1)

                        mystringSql = mystringSql & " SELECT * "
                        mystringSql = mystringSql & " from  " & tabella & " where cod_art=?"
                        mycomm = New OleDb.OleDbCommand(mystringSql, myconn)
                        mycomm.Parameters.AddWithValue("@cod_art", Comp9Scelto)
                        myreader1 = mycomm.ExecuteReader()

                        While myreader1.Read()
                            DescComp9Scelto = ""
                            If Not IsDBNull(myreader1("descri_lunga")) Then
                                DescComp9Scelto = myreader1("descri_lunga")
                            End If
                            DovrebbeEsserequi = myreader1("id_art")
                        End While
                        TestoLavoro = ""
                        myreader1.Close()
                    End If

                    ' Slot 10: the same lookup, writing DescComp10Scelto.
                    If Comp10Scelto <> "" Then
                        mystringSql = ""
                        tabella = "B00" & Mid(LinguaInUso, 1, 1)

                        mystringSql = mystringSql & " SELECT * "
                        mystringSql = mystringSql & " from  " & tabella & " where cod_art=?"
                        mycomm = New OleDb.OleDbCommand(mystringSql, myconn)
                        mycomm.Parameters.AddWithValue("@cod_art", Comp10Scelto)
                        myreader1 = mycomm.ExecuteReader()

                        While myreader1.Read()
                            DescComp10Scelto = ""
                            If Not IsDBNull(myreader1("descri_lunga")) Then
                                DescComp10Scelto = myreader1("descri_lunga")
                            End If
                            DovrebbeEsserequi = myreader1("id_art")
                        End While
                        TestoLavoro = ""
                        myreader1.Close()
                    End If


                    ' The connection is closed only after every slot's reader has been closed.
                    myconn.Close()

            End Select

        End If
        ' conta is the number of non-empty slots in the group composition, from 0 to 10. It sets
        ' how many component columns grid 1 gets below, 3 + conta.
        conta = 0
        For ii = 1 To 10
            If gruppiClasse1.ComposizioneGruppo(ii) <> "" Then
                conta = conta + 1
            End If
        Next ii


        ' Grid 1 and its caption are widened to the form width less 50 and hidden while they are
        ' rebuilt. Refresh repaints the form before the rows are refilled.
        DataGridView1.Width = Me.Width - 50
        Label19.Width = Me.Width - 50
        Label19.Visible = False
        DataGridView1.RowCount = 1
        DataGridView1.Visible = False
        Me.Refresh()

        ' These parallel arrays, one per grid column plus SchedaTecInCorso, hold the rows to
        ' display. Index 0 is never used. Each new row grows every array by one with ReDim
        ' Preserve, which keeps them all the same length and keeps earlier rows.
        Dim GruppoInCorso(0) As String
        Dim FamigliaInCorso(0) As String
        Dim DiametroInCorso(0) As String
        Dim Comp1InCorso(0) As String
        Dim Comp2InCorso(0) As String
        Dim Comp3InCorso(0) As String
        Dim Comp4InCorso(0) As String
        Dim Comp5InCorso(0) As String
        Dim Comp6InCorso(0) As String
        Dim Comp7InCorso(0) As String
        Dim Comp8InCorso(0) As String
        Dim Comp9InCorso(0) As String
        Dim Comp10InCorso(0) As String

        Dim SchedaTecInCorso(0) As String

        ' Row 1 is the heading row.
        contariga = 0
        contariga = contariga + 1
        ReDim Preserve GruppoInCorso(contariga)
        ReDim Preserve FamigliaInCorso(contariga)
        ReDim Preserve DiametroInCorso(contariga)
        ReDim Preserve Comp1InCorso(contariga)
        ReDim Preserve Comp2InCorso(contariga)
        ReDim Preserve Comp3InCorso(contariga)
        ReDim Preserve Comp4InCorso(contariga)
        ReDim Preserve Comp5InCorso(contariga)
        ReDim Preserve Comp6InCorso(contariga)
        ReDim Preserve Comp7InCorso(contariga)
        ReDim Preserve Comp8InCorso(contariga)
        ReDim Preserve Comp9InCorso(contariga)
        ReDim Preserve Comp10InCorso(contariga)

        ReDim Preserve SchedaTecInCorso(contariga)


        ' Headings come from DaiLingua with the given default text. A component column heading is
        ' the Seleziona text, a space and the slot's composition name. For an empty slot it stays
        ' Nothing.
        GruppoInCorso(contariga) = DaiLingua(Testo0147, "Gruppo")
        FamigliaInCorso(contariga) = DaiLingua(Testo0148, "Famiglia")
        DiametroInCorso(contariga) = DaiLingua(Testo0149, "DIametro interno tubo")
        If gruppiClasse1.ComposizioneGruppo(1) <> "" Then
            Comp1InCorso(contariga) = DaiLingua(Testo0224, "Seleziona") & " " & gruppiClasse1.ComposizioneGruppo(1)
        End If
        If gruppiClasse1.ComposizioneGruppo(2) <> "" Then
            Comp2InCorso(contariga) = DaiLingua(Testo0224, "Seleziona") & " " & gruppiClasse1.ComposizioneGruppo(2)
        End If
        If gruppiClasse1.ComposizioneGruppo(3) <> "" Then
            Comp3InCorso(contariga) = DaiLingua(Testo0224, "Seleziona") & " " & gruppiClasse1.ComposizioneGruppo(3)
        End If
        If gruppiClasse1.ComposizioneGruppo(4) <> "" Then
            Comp4InCorso(contariga) = DaiLingua(Testo0224, "Seleziona") & " " & gruppiClasse1.ComposizioneGruppo(4)
        End If
        If gruppiClasse1.ComposizioneGruppo(5) <> "" Then
            Comp5InCorso(contariga) = DaiLingua(Testo0224, "Seleziona") & " " & gruppiClasse1.ComposizioneGruppo(5)
        End If
        If gruppiClasse1.ComposizioneGruppo(6) <> "" Then
            Comp6InCorso(contariga) = DaiLingua(Testo0224, "Seleziona") & " " & gruppiClasse1.ComposizioneGruppo(6)
        End If
        If gruppiClasse1.ComposizioneGruppo(7) <> "" Then
            Comp7InCorso(contariga) = DaiLingua(Testo0224, "Seleziona") & " " & gruppiClasse1.ComposizioneGruppo(7)
        End If
        If gruppiClasse1.ComposizioneGruppo(8) <> "" Then
            Comp8InCorso(contariga) = DaiLingua(Testo0224, "Seleziona") & " " & gruppiClasse1.ComposizioneGruppo(8)
        End If
        If gruppiClasse1.ComposizioneGruppo(9) <> "" Then
            Comp9InCorso(contariga) = DaiLingua(Testo0224, "Seleziona") & " " & gruppiClasse1.ComposizioneGruppo(9)
        End If
        If gruppiClasse1.ComposizioneGruppo(10) <> "" Then
            Comp10InCorso(contariga) = DaiLingua(Testo0224, "Seleziona") & " " & gruppiClasse1.ComposizioneGruppo(10)
        End If

        ' Row 2 holds the current selection.
        contariga = contariga + 1
        ReDim Preserve GruppoInCorso(contariga)
        ReDim Preserve FamigliaInCorso(contariga)
        ReDim Preserve DiametroInCorso(contariga)
        ReDim Preserve Comp1InCorso(contariga)
        ReDim Preserve Comp2InCorso(contariga)
        ReDim Preserve Comp3InCorso(contariga)
        ReDim Preserve Comp4InCorso(contariga)
        ReDim Preserve Comp5InCorso(contariga)
        ReDim Preserve Comp6InCorso(contariga)
        ReDim Preserve Comp7InCorso(contariga)
        ReDim Preserve Comp8InCorso(contariga)
        ReDim Preserve Comp9InCorso(contariga)
        ReDim Preserve Comp10InCorso(contariga)

        ReDim Preserve SchedaTecInCorso(contariga)

        ' Row 2 is filled from the shared selection, not from the clicked row. After a component
        ' click it therefore still shows the group chosen earlier.
        GruppoInCorso(contariga) = GruppoScelto
        FamigliaInCorso(contariga) = FamigliaScelta
        ' The diameter is formatted with no decimals, a leading digit, no parentheses for
        ' negatives and digit grouping. So 25 shows as 25, and 1200 shows as 1,200 in a culture
        ' that groups with commas.
        DiametroInCorso(contariga) = FormatNumber(TuboScelto, 0, True, False, True)


        ' primaVolta ends up True when at least one slot has a chosen code. That decides whether a
        ' description row is added.
        primaVolta = False

        ' Each non-empty slot shows its composition name until a code is chosen.
        ' CodiceCompSelezionato1 is checked after Comp1Scelto, so when both are set it is the one
        ' shown. Slots 2 to 10 follow the same order.
        If gruppiClasse1.ComposizioneGruppo(1) <> "" Then
            Comp1InCorso(contariga) = gruppiClasse1.ComposizioneGruppo(1)
            If Comp1Scelto <> "" Then
                Comp1InCorso(contariga) = Comp1Scelto
                primaVolta = True
            End If
            If CodiceCompSelezionato1 <> "" Then
                Comp1InCorso(contariga) = CodiceCompSelezionato1
                primaVolta = True
            End If
        End If

        If gruppiClasse1.ComposizioneGruppo(2) <> "" Then
            Comp2InCorso(contariga) = gruppiClasse1.ComposizioneGruppo(2)
            If Comp2Scelto <> "" Then
                Comp2InCorso(contariga) = Comp2Scelto
                primaVolta = True
            End If
            If CodiceCompSelezionato2 <> "" Then
                Comp2InCorso(contariga) = CodiceCompSelezionato2
                primaVolta = True
            End If
        End If

        If gruppiClasse1.ComposizioneGruppo(3) <> "" Then
            Comp3InCorso(contariga) = gruppiClasse1.ComposizioneGruppo(3)
            If Comp3Scelto <> "" Then
                Comp3InCorso(contariga) = Comp3Scelto
                primaVolta = True
            End If
            If CodiceCompSelezionato3 <> "" Then
                Comp3InCorso(contariga) = CodiceCompSelezionato3
                primaVolta = True
            End If
        End If

        If gruppiClasse1.ComposizioneGruppo(4) <> "" Then
            Comp4InCorso(contariga) = gruppiClasse1.ComposizioneGruppo(4)
            If Comp4Scelto <> "" Then
                Comp4InCorso(contariga) = Comp4Scelto
                primaVolta = True
            End If
            If CodiceCompSelezionato4 <> "" Then
                Comp4InCorso(contariga) = CodiceCompSelezionato4
                primaVolta = True
            End If
        End If

        If gruppiClasse1.ComposizioneGruppo(5) <> "" Then
            Comp5InCorso(contariga) = gruppiClasse1.ComposizioneGruppo(5)
            If Comp5Scelto <> "" Then
                Comp5InCorso(contariga) = Comp5Scelto
                primaVolta = True
            End If
            If CodiceCompSelezionato5 <> "" Then
                Comp5InCorso(contariga) = CodiceCompSelezionato5
                primaVolta = True
            End If
        End If

        If gruppiClasse1.ComposizioneGruppo(6) <> "" Then
            Comp6InCorso(contariga) = gruppiClasse1.ComposizioneGruppo(6)
            If Comp6Scelto <> "" Then
                Comp6InCorso(contariga) = Comp6Scelto
                primaVolta = True
            End If
            If CodiceCompSelezionato6 <> "" Then
                Comp6InCorso(contariga) = CodiceCompSelezionato6
                primaVolta = True
            End If
        End If

        If gruppiClasse1.ComposizioneGruppo(7) <> "" Then
            Comp7InCorso(contariga) = gruppiClasse1.ComposizioneGruppo(7)
            If Comp7Scelto <> "" Then
                Comp7InCorso(contariga) = Comp7Scelto
                primaVolta = True
            End If
            If CodiceCompSelezionato7 <> "" Then
                Comp7InCorso(contariga) = CodiceCompSelezionato7
                primaVolta = True
            End If
        End If

        If gruppiClasse1.ComposizioneGruppo(8) <> "" Then
            Comp8InCorso(contariga) = gruppiClasse1.ComposizioneGruppo(8)
            If Comp8Scelto <> "" Then
                Comp8InCorso(contariga) = Comp8Scelto
                primaVolta = True
            End If
            If CodiceCompSelezionato8 <> "" Then
                Comp8InCorso(contariga) = CodiceCompSelezionato8
                primaVolta = True
            End If
        End If

        If gruppiClasse1.ComposizioneGruppo(9) <> "" Then
            Comp9InCorso(contariga) = gruppiClasse1.ComposizioneGruppo(9)
            If Comp9Scelto <> "" Then
                Comp9InCorso(contariga) = Comp9Scelto
                primaVolta = True
            End If
            If CodiceCompSelezionato9 <> "" Then
                Comp9InCorso(contariga) = CodiceCompSelezionato9
                primaVolta = True
            End If
        End If

        If gruppiClasse1.ComposizioneGruppo(10) <> "" Then
            Comp10InCorso(contariga) = gruppiClasse1.ComposizioneGruppo(10)
            If Comp10Scelto <> "" Then
                Comp10InCorso(contariga) = Comp10Scelto
                primaVolta = True
            End If
            If CodiceCompSelezionato10 <> "" Then
                Comp10InCorso(contariga) = CodiceCompSelezionato10
                primaVolta = True
            End If
        End If

        ' Row 3 is added only when some code was chosen. It holds the description under each code
        ' in row 2.
        If primaVolta = True Then

            contariga = contariga + 1
            ReDim Preserve GruppoInCorso(contariga)
            ReDim Preserve FamigliaInCorso(contariga)
            ReDim Preserve DiametroInCorso(contariga)
            ReDim Preserve Comp1InCorso(contariga)
            ReDim Preserve Comp2InCorso(contariga)
            ReDim Preserve Comp3InCorso(contariga)
            ReDim Preserve Comp4InCorso(contariga)
            ReDim Preserve Comp5InCorso(contariga)
            ReDim Preserve Comp6InCorso(contariga)
            ReDim Preserve Comp7InCorso(contariga)
            ReDim Preserve Comp8InCorso(contariga)
            ReDim Preserve Comp9InCorso(contariga)
            ReDim Preserve Comp10InCorso(contariga)

            ReDim Preserve SchedaTecInCorso(contariga)

            GruppoInCorso(contariga) = ""
            FamigliaInCorso(contariga) = ""
            DiametroInCorso(contariga) = ""


            ' Each description cell is first set empty, then overwritten in the same order as the
            ' code cell. DescrizioneCompSelezionato therefore wins over DescComp exactly when
            ' CodiceCompSelezionato won over Comp, so code and description always come from the
            ' same source.
            If gruppiClasse1.ComposizioneGruppo(1) <> "" Then
                Comp1InCorso(contariga) = ""
                If Comp1Scelto <> "" Then
                    Comp1InCorso(contariga) = DescComp1Scelto
                End If
                If CodiceCompSelezionato1 <> "" Then
                    Comp1InCorso(contariga) = DescrizioneCompSelezionato1
                End If
            End If

            If gruppiClasse1.ComposizioneGruppo(2) <> "" Then
                Comp2InCorso(contariga) = ""
                If Comp2Scelto <> "" Then
                    Comp2InCorso(contariga) = DescComp2Scelto
                End If
                If CodiceCompSelezionato2 <> "" Then
                    Comp2InCorso(contariga) = DescrizioneCompSelezionato2
                End If
            End If

            If gruppiClasse1.ComposizioneGruppo(3) <> "" Then
                Comp3InCorso(contariga) = ""
                If Comp3Scelto <> "" Then
                    Comp3InCorso(contariga) = DescComp3Scelto
                End If
                If CodiceCompSelezionato3 <> "" Then
                    Comp3InCorso(contariga) = DescrizioneCompSelezionato3
                End If
            End If

            If gruppiClasse1.ComposizioneGruppo(4) <> "" Then
                Comp4InCorso(contariga) = ""
                If Comp4Scelto <> "" Then
                    Comp4InCorso(contariga) = DescComp4Scelto
                End If
                If CodiceCompSelezionato4 <> "" Then
                    Comp4InCorso(contariga) = DescrizioneCompSelezionato4
                End If
            End If

            If gruppiClasse1.ComposizioneGruppo(5) <> "" Then
                Comp5InCorso(contariga) = ""
                If Comp5Scelto <> "" Then
                    Comp5InCorso(contariga) = DescComp5Scelto
                End If
                If CodiceCompSelezionato5 <> "" Then
                    Comp5InCorso(contariga) = DescrizioneCompSelezionato5
                End If
            End If

            If gruppiClasse1.ComposizioneGruppo(6) <> "" Then
                Comp6InCorso(contariga) = ""
                If Comp6Scelto <> "" Then
                    Comp6InCorso(contariga) = DescComp6Scelto
                End If
                If CodiceCompSelezionato6 <> "" Then
                    Comp6InCorso(contariga) = DescrizioneCompSelezionato6
                End If
            End If

            If gruppiClasse1.ComposizioneGruppo(7) <> "" Then
                Comp7InCorso(contariga) = ""
                If Comp7Scelto <> "" Then
                    Comp7InCorso(contariga) = DescComp7Scelto
                End If
                If CodiceCompSelezionato7 <> "" Then
                    Comp7InCorso(contariga) = DescrizioneCompSelezionato7
                End If
            End If

            If gruppiClasse1.ComposizioneGruppo(8) <> "" Then
                Comp8InCorso(contariga) = ""
                If Comp8Scelto <> "" Then
                    Comp8InCorso(contariga) = DescComp8Scelto
                End If
                If CodiceCompSelezionato8 <> "" Then
                    Comp8InCorso(contariga) = DescrizioneCompSelezionato8
                End If
            End If

            If gruppiClasse1.ComposizioneGruppo(9) <> "" Then
                Comp9InCorso(contariga) = ""
                If Comp9Scelto <> "" Then
                    Comp9InCorso(contariga) = DescComp9Scelto
                End If
                If CodiceCompSelezionato9 <> "" Then
                    Comp9InCorso(contariga) = DescrizioneCompSelezionato9
                End If
            End If

            If gruppiClasse1.ComposizioneGruppo(10) <> "" Then
                Comp10InCorso(contariga) = ""
                If Comp10Scelto <> "" Then
                    Comp10InCorso(contariga) = DescComp10Scelto
                End If
                If CodiceCompSelezionato10 <> "" Then
                    Comp10InCorso(contariga) = DescrizioneCompSelezionato10
                End If
            End If


        End If

        ' Grid 1 is cut back to a single row before the arrays are added to it as rows.
        DataGridView1.RowCount = 1
        ' AltezzaLivello starts at the caption's top and adds the height of each element placed,
        ' giving the top edge for grid 2.
        Dim PrimaColonna As Point = Label19.Location
        Dim AltezzaLivello As Single = PrimaColonna.Y

        ' contariga is at least 2 here, since rows 1 and 2 are always built, so this branch always
        ' runs.
        If contariga > 0 Then
            ' A trailing blank row is appended. Only the first four arrays are cleared explicitly;
            ' the others hold Nothing at the new index after ReDim Preserve.
            contariga = contariga + 1
            ReDim Preserve GruppoInCorso(contariga)
            ReDim Preserve FamigliaInCorso(contariga)
            ReDim Preserve DiametroInCorso(contariga)
            ReDim Preserve Comp1InCorso(contariga)
            ReDim Preserve Comp2InCorso(contariga)
            ReDim Preserve Comp3InCorso(contariga)
            ReDim Preserve Comp4InCorso(contariga)
            ReDim Preserve Comp5InCorso(contariga)
            ReDim Preserve Comp6InCorso(contariga)
            ReDim Preserve Comp7InCorso(contariga)
            ReDim Preserve Comp8InCorso(contariga)
            ReDim Preserve Comp9InCorso(contariga)
            ReDim Preserve Comp10InCorso(contariga)

            ReDim Preserve SchedaTecInCorso(contariga)

            GruppoInCorso(contariga) = ""
            FamigliaInCorso(contariga) = ""
            DiametroInCorso(contariga) = ""
            Comp1InCorso(contariga) = ""


            ' The caption shows the group heading text from row 1.
            Label19.Text = GruppoInCorso(1)
            Label19.Visible = True
            ' Rows are added in array order from index 1, so the heading row comes first.
            For ii = 1 To contariga
                ' The column count is the 3 fixed columns plus one per non-empty slot. With conta
                ' = 3 the grid has 6 columns, and each row takes group, family, diameter and Comp1
                ' to Comp3.
                DataGridView1.ColumnCount = 3 + conta
                Dim righe() As String = {}

                ' The row takes the component arrays 1 to conta in order. With conta = 0 no case
                ' matches and righe stays an empty array.
                Select Case conta
                    Case 1
                        Dim row0() As String = {GruppoInCorso(ii), FamigliaInCorso(ii),
                                                        DiametroInCorso(ii), Comp1InCorso(ii)
                                                        }
                        righe = row0
                    Case 2
                        Dim row0() As String = {GruppoInCorso(ii), FamigliaInCorso(ii),
                                                        DiametroInCorso(ii), Comp1InCorso(ii), Comp2InCorso(ii)
                                                        }
                        righe = row0
                    Case 3
                        Dim row0() As String = {GruppoInCorso(ii), FamigliaInCorso(ii),
                                                                       DiametroInCorso(ii), Comp1InCorso(ii), Comp2InCorso(ii),
                                                                       Comp3InCorso(ii)
                                                                       }
                        righe = row0
                    Case 4
                        Dim row0() As String = {GruppoInCorso(ii), FamigliaInCorso(ii),
                                                                       DiametroInCorso(ii), Comp1InCorso(ii), Comp2InCorso(ii),
                                                                       Comp3InCorso(ii), Comp4InCorso(ii)}
                        righe = row0
                    Case 5
                        Dim row0() As String = {GruppoInCorso(ii), FamigliaInCorso(ii),
                                                                       DiametroInCorso(ii), Comp1InCorso(ii), Comp2InCorso(ii),
                                                                       Comp3InCorso(ii), Comp4InCorso(ii), Comp5InCorso(ii)}
                        righe = row0
                    Case 6
                        Dim row0() As String = {GruppoInCorso(ii), FamigliaInCorso(ii),
                                                                       DiametroInCorso(ii), Comp1InCorso(ii), Comp2InCorso(ii),
                                                                       Comp3InCorso(ii), Comp4InCorso(ii), Comp5InCorso(ii),
                                                                       Comp6InCorso(ii)}
                        righe = row0
                    Case 7
                        Dim row0() As String = {GruppoInCorso(ii), FamigliaInCorso(ii),
                                                                       DiametroInCorso(ii), Comp1InCorso(ii), Comp2InCorso(ii),
                                                                       Comp3InCorso(ii), Comp4InCorso(ii), Comp5InCorso(ii),
                                                                       Comp6InCorso(ii), Comp7InCorso(ii)}
                        righe = row0
                    Case 8
                        Dim row0() As String = {GruppoInCorso(ii), FamigliaInCorso(ii),
                                                                       DiametroInCorso(ii), Comp1InCorso(ii), Comp2InCorso(ii),
                                                                       Comp3InCorso(ii), Comp4InCorso(ii), Comp5InCorso(ii),
                                                                       Comp6InCorso(ii), Comp7InCorso(ii), Comp8InCorso(ii)}
                        righe = row0
                    Case 9
                        Dim row0() As String = {GruppoInCorso(ii), FamigliaInCorso(ii),
                                                                       DiametroInCorso(ii), Comp1InCorso(ii), Comp2InCorso(ii),
                                                                       Comp3InCorso(ii), Comp4InCorso(ii), Comp5InCorso(ii),
                                                                       Comp6InCorso(ii), Comp7InCorso(ii), Comp8InCorso(ii),
                                                                       Comp9InCorso(ii)}
                        righe = row0
                    Case 10
                        Dim row0() As String = {GruppoInCorso(ii), FamigliaInCorso(ii),
                                                                       DiametroInCorso(ii), Comp1InCorso(ii), Comp2InCorso(ii),
                                                                       Comp3InCorso(ii), Comp4InCorso(ii), Comp5InCorso(ii),
                                                                       Comp6InCorso(ii), Comp7InCorso(ii), Comp8InCorso(ii),
                                                                       Comp9InCorso(ii), Comp10InCorso(ii)}
                        righe = row0
                End Select
                DataGridView1.Rows.Add(righe)
            Next ii
            DataGridView1.Visible = True
            ' The next free position is below the caption and grid 1, plus a 10-pixel gap.
            AltezzaLivello = AltezzaLivello + Label19.Height + DataGridView1.Height + 10

        End If


        ' The candidate list appears only for a column of index 3 or more, and only once a group
        ' is chosen, whatever row was clicked.
        If GruppoScelto <> "" And colo > 2 Then

            Dim DescrGruppoSelect As String
            ' Component column colo maps to slot colo - 2 of the composition, so column 3 is slot
            ' 1 and column 12 is slot 10.
            DescrGruppoSelect = gruppiClasse1.ComposizioneGruppo(colo - 2)
            contariga = 0
            ' ReDim without Preserve discards grid 1's rows and restarts the arrays for grid 2.
            ' Only five arrays are reset, because grid 2 uses just group and family.
            ReDim GruppoInCorso(contariga)
            ReDim FamigliaInCorso(contariga)
            ReDim DiametroInCorso(contariga)
            ReDim Comp1InCorso(contariga)
            ReDim Comp2InCorso(contariga)

            GruppoInSelezione = DescrGruppoSelect
            EstraiComponentiDaRadiceFamiglia(CodiciComp, NumeroComp, DescrGruppoSelect, GruppoScelto, FamigliaScelta)
            ' The list is built only when NumeroComp is positive after the call. CodiciComp and
            ' DescrizioneCompc are then read from index 1 to NumeroComp.
            If NumeroComp > 0 Then

                contariga = contariga + 1
                ReDim Preserve GruppoInCorso(contariga)
                ReDim Preserve FamigliaInCorso(contariga)
                ReDim Preserve DiametroInCorso(contariga)
                ReDim Preserve Comp1InCorso(contariga)
                ReDim Preserve Comp2InCorso(contariga)
                ' The title row is tagged with a *** prefix, which is stripped again just before
                ' display.
                GruppoInCorso(contariga) = "***" & DaiLingua(Testo9999, "Componenti")
                FamigliaInCorso(contariga) = ""
                DiametroInCorso(contariga) = ""
                Comp1InCorso(contariga) = ""
                Comp2InCorso(contariga) = ""

                contariga = contariga + 1
                ReDim Preserve GruppoInCorso(contariga)
                ReDim Preserve FamigliaInCorso(contariga)
                ReDim Preserve DiametroInCorso(contariga)
                ReDim Preserve Comp1InCorso(contariga)
                ReDim Preserve Comp2InCorso(contariga)

                ' Row 2 of grid 2 holds the column headings, the Seleziona and Descrizione texts,
                ' and each candidate then adds one row of code and description. For example,
                ' NumeroComp = 3 ends with contariga = 5.
                GruppoInCorso(contariga) = DaiLingua(Testo9999, "Seleziona ")
                FamigliaInCorso(contariga) = DaiLingua(Testo0018, "Descrizione")
                ' Grid 2 shows only the group and family arrays; those and the diameter array are
                ' grown for each candidate.
                For ii = 1 To NumeroComp
                    contariga = contariga + 1
                    ReDim Preserve GruppoInCorso(contariga)
                    ReDim Preserve FamigliaInCorso(contariga)
                    ReDim Preserve DiametroInCorso(contariga)
                    GruppoInCorso(contariga) = CodiciComp(ii)
                    FamigliaInCorso(contariga) = DescrizioneCompc(ii)
                Next ii

            End If
            DataGridView2.Rows.Clear() ' as RowCount = 1, but on Mono the new row then also gets the image column below
            ' Grid 2 starts just below grid 1, at the position accumulated above.
            DataGridView2.Top = AltezzaLivello
            ' contariga is still 0 here when NumeroComp was not positive, so grid 2 then stays
            ' empty and hidden.
            If contariga > 0 Then
                For ii = 1 To contariga
                    ' ColumnCount is set to 2 in every pass, which keeps just the two text columns
                    ' until the image column is added after the loop.
                    DataGridView2.ColumnCount = 2
                    Dim righe() As String = {}
                    ' Mid with length 3 reads the first three characters and Mid from 4 returns
                    ' the rest, so ***Componenti becomes Componenti. The array element itself is
                    ' changed.
                    If Mid(GruppoInCorso(ii), 1, 3) = "***" Then
                        GruppoInCorso(ii) = Mid(GruppoInCorso(ii), 4)
                    End If

                    Dim row0() As String = {GruppoInCorso(ii), FamigliaInCorso(ii)}
                    righe = row0
                    DataGridView2.Rows.Add(righe)
                Next ii
                DataGridView2.Visible = True
                ' AltezzaLivello moves below grid 2 with a 20-pixel gap.
                AltezzaLivello = AltezzaLivello + DataGridView2.Height + 20
                ' Column 0 of every row from index 1 on is coloured red, which leaves only the
                ' title row in the default colour.
                For Each row As DataGridViewRow In DataGridView2.Rows
                    If row.Index >= 1 Then
                        row.Cells(0).Style.BackColor = Color.Red
                    End If
                Next

                ' The image column is appended after the two text columns, so it sits at index 2.
                ' Its heading is localized through DaiLingua.
                Dim img1 As DataGridViewImageColumn
                img1 = New DataGridViewImageColumn
                img1.Image = ImageList1.Images(0)
                img1.HeaderText = DaiLingua(Testo0103, "Scheda tecnica")
                DataGridView2.Columns.Add(img1)

                ' Each row's image cell is set to the first ImageList1 image, heading rows
                ' included.
                For Each row As DataGridViewRow In DataGridView2.Rows

                    row.Cells(2).Value = ImageList1.Images(0)

                Next

                DataGridView2.Visible = True

            End If

            ' contariga is reset. A second lookup by the same slot name, group and family follows,
            ' and its result is again read through NumeroComp.
            contariga = 0
            EstraiFamiglieConfigurabili(CodiciComp, NumeroComp, DescrGruppoSelect, GruppoScelto, FamigliaScelta)
            If NumeroComp > 0 Then
                ' The first entry of IdCompv becomes the family id used below.
                ColId = IdCompv(1)
                ' These selection flags are cleared first so values from an earlier group do not
                ' carry over. Each scan below sets one flag if any slot's composition name is
                ' exactly APR, V3V or PS, and stops at the first match.
                InSelezioneOne = False
                GruppEsisteValvolaPerScelta = False
                GruppEsistePressostatoPerScelta = False
                GruppEsisteAprPerScelta = False

                For ii = 1 To 10
                    If gruppiClasse1.ComposizioneGruppo(ii) = "APR" Then
                        GruppEsisteAprPerScelta = True
                        Exit For
                    End If
                Next ii

                For ii = 1 To 10
                    If gruppiClasse1.ComposizioneGruppo(ii) = "V3V" Then
                        GruppEsisteValvolaPerScelta = True
                        Exit For
                    End If
                Next ii

                For ii = 1 To 10
                    If gruppiClasse1.ComposizioneGruppo(ii) = "PS" Then
                        GruppEsistePressostatoPerScelta = True
                        Exit For
                    End If
                Next ii

                ' For group SY, the size is the ninth character of the family name, and the thread
                ' is the text from the eleventh character on plus a double quote. A family name
                ' abcdefgh2_1/2 gives size 2 and thread 1/2 followed by a double quote. This test
                ' is case-sensitive.
                If GruppoScelto = "SY" Then
                    TestoLavoro = FamigliaScelta
                    TestoLavoro = Mid(TestoLavoro, 9, 1)
                    GruppTagliaPerScelta = TestoLavoro
                    TestoLavoro = FamigliaScelta
                    TestoLavoro = Mid(TestoLavoro, 11)
                    GruppFilettoPerScelta = TestoLavoro & Chr(34)

                End If

                ' The ONE test ignores case through UCase. The thread is the family name from the
                ' fifth character on plus a double quote, so abcd3/8 gives 3/8 and a double quote.
                If UCase(GruppoScelto) = "ONE" Then
                    InSelezioneOne = True
                    TestoLavoro = FamigliaScelta
                    TestoLavoro = Mid(TestoLavoro, 5)
                    GruppFilettoPerScelta = TestoLavoro & Chr(34)
                    ' PressioneAValle is formatted with three decimals, so 2.5 becomes 2.500.
                    GruppPressionePerScelta = FormatNumber(gruppiClasse1.PressioneAValle, 3, True, False, True)
                End If


                ' The family id, the zeroed Corsa, Alesaggio and ConAmmortizzo values and the two
                ' mode flags are all set before Show, so they are already in place when
                ' SelArticoliVirtuale opens.
                IdFamigliaScelta = ColId
                CorsaPerScelta = 0
                AlesaggioPerScelta = 0
                ConAmmortizzoPerScelta = False

                FamigliaInEsame = ColId
                ' FormCheMiHaApertoVir receives grid 1 itself, not the form.
                SelArticoliVirtuale.FormCheMiHaApertoVir = DataGridView1
                InSelezioneCilindro = False
                InSelezioneGruppo = True


                ' Show is modeless, so this handler returns as soon as the form appears.
                SelArticoliVirtuale.Show()

            End If

        End If


    End Sub


End Class
