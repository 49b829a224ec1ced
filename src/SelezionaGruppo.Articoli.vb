Imports System.Net.WebRequestMethods
Imports System.Media
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Imports VBEasySizer.Cliente

Partial Public Class SelezionaGruppo
    Inherits Form


    ''' <summary>
    ''' Handles a click in the catalogue grid DataGridView2, where column 0 of each row holds the
    ''' article code. A click in column 2 prints that article's data sheet. A click in column 0
    ''' records the article as the component for whichever slot of gruppiClasse1.ComposizioneGruppo
    ''' equals PerOffline.GruppoInSelezione, then marks as "****" the later slots that the matching
    ''' variant already covers.
    ''' </summary>
    Private Sub DataGridView2_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellContentClick
        ' sqlConn is reused throughout. It first holds the EasySizer connection, then a new
        ' MetalWork connection for the article lookup, then another new one inside each slot
        ' block. Each connection is closed before the variable is reassigned.
        Dim sqlConn As Data.OleDb.OleDbConnection
        ' cmdT1 and rsT1 are rebuilt for every query in the handler. Each reader is closed before
        ' the connection it was opened on is closed.
        Dim cmdT1 As System.Data.OleDb.OleDbCommand
        ' sel1 collects the article's cod_ind from BD1. Every slot block compares the variant ind
        ' codes against it, so its value decides which variants can mark later slots.
        Dim sel1 As String = ""
        ' i starts as the clicked row of DataGridView2, but it is also the counter of the
        ' Choice-building and variant loops. After the first slot block that runs, i no longer
        ' holds the row.
        Dim i As Integer
        Dim x As Integer
        ' xx counts the repeated passes of the variant search. Each pass runs from 10 down to the
        ' number of the slot being chosen.
        Dim xx As Integer
        ' k1 first counts the filled slots, then drives the reset loops that walk the later
        ' columns of DataGridView1.
        Dim k1 As Integer
        ' Choice first holds the joined slot codes that a variant text must start with. Once a
        ' variant matches, it is overwritten with the remainder that the marking loop consumes.
        ' Each pass of xx rebuilds it from scratch.
        Dim Choice As String
        Dim Sqlc As String
        Dim Id As Long = 0
        Dim rsT1 As System.Data.OleDb.OleDbDataReader
        ' VarInd(n) and CodInd(n) are used as a pair. VarInd(n) is tested against the joined
        ' composition, and CodInd(n) against the article's cod_ind. A variant counts only when
        ' both prefix tests pass for the same n.
        Dim CodInd(10) As String
        Dim VarInd(10) As String
        Dim richiesta As String
        ' Tabella names the table inside each SELECT and is joined into the SQL text. The key
        ' values go through OLE DB parameters, except Id.
        Dim Tabella As String
        ' K is the slot number being marked. It starts at the chosen slot and is raised before
        ' each mark, so the first slot marked is always the one right after the chosen one.
        Dim K As Integer
        ' RighePres bounds the reset loops of the blocks for slots 1 to 8. The reset in the slot-9
        ' block checks only slot 10 and ignores it.
        Dim RighePres As Integer

        ' Counts the non-empty slots among ComposizioneGruppo(1..10), not the index of the last
        ' filled one. With slots filled from 1 and no gaps the two agree; a gap makes RighePres
        ' smaller and shortens every reset loop below that uses it as an upper bound.
        RighePres = 0
        For k1 = 1 To 10
            ' In a Visual Basic string comparison Nothing equals "", so a slot that was never
            ' assigned also counts as empty here.
            If Not gruppiClasse1.ComposizioneGruppo(k1) = "" Then
                RighePres = RighePres + 1
            End If
        Next
        ' The arrays are declared (10), so indices 0..10 exist and 0 is never used. Every slot
        ' starts as "" so a variant slot with a null ind column stays empty for the prefix tests
        ' further down.
        CodInd(1) = ""
        ' These assignments only establish the starting value. The famiglie loop below overwrites
        ' a pair only when its ind column holds a value.
        CodInd(2) = ""
        CodInd(3) = ""
        CodInd(4) = ""
        CodInd(5) = ""
        CodInd(6) = ""
        CodInd(7) = ""
        CodInd(8) = ""
        CodInd(9) = ""
        CodInd(10) = ""
        VarInd(1) = ""
        VarInd(2) = ""
        VarInd(3) = ""
        VarInd(4) = ""
        VarInd(5) = ""
        VarInd(6) = ""
        VarInd(7) = ""
        VarInd(8) = ""
        VarInd(9) = ""
        VarInd(10) = ""

        ' The famiglie lookup uses the EasySizer connection, while the article tables B00x and BD1
        ' are read through the MetalWork connection. It runs on every click, before the clicked
        ' column is examined.
        Sqlc = Connessioni.DaiConnessioneEasySizer()
        ' No Try block surrounds the queries. If Open or a query throws, the exception leaves the
        ' handler before any grid cell or GruppiClasse2 field has been changed.
        sqlConn = New Data.OleDb.OleDbConnection(Sqlc)
        sqlConn.Open()
        ' The query has two positional placeholders: the first is compared with the famiglia
        ' column, the second with taglia.
        richiesta = " SELECT * from famiglie where famiglia=? and taglia=?"
        cmdT1 = New System.Data.OleDb.OleDbCommand(richiesta, sqlConn)
        ' OLE DB binds "?" placeholders by position, not by name, so these two AddWithValue calls
        ' must stay in the same order as the placeholders in richiesta. Appending "" turns a
        ' Nothing value into an empty string.
        cmdT1.Parameters.AddWithValue("?", GruppiClasse2.GruppoScelto & "")
        ' This second parameter fills taglia. So famiglia is compared with
        ' GruppiClasse2.GruppoScelto and taglia with GruppiClasse2.FamigliaScelta.
        cmdT1.Parameters.AddWithValue("?", GruppiClasse2.FamigliaScelta & "")
        ' When no famiglie row matches, the loop body never runs and all ten pairs keep their
        ' starting "".
        rsT1 = cmdT1.ExecuteReader
        ' If several famiglie rows match, each later row overwrites only the slots whose ind
        ' column is non-null. A slot that is null in a later row keeps the value from an earlier
        ' row.
        Do While rsT1.Read
            ' The tipoN_vario text and its ind_tipoN_vario code are always stored together under
            ' the same index N. A slot is filled only when the ind column is non-null.
            If Not IsDBNull(rsT1("ind_tipo1_vario")) Then
                ' The null test uses the lowercase column name, while the read uses
                ' "Ind_tipo1_vario". Lookup by name in an OleDbDataReader falls back to a
                ' case-insensitive match, so both refer to the same column.
                VarInd(1) = rsT1("tipo1_vario")
                CodInd(1) = rsT1("Ind_tipo1_vario")
            End If
            ' Slots 2 to 9 repeat the rule of slot 1, each with its own tipoN_vario and
            ' ind_tipoN_vario pair. Only the number in the column names changes.
            If Not IsDBNull(rsT1("ind_tipo2_vario")) Then
                VarInd(2) = rsT1("tipo2_vario")
                CodInd(2) = rsT1("Ind_tipo2_vario")

            End If
            ' The third pair follows the same null rule. An earlier famiglie row's value survives
            ' when this row's ind column is null.
            If Not IsDBNull(rsT1("ind_tipo3_vario")) Then
                VarInd(3) = rsT1("tipo3_vario")
                CodInd(3) = rsT1("Ind_tipo3_vario")

            End If
            If Not IsDBNull(rsT1("ind_tipo4_vario")) Then
                VarInd(4) = rsT1("tipo4_vario")
                CodInd(4) = rsT1("Ind_tipo4_vario")

            End If
            ' The fifth pair is filled in the same way. The pairs are independent, so a null in
            ' one column does not affect the others.
            If Not IsDBNull(rsT1("ind_tipo5_vario")) Then
                VarInd(5) = rsT1("tipo5_vario")
                CodInd(5) = rsT1("Ind_tipo5_vario")

            End If
            If Not IsDBNull(rsT1("ind_tipo6_vario")) Then
                VarInd(6) = rsT1("tipo6_vario")
                CodInd(6) = rsT1("Ind_tipo6_vario")

            End If
            If Not IsDBNull(rsT1("ind_tipo7_vario")) Then
                VarInd(7) = rsT1("tipo7_vario")
                CodInd(7) = rsT1("Ind_tipo7_vario")

            End If
            If Not IsDBNull(rsT1("ind_tipo8_vario")) Then
                VarInd(8) = rsT1("tipo8_vario")
                CodInd(8) = rsT1("Ind_tipo8_vario")

            End If
            If Not IsDBNull(rsT1("ind_tipo9_vario")) Then
                VarInd(9) = rsT1("tipo9_vario")
                CodInd(9) = rsT1("Ind_tipo9_vario")
            End If
            ' Slot 10 is the last pair read, which matches the ten variants that the marking loops
            ' below scan with i from 1 to 10.
            If Not IsDBNull(rsT1("ind_tipo10_vario")) Then
                VarInd(10) = rsT1("tipo10_vario")
                CodInd(10) = rsT1("Ind_tipo10_vario")
            End If
        Loop
        ' The reader and the EasySizer connection are closed here, so they are not held open while
        ' the MetalWork connection is used below.
        rsT1.Close()
        sqlConn.Close()

        ' RowIndex or ColumnIndex is -1 when a header is clicked. The i > 1 tests below therefore
        ' also exclude header clicks.
        x = e.ColumnIndex
        ' i takes the row and x the column of the clicked cell in DataGridView2.
        i = e.RowIndex
        ' Rows 0 and 1 never trigger either action. Column 2 only stores the code in
        ' ValveCatalog.CodiceSelezionato and prints its sheet; no group slot is touched.
        If i > 1 And x = 2 Then
            ' Column 0 of the clicked row supplies the code for both branches. Here it is kept in
            ' ValveCatalog.CodiceSelezionato, where it remains after printing.
            ValveCatalog.CodiceSelezionato = DataGridView2.Item(0, i).Value
            ' The printing itself is done by SelezionaValvola, which receives the stored code as
            ' its only argument.
            SelezionaValvola.StampaSchedaTecnica(ValveCatalog.CodiceSelezionato)
        End If

        ' Column 0 selects the article. The lookups that follow resolve its id_art and then its
        ' cod_ind, which is later matched against the variant codes.
        If i > 1 And x = 0 Then
            ' A new connection object is built on the MetalWork connection string. The EasySizer
            ' connection was closed before this point.
            Sqlc = Connessioni.DaiConnessioneMetalWork()
            sqlConn = New Data.OleDb.OleDbConnection(Sqlc)
            sqlConn.Open()
            ' Sqlc is emptied because it held the connection string and now starts collecting the
            ' SELECT text piece by piece.
            Sqlc = ""
            ' Only the first character of Traduci.LinguaInUso picks the language table. For
            ' example, a value starting with "E" gives "B00E".
            Tabella = "B00" & Mid(Traduci.LinguaInUso, 1, 1)
            Sqlc = Sqlc & " SELECT * "
            ' Only the table name is joined into the text. The article code goes through the
            ' cod_art placeholder.
            Sqlc = Sqlc & " from  " & Tabella & " where cod_art=?"
            cmdT1 = New System.Data.OleDb.OleDbCommand(Sqlc, sqlConn)
            ' Joining the cell value with "" gives its text form, so a numeric code in column 0 is
            ' bound as a string.
            cmdT1.Parameters.AddWithValue("?", DataGridView2.Item(0, i).Value & "")
            rsT1 = cmdT1.ExecuteReader
            ' When several rows share the cod_art, the last one read supplies Id. When none match,
            ' Id stays 0 and the BD1 query below runs with id_art=0.
            Do While rsT1.Read
                ' id_art is converted to Long on assignment. That Long is later written into the
                ' BD1 SQL text.
                Id = rsT1("id_art")
                ' sel1 already starts as "", and its real value comes only from the BD1 loop
                ' further down. So this reset leaves it as it was.
                sel1 = ""
            Loop
            rsT1.Close()
            Sqlc = ""
            ' BD1 is a fixed table name. Unlike B00x, it does not depend on the language in use.
            Tabella = "BD1"
            Sqlc = Sqlc & " SELECT * "
            ' Id is a Long, so it goes into the SQL text as a bare number without quotes.
            Sqlc = Sqlc & " from  " & Tabella & " where id_art=" & Id
            ' The BD1 command runs on the MetalWork connection that is still open from the B00x
            ' query.
            cmdT1 = New System.Data.OleDb.OleDbCommand(Sqlc, sqlConn)
            rsT1 = cmdT1.ExecuteReader
            ' sel1 ends up as the cod_ind of the last BD1 row read. It stays "" when the article
            ' has no BD1 row.
            Do While rsT1.Read
                ' cod_ind is converted to String on assignment. It becomes the string that every
                ' CodInd prefix is tested against.
                sel1 = rsT1("cod_ind")
            Loop
            rsT1.Close()
            ' After this close, each slot block that runs opens its own MetalWork connection for
            ' the description lookup.
            sqlConn.Close()


            ' One If per slot follows, each of the form "slot n is the group being selected". They
            ' are separate Ifs, not ElseIf, so if the same group code sits in more than one slot,
            ' each matching block runs. Component n is shown in DataGridView1 column n+2: row 1
            ' holds its code, row 2 its description, and row 0 the value that is restored when a
            ' "****" marker is cleared.
            If gruppiClasse1.ComposizioneGruppo(1) = PerOffline.GruppoInSelezione Then
                ' i still holds the clicked row here because no loop has used it yet in this
                ' branch. The code becomes GruppiClasse2.Comp1Scelto.
                GruppiClasse2.Comp1Scelto = DataGridView2.Item(0, i).Value
                ' This repeats the B00x query above, now keyed on the stored component code, to
                ' fetch its long description.
                Sqlc = Connessioni.DaiConnessioneMetalWork()
                sqlConn = New Data.OleDb.OleDbConnection(Sqlc)
                sqlConn.Open()
                Sqlc = ""
                Tabella = "B00" & Mid(Traduci.LinguaInUso, 1, 1)
                Sqlc = Sqlc & " SELECT * "
                Sqlc = Sqlc & " from  " & Tabella & " where cod_art=?"
                cmdT1 = New System.Data.OleDb.OleDbCommand(Sqlc, sqlConn)
                cmdT1.Parameters.AddWithValue("?", GruppiClasse2.Comp1Scelto & "")
                rsT1 = cmdT1.ExecuteReader
                ' DescComp1Scelto is reset for each row read, so the last row's description wins.
                ' When no row matches, the loop body never runs and DescComp1Scelto keeps whatever
                ' value it already had.
                Do While rsT1.Read
                    GruppiClasse2.DescComp1Scelto = ""
                    If Not IsDBNull(rsT1("descri_lunga")) Then
                        ' descri_lunga is converted to String on assignment. A null is caught by
                        ' the test above and leaves the empty string.
                        GruppiClasse2.DescComp1Scelto = rsT1("descri_lunga")
                    End If

                Loop
                rsT1.Close()
                sqlConn.Close()
                ' Column 3 belongs to component 1: the code goes in row 1, the description in row
                ' 2.
                DataGridView1.Item(3, 1).Value = DataGridView2.Item(0, i).Value
                ' When the lookup found no row, DescComp1Scelto kept its earlier value. Row 2 can
                ' then show the description of a previous choice.
                DataGridView1.Item(3, 2).Value = GruppiClasse2.DescComp1Scelto


                ' Choosing again must first undo the markers left by an earlier choice. The loop
                ' walks the grid columns of slots 2..RighePres, using column k1+2. For example,
                ' RighePres = 4 checks columns 4, 5 and 6.
                For k1 = 2 To RighePres
                    ' Only an unbroken run of "****" cells right after the chosen column is
                    ' restored from row 0, with the matching Comp and Desc fields emptied. The
                    ' first cell holding anything else ends the loop.
                    If DataGridView1.Item(k1 + 2, 1).Value = "****" Then
                        ' Row 0 is the fallback text. Only row 1 is written back, and row 2 of the
                        ' restored column is left as it is.
                        DataGridView1.Item(k1 + 2, 1).Value = DataGridView1.Item(k1 + 2, 0).Value
                        ' k1 selects the GruppiClasse2 pair that belongs to the restored column.
                        ' Each Case n empties CompNScelto and DescCompNScelto.
                        Select Case k1
                            Case 2
                                GruppiClasse2.DescComp2Scelto = ""
                                GruppiClasse2.Comp2Scelto = ""
                            Case 3
                                GruppiClasse2.DescComp3Scelto = ""
                                GruppiClasse2.Comp3Scelto = ""
                            Case 4
                                GruppiClasse2.DescComp4Scelto = ""
                                GruppiClasse2.Comp4Scelto = ""
                            Case 5
                                GruppiClasse2.DescComp5Scelto = ""
                                GruppiClasse2.Comp5Scelto = ""
                            Case 6
                                GruppiClasse2.DescComp6Scelto = ""
                                GruppiClasse2.Comp6Scelto = ""
                            Case 7
                                GruppiClasse2.DescComp7Scelto = ""
                                GruppiClasse2.Comp7Scelto = ""
                            Case 8
                                GruppiClasse2.DescComp8Scelto = ""
                                GruppiClasse2.Comp8Scelto = ""
                            Case 9
                                GruppiClasse2.DescComp9Scelto = ""
                                GruppiClasse2.Comp9Scelto = ""
                            Case 10
                                GruppiClasse2.DescComp10Scelto = ""
                                GruppiClasse2.Comp10Scelto = ""
                        End Select
                    Else
                        ' The run of "****" cells ends at the first cell that is not exactly
                        ' "****", including a cell with no value.
                        Exit For
                    End If

                Next
                ' The outer loop reruns the variant search once per value of xx. The Exit For
                ' inside leaves only the scan over variants, never this loop.
                For xx = 10 To 1 Step -1


                    ' Choice joins all ten slot codes in order, starting with slot 1. A variant
                    ' therefore matches only if its tipo text begins with the whole composition.
                    Choice = ""

                    ' This join does not use xx. So all ten passes build the same Choice, find the
                    ' same variant and write the same marks.
                    For i = 1 To 10
                        Choice = Choice & gruppiClasse1.ComposizioneGruppo(i)
                    Next


                    ' This loop reuses i, so after this block i holds the matched index or 11.
                    ' Also, InStr returns 0 when the string searched is empty, so with sel1 equal
                    ' to "" the second test fails for every variant. An article without a BD1 row
                    ' therefore marks nothing.
                    For i = 1 To 10
                        ' A variant qualifies when its tipo text starts with Choice and the
                        ' article's cod_ind (sel1) starts with the variant's ind code. Both tests
                        ' use InStr = 1 with Binary compare, so they are case-sensitive prefix
                        ' checks. An empty CodInd(i) passes the second test for any non-empty
                        ' sel1. An empty VarInd(i) passes the first only when Choice is empty too,
                        ' and then the remainder below is "" so nothing is marked.
                        If InStr(1, VarInd(i), Choice, CompareMethod.Binary) = 1 And InStr(sel1, CodInd(i), CompareMethod.Binary) = 1 Then

                            ' The remainder is what follows slot 1's code inside the variant text.
                            ' For example, slot codes "AA", "BBB", "CC" and VarInd "AABBBCC" leave
                            ' "BBBCC".
                            Choice = Mid(VarInd(i), Len(gruppiClasse1.ComposizioneGruppo(1)) + 1)
                            ' K starts at the chosen slot, so the increment inside the loop makes
                            ' slot 2 the first one marked.
                            K = 1
                            ' Each pass strips the next slot's code length from the front of the
                            ' remainder and marks that slot as covered. With the example above,
                            ' "BBBCC" marks slot 2 and leaves "CC"; "CC" marks slot 3 and leaves
                            ' "". A slot whose code is "" removes nothing but is still marked. The
                            ' loop stops after slot 10, so any remainder beyond it is ignored.
                            Do While Choice <> "" And K < 10
                                ' K is raised before the Select, and the guard is K < 10, so the
                                ' last case reached is 10. A remainder longer than all the slot
                                ' codes cannot go past the cases.
                                K = K + 1
                                ' Each Case n writes "****" into CompNScelto, into DescCompNScelto
                                ' and into row 1 of column n+2. It then drops as many leading
                                ' characters as slot n's code has.
                                Select Case K
                                    Case 2
                                        GruppiClasse2.DescComp2Scelto = "****"
                                        GruppiClasse2.Comp2Scelto = "****"
                                        ' Only row 1 gets the marker. Row 2 of the column keeps
                                        ' whatever description text it held.
                                        DataGridView1.Item(4, 1).Value = "****"
                                        ' Mid returns "" when the start is past the end of the
                                        ' string. So once the remainder is no longer than slot 2's
                                        ' code, it becomes "" and the loop stops after this mark.
                                        Choice = Mid(Choice, Len(gruppiClasse1.ComposizioneGruppo(2)) + 1)
                                    Case 3
                                        GruppiClasse2.DescComp3Scelto = "****"
                                        GruppiClasse2.Comp3Scelto = "****"
                                        DataGridView1.Item(5, 1).Value = "****"
                                        ' Each later case strips its own slot's length in the same
                                        ' way, so slots are consumed strictly in order and never
                                        ' skipped.
                                        Choice = Mid(Choice, Len(gruppiClasse1.ComposizioneGruppo(3)) + 1)
                                    Case 4
                                        GruppiClasse2.DescComp4Scelto = "****"
                                        GruppiClasse2.Comp4Scelto = "****"
                                        DataGridView1.Item(6, 1).Value = "****"
                                        Choice = Mid(Choice, Len(gruppiClasse1.ComposizioneGruppo(4)) + 1)
                                    Case 5
                                        GruppiClasse2.DescComp5Scelto = "****"
                                        GruppiClasse2.Comp5Scelto = "****"
                                        DataGridView1.Item(7, 1).Value = "****"
                                        Choice = Mid(Choice, Len(gruppiClasse1.ComposizioneGruppo(5)) + 1)
                                    Case 6
                                        GruppiClasse2.DescComp6Scelto = "****"
                                        GruppiClasse2.Comp6Scelto = "****"
                                        DataGridView1.Item(8, 1).Value = "****"
                                        Choice = Mid(Choice, Len(gruppiClasse1.ComposizioneGruppo(6)) + 1)
                                    Case 7
                                        GruppiClasse2.DescComp7Scelto = "****"
                                        GruppiClasse2.Comp7Scelto = "****"
                                        DataGridView1.Item(9, 1).Value = "****"
                                        Choice = Mid(Choice, Len(gruppiClasse1.ComposizioneGruppo(7)) + 1)
                                    Case 8
                                        GruppiClasse2.DescComp8Scelto = "****"
                                        GruppiClasse2.Comp8Scelto = "****"
                                        DataGridView1.Item(10, 1).Value = "****"
                                        Choice = Mid(Choice, Len(gruppiClasse1.ComposizioneGruppo(8)) + 1)
                                    Case 9
                                        GruppiClasse2.DescComp9Scelto = "****"
                                        GruppiClasse2.Comp9Scelto = "****"
                                        DataGridView1.Item(11, 1).Value = "****"
                                        Choice = Mid(Choice, Len(gruppiClasse1.ComposizioneGruppo(9)) + 1)
                                    Case 10
                                        GruppiClasse2.DescComp10Scelto = "****"
                                        GruppiClasse2.Comp10Scelto = "****"
                                        DataGridView1.Item(12, 1).Value = "****"
                                        ' After slot 10, K equals 10 and the guard ends the loop,
                                        ' whatever text is still left in Choice.
                                        Choice = Mid(Choice, Len(gruppiClasse1.ComposizioneGruppo(10)) + 1)
                                End Select
                            Loop


                            ' Only the first qualifying variant, taken in index order 1..10, is
                            ' applied in each pass of xx.
                            Exit For
                        End If
                    Next

                Next

            End If
            ' Component 2 works like component 1 but uses column 4. The reset covers slots 3 and
            ' later, and marking starts at slot 3.
            If gruppiClasse1.ComposizioneGruppo(2) = PerOffline.GruppoInSelezione Then
                ' i is set back to the clicked row because the slot-1 block, if it ran, left i at
                ' a variant index or at 11. Every later block starts with the same reload.
                i = e.RowIndex
                GruppiClasse2.Comp2Scelto = DataGridView2.Item(0, i).Value
                Sqlc = Connessioni.DaiConnessioneMetalWork()
                sqlConn = New Data.OleDb.OleDbConnection(Sqlc)
                sqlConn.Open()
                Sqlc = ""
                Tabella = "B00" & Mid(Traduci.LinguaInUso, 1, 1)
                Sqlc = Sqlc & " SELECT * "
                Sqlc = Sqlc & " from  " & Tabella & " where cod_art=?"
                cmdT1 = New System.Data.OleDb.OleDbCommand(Sqlc, sqlConn)
                ' The stored code is bound to the single placeholder, joined with "" as in the
                ' article lookup.
                cmdT1.Parameters.AddWithValue("?", GruppiClasse2.Comp2Scelto & "")
                rsT1 = cmdT1.ExecuteReader
                Do While rsT1.Read
                    GruppiClasse2.DescComp2Scelto = ""
                    If Not IsDBNull(rsT1("descri_lunga")) Then
                        GruppiClasse2.DescComp2Scelto = rsT1("descri_lunga")
                    End If
                Loop
                rsT1.Close()
                sqlConn.Close()
                ' Column 4 takes component 2: its code in row 1 here and its description in row 2
                ' next.
                DataGridView1.Item(4, 1).Value = DataGridView2.Item(0, i).Value
                DataGridView1.Item(4, 2).Value = GruppiClasse2.DescComp2Scelto
                ' The same reset rule applies: only the unbroken run of "****" cells from column 5
                ' up to column RighePres+2 is restored.
                For k1 = 3 To RighePres
                    If DataGridView1.Item(k1 + 2, 1).Value = "****" Then
                        DataGridView1.Item(k1 + 2, 1).Value = DataGridView1.Item(k1 + 2, 0).Value
                        Select Case k1
                            Case 3
                                GruppiClasse2.DescComp3Scelto = ""
                                GruppiClasse2.Comp3Scelto = ""
                            Case 4
                                GruppiClasse2.DescComp4Scelto = ""
                                GruppiClasse2.Comp4Scelto = ""
                            Case 5
                                GruppiClasse2.DescComp5Scelto = ""
                                GruppiClasse2.Comp5Scelto = ""
                            Case 6
                                GruppiClasse2.DescComp6Scelto = ""
                                GruppiClasse2.Comp6Scelto = ""
                            Case 7
                                GruppiClasse2.DescComp7Scelto = ""
                                GruppiClasse2.Comp7Scelto = ""
                            Case 8
                                GruppiClasse2.DescComp8Scelto = ""
                                GruppiClasse2.Comp8Scelto = ""
                            Case 9
                                GruppiClasse2.DescComp9Scelto = ""
                                GruppiClasse2.Comp9Scelto = ""
                            Case 10
                                GruppiClasse2.DescComp10Scelto = ""
                                GruppiClasse2.Comp10Scelto = ""
                        End Select
                    Else
                        Exit For
                    End If
                Next
                ' Choice here joins slots 2..xx, so the first pass tries the longest composition
                ' and each later pass drops the last slot. For example, slot codes "A", "BC", "D"
                ' in slots 2 to 4 give "ABCD" on the pass with xx = 4 and "ABC" on the pass with
                ' xx = 3. Empty slots add nothing, so passes above the last filled slot repeat the
                ' same Choice.
                For xx = 10 To 2 Step -1
                    Choice = ""

                    ' On the last pass xx is 2, so Choice is slot 2's code alone, the shortest
                    ' composition tested in this block.
                    For i = 2 To xx
                        Choice = Choice & gruppiClasse1.ComposizioneGruppo(i)
                    Next


                    ' The same two prefix tests as for component 1 apply, against the same sel1.
                    For i = 1 To 10
                        ' sel1 is still the article's cod_ind from BD1. The same variant pairs are
                        ' scanned from index 1 on every pass.
                        If InStr(1, VarInd(i), Choice, CompareMethod.Binary) = 1 And InStr(sel1, CodInd(i), CompareMethod.Binary) = 1 Then


                            ' The remainder starts after slot 2's code, so slot 3 is the first
                            ' slot consumed and marked.
                            Choice = Mid(VarInd(i), Len(gruppiClasse1.ComposizioneGruppo(2)) + 1)
                            ' K starts at 2, so the first mark lands on slot 3, in column 5.
                            K = 2
                            Do While Choice <> "" And K < 10
                                K = K + 1
                                Select Case K
                                    Case 3
                                        GruppiClasse2.DescComp3Scelto = "****"
                                        GruppiClasse2.Comp3Scelto = "****"
                                        DataGridView1.Item(5, 1).Value = "****"
                                        Choice = Mid(Choice, Len(gruppiClasse1.ComposizioneGruppo(3)) + 1)
                                    Case 4
                                        GruppiClasse2.DescComp4Scelto = "****"
                                        GruppiClasse2.Comp4Scelto = "****"
                                        ' In this case the remainder is cut before the grid write.
                                        ' The two statements touch different things, so the order
                                        ' does not change the result.
                                        Choice = Mid(Choice, Len(gruppiClasse1.ComposizioneGruppo(4)) + 1)
                                        DataGridView1.Item(6, 1).Value = "****"
                                    Case 5
                                        GruppiClasse2.DescComp5Scelto = "****"
                                        GruppiClasse2.Comp5Scelto = "****"
                                        DataGridView1.Item(7, 1).Value = "****"
                                        Choice = Mid(Choice, Len(gruppiClasse1.ComposizioneGruppo(5)) + 1)
                                    Case 6
                                        GruppiClasse2.DescComp6Scelto = "****"
                                        GruppiClasse2.Comp6Scelto = "****"
                                        DataGridView1.Item(8, 1).Value = "****"
                                        Choice = Mid(Choice, Len(gruppiClasse1.ComposizioneGruppo(6)) + 1)
                                    Case 7
                                        GruppiClasse2.DescComp7Scelto = "****"
                                        GruppiClasse2.Comp7Scelto = "****"
                                        DataGridView1.Item(9, 1).Value = "****"
                                        Choice = Mid(Choice, Len(gruppiClasse1.ComposizioneGruppo(7)) + 1)
                                    Case 8
                                        GruppiClasse2.DescComp8Scelto = "****"
                                        GruppiClasse2.Comp8Scelto = "****"
                                        DataGridView1.Item(10, 1).Value = "****"
                                        Choice = Mid(Choice, Len(gruppiClasse1.ComposizioneGruppo(8)) + 1)
                                    Case 9
                                        GruppiClasse2.DescComp9Scelto = "****"
                                        GruppiClasse2.Comp9Scelto = "****"
                                        DataGridView1.Item(11, 1).Value = "****"
                                        Choice = Mid(Choice, Len(gruppiClasse1.ComposizioneGruppo(9)) + 1)
                                    Case 10
                                        GruppiClasse2.DescComp10Scelto = "****"
                                        GruppiClasse2.Comp10Scelto = "****"
                                        DataGridView1.Item(12, 1).Value = "****"
                                        Choice = Mid(Choice, Len(gruppiClasse1.ComposizioneGruppo(10)) + 1)
                                End Select
                            Loop

                            ' Only the first variant that passes is applied in this pass. The next
                            ' pass of xx tries the composition one slot shorter.
                            Exit For
                        End If
                    Next

                Next

            End If
            ' Component 3 uses column 5. The reset covers slots 4..RighePres, and marking starts
            ' at slot 4.
            If gruppiClasse1.ComposizioneGruppo(3) = PerOffline.GruppoInSelezione Then
                ' The clicked row is reloaded into i, because a slot-1 or slot-2 block that ran
                ' earlier left it as a loop counter.
                i = e.RowIndex
                GruppiClasse2.Comp3Scelto = DataGridView2.Item(0, i).Value
                Sqlc = Connessioni.DaiConnessioneMetalWork()
                sqlConn = New Data.OleDb.OleDbConnection(Sqlc)
                sqlConn.Open()
                Sqlc = ""
                Tabella = "B00" & Mid(Traduci.LinguaInUso, 1, 1)
                Sqlc = Sqlc & " SELECT * "
                Sqlc = Sqlc & " from  " & Tabella & " where cod_art=?"
                cmdT1 = New System.Data.OleDb.OleDbCommand(Sqlc, sqlConn)
                cmdT1.Parameters.AddWithValue("?", GruppiClasse2.Comp3Scelto & "")
                rsT1 = cmdT1.ExecuteReader
                Do While rsT1.Read
                    GruppiClasse2.DescComp3Scelto = ""
                    If Not IsDBNull(rsT1("descri_lunga")) Then
                        GruppiClasse2.DescComp3Scelto = rsT1("descri_lunga")
                    End If
                Loop
                rsT1.Close()
                sqlConn.Close()
                ' Column 5 holds component 3, with its code in row 1 and its description in row 2.
                DataGridView1.Item(5, 1).Value = DataGridView2.Item(0, i).Value
                DataGridView1.Item(5, 2).Value = GruppiClasse2.DescComp3Scelto
                ' The reset walks columns 6 up to RighePres+2. It runs only when at least four
                ' slots are filled.
                For k1 = 4 To RighePres
                    If DataGridView1.Item(k1 + 2, 1).Value = "****" Then
                        DataGridView1.Item(k1 + 2, 1).Value = DataGridView1.Item(k1 + 2, 0).Value
                        Select Case k1
                            Case 4
                                GruppiClasse2.DescComp4Scelto = ""
                                GruppiClasse2.Comp4Scelto = ""
                            Case 5
                                GruppiClasse2.DescComp5Scelto = ""
                                GruppiClasse2.Comp5Scelto = ""
                            Case 6
                                GruppiClasse2.DescComp6Scelto = ""
                                GruppiClasse2.Comp6Scelto = ""
                            Case 7
                                GruppiClasse2.DescComp7Scelto = ""
                                GruppiClasse2.Comp7Scelto = ""
                            Case 8
                                GruppiClasse2.DescComp8Scelto = ""
                                GruppiClasse2.Comp8Scelto = ""
                            Case 9
                                GruppiClasse2.DescComp9Scelto = ""
                                GruppiClasse2.Comp9Scelto = ""
                            Case 10
                                GruppiClasse2.DescComp10Scelto = ""
                                GruppiClasse2.Comp10Scelto = ""
                        End Select
                    Else
                        Exit For
                    End If
                Next
                ' As in the slot-1 block, the join below ignores xx. So the eight passes from 10
                ' down to 3 repeat the same search.
                For xx = 10 To 3 Step -1

                    Choice = ""


                    ' Choice joins the codes of slots 3 through 10.
                    For i = 3 To 10
                        Choice = Choice & gruppiClasse1.ComposizioneGruppo(i)
                    Next


                    For i = 1 To 10
                        ' For example, slot codes "P", "QR" and "S" in slots 3 to 5, with later
                        ' slots empty, give Choice "PQRS". A variant text "PQRSX" then passes the
                        ' first test.
                        If InStr(1, VarInd(i), Choice, CompareMethod.Binary) = 1 And InStr(sel1, CodInd(i), CompareMethod.Binary) = 1 Then

                            ' The remainder starts after slot 3's code, and the loop consumes slot
                            ' 4 onward with the same length rule as for component 1.
                            Choice = Mid(VarInd(i), Len(gruppiClasse1.ComposizioneGruppo(3)) + 1)

                            ' Continuing the example, the remainder "QRSX" works as follows. K=4
                            ' marks slot 4 and leaves "SX". K=5 marks slot 5 and leaves "X". K=6
                            ' marks slot 6, whose empty code removes nothing. Slots 7 to 10 are
                            ' then marked as well, until K reaches 10.
                            K = 3
                            Do While Choice <> "" And K < 10
                                K = K + 1
                                Select Case K
                                    Case 4
                                        GruppiClasse2.DescComp4Scelto = "****"
                                        GruppiClasse2.Comp4Scelto = "****"
                                        DataGridView1.Item(6, 1).Value = "****"
                                        Choice = Mid(Choice, Len(gruppiClasse1.ComposizioneGruppo(4)) + 1)
                                    Case 5
                                        GruppiClasse2.DescComp5Scelto = "****"
                                        GruppiClasse2.Comp5Scelto = "****"
                                        DataGridView1.Item(7, 1).Value = "****"
                                        Choice = Mid(Choice, Len(gruppiClasse1.ComposizioneGruppo(5)) + 1)
                                    Case 6
                                        GruppiClasse2.DescComp6Scelto = "****"
                                        GruppiClasse2.Comp6Scelto = "****"
                                        DataGridView1.Item(8, 1).Value = "****"
                                        Choice = Mid(Choice, Len(gruppiClasse1.ComposizioneGruppo(6)) + 1)
                                    Case 7
                                        GruppiClasse2.DescComp7Scelto = "****"
                                        GruppiClasse2.Comp7Scelto = "****"
                                        DataGridView1.Item(9, 1).Value = "****"
                                        Choice = Mid(Choice, Len(gruppiClasse1.ComposizioneGruppo(7)) + 1)
                                    Case 8
                                        GruppiClasse2.DescComp8Scelto = "****"
                                        GruppiClasse2.Comp8Scelto = "****"
                                        DataGridView1.Item(10, 1).Value = "****"
                                        Choice = Mid(Choice, Len(gruppiClasse1.ComposizioneGruppo(8)) + 1)
                                    Case 9
                                        GruppiClasse2.DescComp9Scelto = "****"
                                        GruppiClasse2.Comp9Scelto = "****"
                                        DataGridView1.Item(11, 1).Value = "****"
                                        Choice = Mid(Choice, Len(gruppiClasse1.ComposizioneGruppo(9)) + 1)
                                    Case 10
                                        GruppiClasse2.DescComp10Scelto = "****"
                                        GruppiClasse2.Comp10Scelto = "****"
                                        DataGridView1.Item(12, 1).Value = "****"
                                        Choice = Mid(Choice, Len(gruppiClasse1.ComposizioneGruppo(10)) + 1)
                                End Select
                            Loop


                            Exit For
                        End If
                    Next
                Next

            End If
            ' Component 4 uses column 6. The reset and the marking both start at slot 5, and
            ' Choice joins slots 4 through 10.
            If gruppiClasse1.ComposizioneGruppo(4) = PerOffline.GruppoInSelezione Then
                ' i is reloaded from the clicked row, since earlier slot blocks used it as a loop
                ' counter.
                i = e.RowIndex
                GruppiClasse2.Comp4Scelto = DataGridView2.Item(0, i).Value
                Sqlc = Connessioni.DaiConnessioneMetalWork()
                sqlConn = New Data.OleDb.OleDbConnection(Sqlc)
                sqlConn.Open()
                Sqlc = ""
                Tabella = "B00" & Mid(Traduci.LinguaInUso, 1, 1)
                Sqlc = Sqlc & " SELECT * "
                Sqlc = Sqlc & " from  " & Tabella & " where cod_art=?"
                cmdT1 = New System.Data.OleDb.OleDbCommand(Sqlc, sqlConn)
                cmdT1.Parameters.AddWithValue("?", GruppiClasse2.Comp4Scelto & "")
                rsT1 = cmdT1.ExecuteReader
                Do While rsT1.Read
                    GruppiClasse2.DescComp4Scelto = ""
                    If Not IsDBNull(rsT1("descri_lunga")) Then
                        GruppiClasse2.DescComp4Scelto = rsT1("descri_lunga")
                    End If
                Loop
                rsT1.Close()
                sqlConn.Close()
                ' Column 6 holds component 4: code in row 1, description in row 2.
                DataGridView1.Item(6, 1).Value = DataGridView2.Item(0, i).Value
                DataGridView1.Item(6, 2).Value = GruppiClasse2.DescComp4Scelto
                ' The reset starts at column 7 and runs only when RighePres is at least 5.
                For k1 = 5 To RighePres
                    If DataGridView1.Item(k1 + 2, 1).Value = "****" Then
                        DataGridView1.Item(k1 + 2, 1).Value = DataGridView1.Item(k1 + 2, 0).Value
                        Select Case k1
                            Case 5
                                GruppiClasse2.DescComp5Scelto = ""
                                GruppiClasse2.Comp5Scelto = ""
                            Case 6
                                GruppiClasse2.DescComp6Scelto = ""
                                GruppiClasse2.Comp6Scelto = ""
                            Case 7
                                GruppiClasse2.DescComp7Scelto = ""
                                GruppiClasse2.Comp7Scelto = ""
                            Case 8
                                GruppiClasse2.DescComp8Scelto = ""
                                GruppiClasse2.Comp8Scelto = ""
                            Case 9
                                GruppiClasse2.DescComp9Scelto = ""
                                GruppiClasse2.Comp9Scelto = ""
                            Case 10
                                GruppiClasse2.DescComp10Scelto = ""
                                GruppiClasse2.Comp10Scelto = ""
                        End Select
                    Else
                        Exit For
                    End If
                Next
                ' The join ignores xx, so the seven passes from 10 down to 4 all test the same
                ' composition of slots 4 to 10.
                For xx = 10 To 4 Step -1
                    Choice = ""

                    For i = 4 To 10
                        Choice = Choice & gruppiClasse1.ComposizioneGruppo(i)
                    Next


                    For i = 1 To 10
                        If InStr(1, VarInd(i), Choice, CompareMethod.Binary) = 1 And InStr(sel1, CodInd(i), CompareMethod.Binary) = 1 Then

                            ' The remainder starts after slot 4's code, so the first character
                            ' consumed by the marking loop belongs to slot 5.
                            Choice = Mid(VarInd(i), Len(gruppiClasse1.ComposizioneGruppo(4)) + 1)
                            ' K starts at 4, so at most six slots, 5 to 10, can be marked from
                            ' this block.
                            K = 4
                            Do While Choice <> "" And K < 10
                                K = K + 1
                                Select Case K
                                    Case 5
                                        GruppiClasse2.DescComp5Scelto = "****"
                                        GruppiClasse2.Comp5Scelto = "****"
                                        DataGridView1.Item(7, 1).Value = "****"
                                        Choice = Mid(Choice, Len(gruppiClasse1.ComposizioneGruppo(5)) + 1)
                                    Case 6
                                        GruppiClasse2.DescComp6Scelto = "****"
                                        GruppiClasse2.Comp6Scelto = "****"
                                        DataGridView1.Item(8, 1).Value = "****"
                                        Choice = Mid(Choice, Len(gruppiClasse1.ComposizioneGruppo(6)) + 1)
                                    Case 7
                                        GruppiClasse2.DescComp7Scelto = "****"
                                        GruppiClasse2.Comp7Scelto = "****"
                                        DataGridView1.Item(9, 1).Value = "****"
                                        Choice = Mid(Choice, Len(gruppiClasse1.ComposizioneGruppo(7)) + 1)
                                    Case 8
                                        GruppiClasse2.DescComp8Scelto = "****"
                                        GruppiClasse2.Comp8Scelto = "****"
                                        DataGridView1.Item(10, 1).Value = "****"
                                        Choice = Mid(Choice, Len(gruppiClasse1.ComposizioneGruppo(8)) + 1)
                                    Case 9
                                        GruppiClasse2.DescComp9Scelto = "****"
                                        GruppiClasse2.Comp9Scelto = "****"
                                        DataGridView1.Item(11, 1).Value = "****"
                                        Choice = Mid(Choice, Len(gruppiClasse1.ComposizioneGruppo(9)) + 1)
                                    Case 10
                                        GruppiClasse2.DescComp10Scelto = "****"
                                        GruppiClasse2.Comp10Scelto = "****"
                                        DataGridView1.Item(12, 1).Value = "****"
                                        Choice = Mid(Choice, Len(gruppiClasse1.ComposizioneGruppo(10)) + 1)
                                End Select
                            Loop


                            Exit For
                        End If
                    Next

                Next

            End If
            ' Component 5 uses column 7. The reset and the marking both start at slot 6, and
            ' Choice joins slots 5 through 10.
            If gruppiClasse1.ComposizioneGruppo(5) = PerOffline.GruppoInSelezione Then
                ' i is reloaded from the clicked row before it is used to read DataGridView2.
                i = e.RowIndex
                GruppiClasse2.Comp5Scelto = DataGridView2.Item(0, i).Value
                ' Each slot block opens and closes its own connection. When several blocks run for
                ' one click, each makes its own round trip for its description.
                Sqlc = Connessioni.DaiConnessioneMetalWork()
                sqlConn = New Data.OleDb.OleDbConnection(Sqlc)
                sqlConn.Open()
                Sqlc = ""
                Tabella = "B00" & Mid(Traduci.LinguaInUso, 1, 1)
                Sqlc = Sqlc & " SELECT * "
                Sqlc = Sqlc & " from  " & Tabella & " where cod_art=?"
                cmdT1 = New System.Data.OleDb.OleDbCommand(Sqlc, sqlConn)
                cmdT1.Parameters.AddWithValue("?", GruppiClasse2.Comp5Scelto & "")
                rsT1 = cmdT1.ExecuteReader
                Do While rsT1.Read
                    GruppiClasse2.DescComp5Scelto = ""
                    If Not IsDBNull(rsT1("descri_lunga")) Then
                        GruppiClasse2.DescComp5Scelto = rsT1("descri_lunga")
                    End If
                Loop
                rsT1.Close()
                sqlConn.Close()
                ' Column 7 holds component 5, with its code in row 1 and its description in row 2.
                DataGridView1.Item(7, 1).Value = DataGridView2.Item(0, i).Value
                DataGridView1.Item(7, 2).Value = GruppiClasse2.DescComp5Scelto
                ' The reset starts at column 8 and runs only when RighePres is at least 6.
                For k1 = 6 To RighePres
                    If DataGridView1.Item(k1 + 2, 1).Value = "****" Then
                        DataGridView1.Item(k1 + 2, 1).Value = DataGridView1.Item(k1 + 2, 0).Value
                        Select Case k1
                            Case 6
                                GruppiClasse2.DescComp6Scelto = ""
                                GruppiClasse2.Comp6Scelto = ""
                            Case 7
                                GruppiClasse2.DescComp7Scelto = ""
                                GruppiClasse2.Comp7Scelto = ""
                            Case 8
                                GruppiClasse2.DescComp8Scelto = ""
                                GruppiClasse2.Comp8Scelto = ""
                            Case 9
                                GruppiClasse2.DescComp9Scelto = ""
                                GruppiClasse2.Comp9Scelto = ""
                            Case 10
                                GruppiClasse2.DescComp10Scelto = ""
                                GruppiClasse2.Comp10Scelto = ""
                        End Select
                    Else
                        Exit For
                    End If
                Next
                ' Six passes run, from 10 down to 5. The join uses the fixed range of slots 5 to
                ' 10, so each pass repeats the same test.
                For xx = 10 To 5 Step -1
                    Choice = ""

                    For i = 5 To 10
                        Choice = Choice & gruppiClasse1.ComposizioneGruppo(i)
                    Next


                    For i = 1 To 10
                        If InStr(1, VarInd(i), Choice, CompareMethod.Binary) = 1 And InStr(sel1, CodInd(i), CompareMethod.Binary) = 1 Then

                            ' The remainder begins after slot 5's code. Its length, not its
                            ' content, decides how much is skipped.
                            Choice = Mid(VarInd(i), Len(gruppiClasse1.ComposizioneGruppo(5)) + 1)
                            ' K starts at 5, so the marking covers at most slots 6 to 10, in
                            ' columns 8 to 12.
                            K = 5
                            Do While Choice <> "" And K < 10
                                K = K + 1
                                Select Case K
                                    Case 6
                                        GruppiClasse2.DescComp6Scelto = "****"
                                        GruppiClasse2.Comp6Scelto = "****"
                                        DataGridView1.Item(8, 1).Value = "****"
                                        Choice = Mid(Choice, Len(gruppiClasse1.ComposizioneGruppo(6)) + 1)
                                    Case 7
                                        GruppiClasse2.DescComp7Scelto = "****"
                                        GruppiClasse2.Comp7Scelto = "****"
                                        DataGridView1.Item(9, 1).Value = "****"
                                        Choice = Mid(Choice, Len(gruppiClasse1.ComposizioneGruppo(7)) + 1)
                                    Case 8
                                        GruppiClasse2.DescComp8Scelto = "****"
                                        GruppiClasse2.Comp8Scelto = "****"
                                        DataGridView1.Item(10, 1).Value = "****"
                                        Choice = Mid(Choice, Len(gruppiClasse1.ComposizioneGruppo(8)) + 1)
                                    Case 9
                                        GruppiClasse2.DescComp9Scelto = "****"
                                        GruppiClasse2.Comp9Scelto = "****"
                                        DataGridView1.Item(11, 1).Value = "****"
                                        Choice = Mid(Choice, Len(gruppiClasse1.ComposizioneGruppo(9)) + 1)
                                    Case 10
                                        GruppiClasse2.DescComp10Scelto = "****"
                                        GruppiClasse2.Comp10Scelto = "****"
                                        DataGridView1.Item(12, 1).Value = "****"
                                        Choice = Mid(Choice, Len(gruppiClasse1.ComposizioneGruppo(10)) + 1)
                                End Select
                            Loop


                            Exit For
                        End If
                    Next
                Next

            End If
            ' Component 6 uses column 8. The reset and the marking both start at slot 7, and
            ' Choice joins slots 6 through 10.
            If gruppiClasse1.ComposizioneGruppo(6) = PerOffline.GruppoInSelezione Then
                ' i is reloaded from the clicked row, as in the other slot blocks.
                i = e.RowIndex
                GruppiClasse2.Comp6Scelto = DataGridView2.Item(0, i).Value
                Sqlc = Connessioni.DaiConnessioneMetalWork()
                sqlConn = New Data.OleDb.OleDbConnection(Sqlc)
                sqlConn.Open()
                Sqlc = ""
                Tabella = "B00" & Mid(Traduci.LinguaInUso, 1, 1)
                Sqlc = Sqlc & " SELECT * "
                Sqlc = Sqlc & " from  " & Tabella & " where cod_art=?"
                cmdT1 = New System.Data.OleDb.OleDbCommand(Sqlc, sqlConn)
                cmdT1.Parameters.AddWithValue("?", GruppiClasse2.Comp6Scelto & "")
                rsT1 = cmdT1.ExecuteReader
                Do While rsT1.Read
                    GruppiClasse2.DescComp6Scelto = ""
                    If Not IsDBNull(rsT1("descri_lunga")) Then
                        GruppiClasse2.DescComp6Scelto = rsT1("descri_lunga")
                    End If
                Loop
                rsT1.Close()
                sqlConn.Close()
                ' Column 8 holds component 6: code in row 1, description in row 2.
                DataGridView1.Item(8, 1).Value = DataGridView2.Item(0, i).Value
                DataGridView1.Item(8, 2).Value = GruppiClasse2.DescComp6Scelto
                ' The reset starts at column 9 and runs only when RighePres is at least 7.
                For k1 = 7 To RighePres
                    If DataGridView1.Item(k1 + 2, 1).Value = "****" Then
                        DataGridView1.Item(k1 + 2, 1).Value = DataGridView1.Item(k1 + 2, 0).Value
                        Select Case k1
                            Case 7
                                GruppiClasse2.DescComp7Scelto = ""
                                GruppiClasse2.Comp7Scelto = ""
                            Case 8
                                GruppiClasse2.DescComp8Scelto = ""
                                GruppiClasse2.Comp8Scelto = ""
                            Case 9
                                GruppiClasse2.DescComp9Scelto = ""
                                GruppiClasse2.Comp9Scelto = ""
                            Case 10
                                GruppiClasse2.DescComp10Scelto = ""
                                GruppiClasse2.Comp10Scelto = ""
                        End Select
                    Else
                        Exit For
                    End If
                Next
                ' Five passes run, from 10 down to 6. Each joins slots 6 to 10 in the same way, so
                ' the result does not change between passes.
                For xx = 10 To 6 Step -1
                    Choice = ""

                    For i = 6 To 10
                        Choice = Choice & gruppiClasse1.ComposizioneGruppo(i)
                    Next

                    For i = 1 To 10
                        If InStr(1, VarInd(i), Choice, CompareMethod.Binary) = 1 And InStr(sel1, CodInd(i), CompareMethod.Binary) = 1 Then

                            ' For example, slot codes "X", "YY" and "Z" in slots 6 to 8, with
                            ' slots 9 and 10 empty, and a matching variant "XYYZ" leave "YYZ".
                            ' That marks slot 7, then slot 8, and leaves "".
                            Choice = Mid(VarInd(i), Len(gruppiClasse1.ComposizioneGruppo(6)) + 1)
                            ' K starts at 6, so the first mark is slot 7, in column 9.
                            K = 6
                            Do While Choice <> "" And K < 10
                                K = K + 1
                                Select Case K
                                    Case 7
                                        GruppiClasse2.DescComp7Scelto = "****"
                                        GruppiClasse2.Comp7Scelto = "****"
                                        DataGridView1.Item(9, 1).Value = "****"
                                        Choice = Mid(Choice, Len(gruppiClasse1.ComposizioneGruppo(7)) + 1)
                                    Case 8
                                        GruppiClasse2.DescComp8Scelto = "****"
                                        GruppiClasse2.Comp8Scelto = "****"
                                        DataGridView1.Item(10, 1).Value = "****"
                                        Choice = Mid(Choice, Len(gruppiClasse1.ComposizioneGruppo(8)) + 1)
                                    Case 9
                                        GruppiClasse2.DescComp9Scelto = "****"
                                        GruppiClasse2.Comp9Scelto = "****"
                                        DataGridView1.Item(11, 1).Value = "****"
                                        Choice = Mid(Choice, Len(gruppiClasse1.ComposizioneGruppo(9)) + 1)
                                    Case 10
                                        GruppiClasse2.DescComp10Scelto = "****"
                                        GruppiClasse2.Comp10Scelto = "****"
                                        DataGridView1.Item(12, 1).Value = "****"
                                        Choice = Mid(Choice, Len(gruppiClasse1.ComposizioneGruppo(10)) + 1)
                                End Select
                            Loop


                            Exit For
                        End If
                    Next
                Next

            End If
            ' Component 7 uses column 9. The reset and the marking both start at slot 8, and
            ' Choice joins slots 7 through 10.
            If gruppiClasse1.ComposizioneGruppo(7) = PerOffline.GruppoInSelezione Then
                ' i is reloaded from the clicked row before the grid is read.
                i = e.RowIndex
                GruppiClasse2.Comp7Scelto = DataGridView2.Item(0, i).Value
                Sqlc = Connessioni.DaiConnessioneMetalWork()
                sqlConn = New Data.OleDb.OleDbConnection(Sqlc)
                sqlConn.Open()
                Sqlc = ""
                Tabella = "B00" & Mid(Traduci.LinguaInUso, 1, 1)
                Sqlc = Sqlc & " SELECT * "
                Sqlc = Sqlc & " from  " & Tabella & " where cod_art=?"
                cmdT1 = New System.Data.OleDb.OleDbCommand(Sqlc, sqlConn)
                cmdT1.Parameters.AddWithValue("?", GruppiClasse2.Comp7Scelto & "")
                rsT1 = cmdT1.ExecuteReader
                Do While rsT1.Read
                    GruppiClasse2.DescComp7Scelto = ""
                    If Not IsDBNull(rsT1("descri_lunga")) Then
                        GruppiClasse2.DescComp7Scelto = rsT1("descri_lunga")
                    End If
                Loop
                rsT1.Close()
                sqlConn.Close()
                ' Column 9 holds component 7, with its code in row 1 and its description in row 2.
                DataGridView1.Item(9, 1).Value = DataGridView2.Item(0, i).Value
                DataGridView1.Item(9, 2).Value = GruppiClasse2.DescComp7Scelto
                ' The reset starts at column 10 and runs only when RighePres is at least 8.
                For k1 = 8 To RighePres
                    If DataGridView1.Item(k1 + 2, 1).Value = "****" Then
                        DataGridView1.Item(k1 + 2, 1).Value = DataGridView1.Item(k1 + 2, 0).Value
                        Select Case k1
                            Case 8
                                GruppiClasse2.DescComp8Scelto = ""
                                GruppiClasse2.Comp8Scelto = ""
                            Case 9
                                GruppiClasse2.DescComp9Scelto = ""
                                GruppiClasse2.Comp9Scelto = ""
                            Case 10
                                GruppiClasse2.DescComp10Scelto = ""
                                GruppiClasse2.Comp10Scelto = ""
                        End Select
                    Else
                        Exit For
                    End If
                Next
                ' Four passes run, from 10 down to 7, each with the same composition of slots 7 to
                ' 10.
                For xx = 10 To 7 Step -1
                    Choice = ""

                    For i = 7 To 10
                        Choice = Choice & gruppiClasse1.ComposizioneGruppo(i)
                    Next


                    For i = 1 To 10
                        If InStr(1, VarInd(i), Choice, CompareMethod.Binary) = 1 And InStr(sel1, CodInd(i), CompareMethod.Binary) = 1 Then

                            ' The remainder begins after slot 7's code. At most three slots, 8 to
                            ' 10, are left to consume it.
                            Choice = Mid(VarInd(i), Len(gruppiClasse1.ComposizioneGruppo(7)) + 1)
                            ' K starts at 7, so the marks can fall only in columns 10, 11 and 12.
                            K = 7
                            Do While Choice <> "" And K < 10
                                K = K + 1
                                Select Case K
                                    Case 8
                                        GruppiClasse2.DescComp8Scelto = "****"
                                        GruppiClasse2.Comp8Scelto = "****"
                                        DataGridView1.Item(10, 1).Value = "****"
                                        Choice = Mid(Choice, Len(gruppiClasse1.ComposizioneGruppo(8)) + 1)
                                    Case 9
                                        GruppiClasse2.DescComp9Scelto = "****"
                                        GruppiClasse2.Comp9Scelto = "****"
                                        DataGridView1.Item(11, 1).Value = "****"
                                        Choice = Mid(Choice, Len(gruppiClasse1.ComposizioneGruppo(9)) + 1)
                                    Case 10
                                        GruppiClasse2.DescComp10Scelto = "****"
                                        GruppiClasse2.Comp10Scelto = "****"
                                        DataGridView1.Item(12, 1).Value = "****"
                                        Choice = Mid(Choice, Len(gruppiClasse1.ComposizioneGruppo(10)) + 1)
                                End Select
                            Loop
                            ' Leaving the variant scan here does not end the passes. The remaining
                            ' passes of xx find the same variant again.
                            Exit For
                        End If
                    Next

                Next
            End If
            ' Component 8 uses column 10. Only slots 9 and 10 can be reset or marked.
            If gruppiClasse1.ComposizioneGruppo(8) = PerOffline.GruppoInSelezione Then
                ' i is reloaded from the clicked row, since any earlier slot block that ran left
                ' it as a counter.
                i = e.RowIndex
                GruppiClasse2.Comp8Scelto = DataGridView2.Item(0, i).Value
                Sqlc = Connessioni.DaiConnessioneMetalWork()
                sqlConn = New Data.OleDb.OleDbConnection(Sqlc)
                sqlConn.Open()
                Sqlc = ""
                Tabella = "B00" & Mid(Traduci.LinguaInUso, 1, 1)
                Sqlc = Sqlc & " SELECT * "
                Sqlc = Sqlc & " from  " & Tabella & " where cod_art=?"
                cmdT1 = New System.Data.OleDb.OleDbCommand(Sqlc, sqlConn)
                cmdT1.Parameters.AddWithValue("?", GruppiClasse2.Comp8Scelto & "")
                rsT1 = cmdT1.ExecuteReader
                Do While rsT1.Read
                    GruppiClasse2.DescComp8Scelto = ""
                    If Not IsDBNull(rsT1("descri_lunga")) Then
                        GruppiClasse2.DescComp8Scelto = rsT1("descri_lunga")
                    End If
                Loop
                rsT1.Close()
                sqlConn.Close()
                ' Column 10 holds component 8: code in row 1, description in row 2.
                DataGridView1.Item(10, 1).Value = DataGridView2.Item(0, i).Value
                DataGridView1.Item(10, 2).Value = GruppiClasse2.DescComp8Scelto
                ' The reset checks columns 11 and 12 and runs only when RighePres is at least 9.
                For k1 = 9 To RighePres
                    If DataGridView1.Item(k1 + 2, 1).Value = "****" Then
                        DataGridView1.Item(k1 + 2, 1).Value = DataGridView1.Item(k1 + 2, 0).Value
                        Select Case k1
                            Case 9
                                GruppiClasse2.DescComp9Scelto = ""
                                GruppiClasse2.Comp9Scelto = ""

                            Case 10
                                GruppiClasse2.DescComp10Scelto = ""
                                GruppiClasse2.Comp10Scelto = ""
                        End Select
                    Else
                        Exit For
                    End If
                Next
                ' Three passes run, with xx at 10, 9 and 8, each joining slots 8 to 10.
                For xx = 10 To 8 Step -1

                    Choice = ""

                    For i = 8 To 10
                        Choice = Choice & gruppiClasse1.ComposizioneGruppo(i)
                    Next


                    For i = 1 To 10
                        If InStr(1, VarInd(i), Choice, CompareMethod.Binary) = 1 And InStr(sel1, CodInd(i), CompareMethod.Binary) = 1 Then
                            ' For example, slot codes "AB", "C" and "D" in slots 8 to 10 and a
                            ' variant "ABCD" leave "CD". K=9 marks slot 9 and leaves "D". K=10
                            ' marks slot 10 and leaves "".
                            Choice = Mid(VarInd(i), Len(gruppiClasse1.ComposizioneGruppo(8)) + 1)
                            ' K starts at 8, so only slots 9 and 10 can be marked.
                            K = 8
                            Do While Choice <> "" And K < 10
                                K = K + 1
                                Select Case K
                                    Case 9
                                        GruppiClasse2.DescComp9Scelto = "****"
                                        GruppiClasse2.Comp9Scelto = "****"
                                        DataGridView1.Item(11, 1).Value = "****"
                                        Choice = Mid(Choice, Len(gruppiClasse1.ComposizioneGruppo(9)) + 1)
                                    Case 10
                                        GruppiClasse2.DescComp10Scelto = "****"
                                        GruppiClasse2.Comp10Scelto = "****"
                                        DataGridView1.Item(12, 1).Value = "****"
                                        Choice = Mid(Choice, Len(gruppiClasse1.ComposizioneGruppo(10)) + 1)
                                End Select
                            Loop

                            ' Only the first qualifying variant in index order is applied in each
                            ' pass.
                            Exit For
                        End If
                    Next
                Next

            End If
            ' Component 9 uses column 11. Only slot 10 can be reset or marked.
            If gruppiClasse1.ComposizioneGruppo(9) = PerOffline.GruppoInSelezione Then
                ' i is reloaded from the clicked row before column 0 is read.
                i = e.RowIndex
                GruppiClasse2.Comp9Scelto = DataGridView2.Item(0, i).Value
                Sqlc = Connessioni.DaiConnessioneMetalWork()
                sqlConn = New Data.OleDb.OleDbConnection(Sqlc)
                sqlConn.Open()
                Sqlc = ""
                Tabella = "B00" & Mid(Traduci.LinguaInUso, 1, 1)
                Sqlc = Sqlc & " SELECT * "
                Sqlc = Sqlc & " from  " & Tabella & " where cod_art=?"
                cmdT1 = New System.Data.OleDb.OleDbCommand(Sqlc, sqlConn)
                cmdT1.Parameters.AddWithValue("?", GruppiClasse2.Comp9Scelto & "")
                rsT1 = cmdT1.ExecuteReader
                Do While rsT1.Read
                    GruppiClasse2.DescComp9Scelto = ""
                    If Not IsDBNull(rsT1("descri_lunga")) Then
                        GruppiClasse2.DescComp9Scelto = rsT1("descri_lunga")
                    End If
                Loop
                rsT1.Close()
                sqlConn.Close()
                ' Column 11 holds component 9: code in row 1, description in row 2.
                DataGridView1.Item(11, 1).Value = DataGridView2.Item(0, i).Value
                DataGridView1.Item(11, 2).Value = GruppiClasse2.DescComp9Scelto

                ' Only column 12 (slot 10) is checked. This bound does not depend on RighePres,
                ' unlike the reset loops above.
                For k1 = 10 To 10
                    If DataGridView1.Item(k1 + 2, 1).Value = "****" Then
                        DataGridView1.Item(k1 + 2, 1).Value = DataGridView1.Item(k1 + 2, 0).Value
                        Select Case k1
                            Case 10
                                GruppiClasse2.DescComp10Scelto = ""
                                GruppiClasse2.Comp10Scelto = ""

                        End Select
                    Else
                        Exit For
                    End If
                Next
                ' Two passes run, with xx at 10 and 9. Both build the same Choice from slots 9 and
                ' 10.
                For xx = 10 To 9 Step -1
                    Choice = ""

                    ' Choice joins the codes of slots 9 and 10.
                    For i = 9 To 10
                        Choice = Choice & gruppiClasse1.ComposizioneGruppo(i)
                    Next


                    For i = 1 To 10
                        If InStr(1, VarInd(i), Choice, CompareMethod.Binary) = 1 And InStr(sel1, CodInd(i), CompareMethod.Binary) = 1 Then
                            ' The remainder after slot 9's code marks slot 10; anything beyond
                            ' slot 10's code length is ignored.
                            Choice = Mid(VarInd(i), Len(gruppiClasse1.ComposizioneGruppo(9)) + 1)
                            ' K starts at 9, so the loop can run at most once and mark slot 10 in
                            ' column 12.
                            K = 9
                            Do While Choice <> "" And K < 10
                                K = K + 1
                                Select Case K
                                    Case 10
                                        GruppiClasse2.DescComp10Scelto = "****"
                                        GruppiClasse2.Comp10Scelto = "****"
                                        ' As in the other blocks, only row 1 of column 12 receives
                                        ' the marker. Row 2 keeps its description.
                                        DataGridView1.Item(12, 1).Value = "****"
                                        Choice = Mid(Choice, Len(gruppiClasse1.ComposizioneGruppo(10)) + 1)
                                End Select
                            Loop
                            Exit For
                        End If
                    Next
                Next
            End If
            ' Slot 10 is the last one and has no later slots, so choosing it only stores the code
            ' and description in column 12, with no reset and no marking.
            If gruppiClasse1.ComposizioneGruppo(10) = PerOffline.GruppoInSelezione Then
                ' i is reloaded from the clicked row, since an earlier slot block may have left it
                ' at a variant index.
                i = e.RowIndex
                ' The clicked code becomes GruppiClasse2.Comp10Scelto. The B00x lookup below
                ' fetches its description the same way as for the other slots.
                GruppiClasse2.Comp10Scelto = DataGridView2.Item(0, i).Value
                Sqlc = Connessioni.DaiConnessioneMetalWork()
                sqlConn = New Data.OleDb.OleDbConnection(Sqlc)
                sqlConn.Open()
                Sqlc = ""
                Tabella = "B00" & Mid(Traduci.LinguaInUso, 1, 1)
                Sqlc = Sqlc & " SELECT * "
                Sqlc = Sqlc & " from  " & Tabella & " where cod_art=?"
                cmdT1 = New System.Data.OleDb.OleDbCommand(Sqlc, sqlConn)
                ' The stored code is bound to the cod_art placeholder, joined with "" so a missing
                ' value is sent as an empty string.
                cmdT1.Parameters.AddWithValue("?", GruppiClasse2.Comp10Scelto & "")
                rsT1 = cmdT1.ExecuteReader
                Do While rsT1.Read
                    GruppiClasse2.DescComp10Scelto = ""
                    If Not IsDBNull(rsT1("descri_lunga")) Then
                        GruppiClasse2.DescComp10Scelto = rsT1("descri_lunga")
                    End If
                Loop
                rsT1.Close()
                sqlConn.Close()
                ' Column 12 is the last column the handler writes. DataGridView1 must therefore
                ' have columns 0 to 12 and rows 0 to 2 for every block to work.
                DataGridView1.Item(12, 1).Value = DataGridView2.Item(0, i).Value
                ' As in the other blocks, DescComp10Scelto keeps its earlier value when no B00x
                ' row matched, and that value is what row 2 shows.
                DataGridView1.Item(12, 2).Value = GruppiClasse2.DescComp10Scelto
            End If

        End If

    End Sub

End Class
