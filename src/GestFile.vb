''' <summary>
''' Saves and loads four sets of inputs, held in BoosterClasse1, CylinderSizer, gruppiClasse1 and
''' SerbatoiClasse1, as plain text files with one value per line. Each Scrivi method creates or
''' overwrites the file and writes a version tag, then alternating label and value lines. The
''' matching Leggi method scans the file line by line, compares each line to its known labels
''' ignoring case, and reads the line after a matched label as that field's value. Because readers
''' key on labels alone, field order in the file does not matter, and lines a reader does not
''' recognise are passed over. Before conversion, decimal text has both ',' and '.' turned into
''' whatever SeparatoreDecimale holds, so a file written under either decimal convention parses with
''' CSng.
''' </summary>
Public Class GestFile
    ''' <summary>
    ''' Writes the BoosterClasse1 inputs in the label/value layout that LeggiProgettoBooster reads;
    ''' if a label here is renamed, the reader's matching Case must change with it, or that field is
    ''' skipped on load.
    ''' </summary>
    Public Shared Sub ScriviProgettoBooster(ByVal Path As String)
        ' The first line written is this tag; every reader has an empty Case for it and for the
        ' older tags, so it is consumed as a label and then passed over.
        Const Versione As String = "EasySizer2.1.1"
        ' File.CreateText truncates an existing file at Path, so saving replaces the whole
        ' previous project rather than merging with it.
        Dim MySR As System.IO.StreamWriter = System.IO.File.CreateText(Path)
        MySR.WriteLine(Versione)
        MySR.WriteLine("Tipo Di Calcolo")
        ' FormatNumber with 0 decimals, a leading digit, no parentheses for negatives and digit
        ' grouping on, so for example 3 is written as "3"; the reader turns this line back into a
        ' number with Int.
        MySR.WriteLine(FormatNumber(BoosterClasse1.TipoDiCalcolo, 0, TriState.True, TriState.False, TriState.True))
        MySR.WriteLine("Codice booster")
        MySR.WriteLine(BoosterClasse1.CodiceBooster)
        MySR.WriteLine("Pressione In Ingresso")
        ' Each value is converted to Single and written with two fixed decimals in the current
        ' culture, e.g. 6.5 becomes "6.50" or "6,50"; anything past two decimals is rounded away
        ' on save.
        MySR.WriteLine(CSng(BoosterClasse1.PressioneInIngresso).ToString("F2"))
        MySR.WriteLine("Pressione In Uscita")
        MySR.WriteLine(CSng(BoosterClasse1.PressioneInUscita).ToString("F2"))
        MySR.WriteLine("Portata Richiesta")
        MySR.WriteLine(CSng(BoosterClasse1.PortataRichiesta).ToString("F2"))
        MySR.WriteLine("Pressione In Uscita Iniziale")
        MySR.WriteLine(CSng(BoosterClasse1.PressioneInUscitaIniziale).ToString("F2"))
        MySR.WriteLine("Pressione In Uscita Finale")
        MySR.WriteLine(CSng(BoosterClasse1.PressioneInUscitaFinale).ToString("F2"))
        MySR.WriteLine("Volume Da Riempire")
        MySR.WriteLine(CSng(BoosterClasse1.VolumeDaRiempire).ToString("F2"))
        MySR.WriteLine("Tempo Di Riempimento")
        MySR.WriteLine(CSng(BoosterClasse1.TempoDiRiempimento).ToString("F2"))
        MySR.WriteLine("Codice booster scelto")
        ' The chosen code is written as raw text, and LeggiProgettoBooster copies it back
        ' unchanged.
        MySR.WriteLine(BoosterClasse1.CodiceBoosterScelto)
        ' Close flushes the buffered lines to disk; if it is not reached, the file can be left
        ' empty or cut short.
        MySR.Close()
    End Sub

    ''' <summary>
    ''' Fills BoosterClasse1 from a file written by ScriviProgettoBooster; a field whose label is
    ''' missing from the file keeps the value it already had.
    ''' </summary>
    Public Shared Sub LeggiProgettoBooster(ByVal Path As String)
        Dim Riga As String
        Dim MyStreamReader As System.IO.StreamReader = System.IO.File.OpenText(Path)

        ' Peek returns -1 at end of stream, so the loop ends after the last line; value lines are
        ' consumed inside the Case that matched their label, so they are never tested as labels
        ' themselves.
        Do While MyStreamReader.Peek() <> -1
            Riga = MyStreamReader.ReadLine

            ' Both sides are uppercased, so "PRESSIONE IN USCITA" and "Pressione In Uscita" select
            ' the same Case; the match is on the whole line, so "Pressione In Uscita Iniziale"
            ' does not fall into the "Pressione In Uscita" branch.
            Select Case UCase(Riga)
                ' The empty Cases for the version tags consume the tag line and do nothing, so the
                ' version is never checked and files tagged 2.0 through 2.1.1 load the same way.
                Case Is = UCase("EasySizer2.0")
                Case Is = UCase("EasySizer2.0.1")
                Case Is = UCase("EasySizer2.0.2")
                Case Is = UCase("EasySizer2.0.3")
                Case Is = UCase("EasySizer2.1.0")
                Case Is = UCase("EasySizer2.1.1")

                ' The reader picks fields by label only, not by file kind, and "Tipo Di Calcolo"
                ' is also used by the SerbatoiClasse1 files, so loading a file through the wrong
                ' reader still sets any field whose label matches.
                Case Is = UCase("Tipo Di Calcolo")
                    Riga = MyStreamReader.ReadLine
                    ' Int converts the text to a number and drops any fractional part, so "2"
                    ' gives 2 and "2,9" under a comma culture gives 2.
                    BoosterClasse1.TipoDiCalcolo = Int(Riga)

                Case Is = UCase("Codice booster")
                    Riga = MyStreamReader.ReadLine
                    BoosterClasse1.CodiceBooster = Riga

                Case Is = UCase("Codice booster scelto")
                    Riga = MyStreamReader.ReadLine
                    BoosterClasse1.CodiceBoosterScelto = Riga

                Case Is = UCase("Pressione In Ingresso")
                    Riga = MyStreamReader.ReadLine
                    ' Both separators are mapped to SeparatoreDecimale in turn; with
                    ' SeparatoreDecimale set to ",", "4.50" becomes "4,50" and CSng reads 4.5
                    ' under a comma culture, so files saved under either convention load the same.
                    Riga = Replace(Riga, ",", SeparatoreDecimale)
                    Riga = Replace(Riga, ".", SeparatoreDecimale)
                    ' CSng parses with the current culture, which is why the separator is
                    ' normalised first; text that does not parse as a number makes CSng throw, and
                    ' the reader is then left open.
                    BoosterClasse1.PressioneInIngresso = (CSng(Riga))

                Case Is = UCase("Pressione In Uscita")
                    Riga = MyStreamReader.ReadLine
                    Riga = Replace(Riga, ",", SeparatoreDecimale)
                    Riga = Replace(Riga, ".", SeparatoreDecimale)
                    BoosterClasse1.PressioneInUscita = (CSng(Riga))

                Case Is = UCase("Portata Richiesta")
                    Riga = MyStreamReader.ReadLine
                    Riga = Replace(Riga, ",", SeparatoreDecimale)
                    Riga = Replace(Riga, ".", SeparatoreDecimale)
                    BoosterClasse1.PortataRichiesta = (CSng(Riga))

                Case Is = UCase("Pressione In Uscita Iniziale")
                    Riga = MyStreamReader.ReadLine
                    Riga = Replace(Riga, ",", SeparatoreDecimale)
                    Riga = Replace(Riga, ".", SeparatoreDecimale)
                    BoosterClasse1.PressioneInUscitaIniziale = (CSng(Riga))

                Case Is = UCase("Pressione In Uscita Finale")
                    Riga = MyStreamReader.ReadLine
                    Riga = Replace(Riga, ",", SeparatoreDecimale)
                    Riga = Replace(Riga, ".", SeparatoreDecimale)
                    BoosterClasse1.PressioneInUscitaFinale = (CSng(Riga))

                Case Is = UCase("Volume Da Riempire")
                    Riga = MyStreamReader.ReadLine
                    Riga = Replace(Riga, ",", SeparatoreDecimale)
                    Riga = Replace(Riga, ".", SeparatoreDecimale)
                    BoosterClasse1.VolumeDaRiempire = (CSng(Riga))

                Case Is = UCase("Tempo Di Riempimento")
                    Riga = MyStreamReader.ReadLine
                    Riga = Replace(Riga, ",", SeparatoreDecimale)
                    Riga = Replace(Riga, ".", SeparatoreDecimale)
                    BoosterClasse1.TempoDiRiempimento = (CSng(Riga))

            End Select

        Loop
        ' Releases the file handle once every line has been read.
        MyStreamReader.Close()


    End Sub


    ''' <summary>
    ''' Writes the CylinderSizer inputs for LeggiProgetto, with the same version tag and label/value
    ''' layout as the other writers.
    ''' </summary>
    Public Shared Sub ScriviProgetto(ByVal Path As String)
        Const Versione As String = "EasySizer2.1.1"
        Dim MySR As System.IO.StreamWriter = System.IO.File.CreateText(Path)
        MySR.WriteLine(Versione)
        MySR.WriteLine("Forza esterna")
        ' These values are formatted straight from CylinderSizer with two fixed decimals in the
        ' current culture; the reader accepts either separator.
        MySR.WriteLine(CylinderSizer.ForzaEsterna.ToString("F2"))
        MySR.WriteLine("Corsa di lavoro")
        MySR.WriteLine(CylinderSizer.Corsadilavoro.ToString("F2"))
        MySR.WriteLine("Pressione alimentazione")
        MySR.WriteLine(CylinderSizer.Pressionedialimentazione.ToString("F2"))
        MySR.WriteLine("Lunghezza tubi di collegamento")
        MySR.WriteLine(CylinderSizer.Lunghezzatubicollegamento.ToString("F2"))
        MySR.WriteLine("Tempo per una corsa")
        MySR.WriteLine(CylinderSizer.Tempoperunacorsa.ToString("F2"))
        MySR.WriteLine("Massa")
        MySR.WriteLine(CylinderSizer.Massa.ToString("F2"))
        MySR.WriteLine("Angolo")
        ' The angle goes through FormatNumber with two decimals and digit grouping instead of
        ' ToString("F2"), so a value of 1000 or more would carry a group separator in the file.
        MySR.WriteLine(FormatNumber(CylinderSizer.AngoloALfa, 2, TriState.True, TriState.False, TriState.True))
        MySR.WriteLine("Attrito")
        ' The friction coefficient keeps five decimals, e.g. 0.12345, where the other measures are
        ' rounded to two.
        MySR.WriteLine(CylinderSizer.Coefficientediattrito.ToString("F5"))
        MySR.WriteLine("Id Attrito")
        ' The index is written as an integer with no decimals; LeggiProgetto reads it back with
        ' Val.
        MySR.WriteLine(FormatNumber(CylinderSizer.IndiceCoefficienteDiAttrito, 0, TriState.True, TriState.False, TriState.True))
        MySR.WriteLine("Numero raccordi curvi")
        MySR.WriteLine(FormatNumber(CylinderSizer.Numeroraccordicurvi, 0, TriState.True, TriState.False, TriState.True))
        ' The label is written without an accent; LeggiProgetto matches it through the "VELOCITA
        ' MASSIMA" Case, because UCase("Velocita massima") is exactly that text.
        MySR.WriteLine("Velocita massima")
        MySR.WriteLine(CylinderSizer.VelocitaMassimaAmmessa.ToString("F2"))
        MySR.WriteLine("Alesaggio definito")
        MySR.WriteLine(CylinderSizer.AlesaggioCilindro.ToString("F2"))
        MySR.WriteLine("Scarico convogliato")
        ' Booleans are written by WriteLine as "True" or "False", which CBool in LeggiProgetto
        ' turns back into the same value.
        MySR.WriteLine(CylinderSizer.PresenzaScaricoConvogliato)
        MySR.WriteLine("Scarico rapido")
        MySR.WriteLine(CylinderSizer.ValvolaScaricoRapido)
        ' Flushes and closes the file.
        MySR.Close()

    End Sub

    ''' <summary>
    ''' Writes the gruppiClasse1 inputs and the ten component entries for LeggiProgettoGruppo; two
    ''' of its labels are shared with the cylinder file.
    ''' </summary>
    Public Shared Sub ScriviProgettoGruppo(ByVal Path As String)
        Const Versione As String = "EasySizer2.1.1"
        Dim MySR As System.IO.StreamWriter = System.IO.File.CreateText(Path)
        MySR.WriteLine(Versione)
        MySR.WriteLine("Pressione di linea")
        MySR.WriteLine(gruppiClasse1.PressioneDiLinea.ToString("F2"))
        MySR.WriteLine("Pressione a valle")
        MySR.WriteLine(gruppiClasse1.PressioneAValle.ToString("F2"))
        MySR.WriteLine("Lunghezza tubi di collegamento")
        MySR.WriteLine(gruppiClasse1.LunghezzaTubiGruppi.ToString("F2"))
        MySR.WriteLine("Numero raccordi curvi")
        MySR.WriteLine(FormatNumber(gruppiClasse1.NumeroRaccordiGruppi, 0, TriState.True, TriState.False, TriState.True))
        MySR.WriteLine("Portata erogata")
        ' The flow value keeps four decimals, e.g. 0.0125, so small values are not rounded to zero
        ' as they would be with two.
        MySR.WriteLine(gruppiClasse1.PortataErogataGruppi.ToString("F4"))
        MySR.WriteLine("Componente 1")
        ' Slots 1 to 10 of ComposizioneGruppo are written in order, each under its own "Componente
        ' n" label, and each is read back into the same slot.
        MySR.WriteLine(gruppiClasse1.ComposizioneGruppo(1))
        MySR.WriteLine("Componente 2")
        MySR.WriteLine(gruppiClasse1.ComposizioneGruppo(2))
        MySR.WriteLine("Componente 3")
        MySR.WriteLine(gruppiClasse1.ComposizioneGruppo(3))
        MySR.WriteLine("Componente 4")
        MySR.WriteLine(gruppiClasse1.ComposizioneGruppo(4))
        MySR.WriteLine("Componente 5")
        MySR.WriteLine(gruppiClasse1.ComposizioneGruppo(5))
        MySR.WriteLine("Componente 6")
        MySR.WriteLine(gruppiClasse1.ComposizioneGruppo(6))
        MySR.WriteLine("Componente 7")
        MySR.WriteLine(gruppiClasse1.ComposizioneGruppo(7))
        MySR.WriteLine("Componente 8")
        MySR.WriteLine(gruppiClasse1.ComposizioneGruppo(8))
        MySR.WriteLine("Componente 9")
        MySR.WriteLine(gruppiClasse1.ComposizioneGruppo(9))
        MySR.WriteLine("Componente 10")
        MySR.WriteLine(gruppiClasse1.ComposizioneGruppo(10))


        MySR.Close()
    End Sub

    ''' <summary>
    ''' Fills CylinderSizer from a file written by ScriviProgetto; fields whose labels are absent
    ''' are left unchanged.
    ''' </summary>
    Public Shared Sub LeggiProgetto(ByVal Path As String)
        Dim Riga As String
        Dim MyStreamReader As System.IO.StreamReader = System.IO.File.OpenText(Path)

        Do While MyStreamReader.Peek() <> -1
            Riga = MyStreamReader.ReadLine

            Select Case UCase(Riga)
                Case Is = UCase("EasySizer2.0")
                Case Is = UCase("EasySizer2.0.1")
                Case Is = UCase("EasySizer2.0.2")
                Case Is = UCase("EasySizer2.0.3")
                Case Is = UCase("EasySizer2.1.0")
                Case Is = UCase("EasySizer2.1.1")

                Case Is = UCase("Forza esterna")
                    Riga = MyStreamReader.ReadLine
                    Riga = Replace(Riga, ",", SeparatoreDecimale)
                    Riga = Replace(Riga, ".", SeparatoreDecimale)
                    CylinderSizer.ForzaEsterna = (CSng(Riga))

                Case Is = UCase("Corsa di lavoro")
                    Riga = MyStreamReader.ReadLine
                    Riga = Replace(Riga, ",", SeparatoreDecimale)
                    Riga = Replace(Riga, ".", SeparatoreDecimale)
                    CylinderSizer.Corsadilavoro = (CSng(Riga))

                Case Is = UCase("Pressione alimentazione")
                    Riga = MyStreamReader.ReadLine
                    Riga = Replace(Riga, ",", SeparatoreDecimale)
                    Riga = Replace(Riga, ".", SeparatoreDecimale)
                    CylinderSizer.Pressionedialimentazione = (CSng(Riga))

                ' This label is also written by ScriviProgettoGruppo, so reading a group file with
                ' this method would put its tube length into CylinderSizer.
                Case Is = UCase("Lunghezza tubi di collegamento")
                    Riga = MyStreamReader.ReadLine
                    Riga = Replace(Riga, ",", SeparatoreDecimale)
                    Riga = Replace(Riga, ".", SeparatoreDecimale)
                    CylinderSizer.Lunghezzatubicollegamento = (CSng(Riga))

                Case Is = UCase("Tempo per una corsa")
                    Riga = MyStreamReader.ReadLine
                    Riga = Replace(Riga, ",", SeparatoreDecimale)
                    Riga = Replace(Riga, ".", SeparatoreDecimale)
                    CylinderSizer.Tempoperunacorsa = (CSng(Riga))

                Case Is = UCase("Massa")
                    Riga = MyStreamReader.ReadLine
                    Riga = Replace(Riga, ",", SeparatoreDecimale)
                    Riga = Replace(Riga, ".", SeparatoreDecimale)
                    CylinderSizer.Massa = (CSng(Riga))

                Case Is = UCase("Angolo")
                    Riga = MyStreamReader.ReadLine
                    Riga = Replace(Riga, ",", SeparatoreDecimale)
                    Riga = Replace(Riga, ".", SeparatoreDecimale)
                    CylinderSizer.AngoloALfa = (CSng(Riga))

                Case Is = UCase("Attrito")
                    Riga = MyStreamReader.ReadLine
                    Riga = Replace(Riga, ",", SeparatoreDecimale)
                    Riga = Replace(Riga, ".", SeparatoreDecimale)
                    CylinderSizer.Coefficientediattrito = (CSng(Riga))

                ' Only '.' is remapped here, because the value was written with no decimals; Val
                ' then reads the leading number and stops at the first character it cannot parse,
                ' so "3" gives 3.
                Case Is = UCase("Id Attrito")
                    Riga = MyStreamReader.ReadLine
                    Riga = Replace(Riga, ".", SeparatoreDecimale)
                    ' Val always uses '.' as its decimal point whatever the culture, unlike CSng,
                    ' so "2,5" would give 2.
                    CylinderSizer.IndiceCoefficienteDiAttrito = (Val(Riga))

                Case Is = UCase("Numero raccordi curvi")
                    Riga = MyStreamReader.ReadLine
                    Riga = Replace(Riga, ".", SeparatoreDecimale)
                    ' Int keeps only the whole part of the parsed number, so "4" gives 4 and any
                    ' fraction is dropped.
                    CylinderSizer.Numeroraccordicurvi = Int(Riga)

                ' This and the next Case accept accented spellings of the speed label, so all
                ' three Cases set the same field from the line that follows.
                Case Is = UCase("Velocità massima")
                    Riga = MyStreamReader.ReadLine
                    Riga = Replace(Riga, ",", SeparatoreDecimale)
                    Riga = Replace(Riga, ".", SeparatoreDecimale)
                    CylinderSizer.VelocitaMassimaAmmessa = (CSng(Riga))

                Case Is = UCase("VelocitÃ massima")
                    Riga = MyStreamReader.ReadLine
                    Riga = Replace(Riga, ",", SeparatoreDecimale)
                    Riga = Replace(Riga, ".", SeparatoreDecimale)
                    CylinderSizer.VelocitaMassimaAmmessa = (CSng(Riga))

                ' This Case is the one that matches the label ScriviProgetto writes now.
                Case Is = UCase("VELOCITA MASSIMA")
                    Riga = MyStreamReader.ReadLine
                    Riga = Replace(Riga, ",", SeparatoreDecimale)
                    Riga = Replace(Riga, ".", SeparatoreDecimale)
                    CylinderSizer.VelocitaMassimaAmmessa = (CSng(Riga))

                Case Is = UCase("Alesaggio definito")
                    Riga = MyStreamReader.ReadLine
                    Riga = Replace(Riga, ",", SeparatoreDecimale)
                    Riga = Replace(Riga, ".", SeparatoreDecimale)
                    ' Int truncates before the conversion to Single, so a saved bore of "32,50"
                    ' loads as 32 and only whole values survive the round trip.
                    CylinderSizer.AlesaggioCilindro = (CSng(Int(Riga)))

                Case Is = UCase("Scarico convogliato")
                    Riga = MyStreamReader.ReadLine
                    ' CBool accepts the "True"/"False" text written by ScriviProgetto; any other
                    ' text makes it throw.
                    CylinderSizer.PresenzaScaricoConvogliato = (CBool(Riga))

                Case Is = UCase("Scarico rapido")
                    Riga = MyStreamReader.ReadLine
                    CylinderSizer.ValvolaScaricoRapido = (CBool(Riga))

            End Select

        Loop
        MyStreamReader.Close()
    End Sub

    ''' <summary>
    ''' Fills gruppiClasse1 from a file written by ScriviProgettoGruppo; a component whose label is
    ''' missing keeps its current slot content.
    ''' </summary>
    Public Shared Sub LeggiProgettoGruppo(ByVal Path As String)
        Dim Riga As String
        Dim MyStreamReader As System.IO.StreamReader = System.IO.File.OpenText(Path)

        Do While MyStreamReader.Peek() <> -1
            Riga = MyStreamReader.ReadLine

            Select Case UCase(Riga)
                Case Is = UCase("EasySizer2.0")
                Case Is = UCase("EasySizer2.0.1")
                Case Is = UCase("EasySizer2.0.2")
                Case Is = UCase("EasySizer2.0.3")
                Case Is = UCase("EasySizer2.1.0")
                Case Is = UCase("EasySizer2.1.1")

                Case Is = UCase("Pressione di linea")
                    Riga = MyStreamReader.ReadLine
                    Riga = Replace(Riga, ",", SeparatoreDecimale)
                    Riga = Replace(Riga, ".", SeparatoreDecimale)
                    gruppiClasse1.PressioneDiLinea = (CSng(Riga))


                Case Is = UCase("Pressione a valle")
                    Riga = MyStreamReader.ReadLine
                    Riga = Replace(Riga, ",", SeparatoreDecimale)
                    Riga = Replace(Riga, ".", SeparatoreDecimale)
                    gruppiClasse1.PressioneAValle = (CSng(Riga))


                Case Is = UCase("Lunghezza tubi di collegamento")
                    Riga = MyStreamReader.ReadLine
                    Riga = Replace(Riga, ",", SeparatoreDecimale)
                    Riga = Replace(Riga, ".", SeparatoreDecimale)
                    gruppiClasse1.LunghezzaTubiGruppi = (CSng(Riga))

                Case Is = UCase("Numero raccordi curvi")
                    Riga = MyStreamReader.ReadLine
                    ' This count is converted with Int directly, with no separator remapping,
                    ' since it was written with no decimals.
                    gruppiClasse1.NumeroRaccordiGruppi = Int(Riga)


                Case Is = UCase("Portata erogata")
                    Riga = MyStreamReader.ReadLine
                    Riga = Replace(Riga, ",", SeparatoreDecimale)
                    Riga = Replace(Riga, ".", SeparatoreDecimale)
                    gruppiClasse1.PortataErogataGruppi = (CSng(Riga))

                ' Component text is stored exactly as read, with no conversion; an empty line
                ' stores an empty string in that slot.
                Case Is = UCase("Componente 1")
                    Riga = MyStreamReader.ReadLine
                    gruppiClasse1.ComposizioneGruppo(1) = (Riga)

                Case Is = UCase("Componente 2")
                    Riga = MyStreamReader.ReadLine
                    gruppiClasse1.ComposizioneGruppo(2) = (Riga)

                Case Is = UCase("Componente 3")
                    Riga = MyStreamReader.ReadLine
                    gruppiClasse1.ComposizioneGruppo(3) = (Riga)

                Case Is = UCase("Componente 4")
                    Riga = MyStreamReader.ReadLine
                    gruppiClasse1.ComposizioneGruppo(4) = (Riga)

                Case Is = UCase("Componente 5")
                    Riga = MyStreamReader.ReadLine
                    gruppiClasse1.ComposizioneGruppo(5) = (Riga)

                Case Is = UCase("Componente 6")
                    Riga = MyStreamReader.ReadLine
                    gruppiClasse1.ComposizioneGruppo(6) = (Riga)

                Case Is = UCase("Componente 7")
                    Riga = MyStreamReader.ReadLine
                    gruppiClasse1.ComposizioneGruppo(7) = (Riga)

                Case Is = UCase("Componente 8")
                    Riga = MyStreamReader.ReadLine
                    gruppiClasse1.ComposizioneGruppo(8) = (Riga)

                Case Is = UCase("Componente 9")
                    Riga = MyStreamReader.ReadLine
                    gruppiClasse1.ComposizioneGruppo(9) = (Riga)

                Case Is = UCase("Componente 10")
                    Riga = MyStreamReader.ReadLine
                    gruppiClasse1.ComposizioneGruppo(10) = (Riga)

            End Select

        Loop
        MyStreamReader.Close()
    End Sub

    ''' <summary>
    ''' Fills SerbatoiClasse1 from a file written by ScriviProgettoSerbatoio, using the same
    ''' scan-and-match loop as the other readers.
    ''' </summary>
    Public Shared Sub LeggiProgettoSerbatoio(ByVal Path As String)
        Dim Riga As String
        Dim MyStreamReader As System.IO.StreamReader = System.IO.File.OpenText(Path)

        Do While MyStreamReader.Peek() <> -1
            Riga = MyStreamReader.ReadLine

            Select Case UCase(Riga)
                Case Is = UCase("EasySizer2.0")
                Case Is = UCase("EasySizer2.0.1")
                Case Is = UCase("EasySizer2.0.2")
                Case Is = UCase("EasySizer2.0.3")
                Case Is = UCase("EasySizer2.1.0")
                Case Is = UCase("EasySizer2.1.1")

                ' Shares its label with the booster file, so either of these two readers will take
                ' this value from either kind of file.
                Case Is = UCase("Tipo Di Calcolo")
                    Riga = MyStreamReader.ReadLine
                    SerbatoiClasse1.TipoDiCalcolo = Int(Riga)

                ' The file label "Pressione iniziale" maps to PressioneInizialeInput, and the next
                ' Case maps "Pressione finale" to PressioneFinaleAccettabileInput, so labels and
                ' member names do not match one for one.
                Case Is = UCase("Pressione iniziale")
                    Riga = MyStreamReader.ReadLine
                    Riga = Replace(Riga, ",", SeparatoreDecimale)
                    Riga = Replace(Riga, ".", SeparatoreDecimale)
                    SerbatoiClasse1.PressioneInizialeInput = (CSng(Riga))

                Case Is = UCase("Pressione finale")
                    Riga = MyStreamReader.ReadLine
                    Riga = Replace(Riga, ",", SeparatoreDecimale)
                    Riga = Replace(Riga, ".", SeparatoreDecimale)
                    SerbatoiClasse1.PressioneFinaleAccettabileInput = (CSng(Riga))

                Case Is = UCase("Alesaggio cilindro")
                    Riga = MyStreamReader.ReadLine
                    Riga = Replace(Riga, ",", SeparatoreDecimale)
                    Riga = Replace(Riga, ".", SeparatoreDecimale)
                    SerbatoiClasse1.AlesaggioCIlindro = (CSng(Riga))


                Case Is = UCase("Corsa cilindro")
                    Riga = MyStreamReader.ReadLine
                    Riga = Replace(Riga, ",", SeparatoreDecimale)
                    Riga = Replace(Riga, ".", SeparatoreDecimale)
                    SerbatoiClasse1.CorsaCilindro = (CSng(Riga))


                Case Is = UCase("Alesaggio serbatoio")
                    Riga = MyStreamReader.ReadLine
                    Riga = Replace(Riga, ",", SeparatoreDecimale)
                    Riga = Replace(Riga, ".", SeparatoreDecimale)
                    SerbatoiClasse1.AlesaggioSerbatoio = (CSng(Riga))


                Case Is = UCase("Volume serbatoio")
                    Riga = MyStreamReader.ReadLine
                    Riga = Replace(Riga, ",", SeparatoreDecimale)
                    Riga = Replace(Riga, ".", SeparatoreDecimale)
                    SerbatoiClasse1.VolumeSerbatoio = (CSng(Riga))

                Case Is = UCase("Lunghezza serbatoio")
                    Riga = MyStreamReader.ReadLine
                    Riga = Replace(Riga, ",", SeparatoreDecimale)
                    Riga = Replace(Riga, ".", SeparatoreDecimale)
                    SerbatoiClasse1.LunghezzaSerbatoio = (CSng(Riga))


            End Select

        Loop
        MyStreamReader.Close()
    End Sub

    ''' <summary>
    ''' Writes the SerbatoiClasse1 inputs, with labels matching the Cases in LeggiProgettoSerbatoio.
    ''' </summary>
    Public Shared Sub ScriviProgettoSerbatoio(ByVal Path As String)
        Const Versione As String = "EasySizer2.1.1"
        Dim MySR As System.IO.StreamWriter = System.IO.File.CreateText(Path)
        MySR.WriteLine(Versione)
        MySR.WriteLine("Tipo Di Calcolo")
        ' Written as an integer with no decimals and read back with Int.
        MySR.WriteLine(FormatNumber(SerbatoiClasse1.TipoDiCalcolo, 0, TriState.True, TriState.False, TriState.True))
        MySR.WriteLine("Pressione iniziale")
        ' Values go out with two fixed decimals in the current culture and are remapped to
        ' SeparatoreDecimale on load.
        MySR.WriteLine(SerbatoiClasse1.PressioneInizialeInput.ToString("F2"))
        MySR.WriteLine("Pressione finale")
        MySR.WriteLine(SerbatoiClasse1.PressioneFinaleAccettabileInput.ToString("F2"))
        MySR.WriteLine("Alesaggio cilindro")
        MySR.WriteLine(SerbatoiClasse1.AlesaggioCIlindro.ToString("F2"))
        MySR.WriteLine("Corsa cilindro")
        MySR.WriteLine(SerbatoiClasse1.CorsaCilindro.ToString("F2"))
        MySR.WriteLine("Alesaggio serbatoio")
        MySR.WriteLine(SerbatoiClasse1.AlesaggioSerbatoio.ToString("F2"))
        MySR.WriteLine("Volume serbatoio")
        MySR.WriteLine(SerbatoiClasse1.VolumeSerbatoio.ToString("F2"))
        MySR.WriteLine("Lunghezza serbatoio")
        MySR.WriteLine(SerbatoiClasse1.LunghezzaSerbatoio.ToString("F2"))


        ' Flushes the buffered lines and releases the file.
        MySR.Close()
    End Sub
End Class
