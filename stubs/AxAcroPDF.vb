' Stand-in for Adobe's ActiveX PDF reader control (AxAcroPDFLib.AxAcroPDF). There is no COM here
' and a PDF renderer is not rebuilt: this plain control only shows which file it was given (its
' path, and whether the file exists), so the forms that hold it open and run.
Namespace Global.AxAcroPDFLib

    Public Class AxAcroPDF
        Inherits System.Windows.Forms.Label
        Implements System.ComponentModel.ISupportInitialize

        Private _src As String

        Public Property OcxState As System.Windows.Forms.AxHost.State

        ''' <summary>The file shown. Setting it writes the path and whether the file exists.</summary>
        Public Property src As String
            Get
                Return _src
            End Get
            Set(ByVal value As String)
                _src = value
                Me.Text = value & Environment.NewLine & If(System.IO.File.Exists(value), "(file exists)", "(file not found)")
            End Set
        End Property

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

    End Class

End Namespace
