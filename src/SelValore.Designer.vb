<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelValore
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
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SelValore))
        Me.Marchio = New System.Windows.Forms.PictureBox()
        Me.Titolo = New System.Windows.Forms.Label()
        Me.ListID = New System.Windows.Forms.ListBox()
        Me.Icona = New System.Windows.Forms.PictureBox()
        Me.LBL01 = New System.Windows.Forms.Label()
        Me.List = New System.Windows.Forms.ListBox()
        Me.Riga = New System.Windows.Forms.Label()
        Me.BTNannulla = New System.Windows.Forms.Button()
        Me.BTNconferma = New System.Windows.Forms.Button()
        CType(Me.Marchio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Icona, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Marchio
        '
        Me.Marchio.BackColor = System.Drawing.Color.White
        Me.Marchio.Image = CType(resources.GetObject("Marchio.Image"), System.Drawing.Image)
        Me.Marchio.Location = New System.Drawing.Point(12, 42)
        Me.Marchio.Name = "Marchio"
        Me.Marchio.Size = New System.Drawing.Size(196, 81)
        Me.Marchio.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.Marchio.TabIndex = 19
        Me.Marchio.TabStop = False
        '
        'Titolo
        '
        Me.Titolo.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.Titolo.BackColor = System.Drawing.Color.White
        Me.Titolo.Cursor = System.Windows.Forms.Cursors.No
        Me.Titolo.Font = New System.Drawing.Font("Arial", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Titolo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(125, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(125, Byte), Integer))
        Me.Titolo.Location = New System.Drawing.Point(214, 42)
        Me.Titolo.Name = "Titolo"
        Me.Titolo.Size = New System.Drawing.Size(537, 81)
        Me.Titolo.TabIndex = 20
        Me.Titolo.Text = "Cilindri serie ISO 6431 STD"
        Me.Titolo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ListID
        '
        Me.ListID.FormattingEnabled = True
        Me.ListID.Location = New System.Drawing.Point(834, 42)
        Me.ListID.Name = "ListID"
        Me.ListID.Size = New System.Drawing.Size(74, 160)
        Me.ListID.TabIndex = 21
        Me.ListID.Visible = False
        '
        'Icona
        '
        Me.Icona.BackColor = System.Drawing.Color.Gray
        Me.Icona.Location = New System.Drawing.Point(8, 129)
        Me.Icona.Name = "Icona"
        Me.Icona.Size = New System.Drawing.Size(196, 184)
        Me.Icona.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.Icona.TabIndex = 22
        Me.Icona.TabStop = False
        '
        'LBL01
        '
        Me.LBL01.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL01.ForeColor = System.Drawing.Color.Black
        Me.LBL01.Location = New System.Drawing.Point(233, 129)
        Me.LBL01.Name = "LBL01"
        Me.LBL01.Size = New System.Drawing.Size(485, 21)
        Me.LBL01.TabIndex = 23
        Me.LBL01.Text = "Titolo"
        '
        'List
        '
        Me.List.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.List.FormattingEnabled = True
        Me.List.ItemHeight = 20
        Me.List.Location = New System.Drawing.Point(236, 153)
        Me.List.Name = "List"
        Me.List.Size = New System.Drawing.Size(515, 144)
        Me.List.TabIndex = 24
        '
        'Riga
        '
        Me.Riga.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Riga.Location = New System.Drawing.Point(3, 344)
        Me.Riga.Name = "Riga"
        Me.Riga.Size = New System.Drawing.Size(746, 38)
        Me.Riga.TabIndex = 25
        '
        'BTNannulla
        '
        Me.BTNannulla.Location = New System.Drawing.Point(549, 355)
        Me.BTNannulla.Name = "BTNannulla"
        Me.BTNannulla.Size = New System.Drawing.Size(85, 27)
        Me.BTNannulla.TabIndex = 26
        Me.BTNannulla.Text = "Annulla"
        Me.BTNannulla.UseVisualStyleBackColor = True
        '
        'BTNconferma
        '
        Me.BTNconferma.Location = New System.Drawing.Point(656, 355)
        Me.BTNconferma.Name = "BTNconferma"
        Me.BTNconferma.Size = New System.Drawing.Size(85, 27)
        Me.BTNconferma.TabIndex = 27
        Me.BTNconferma.Text = "Conferma"
        Me.BTNconferma.UseVisualStyleBackColor = True
        '
        'SelValore
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1028, 579)
        Me.Controls.Add(Me.BTNconferma)
        Me.Controls.Add(Me.BTNannulla)
        Me.Controls.Add(Me.Riga)
        Me.Controls.Add(Me.List)
        Me.Controls.Add(Me.LBL01)
        Me.Controls.Add(Me.Icona)
        Me.Controls.Add(Me.ListID)
        Me.Controls.Add(Me.Titolo)
        Me.Controls.Add(Me.Marchio)
        Me.Name = "SelValore"
        Me.Text = "SelValore"
        CType(Me.Marchio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Icona, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents Marchio As System.Windows.Forms.PictureBox
    Private WithEvents Titolo As System.Windows.Forms.Label
    Private WithEvents ListID As System.Windows.Forms.ListBox
    Private WithEvents Icona As System.Windows.Forms.PictureBox
    Private WithEvents LBL01 As System.Windows.Forms.Label
    Private WithEvents List As System.Windows.Forms.ListBox
    Private WithEvents Riga As System.Windows.Forms.Label
    Private WithEvents BTNannulla As System.Windows.Forms.Button
    Private WithEvents BTNconferma As System.Windows.Forms.Button
End Class
