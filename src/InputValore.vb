''' <summary>
''' Small modal dialog that asks for one whole number through a numeric up-down control. The caller
''' sets the public min, max, step0, titolo, prompt, LeftPos and TopPos fields before showing it,
''' and Load applies them and starts the value at min. Conferma stores the chosen value in
''' ValoreScelto and closes with DialogResult.OK. If the dialog closes any other way, ValoreScelto
''' stays 0.
''' </summary>
Public Class InputValore

    Public minimo As Integer
    Public massimo As Integer
    Public passo As Integer
    Public titolo As String
    Public prompt As String
    Public min As Integer
    Public max As Integer
    Public step0 As Integer
    Public LeftPos As Integer
    Public TopPos As Integer

    Private risultato As Integer = 0
    ReadOnly Property ValoreScelto() As Integer
        Get
            Return risultato
        End Get
    End Property
    Sub Inizia()
        TXTValore.Minimum = min
        TXTValore.Maximum = max
        TXTValore.Increment = step0
        Me.Text = Me.titolo
        LBLprompt.Text = Me.prompt
        TXTValore.Value = min
        Me.Left = Me.LeftPos
        Me.Top = Me.TopPos
        Me.Height = 85
        Me.Width = 600
        BTNconferma.Text = "Conferma"
    End Sub
    Private Sub InputValore_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Inizia()
    End Sub


    Private Sub BTNconferma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNconferma.Click
        Me.risultato = Convert.ToInt32(TXTValore.Value)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
End Class
