' Stand-in for System.Data.OleDb with the Jet (Access) provider, which Mono does not have. The
' program's OleDbConnection, OleDbCommand, OleDbDataReader and OleDbType resolve to these classes
' (a type declared in the program wins over System.Data's of the same name). They hand the given
' SQL to SQLite through Mono.Data.Sqlite: the database named X.mdb in the connection string's
' Data Source is built in memory, once per run, from the SQL text X.sql beside it (the Jet
' password is ignored). Jet behaviour the program's SQL relies on: TOP n, csng(), a number written
' against a keyword (27AND), "?" parameters bound by position whatever their names, a column that
' appears more than once named "<table or alias>.<column>", column names looked up ignoring case,
' and any number of readers open on one connection (each reader holds its rows).
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Enum OleDbType
        [Integer] = 3
        [Double] = 5
    End Enum

    Public Class OleDbConnection
        Implements IDisposable

        Private Shared ReadOnly Database As New Dictionary(Of String, SqliteConnection)(StringComparer.OrdinalIgnoreCase)
        Private _Aperta As Boolean
        Public Property ConnectionString As String

        Public Sub New(ByVal connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Public Sub Open()
            If _Aperta Then Throw New InvalidOperationException("The connection is already open.")
            Dim Sorgente As String = Nothing
            For Each Parte As String In ConnectionString.Split(";"c)
                Dim Uguale As Integer = Parte.IndexOf("="c)
                If Uguale > 0 AndAlso Parte.Substring(0, Uguale).Trim().Equals("Data Source", StringComparison.OrdinalIgnoreCase) Then
                    Sorgente = Parte.Substring(Uguale + 1).Trim()
                End If
            Next
            If String.IsNullOrEmpty(Sorgente) Then Throw New ArgumentException("No Data Source in the connection string.")
            ' Application.StartupPath & "\\Database\\X.mdb": any run of slashes is one separator.
            Sorgente = Regex.Replace(Sorgente, "[\\/]+", IO.Path.DirectorySeparatorChar.ToString())
            Dim FileSql As String = IO.Path.ChangeExtension(IO.Path.GetFullPath(Sorgente), ".sql")
            SyncLock Database
                If Not Database.ContainsKey(FileSql) Then
                    If Not IO.File.Exists(FileSql) Then Throw New IO.FileNotFoundException("Could not find file '" & Sorgente & "'.")
                    SqliteFunction.RegisterFunction(GetType(FunzioneCsng))
                    Dim Nuova As New SqliteConnection("Data Source=:memory:;Version=3")
                    Nuova.Open()
                    Using Crea As New SqliteCommand(IO.File.ReadAllText(FileSql), Nuova)
                        Crea.ExecuteNonQuery()
                    End Using
                    Database(FileSql) = Nuova
                End If
                Sqlite = Database(FileSql)
            End SyncLock
            _Aperta = True
        End Sub

        Friend Sqlite As SqliteConnection

        Friend ReadOnly Property Aperta As Boolean
            Get
                Return _Aperta
            End Get
        End Property

        Public Sub Close()
            _Aperta = False
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub

    End Class

    Public Class OleDbParameter
        Public Property ParameterName As String
        Public Property Value As Object
    End Class

    Public Class OleDbParameterCollection
        Inherits List(Of OleDbParameter)

        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As OleDbParameter
            Dim P As New OleDbParameter With {.ParameterName = parameterName, .Value = value}
            MyBase.Add(P)
            Return P
        End Function

        Public Overloads Function Add(ByVal parameterName As String, ByVal oleDbType As OleDbType) As OleDbParameter
            Return AddWithValue(parameterName, Nothing)
        End Function
    End Class

    Public Class OleDbCommand
        Implements IDisposable

        Public Property CommandText As String
        Public Property Connection As OleDbConnection
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            CommandText = cmdText
            Me.Connection = connection
        End Sub

        ''' <summary>
        ''' Jet SQL to SQLite: no trailing ";"; SELECT TOP n ... becomes SELECT ... LIMIT n; a number
        ''' written against a word outside quotes ("ID_ITEM=27AND") is parted from it, as Jet reads it.
        ''' </summary>
        Private Function TestoSqlite() As String
            Dim Testo As String = CommandText.Trim().TrimEnd(";"c).Trim()
            Dim Parti As String() = Regex.Split(Testo, "('(?:[^']|'')*')")
            For i As Integer = 0 To Parti.Length - 1 Step 2
                Parti(i) = Regex.Replace(Parti(i), "(?<![\w.])(\d+(?:\.\d+)?)(?=[A-Za-z_])(?![eE][+-]?\d)", "$1 ")
            Next
            Testo = String.Concat(Parti)
            Dim Top As Match = Regex.Match(Testo, "^SELECT\s+TOP\s+(\d+)\s+", RegexOptions.IgnoreCase)
            If Top.Success Then
                Testo = "SELECT " & Testo.Substring(Top.Length) & " LIMIT " & Top.Groups(1).Value
            End If
            Return Testo
        End Function

        Private Function Prepara(ByVal Testo As String) As SqliteCommand
            Dim Comando As New SqliteCommand(Testo, Connection.Sqlite)
            For Each P As OleDbParameter In Parameters
                ' Unnamed parameters bind to the "?" placeholders in order, as in OLE DB.
                Comando.Parameters.Add(New SqliteParameter With {.Value = If(P.Value, DBNull.Value)})
            Next
            Return Comando
        End Function

        Private Sub Pragma(ByVal NomiCompleti As Boolean)
            Using Comando As New SqliteCommand("PRAGMA short_column_names=0; PRAGMA full_column_names=" & If(NomiCompleti, "1", "0"), Connection.Sqlite)
                Comando.ExecuteNonQuery()
            End Using
        End Sub

        Public Function ExecuteReader() As OleDbDataReader
            If Connection Is Nothing OrElse Not Connection.Aperta Then Throw New InvalidOperationException("ExecuteReader requires an open connection.")
            Dim Testo As String = TestoSqlite()
            ' Column names twice: as written ("BH1_1.ID_ITEM"), and with the table or alias that
            ' SQLite gives to the columns of a "*".
            Dim Scritti, Completi As String()
            Pragma(True)
            Using Comando As SqliteCommand = Prepara(Testo), Lettore As SqliteDataReader = Comando.ExecuteReader()
                Completi = Enumerable.Range(0, Lettore.FieldCount).Select(Function(i) Lettore.GetName(i)).ToArray()
            End Using
            Pragma(False)
            Dim Righe As New List(Of Object())
            Using Comando As SqliteCommand = Prepara(Testo), Lettore As SqliteDataReader = Comando.ExecuteReader()
                Scritti = Enumerable.Range(0, Lettore.FieldCount).Select(Function(i) Lettore.GetName(i)).ToArray()
                While Lettore.Read()
                    Dim Riga(Lettore.FieldCount - 1) As Object
                    Lettore.GetValues(Riga)
                    Righe.Add(Riga)
                End While
            End Using
            Return New OleDbDataReader(NomiJet(Scritti, Completi), Righe)
        End Function

        ''' <summary>
        ''' Jet's names: the column's own name, or "&lt;table or alias&gt;.&lt;column&gt;" where that name
        ''' appears more than once in the result.
        ''' </summary>
        Private Shared Function NomiJet(ByVal Scritti As String(), ByVal Completi As String()) As String()
            Dim Qualificato As New Regex("^\[?([^\[\]\.]+)\]?\.\[?([^\[\]\.]+)\]?$")
            Dim Nomi(Scritti.Length - 1) As String, Pieni(Scritti.Length - 1) As String
            For i As Integer = 0 To Scritti.Length - 1
                Dim M As Match = Qualificato.Match(Scritti(i).Trim())
                Dim C As Match = Qualificato.Match(Completi(i).Trim())
                If M.Success Then
                    Nomi(i) = M.Groups(2).Value
                    Pieni(i) = M.Groups(1).Value & "." & M.Groups(2).Value
                Else
                    Nomi(i) = Scritti(i).Trim("["c, "]"c)
                    Pieni(i) = If(C.Success AndAlso C.Groups(2).Value.Equals(Nomi(i), StringComparison.OrdinalIgnoreCase), C.Groups(1).Value & "." & C.Groups(2).Value, Nomi(i))
                End If
            Next
            Dim Risultato(Scritti.Length - 1) As String
            For i As Integer = 0 To Scritti.Length - 1
                Dim Nome As String = Nomi(i)
                Risultato(i) = If(Nomi.Count(Function(n) n.Equals(Nome, StringComparison.OrdinalIgnoreCase)) > 1, Pieni(i), Nomi(i))
            Next
            Return Risultato
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

    End Class

    Public Class OleDbDataReader
        Implements IDisposable

        Private ReadOnly Nomi As String()
        Private ReadOnly Righe As List(Of Object())
        Private Posizione As Integer = -1
        Private Chiuso As Boolean

        Friend Sub New(ByVal Nomi As String(), ByVal Righe As List(Of Object()))
            Me.Nomi = Nomi
            Me.Righe = Righe
        End Sub

        Public ReadOnly Property HasRows As Boolean
            Get
                Return Righe.Count > 0
            End Get
        End Property

        Public Function Read() As Boolean
            If Chiuso Then Throw New InvalidOperationException("The reader is closed.")
            If Posizione < Righe.Count Then Posizione += 1
            Return Posizione < Righe.Count
        End Function

        Public Function GetOrdinal(ByVal name As String) As Integer
            For i As Integer = 0 To Nomi.Length - 1
                If String.Equals(Nomi(i), name, StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Throw New IndexOutOfRangeException(name)
        End Function

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return Item(GetOrdinal(name))
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal ordinal As Integer) As Object
            Get
                If Chiuso Then Throw New InvalidOperationException("The reader is closed.")
                If Posizione < 0 OrElse Posizione >= Righe.Count Then Throw New InvalidOperationException("No data exists for the row/column.")
                Return Righe(Posizione)(ordinal)
            End Get
        End Property

        Public Function IsDBNull(ByVal ordinal As Integer) As Boolean
            Return TypeOf Item(ordinal) Is DBNull
        End Function

        Public Function GetString(ByVal ordinal As Integer) As String
            Return CStr(Item(ordinal))
        End Function

        Public Function GetInt32(ByVal ordinal As Integer) As Integer
            Return Convert.ToInt32(Item(ordinal))
        End Function

        Public Function GetInt16(ByVal ordinal As Integer) As Short
            Return Convert.ToInt16(Item(ordinal))
        End Function

        Public Function GetBoolean(ByVal ordinal As Integer) As Boolean
            Return Convert.ToBoolean(Item(ordinal))
        End Function

        Public Sub Close()
            Chiuso = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub

    End Class

    ''' <summary>Jet's csng(x) in SQL: the number in x, with "," or "." as the decimal mark; NULL when x is not a number.</summary>
    <SqliteFunction(Name:="csng", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class FunzioneCsng
        Inherits SqliteFunction

        Public Overrides Function Invoke(ByVal args() As Object) As Object
            Dim Numero As Double
            If args(0) Is Nothing OrElse TypeOf args(0) Is DBNull Then Return DBNull.Value
            If Double.TryParse(CStr(args(0)).Trim().Replace(",", "."), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, Numero) Then Return Numero
            Return DBNull.Value
        End Function
    End Class

End Namespace
