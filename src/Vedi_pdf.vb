''' <summary>
''' Shows a generated report or data sheet. The writer sets NomeFIlePdf, then calls Show.
''' </summary>
Public Class Vedi_pdf
    Public Shared NomeFIlePdf As String

    ''' <summary>
    ''' Runs on the first Show and again when Show brings back the open form, so each new file
    ''' replaces the one shown. The viewer follows the form size as in HelpMain.
    ''' </summary>
    Private Sub Vedi_pdf_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load, Me.Activated
        AxAcroPDF1.Width = CInt(Me.Width * 0.9)
        AxAcroPDF1.Height = CInt(Me.Height * 0.9)
        AxAcroPDF1.src = NomeFIlePdf
    End Sub

    Private Sub Vedi_pdf_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        AxAcroPDF1.Width = CInt(Me.Width * 0.9)
        AxAcroPDF1.Height = CInt(Me.Height * 0.9)
    End Sub
End Class
