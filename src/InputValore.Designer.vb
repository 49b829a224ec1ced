<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InputValore
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LBLprompt = New System.Windows.Forms.Label()
        Me.TXTValore = New System.Windows.Forms.NumericUpDown()
        Me.BTNconferma = New System.Windows.Forms.Button()
        CType(Me.TXTValore, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LBLprompt
        '
        Me.LBLprompt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLprompt.Location = New System.Drawing.Point(12, 15)
        Me.LBLprompt.Name = "LBLprompt"
        Me.LBLprompt.Size = New System.Drawing.Size(400, 19)
        Me.LBLprompt.TabIndex = 3
        Me.LBLprompt.Text = "Inserire un valore per la corsa, da 10 a 250 mm a passi di 10 mm."
        '
        'TXTValore
        '
        Me.TXTValore.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXTValore.ForeColor = System.Drawing.Color.Red
        Me.TXTValore.Location = New System.Drawing.Point(418, 12)
        Me.TXTValore.Name = "TXTValore"
        Me.TXTValore.Size = New System.Drawing.Size(57, 26)
        Me.TXTValore.TabIndex = 5
        Me.TXTValore.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'BTNconferma
        '
        Me.BTNconferma.Location = New System.Drawing.Point(493, 12)
        Me.BTNconferma.Name = "BTNconferma"
        Me.BTNconferma.Size = New System.Drawing.Size(78, 25)
        Me.BTNconferma.TabIndex = 6
        Me.BTNconferma.Text = "Conferma"
        Me.BTNconferma.UseVisualStyleBackColor = True
        '
        'InputValore
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(613, 65)
        Me.Controls.Add(Me.BTNconferma)
        Me.Controls.Add(Me.TXTValore)
        Me.Controls.Add(Me.LBLprompt)
        Me.Name = "InputValore"
        Me.Text = "Inserimento Valore"
        CType(Me.TXTValore, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents LBLprompt As System.Windows.Forms.Label
    Private WithEvents TXTValore As System.Windows.Forms.NumericUpDown
    Private WithEvents BTNconferma As System.Windows.Forms.Button
End Class
