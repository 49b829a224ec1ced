<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormPrincipale
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.MenuApplicazioni = New System.Windows.Forms.MenuItem()
        Me.MenuAttuatori = New System.Windows.Forms.MenuItem()
        Me.MenuGruppi = New System.Windows.Forms.MenuItem()
        Me.MenuSerbatoio = New System.Windows.Forms.MenuItem()
        Me.MenuBooster = New System.Windows.Forms.MenuItem()
        Me.MenuImpostazioni = New System.Windows.Forms.MenuItem()
        Me.MenuLingua = New System.Windows.Forms.MenuItem()
        Me.MenuUnita = New System.Windows.Forms.MenuItem()
        Me.MenuHelp = New System.Windows.Forms.MenuItem()
        Me.MenuUscita = New System.Windows.Forms.MenuItem()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuApplicazioni, Me.MenuImpostazioni, Me.MenuHelp, Me.MenuUscita})
        '
        'MenuApplicazioni
        '
        Me.MenuApplicazioni.Index = 0
        Me.MenuApplicazioni.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuAttuatori, Me.MenuGruppi, Me.MenuSerbatoio, Me.MenuBooster})
        Me.MenuApplicazioni.Text = "Applicazioni"
        '
        'MenuAttuatori
        '
        Me.MenuAttuatori.Index = 0
        Me.MenuAttuatori.Text = "Attuatori/Distributori"
        '
        'MenuGruppi
        '
        Me.MenuGruppi.Index = 1
        Me.MenuGruppi.Text = "Gruppo trattamento aria"
        '
        'MenuSerbatoio
        '
        Me.MenuSerbatoio.Index = 2
        Me.MenuSerbatoio.Text = "Serbatoio"
        '
        'MenuBooster
        '
        Me.MenuBooster.Index = 3
        Me.MenuBooster.Text = "Booster"
        '
        'MenuImpostazioni
        '
        Me.MenuImpostazioni.Index = 1
        Me.MenuImpostazioni.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuLingua, Me.MenuUnita})
        Me.MenuImpostazioni.Text = "Impostazioni"
        '
        'MenuLingua
        '
        Me.MenuLingua.Index = 0
        Me.MenuLingua.Text = "Seleziona lingua"
        '
        'MenuUnita
        '
        Me.MenuUnita.Index = 1
        Me.MenuUnita.Text = "Scelta unità di misura"
        '
        'MenuHelp
        '
        Me.MenuHelp.Index = 2
        Me.MenuHelp.Text = "Help"
        '
        'MenuUscita
        '
        Me.MenuUscita.Index = 3
        Me.MenuUscita.Text = "Uscita"
        '
        'PictureBox1
        '
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'FormPrincipale
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 560)
        Me.Controls.Add(Me.PictureBox1)
        Me.Menu = Me.MainMenu1
        Me.Name = "FormPrincipale"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "EasySizer"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuApplicazioni As System.Windows.Forms.MenuItem
    Friend WithEvents MenuAttuatori As System.Windows.Forms.MenuItem
    Friend WithEvents MenuGruppi As System.Windows.Forms.MenuItem
    Friend WithEvents MenuSerbatoio As System.Windows.Forms.MenuItem
    Friend WithEvents MenuBooster As System.Windows.Forms.MenuItem
    Friend WithEvents MenuImpostazioni As System.Windows.Forms.MenuItem
    Friend WithEvents MenuLingua As System.Windows.Forms.MenuItem
    Friend WithEvents MenuUnita As System.Windows.Forms.MenuItem
    Friend WithEvents MenuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents MenuUscita As System.Windows.Forms.MenuItem
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
End Class
