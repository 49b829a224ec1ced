Public Class HelpTests

    ''' <summary>
    ''' Opened as DefinizioneDati's help labels open it, HelpMain shows the actuator manual of the
    ''' language in use; choosing Output, which hangs under Attuatori/Distributori, hands the
    ''' viewer that manual's file, shipped beside the program.
    ''' </summary>
    <Fact>
    Public Sub NodoOutputApreIlSuoManuale()
        Ambiente.Prepara()
        VBEasySizer.Traduci.LinguaInUso = "En"
        VBEasySizer.HelpMain.Nomefilepdf = "attuatori.pdf"
        Using Aiuto As New VBEasySizer.HelpMain()
            Aiuto.Show()
            Dim Albero As TreeView = CType(Aiuto.Controls("TreeView1"), TreeView)
            Dim Visore As AxAcroPDFLib.AxAcroPDF = CType(Aiuto.Controls("AxAcroPDF1"), AxAcroPDFLib.AxAcroPDF)
            Dim Cartella As String = Application.StartupPath + "\\help\\Inglese\"
            Assert.Equal(Cartella + "attuatori.pdf", Visore.src)

            Albero.SelectedNode = Albero.Nodes(0).Nodes(1).Nodes(0)
            Assert.Equal(Cartella + "output.pdf", Visore.src)
            Assert.True(File.Exists(Visore.src))
        End Using
    End Sub

End Class
