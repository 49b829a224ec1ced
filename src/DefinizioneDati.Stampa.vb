Imports System.Data.OleDb
Imports System.IO
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Public Class DefinizioneDati
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the sizing report as a PDF. It reads catalogue descriptions for up to three
    ''' valves and three cylinders and writes the input data in the units in use. It then reruns
    ''' the sizing in standard units and writes up to three solution tables: minimum bore, bore
    ''' without cushioning and external cushioning. The file is shown only when the
    ''' impact check passes, the calculated bore fits any bore the user fixed, and the energy
    ''' check succeeds. Every other path stops with a message and the report is not shown.
    ''' </summary>
    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        ' Folder of the running executable. The report file and both images are resolved against
        ' it, so this folder must allow writing and must hold LogoMWBig.jpg and
        ' schemacilindri.jpg. A missing image makes its GetInstance call fail after the PDF file
        ' has already been created on disk, so a partial file may be left behind.
        Dim StartupPath As String = Application.StartupPath
        ' Marker shown in the header: "x" when no bore was fixed and the sizing must find one, a
        ' single space when AlesaggioCilindro already holds a bore. Only the "x" value is compared
        ' later, so the space simply switches the header to the line that prints the fixed bore.
        Dim StringaEasySizer As String
        ' One command variable serves every catalogue lookup. Each lookup assigns a new
        ' OleDbCommand built on whatever connection conn refers to at that moment, so the order of
        ' the lookups decides which connection a command uses.
        Dim cmd As OleDbCommand
        ' conn first holds the connection for the valve lookups. Each cylinder lookup that runs
        ' then assigns a new connection to it, so after the cylinder block it refers to the last
        ' connection opened there, which that block has already closed.
        Dim conn As OleDbConnection
        Dim sStringaConnessione As String
        ' Decimal counts for the units in use, one per input quantity, taken from
        ' Unitamisura.DaiDecimaliUnita. They shape only the numbers in the header lines.
        ' iDecimaliPressione is later reused as scratch for the table rows, which follow the
        ' standard-unit decimals instead.
        Dim iDecimaliForza, iDecimaliCorsa, iDecimaliPressione As Integer
        Dim iDecimaliLunghezza, iDecimaliMassa, iDecimaliAngolo As Integer
        Dim iDecimaliVelocita, iDecimaliTempo As Integer
        ' Descriptions for the valves of sections one, two and three, in that order. They are
        ' locals and live only for this call, so every report rebuilds them from ValveCatalog,
        ' PerOffline or the catalogue table, and any trimming done on them later does not carry
        ' over.
        Dim DescrizioneValvola1, DescrizioneValvola2, DescrizioneValvola3 As String
        ' Scratch text for cutting the part between the first two "§" marks out of a valve
        ' description. StringaValx holds the remainder after the first mark, and ss1 builds the
        ' joined result that replaces the description.
        Dim StringaValx, ss1 As String
        'Definisco il file Pdf in cui effettuare l'export dei dati
        Dim doc As Document = New Document(PageSize.A4)
        ' Full path of the report: the startup folder, a backslash and NomeFilePdf. The same
        ' string is opened by the FileStream and later handed to the viewer, so both always point
        ' at the same file.
        Dim NomeFileInternoPdf As String
        Dim NomeFilePdf As String
        ' Receive the theoretical and real thrust from each RicalcolaDatiDadiametroDefinito call.
        ' After every call they are copied into the CylinderSizer fields of the section being
        ' computed, whose names end in St, Na or Ae.
        Dim ForzaTeorica As Single
        Dim ForzaReale As Single

        ' These locals receive the flows from each recalculation, but the table rows print
        ' CylinderSizer.PortataMedia, PortataMassima and their Na and Es forms, which are filled
        ' by CalcolaPortataMassimaEMedia instead.
        Dim PortataMedia As Single
        Dim PortataMassima As Single

        ' Filled by each recalculation and copied straight into CylinderSizer. The same locals
        ' serve all three sections, so a value read after a later recalculation belongs to that
        ' later bore and not to the main solution.
        Dim VelocitaMassimaPistone As Single
        Dim Accelerazione As Single
        Dim EnergiaCineticaMinoreDi As Single
        ' Holds the outcome of the impact check first and then of the kinetic energy check. Each
        ' check overwrites it, and False from either one closes the file and ends the report
        ' without showing it.
        Dim Esito As Boolean
        ' These St locals are unrelated to the CylinderSizer fields with the same suffix, such as
        ' ForzaTeoricaDiSpintaSt, which hold the section-one results in standard units.
        Dim ForzaSt, CorsaSt, PressioneSt, LunghezzaSt As Single
        Dim MassaSt, AngoloSt, VelocitaSt, TempoSt As Single
        ' Text printed after the friction label in the header: either the coefficient alone, or a
        ' catalogue description followed by a space and the coefficient. It stays empty when
        ' neither a coefficient nor a catalogue index is set.
        Dim StringaCoefficienteDiAttrito As String
        ' Inside this method the name Coefficientediattrito means this local and hides any member
        ' of the same name. It is passed to DaiAttrito and read only to build the report string,
        ' while CylinderSizer's own coefficient is always written with its full qualified name.
        Dim Coefficientediattrito As Single
        ' Set by the cushioning calculation call of each section and tested as a pair before that
        ' section's valve rows. As locals they start at 0, so a pair tested before any such call
        ' would not pass the test and would produce the no-solution row.
        Dim CilindroSenzaScaricoRapido, CilindroConScaricoRapido As Long

        ' Hold "x" or stay empty. The header prints the matching flag line only when the string
        ' equals "x", so an empty string simply omits that line.
        Dim StringaScaricoPressione As String
        Dim StringaValvolaScaricoRapido As String

        ' All three start empty, so a valve with no code skips its lookup entirely and keeps an
        ' empty description, which later drops its selected-valve row from the tables.
        DescrizioneValvola1 = ""
        DescrizioneValvola2 = ""
        DescrizioneValvola3 = ""
        ' All valve lookups share this connection. Each cylinder lookup below opens a new one
        ' of its own.
        sStringaConnessione = Connessioni.DaiConnessioneCalreVan()
        ' The connection is built and opened before any valve code is checked, so it is opened
        ' even when no valve code is set and no valve lookup runs.
        conn = New OleDbConnection(sStringaConnessione)
        conn.Open()
        'Leggo le 3 valvole selezionate
        If ValveCatalog.CodiceValvolaSelezionata1 <> "" Then
            ' Built by concatenation, with a leading space on each piece so the words stay apart.
            ' The finished text selects every column from the language table where cod_art matches
            ' the single placeholder.
            Dim SstringaValvola As String = ""
            ' Holds the table name used after FROM. For example, a LinguaInUso beginning with E
            ' gives "B00E". Each valve and cylinder block computes it again in the same way.
            Dim StaccoLingua As String

            ' The table name is "B00" followed by the first character of the language in use,
            ' so there is one table per language. A table name cannot be bound as a parameter,
            ' so only the article code goes through "?".
            StaccoLingua = "B00" + Mid(Traduci.LinguaInUso, 1, 1)


            ' A description already stored in ValveCatalog is used as it is and no query runs. The
            ' catalogue table is read only when that stored description is empty.
            If ValveCatalog.DescrizioneValvolaSelezionata1 <> "" Then
                DescrizioneValvola1 = ValveCatalog.DescrizioneValvolaSelezionata1
            Else
                ' Every column is selected, but only descri_lunga is read from the returned rows.
                SstringaValvola = SstringaValvola + " SELECT * "
                SstringaValvola = SstringaValvola + " from  " + StaccoLingua
                SstringaValvola = SstringaValvola + " where cod_art=?"

                ' The command runs on the valve connection opened above, which all three valve
                ' lookups share.
                cmd = New OleDbCommand(SstringaValvola, conn)
                ' OleDb binds "?" placeholders by position, not by name, so parameters must be
                ' added in placeholder order.
                cmd.Parameters.AddWithValue("?", ValveCatalog.CodiceValvolaSelezionata1)
                ' Any number of rows may match the code. The loop below reads them all and keeps
                ' the description of the last one.
                Dim dr3 As OleDbDataReader = cmd.ExecuteReader()
                ' Each row resets the description first, so the last row read wins and a null
                ' descri_lunga there gives an empty text. With no rows the initial empty value
                ' stays, and the selected-valve row is left out of the report.
                Do While dr3.Read
                    DescrizioneValvola1 = ""
                    If Not IsDBNull(dr3.Item("descri_lunga")) Then DescrizioneValvola1 = dr3.Item("descri_lunga")
                Loop
                ' Closing the reader ends this lookup before the next valve block runs its own
                ' command on the same connection. Each If block declares its own dr3, so clearing
                ' it affects only this block.
                dr3.Close()
                dr3 = Nothing
            End If
        End If
        ' Same lookup as for valve 1. The result is kept only in the local
        ' DescrizioneValvola2, so it is fetched again on every report.
        If ValveCatalog.CodiceValvolaSelezionata2 <> "" Then
            Dim SstringaValvola As String = ""
            Dim StaccoLingua As String

            StaccoLingua = "B00" + Mid(Traduci.LinguaInUso, 1, 1)

            ' For valves 2 and 3 the stored description is read from PerOffline, while the code
            ' that decides whether a lookup happens still comes from ValveCatalog. A valve 2 code
            ' with a PerOffline description therefore skips the query.
            If PerOffline.DescrizioneValvolaSelezionata2 <> "" Then
                DescrizioneValvola2 = PerOffline.DescrizioneValvolaSelezionata2
            Else
                SstringaValvola = SstringaValvola + " SELECT * "
                SstringaValvola = SstringaValvola + " from  " + StaccoLingua
                SstringaValvola = SstringaValvola + " where cod_art=?"
                cmd = New OleDbCommand(SstringaValvola, conn)
                cmd.Parameters.AddWithValue("?", ValveCatalog.CodiceValvolaSelezionata2)
                Dim dr3 As OleDbDataReader = cmd.ExecuteReader()
                Do While dr3.Read
                    DescrizioneValvola2 = ""
                    If Not IsDBNull(dr3.Item("descri_lunga")) Then DescrizioneValvola2 = dr3.Item("descri_lunga")
                Loop
                dr3.Close()
                dr3 = Nothing
            End If

        End If

        ' Same lookup as for valve 1. The result is kept only in the local
        ' DescrizioneValvola3.
        If ValveCatalog.CodiceValvolaSelezionata3 <> "" Then
            Dim SstringaValvola As String = ""
            Dim StaccoLingua As String

            StaccoLingua = "B00" + Mid(Traduci.LinguaInUso, 1, 1)

            ' Same split as for valve 2: the stored text comes from PerOffline and the code from
            ' ValveCatalog.
            If PerOffline.DescrizioneValvolaSelezionata3 <> "" Then
                DescrizioneValvola3 = PerOffline.DescrizioneValvolaSelezionata3
            Else

                SstringaValvola = SstringaValvola + " SELECT * "
                SstringaValvola = SstringaValvola + " from  " + StaccoLingua
                SstringaValvola = SstringaValvola + " where cod_art=?"
                cmd = New OleDbCommand(SstringaValvola, conn)
                cmd.Parameters.AddWithValue("?", ValveCatalog.CodiceValvolaSelezionata3)
                Dim dr3 As OleDbDataReader = cmd.ExecuteReader()
                Do While dr3.Read
                    DescrizioneValvola3 = ""
                    If Not IsDBNull(dr3.Item("descri_lunga")) Then DescrizioneValvola3 = dr3.Item("descri_lunga")
                Loop
                dr3.Close()
                dr3 = Nothing
            End If
        End If
        'legge cilindro 
        If CylinderCatalog.CodiceCilindroSelezionato1 <> "" And CylinderCatalog.DescrizioneCilindroSelezionato1 = "" Then
            Dim sSql As String = ""
            Dim StaccoLingua As String
            StaccoLingua = "B00" + Mid(Traduci.LinguaInUso, 1, 1)
            sSql = sSql + " SELECT * "
            sSql = sSql + " from  " + StaccoLingua
            sSql = sSql + " where cod_art=?"
            ' Each cylinder lookup builds its own connection from the same connection string,
            ' assigns it to conn, and closes it at the end of its block after closing the reader.
            sStringaConnessione = Connessioni.DaiConnessioneCalreVan()
            conn = New OleDbConnection(sStringaConnessione)
            conn.Open()
            cmd = New OleDbCommand(sSql, conn)
            cmd.Parameters.AddWithValue("?", CylinderCatalog.CodiceCilindroSelezionato1)
            Dim dr3 As OleDbDataReader = cmd.ExecuteReader()


            ' As for the valves, each row first resets the description, so the last row wins. A
            ' null descri_lunga leaves the stored field empty, so the next report runs the query
            ' again.
            Do While dr3.Read
                CylinderCatalog.DescrizioneCilindroSelezionato1 = ""
                If Not IsDBNull(dr3.Item("descri_lunga")) Then CylinderCatalog.DescrizioneCilindroSelezionato1 = dr3.Item("descri_lunga")
            Loop
            dr3.Close()
            conn.Close()
        End If
        ' Same steps for the second cylinder, whose description later fills the selected-cylinder
        ' row of section two.
        If CylinderCatalog.CodiceCilindroSelezionato2 <> "" And CylinderCatalog.DescrizioneCilindroSelezionato2 = "" Then
            Dim sSql As String = ""
            Dim StaccoLingua As String
            StaccoLingua = "B00" + Mid(Traduci.LinguaInUso, 1, 1)
            sSql = sSql + " SELECT * "
            sSql = sSql + " from  " + StaccoLingua
            sSql = sSql + " where cod_art=?"
            sStringaConnessione = Connessioni.DaiConnessioneCalreVan()
            conn = New OleDbConnection(sStringaConnessione)
            conn.Open()
            cmd = New OleDbCommand(sSql, conn)
            cmd.Parameters.AddWithValue("?", CylinderCatalog.CodiceCilindroSelezionato2)
            Dim dr3 As OleDbDataReader = cmd.ExecuteReader()
            Do While dr3.Read
                CylinderCatalog.DescrizioneCilindroSelezionato2 = ""
                If Not IsDBNull(dr3.Item("descri_lunga")) Then CylinderCatalog.DescrizioneCilindroSelezionato2 = dr3.Item("descri_lunga")
            Loop
            dr3.Close()
            conn.Close()
        End If

        ' Same steps for the third cylinder, whose description later fills the selected-cylinder
        ' row of section three.
        If CylinderCatalog.CodiceCilindroSelezionato3 <> "" And CylinderCatalog.DescrizioneCilindroSelezionato3 = "" Then
            Dim sSql As String = ""
            Dim StaccoLingua As String
            StaccoLingua = "B00" + Mid(Traduci.LinguaInUso, 1, 1)
            sSql = sSql + " SELECT * "
            sSql = sSql + " from  " + StaccoLingua
            sSql = sSql + " where cod_art=?"
            sStringaConnessione = Connessioni.DaiConnessioneCalreVan()
            conn = New OleDbConnection(sStringaConnessione)
            conn.Open()
            cmd = New OleDbCommand(sSql, conn)
            cmd.Parameters.AddWithValue("?", CylinderCatalog.CodiceCilindroSelezionato3)
            Dim dr3 As OleDbDataReader = cmd.ExecuteReader()

            Do While dr3.Read
                CylinderCatalog.DescrizioneCilindroSelezionato3 = ""
                If Not IsDBNull(dr3.Item("descri_lunga")) Then CylinderCatalog.DescrizioneCilindroSelezionato3 = dr3.Item("descri_lunga")
            Loop
            dr3.Close()
            conn.Close()
        End If
        ' Unit names in use for each quantity, added after the matching number in the header
        ' lines.
        Dim UnitaMisuraForza, UnitaMisuraCorsa, UnitaMisuraPressione As String
        Dim UnitaMisuraLunghezza, UnitaMisuraMassa, UnitaMisuraAngolo As String
        Dim UnitaMisuravelocità, UnitaMisuraTEmpo As String

        ' The unit names and the St copies below feed the header lines only. Every
        ' CylinderSizer value stays in standard units, which is what the sizing calls further
        ' down are given.
        UnitaMisuraForza = Unitamisura.DaiUnitaInUso("Forza")
        UnitaMisuraCorsa = Unitamisura.DaiUnitaInUso("Corsa")
        UnitaMisuraPressione = Unitamisura.DaiUnitaInUso("Pressione")
        UnitaMisuraLunghezza = Unitamisura.DaiUnitaInUso("Lunghezza")
        UnitaMisuraMassa = Unitamisura.DaiUnitaInUso("Massa")
        UnitaMisuraAngolo = Unitamisura.DaiUnitaInUso("Angolo")
        UnitaMisuravelocità = Unitamisura.DaiUnitaInUso("Velocità")
        UnitaMisuraTEmpo = Unitamisura.DaiUnitaInUso("Tempo")
        'converte i dati di CylinderSizer da Metrico a <unita in uso>
        Unitamisura.ConvertiUnitaDiMIsura("Forza", Unitamisura.DaiUnitaStandard("Forza"), Unitamisura.DaiUnitaInUso("Forza"), _
                                            CylinderSizer.ForzaEsterna, ForzaSt)
        ' The arguments are quantity, source unit, target unit, value in and value out. Here the
        ' source is the standard unit and the target is the unit in use, so each St local is in
        ' the unit shown in the input boxes.
        Unitamisura.ConvertiUnitaDiMIsura("Corsa", Unitamisura.DaiUnitaStandard("Corsa"), Unitamisura.DaiUnitaInUso("Corsa"), _
                                            CylinderSizer.Corsadilavoro, CorsaSt)
        Unitamisura.ConvertiUnitaDiMIsura("Pressione", Unitamisura.DaiUnitaStandard("Pressione"), Unitamisura.DaiUnitaInUso("Pressione"), _
                                            CylinderSizer.Pressionedialimentazione, PressioneSt)
        Unitamisura.ConvertiUnitaDiMIsura("Lunghezza", Unitamisura.DaiUnitaStandard("Lunghezza"), Unitamisura.DaiUnitaInUso("Lunghezza"), _
                                         CylinderSizer.Lunghezzatubicollegamento, LunghezzaSt)
        Unitamisura.ConvertiUnitaDiMIsura("Massa", Unitamisura.DaiUnitaStandard("Massa"), Unitamisura.DaiUnitaInUso("Massa"), _
                                           CylinderSizer.Massa, MassaSt)
        Unitamisura.ConvertiUnitaDiMIsura("Angolo", Unitamisura.DaiUnitaStandard("Angolo"), Unitamisura.DaiUnitaInUso("Angolo"), _
                                           CylinderSizer.AngoloALfa, AngoloSt)

        ' Speed and time follow the same pattern. The friction coefficient and the bend count have
        ' no unit and are printed without conversion.
        Unitamisura.ConvertiUnitaDiMIsura("Velocità", Unitamisura.DaiUnitaStandard("Velocità"), Unitamisura.DaiUnitaInUso("Velocità"), _
                                           CylinderSizer.VelocitaMassimaAmmessa, VelocitaSt)
        Unitamisura.ConvertiUnitaDiMIsura("Tempo", Unitamisura.DaiUnitaStandard("Tempo"), Unitamisura.DaiUnitaInUso("Tempo"), _
                                         CylinderSizer.Tempoperunacorsa, TempoSt)

        'coefficiente di attrito
        StringaCoefficienteDiAttrito = ""
        ' An explicit coefficient takes priority. Otherwise a nonzero index selects a
        ' catalogue value and its description. With both at 0 the string stays empty and the
        ' report shows the label alone.
        If CylinderSizer.Coefficientediattrito <> 0 Then
            ' Four decimals, leading zero kept, a minus sign instead of parentheses for negatives,
            ' digits grouped. For example, 0.15 prints as 0.1500 with the decimal separator of the
            ' current culture.
            StringaCoefficienteDiAttrito = FormatNumber(CylinderSizer.Coefficientediattrito, 4, TriState.True, TriState.False, TriState.True)
        Else
            Dim DescrizioneCoefficenteDiAttrito As String = ""
            ' IndiceCoefficienteDiAttrito is the catalogue index chosen in the friction list. The
            ' value 0 comes from the blank first entry, so no catalogue value is looked up and the
            ' string stays empty.
            If CylinderSizer.IndiceCoefficienteDiAttrito <> 0 Then
                ' The catalogue coefficient and its description go only into the report string
                ' and the local Coefficientediattrito. CylinderSizer.Coefficientediattrito is
                ' set to 0, and that field is what every sizing call below receives on this
                ' path.
                CylinderSizer.DaiAttrito(CylinderSizer.IndiceCoefficienteDiAttrito, DescrizioneCoefficenteDiAttrito, Coefficientediattrito)
                CylinderSizer.Coefficientediattrito = 0
                ' The description and the number are joined by one space. For example, a
                ' description "Desc" with coefficient 0.2 gives "Desc 0.2000".
                StringaCoefficienteDiAttrito = DescrizioneCoefficenteDiAttrito + " " + FormatNumber(Coefficientediattrito, 4, TriState.True, TriState.False, TriState.True)
            End If
        End If
        StringaScaricoPressione = ""
        ' Both flags are compared with the text "True", so only that value turns the mark on.
        If CylinderSizer.PresenzaScaricoConvogliato = "True" Then StringaScaricoPressione = "x"
        StringaValvolaScaricoRapido = ""
        If CylinderSizer.ValvolaScaricoRapido = "True" Then StringaValvolaScaricoRapido = "x"
        StringaEasySizer = "x"
        ' AlesaggioCilindro = 0 means no bore was fixed. The same test decides, throughout the
        ' sizing below, which rows and sections are written.
        If CylinderSizer.AlesaggioCilindro <> 0 Then StringaEasySizer = " "

        ' The name is fixed, so each run writes to the same file. If another program holds
        ' chap0101.pdf open so that it cannot be replaced, creating the FileStream throws before
        ' anything is written.
        NomeFilePdf = "chap0101.pdf"
        NomeFileInternoPdf = StartupPath + "\" + NomeFilePdf
        ' FileMode.Create overwrites the previous run's report every time. The writer must be
        ' attached before doc.Open, and doc.Close below ends the PDF, which has to happen
        ' before the viewer receives the file name.
        Dim Flusso As New FileStream(NomeFileInternoPdf, FileMode.Create)
        ' The writer returned by GetInstance is not kept in a variable. It stays bound to doc and
        ' writes into Flusso as content is added and when the document is closed.
        PdfWriter.GetInstance(doc, Flusso)
        ' Content can be added only after Open. The page size was already fixed to A4 when doc was
        ' created.
        doc.Open()
        ' Units-in-use decimals for the header lines. The table rows later ask
        ' DaiDecimaliUnitaStandard instead, because their values are printed in standard units
        ' with standard unit names.
        iDecimaliForza = Unitamisura.DaiDecimaliUnita("Forza")
        iDecimaliCorsa = Unitamisura.DaiDecimaliUnita("Corsa")
        iDecimaliPressione = Unitamisura.DaiDecimaliUnita("Pressione")
        iDecimaliLunghezza = Unitamisura.DaiDecimaliUnita("Lunghezza")
        iDecimaliMassa = Unitamisura.DaiDecimaliUnita("Massa")
        iDecimaliAngolo = Unitamisura.DaiDecimaliUnita("Angolo")
        iDecimaliVelocita = Unitamisura.DaiDecimaliUnita("Velocità")
        iDecimaliTempo = Unitamisura.DaiDecimaliUnita("Tempo")

        'LOGO
        Dim LogoAziendale As iTextSharp.text.Image
        Dim ImgWidth, ImgHeigth As Long
        Dim WidthmmNorm, HeigthmmNorm As Single
        ' The logo image is read again from the startup folder each time a report is built.
        LogoAziendale = iTextSharp.text.Image.GetInstance(StartupPath + "\LogoMWBig.jpg")
        ' Width and Height are the image's own size before any scaling, stored here as Long.
        ImgWidth = LogoAziendale.Width
        ImgHeigth = LogoAziendale.Height
        ' Target box of 54 by 29 millimetres, converted by CylinderSizer.ConvertiMMInPixel into
        ' the unit used for the comparison with the image size.
        WidthmmNorm = CylinderSizer.ConvertiMMInPixel(54)
        HeigthmmNorm = CylinderSizer.ConvertiMMInPixel(29)
        'calcola rapporto proporzionalità
        Dim Rapp As Single
        ' Ratio of the 54 mm target width to the image width. For example, an image twice as wide
        ' as the target gives 0.5.
        Rapp = WidthmmNorm / ImgWidth


        '**********************************************************************
        LogoAziendale.ScaleToFit(100, 100)
        ' 15 is the sum of the top, bottom, left and right side flags (1 + 2 + 4 + 8), so all
        ' four sides are set.
        LogoAziendale.Border = 15
        ' Absolute positions are measured from the bottom-left corner of the page. The second
        ' value is therefore the height above the bottom edge.
        LogoAziendale.SetAbsolutePosition(CylinderSizer.ConvertiMMInPixel(146), CylinderSizer.ConvertiMMInPixel(250))

        ' With an absolute position set, the logo is drawn at that spot and not in the text flow.
        ' The date and the header paragraphs that follow therefore still start at the top margin,
        ' beside the logo.
        doc.Add(LogoAziendale)
        ' First ten characters of Now as text in the current culture. This is the date alone
        ' only when the short date format is exactly ten characters long.
        doc.Add(New Paragraph(Mid(Now, 1, 10)))
        '****************************************
        'precede le tab piccole
        Dim font0, font1, font2 As iTextSharp.text.Font
        ' Courier in three sizes: 7 points for the header values and table cells, 12 for section
        ' titles, and 9 for the closing warnings.
        font0 = FontFactory.GetFont("Courier", 7)
        font1 = FontFactory.GetFont("Courier", 12)
        font2 = FontFactory.GetFont("Courier", 9)
        ' The report title is added without a font argument, so it uses the document's default
        ' font, unlike the header lines after it.
        doc.Add(New Paragraph(Traduci.DaiLingua(Traduci.Testo0065, "Dimensionamento circuito pneumatico")))
        ' Each header line is label, space, number, space, unit. With one decimal, 1234.56 prints
        ' as 1,234.6 and -0.5 as -0.5, with the separators of the current culture.
        doc.Add(New Paragraph(Traduci.DaiLingua(Traduci.Testo0003, "Forza Esterna") + " " + FormatNumber(ForzaSt, iDecimaliForza, TriState.True, TriState.False, TriState.True) + " " + UnitaMisuraForza, font0))
        doc.Add(New Paragraph(Traduci.DaiLingua(Traduci.Testo0004, "Corsa di lavoro (C)") + " " + FormatNumber(CorsaSt, iDecimaliCorsa, TriState.True, TriState.False, TriState.True) + " " + UnitaMisuraCorsa, font0))
        doc.Add(New Paragraph(Traduci.DaiLingua(Traduci.Testo0005, "Pressione alimentazione (pa)") + " " + FormatNumber(PressioneSt, iDecimaliPressione, TriState.True, TriState.False, TriState.True) + " " + UnitaMisuraPressione, font0))
        doc.Add(New Paragraph(Traduci.DaiLingua(Traduci.Testo0011, "Lungh.tubi di collegamento") + " " + FormatNumber(LunghezzaSt, iDecimaliLunghezza, TriState.True, TriState.False, TriState.True) + " " + UnitaMisuraLunghezza, font0))
        doc.Add(New Paragraph(Traduci.DaiLingua(Traduci.Testo0012, "Massa (M)") + " " + FormatNumber(MassaSt, iDecimaliMassa, TriState.True, TriState.False, TriState.True) + " " + UnitaMisuraMassa, font0))
        doc.Add(New Paragraph(Traduci.DaiLingua(Traduci.Testo0013, "Angolo (alfa)") + " " + FormatNumber(AngoloSt, iDecimaliAngolo, TriState.True, TriState.False, TriState.True) + " " + UnitaMisuraAngolo, font0))
        ' The friction line has no unit. When StringaCoefficienteDiAttrito is empty, the line ends
        ' with the label and a trailing space.
        doc.Add(New Paragraph(Traduci.DaiLingua(Traduci.Testo0014, "Coefficiente di attrito") + " " + StringaCoefficienteDiAttrito, font0))
        ' The bend count is printed as stored, with no unit and no number formatting.
        doc.Add(New Paragraph(Traduci.DaiLingua(Traduci.Testo0015, "Numero raccordi curvi") & " " & CylinderSizer.Numeroraccordicurvi, font0))
        doc.Add(New Paragraph(Traduci.DaiLingua(Traduci.Testo0016, "Velocità massima") + " " + FormatNumber(VelocitaSt, iDecimaliVelocita, TriState.True, TriState.False, TriState.True) + " " + UnitaMisuravelocità, font0))
        doc.Add(New Paragraph(Traduci.DaiLingua(Traduci.Testo0017, "Tempo della corsa") + " " + FormatNumber(TempoSt, iDecimaliTempo, TriState.True, TriState.False, TriState.True) + " " + UnitaMisuraTEmpo, font0))
        ' Optional flags print a line only when set, with "x" as the mark after the label.
        If StringaScaricoPressione = "x" Then doc.Add(New Paragraph(Traduci.DaiLingua(Traduci.Testo0006, "Pressione di scarico convogliato") + " " + StringaScaricoPressione, font0))
        If StringaValvolaScaricoRapido = "x" Then doc.Add(New Paragraph(Traduci.DaiLingua(Traduci.Testo0007, "Valvola di scarico rapida") + " " + StringaValvolaScaricoRapido, font0))
        ' "x" means no bore was fixed and the bore is to be calculated. Otherwise the fixed
        ' bore is printed as stored, without unit conversion or unit label.
        If StringaEasySizer = "x" Then
            ' Prints the label followed by the "x" mark, meaning the bore is to be calculated.
            doc.Add(New Paragraph(Traduci.DaiLingua(Traduci.Testo0009, "Calcola Easy Sizer") + " " + StringaEasySizer, font0))
        Else
            ' The bore is joined with &, which turns the number into text in the current culture's
            ' default format. For example, a bore of 40 prints as 40, with no decimals added.
            doc.Add(New Paragraph(Traduci.DaiLingua(Traduci.Testo0023, "Alesaggio cilindro") & " " & CylinderSizer.AlesaggioCilindro, font0))
        End If
        ' An empty paragraph and then a line of underscores separate the input header from the
        ' solution tables.
        doc.Add(New Paragraph("", font0))
        doc.Add(New Paragraph("_________________________________________________________________________", font0))
        '******************************************************************

        Dim pic As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(StartupPath + "\schemacilindri.jpg")
        ' ScaleToFit keeps the aspect ratio, so a 400 by 200 image becomes 100 by 50 points.
        pic.ScaleToFit(100, 100)
        ' Border 15 frames all four sides, as for the logo, and the next two lines set its colour
        ' and width.
        pic.Border = 15
        pic.BorderColor = iTextSharp.text.BaseColor.Yellow
        pic.BorderWidth = 5

        ' Placed below the logo on the same page, with a yellow frame 5 points wide.
        pic.SetAbsolutePosition(CylinderSizer.ConvertiMMInPixel(150), CylinderSizer.ConvertiMMInPixel(210))
        doc.Add(pic)

        '********************************************************


        Dim NumeroDecimali As Integer = 5

        ' NumeroRigheFoglio is 0 here, so this block always runs.
        Dim NumeroRigheFoglio As Long = 0
        '******************************PARTE cilindro definito***************************
        If NumeroRigheFoglio = 0 Then
            ' The main solution starts from the user's quick-exhaust choice.
            CylinderSizer.ValvolaScaricoRapidoForzata = CylinderSizer.ValvolaScaricoRapido
            ' The impact check comes first. When it fails, no sizing is attempted and nothing
            ' is shown.
            CylinderSizer.VerificaVelocitaDiImpatto(CylinderSizer.Pressionedialimentazione, CylinderSizer.ForzaEsterna, CylinderSizer.Massa, _
                CylinderSizer.AngoloALfa, CylinderSizer.Coefficientediattrito, CylinderSizer.Corsadilavoro, CylinderSizer.Tempoperunacorsa, Esito)
            ' Esito False means the impact check found no acceptable solution for the given time.
            ' The input header already written stays in the file.
            If Not Esito Then
                MsgBox(Traduci.DaiLingua(Traduci.Testo0063, "Non si trova nessuna soluzione aumentare il tempo T"))
                ' Closing the document finishes the PDF before its stream is closed. The file
                ' remains on disk at NomeFileInternoPdf but is never handed to the viewer on this
                ' path.
                doc.Close()
                Flusso.Close()
            Else
                ' These calls must stay in this order: acceleration force, total force,
                ' minimum diameter, normalized diameter. Each reads the CylinderSizer field
                ' that the previous call receives as its last argument.
                CylinderSizer.CalcolaForzaDiaccelerazione(CylinderSizer.Massa, CylinderSizer.Accelerazione, CylinderSizer.ForzaAccelerazione)
                ' The total force combines friction, angle, mass, the external force and the
                ' acceleration force just computed.
                CylinderSizer.CalcolaForzaTotale(CylinderSizer.Coefficientediattrito, CylinderSizer.AngoloALfa, CylinderSizer.Massa, _
                    CylinderSizer.ForzaEsterna, CylinderSizer.ForzaAccelerazione, CylinderSizer.ForzaTotale)
                ' The minimum diameter follows from the total force and the supply pressure, and
                ' the next call turns it into a normalized size.
                CylinderSizer.CalcolaDiametroMinimo(CylinderSizer.ForzaTotale, CylinderSizer.Pressionedialimentazione, CylinderSizer.DiametroMinimo)
                CylinderSizer.TrovaDiametroNormalizzato(CylinderSizer.DiametroMinimo, CylinderSizer.DiametroNormalizzato, CylinderSizer.NuovoDiametroNormalizzato)
                ' A fixed bore smaller than the calculated normalized one stops here. A fixed
                ' bore that is equal or larger goes on, but is still sized with the calculated
                ' normalized bore.
                If CylinderSizer.AlesaggioCilindro <> 0 And CylinderSizer.NuovoDiametroNormalizzato > CylinderSizer.AlesaggioCilindro Then
                    ' Example: a fixed bore of 32 with a calculated 40 stops here. A fixed 50
                    ' passes, yet the tables are built on 40, and section one gets no result-1 or
                    ' result-2 rows, because 50 differs from 40.
                    MsgBox(Traduci.DaiLingua(Traduci.Testo9999, "ALesaggio cilindro scelto non sufficiente"))
                    doc.Close()
                    Flusso.Close()
                Else
                    ' Recalculation on the normalized bore. The results go to the St fields
                    ' that section one prints.
                    CylinderSizer.RicalcolaDatiDadiametroDefinito(CylinderSizer.NuovoDiametroNormalizzato, CylinderSizer.Pressionedialimentazione, _
                      CylinderSizer.ForzaEsterna, CylinderSizer.Massa, CylinderSizer.AngoloALfa, CylinderSizer.Coefficientediattrito, CylinderSizer.Corsadilavoro, _
                       CylinderSizer.Tempoperunacorsa, ForzaTeorica, ForzaReale, Accelerazione, _
                       PortataMedia, PortataMassima, VelocitaMassimaPistone, EnergiaCineticaMinoreDi, _
                       CylinderSizer.ForzaAccelerazione, CylinderSizer.ForzaTotale)
                    ' Section one's thrust and speed go to the St fields. Accelerazione and
                    ' EnergiaCinetica are copied as well, and the energy check just below reads
                    ' EnergiaCinetica, so these copies must come first.
                    CylinderSizer.ForzaTeoricaDiSpintaSt = ForzaTeorica
                    CylinderSizer.ForzaRealeDiSpintaSt = ForzaReale
                    CylinderSizer.VelocitaMassimaPistoneSt = VelocitaMassimaPistone
                    CylinderSizer.Accelerazione = Accelerazione
                    CylinderSizer.EnergiaCinetica = EnergiaCineticaMinoreDi
                    ' RicalcoloEnergiaCinetica picks between two forms of the absorbable energy
                    ' check. Both take the kinetic energy and the normalized bore, and both fill
                    ' the cushioning result type, the uncushioned alternative bore and Esito.
                    If CylinderSizer.RicalcoloEnergiaCinetica Then
                        CylinderSizer.VerificaEnergiaCineticaAssorbibilenew(CylinderSizer.EnergiaCinetica, CylinderSizer.NuovoDiametroNormalizzato, _
                            CylinderSizer.TipoRisultatoAmmortizzo, CylinderSizer.DiametroCilindroNoAmmortizzo, Esito)
                    Else
                        CylinderSizer.VerificaEnergiaCineticaAssorbibile(CylinderSizer.EnergiaCinetica, CylinderSizer.NuovoDiametroNormalizzato, _
                            CylinderSizer.TipoRisultatoAmmortizzo, CylinderSizer.DiametroCilindroNoAmmortizzo, Esito)
                    End If
                    ' Returning here closes the file but shows no report for this case.
                    If Not Esito Then
                        MsgBox(Traduci.DaiLingua(Traduci.Testo0063, "Non si trova nessuna soluzione aumentare il tempo T"))
                        doc.Close()
                        Flusso.Close()
                        ' Exit Sub is needed because this failure sits in the middle of the Else
                        ' branch. The earlier failures end by falling through to End Sub instead.
                        Exit Sub
                    End If
                    ' An uncushioned alternative with the same bore as the main solution adds
                    ' nothing, so both alternatives are zeroed. Section two needs
                    ' DiametroCilindroNoAmmortizzo <> 0 and section three needs
                    ' DiametroCilindroAmmortizzoEsterno <> 0, so neither is written after
                    ' this.
                    If CylinderSizer.DiametroCilindroNoAmmortizzo = CylinderSizer.NuovoDiametroNormalizzato Then
                        ' Example: a normalized bore of 40 with an uncushioned alternative of 40
                        ' clears both alternatives, while an alternative of 50 keeps them, so
                        ' sections two and three can still be written.
                        CylinderSizer.DiametroCilindroNoAmmortizzo = 0
                        CylinderSizer.DiametroCilindroAmmortizzoEsterno = 0
                    End If
                    ' Second recalculation after the energy check, on the bore the check may
                    ' have raised. EnergiaCinetica is stored again.
                    CylinderSizer.RicalcolaDatiDadiametroDefinito(CylinderSizer.NuovoDiametroNormalizzato, CylinderSizer.Pressionedialimentazione, _
                      CylinderSizer.ForzaEsterna, CylinderSizer.Massa, CylinderSizer.AngoloALfa, CylinderSizer.Coefficientediattrito, CylinderSizer.Corsadilavoro, _
                       CylinderSizer.Tempoperunacorsa, ForzaTeorica, ForzaReale, Accelerazione, _
                       PortataMedia, PortataMassima, VelocitaMassimaPistone, EnergiaCineticaMinoreDi, _
                       CylinderSizer.ForzaAccelerazione, CylinderSizer.ForzaTotale)
                    ' The St fields are overwritten with the values for the current
                    ' NuovoDiametroNormalizzato.
                    CylinderSizer.ForzaTeoricaDiSpintaSt = ForzaTeorica
                    CylinderSizer.ForzaRealeDiSpintaSt = ForzaReale
                    CylinderSizer.VelocitaMassimaPistoneSt = VelocitaMassimaPistone
                    CylinderSizer.Accelerazione = Accelerazione
                    CylinderSizer.EnergiaCinetica = EnergiaCineticaMinoreDi

                    ' Mean and maximum flow for the normalized bore. The result type drives
                    ' the speed message below.
                    CylinderSizer.CalcolaPortataMassimaEMedia(CylinderSizer.Pressionedialimentazione, CylinderSizer.Corsadilavoro, CylinderSizer.NuovoDiametroNormalizzato, CylinderSizer.Tempoperunacorsa, _
                                            CylinderSizer.PortataMedia, CylinderSizer.PortataMassima, CylinderSizer.TipoRisultatoPortata)
                    ' With TipoRisultatoPortata = 1 no table is written. The file is still
                    ' closed and shown below, holding only the input header.
                    If CylinderSizer.TipoRisultatoPortata = 1 Then
                        MsgBox(Traduci.DaiLingua(Traduci.Testo0097, "Velocità eccessiva aumentare il tempo t"))
                    Else
                        'aumenta portata massima in base al tipo ammortizzo
                        If CylinderSizer.TipoRisultatoAmmortizzo <> 0 Then
                            ' Runs only for a nonzero cushioning result. It refreshes the
                            ' section-one values once more before the cushioning calculation that
                            ' sets the quick-exhaust flags.
                            CylinderSizer.RicalcolaDatiDadiametroDefinito(CylinderSizer.NuovoDiametroNormalizzato, CylinderSizer.Pressionedialimentazione, _
                             CylinderSizer.ForzaEsterna, CylinderSizer.Massa, CylinderSizer.AngoloALfa, CylinderSizer.Coefficientediattrito, CylinderSizer.Corsadilavoro, _
                              CylinderSizer.Tempoperunacorsa, ForzaTeorica, ForzaReale, Accelerazione, _
                              PortataMedia, PortataMassima, VelocitaMassimaPistone, EnergiaCineticaMinoreDi, _
                              CylinderSizer.ForzaAccelerazione, CylinderSizer.ForzaTotale)
                            CylinderSizer.ForzaTeoricaDiSpintaSt = ForzaTeorica
                            CylinderSizer.ForzaRealeDiSpintaSt = ForzaReale
                            CylinderSizer.VelocitaMassimaPistoneSt = VelocitaMassimaPistone
                            CylinderSizer.Accelerazione = Accelerazione
                            CylinderSizer.EnergiaCinetica = EnergiaCineticaMinoreDi

                            ' Sets CilindroSenzaScaricoRapido and CilindroConScaricoRapido for
                            ' section one, with PerOffline.VietaScaricoRapido passed in. A zero
                            ' result skips this call, but then section one's valve rows are not
                            ' written either, so the flags are never tested there while still 0.
                            CylinderSizer.CalcoliCilindroConAmmortizzoPneumatico(PerOffline.VietaScaricoRapido, CilindroSenzaScaricoRapido, CilindroConScaricoRapido)
                        End If

                        ' Four parallel arrays per section, one per table column: description,
                        ' value, unit and note. The suffixes Uno, Due and Tre stand for sections
                        ' one, two and three.
                        Dim ArrayDescrizioneUno(), ArrayCaratteristicheUno(), ArrayUnitaDiMisuraUno(), ArrayNoteUno() As String
                        Dim ArrayDescrizioneDue(), ArrayCaratteristicheDue(), ArrayUnitaDiMisuraDue(), ArrayNoteDue() As String
                        Dim ArrayDescrizioneTre(), ArrayCaratteristicheTre(), ArrayUnitaDiMisuraTre(), ArrayNoteTre() As String
                        ' Row counters. Each is also the upper bound of its section's arrays and
                        ' the last row printed. A counter still at 0 at the end means that section
                        ' prints nothing at all.
                        Dim NumeroRigheUno As Long = 0
                        Dim NumeroRigheDue As Long = 0
                        Dim NumeroRigheTre As Long = 0

                        ' Index 0 is never filled, and rows start at 1. Row 1 of each set is
                        ' printed alone as the section title in a one-column table, and rows 2
                        ' to N go into the four-column table. So the first row added to a
                        ' section must be its title. After a title, a column header and two
                        ' data rows, the counter is 4 and every array of the set has upper
                        ' bound 4.
                        ReDim ArrayDescrizioneUno(0)
                        ReDim ArrayCaratteristicheUno(0)
                        ReDim ArrayUnitaDiMisuraUno(0)
                        ReDim ArrayNoteUno(0)

                        ReDim ArrayDescrizioneDue(0)
                        ReDim ArrayCaratteristicheDue(0)
                        ReDim ArrayUnitaDiMisuraDue(0)
                        ReDim ArrayNoteDue(0)

                        ReDim ArrayDescrizioneTre(0)
                        ReDim ArrayCaratteristicheTre(0)
                        ReDim ArrayUnitaDiMisuraTre(0)
                        ReDim ArrayNoteTre(0)

                        ' These three indexes are not local. They are reset on every run so an
                        ' index from a previous report does not survive. Each later takes the
                        ' index of its section's nominal valve flow row, and stays 0 when that
                        ' section has no valve rows.
                        RigaPerUno = 0
                        RigaPerDue = 0
                        RigaPerTre = 0


                        'verifica che sia possibile un cilindro con valvola non con scarico rapido
                        If CylinderSizer.TipoRisultatoAmmortizzo = 0 And CylinderSizer.MetodologiaPerSoluzione <> 2 Then
                            ' Result 0 with a methodology other than 2 adds one row only. It is
                            ' printed as the title, the four-column loop then runs from 2 to 1 and
                            ' adds nothing, so section one shows just this message above an empty
                            ' table.
                            NumeroRigheUno = NumeroRigheUno + 1
                            'aumento memoria descrizione
                            ReDim Preserve ArrayDescrizioneUno(NumeroRigheUno)
                            ReDim Preserve ArrayCaratteristicheUno(NumeroRigheUno)
                            ReDim Preserve ArrayUnitaDiMisuraUno(NumeroRigheUno)
                            ReDim Preserve ArrayNoteUno(NumeroRigheUno)
                            ArrayDescrizioneUno(NumeroRigheUno) = Traduci.DaiLingua(Traduci.Testo0048, "Nessun cilindro utilizzabile,riprovarecon un cilindro di alesaggio maggiore")
                            ArrayCaratteristicheUno(NumeroRigheUno) = ""
                            ArrayUnitaDiMisuraUno(NumeroRigheUno) = ""
                            ArrayNoteUno(NumeroRigheUno) = ""
                        End If
                        ' With result 0 and methodology 2, neither this block nor the one above
                        ' adds a row, so section one is left out of the report.
                        If CylinderSizer.TipoRisultatoAmmortizzo >= 1 Then
                            ' Only results 1 and 2 add a title row, and only when no bore was
                            ' fixed or the fixed bore equals the calculated one. Otherwise
                            ' nothing is added to section one and it is not printed.
                            If CylinderSizer.TipoRisultatoAmmortizzo = 2 And (CylinderSizer.AlesaggioCilindro = 0 Or CylinderSizer.AlesaggioCilindro = CylinderSizer.NuovoDiametroNormalizzato) Then
                                ' Result 2 gets the title for the minimum bore with pneumatic
                                ' cushioning.
                                NumeroRigheUno = NumeroRigheUno + 1
                                'aumento memoria descrizione
                                ReDim Preserve ArrayDescrizioneUno(NumeroRigheUno)
                                ReDim Preserve ArrayCaratteristicheUno(NumeroRigheUno)
                                ReDim Preserve ArrayUnitaDiMisuraUno(NumeroRigheUno)
                                ReDim Preserve ArrayNoteUno(NumeroRigheUno)
                                ArrayDescrizioneUno(NumeroRigheUno) = Traduci.DaiLingua(Traduci.Testo0137, "Soluzione con Alesaggio minimo e ammortizzo pneumatico")
                                ArrayCaratteristicheUno(NumeroRigheUno) = ""
                                ArrayUnitaDiMisuraUno(NumeroRigheUno) = ""
                                ArrayNoteUno(NumeroRigheUno) = ""
                            End If
                            ' Result 1 gets the title for the minimum bore without cushioning.
                            If CylinderSizer.TipoRisultatoAmmortizzo = 1 And (CylinderSizer.AlesaggioCilindro = 0 Or CylinderSizer.AlesaggioCilindro = CylinderSizer.NuovoDiametroNormalizzato) Then
                                NumeroRigheUno = NumeroRigheUno + 1
                                'aumento memoria descrizione
                                ReDim Preserve ArrayDescrizioneUno(NumeroRigheUno)
                                ReDim Preserve ArrayCaratteristicheUno(NumeroRigheUno)
                                ReDim Preserve ArrayUnitaDiMisuraUno(NumeroRigheUno)
                                ReDim Preserve ArrayNoteUno(NumeroRigheUno)

                                ArrayDescrizioneUno(NumeroRigheUno) = Traduci.DaiLingua(Traduci.Testo0138, "Soluzione con Alesaggio minimo senza ammortizzo ")
                                ArrayCaratteristicheUno(NumeroRigheUno) = ""
                                ArrayUnitaDiMisuraUno(NumeroRigheUno) = ""
                                ArrayNoteUno(NumeroRigheUno) = ""
                            End If

                            ' Same bore condition as the titles above, so header and data rows
                            ' never appear without their title for results 1 and 2.
                            If CylinderSizer.AlesaggioCilindro = 0 Or CylinderSizer.AlesaggioCilindro = CylinderSizer.NuovoDiametroNormalizzato Then
                                ' Column header row. It is the first row of the four-column table,
                                ' because the title before it is printed separately.
                                NumeroRigheUno = NumeroRigheUno + 1
                                'aumento memoria descrizione
                                ReDim Preserve ArrayDescrizioneUno(NumeroRigheUno)
                                ReDim Preserve ArrayCaratteristicheUno(NumeroRigheUno)
                                ReDim Preserve ArrayUnitaDiMisuraUno(NumeroRigheUno)
                                ReDim Preserve ArrayNoteUno(NumeroRigheUno)
                                ArrayDescrizioneUno(NumeroRigheUno) = Traduci.DaiLingua(Traduci.Testo0018, "Descrizione")
                                ArrayCaratteristicheUno(NumeroRigheUno) = Traduci.DaiLingua(Traduci.Testo0019, "Valore")
                                ArrayUnitaDiMisuraUno(NumeroRigheUno) = Traduci.DaiLingua(Traduci.Testo0020, "Unità di misura")
                                ArrayNoteUno(NumeroRigheUno) = Traduci.DaiLingua(Traduci.Testo0021, "Note")

                                ' Mean flow in standard units, with the standard unit name in the
                                ' unit column.
                                NumeroRigheUno = NumeroRigheUno + 1
                                'aumento memoria descrizione
                                ReDim Preserve ArrayDescrizioneUno(NumeroRigheUno)
                                ReDim Preserve ArrayCaratteristicheUno(NumeroRigheUno)
                                ReDim Preserve ArrayUnitaDiMisuraUno(NumeroRigheUno)
                                ReDim Preserve ArrayNoteUno(NumeroRigheUno)
                                ArrayDescrizioneUno(NumeroRigheUno) = Traduci.DaiLingua(Traduci.Testo0049, "Portata media")
                                ' From here on iDecimaliPressione is reused as scratch for the
                                ' flow and speed decimals. The header lines that need the
                                ' pressure decimals were written earlier, so they must stay
                                ' before this point.
                                iDecimaliPressione = Unitamisura.DaiDecimaliUnitaStandard("Portata")
                                ' Example: with 2 standard decimals, 123.456 prints as 123.46.
                                ArrayCaratteristicheUno(NumeroRigheUno) = FormatNumber(CylinderSizer.PortataMedia, iDecimaliPressione, TriState.True, TriState.False, TriState.True)
                                ArrayUnitaDiMisuraUno(NumeroRigheUno) = Unitamisura.DaiUnitaStandard("Portata")
                                ArrayNoteUno(NumeroRigheUno) = ""
                                'aggiunge nelle note se valvola scarico rapido
                                If CylinderSizer.ValvolaScaricoRapidoForzata = True Then
                                    ArrayNoteUno(NumeroRigheUno) = Traduci.DaiLingua(Traduci.Testo0055, "Utilizzare valvola con scarico rapido")
                                End If
                                'fine


                                NumeroRigheUno = NumeroRigheUno + 1
                                'aumento memoria descrizione
                                ReDim Preserve ArrayDescrizioneUno(NumeroRigheUno)
                                ReDim Preserve ArrayCaratteristicheUno(NumeroRigheUno)
                                ReDim Preserve ArrayUnitaDiMisuraUno(NumeroRigheUno)
                                ReDim Preserve ArrayNoteUno(NumeroRigheUno)
                                ' Maximum flow row, formatted in the same way as the mean flow.
                                ArrayDescrizioneUno(NumeroRigheUno) = Traduci.DaiLingua(Traduci.Testo0050, "Portata massima")
                                iDecimaliPressione = Unitamisura.DaiDecimaliUnitaStandard("Portata")
                                ArrayCaratteristicheUno(NumeroRigheUno) = FormatNumber(CylinderSizer.PortataMassima, iDecimaliPressione, TriState.True, TriState.False, TriState.True)
                                ArrayUnitaDiMisuraUno(NumeroRigheUno) = Unitamisura.DaiUnitaStandard("Portata")
                                ArrayNoteUno(NumeroRigheUno) = ""


                                ' Recalculation on the same bore before the speed row, so that
                                ' VelocitaMassimaPistoneSt and the other St fields match
                                ' NuovoDiametroNormalizzato.
                                CylinderSizer.RicalcolaDatiDadiametroDefinito(CylinderSizer.NuovoDiametroNormalizzato, CylinderSizer.Pressionedialimentazione, _
                                  CylinderSizer.ForzaEsterna, CylinderSizer.Massa, CylinderSizer.AngoloALfa, CylinderSizer.Coefficientediattrito, CylinderSizer.Corsadilavoro, _
                                   CylinderSizer.Tempoperunacorsa, ForzaTeorica, ForzaReale, Accelerazione, _
                                   PortataMedia, PortataMassima, VelocitaMassimaPistone, EnergiaCineticaMinoreDi, _
                                   CylinderSizer.ForzaAccelerazione, CylinderSizer.ForzaTotale)
                                CylinderSizer.ForzaTeoricaDiSpintaSt = ForzaTeorica
                                CylinderSizer.ForzaRealeDiSpintaSt = ForzaReale
                                CylinderSizer.VelocitaMassimaPistoneSt = VelocitaMassimaPistone
                                CylinderSizer.Accelerazione = Accelerazione
                                CylinderSizer.EnergiaCinetica = EnergiaCineticaMinoreDi

                                ' This refresh runs after the mean and maximum flow rows were
                                ' filled, so those rows keep the values of the earlier call.
                                ' The new values only reach code that reads PortataMedia and
                                ' PortataMassima afterwards.
                                CylinderSizer.CalcolaPortataMassimaEMedia(CylinderSizer.Pressionedialimentazione, CylinderSizer.Corsadilavoro, CylinderSizer.NuovoDiametroNormalizzato, CylinderSizer.Tempoperunacorsa, _
                                                        CylinderSizer.PortataMedia, CylinderSizer.PortataMassima, CylinderSizer.TipoRisultatoPortata)
                                'inizio veolicita massima pistone
                                NumeroRigheUno = NumeroRigheUno + 1
                                'aumento memoria descrizione
                                ReDim Preserve ArrayDescrizioneUno(NumeroRigheUno)
                                ReDim Preserve ArrayCaratteristicheUno(NumeroRigheUno)
                                ReDim Preserve ArrayUnitaDiMisuraUno(NumeroRigheUno)
                                ReDim Preserve ArrayNoteUno(NumeroRigheUno)
                                ' The speed printed is VelocitaMassimaPistoneSt from the
                                ' recalculation just above, in standard units.
                                ArrayDescrizioneUno(NumeroRigheUno) = Traduci.DaiLingua(Traduci.Testo0051, "Velocità massima pistone")
                                iDecimaliPressione = Unitamisura.DaiDecimaliUnitaStandard("Velocità")
                                ArrayCaratteristicheUno(NumeroRigheUno) = FormatNumber(CylinderSizer.VelocitaMassimaPistoneSt, iDecimaliPressione, TriState.True, TriState.False, TriState.True)
                                ArrayUnitaDiMisuraUno(NumeroRigheUno) = Unitamisura.DaiUnitaStandard("Velocità")
                                ArrayNoteUno(NumeroRigheUno) = ""
                                'fine velocita massima pistone 
                                'Aggiunge cilindro selezionato 
                                If CylinderCatalog.CodiceCilindroSelezionato1 <> "" And CylinderCatalog.DescrizioneCilindroSelezionato1 <> "" Then
                                    ' Added only when the first cylinder has both a code and a
                                    ' description. The code goes in the unit column, the
                                    ' description in the notes, and the value column stays empty.
                                    NumeroRigheUno = NumeroRigheUno + 1
                                    'aumento memoria descrizione
                                    ReDim Preserve ArrayDescrizioneUno(NumeroRigheUno)
                                    ReDim Preserve ArrayCaratteristicheUno(NumeroRigheUno)
                                    ReDim Preserve ArrayUnitaDiMisuraUno(NumeroRigheUno)
                                    ReDim Preserve ArrayNoteUno(NumeroRigheUno)
                                    ArrayDescrizioneUno(NumeroRigheUno) = Traduci.DaiLingua(Traduci.Testo0094, "Cilindro selezionato)")
                                    ArrayUnitaDiMisuraUno(NumeroRigheUno) = CylinderCatalog.CodiceCilindroSelezionato1
                                    ArrayCaratteristicheUno(NumeroRigheUno) = ""
                                    ArrayNoteUno(NumeroRigheUno) = CylinderCatalog.DescrizioneCilindroSelezionato1
                                End If

                                NumeroRigheUno = NumeroRigheUno + 1
                                'aumento memoria descrizione
                                ReDim Preserve ArrayDescrizioneUno(NumeroRigheUno)
                                ReDim Preserve ArrayCaratteristicheUno(NumeroRigheUno)
                                ReDim Preserve ArrayUnitaDiMisuraUno(NumeroRigheUno)
                                ReDim Preserve ArrayNoteUno(NumeroRigheUno)
                                ' Bore row for the main solution. The value is stored without any
                                ' number formatting.
                                ArrayDescrizioneUno(NumeroRigheUno) = Traduci.DaiLingua(Traduci.Testo0023, "Alesaggio cilindro")
                                ' The bore is written without a unit. With result 2 the note
                                ' says a pneumatically cushioned cylinder is needed.
                                ArrayCaratteristicheUno(NumeroRigheUno) = CylinderSizer.NuovoDiametroNormalizzato
                                ArrayUnitaDiMisuraUno(NumeroRigheUno) = ""
                                ArrayNoteUno(NumeroRigheUno) = ""
                                ' With result 1 the note stays empty.
                                If CylinderSizer.TipoRisultatoAmmortizzo = 2 Then
                                    ArrayNoteUno(NumeroRigheUno) = Traduci.DaiLingua(Traduci.Testo0052, "E' necessario un cilindro con ammortizzo pneumatico")
                                End If
                                ' Tube, valve and Kv rows are written only when both
                                ' quick-exhaust flags equal 1. Any other pair puts a single
                                ' no-solution note row in their place. Sections two and three
                                ' set these flags again with their own calls, so each section
                                ' tests the values from its own step.
                                If CilindroConScaricoRapido = 1 And CilindroSenzaScaricoRapido = 1 Then
                                    ' First of the valve rows: the tube's outer and inner
                                    ' diameters joined by a slash. For example, 8 and 6 give 8/6,
                                    ' with mm in the unit column.
                                    NumeroRigheUno = NumeroRigheUno + 1
                                    'aumento memoria descrizione
                                    ReDim Preserve ArrayDescrizioneUno(NumeroRigheUno)
                                    ReDim Preserve ArrayCaratteristicheUno(NumeroRigheUno)
                                    ReDim Preserve ArrayUnitaDiMisuraUno(NumeroRigheUno)
                                    ReDim Preserve ArrayNoteUno(NumeroRigheUno)
                                    ArrayDescrizioneUno(NumeroRigheUno) = Traduci.DaiLingua(Traduci.Testo0024, "Diametro tubo (est/int)")
                                    ArrayCaratteristicheUno(NumeroRigheUno) = CylinderSizer.Desterno & "/" & CylinderSizer.Dinterno
                                    ArrayUnitaDiMisuraUno(NumeroRigheUno) = "mm"
                                    ArrayNoteUno(NumeroRigheUno) = ""
                                    ' The valve flow chosen here feeds CalcolaKveDn on the
                                    ' next line, so the two calls must stay in this order.
                                    CylinderSizer.SelezionaDescValvola(CylinderSizer.IdValvolaInUso, CylinderSizer.DescValvolaSelezionata, CylinderSizer.PortataValvola)
                                    ' Kv and Dn are derived from the valve flow selected on the
                                    ' line above and written to CylinderSizer.Kv and Dn.
                                    CylinderSizer.CalcolaKveDn(CylinderSizer.PortataValvola, CylinderSizer.Kv, CylinderSizer.Dn)
                                    NumeroRigheUno = NumeroRigheUno + 1
                                    'aumento memoria descrizione
                                    ReDim Preserve ArrayDescrizioneUno(NumeroRigheUno)
                                    ReDim Preserve ArrayCaratteristicheUno(NumeroRigheUno)
                                    ReDim Preserve ArrayUnitaDiMisuraUno(NumeroRigheUno)
                                    ReDim Preserve ArrayNoteUno(NumeroRigheUno)
                                    ' Blank spacer row between the tube data and the valve
                                    ' block.
                                    ArrayDescrizioneUno(NumeroRigheUno) = ""
                                    ArrayCaratteristicheUno(NumeroRigheUno) = ""
                                    ArrayUnitaDiMisuraUno(NumeroRigheUno) = ""
                                    ArrayNoteUno(NumeroRigheUno) = ""
                                    ' Sub-header row: the Valvola label in the description column
                                    ' and the translated Note label in the notes column.
                                    NumeroRigheUno = NumeroRigheUno + 1
                                    'aumento memoria descrizione
                                    ReDim Preserve ArrayDescrizioneUno(NumeroRigheUno)
                                    ReDim Preserve ArrayCaratteristicheUno(NumeroRigheUno)
                                    ReDim Preserve ArrayUnitaDiMisuraUno(NumeroRigheUno)
                                    ReDim Preserve ArrayNoteUno(NumeroRigheUno)
                                    ArrayDescrizioneUno(NumeroRigheUno) = Traduci.DaiLingua(Traduci.Testo0057, "Valvola")
                                    ArrayCaratteristicheUno(NumeroRigheUno) = ""
                                    ArrayUnitaDiMisuraUno(NumeroRigheUno) = ""
                                    ArrayNoteUno(NumeroRigheUno) = Traduci.DaiLingua(Traduci.Testo0056, " Note")
                                    'metti valvola
                                    NumeroRigheUno = NumeroRigheUno + 1
                                    'aumento memoria descrizione
                                    ReDim Preserve ArrayDescrizioneUno(NumeroRigheUno)
                                    ReDim Preserve ArrayCaratteristicheUno(NumeroRigheUno)
                                    ReDim Preserve ArrayUnitaDiMisuraUno(NumeroRigheUno)
                                    ReDim Preserve ArrayNoteUno(NumeroRigheUno)
                                    ' Nominal valve flow. The fixed label that states its
                                    ' reference conditions goes in the unit column.
                                    ArrayDescrizioneUno(NumeroRigheUno) = Traduci.DaiLingua(Traduci.Testo0062, "Portata nominale")
                                    iDecimaliPressione = Unitamisura.DaiDecimaliUnitaStandard("Portata")
                                    ArrayCaratteristicheUno(NumeroRigheUno) = FormatNumber(CylinderSizer.PortataValvola, iDecimaliPressione, TriState.True, TriState.False, TriState.True)
                                    ArrayUnitaDiMisuraUno(NumeroRigheUno) = Traduci.DaiLingua(Traduci.Testo0058, " Nl/min (a 6 bar ?P=1 bar)")
                                    ArrayNoteUno(NumeroRigheUno) = ""
                                    'cancella scarico rapido

                                    RigaPerUno = NumeroRigheUno

                                    'fine valvola
                                    NumeroRigheUno = NumeroRigheUno + 1
                                    'aumento memoria descrizione
                                    ReDim Preserve ArrayDescrizioneUno(NumeroRigheUno)
                                    ReDim Preserve ArrayCaratteristicheUno(NumeroRigheUno)
                                    ReDim Preserve ArrayUnitaDiMisuraUno(NumeroRigheUno)
                                    ReDim Preserve ArrayNoteUno(NumeroRigheUno)
                                    ' Kv row. The value comes from CalcolaKveDn above.
                                    ArrayDescrizioneUno(NumeroRigheUno) = Traduci.DaiLingua(Traduci.Testo0059, "Coefficiente idraulico")
                                    ' Kv and Dn use the fixed five decimals of NumeroDecimali,
                                    ' not a unit setting.
                                    ArrayCaratteristicheUno(NumeroRigheUno) = FormatNumber(CylinderSizer.Kv, NumeroDecimali, TriState.True, TriState.False, TriState.True)
                                    ' Example: a Kv of 1.2 prints with five decimals as 1.20000.
                                    ArrayUnitaDiMisuraUno(NumeroRigheUno) = Traduci.DaiLingua(Traduci.Testo0060, " l/min [kg/(dm3 . bar)]1/2")
                                    ArrayNoteUno(NumeroRigheUno) = ""
                                    NumeroRigheUno = NumeroRigheUno + 1
                                    'aumento memoria descrizione
                                    ReDim Preserve ArrayDescrizioneUno(NumeroRigheUno)
                                    ReDim Preserve ArrayCaratteristicheUno(NumeroRigheUno)
                                    ReDim Preserve ArrayUnitaDiMisuraUno(NumeroRigheUno)
                                    ReDim Preserve ArrayNoteUno(NumeroRigheUno)
                                    ' Nominal diameter Dn, with five decimals and mm as its unit.
                                    ArrayDescrizioneUno(NumeroRigheUno) = Traduci.DaiLingua(Traduci.Testo0061, "DIametro nominale")
                                    ArrayCaratteristicheUno(NumeroRigheUno) = FormatNumber(CylinderSizer.Dn, NumeroDecimali, TriState.True, TriState.False, TriState.True)
                                    ArrayUnitaDiMisuraUno(NumeroRigheUno) = "mm"
                                    ArrayNoteUno(NumeroRigheUno) = ""
                                    ' The selected-valve row appears only when a description
                                    ' was found. The valve code goes in the unit column.
                                    If DescrizioneValvola1 <> "" Then
                                        ' Valve 1's selected-valve row belongs to section one,
                                        ' just as valves 2 and 3 belong to sections two and three.
                                        NumeroRigheUno = NumeroRigheUno + 1
                                        'aumento memoria descrizione
                                        ReDim Preserve ArrayDescrizioneUno(NumeroRigheUno)
                                        ReDim Preserve ArrayCaratteristicheUno(NumeroRigheUno)
                                        ReDim Preserve ArrayUnitaDiMisuraUno(NumeroRigheUno)
                                        ReDim Preserve ArrayNoteUno(NumeroRigheUno)
                                        ArrayDescrizioneUno(NumeroRigheUno) = Traduci.DaiLingua(Traduci.Testo0093, "Valvola selezionata")
                                        ArrayCaratteristicheUno(NumeroRigheUno) = ""
                                        ' The valve code goes into the unit column, and the value
                                        ' column stays empty.
                                        ArrayUnitaDiMisuraUno(NumeroRigheUno) = ValveCatalog.CodiceValvolaSelezionata1
                                        StringaValx = DescrizioneValvola1
                                        ' The text before the first "§" is joined to the text
                                        ' after the second "§", and the part between is
                                        ' dropped. "Part1§Part2§Part3" gives "Part1Part3".
                                        ' With a single "§", "Part1§Part2" gives "Part1Part2":
                                        ' the second search finds nothing, so Mid from
                                        ' position 1 keeps the whole rest.
                                        If InStr(StringaValx, "§") <> 0 Then
                                            ' A "§" at the very start gives an empty first part,
                                            ' so "§A§B" becomes "B".
                                            ss1 = Mid(StringaValx, 1, InStr(StringaValx, "§") - 1)
                                            StringaValx = Mid(StringaValx, InStr(StringaValx, "§") + 1)
                                            ss1 = ss1 + Mid(StringaValx, InStr(StringaValx, "§") + 1)
                                        Else
                                            ss1 = DescrizioneValvola1
                                        End If
                                        ' The trimmed text replaces DescrizioneValvola1
                                        ' itself.
                                        DescrizioneValvola1 = ss1
                                        ' Because DescrizioneValvola1 is local, the trimmed text
                                        ' lasts only for this report. The next report starts again
                                        ' from the stored or queried text.
                                        ArrayNoteUno(NumeroRigheUno) = DescrizioneValvola1

                                    End If
                                Else
                                    ' No valve pair fits, so a single note row replaces the
                                    ' tube, valve and Kv data.
                                    NumeroRigheUno = NumeroRigheUno + 1
                                    'aumento memoria descrizione
                                    ReDim Preserve ArrayDescrizioneUno(NumeroRigheUno)
                                    ReDim Preserve ArrayCaratteristicheUno(NumeroRigheUno)
                                    ReDim Preserve ArrayUnitaDiMisuraUno(NumeroRigheUno)
                                    ReDim Preserve ArrayNoteUno(NumeroRigheUno)
                                    ' Every column except the note is empty, so the message sits
                                    ' in the notes column.
                                    ArrayDescrizioneUno(NumeroRigheUno) = ""
                                    ArrayCaratteristicheUno(NumeroRigheUno) = ""
                                    ArrayUnitaDiMisuraUno(NumeroRigheUno) = ""
                                    ArrayNoteUno(NumeroRigheUno) = Traduci.DaiLingua(Traduci.Testo0063, "Non si trova nessuna soluzione aumentare il tempo T")
                                End If
                            End If

                        End If
                        ' Section two covers the bore without pneumatic cushioning. It needs a
                        ' cushioning result of 2 and a nonzero alternative bore, which is
                        ' cleared above when it equals the main bore. It also needs either no
                        ' fixed bore or a methodology other than 2. Its results go to the Na
                        ' fields so section one's St fields stay intact. Accelerazione and
                        ' EnergiaCinetica are shared, though, and from here on hold this
                        ' alternative's values.
                        If CylinderSizer.TipoRisultatoAmmortizzo = 2 And CylinderSizer.DiametroCilindroNoAmmortizzo <> 0 And (CylinderSizer.AlesaggioCilindro = 0 Or CylinderSizer.MetodologiaPerSoluzione <> 2) Then
                            ' Each alternative starts again from the user's quick-exhaust
                            ' choice, not from the value the previous section ran with.
                            CylinderSizer.ValvolaScaricoRapidoForzata = CylinderSizer.ValvolaScaricoRapido
                            ' The uncushioned alternative bore becomes the Na bore for every call
                            ' in this section.
                            CylinderSizer.NuovoDiametroNormalizzatoNa = CylinderSizer.DiametroCilindroNoAmmortizzo
                            CylinderSizer.RicalcolaDatiDadiametroDefinito(CylinderSizer.NuovoDiametroNormalizzatoNa, CylinderSizer.Pressionedialimentazione, _
                                                         CylinderSizer.ForzaEsterna, CylinderSizer.Massa, CylinderSizer.AngoloALfa, CylinderSizer.Coefficientediattrito, CylinderSizer.Corsadilavoro, _
                                        CylinderSizer.Tempoperunacorsa, ForzaTeorica, ForzaReale, Accelerazione, _
                                        PortataMedia, PortataMassima, VelocitaMassimaPistone, EnergiaCineticaMinoreDi, _
                                        CylinderSizer.ForzaAccelerazione, CylinderSizer.ForzaTotale)
                            ' Thrust and speed go to the Na fields, while Accelerazione and
                            ' EnergiaCinetica overwrite the shared fields.
                            CylinderSizer.ForzaTeoricaDiSpintaNa = ForzaTeorica
                            CylinderSizer.ForzaRealeDiSpintaNa = ForzaReale
                            CylinderSizer.VelocitaMassimaPistoneNa = VelocitaMassimaPistone
                            CylinderSizer.Accelerazione = Accelerazione
                            CylinderSizer.EnergiaCinetica = EnergiaCineticaMinoreDi
                            ' Mean and maximum flow for the Na bore go into PortataMediaNa and
                            ' PortataMassimaNa, which the rows below print.
                            CylinderSizer.CalcolaPortataMassimaEMedia(CylinderSizer.Pressionedialimentazione, CylinderSizer.Corsadilavoro, CylinderSizer.NuovoDiametroNormalizzatoNa, CylinderSizer.Tempoperunacorsa, _
                                                                           CylinderSizer.PortataMediaNa, CylinderSizer.PortataMassimaNa, CylinderSizer.TipoRisultatoPortataNa)
                            ' Overwrites both quick-exhaust flags. The valve rows of this
                            ' section test them below.
                            CylinderSizer.CalcoliCilindroNoAmmortizzoPneumatico(PerOffline.VietaScaricoRapido, CilindroSenzaScaricoRapido, CilindroConScaricoRapido)
                            'stampa solo se c'era l'ammortizzo
                            If CylinderSizer.TipoRisultatoAmmortizzo >= 1 Then
                                ' Whenever section two is reached, this title is added, since its
                                ' entry test already requires result 2.
                                NumeroRigheDue = NumeroRigheDue + 1
                                'aumento memoria descrizione
                                ReDim Preserve ArrayDescrizioneDue(NumeroRigheDue)
                                ReDim Preserve ArrayCaratteristicheDue(NumeroRigheDue)
                                ReDim Preserve ArrayUnitaDiMisuraDue(NumeroRigheDue)
                                ReDim Preserve ArrayNoteDue(NumeroRigheDue)

                                ArrayDescrizioneDue(NumeroRigheDue) = Traduci.DaiLingua(Traduci.Testo0138, "Soluzione con Alesaggio minimo senza ammortizzo ")
                                ArrayCaratteristicheDue(NumeroRigheDue) = ""
                                ArrayUnitaDiMisuraDue(NumeroRigheDue) = ""
                                ArrayNoteDue(NumeroRigheDue) = ""
                                NumeroRigheDue = NumeroRigheDue + 1
                                'aumento memoria descrizione
                                ReDim Preserve ArrayDescrizioneDue(NumeroRigheDue)
                                ReDim Preserve ArrayCaratteristicheDue(NumeroRigheDue)
                                ReDim Preserve ArrayUnitaDiMisuraDue(NumeroRigheDue)
                                ReDim Preserve ArrayNoteDue(NumeroRigheDue)
                                ' Blank spacer after the title. It becomes the first row of
                                ' the four-column table.
                                ArrayDescrizioneDue(NumeroRigheDue) = ""
                                ArrayCaratteristicheDue(NumeroRigheDue) = ""
                                ArrayUnitaDiMisuraDue(NumeroRigheDue) = ""
                                ArrayNoteDue(NumeroRigheDue) = ""

                                ' Column header, the third row of section two after the title and
                                ' the blank spacer.
                                NumeroRigheDue = NumeroRigheDue + 1
                                'aumento memoria descrizione
                                ReDim Preserve ArrayDescrizioneDue(NumeroRigheDue)
                                ReDim Preserve ArrayCaratteristicheDue(NumeroRigheDue)
                                ReDim Preserve ArrayUnitaDiMisuraDue(NumeroRigheDue)
                                ReDim Preserve ArrayNoteDue(NumeroRigheDue)
                                ArrayDescrizioneDue(NumeroRigheDue) = Traduci.DaiLingua(Traduci.Testo0018, "Descrizione")
                                ArrayCaratteristicheDue(NumeroRigheDue) = Traduci.DaiLingua(Traduci.Testo0019, "Valore")
                                ArrayUnitaDiMisuraDue(NumeroRigheDue) = Traduci.DaiLingua(Traduci.Testo0020, "Unità di misura")
                                ArrayNoteDue(NumeroRigheDue) = Traduci.DaiLingua(Traduci.Testo0021, "Note")
                                'inizio portata media
                                NumeroRigheDue = NumeroRigheDue + 1
                                'aumento memoria descrizione
                                ReDim Preserve ArrayDescrizioneDue(NumeroRigheDue)
                                ReDim Preserve ArrayCaratteristicheDue(NumeroRigheDue)
                                ReDim Preserve ArrayUnitaDiMisuraDue(NumeroRigheDue)
                                ReDim Preserve ArrayNoteDue(NumeroRigheDue)
                                ArrayDescrizioneDue(NumeroRigheDue) = Traduci.DaiLingua(Traduci.Testo0049, "Portata media")
                                iDecimaliPressione = Unitamisura.DaiDecimaliUnitaStandard("Portata")
                                ' Mean flow for the Na bore, with standard decimals and standard
                                ' unit.
                                ArrayCaratteristicheDue(NumeroRigheDue) = FormatNumber(CylinderSizer.PortataMediaNa, iDecimaliPressione, TriState.True, TriState.False, TriState.True)
                                ArrayUnitaDiMisuraDue(NumeroRigheDue) = Unitamisura.DaiUnitaStandard("Portata")
                                ArrayNoteDue(NumeroRigheDue) = ""
                                'aggiunge nelle note se valvola scarico rapido
                                If CylinderSizer.ValvolaScaricoRapidoForzata = True Then
                                    ArrayNoteDue(NumeroRigheDue) = Traduci.DaiLingua(Traduci.Testo0055, "Utilizzare valvola con scarico rapido")
                                End If
                                'fine
                                'fine portata media
                                'inizio portata massima
                                NumeroRigheDue = NumeroRigheDue + 1
                                'aumento memoria descrizione
                                ReDim Preserve ArrayDescrizioneDue(NumeroRigheDue)
                                ReDim Preserve ArrayCaratteristicheDue(NumeroRigheDue)
                                ReDim Preserve ArrayUnitaDiMisuraDue(NumeroRigheDue)
                                ReDim Preserve ArrayNoteDue(NumeroRigheDue)
                                ArrayDescrizioneDue(NumeroRigheDue) = Traduci.DaiLingua(Traduci.Testo0050, "Portata massima")
                                iDecimaliPressione = Unitamisura.DaiDecimaliUnitaStandard("Portata")
                                ' Maximum flow for the Na bore.
                                ArrayCaratteristicheDue(NumeroRigheDue) = FormatNumber(CylinderSizer.PortataMassimaNa, iDecimaliPressione, TriState.True, TriState.False, TriState.True)
                                ArrayUnitaDiMisuraDue(NumeroRigheDue) = Unitamisura.DaiUnitaStandard("Portata")
                                ArrayNoteDue(NumeroRigheDue) = ""
                                'fine portata massima
                                'inizio veolicita massima pistone
                                NumeroRigheDue = NumeroRigheDue + 1
                                'aumento memoria descrizione
                                ReDim Preserve ArrayDescrizioneDue(NumeroRigheDue)
                                ReDim Preserve ArrayCaratteristicheDue(NumeroRigheDue)
                                ReDim Preserve ArrayUnitaDiMisuraDue(NumeroRigheDue)
                                ReDim Preserve ArrayNoteDue(NumeroRigheDue)
                                ArrayDescrizioneDue(NumeroRigheDue) = Traduci.DaiLingua(Traduci.Testo0051, "Velocità massima del pistone")
                                iDecimaliPressione = Unitamisura.DaiDecimaliUnitaStandard("Velocità")
                                ' The speed printed is VelocitaMassimaPistoneNa from this
                                ' section's recalculation.
                                ArrayCaratteristicheDue(NumeroRigheDue) = FormatNumber(CylinderSizer.VelocitaMassimaPistoneNa, iDecimaliPressione, TriState.True, TriState.False, TriState.True)
                                ArrayUnitaDiMisuraDue(NumeroRigheDue) = Unitamisura.DaiUnitaStandard("Velocità")
                                ArrayNoteDue(NumeroRigheDue) = ""
                                'fine velocita massima pistone 
                                'Aggiunge cilindro selezionato 
                                If CylinderCatalog.CodiceCilindroSelezionato2 <> "" And CylinderCatalog.DescrizioneCilindroSelezionato2 <> "" Then
                                    ' Second cylinder row, with the same layout as the first
                                    ' cylinder's row in section one.
                                    NumeroRigheDue = NumeroRigheDue + 1
                                    'aumento memoria descrizione
                                    ReDim Preserve ArrayDescrizioneDue(NumeroRigheDue)
                                    ReDim Preserve ArrayCaratteristicheDue(NumeroRigheDue)
                                    ReDim Preserve ArrayUnitaDiMisuraDue(NumeroRigheDue)
                                    ReDim Preserve ArrayNoteDue(NumeroRigheDue)
                                    ArrayDescrizioneDue(NumeroRigheDue) = Traduci.DaiLingua(Traduci.Testo0094, "Cilindro selezionato)")
                                    ArrayUnitaDiMisuraDue(NumeroRigheDue) = CylinderCatalog.CodiceCilindroSelezionato2
                                    ArrayCaratteristicheDue(NumeroRigheDue) = ""
                                    ArrayNoteDue(NumeroRigheDue) = CylinderCatalog.DescrizioneCilindroSelezionato2
                                End If

                                NumeroRigheDue = NumeroRigheDue + 1
                                'aumento memoria descrizione
                                ReDim Preserve ArrayDescrizioneDue(NumeroRigheDue)
                                ReDim Preserve ArrayCaratteristicheDue(NumeroRigheDue)
                                ReDim Preserve ArrayUnitaDiMisuraDue(NumeroRigheDue)
                                ReDim Preserve ArrayNoteDue(NumeroRigheDue)
                                ArrayDescrizioneDue(NumeroRigheDue) = Traduci.DaiLingua(Traduci.Testo0023, "Alesaggio cilindro")
                                ' The Na bore is stored as plain text, without unit or formatting.
                                ArrayCaratteristicheDue(NumeroRigheDue) = CylinderSizer.NuovoDiametroNormalizzatoNa
                                ArrayUnitaDiMisuraDue(NumeroRigheDue) = ""
                                ArrayNoteDue(NumeroRigheDue) = ""
                                ' The flags tested here come from
                                ' CalcoliCilindroNoAmmortizzoPneumatico in this section, not from
                                ' section one.
                                If CilindroConScaricoRapido = 1 And CilindroSenzaScaricoRapido = 1 Then
                                    NumeroRigheDue = NumeroRigheDue + 1
                                    'aumento memoria descrizione
                                    ReDim Preserve ArrayDescrizioneDue(NumeroRigheDue)
                                    ReDim Preserve ArrayCaratteristicheDue(NumeroRigheDue)
                                    ReDim Preserve ArrayUnitaDiMisuraDue(NumeroRigheDue)
                                    ReDim Preserve ArrayNoteDue(NumeroRigheDue)
                                    ArrayDescrizioneDue(NumeroRigheDue) = Traduci.DaiLingua(Traduci.Testo0024, "Diametro tubo (est/int)")
                                    ' Tube diameters for the Na bore, taken from the Na fields.
                                    ArrayCaratteristicheDue(NumeroRigheDue) = CylinderSizer.Desternona & "/" & CylinderSizer.DinternoNa
                                    ArrayUnitaDiMisuraDue(NumeroRigheDue) = "mm"
                                    ArrayNoteDue(NumeroRigheDue) = ""
                                    ' The Na fields keep this alternative's valve, Kv and Dn
                                    ' apart from section one.
                                    CylinderSizer.SelezionaDescValvola(CylinderSizer.IdValvolaInUsoNa, CylinderSizer.DescValvolaSelezionataNa, CylinderSizer.PortataValvolaNa)
                                    CylinderSizer.CalcolaKveDn(CylinderSizer.PortataValvolaNa, CylinderSizer.KvNa, CylinderSizer.DnNa)
                                    ' Blank spacer row between the tube data and the valve block,
                                    ' as in section one.
                                    NumeroRigheDue = NumeroRigheDue + 1
                                    'aumento memoria descrizione
                                    ReDim Preserve ArrayDescrizioneDue(NumeroRigheDue)
                                    ReDim Preserve ArrayCaratteristicheDue(NumeroRigheDue)
                                    ReDim Preserve ArrayUnitaDiMisuraDue(NumeroRigheDue)
                                    ReDim Preserve ArrayNoteDue(NumeroRigheDue)
                                    ArrayDescrizioneDue(NumeroRigheDue) = ""
                                    ArrayCaratteristicheDue(NumeroRigheDue) = ""
                                    ArrayUnitaDiMisuraDue(NumeroRigheDue) = ""
                                    ArrayNoteDue(NumeroRigheDue) = ""
                                    NumeroRigheDue = NumeroRigheDue + 1
                                    'aumento memoria descrizione
                                    ReDim Preserve ArrayDescrizioneDue(NumeroRigheDue)
                                    ReDim Preserve ArrayCaratteristicheDue(NumeroRigheDue)
                                    ReDim Preserve ArrayUnitaDiMisuraDue(NumeroRigheDue)
                                    ReDim Preserve ArrayNoteDue(NumeroRigheDue)
                                    ' Valve sub-header, as in section one.
                                    ArrayDescrizioneDue(NumeroRigheDue) = Traduci.DaiLingua(Traduci.Testo0057, "Valvola")
                                    ArrayCaratteristicheDue(NumeroRigheDue) = ""
                                    ArrayUnitaDiMisuraDue(NumeroRigheDue) = ""
                                    ArrayNoteDue(NumeroRigheDue) = Traduci.DaiLingua(Traduci.Testo0056, " Note")
                                    'metti valvola
                                    NumeroRigheDue = NumeroRigheDue + 1
                                    'aumento memoria descrizione
                                    ReDim Preserve ArrayDescrizioneDue(NumeroRigheDue)
                                    ReDim Preserve ArrayCaratteristicheDue(NumeroRigheDue)
                                    ReDim Preserve ArrayUnitaDiMisuraDue(NumeroRigheDue)
                                    ReDim Preserve ArrayNoteDue(NumeroRigheDue)
                                    ArrayDescrizioneDue(NumeroRigheDue) = Traduci.DaiLingua(Traduci.Testo0062, "Portata nominale")
                                    iDecimaliPressione = Unitamisura.DaiDecimaliUnitaStandard("Portata")
                                    ' Nominal flow of the Na valve.
                                    ArrayCaratteristicheDue(NumeroRigheDue) = FormatNumber(CylinderSizer.PortataValvolaNa, iDecimaliPressione, TriState.True, TriState.False, TriState.True)
                                    ArrayUnitaDiMisuraDue(NumeroRigheDue) = Traduci.DaiLingua(Traduci.Testo0058, " Nl/min (a 6 bar ?P=1 bar)")
                                    ArrayNoteDue(NumeroRigheDue) = ""
                                    'cancella scarico rapido

                                    RigaPerDue = NumeroRigheDue

                                    'fine valvola
                                    NumeroRigheDue = NumeroRigheDue + 1
                                    'aumento memoria descrizione
                                    ReDim Preserve ArrayDescrizioneDue(NumeroRigheDue)
                                    ReDim Preserve ArrayCaratteristicheDue(NumeroRigheDue)
                                    ReDim Preserve ArrayUnitaDiMisuraDue(NumeroRigheDue)
                                    ReDim Preserve ArrayNoteDue(NumeroRigheDue)
                                    ArrayDescrizioneDue(NumeroRigheDue) = Traduci.DaiLingua(Traduci.Testo0059, "COefficiente idraulico")
                                    ' Kv for the Na valve, with five decimals.
                                    ArrayCaratteristicheDue(NumeroRigheDue) = FormatNumber(CylinderSizer.KvNa, NumeroDecimali, TriState.True, TriState.False, TriState.True)
                                    ArrayUnitaDiMisuraDue(NumeroRigheDue) = Traduci.DaiLingua(Traduci.Testo0060, " l/min [kg/(dm3 . bar)]1/2")
                                    ArrayNoteDue(NumeroRigheDue) = ""
                                    NumeroRigheDue = NumeroRigheDue + 1
                                    'aumento memoria descrizione
                                    ReDim Preserve ArrayDescrizioneDue(NumeroRigheDue)
                                    ReDim Preserve ArrayCaratteristicheDue(NumeroRigheDue)
                                    ReDim Preserve ArrayUnitaDiMisuraDue(NumeroRigheDue)
                                    ReDim Preserve ArrayNoteDue(NumeroRigheDue)
                                    ArrayDescrizioneDue(NumeroRigheDue) = Traduci.DaiLingua(Traduci.Testo0061, "DIametro nominale")
                                    ' Dn for the Na valve, with five decimals.
                                    ArrayCaratteristicheDue(NumeroRigheDue) = FormatNumber(CylinderSizer.DnNa, NumeroDecimali, TriState.True, TriState.False, TriState.True)
                                    ArrayUnitaDiMisuraDue(NumeroRigheDue) = "mm"
                                    ArrayNoteDue(NumeroRigheDue) = ""
                                    ' The second valve's description fills section two's
                                    ' selected-valve row.
                                    If DescrizioneValvola2 <> "" Then
                                        NumeroRigheDue = NumeroRigheDue + 1
                                        'aumento memoria descrizione
                                        ReDim Preserve ArrayDescrizioneDue(NumeroRigheDue)
                                        ReDim Preserve ArrayCaratteristicheDue(NumeroRigheDue)
                                        ReDim Preserve ArrayUnitaDiMisuraDue(NumeroRigheDue)
                                        ReDim Preserve ArrayNoteDue(NumeroRigheDue)
                                        ArrayDescrizioneDue(NumeroRigheDue) = Traduci.DaiLingua(Traduci.Testo0093, "Valvola selezionata")
                                        ArrayCaratteristicheDue(NumeroRigheDue) = ""
                                        ArrayUnitaDiMisuraDue(NumeroRigheDue) = ValveCatalog.CodiceValvolaSelezionata2
                                        StringaValx = DescrizioneValvola2
                                        ' Same trimming rule as for the first valve: the part
                                        ' between the first and second "§" is dropped.
                                        If InStr(StringaValx, "§") <> 0 Then
                                            ss1 = Mid(StringaValx, 1, InStr(StringaValx, "§") - 1)
                                            StringaValx = Mid(StringaValx, InStr(StringaValx, "§") + 1)
                                            ss1 = ss1 + Mid(StringaValx, InStr(StringaValx, "§") + 1)
                                        Else
                                            ss1 = DescrizioneValvola2
                                        End If
                                        ' The trimmed text replaces the local description and is
                                        ' then put in the note.
                                        DescrizioneValvola2 = ss1
                                        ArrayNoteDue(NumeroRigheDue) = DescrizioneValvola2

                                    End If
                                Else
                                    ' A single no-solution row takes the place of the tube and
                                    ' valve data.
                                    NumeroRigheDue = NumeroRigheDue + 1
                                    'aumento memoria descrizione
                                    ReDim Preserve ArrayDescrizioneDue(NumeroRigheDue)
                                    ReDim Preserve ArrayCaratteristicheDue(NumeroRigheDue)
                                    ReDim Preserve ArrayUnitaDiMisuraDue(NumeroRigheDue)
                                    ReDim Preserve ArrayNoteDue(NumeroRigheDue)
                                    ArrayDescrizioneDue(NumeroRigheDue) = ""
                                    ArrayCaratteristicheDue(NumeroRigheDue) = ""
                                    ArrayUnitaDiMisuraDue(NumeroRigheDue) = ""
                                    ArrayNoteDue(NumeroRigheDue) = Traduci.DaiLingua(Traduci.Testo0063, "Non si trova nessuna soluzione aumentare il tempo T")

                                End If
                            End If
                        End If
                        '****************************************************************++
                        'Se c'è ammortizzo esterno
                        If CylinderSizer.DiametroCilindroAmmortizzoEsterno <> 0 Then
                            CylinderSizer.ValvolaScaricoRapidoForzata = CylinderSizer.ValvolaScaricoRapido
                            ' The external-cushioning bore becomes the Es bore for this section's
                            ' calls. Thrust and speed go to fields ending in Ae, while flows and
                            ' valve data go to fields ending in Es.
                            CylinderSizer.NuovoDiametroNormalizzatoEs = CylinderSizer.DiametroCilindroAmmortizzoEsterno
                            CylinderSizer.RicalcolaDatiDadiametroDefinito(CylinderSizer.NuovoDiametroNormalizzatoEs, CylinderSizer.Pressionedialimentazione, _
                                CylinderSizer.ForzaEsterna, CylinderSizer.Massa, CylinderSizer.AngoloALfa, CylinderSizer.Coefficientediattrito, CylinderSizer.Corsadilavoro, _
                                 CylinderSizer.Tempoperunacorsa, ForzaTeorica, ForzaReale, Accelerazione, _
                                 PortataMedia, PortataMassima, VelocitaMassimaPistone, EnergiaCineticaMinoreDi, _
                                 CylinderSizer.ForzaAccelerazione, CylinderSizer.ForzaTotale)
                            ' Accelerazione and EnergiaCinetica now hold the values for the Es
                            ' bore.
                            CylinderSizer.ForzaTeoricaDiSpintaAe = ForzaTeorica
                            CylinderSizer.ForzaRealeDiSpintaAe = ForzaReale
                            CylinderSizer.VelocitaMassimaPistoneAe = VelocitaMassimaPistone
                            CylinderSizer.Accelerazione = Accelerazione
                            CylinderSizer.EnergiaCinetica = EnergiaCineticaMinoreDi
                            'CAlcola in caso ci sia valvola a scarico rapido
                            CylinderSizer.CalcolaPortataMassimaEMedia(CylinderSizer.Pressionedialimentazione, CylinderSizer.Corsadilavoro, CylinderSizer.NuovoDiametroNormalizzatoEs, CylinderSizer.Tempoperunacorsa, _
                                                                           CylinderSizer.PortataMediaEs, CylinderSizer.PortataMassimaEs, CylinderSizer.TipoRisultatoPortataEs)
                            ' Sets the two quick-exhaust flags for the Es bore.
                            CylinderSizer.CalcoliCilndroAmmortizzoEsterno(PerOffline.VietaScaricoRapido, CilindroSenzaScaricoRapido, CilindroConScaricoRapido)

                            ' Decides whether section three is written. Examples: methodology 2,
                            ' result 1 and no fixed bore give True. Methodology 2 with a fixed
                            ' bore and an Es bore equal to the main bore gives False. Any other
                            ' methodology with result 0 gives False.
                            Dim PresenzaRigaDue As Boolean = False
                            'nel monodimensionamento inserisce solo se il risultato in a ha alesaggio minore di what e il cilindro in a è ammortizzato 
                            If CylinderSizer.MetodologiaPerSoluzione = 2 Then
                                ' With methodology 2 and no fixed bore, a positive cushioning
                                ' result is enough.
                                If CylinderSizer.TipoRisultatoAmmortizzo > 0 And CylinderSizer.AlesaggioCilindro = 0 Then
                                    PresenzaRigaDue = True
                                ElseIf CylinderSizer.TipoRisultatoAmmortizzo >= 1 And CylinderSizer.AlesaggioCilindro <> 0 And CylinderSizer.NuovoDiametroNormalizzatoEs <> CylinderSizer.NuovoDiametroNormalizzato Then
                                    PresenzaRigaDue = True
                                End If
                            End If
                            ' Any methodology other than 2 needs only a result of 1 or more.
                            If CylinderSizer.MetodologiaPerSoluzione <> 2 Then
                                If CylinderSizer.TipoRisultatoAmmortizzo >= 1 Then PresenzaRigaDue = True
                            End If
                            If PresenzaRigaDue = True Then

                                ' The same recalculation, flow and flag calls as just above run
                                ' again on the Es bore before its rows are written.
                                CylinderSizer.ValvolaScaricoRapidoForzata = CylinderSizer.ValvolaScaricoRapido
                                CylinderSizer.NuovoDiametroNormalizzatoEs = CylinderSizer.DiametroCilindroAmmortizzoEsterno
                                CylinderSizer.RicalcolaDatiDadiametroDefinito(CylinderSizer.NuovoDiametroNormalizzatoEs, CylinderSizer.Pressionedialimentazione, _
                                                            CylinderSizer.ForzaEsterna, CylinderSizer.Massa, CylinderSizer.AngoloALfa, CylinderSizer.Coefficientediattrito, CylinderSizer.Corsadilavoro, _
                                                            CylinderSizer.Tempoperunacorsa, ForzaTeorica, ForzaReale, Accelerazione, _
                                                            PortataMedia, PortataMassima, VelocitaMassimaPistone, EnergiaCineticaMinoreDi, _
                                                            CylinderSizer.ForzaAccelerazione, CylinderSizer.ForzaTotale)
                                CylinderSizer.ForzaTeoricaDiSpintaAe = ForzaTeorica
                                CylinderSizer.ForzaRealeDiSpintaAe = ForzaReale
                                CylinderSizer.VelocitaMassimaPistoneAe = VelocitaMassimaPistone
                                CylinderSizer.Accelerazione = Accelerazione
                                CylinderSizer.EnergiaCinetica = EnergiaCineticaMinoreDi

                                CylinderSizer.CalcolaPortataMassimaEMedia(CylinderSizer.Pressionedialimentazione, CylinderSizer.Corsadilavoro, CylinderSizer.NuovoDiametroNormalizzatoEs, CylinderSizer.Tempoperunacorsa, _
                                                                                              CylinderSizer.PortataMediaEs, CylinderSizer.PortataMassimaEs, CylinderSizer.TipoRisultatoPortataEs)
                                CylinderSizer.CalcoliCilndroAmmortizzoEsterno(PerOffline.VietaScaricoRapido, CilindroSenzaScaricoRapido, CilindroConScaricoRapido)
                                ' Title of section three. No blank spacer follows, so the column
                                ' header is the first row of its four-column table.
                                NumeroRigheTre = NumeroRigheTre + 1
                                'aumento memoria descrizione
                                ReDim Preserve ArrayDescrizioneTre(NumeroRigheTre)
                                ReDim Preserve ArrayCaratteristicheTre(NumeroRigheTre)
                                ReDim Preserve ArrayUnitaDiMisuraTre(NumeroRigheTre)
                                ReDim Preserve ArrayNoteTre(NumeroRigheTre)
                                ArrayDescrizioneTre(NumeroRigheTre) = Traduci.DaiLingua(Traduci.Testo0139, "Soluzione con ammortizzo esterno ")
                                ArrayCaratteristicheTre(NumeroRigheTre) = ""
                                ArrayUnitaDiMisuraTre(NumeroRigheTre) = ""
                                ArrayNoteTre(NumeroRigheTre) = ""
                                NumeroRigheTre = NumeroRigheTre + 1
                                'aumento memoria descrizione
                                ReDim Preserve ArrayDescrizioneTre(NumeroRigheTre)
                                ReDim Preserve ArrayCaratteristicheTre(NumeroRigheTre)
                                ReDim Preserve ArrayUnitaDiMisuraTre(NumeroRigheTre)
                                ReDim Preserve ArrayNoteTre(NumeroRigheTre)
                                ArrayDescrizioneTre(NumeroRigheTre) = Traduci.DaiLingua(Traduci.Testo0018, "Descrizione")
                                ArrayCaratteristicheTre(NumeroRigheTre) = Traduci.DaiLingua(Traduci.Testo0019, "Valore")
                                ArrayUnitaDiMisuraTre(NumeroRigheTre) = Traduci.DaiLingua(Traduci.Testo0020, "Unità di misura")
                                ArrayNoteTre(NumeroRigheTre) = Traduci.DaiLingua(Traduci.Testo0021, "Note")
                                'inizio portata media
                                NumeroRigheTre = NumeroRigheTre + 1
                                'aumento memoria descrizione
                                ReDim Preserve ArrayDescrizioneTre(NumeroRigheTre)
                                ReDim Preserve ArrayCaratteristicheTre(NumeroRigheTre)
                                ReDim Preserve ArrayUnitaDiMisuraTre(NumeroRigheTre)
                                ReDim Preserve ArrayNoteTre(NumeroRigheTre)
                                ArrayDescrizioneTre(NumeroRigheTre) = Traduci.DaiLingua(Traduci.Testo0049, "Portata media")
                                iDecimaliPressione = Unitamisura.DaiDecimaliUnitaStandard("Portata")
                                ' Mean flow for the Es bore.
                                ArrayCaratteristicheTre(NumeroRigheTre) = FormatNumber(CylinderSizer.PortataMediaEs, iDecimaliPressione, TriState.True, TriState.False, TriState.True)
                                ArrayUnitaDiMisuraTre(NumeroRigheTre) = Unitamisura.DaiUnitaStandard("Portata")
                                ArrayNoteTre(NumeroRigheTre) = ""
                                'aggiunge nelle note se valvola scarico rapido
                                If CylinderSizer.ValvolaScaricoRapidoForzata = True Then
                                    ArrayNoteTre(NumeroRigheTre) = Traduci.DaiLingua(Traduci.Testo0055, "Utilizzare valvola con scarico rapido")
                                End If
                                'fine
                                'fine portata media
                                'inizio portata massima
                                NumeroRigheTre = NumeroRigheTre + 1
                                'aumento memoria descrizione
                                ReDim Preserve ArrayDescrizioneTre(NumeroRigheTre)
                                ReDim Preserve ArrayCaratteristicheTre(NumeroRigheTre)
                                ReDim Preserve ArrayUnitaDiMisuraTre(NumeroRigheTre)
                                ReDim Preserve ArrayNoteTre(NumeroRigheTre)
                                ArrayDescrizioneTre(NumeroRigheTre) = Traduci.DaiLingua(Traduci.Testo0050, "Portata massima")
                                iDecimaliPressione = Unitamisura.DaiDecimaliUnitaStandard("Portata")
                                ' Maximum flow for the Es bore.
                                ArrayCaratteristicheTre(NumeroRigheTre) = FormatNumber(CylinderSizer.PortataMassimaEs, iDecimaliPressione, TriState.True, TriState.False, TriState.True)
                                ArrayUnitaDiMisuraTre(NumeroRigheTre) = Unitamisura.DaiUnitaStandard("Portata")
                                ArrayNoteTre(NumeroRigheTre) = ""
                                'fine portata massima
                                'inizio veolicita massima pistone
                                NumeroRigheTre = NumeroRigheTre + 1
                                'aumento memoria descrizione
                                ReDim Preserve ArrayDescrizioneTre(NumeroRigheTre)
                                ReDim Preserve ArrayCaratteristicheTre(NumeroRigheTre)
                                ReDim Preserve ArrayUnitaDiMisuraTre(NumeroRigheTre)
                                ReDim Preserve ArrayNoteTre(NumeroRigheTre)
                                ArrayDescrizioneTre(NumeroRigheTre) = Traduci.DaiLingua(Traduci.Testo0051, "Velocità massima del pistone")
                                iDecimaliPressione = Unitamisura.DaiDecimaliUnitaStandard("Velocità")
                                ' The speed printed is VelocitaMassimaPistoneAe from this
                                ' section's recalculation.
                                ArrayCaratteristicheTre(NumeroRigheTre) = FormatNumber(CylinderSizer.VelocitaMassimaPistoneAe, iDecimaliPressione, TriState.True, TriState.False, TriState.True)
                                ArrayUnitaDiMisuraTre(NumeroRigheTre) = Unitamisura.DaiUnitaStandard("Velocità")
                                ArrayNoteTre(NumeroRigheTre) = ""
                                'fine velocita massima pistone 
                                'Aggiunge cilindro selezionato 
                                If CylinderCatalog.CodiceCilindroSelezionato3 <> "" And CylinderCatalog.DescrizioneCilindroSelezionato3 <> "" Then
                                    ' Third cylinder row, with the same layout as in the other
                                    ' sections.
                                    NumeroRigheTre = NumeroRigheTre + 1
                                    'aumento memoria descrizione
                                    ReDim Preserve ArrayDescrizioneTre(NumeroRigheTre)
                                    ReDim Preserve ArrayCaratteristicheTre(NumeroRigheTre)
                                    ReDim Preserve ArrayUnitaDiMisuraTre(NumeroRigheTre)
                                    ReDim Preserve ArrayNoteTre(NumeroRigheTre)
                                    ArrayDescrizioneTre(NumeroRigheTre) = Traduci.DaiLingua(Traduci.Testo0094, "Cilindro selezionato)")
                                    ArrayUnitaDiMisuraTre(NumeroRigheTre) = CylinderCatalog.CodiceCilindroSelezionato3
                                    ArrayCaratteristicheTre(NumeroRigheTre) = ""
                                    ArrayNoteTre(NumeroRigheTre) = CylinderCatalog.DescrizioneCilindroSelezionato3
                                End If

                                NumeroRigheTre = NumeroRigheTre + 1
                                'aumento memoria descrizione
                                ReDim Preserve ArrayDescrizioneTre(NumeroRigheTre)
                                ReDim Preserve ArrayCaratteristicheTre(NumeroRigheTre)
                                ReDim Preserve ArrayUnitaDiMisuraTre(NumeroRigheTre)
                                ReDim Preserve ArrayNoteTre(NumeroRigheTre)
                                ArrayDescrizioneTre(NumeroRigheTre) = Traduci.DaiLingua(Traduci.Testo0023, "Alesaggio cilindro")
                                ' The Es bore is stored as plain text, without unit or formatting.
                                ArrayCaratteristicheTre(NumeroRigheTre) = CylinderSizer.NuovoDiametroNormalizzatoEs
                                ArrayUnitaDiMisuraTre(NumeroRigheTre) = ""
                                ArrayNoteTre(NumeroRigheTre) = ""

                                ' Replaces the empty note just set. The text continues in the
                                ' note of the next row.
                                ArrayNoteTre(NumeroRigheTre) = Traduci.DaiLingua(Traduci.Testo0053, "Necessari deceleratori o battute meccaniche esterne al cilindro,oppure")
                                ' Continuation row. Only its note is filled, carrying the second
                                ' half of the advice.
                                NumeroRigheTre = NumeroRigheTre + 1
                                'aumento memoria descrizione
                                ReDim Preserve ArrayDescrizioneTre(NumeroRigheTre)
                                ReDim Preserve ArrayCaratteristicheTre(NumeroRigheTre)
                                ReDim Preserve ArrayUnitaDiMisuraTre(NumeroRigheTre)
                                ReDim Preserve ArrayNoteTre(NumeroRigheTre)
                                ArrayDescrizioneTre(NumeroRigheTre) = ""
                                ArrayCaratteristicheTre(NumeroRigheTre) = ""
                                ArrayUnitaDiMisuraTre(NumeroRigheTre) = ""
                                ArrayNoteTre(NumeroRigheTre) = Traduci.DaiLingua(Traduci.Testo0054, "Provare con un cilindro di alesaggio maggiore")

                                ' Kinetic energy row, with only the note column filled.
                                NumeroRigheTre = NumeroRigheTre + 1
                                'aumento memoria descrizione
                                ReDim Preserve ArrayDescrizioneTre(NumeroRigheTre)
                                ReDim Preserve ArrayCaratteristicheTre(NumeroRigheTre)
                                ReDim Preserve ArrayUnitaDiMisuraTre(NumeroRigheTre)
                                ReDim Preserve ArrayNoteTre(NumeroRigheTre)
                                ArrayDescrizioneTre(NumeroRigheTre) = ""
                                ArrayCaratteristicheTre(NumeroRigheTre) = ""
                                ArrayUnitaDiMisuraTre(NumeroRigheTre) = ""
                                ' EnergiaCinetica here is the value stored by the
                                ' external-cushioning recalculation, not the one from section
                                ' one.
                                ArrayNoteTre(NumeroRigheTre) = Traduci.DaiLingua(Traduci.Testo0084, "ecinetica") + " " + FormatNumber(CylinderSizer.EnergiaCinetica, 3, TriState.True, TriState.False, TriState.True) + " Joule"
                                ' Filled by DaiEnergiaCineticaAssorbibile for the
                                ' external-cushioning bore: the energy absorbable without
                                ' cushioning and with cushioning.
                                Dim ecSenzaAmmortizzo, ecConAmmortizzo As Single
                                ' Absorbable energies for the external-cushioning bore,
                                ' printed under the kinetic energy so the two can be compared.
                                CylinderSizer.DaiEnergiaCineticaAssorbibile(CylinderSizer.DiametroCilindroAmmortizzoEsterno, ecSenzaAmmortizzo, ecConAmmortizzo)
                                NumeroRigheTre = NumeroRigheTre + 1
                                'aumento memoria descrizione
                                ReDim Preserve ArrayDescrizioneTre(NumeroRigheTre)
                                ReDim Preserve ArrayCaratteristicheTre(NumeroRigheTre)
                                ReDim Preserve ArrayUnitaDiMisuraTre(NumeroRigheTre)
                                ReDim Preserve ArrayNoteTre(NumeroRigheTre)
                                ArrayDescrizioneTre(NumeroRigheTre) = ""
                                ArrayCaratteristicheTre(NumeroRigheTre) = ""
                                ArrayUnitaDiMisuraTre(NumeroRigheTre) = ""
                                ' Three decimals and a fixed Joule suffix, so 0.5 prints as 0.500
                                ' Joule.
                                ArrayNoteTre(NumeroRigheTre) = Traduci.DaiLingua(Traduci.Testo0082, "ec senza ammortizzo") + " " + FormatNumber(ecSenzaAmmortizzo, 3, TriState.True, TriState.False, TriState.True) + " Joule"
                                ' A zero absorbable energy with cushioning leaves this line
                                ' out.
                                If ecConAmmortizzo <> 0 Then
                                    ' Printed only when the cushioned absorbable energy is
                                    ' nonzero.
                                    NumeroRigheTre = NumeroRigheTre + 1
                                    'aumento memoria descrizione
                                    ReDim Preserve ArrayDescrizioneTre(NumeroRigheTre)
                                    ReDim Preserve ArrayCaratteristicheTre(NumeroRigheTre)
                                    ReDim Preserve ArrayUnitaDiMisuraTre(NumeroRigheTre)
                                    ReDim Preserve ArrayNoteTre(NumeroRigheTre)
                                    ArrayDescrizioneTre(NumeroRigheTre) = ""
                                    ArrayCaratteristicheTre(NumeroRigheTre) = ""
                                    ArrayUnitaDiMisuraTre(NumeroRigheTre) = ""
                                    ArrayNoteTre(NumeroRigheTre) = Traduci.DaiLingua(Traduci.Testo0083, "ec con ammortizzo") + " " + FormatNumber(ecConAmmortizzo, 3, TriState.True, TriState.False, TriState.True) + " Joule"
                                End If
                                ' The flags come from the last CalcoliCilndroAmmortizzoEsterno
                                ' call.
                                If CilindroConScaricoRapido = 1 And CilindroSenzaScaricoRapido = 1 Then
                                    NumeroRigheTre = NumeroRigheTre + 1
                                    'aumento memoria descrizione
                                    ReDim Preserve ArrayDescrizioneTre(NumeroRigheTre)
                                    ReDim Preserve ArrayCaratteristicheTre(NumeroRigheTre)
                                    ReDim Preserve ArrayUnitaDiMisuraTre(NumeroRigheTre)
                                    ReDim Preserve ArrayNoteTre(NumeroRigheTre)
                                    ArrayDescrizioneTre(NumeroRigheTre) = Traduci.DaiLingua(Traduci.Testo0024, "Diametro tubo (est/int)")
                                    ' Tube diameters for the Es bore.
                                    ArrayCaratteristicheTre(NumeroRigheTre) = CylinderSizer.DesternoEs & "/" & CylinderSizer.DinternoEs
                                    ArrayUnitaDiMisuraTre(NumeroRigheTre) = "mm"
                                    ArrayNoteTre(NumeroRigheTre) = ""
                                    ' The Es fields keep this alternative's valve, Kv and Dn
                                    ' apart from the other two sections.
                                    CylinderSizer.SelezionaDescValvola(CylinderSizer.IdValvolaInUsoEs, CylinderSizer.DescValvolaSelezionataEs, CylinderSizer.PortataValvolaEs)
                                    CylinderSizer.CalcolaKveDn(CylinderSizer.PortataValvolaEs, CylinderSizer.KvEs, CylinderSizer.DnEs)

                                    ' Blank spacer row before the valve block.
                                    NumeroRigheTre = NumeroRigheTre + 1
                                    'aumento memoria descrizione
                                    ReDim Preserve ArrayDescrizioneTre(NumeroRigheTre)
                                    ReDim Preserve ArrayCaratteristicheTre(NumeroRigheTre)
                                    ReDim Preserve ArrayUnitaDiMisuraTre(NumeroRigheTre)
                                    ReDim Preserve ArrayNoteTre(NumeroRigheTre)
                                    ArrayDescrizioneTre(NumeroRigheTre) = ""
                                    ArrayCaratteristicheTre(NumeroRigheTre) = ""
                                    ArrayUnitaDiMisuraTre(NumeroRigheTre) = ""
                                    ArrayNoteTre(NumeroRigheTre) = ""
                                    ' Valve sub-header, as in the other sections.
                                    NumeroRigheTre = NumeroRigheTre + 1
                                    'aumento memoria descrizione
                                    ReDim Preserve ArrayDescrizioneTre(NumeroRigheTre)
                                    ReDim Preserve ArrayCaratteristicheTre(NumeroRigheTre)
                                    ReDim Preserve ArrayUnitaDiMisuraTre(NumeroRigheTre)
                                    ReDim Preserve ArrayNoteTre(NumeroRigheTre)
                                    ArrayDescrizioneTre(NumeroRigheTre) = Traduci.DaiLingua(Traduci.Testo0057, "Valvola")
                                    ArrayCaratteristicheTre(NumeroRigheTre) = ""
                                    ArrayUnitaDiMisuraTre(NumeroRigheTre) = ""
                                    ArrayNoteTre(NumeroRigheTre) = Traduci.DaiLingua(Traduci.Testo0056, " Note")
                                    'metti valvola
                                    NumeroRigheTre = NumeroRigheTre + 1
                                    'aumento memoria descrizione
                                    ReDim Preserve ArrayDescrizioneTre(NumeroRigheTre)
                                    ReDim Preserve ArrayCaratteristicheTre(NumeroRigheTre)
                                    ReDim Preserve ArrayUnitaDiMisuraTre(NumeroRigheTre)
                                    ReDim Preserve ArrayNoteTre(NumeroRigheTre)
                                    ArrayDescrizioneTre(NumeroRigheTre) = Traduci.DaiLingua(Traduci.Testo0062, "Portata nominale")
                                    iDecimaliPressione = Unitamisura.DaiDecimaliUnitaStandard("Portata")
                                    ' Nominal flow of the Es valve.
                                    ArrayCaratteristicheTre(NumeroRigheTre) = FormatNumber(CylinderSizer.PortataValvolaEs, iDecimaliPressione, TriState.True, TriState.False, TriState.True)
                                    ArrayUnitaDiMisuraTre(NumeroRigheTre) = Traduci.DaiLingua(Traduci.Testo0058, " Nl/min (a 6 bar ?P=1 bar)")
                                    ArrayNoteTre(NumeroRigheTre) = ""
                                    'cancella scarico rapido
                                    RigaPerTre = NumeroRigheTre
                                    'fine valvola
                                    NumeroRigheTre = NumeroRigheTre + 1
                                    'aumento memoria descrizione
                                    ReDim Preserve ArrayDescrizioneTre(NumeroRigheTre)
                                    ReDim Preserve ArrayCaratteristicheTre(NumeroRigheTre)
                                    ReDim Preserve ArrayUnitaDiMisuraTre(NumeroRigheTre)
                                    ReDim Preserve ArrayNoteTre(NumeroRigheTre)
                                    ArrayDescrizioneTre(NumeroRigheTre) = Traduci.DaiLingua(Traduci.Testo0059, "COefficiente idraulico")
                                    ' Kv for the Es valve, with five decimals.
                                    ArrayCaratteristicheTre(NumeroRigheTre) = FormatNumber(CylinderSizer.KvEs, NumeroDecimali, TriState.True, TriState.False, TriState.True)
                                    ArrayUnitaDiMisuraTre(NumeroRigheTre) = Traduci.DaiLingua(Traduci.Testo0060, " l/min [kg/(dm3 . bar)]1/2")
                                    ArrayNoteTre(NumeroRigheTre) = ""
                                    NumeroRigheTre = NumeroRigheTre + 1
                                    'aumento memoria descrizione
                                    ReDim Preserve ArrayDescrizioneTre(NumeroRigheTre)
                                    ReDim Preserve ArrayCaratteristicheTre(NumeroRigheTre)
                                    ReDim Preserve ArrayUnitaDiMisuraTre(NumeroRigheTre)
                                    ReDim Preserve ArrayNoteTre(NumeroRigheTre)
                                    ArrayDescrizioneTre(NumeroRigheTre) = Traduci.DaiLingua(Traduci.Testo0061, "DIametro nominale")
                                    ' Dn for the Es valve, with five decimals.
                                    ArrayCaratteristicheTre(NumeroRigheTre) = FormatNumber(CylinderSizer.DnEs, NumeroDecimali, TriState.True, TriState.False, TriState.True)
                                    ArrayUnitaDiMisuraTre(NumeroRigheTre) = "mm"
                                    ArrayNoteTre(NumeroRigheTre) = ""
                                    ' The third valve's description fills section three's
                                    ' selected-valve row.
                                    If DescrizioneValvola3 <> "" Then
                                        NumeroRigheTre = NumeroRigheTre + 1
                                        'aumento memoria descrizione
                                        ReDim Preserve ArrayDescrizioneTre(NumeroRigheTre)
                                        ReDim Preserve ArrayCaratteristicheTre(NumeroRigheTre)
                                        ReDim Preserve ArrayUnitaDiMisuraTre(NumeroRigheTre)
                                        ReDim Preserve ArrayNoteTre(NumeroRigheTre)
                                        ArrayDescrizioneTre(NumeroRigheTre) = Traduci.DaiLingua(Traduci.Testo0093, "Valvola selezionata")
                                        ArrayCaratteristicheTre(NumeroRigheTre) = ""
                                        ArrayUnitaDiMisuraTre(NumeroRigheTre) = ValveCatalog.CodiceValvolaSelezionata3
                                        StringaValx = DescrizioneValvola3
                                        ' Same trimming rule as for the first valve: the part
                                        ' between the first and second "§" is dropped.
                                        If InStr(StringaValx, "§") <> 0 Then
                                            ss1 = Mid(StringaValx, 1, InStr(StringaValx, "§") - 1)
                                            StringaValx = Mid(StringaValx, InStr(StringaValx, "§") + 1)
                                            ss1 = ss1 + Mid(StringaValx, InStr(StringaValx, "§") + 1)
                                        Else
                                            ss1 = DescrizioneValvola3
                                        End If
                                        ' The trimmed text replaces the local description and is
                                        ' then put in the note.
                                        DescrizioneValvola3 = ss1
                                        ArrayNoteTre(NumeroRigheTre) = DescrizioneValvola3
                                    End If
                                Else
                                    ' A single no-solution row takes the place of the tube and
                                    ' valve data.
                                    NumeroRigheTre = NumeroRigheTre + 1
                                    'aumento memoria descrizione
                                    ReDim Preserve ArrayDescrizioneTre(NumeroRigheTre)
                                    ReDim Preserve ArrayCaratteristicheTre(NumeroRigheTre)
                                    ReDim Preserve ArrayUnitaDiMisuraTre(NumeroRigheTre)
                                    ReDim Preserve ArrayNoteTre(NumeroRigheTre)
                                    ArrayDescrizioneTre(NumeroRigheTre) = ""
                                    ArrayCaratteristicheTre(NumeroRigheTre) = ""
                                    ArrayUnitaDiMisuraTre(NumeroRigheTre) = ""
                                    ArrayNoteTre(NumeroRigheTre) = Traduci.DaiLingua(Traduci.Testo0063, "Non si trova nessuna soluzione aumentare il tempo T")

                                End If
                            End If
                        End If

                        '***********************************************************************
                        'scrive tabelle pdf
                        If NumeroRigheUno <> 0 Then
                            ' Single-column table that holds only the section title, row 1 of the
                            ' arrays, in the 12-point font.
                            Dim CustomersTable1 As New Table(1)
                            CustomersTable1.DisableBorderSide(-1)
                            ' Only a line above the title cell. The data table below uses
                            ' border 0, so its cells have no borders.
                            CustomersTable1.DefaultCellBorder = iTextSharp.text.Rectangle.TOP_BORDER
                            CustomersTable1.Dimension.SetSize(800, 1000)
                            ' One relative width, so the title cell spans the whole table.
                            CustomersTable1.SetWidths(New Integer() {800})
                            CustomersTable1.AddCell(New iTextSharp.text.Phrase(ArrayDescrizioneUno(1), font1))
                            doc.Add(CustomersTable1)
                            '*********************************************************
                            Dim TabCilindro As New Table(4)
                            TabCilindro.DisableBorderSide(-1)
                            ' Cells of the data table carry no border, so the only visible line is
                            ' the one above the title.
                            TabCilindro.DefaultCellBorder = 0
                            TabCilindro.Dimension.SetSize(800, 1000)
                            ' Relative widths 200:100:200:300, so the columns take 25%, 12.5%,
                            ' 25% and 37.5% of the table width.
                            TabCilindro.SetWidths(New Integer() {200, 100, 200, 300})
                            ' Starts at 2 because row 1 is already printed as the title. With
                            ' NumeroRigheUno = 1 the loop never runs and the table stays
                            ' empty.
                            For I As Long = 2 To NumeroRigheUno
                                ' Cells fill left to right and a new row starts after four, so
                                ' each pass of the loop makes one table row with description,
                                ' value, unit and note in column order.
                                TabCilindro.AddCell(New iTextSharp.text.Phrase(ArrayDescrizioneUno(I), font0))
                                TabCilindro.AddCell(New iTextSharp.text.Phrase(ArrayCaratteristicheUno(I), font0))
                                TabCilindro.AddCell(New iTextSharp.text.Phrase(ArrayUnitaDiMisuraUno(I), font0))
                                TabCilindro.AddCell(New iTextSharp.text.Phrase(ArrayNoteUno(I), font0))
                            Next
                            ' The data table is added directly after its title table.
                            doc.Add(TabCilindro)
                        End If
                        ' Same layout as section one: title table first, then rows 2 to N in
                        ' four columns.
                        If NumeroRigheDue <> 0 Then
                            Dim CustomersTable2 As New Table(1)
                            CustomersTable2.DisableBorderSide(-1)
                            CustomersTable2.DefaultCellBorder = iTextSharp.text.Rectangle.TOP_BORDER
                            CustomersTable2.Dimension.SetSize(800, 1000)
                            CustomersTable2.SetWidths(New Integer() {800})
                            ' Section two's title is row 1 of its arrays.
                            CustomersTable2.AddCell(New iTextSharp.text.Phrase(ArrayDescrizioneDue(1), font1))
                            doc.Add(CustomersTable2)

                            '*********************************************************
                            Dim TabCilindro As New Table(4)
                            TabCilindro.DisableBorderSide(-1)
                            TabCilindro.DefaultCellBorder = 0
                            TabCilindro.Dimension.SetSize(800, 1000)
                            TabCilindro.SetWidths(New Integer() {200, 100, 200, 300})
                            For I As Long = 2 To NumeroRigheDue
                                TabCilindro.AddCell(New iTextSharp.text.Phrase(ArrayDescrizioneDue(I), font0))
                                TabCilindro.AddCell(New iTextSharp.text.Phrase(ArrayCaratteristicheDue(I), font0))
                                TabCilindro.AddCell(New iTextSharp.text.Phrase(ArrayUnitaDiMisuraDue(I), font0))
                                TabCilindro.AddCell(New iTextSharp.text.Phrase(ArrayNoteDue(I), font0))
                            Next
                            doc.Add(TabCilindro)
                        End If

                        ' Same layout as section one: title table first, then rows 2 to N in
                        ' four columns.
                        If NumeroRigheTre <> 0 Then
                            Dim CustomersTable3 As New Table(1)
                            CustomersTable3.DisableBorderSide(-1)
                            CustomersTable3.DefaultCellBorder = iTextSharp.text.Rectangle.TOP_BORDER
                            CustomersTable3.Dimension.SetSize(800, 1000)
                            CustomersTable3.SetWidths(New Integer() {800})
                            ' Section three's title is row 1 of its arrays.
                            CustomersTable3.AddCell(New iTextSharp.text.Phrase(ArrayDescrizioneTre(1), font1))
                            doc.Add(CustomersTable3)

                            '*********************************************************
                            Dim TabCilindro As New Table(4)
                            TabCilindro.DisableBorderSide(-1)
                            TabCilindro.DefaultCellBorder = 0
                            TabCilindro.Dimension.SetSize(800, 1000)
                            TabCilindro.SetWidths(New Integer() {200, 100, 200, 300})
                            For I As Long = 2 To NumeroRigheTre
                                TabCilindro.AddCell(New iTextSharp.text.Phrase(ArrayDescrizioneTre(I), font0))
                                TabCilindro.AddCell(New iTextSharp.text.Phrase(ArrayCaratteristicheTre(I), font0))
                                TabCilindro.AddCell(New iTextSharp.text.Phrase(ArrayUnitaDiMisuraTre(I), font0))
                                TabCilindro.AddCell(New iTextSharp.text.Phrase(ArrayNoteTre(I), font0))
                            Next
                            doc.Add(TabCilindro)
                        End If

                        ' Closing rule and two warning paragraphs in the 9-point font. They are
                        ' added whenever the flow check passed, even if no section has rows.
                        doc.Add(New Paragraph("_________________________________________________________________________", font0))
                        ' Two text keys, Testo0170 and Testo0171, each passed the same Italian
                        ' string. The text printed for each comes from Traduci.DaiLingua.
                        doc.Add(New Paragraph(Traduci.DaiLingua(Traduci.Testo0170, "Avvertenze"), font2))
                        doc.Add(New Paragraph(Traduci.DaiLingua(Traduci.Testo0171, "Avvertenze"), font2))
                    End If

                    ' Reached both with the tables written and when the flow check failed, in
                    ' which case only the header is in the file.
                    doc.Close()
                    ' The stream is closed after the document, as on every other closing path.
                    Flusso.Close()
                    ' The viewer receives the same full path the writer used.
                    Vedi_pdf.NomeFIlePdf = NomeFileInternoPdf
                    ' The viewer is opened only on this path. Every earlier failure closed the
                    ' file without reaching it.
                    Vedi_pdf.Show()
                End If
            End If
        End If

    End Sub

End Class
