''' <summary>
''' Under dotnet test the program's Application.StartupPath is the test host's folder, not the
''' test output. Prepara copies there the files that the program finds beside itself (Database,
''' help, Images and the pictures), as the build lays them beside VBEasySizer.exe.
''' </summary>
Public Module Ambiente

    Private Pronto As Boolean

    Public Sub Prepara()
        If Pronto Then Return
        Dim Da As String = AppDomain.CurrentDomain.BaseDirectory
        Dim A As String = Application.StartupPath
        If Path.GetFullPath(Da).TrimEnd("/"c) <> Path.GetFullPath(A).TrimEnd("/"c) Then
            For Each Cartella As String In {"Database", "help", "Images"}
                If Directory.Exists(Path.Combine(Da, Cartella)) Then
                    My.Computer.FileSystem.CopyDirectory(Path.Combine(Da, Cartella), Path.Combine(A, Cartella), True)
                End If
            Next
            For Each Immagine As String In Directory.GetFiles(Da, "*.jpg")
                File.Copy(Immagine, Path.Combine(A, Path.GetFileName(Immagine)), True)
            Next
        End If
        Pronto = True
    End Sub

End Module
