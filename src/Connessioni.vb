Public Class Connessioni

    Public Shared ConnessioneEasySizer As String
    Public Shared ConnessioneMetalWork As String

    Public Shared Function DaiConnessioneEasySizer() As String
        Dim _Percorso As String = Application.StartupPath & "\\Database\\"
        ' Microsoft.Jet.OLEDB.4.0 is only available to 32-bit processes, so the application
        ' must run as x86.
        Return "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _Percorso & "EasySizer20.mdb"
    End Function

    Public Shared Function DaiConnessioneMetalWork() As String
        ' The path is resolved on every call, so the database must sit in the Database folder
        ' beside the executable.
        Dim _Percorso As String = Application.StartupPath & "\\Database\\"
        Return "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _Percorso & "Mwordata.mdb;Jet OLEDB:Database Password=<DATABASE_PASSWORD>"
    End Function

    ''' <summary>
    ''' The component catalogue, read by the valve, cylinder and group searches: the same
    ''' database as DaiConnessioneMetalWork.
    ''' </summary>
    Public Shared Function DaiConnessioneCalreVan() As String
        Return DaiConnessioneMetalWork()
    End Function

End Class
