' Confirms the user's group choice and fills the grid of the form that opened this one. When a
' group has been chosen, it first looks up a long description for each of up to ten chosen
' component codes in a language-dependent OleDb table, storing each result back into
' GruppiClasse2. It then builds four parallel arrays: a heading row, a row for the chosen group,
' family and tube, and one row per non-empty composition slot in gruppiClasse1. Those rows read
' the descriptions just stored, so the lookup pass must finish before the rows are built. The form
' closes after the click whether or not a group was chosen, and a resize handler keeps the grids
' and label in step with the form width.
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports System.Drawing.Printing
Imports System.Data.OleDb
Partial Public Class SelezionaGruppo
    Inherits System.Windows.Forms.Form

    Public Shared Famiglia As String
    ''' <summary>
    ''' Inside MenuItem1_Click a local array is also named Gruppo and hides this shared field, so
    ''' every use of Gruppo in that method means the array, not this field.
    ''' </summary>
    Public Shared Gruppo As String

    ''' <summary>
    ''' Grid belonging to the opening form, which must assign it before MenuItem1 is clicked with a
    ''' group chosen; the click handler clears its rows, adds the new ones and makes it visible, and
    ''' would fail on Nothing.
    ''' </summary>
    Public FormCheMiHaAperto As DataGridView

    ''' <summary>
    ''' DataGridView1, DataGridView2 and Label19 are resized together in SelezionaGruppo_Resize.
    ''' </summary>
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView

    ''' <summary>
    ''' Runs in two passes over shared state: first it refreshes DescComp1Scelto to DescComp10Scelto
    ''' from the database, then it turns the chosen group and its composition slots into grid rows.
    ''' With no group chosen it only closes the form.
    ''' </summary>
    Private Sub MenuItem1_Click(sender As Object, e As EventArgs) Handles MenuItem1.Click

        Dim MyComandoOle As OleDbCommand
        Dim MiaStringaConnessione As String
        Dim MyConnectionOle As OleDbConnection
        ' Holds the index of the last filled array slot; it is raised before each fill, so rows
        ' occupy indexes 1 to i and index 0 is never written.
        Dim i As Integer = 0
        Dim MyReaderSelect As OleDbDataReader
        Dim k As Integer
        Dim Stringasql As String
        Dim NomeTabella As String

        ' The four arrays start with one element and grow together through ReDim Preserve, so a
        ' single index k always addresses the same row in all of them.
        Dim Gruppo(0) As String
        Dim Codice(0) As String
        Dim Diametro(0) As String
        Dim Valore(0) As String

        ' An empty GruppoScelto skips all lookups and grid changes, leaving the caller's grid as
        ' it was before Me.Close runs.
        If GruppiClasse2.GruppoScelto <> "" Then

            ' Clears every description first, so a slot whose code is empty or matches no row
            ' shows an empty description instead of one left over from an earlier confirmation.
            GruppiClasse2.DescComp1Scelto = ""
            GruppiClasse2.DescComp2Scelto = ""
            GruppiClasse2.DescComp3Scelto = ""
            GruppiClasse2.DescComp4Scelto = ""
            GruppiClasse2.DescComp5Scelto = ""
            GruppiClasse2.DescComp6Scelto = ""
            GruppiClasse2.DescComp7Scelto = ""
            GruppiClasse2.DescComp8Scelto = ""
            GruppiClasse2.DescComp9Scelto = ""
            GruppiClasse2.DescComp10Scelto = ""

            ' One connection serves all ten lookups and is closed only after the last one.
            MiaStringaConnessione = DaiConnessioneCalreVan()
            MyConnectionOle = New OleDbConnection(MiaStringaConnessione)
            MyConnectionOle.Open()

            ' The same lookup is repeated for slots 1 to 10, changing only which CompNScelto is
            ' read and which DescCompNScelto is written; a slot with an empty code is not queried.
            If GruppiClasse2.Comp1Scelto <> "" Then
                Stringasql = ""
                ' The table name is "B00" followed by the first character of LinguaInUso, so a
                ' language value starting with "E" reads table B00E.
                NomeTabella = ("B00" & Mid(LinguaInUso, 1, 1))

                Stringasql = (Stringasql + " SELECT * ")
                ' The table name is concatenated into the SQL text, while the article code is
                ' passed as the positional ? parameter.
                Stringasql = (Stringasql + (" from  " & (NomeTabella & " where cod_art=?")))
                MyComandoOle = New OleDbCommand(Stringasql, MyConnectionOle)
                ' OleDb binds parameters by position, not by name, so this value fills the single
                ' ? and the "@cod_art" label is not matched against the SQL.
                MyComandoOle.Parameters.AddWithValue("@cod_art", GruppiClasse2.Comp1Scelto)
                MyReaderSelect = MyComandoOle.ExecuteReader()

                ' Each matching row resets and then overwrites the description, so with several
                ' matches the last row read wins, and a NULL descri_lunga in that last row leaves
                ' an empty description.
                Do While MyReaderSelect.Read()
                    GruppiClasse2.DescComp1Scelto = ""
                    If Not IsDBNull(MyReaderSelect.Item("descri_lunga")) Then

                        GruppiClasse2.DescComp1Scelto = MyReaderSelect.Item("descri_lunga")
                    End If

                Loop
                ' Closed before the next block builds its command on the same connection.
                MyReaderSelect.Close()

            End If


            ' Slot 2 lookup, same steps as slot 1.
            If GruppiClasse2.Comp2Scelto <> "" Then
                Stringasql = ""
                NomeTabella = ("B00" & Mid(LinguaInUso, 1, 1))

                Stringasql = (Stringasql + " SELECT * ")
                Stringasql = (Stringasql + (" from  " & (NomeTabella & " where cod_art=?")))
                MyComandoOle = New OleDbCommand(Stringasql, MyConnectionOle)
                MyComandoOle.Parameters.AddWithValue("@cod_art", GruppiClasse2.Comp2Scelto)
                MyReaderSelect = MyComandoOle.ExecuteReader()

                Do While MyReaderSelect.Read()
                    GruppiClasse2.DescComp2Scelto = ""
                    If Not IsDBNull(MyReaderSelect.Item("descri_lunga")) Then

                        GruppiClasse2.DescComp2Scelto = MyReaderSelect.Item("descri_lunga")
                    End If

                Loop
                MyReaderSelect.Close()

            End If


            If GruppiClasse2.Comp3Scelto <> "" Then
                Stringasql = ""
                NomeTabella = ("B00" & Mid(LinguaInUso, 1, 1))

                Stringasql = (Stringasql + " SELECT * ")
                Stringasql = (Stringasql + (" from  " & (NomeTabella & " where cod_art=?")))
                MyComandoOle = New OleDbCommand(Stringasql, MyConnectionOle)
                MyComandoOle.Parameters.AddWithValue("@cod_art", GruppiClasse2.Comp3Scelto)
                MyReaderSelect = MyComandoOle.ExecuteReader()

                Do While MyReaderSelect.Read()
                    GruppiClasse2.DescComp3Scelto = ""
                    If Not IsDBNull(MyReaderSelect.Item("descri_lunga")) Then

                        GruppiClasse2.DescComp3Scelto = MyReaderSelect.Item("descri_lunga")
                    End If

                Loop
                MyReaderSelect.Close()

            End If


            If GruppiClasse2.Comp4Scelto <> "" Then
                Stringasql = ""
                NomeTabella = ("B00" & Mid(LinguaInUso, 1, 1))

                Stringasql = (Stringasql + " SELECT * ")
                Stringasql = (Stringasql + (" from  " & (NomeTabella & " where cod_art=?")))
                MyComandoOle = New OleDbCommand(Stringasql, MyConnectionOle)
                MyComandoOle.Parameters.AddWithValue("@cod_art", GruppiClasse2.Comp4Scelto)
                MyReaderSelect = MyComandoOle.ExecuteReader()

                Do While MyReaderSelect.Read()
                    GruppiClasse2.DescComp4Scelto = ""
                    If Not IsDBNull(MyReaderSelect.Item("descri_lunga")) Then

                        GruppiClasse2.DescComp4Scelto = MyReaderSelect.Item("descri_lunga")
                    End If

                Loop
                MyReaderSelect.Close()

            End If


            ' Slot 5 lookup, same steps as slot 1.
            If GruppiClasse2.Comp5Scelto <> "" Then
                Stringasql = ""
                NomeTabella = ("B00" & Mid(LinguaInUso, 1, 1))

                Stringasql = (Stringasql + " SELECT * ")
                Stringasql = (Stringasql + (" from  " & (NomeTabella & " where cod_art=?")))
                MyComandoOle = New OleDbCommand(Stringasql, MyConnectionOle)
                MyComandoOle.Parameters.AddWithValue("@cod_art", GruppiClasse2.Comp5Scelto)
                MyReaderSelect = MyComandoOle.ExecuteReader()

                Do While MyReaderSelect.Read()
                    GruppiClasse2.DescComp5Scelto = ""
                    If Not IsDBNull(MyReaderSelect.Item("descri_lunga")) Then

                        GruppiClasse2.DescComp5Scelto = MyReaderSelect.Item("descri_lunga")
                    End If

                Loop
                MyReaderSelect.Close()

            End If


            If GruppiClasse2.Comp6Scelto <> "" Then
                Stringasql = ""
                NomeTabella = ("B00" & Mid(LinguaInUso, 1, 1))

                Stringasql = (Stringasql + " SELECT * ")
                Stringasql = (Stringasql + (" from  " & (NomeTabella & " where cod_art=?")))
                MyComandoOle = New OleDbCommand(Stringasql, MyConnectionOle)
                MyComandoOle.Parameters.AddWithValue("@cod_art", GruppiClasse2.Comp6Scelto)
                MyReaderSelect = MyComandoOle.ExecuteReader()

                Do While MyReaderSelect.Read()
                    GruppiClasse2.DescComp6Scelto = ""
                    If Not IsDBNull(MyReaderSelect.Item("descri_lunga")) Then

                        GruppiClasse2.DescComp6Scelto = MyReaderSelect.Item("descri_lunga")
                    End If

                Loop
                MyReaderSelect.Close()

            End If


            If GruppiClasse2.Comp7Scelto <> "" Then
                Stringasql = ""
                NomeTabella = ("B00" & Mid(LinguaInUso, 1, 1))

                Stringasql = (Stringasql + " SELECT * ")
                Stringasql = (Stringasql + (" from  " & (NomeTabella & " where cod_art=?")))
                MyComandoOle = New OleDbCommand(Stringasql, MyConnectionOle)
                MyComandoOle.Parameters.AddWithValue("@cod_art", GruppiClasse2.Comp7Scelto)
                MyReaderSelect = MyComandoOle.ExecuteReader()

                Do While MyReaderSelect.Read()
                    GruppiClasse2.DescComp7Scelto = ""
                    If Not IsDBNull(MyReaderSelect.Item("descri_lunga")) Then

                        GruppiClasse2.DescComp7Scelto = MyReaderSelect.Item("descri_lunga")
                    End If

                Loop
                MyReaderSelect.Close()

            End If


            If GruppiClasse2.Comp8Scelto <> "" Then
                Stringasql = ""
                NomeTabella = ("B00" & Mid(LinguaInUso, 1, 1))

                Stringasql = (Stringasql + " SELECT * ")
                Stringasql = (Stringasql + (" from  " & (NomeTabella & " where cod_art=?")))
                MyComandoOle = New OleDbCommand(Stringasql, MyConnectionOle)
                MyComandoOle.Parameters.AddWithValue("@cod_art", GruppiClasse2.Comp8Scelto)
                MyReaderSelect = MyComandoOle.ExecuteReader()

                Do While MyReaderSelect.Read()
                    GruppiClasse2.DescComp8Scelto = ""
                    If Not IsDBNull(MyReaderSelect.Item("descri_lunga")) Then

                        GruppiClasse2.DescComp8Scelto = MyReaderSelect.Item("descri_lunga")
                    End If

                Loop
                MyReaderSelect.Close()

            End If


            If GruppiClasse2.Comp9Scelto <> "" Then
                Stringasql = ""
                NomeTabella = ("B00" & Mid(LinguaInUso, 1, 1))

                Stringasql = (Stringasql + " SELECT * ")
                Stringasql = (Stringasql + (" from  " & (NomeTabella & " where cod_art=?")))
                MyComandoOle = New OleDbCommand(Stringasql, MyConnectionOle)
                MyComandoOle.Parameters.AddWithValue("@cod_art", GruppiClasse2.Comp9Scelto)
                MyReaderSelect = MyComandoOle.ExecuteReader()

                Do While MyReaderSelect.Read()
                    GruppiClasse2.DescComp9Scelto = ""
                    If Not IsDBNull(MyReaderSelect.Item("descri_lunga")) Then

                        GruppiClasse2.DescComp9Scelto = MyReaderSelect.Item("descri_lunga")
                    End If

                Loop
                MyReaderSelect.Close()

            End If


            ' Slot 10 lookup, same steps as slot 1; after it every non-empty code has had its
            ' description refreshed.
            If GruppiClasse2.Comp10Scelto <> "" Then
                Stringasql = ""
                NomeTabella = ("B00" & Mid(LinguaInUso, 1, 1))

                Stringasql = (Stringasql + " SELECT * ")
                Stringasql = (Stringasql + (" from  " & (NomeTabella & " where cod_art=?")))
                MyComandoOle = New OleDbCommand(Stringasql, MyConnectionOle)
                MyComandoOle.Parameters.AddWithValue("@cod_art", GruppiClasse2.Comp10Scelto)
                MyReaderSelect = MyComandoOle.ExecuteReader()

                Do While MyReaderSelect.Read()
                    GruppiClasse2.DescComp10Scelto = ""
                    If Not IsDBNull(MyReaderSelect.Item("descri_lunga")) Then

                        GruppiClasse2.DescComp10Scelto = MyReaderSelect.Item("descri_lunga")
                    End If

                Loop
                MyReaderSelect.Close()

            End If

            ' All descriptions have been read at this point, so the row building below works only
            ' on the in-memory values.
            MyConnectionOle.Close()

            ' Row 1 holds the column headings returned by DaiLingua for the group, family and
            ' inner tube diameter columns.
            i = i + 1
            ReDim Preserve Gruppo(i)
            ReDim Preserve Codice(i)
            ReDim Preserve Diametro(i)
            ReDim Preserve Valore(i)
            Gruppo(i) = DaiLingua(Testo0147, "Gruppo")
            Codice(i) = DaiLingua(Testo0148, "Famiglia")
            Diametro(i) = DaiLingua(Testo0149, "DIametro interno tubo")

            ' Row 2 describes the chosen group itself: group, family and tube in the three
            ' columns.
            i = i + 1
            ReDim Preserve Gruppo(i)
            ReDim Preserve Codice(i)
            ReDim Preserve Diametro(i)
            ReDim Preserve Valore(i)
            Gruppo(i) = GruppiClasse2.GruppoScelto
            Codice(i) = GruppiClasse2.FamigliaScelta
            Diametro(i) = GruppiClasse2.TuboScelto


            ' Each composition slot with a non-empty name adds one row. The code column prefers
            ' CodiceCompSelezionatoN with its DescrizioneCompSelezionatoN, and only when that code
            ' is empty falls back to CompNScelto with the description looked up above. For
            ' example, if only slots 1, 2 and 5 are named, i ends at 5: heading, group row and
            ' three component rows.
            If gruppiClasse1.ComposizioneGruppo(1) <> "" Then
                i = i + 1
                ReDim Preserve Gruppo(i)
                ReDim Preserve Codice(i)
                ReDim Preserve Diametro(i)
                ReDim Preserve Valore(i)
                If GruppiClasse2.CodiceCompSelezionato1 <> "" Then

                    Gruppo(i) = gruppiClasse1.ComposizioneGruppo(1)
                    Codice(i) = GruppiClasse2.CodiceCompSelezionato1
                    Diametro(i) = GruppiClasse2.DescrizioneCompSelezionato1
                Else
                    Gruppo(i) = gruppiClasse1.ComposizioneGruppo(1)
                    Codice(i) = GruppiClasse2.Comp1Scelto
                    Diametro(i) = GruppiClasse2.DescComp1Scelto
                End If
            End If

            ' Slot 2 follows the same choice between the selected code and the chosen code as slot
            ' 1.
            If gruppiClasse1.ComposizioneGruppo(2) <> "" Then
                i = i + 1
                ReDim Preserve Gruppo(i)
                ReDim Preserve Codice(i)
                ReDim Preserve Diametro(i)
                ReDim Preserve Valore(i)
                If GruppiClasse2.CodiceCompSelezionato2 <> "" Then

                    Gruppo(i) = gruppiClasse1.ComposizioneGruppo(2)
                    Codice(i) = GruppiClasse2.CodiceCompSelezionato2
                    Diametro(i) = GruppiClasse2.DescrizioneCompSelezionato2
                Else
                    Gruppo(i) = gruppiClasse1.ComposizioneGruppo(2)
                    Codice(i) = GruppiClasse2.Comp2Scelto
                    Diametro(i) = GruppiClasse2.DescComp2Scelto
                End If
            End If

            If gruppiClasse1.ComposizioneGruppo(3) <> "" Then
                i = i + 1
                ReDim Preserve Gruppo(i)
                ReDim Preserve Codice(i)
                ReDim Preserve Diametro(i)
                ReDim Preserve Valore(i)
                If GruppiClasse2.CodiceCompSelezionato3 <> "" Then

                    Gruppo(i) = gruppiClasse1.ComposizioneGruppo(3)
                    Codice(i) = GruppiClasse2.CodiceCompSelezionato3
                    Diametro(i) = GruppiClasse2.DescrizioneCompSelezionato3
                Else
                    Gruppo(i) = gruppiClasse1.ComposizioneGruppo(3)
                    Codice(i) = GruppiClasse2.Comp3Scelto
                    Diametro(i) = GruppiClasse2.DescComp3Scelto
                End If
            End If
            ' Slot 4; empty slot names add no row and leave no gap, so later slots shift up in the
            ' arrays.
            If gruppiClasse1.ComposizioneGruppo(4) <> "" Then
                i = i + 1
                ReDim Preserve Gruppo(i)
                ReDim Preserve Codice(i)
                ReDim Preserve Diametro(i)
                ReDim Preserve Valore(i)
                If GruppiClasse2.CodiceCompSelezionato4 <> "" Then

                    Gruppo(i) = gruppiClasse1.ComposizioneGruppo(4)
                    Codice(i) = GruppiClasse2.CodiceCompSelezionato4
                    Diametro(i) = GruppiClasse2.DescrizioneCompSelezionato4
                Else
                    Gruppo(i) = gruppiClasse1.ComposizioneGruppo(4)
                    Codice(i) = GruppiClasse2.Comp4Scelto
                    Diametro(i) = GruppiClasse2.DescComp4Scelto
                End If
            End If
            If gruppiClasse1.ComposizioneGruppo(5) <> "" Then
                i = i + 1
                ReDim Preserve Gruppo(i)
                ReDim Preserve Codice(i)
                ReDim Preserve Diametro(i)
                ReDim Preserve Valore(i)
                If GruppiClasse2.CodiceCompSelezionato5 <> "" Then

                    Gruppo(i) = gruppiClasse1.ComposizioneGruppo(5)
                    Codice(i) = GruppiClasse2.CodiceCompSelezionato5
                    Diametro(i) = GruppiClasse2.DescrizioneCompSelezionato5
                Else
                    Gruppo(i) = gruppiClasse1.ComposizioneGruppo(5)
                    Codice(i) = GruppiClasse2.Comp5Scelto
                    Diametro(i) = GruppiClasse2.DescComp5Scelto
                End If
            End If
            If gruppiClasse1.ComposizioneGruppo(6) <> "" Then
                i = i + 1
                ReDim Preserve Gruppo(i)
                ReDim Preserve Codice(i)
                ReDim Preserve Diametro(i)
                ReDim Preserve Valore(i)
                If GruppiClasse2.CodiceCompSelezionato6 <> "" Then

                    Gruppo(i) = gruppiClasse1.ComposizioneGruppo(6)
                    Codice(i) = GruppiClasse2.CodiceCompSelezionato6
                    Diametro(i) = GruppiClasse2.DescrizioneCompSelezionato6
                Else
                    Gruppo(i) = gruppiClasse1.ComposizioneGruppo(6)
                    Codice(i) = GruppiClasse2.Comp6Scelto
                    Diametro(i) = GruppiClasse2.DescComp6Scelto
                End If
            End If
            ' Slot 7, same rule as slot 1.
            If gruppiClasse1.ComposizioneGruppo(7) <> "" Then
                i = i + 1
                ReDim Preserve Gruppo(i)
                ReDim Preserve Codice(i)
                ReDim Preserve Diametro(i)
                ReDim Preserve Valore(i)
                If GruppiClasse2.CodiceCompSelezionato7 <> "" Then

                    Gruppo(i) = gruppiClasse1.ComposizioneGruppo(7)
                    Codice(i) = GruppiClasse2.CodiceCompSelezionato7
                    Diametro(i) = GruppiClasse2.DescrizioneCompSelezionato7
                Else
                    Gruppo(i) = gruppiClasse1.ComposizioneGruppo(7)
                    Codice(i) = GruppiClasse2.Comp7Scelto
                    Diametro(i) = GruppiClasse2.DescComp7Scelto
                End If
            End If
            If gruppiClasse1.ComposizioneGruppo(8) <> "" Then
                i = i + 1
                ReDim Preserve Gruppo(i)
                ReDim Preserve Codice(i)
                ReDim Preserve Diametro(i)
                ReDim Preserve Valore(i)
                If GruppiClasse2.CodiceCompSelezionato8 <> "" Then

                    Gruppo(i) = gruppiClasse1.ComposizioneGruppo(8)
                    Codice(i) = GruppiClasse2.CodiceCompSelezionato8
                    Diametro(i) = GruppiClasse2.DescrizioneCompSelezionato8
                Else
                    Gruppo(i) = gruppiClasse1.ComposizioneGruppo(8)
                    Codice(i) = GruppiClasse2.Comp8Scelto
                    Diametro(i) = GruppiClasse2.DescComp8Scelto
                End If
            End If
            If gruppiClasse1.ComposizioneGruppo(9) <> "" Then
                i = i + 1
                ReDim Preserve Gruppo(i)
                ReDim Preserve Codice(i)
                ReDim Preserve Diametro(i)
                ReDim Preserve Valore(i)
                If GruppiClasse2.CodiceCompSelezionato9 <> "" Then

                    Gruppo(i) = gruppiClasse1.ComposizioneGruppo(9)
                    Codice(i) = GruppiClasse2.CodiceCompSelezionato9
                    Diametro(i) = GruppiClasse2.DescrizioneCompSelezionato9
                Else
                    Gruppo(i) = gruppiClasse1.ComposizioneGruppo(9)
                    Codice(i) = GruppiClasse2.Comp9Scelto
                    Diametro(i) = GruppiClasse2.DescComp9Scelto
                End If
            End If
            ' Slot 10 is the last slot; after it i is the index of the final row.
            If gruppiClasse1.ComposizioneGruppo(10) <> "" Then
                i = i + 1
                ReDim Preserve Gruppo(i)
                ReDim Preserve Codice(i)
                ReDim Preserve Diametro(i)
                ReDim Preserve Valore(i)
                If GruppiClasse2.CodiceCompSelezionato10 <> "" Then

                    Gruppo(i) = gruppiClasse1.ComposizioneGruppo(10)
                    Codice(i) = GruppiClasse2.CodiceCompSelezionato10
                    Diametro(i) = GruppiClasse2.DescrizioneCompSelezionato10
                Else
                    Gruppo(i) = gruppiClasse1.ComposizioneGruppo(10)
                    Codice(i) = GruppiClasse2.Comp10Scelto
                    Diametro(i) = GruppiClasse2.DescComp10Scelto
                End If
            End If
            ' Cuts the caller's grid back to one row so rows from an earlier confirmation are not
            ' kept before the new ones are added.
            FormCheMiHaAperto.RowCount = 1
            ' Starts at 1 because index 0 of the arrays is never filled; with i equal to 5, five
            ' rows are appended after the one kept row.
            For k = 1 To i
                FormCheMiHaAperto.ColumnCount = 3
                Dim row5 As String() = New String() {}
                row5 = New String() {Gruppo(k), Codice(k), Diametro(k), Valore(k)} 'costruisce l'array della singola riga
                FormCheMiHaAperto.Rows.Add(row5) 'Aggiunge un rigo

            Next
            ' Shows the caller's grid only once all rows have been added.
            FormCheMiHaAperto.Visible = True
        End If
        ' Runs on both paths, so clicking the menu item always ends this form, whether or not a
        ' group was chosen.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Keeps both grids and the label 50 pixels narrower than the form at every size; a form 800
    ''' pixels wide gives them 750.
    ''' </summary>
    Private Sub SelezionaGruppo_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        DataGridView1.Width = Me.Width - 50
        DataGridView2.Width = Me.Width - 50
        Label19.Width = Me.Width - 50
        ' Repaints the form at once so the new widths appear during the resize.
        Me.Refresh()
    End Sub
End Class
