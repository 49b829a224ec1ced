' Shows the cylinders that match the bore, stroke, cushioning type and product series stored in
' the shared PerOffline and CylinderSizer state. Finished cylinders appear in the first grid and
' configurable families in the second. Load copies those inputs into the CylinderCatalog selection
' fields, then fills two 1-based local lists from CylinderCatalog's shared arrays, each with a
' heading at index 1, and stacks the two grids one under the other. Clicking a finished cylinder's
' code writes it back into the calling grid held in FormCheMiHaAperto. Clicking its sheet icon
' builds a PDF technical sheet from two catalog queries through iTextSharp. Clicking a family's
' icon hands the family id to the SelArticoliVirtuale configurator. The family click reads
' CylinderCatalog.IdCilindriv, so it depends on the arrays that the last extraction in Load left
' behind.
Imports System.Data.OleDb
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports System.IO
Imports iTextSharp.text.html.simpleparser

Public Class SelezionaCilindro
    ''' <summary>
    ''' Grid of the form that opened this one, set by the caller before showing; the cylinder-code
    ''' click writes into it and the family click passes it on, so it must not be Nothing by then.
    ''' </summary>
    Public FormCheMiHaAperto As DataGridView
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds the whole selection view: reads the sizing inputs, shows converted bore and stroke,
    ''' runs both catalog extractions, then fills and positions the grids from top to bottom.
    ''' </summary>
    Private Sub SelezionaCilindro_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Corsa As Single
        Dim AlesaggioConv As Single
        Dim CorsaConv As Single
        Dim arrayNullo() As Object
        Dim NumDec As Integer
        Dim x As Long
        Dim i As Integer
        Dim AltezzaDa As Single
        Dim CodiciCilindri() As String
        Dim DescrizioneCilindri() As String
        Dim CodiciFamiglie() As String
        Dim DescrizioneFamiglie() As String
        Dim z As Long
        Dim zz As Long
        ' Grids and headings span the form minus a 50-pixel margin; the Resize handler keeps the
        ' same rule.
        DataGridView1.Width = Me.Width - 50
        DataGridView2.Width = Me.Width - 50
        Label19.Width = Me.Width - 50
        Label20.Width = Me.Width - 50
        Label19.Visible = False
        Label20.Visible = False

        ' While the data loads, each grid is one row high, 24 pixels and hidden, so nothing
        ' half-filled is shown; both RowCounts are reset to 0 before the real rows are added.
        DataGridView1.RowCount = 1
        DataGridView2.RowCount = 1

        DataGridView1.Height = 24
        DataGridView2.Height = 24
        DataGridView1.Visible = False
        DataGridView2.Visible = False
        Me.Refresh()
        'Traduzione************************************************************
        Me.Text = Traduci.DaiLingua(Traduci.Testo0085, "Seleziona cilindro")
        MenuItem1.Text = Traduci.DaiLingua(Traduci.Testo0111, "Uscita")
        Dim Ale As Single
        Ale = PerOffline.DiametroNominale
        Dim Logicaor As Integer

        ' Any type starting with "non" is folded into "non ammortizzato", so that form and
        ' "nonammortizzato" are the only uncushioned spellings the later checks need.
        CylinderCatalog.TipoSelC = PerOffline.Tipologia
        If Mid(CylinderCatalog.TipoSelC, 1, 3) = "non" Then CylinderCatalog.TipoSelC = "non ammortizzato"
        Corsa = CylinderSizer.Corsadilavoro
        Label1.Text = Traduci.DaiLingua(Traduci.Testo0023, "Alesaggio") + " ="
        Label2.Text = Traduci.DaiLingua(Traduci.Testo0027, "Corsa") + " ="
        Label3.Text = Traduci.DaiLingua(Traduci.Testo0072, "Tipo")
        Label9.Text = "mm"

        Label10.Text = Unitamisura.DaiUnitaStandard("Corsa")
        ' These CylinderCatalog fields carry the selection; the family click reads CorsaSelC,
        ' DiametroSelC and TipoSelC back from them.
        CylinderCatalog.DiametroSelC = Ale
        CylinderCatalog.CorsaSelC = Corsa
        CylinderCatalog.SerieSelC = PerOffline.SerieDiProdottoC
        ' An empty series becomes "EasySizer" in both places, so later opens of this form start
        ' from the same default.
        If CylinderCatalog.SerieSelC = "" Then
            CylinderCatalog.SerieSelC = "EasySizer"
            PerOffline.SerieDiProdottoC = "EasySizer"

        End If
        ' Converts the bore from the standard unit into the unit in use and formats it with that
        ' unit's decimal count, with grouping and no leading zero; the stroke goes through the
        ' same steps just below.
        Unitamisura.ConvertiUnitaDiMIsura("Diametro", Unitamisura.DaiUnitaStandard("Diametro"), Unitamisura.DaiUnitaInUso("Diametro"), Ale, AlesaggioConv)
        NumDec = Unitamisura.DaiDecimaliUnita("Diametro")

        Label7.Text = FormatNumber(AlesaggioConv, NumDec, True, False, True)
        AlesaggioConv = 0
        Unitamisura.ConvertiUnitaDiMIsura("Corsa", Unitamisura.DaiUnitaStandard("Corsa"), Unitamisura.DaiUnitaInUso("Corsa"), Corsa, CorsaConv)
        NumDec = Unitamisura.DaiDecimaliUnita("Corsa")
        Label8.Text = FormatNumber(CorsaConv, NumDec, True, False, True)


        ' An empty type or "ammortizzato" in any case shows the pneumatic cushioning caption; both
        ' uncushioned spellings hide it and its title.
        If CylinderCatalog.TipoSelC = "" Or UCase(CylinderCatalog.TipoSelC) = UCase("ammortizzato") Then
            Label5.Text = Traduci.DaiLingua(Traduci.Testo0089, "con ammortizzo pneumatico")
            Label3.Visible = True
            Label5.Visible = True
        End If
        If UCase(CylinderCatalog.TipoSelC) = UCase("nonammortizzato") Or UCase(CylinderCatalog.TipoSelC) = UCase("non ammortizzato") Then
            Label5.Text = ""
            Label3.Visible = False
            Label5.Visible = False
        End If
        Me.Refresh()
        ' Wait cursor while the two catalog extractions and grid fills run; it is restored at the
        ' end of Load.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Logicaor = 0
        ReDim arrayNullo(Logicaor)


        ' Fills the shared CylinderCatalog.CodiciCilindri and NumeroCilindri with finished
        ' cylinders; these are copied out at once because the next extraction reuses the same
        ' arrays.
        CylinderCatalog.EstraiCilindriDaRadiceFamiglia1(CylinderCatalog.CodiciCilindri, CylinderCatalog.NumeroCilindri)

        ' Local lists are 1-based: index 0 is unused, index 1 holds the translated heading and
        ' cylinders start at 2; with 3 cylinders z ends at 4.
        If CylinderCatalog.NumeroCilindri > 0 Then     ' ho trovato dei cilindri non configurabili
            ReDim CodiciCilindri(0)
            ReDim DescrizioneCilindri(0)

            z = z + 1          ' quindi in riga 1 metto un etichetta
            ReDim Preserve CodiciCilindri(z)
            ReDim Preserve DescrizioneCilindri(z)
            CodiciCilindri(z) = Traduci.DaiLingua(Traduci.Testo0090, "Cilindri finiti")
            DescrizioneCilindri(z) = ""
            For x = 1 To CylinderCatalog.NumeroCilindri
                z = z + 1
                ReDim Preserve CodiciCilindri(z)
                ReDim Preserve DescrizioneCilindri(z)
                CodiciCilindri(z) = CylinderCatalog.CodiciCilindri(x)
                DescrizioneCilindri(z) = CylinderCatalog.DescrizioneCilindric(x)
            Next x
        End If

        ' Refills the same shared arrays with configurable families. This content stays in
        ' CylinderCatalog after Load, and the second grid's click reads IdCilindriv from it.
        CylinderCatalog.EstraiFamiglieConfigurabili(CylinderCatalog.CodiciCilindri, CylinderCatalog.NumeroCilindri)
        If CylinderCatalog.NumeroCilindri > 0 Then     ' ho trovato dei cilindri configurabili
            ReDim CodiciFamiglie(0)
            ReDim DescrizioneFamiglie(0)

            zz = zz + 1          ' quindi in riga 1 metto un etichetta
            ReDim Preserve CodiciFamiglie(zz)
            ReDim Preserve DescrizioneFamiglie(zz)
            CodiciFamiglie(zz) = Traduci.DaiLingua(Traduci.Testo0091, "Cilindri configurabili")
            DescrizioneFamiglie(zz) = ""
            For x = 1 To CylinderCatalog.NumeroCilindri
                ' On the first family zz is still 1, the heading index, so the stored first row
                ' points at the heading slot.
                If x = 1 Then PerOffline.PrimaRIgaFamigliaCIlindri = zz
                zz = zz + 1
                ReDim Preserve CodiciFamiglie(zz)
                ReDim Preserve DescrizioneFamiglie(zz)

                Logicaor = Logicaor + 1
                ReDim Preserve arrayNullo(Logicaor)
                arrayNullo(Logicaor) = CylinderCatalog.IdCilindriv(x)
                CodiciFamiglie(zz) = CylinderCatalog.CodiciCilindri(x)
                DescrizioneFamiglie(zz) = CylinderCatalog.DescrizioneCilindric(x)
            Next
        End If

        DataGridView1.RowCount = 0
        DataGridView2.RowCount = 0
        ' AltezzaDa is the running top edge used to stack the second block below the first; it
        ' starts at the first heading's position.
        AltezzaDa = Label19.Location.Y  ' imposto il punto di partenza
        ' z greater than 0 means at least one finished cylinder: index 1 goes to the heading label
        ' and indexes 2 to z become grid rows, e.g. z = 4 gives three rows.
        If z > 0 Then  ' ho trovato dei cilindri non configurabili
            Label19.Text = CodiciCilindri(1)
            Label19.Visible = True
            For i = 2 To z
                Dim row As String()
                ' Two text columns, code at index 0 and description at index 1; the sheet icon
                ' added below lands at index 2, which the click handler tests.
                DataGridView1.ColumnCount = 2
                row = New String() {CodiciCilindri(i), DescrizioneCilindri(i)}
                DataGridView1.Rows.Add(row)
            Next i
            DataGridView1.Visible = True
            ' Height fits all visible rows plus 30 pixels for the column header, so the grid shows
            ' everything without scrolling; AltezzaDa then moves past label, grid and a 50-pixel
            ' gap.
            DataGridView1.Height = DataGridView1.Rows.GetRowsHeight(DataGridViewElementStates.Visible) + 30 ' il +30 per l'header di colonna
            AltezzaDa = AltezzaDa + Label19.Height + DataGridView1.Height + 50
            DataGridView1.Columns(0).HeaderText = Traduci.DaiLingua(Traduci.Testo0085, "Seleziona cilindro")
            Dim copyImage As New DataGridViewImageColumn
            copyImage.Image = ImageList1.Images(0)
            copyImage.HeaderText = Traduci.DaiLingua(Traduci.Testo0103, "Scheda tecnica")
            DataGridView1.Columns.Add(copyImage)
            ' Every row after the first gets a red background on its code cell.
            For Each myRow As DataGridViewRow In DataGridView1.Rows
                If myRow.Index >= 1 Then
                    myRow.Cells(0).Style.BackColor = System.Drawing.Color.Red

                End If
            Next
        End If
        ' When no finished cylinders were found, AltezzaDa is still the first heading's top, so
        ' the families heading takes that place.
        If zz > 0 Then
            Label20.Top = AltezzaDa
            Label20.Left = Label19.Left

            Label20.Text = CodiciFamiglie(1)
            Label20.Visible = True
            AltezzaDa = AltezzaDa + Label20.Height + 10
            ' The second grid sits 10 pixels below its heading and lines up with the first grid on
            ' the left.
            DataGridView2.Top = AltezzaDa
            DataGridView2.Left = DataGridView1.Left
            For i = 2 To zz
                Dim row As String()
                ' Only the description is shown here, so the configurator icon becomes column 1;
                ' the click handler maps grid row r to family r + 1.
                DataGridView2.ColumnCount = 1
                row = New String() {DescrizioneFamiglie(i)}
                DataGridView2.Rows.Add(row)
            Next i


            DataGridView2.Visible = True
            ' Rows height plus 20 pixels for the header.
            DataGridView2.Height = DataGridView2.Rows.GetRowsHeight(DataGridViewElementStates.Visible) + 20
            Dim copyImage2 As New DataGridViewImageColumn
            copyImage2.Image = ImageList1.Images(1)
            copyImage2.HeaderText = Traduci.DaiLingua(Traduci.Testo0101, "Configuratore cilindro")
            DataGridView2.Columns.Add(copyImage2)
            AltezzaDa = AltezzaDa + DataGridView2.Height


        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub




    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Writes a one-page A4 technical sheet for the given article code to a fixed PDF in the
    ''' startup folder and opens it in the Vedi_pdf viewer.
    ''' </summary>
    Private Sub StampaSchedaTecnica(ByVal Cilindro As String)
        Dim DirectoryPDF As String
        DirectoryPDF = Application.StartupPath
        Dim Doc As New Document(PageSize.A4)
        Dim percorsopdf As String
        Dim FontPDF6 As iTextSharp.text.Font
        Dim FontPDF10 As iTextSharp.text.Font
        Dim YPDF As New Single
        Dim XPDF As New Single
        Dim Ordine(0) As String
        Dim Conta1 As Int32
        Dim DescBreve As String
        Dim Descrizione As String
        Dim ean As String
        Dim umi As String
        Dim NumeroInt As Long
        Dim NumeroOrd As Long
        Dim tabella1 As iTextSharp.text.Table
        Dim immagine1 As iTextSharp.text.Image
        Dim Base1 As Long
        Dim Altezza1 As Long
        Dim NomeTabella As String
        Dim cla1 As Single
        Dim Conta As Long
        Dim RigaComm As Long
        Dim RigaTec As Long
        Dim rs As OleDbDataReader
        Dim cm As OleDbCommand
        Dim CampoCodice As String
        Dim QualeCi As Integer

        Dim Titolo(0) As String
        Dim UnitaMis(0) As String
        DescBreve = ""
        Conta1 = 0
        'imposto i dati prelevati dal gruppo
        ean = ""
        'connetto*********************************
        Dim tipocn As String
        Dim cn As OleDbConnection
        ' Both queries below share this one connection, which is closed before any PDF work
        ' starts.
        tipocn = Connessioni.DaiConnessioneCalreVan
        cn = New OleDbConnection(tipocn)
        cn.Open()
        Dim sql As String
        sql = ""

        'preleviamo il articolo cilindro--------------------------------------------------------
        NomeTabella = "B00" + Mid(Traduci.LinguaInUso, 1, 1)
        ' The article table name ends with the first letter of the language in use, so each
        ' language reads its own table.
        sql = sql + " SELECT * "

        sql = sql + " from  " + NomeTabella + " where cod_art=?"

        cm = New OleDbCommand(sql, cn)
        ' The code is passed as a parameter, and Nothing becomes an empty string, which simply
        ' matches no row.
        cm.Parameters.AddWithValue("@cod_art", If(Cilindro, ""))
        rs = cm.ExecuteReader

        Dim IDArt As Long
        ' If several rows match, the last one wins; if none match, IDArt stays 0 and the
        ' quantities keep no set value; inside the loop null columns fall back to empty text or
        ' quantity 1.
        While rs.Read()
            IDArt = rs("id_art")
            Descrizione = ""
            ean = ""
            DescBreve = ""
            NumeroInt = 1
            NumeroOrd = 1
            umi = ""
            If Not IsDBNull((rs("descri_lunga"))) Then Descrizione = rs("descri_lunga")
            If Not IsDBNull((rs("cod_ean"))) Then ean = rs("cod_ean")
            If Not IsDBNull((rs("descri"))) Then DescBreve = rs("descri")
            If Not IsDBNull((rs("q_int"))) Then NumeroInt = rs("q_int")
            If Not IsDBNull((rs("q_ord"))) Then NumeroOrd = rs("q_ord")
            If Not IsDBNull((rs("umi"))) Then umi = rs("umi")

        End While
        rs.Close()


        sql = ""

        ' The feature value table and the feature title table both take the same language-letter
        ' suffix and are joined on ID_ITEM.
        NomeTabella = "BH1" + Mid(Traduci.LinguaInUso, 1, 1)


        CampoCodice = "H1" + Mid(Traduci.LinguaInUso, 1, 1)

        sql = "SELECT "
        sql = sql + NomeTabella + ".ID_ART, "
        sql = sql + CampoCodice + ".TITOLO, "
        sql = sql + CampoCodice + ".[UNITA DI MISURA]," + NomeTabella + ".VALORE"
        ' IDArt is a Long turned into text, so only digits enter this SQL; rows come back ordered
        ' by title.
        sql = sql + " FROM " + NomeTabella + " INNER JOIN " + CampoCodice + " ON " + NomeTabella + ".ID_ITEM = " + CampoCodice + ".ID_ITEM where " + NomeTabella + ".id_art=" + CStr(IDArt) + " ORDER BY " + CampoCodice + ".TITOLO"
        cm = New OleDbCommand(sql, cn)
        rs = cm.ExecuteReader
        ' Parallel 1-based arrays grow by one per row: Ordine holds TITOLO, Titolo holds VALORE
        ' and UnitaMis holds the unit, and a null column leaves its slot as Nothing.
        While rs.Read
            Conta1 = Conta1 + 1

            ReDim Preserve Ordine(Conta1)
            ReDim Preserve Titolo(Conta1)
            ReDim Preserve UnitaMis(Conta1)
            If Not IsDBNull((rs("titolo"))) Then

                Ordine(Conta1) = (rs("titolo"))

            End If

            If Not IsDBNull((rs("valore"))) Then

                Titolo(Conta1) = (rs("valore"))

            End If
            If Not IsDBNull((rs("unita di misura"))) Then

                UnitaMis(Conta1) = (rs("unita di misura"))

            End If

        End While
        rs.Close()
        cn.Close()


        '_______________________________________________________________________________________________________________________________________________

        percorsopdf = "chap0101.pdf"

        ' Always the same file name under the startup path; FileMode.Create overwrites the
        ' previous sheet each time.
        percorsopdf = DirectoryPDF + "\" + percorsopdf


        Dim Flusso As New FileStream(percorsopdf, FileMode.Create)
        ' The writer must be attached before Doc.Open, otherwise nothing is written to the stream.
        PdfWriter.GetInstance(Doc, Flusso)

        Doc.Open()
        'inserisco immagine
        immagine1 = iTextSharp.text.Image.GetInstance(DirectoryPDF + "\LogoMWBig.jpg")
        Base1 = immagine1.Width
        Altezza1 = immagine1.Height
        XPDF = CylinderSizer.ConvertiMMInPixel(54)
        YPDF = CylinderSizer.ConvertiMMInPixel(29)
        cla1 = XPDF / Base1
        ' ScaleToFit keeps the aspect ratio inside a 100 by 100 point box; the absolute position
        ' is converted from millimetres, so the logo sits near the top right of the page.
        immagine1.ScaleToFit(100, 100)
        immagine1.Border = iTextSharp.text.Rectangle.BOTTOM_BORDER Or iTextSharp.text.Rectangle.TOP_BORDER Or iTextSharp.text.Rectangle.LEFT_BORDER Or iTextSharp.text.Rectangle.RIGHT_BORDER
        immagine1.SetAbsolutePosition(CylinderSizer.ConvertiMMInPixel(146), CylinderSizer.ConvertiMMInPixel(250))
        Doc.Add(immagine1)

        ' A second image goes through the same steps, placed further left and lower on the page.
        immagine1 = iTextSharp.text.Image.GetInstance(DirectoryPDF + "\vuoto.jpg")
        Base1 = immagine1.Width
        Altezza1 = immagine1.Height
        XPDF = CylinderSizer.ConvertiMMInPixel(54)
        YPDF = CylinderSizer.ConvertiMMInPixel(29)
        cla1 = XPDF / Base1
        immagine1.ScaleToFit(100, 100)
        immagine1.Border = iTextSharp.text.Rectangle.BOTTOM_BORDER Or iTextSharp.text.Rectangle.TOP_BORDER Or iTextSharp.text.Rectangle.LEFT_BORDER Or iTextSharp.text.Rectangle.RIGHT_BORDER
        immagine1.SetAbsolutePosition(CylinderSizer.ConvertiMMInPixel(10), CylinderSizer.ConvertiMMInPixel(220))
        Doc.Add(immagine1)
        'fine inserisco immagine


        Doc.Add(New Paragraph(Mid(Now, 1, 10)))
        ' Courier 7 is used for the table cells and Courier 12 for the titles.
        FontPDF6 = iTextSharp.text.FontFactory.GetFont("Courier", 7)
        FontPDF10 = iTextSharp.text.FontFactory.GetFont("Courier", 12)
        Doc.Add(New Paragraph("EasySizer 2.1.1 " + Traduci.DaiLingua(Traduci.Testo0103, "Scheda tecnica"), FontPDF10))

        Doc.Add(New Paragraph(Cilindro, FontPDF10))
        Doc.Add(Chunk.NEWLINE)
        Doc.Add(Chunk.NEWLINE)
        Doc.Add(Chunk.NEWLINE)
        Doc.Add(Chunk.NEWLINE)
        Doc.Add(Chunk.NEWLINE)
        Doc.Add(Chunk.NEWLINE)
        Doc.Add(New Paragraph(Traduci.DaiLingua(Traduci.Testo0104, "Caratteristiche commerciali"), FontPDF10))
        Conta = 0

        Dim OrdCarComm(0) As String
        Dim ValCarComm(0) As String

        ' The commercial table is a fixed set of five label and value pairs in 1-based parallel
        ' arrays, and the row loop below runs from 1 to Conta.
        Conta = Conta + 1
        ReDim Preserve OrdCarComm(Conta)
        ReDim Preserve ValCarComm(Conta)
        OrdCarComm(Conta) = Traduci.DaiLingua(Traduci.Testo0105, "Codice Ean")
        ValCarComm(Conta) = ean
        Conta = Conta + 1
        ReDim Preserve OrdCarComm(Conta)
        ReDim Preserve ValCarComm(Conta)
        OrdCarComm(Conta) = Traduci.DaiLingua(Traduci.Testo0106, "Descrizione sintetica")
        ValCarComm(Conta) = DescBreve

        Conta = Conta + 1
        ReDim Preserve OrdCarComm(Conta)
        ReDim Preserve ValCarComm(Conta)
        OrdCarComm(Conta) = Traduci.DaiLingua(Traduci.Testo0107, "Q.tà per confezione")
        ValCarComm(Conta) = FormatNumber(NumeroInt, 0, True, False, True)
        Conta = Conta + 1
        ReDim Preserve OrdCarComm(Conta)
        ReDim Preserve ValCarComm(Conta)
        OrdCarComm(Conta) = Traduci.DaiLingua(Traduci.Testo0108, "Q.tà minima ordine")
        ValCarComm(Conta) = FormatNumber(NumeroOrd, 0, True, False, True)
        umi = ""
        Conta = Conta + 1
        ReDim Preserve OrdCarComm(Conta)
        ReDim Preserve ValCarComm(Conta)
        OrdCarComm(Conta) = Traduci.DaiLingua(Traduci.Testo0109, "Unità di misura")
        ValCarComm(Conta) = umi
        ' Two borderless columns of equal weight, label on the left and value on the right.
        tabella1 = New iTextSharp.text.Table(2)
        tabella1.DisableBorderSide(-1)
        tabella1.DefaultCellBorder = iTextSharp.text.Rectangle.NO_BORDER
        tabella1.Dimension.SetSize(800, 1000)
        tabella1.SetWidths(New Integer() {500, 500})
        For RigaComm = 1 To Conta

            tabella1.AddCell(New Phrase(OrdCarComm(RigaComm), FontPDF6))
            tabella1.AddCell(New Phrase(ValCarComm(RigaComm), FontPDF6))


        Next RigaComm
        Doc.Add(tabella1)

        Doc.Add(New Paragraph("", FontPDF10))
        Doc.Add(New Paragraph("", FontPDF10))

        Doc.Add(New Paragraph(Traduci.DaiLingua(Traduci.Testo0110, "Caratteristiche tecniche"), FontPDF10))
        Conta = 0

        ' The same label and value arrays are reset and reused for the technical table.
        ReDim OrdCarComm(0)
        ReDim ValCarComm(0)
        Conta = Conta + 1
        ReDim Preserve OrdCarComm(Conta)
        ReDim Preserve ValCarComm(Conta)

        ' Conta starts at 1 and rises together with QualeCi, so both index the same feature; the
        ' value is shown followed by its unit after a space.
        For QualeCi = 1 To Conta1
            OrdCarComm(Conta) = Ordine(QualeCi)
            ValCarComm(Conta) = Titolo(QualeCi) + " " + UnitaMis(Conta)
            Conta = Conta + 1
            ReDim Preserve OrdCarComm(Conta)
            ReDim Preserve ValCarComm(Conta)

        Next

        tabella1 = New iTextSharp.text.Table(2)
        tabella1.DisableBorderSide(-1)
        tabella1.DefaultCellBorder = iTextSharp.text.Rectangle.NO_BORDER
        tabella1.Dimension.SetSize(800, 1000)
        tabella1.SetWidths(New Integer() {500, 500})
        For RigaTec = 1 To Conta

            tabella1.AddCell(New Phrase(OrdCarComm(RigaTec), FontPDF6))
            tabella1.AddCell(New Phrase(ValCarComm(RigaTec), FontPDF6))


        Next RigaTec
        Doc.Add(tabella1)

        ' The document is closed before the stream so iTextSharp can finish the file before it is
        ' handed to the viewer.
        Doc.Close()
        Flusso.Close()
        Vedi_pdf.NomeFIlePdf = percorsopdf
        Vedi_pdf.Show()
    End Sub

    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click


    End Sub

    ''' <summary>
    ''' Applies the same width rule as Load whenever the form is resized.
    ''' </summary>
    Private Sub SelezionaCilindro_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        DataGridView1.Width = Me.Width - 50
        DataGridView2.Width = Me.Width - 50
        Label19.Width = Me.Width - 50
        Label20.Width = Me.Width - 50
    End Sub

    ''' <summary>
    ''' Column 2, the sheet icon, prints the technical sheet for that row's code; column 0, the
    ''' code, picks that cylinder for the calling grid and closes the form.
    ''' </summary>
    Private Sub DataGridView1_CellContentClick_1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
        Dim colindex As Integer
        colindex = e.ColumnIndex
        Dim rowindex As Integer
        rowindex = e.RowIndex
        If colindex = 2 Then
            CylinderCatalog.CodiceSelezionato = DataGridView1.Item(0, rowindex).Value

            StampaSchedaTecnica(CylinderCatalog.CodiceSelezionato)
        End If
        If colindex = 0 Then

            ' PerOffline.NumeroDiCIlindro tells which of three cylinder slots is being filled; any
            ' other value makes the click do nothing.
            Select Case PerOffline.NumeroDiCIlindro
                Case 1
                    ' The code comes from the current cell, which is the code cell that was just
                    ' clicked.
                    CylinderCatalog.CodiceCilindroSelezionato1 = DataGridView1.CurrentCell.Value
                    Dim descridovuta As String
                    Dim rs As OleDb.OleDbDataReader
                    Dim cm As OleDb.OleDbCommand
                    Dim cn As OleDb.OleDbConnection
                    Dim tipoCn As String
                    Dim sql As String
                    Dim TipoDb As String
                    descridovuta = ""
                    TipoDb = "B00" + Mid(Traduci.LinguaInUso, 1, 1)
                    sql = ""
                    sql = sql + " SELECT * "
                    sql = sql + " from  " + TipoDb + " where cod_art=?"
                    tipoCn = Connessioni.DaiConnessioneCalreVan
                    cn = New OleDb.OleDbConnection(tipoCn)
                    cn.Open()
                    cm = New OleDbCommand(sql, cn)
                    ' Reads the long description for the chosen code from the language table; with
                    ' several matches the last one is kept.
                    cm.Parameters.AddWithValue("@cod_art", If(CylinderCatalog.CodiceCilindroSelezionato1, ""))
                    rs = cm.ExecuteReader
                    While rs.Read
                        descridovuta = ""

                        If Not IsDBNull(rs("descri_lunga")) Then descridovuta = (rs("descri_lunga"))
                    End While
                    rs.Close()
                    cn.Close()
                    ' The caller's row is the stored row minus 2. Column 0 gets the code and
                    ' column 3 the description, and columns 0 to 3 are shaded yellow to mark the
                    ' choice.
                    FormCheMiHaAperto.Item(0, PerOffline.RigaCilindroscelto1 - 2).Value = CylinderCatalog.CodiceCilindroSelezionato1
                    FormCheMiHaAperto.Item(3, PerOffline.RigaCilindroscelto1 - 2).Value = descridovuta
                    FormCheMiHaAperto.Item(0, PerOffline.RigaCilindroscelto1 - 2).Style.BackColor = System.Drawing.Color.Yellow
                    FormCheMiHaAperto.Item(1, PerOffline.RigaCilindroscelto1 - 2).Style.BackColor = System.Drawing.Color.Yellow
                    FormCheMiHaAperto.Item(2, PerOffline.RigaCilindroscelto1 - 2).Style.BackColor = System.Drawing.Color.Yellow
                    FormCheMiHaAperto.Item(3, PerOffline.RigaCilindroscelto1 - 2).Style.BackColor = System.Drawing.Color.Yellow
                    Me.Close()
                Case 2
                    ' Same steps as slot 1, for the second cylinder slot and its stored row.
                    CylinderCatalog.CodiceCilindroSelezionato2 = DataGridView1.CurrentCell.Value
                    Dim descridovuta As String
                    Dim rs As OleDb.OleDbDataReader
                    Dim cm As OleDb.OleDbCommand
                    Dim cn As OleDb.OleDbConnection
                    Dim tipoCn As String
                    Dim sql As String
                    Dim TipoDb As String
                    descridovuta = ""
                    TipoDb = "B00" + Mid(Traduci.LinguaInUso, 1, 1)
                    sql = ""
                    sql = sql + " SELECT * "
                    sql = sql + " from  " + TipoDb + " where cod_art=?"
                    tipoCn = Connessioni.DaiConnessioneCalreVan
                    cn = New OleDb.OleDbConnection(tipoCn)
                    cn.Open()
                    cm = New OleDbCommand(sql, cn)
                    cm.Parameters.AddWithValue("@cod_art", If(CylinderCatalog.CodiceCilindroSelezionato2, ""))
                    rs = cm.ExecuteReader
                    While rs.Read
                        descridovuta = ""

                        If Not IsDBNull(rs("descri_lunga")) Then descridovuta = (rs("descri_lunga"))
                    End While
                    rs.Close()
                    cn.Close()
                    FormCheMiHaAperto.Item(0, PerOffline.RigaCilindroScelto2 - 2).Value = CylinderCatalog.CodiceCilindroSelezionato2
                    FormCheMiHaAperto.Item(3, PerOffline.RigaCilindroScelto2 - 2).Value = descridovuta
                    FormCheMiHaAperto.Item(0, PerOffline.RigaCilindroScelto2 - 2).Style.BackColor = System.Drawing.Color.Yellow
                    FormCheMiHaAperto.Item(1, PerOffline.RigaCilindroScelto2 - 2).Style.BackColor = System.Drawing.Color.Yellow
                    FormCheMiHaAperto.Item(2, PerOffline.RigaCilindroScelto2 - 2).Style.BackColor = System.Drawing.Color.Yellow
                    FormCheMiHaAperto.Item(3, PerOffline.RigaCilindroScelto2 - 2).Style.BackColor = System.Drawing.Color.Yellow
                    Me.Close()
                Case 3
                    ' Same steps as slot 1, for the third cylinder slot and its stored row.
                    CylinderCatalog.CodiceCilindroSelezionato3 = DataGridView1.CurrentCell.Value
                    Dim descridovuta As String
                    Dim rs As OleDb.OleDbDataReader
                    Dim cm As OleDb.OleDbCommand
                    Dim cn As OleDb.OleDbConnection
                    Dim tipoCn As String
                    Dim sql As String
                    Dim TipoDb As String
                    descridovuta = ""
                    TipoDb = "B00" + Mid(Traduci.LinguaInUso, 1, 1)
                    sql = ""
                    sql = sql + " SELECT * "
                    sql = sql + " from  " + TipoDb + " where cod_art=?"
                    tipoCn = Connessioni.DaiConnessioneCalreVan
                    cn = New OleDb.OleDbConnection(tipoCn)
                    cn.Open()
                    cm = New OleDbCommand(sql, cn)
                    cm.Parameters.AddWithValue("@cod_art", If(CylinderCatalog.CodiceCilindroSelezionato3, ""))
                    rs = cm.ExecuteReader
                    While rs.Read
                        descridovuta = ""

                        If Not IsDBNull(rs("descri_lunga")) Then descridovuta = (rs("descri_lunga"))
                    End While
                    rs.Close()
                    cn.Close()
                    FormCheMiHaAperto.Item(0, PerOffline.RigaCilindroScelto3 - 2).Value = CylinderCatalog.CodiceCilindroSelezionato3
                    FormCheMiHaAperto.Item(3, PerOffline.RigaCilindroScelto3 - 2).Value = descridovuta
                    FormCheMiHaAperto.Item(0, PerOffline.RigaCilindroScelto3 - 2).Style.BackColor = System.Drawing.Color.Yellow
                    FormCheMiHaAperto.Item(1, PerOffline.RigaCilindroScelto3 - 2).Style.BackColor = System.Drawing.Color.Yellow
                    FormCheMiHaAperto.Item(2, PerOffline.RigaCilindroScelto3 - 2).Style.BackColor = System.Drawing.Color.Yellow
                    FormCheMiHaAperto.Item(3, PerOffline.RigaCilindroScelto3 - 2).Style.BackColor = System.Drawing.Color.Yellow
                    Me.Close()
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Only column 1, the configurator icon, reacts: it stores the chosen family and the sizing
    ''' inputs in PerOffline and opens the configurator.
    ''' </summary>
    Private Sub DataGridView2_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellContentClick
        Dim colindex As Integer
        colindex = e.ColumnIndex
        Dim rowindex As Integer
        rowindex = e.RowIndex
        If colindex = 1 Then
            Dim ida As Long
            ' The grid's rows start at 0 but the shared family ids start at 1, so row 0 maps to
            ' IdCilindriv(1); this relies on EstraiFamiglieConfigurabili having run last in Load.
            ida = CylinderCatalog.IdCilindriv(rowindex + 1)

            PerOffline.IdFamigliaScelta = ida
            PerOffline.CorsaPerScelta = CylinderCatalog.CorsaSelC
            PerOffline.AlesaggioPerScelta = CylinderCatalog.DiametroSelC
            ' This test is case-sensitive: only an empty type or lowercase "ammortizzato" counts
            ' as cushioned, and any other text clears the flag.
            If CylinderCatalog.TipoSelC = "" Or CylinderCatalog.TipoSelC = "ammortizzato" Then
                PerOffline.ConAmmortizzoPerScelta = True
            Else
                PerOffline.ConAmmortizzoPerScelta = False
            End If
            ' The flags (a cylinder, not a group as SelezionaGruppo leaves them) and the chosen family
            ' are set before the configurator is shown, and it gets the same calling grid.
            PerOffline.InSelezioneCilindro = True
            PerOffline.InSelezioneGruppo = False
            PerSelezioneCilindro.FamigliaInEsame = ida
            ' The configurator receives the same calling grid, so the configured result can be
            ' written back to it.
            SelArticoliVirtuale.FormCheMiHaApertoVir = FormCheMiHaAperto
            SelArticoliVirtuale.Show()

        End If
    End Sub
End Class
