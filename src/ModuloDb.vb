' Holds the in-memory data shapes for a configuration. It defines structures for parameters,
' series, families, selected values, accessories, documents and general settings, plus an Articoli
' item class. A Config class groups one of each, along with fixed-size arrays and an ODBC
' connection. Articoli converts to and from a single string of fields joined by "||", so an item
' can be copied by passing its ToString output through ParseRecord. Config.SelezioniToString
' flattens the filled selections into a "#"-separated list of parameter=code pairs.
Imports System.Data.Odbc
Module ModuloDb

    Structure Parametri
        Dim NUM As Integer
        Dim ID As Integer
        Dim DESCRIZIONE As String
        Dim VARIABILE As Boolean
        Dim LUNGHEZZA As Integer
        Dim FILLCHAR As String
    End Structure

    Structure Serie
        Dim ID As Integer
        Dim CODICE As String
        Dim DESCRIZIONE As String
    End Structure

    Structure Famiglie
        Dim ID As Integer
        Dim CODICE As String
        Dim DESCRIZIONE As String
        Dim ICONA As String
        Dim SIMBOLO As String
    End Structure

    Structure Selezioni
        Dim IDPARAMETRO As Integer
        Dim IDVALORE As Integer
        Dim CODICE As String
        Dim SUB_CODICE As String
        Dim DESCRIZIONE As String
        Dim INPUT As String
    End Structure

    Structure Valori
        Dim ID As Integer
        Dim CODICE As String
        Dim SUB_CODICE As String
        Dim DESCRIZIONE As String
        Dim VISIBILE As String
    End Structure

    Structure Accessori
        Dim NUM As Integer
        Dim ID As Integer
        Dim POSIZIONE As String
        Dim LUNGHEZZA As String
        Dim CATEGORIA As String
        Dim MISURA As String
    End Structure

    Structure Documenti
        Dim NUM As Integer
        Dim TIPO As String
        Dim TITOLO As String
        Dim FILE As String
    End Structure

    Structure Generali
        Dim Lingua As String
        Dim Path As String
        Dim Database As String
        Dim PathIco As String
        Dim IDfamiglia As Integer
        Dim IDparametro As Integer
        Dim IDvalore As Integer
    End Structure

    Public Class Articoli
        Public ID As Integer
        Public Codice As String
        Public Descrizione As String
        Public Produttore As String
        Public Umisura As String
        Public Quantita As String
        Public Prezzo As String
        Public Icona As String
        Public Simb_path As String
        Public Simb_name As String
        Public Visibile As Boolean
        Public tipo As Integer
        Public id_fam As String 'id personalizzato
        Public paramConfigurati As String
        ''' <summary>
        ''' Expects at least nine "||"-separated fields, in the order ToString writes them; fewer
        ''' fields throws IndexOutOfRangeException. Field 0 must parse as an integer and field 8 as
        ''' "True" or "False". Fields 9 and 10 are optional, so shorter records still load and leave
        ''' id_fam and paramConfigurati unchanged.
        ''' </summary>
        Public Sub ParseRecord(_data As String)
            Dim tmp As String() = _data.Split(New String() {"||"}, StringSplitOptions.None)
            ID = Convert.ToInt32(tmp(0))
            Codice = tmp(1)
            Descrizione = tmp(2)
            Produttore = tmp(3)
            Umisura = tmp(4)
            Quantita = tmp(5)
            Prezzo = tmp(6)
            Icona = tmp(7)
            Visibile = Convert.ToBoolean(tmp(8))
            If tmp.Length > 9 Then
                id_fam = tmp(9)
            End If
            If tmp.Length > 10 Then
                paramConfigurati = tmp(10)
            End If
        End Sub
        ' userd for temporary memory strcuttures. creating a string we can copy the structure
        Public Overrides Function ToString() As String
            ' Always writes eleven fields. A Nothing id_fam or paramConfigurati becomes an empty
            ' field, which ParseRecord reads back as an empty string rather than Nothing.
            Return ID & "||" & Codice & "||" & Descrizione & "||" & Produttore & "||" & Umisura & "||" & Quantita & _
            "||" & Prezzo & "||" & Icona & "||" & Visibile.ToString() & "||" & id_fam & "||" & paramConfigurati
        End Function
    End Class

    Public Class Config

        Public ART As Articoli = New Articoli
        Public FAMIGLIA As Famiglie
        Public SERIE As Serie
        ''' <summary>
        ''' Arrays declared with upper bound 30 hold 31 elements (indexes 0 to 30), and PARAMETRO
        ''' and SELEZIONE hold 12.
        ''' </summary>
        Public DOCUMENTO(30) As Documenti
        Public ACCESSORIO(30) As Accessori
        Public PARAMETRO(11) As Parametri
        Public SELEZIONE(11) As Selezioni
        Public GENERALE As Generali
        Public conn As OdbcConnection = New OdbcConnection

        Public Function SelezioniToString() As String
            Dim str As String = ""
            For ip As Integer = 0 To SELEZIONE.Length - 1
                ' A slot counts only if it has a code and a nonzero value ID, so untouched default
                ' entries are skipped. For example, slots with IDPARAMETRO 3, IDVALORE 5, CODICE
                ' "A" and IDPARAMETRO 7, IDVALORE 2, CODICE "B" give "3=A#7=B".
                If (SELEZIONE(ip).CODICE IsNot Nothing AndAlso SELEZIONE(ip).IDVALORE <> 0) Then
                    If Not str.Equals("") Then
                        str += "#"
                    End If
                    str += SELEZIONE(ip).IDPARAMETRO.ToString() & "=" & SELEZIONE(ip).CODICE
                End If
            Next
            Return str
        End Function

    End Class

End Module
