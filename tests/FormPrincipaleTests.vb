''' <summary>
''' Tests of the main form: switching the interface language from its language menu, keeping a
''' chosen unit for the next start, and the application menus hiding the main form until the form
''' they open is closed. The last two tests work on the program's default FormPrincipale, reached
''' through reflection on My.MyProject.Forms, rather than on a new instance.
''' </summary>
Public Class FormPrincipaleTests

    ''' <summary>
    ''' xUnit builds a new instance for each test, so Ambiente.Prepara runs before every test.
    ''' </summary>
    Public Sub New()
        Ambiente.Prepara()
    End Sub

    <Fact>
    Public Sub LaLinguaSceltaCambiaITesti()
        Dim Forma As New FormPrincipale()
        Forma.Show()
        Forma.MenuLingua.MenuItems(1).PerformClick()
        Assert.Equal("Applications", Forma.MenuApplicazioni.Text)
        Forma.MenuLingua.MenuItems(0).PerformClick()
        Assert.Equal("Applicazioni", Forma.MenuApplicazioni.Text)
        Assert.Equal("Pressione", Forma.MenuUnita.MenuItems(2).Text)
        Forma.Close()
    End Sub

    <Fact>
    Public Sub LUnitaSceltaValeAncheAlProssimoAvvio()
        Dim Forma As New FormPrincipale()
        Forma.Show()
        ' The second choice under the third unit entry; the third entry reads "Pressione" in
        ' Italian, and psi is what the test expects back.
        Forma.MenuUnita.MenuItems(2).MenuItems(1).PerformClick()
        Forma.Close()
        ' Going back to standard units before the second form opens means psi can only come from
        ' what that form reads when it starts.
        Unitamisura.AssegnaUnitaStandard()
        Forma = New FormPrincipale()
        Forma.Show()
        ' Removed once the second form has started, so the choice saved by the first form does not
        ' carry into other tests.
        File.Delete(Path.Combine(Application.StartupPath, "help", "unimis.txt"))
        Assert.Equal("psi", DaiUnitaInUso("Pressione"))
        Assert.True(Forma.MenuUnita.MenuItems(2).MenuItems(1).Checked)
        Forma.Close()
        ' Units are shared state, so the test leaves them standard for the tests that follow.
        Unitamisura.AssegnaUnitaStandard()
    End Sub

    <Fact>
    Public Sub IlMenuApplicazioniApreIlDimensionamentoEAllaChiusuraTorna()
        ' The program's default instance, the one DefinizioneDati hides on load.
        Dim Forme As Object = GetType(FormPrincipale).Assembly.GetType("VBEasySizer.My.MyProject").GetProperty("Forms", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        Dim Principale As FormPrincipale = Forme.FormPrincipale
        Principale.Show()
        Principale.MenuAttuatori.PerformClick()
        Dim Dimensionamento As Form = Application.OpenForms.OfType(Of DefinizioneDati)().Single()
        Assert.True(Dimensionamento.Visible)
        Assert.False(Principale.Visible)
        Dimensionamento.Close()
        Assert.True(Principale.Visible)
        Principale.Close()
    End Sub

    <Fact>
    Public Sub GruppiSerbatoioEBoosterNascondonoIlMenuDelleUnitaFinoAllaChiusura()
        Dim Forme As Object = GetType(FormPrincipale).Assembly.GetType("VBEasySizer.My.MyProject").GetProperty("Forms", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        Dim Principale As FormPrincipale = Forme.FormPrincipale
        Principale.Show()
        For Each Voce As MenuItem In {Principale.MenuGruppi, Principale.MenuSerbatoio, Principale.MenuBooster}
            ' Taking a list of the open forms before the click lets Except isolate the form the
            ' menu opened; Single fails if there is none or more than one.
            Dim Prima As List(Of Form) = Application.OpenForms.Cast(Of Form)().ToList()
            Voce.PerformClick()
            Dim Applicazione As Form = Application.OpenForms.Cast(Of Form)().Except(Prima).Single()
            Assert.False(Principale.Visible)
            Applicazione.Close()
            Assert.True(Principale.Visible)
        Next
        Principale.Close()
    End Sub

End Class
