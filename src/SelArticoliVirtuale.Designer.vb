<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelArticoliVirtuale
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SelArticoliVirtuale))
        Me.Marchio = New System.Windows.Forms.PictureBox()
        Me.Titolo = New System.Windows.Forms.Label()
        Me.Icona = New System.Windows.Forms.PictureBox()
        Me.panel1 = New System.Windows.Forms.Panel()
        Me.LBLdesc10 = New System.Windows.Forms.Label()
        Me.LBLcodice10 = New System.Windows.Forms.Label()
        Me.LBLtitolo10 = New System.Windows.Forms.Label()
        Me.BTN10 = New System.Windows.Forms.Button()
        Me.LBLdesc9 = New System.Windows.Forms.Label()
        Me.LBLcodice9 = New System.Windows.Forms.Label()
        Me.LBLtitolo9 = New System.Windows.Forms.Label()
        Me.BTN9 = New System.Windows.Forms.Button()
        Me.BTN8 = New System.Windows.Forms.Button()
        Me.BTN7 = New System.Windows.Forms.Button()
        Me.BTN6 = New System.Windows.Forms.Button()
        Me.BTN5 = New System.Windows.Forms.Button()
        Me.BTN4 = New System.Windows.Forms.Button()
        Me.BTN3 = New System.Windows.Forms.Button()
        Me.BTN2 = New System.Windows.Forms.Button()
        Me.BTN1 = New System.Windows.Forms.Button()
        Me.LBLdesc8 = New System.Windows.Forms.Label()
        Me.LBLdesc7 = New System.Windows.Forms.Label()
        Me.LBLdesc6 = New System.Windows.Forms.Label()
        Me.LBLdesc5 = New System.Windows.Forms.Label()
        Me.LBLdesc4 = New System.Windows.Forms.Label()
        Me.LBLdesc3 = New System.Windows.Forms.Label()
        Me.LBLdesc2 = New System.Windows.Forms.Label()
        Me.LBLdesc1 = New System.Windows.Forms.Label()
        Me.LBLcodice8 = New System.Windows.Forms.Label()
        Me.LBLtitolo8 = New System.Windows.Forms.Label()
        Me.LBLcodice7 = New System.Windows.Forms.Label()
        Me.LBLtitolo7 = New System.Windows.Forms.Label()
        Me.LBLcodice6 = New System.Windows.Forms.Label()
        Me.LBLtitolo6 = New System.Windows.Forms.Label()
        Me.LBLcodice5 = New System.Windows.Forms.Label()
        Me.LBLtitolo5 = New System.Windows.Forms.Label()
        Me.LBLcodice4 = New System.Windows.Forms.Label()
        Me.LBLtitolo4 = New System.Windows.Forms.Label()
        Me.LBLcodice3 = New System.Windows.Forms.Label()
        Me.LBLtitolo3 = New System.Windows.Forms.Label()
        Me.LBLcodice2 = New System.Windows.Forms.Label()
        Me.LBLtitolo2 = New System.Windows.Forms.Label()
        Me.LBLcodice1 = New System.Windows.Forms.Label()
        Me.LBLtitolo1 = New System.Windows.Forms.Label()
        Me.Riga = New System.Windows.Forms.PictureBox()
        Me.BTNannulla = New System.Windows.Forms.Button()
        Me.BTNconferma = New System.Windows.Forms.Button()
        Me.Codice10 = New System.Windows.Forms.Label()
        Me.Codice9 = New System.Windows.Forms.Label()
        Me.Codice0 = New System.Windows.Forms.Label()
        Me.Codice8 = New System.Windows.Forms.Label()
        Me.Codice7 = New System.Windows.Forms.Label()
        Me.Codice6 = New System.Windows.Forms.Label()
        Me.Codice5 = New System.Windows.Forms.Label()
        Me.Codice4 = New System.Windows.Forms.Label()
        Me.Codice3 = New System.Windows.Forms.Label()
        Me.Codice2 = New System.Windows.Forms.Label()
        Me.Codice1 = New System.Windows.Forms.Label()
        Me.LBL01 = New System.Windows.Forms.Label()
        Me.LBL02 = New System.Windows.Forms.Label()
        Me.Descrizione = New System.Windows.Forms.Label()
        CType(Me.Marchio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Icona, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panel1.SuspendLayout()
        CType(Me.Riga, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Marchio
        '
        Me.Marchio.BackColor = System.Drawing.Color.White
        Me.Marchio.Image = CType(resources.GetObject("Marchio.Image"), System.Drawing.Image)
        Me.Marchio.Location = New System.Drawing.Point(8, 27)
        Me.Marchio.Name = "Marchio"
        Me.Marchio.Size = New System.Drawing.Size(196, 81)
        Me.Marchio.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.Marchio.TabIndex = 1
        Me.Marchio.TabStop = False
        '
        'Titolo
        '
        Me.Titolo.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.Titolo.BackColor = System.Drawing.Color.White
        Me.Titolo.Cursor = System.Windows.Forms.Cursors.No
        Me.Titolo.Font = New System.Drawing.Font("Arial", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Titolo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(125, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(125, Byte), Integer))
        Me.Titolo.Location = New System.Drawing.Point(208, 27)
        Me.Titolo.Name = "Titolo"
        Me.Titolo.Size = New System.Drawing.Size(768, 81)
        Me.Titolo.TabIndex = 2
        Me.Titolo.Text = "Cilindri serie ISO 6431 STD"
        Me.Titolo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Icona
        '
        Me.Icona.BackColor = System.Drawing.Color.Gray
        Me.Icona.Location = New System.Drawing.Point(8, 129)
        Me.Icona.Name = "Icona"
        Me.Icona.Size = New System.Drawing.Size(196, 243)
        Me.Icona.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.Icona.TabIndex = 3
        Me.Icona.TabStop = False
        '
        'panel1
        '
        Me.panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.panel1.Controls.Add(Me.LBLdesc10)
        Me.panel1.Controls.Add(Me.LBLcodice10)
        Me.panel1.Controls.Add(Me.LBLtitolo10)
        Me.panel1.Controls.Add(Me.BTN10)
        Me.panel1.Controls.Add(Me.LBLdesc9)
        Me.panel1.Controls.Add(Me.LBLcodice9)
        Me.panel1.Controls.Add(Me.LBLtitolo9)
        Me.panel1.Controls.Add(Me.BTN9)
        Me.panel1.Controls.Add(Me.BTN8)
        Me.panel1.Controls.Add(Me.BTN7)
        Me.panel1.Controls.Add(Me.BTN6)
        Me.panel1.Controls.Add(Me.BTN5)
        Me.panel1.Controls.Add(Me.BTN4)
        Me.panel1.Controls.Add(Me.BTN3)
        Me.panel1.Controls.Add(Me.BTN2)
        Me.panel1.Controls.Add(Me.BTN1)
        Me.panel1.Controls.Add(Me.LBLdesc8)
        Me.panel1.Controls.Add(Me.LBLdesc7)
        Me.panel1.Controls.Add(Me.LBLdesc6)
        Me.panel1.Controls.Add(Me.LBLdesc5)
        Me.panel1.Controls.Add(Me.LBLdesc4)
        Me.panel1.Controls.Add(Me.LBLdesc3)
        Me.panel1.Controls.Add(Me.LBLdesc2)
        Me.panel1.Controls.Add(Me.LBLdesc1)
        Me.panel1.Controls.Add(Me.LBLcodice8)
        Me.panel1.Controls.Add(Me.LBLtitolo8)
        Me.panel1.Controls.Add(Me.LBLcodice7)
        Me.panel1.Controls.Add(Me.LBLtitolo7)
        Me.panel1.Controls.Add(Me.LBLcodice6)
        Me.panel1.Controls.Add(Me.LBLtitolo6)
        Me.panel1.Controls.Add(Me.LBLcodice5)
        Me.panel1.Controls.Add(Me.LBLtitolo5)
        Me.panel1.Controls.Add(Me.LBLcodice4)
        Me.panel1.Controls.Add(Me.LBLtitolo4)
        Me.panel1.Controls.Add(Me.LBLcodice3)
        Me.panel1.Controls.Add(Me.LBLtitolo3)
        Me.panel1.Controls.Add(Me.LBLcodice2)
        Me.panel1.Controls.Add(Me.LBLtitolo2)
        Me.panel1.Controls.Add(Me.LBLcodice1)
        Me.panel1.Controls.Add(Me.LBLtitolo1)
        Me.panel1.Location = New System.Drawing.Point(215, 111)
        Me.panel1.Name = "panel1"
        Me.panel1.Size = New System.Drawing.Size(811, 261)
        Me.panel1.TabIndex = 33
        '
        'LBLdesc10
        '
        Me.LBLdesc10.BackColor = System.Drawing.Color.White
        Me.LBLdesc10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLdesc10.Location = New System.Drawing.Point(258, 227)
        Me.LBLdesc10.Name = "LBLdesc10"
        Me.LBLdesc10.Size = New System.Drawing.Size(548, 23)
        Me.LBLdesc10.TabIndex = 85
        Me.LBLdesc10.Text = "label1"
        '
        'LBLcodice10
        '
        Me.LBLcodice10.BackColor = System.Drawing.Color.White
        Me.LBLcodice10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLcodice10.Location = New System.Drawing.Point(174, 227)
        Me.LBLcodice10.Name = "LBLcodice10"
        Me.LBLcodice10.Size = New System.Drawing.Size(78, 23)
        Me.LBLcodice10.TabIndex = 84
        Me.LBLcodice10.Text = "label1"
        '
        'LBLtitolo10
        '
        Me.LBLtitolo10.BackColor = System.Drawing.Color.White
        Me.LBLtitolo10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLtitolo10.Location = New System.Drawing.Point(2, 227)
        Me.LBLtitolo10.Name = "LBLtitolo10"
        Me.LBLtitolo10.Size = New System.Drawing.Size(134, 23)
        Me.LBLtitolo10.TabIndex = 83
        Me.LBLtitolo10.Tag = "10"
        Me.LBLtitolo10.Text = "label1"
        '
        'BTN10
        '
        Me.BTN10.Location = New System.Drawing.Point(137, 227)
        Me.BTN10.Name = "BTN10"
        Me.BTN10.Size = New System.Drawing.Size(31, 23)
        Me.BTN10.TabIndex = 82
        Me.BTN10.Tag = "10"
        Me.BTN10.UseVisualStyleBackColor = True
        '
        'LBLdesc9
        '
        Me.LBLdesc9.BackColor = System.Drawing.Color.White
        Me.LBLdesc9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLdesc9.Location = New System.Drawing.Point(258, 203)
        Me.LBLdesc9.Name = "LBLdesc9"
        Me.LBLdesc9.Size = New System.Drawing.Size(548, 23)
        Me.LBLdesc9.TabIndex = 81
        Me.LBLdesc9.Text = "label1"
        '
        'LBLcodice9
        '
        Me.LBLcodice9.BackColor = System.Drawing.Color.White
        Me.LBLcodice9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLcodice9.Location = New System.Drawing.Point(174, 203)
        Me.LBLcodice9.Name = "LBLcodice9"
        Me.LBLcodice9.Size = New System.Drawing.Size(78, 23)
        Me.LBLcodice9.TabIndex = 80
        Me.LBLcodice9.Text = "label1"
        '
        'LBLtitolo9
        '
        Me.LBLtitolo9.BackColor = System.Drawing.Color.White
        Me.LBLtitolo9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLtitolo9.Location = New System.Drawing.Point(2, 203)
        Me.LBLtitolo9.Name = "LBLtitolo9"
        Me.LBLtitolo9.Size = New System.Drawing.Size(134, 23)
        Me.LBLtitolo9.TabIndex = 79
        Me.LBLtitolo9.Tag = "9"
        Me.LBLtitolo9.Text = "label1"
        '
        'BTN9
        '
        Me.BTN9.Location = New System.Drawing.Point(137, 203)
        Me.BTN9.Name = "BTN9"
        Me.BTN9.Size = New System.Drawing.Size(31, 23)
        Me.BTN9.TabIndex = 78
        Me.BTN9.Tag = "9"
        Me.BTN9.UseVisualStyleBackColor = True
        '
        'BTN8
        '
        Me.BTN8.Location = New System.Drawing.Point(137, 178)
        Me.BTN8.Name = "BTN8"
        Me.BTN8.Size = New System.Drawing.Size(31, 23)
        Me.BTN8.TabIndex = 77
        Me.BTN8.Tag = "8"
        Me.BTN8.UseVisualStyleBackColor = True
        '
        'BTN7
        '
        Me.BTN7.Location = New System.Drawing.Point(137, 153)
        Me.BTN7.Name = "BTN7"
        Me.BTN7.Size = New System.Drawing.Size(31, 23)
        Me.BTN7.TabIndex = 76
        Me.BTN7.Tag = "7"
        Me.BTN7.UseVisualStyleBackColor = True
        '
        'BTN6
        '
        Me.BTN6.Location = New System.Drawing.Point(137, 128)
        Me.BTN6.Name = "BTN6"
        Me.BTN6.Size = New System.Drawing.Size(31, 23)
        Me.BTN6.TabIndex = 75
        Me.BTN6.Tag = "6"
        Me.BTN6.UseVisualStyleBackColor = True
        '
        'BTN5
        '
        Me.BTN5.Location = New System.Drawing.Point(137, 103)
        Me.BTN5.Name = "BTN5"
        Me.BTN5.Size = New System.Drawing.Size(31, 23)
        Me.BTN5.TabIndex = 74
        Me.BTN5.Tag = "5"
        Me.BTN5.UseVisualStyleBackColor = True
        '
        'BTN4
        '
        Me.BTN4.Location = New System.Drawing.Point(137, 78)
        Me.BTN4.Name = "BTN4"
        Me.BTN4.Size = New System.Drawing.Size(31, 23)
        Me.BTN4.TabIndex = 73
        Me.BTN4.Tag = "4"
        Me.BTN4.UseVisualStyleBackColor = True
        '
        'BTN3
        '
        Me.BTN3.Location = New System.Drawing.Point(137, 53)
        Me.BTN3.Name = "BTN3"
        Me.BTN3.Size = New System.Drawing.Size(31, 23)
        Me.BTN3.TabIndex = 72
        Me.BTN3.Tag = "3"
        Me.BTN3.UseVisualStyleBackColor = True
        '
        'BTN2
        '
        Me.BTN2.Location = New System.Drawing.Point(137, 28)
        Me.BTN2.Name = "BTN2"
        Me.BTN2.Size = New System.Drawing.Size(31, 23)
        Me.BTN2.TabIndex = 71
        Me.BTN2.Tag = "2"
        Me.BTN2.UseVisualStyleBackColor = True
        '
        'BTN1
        '
        Me.BTN1.Location = New System.Drawing.Point(137, 3)
        Me.BTN1.Name = "BTN1"
        Me.BTN1.Size = New System.Drawing.Size(31, 23)
        Me.BTN1.TabIndex = 70
        Me.BTN1.Tag = "1"
        Me.BTN1.UseVisualStyleBackColor = True
        '
        'LBLdesc8
        '
        Me.LBLdesc8.BackColor = System.Drawing.Color.White
        Me.LBLdesc8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLdesc8.Location = New System.Drawing.Point(258, 178)
        Me.LBLdesc8.Name = "LBLdesc8"
        Me.LBLdesc8.Size = New System.Drawing.Size(548, 23)
        Me.LBLdesc8.TabIndex = 69
        Me.LBLdesc8.Text = "label1"
        '
        'LBLdesc7
        '
        Me.LBLdesc7.BackColor = System.Drawing.Color.White
        Me.LBLdesc7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLdesc7.Location = New System.Drawing.Point(258, 153)
        Me.LBLdesc7.Name = "LBLdesc7"
        Me.LBLdesc7.Size = New System.Drawing.Size(548, 23)
        Me.LBLdesc7.TabIndex = 68
        Me.LBLdesc7.Text = "label1"
        '
        'LBLdesc6
        '
        Me.LBLdesc6.BackColor = System.Drawing.Color.White
        Me.LBLdesc6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLdesc6.Location = New System.Drawing.Point(258, 128)
        Me.LBLdesc6.Name = "LBLdesc6"
        Me.LBLdesc6.Size = New System.Drawing.Size(548, 23)
        Me.LBLdesc6.TabIndex = 67
        Me.LBLdesc6.Text = "label1"
        '
        'LBLdesc5
        '
        Me.LBLdesc5.BackColor = System.Drawing.Color.White
        Me.LBLdesc5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLdesc5.Location = New System.Drawing.Point(258, 103)
        Me.LBLdesc5.Name = "LBLdesc5"
        Me.LBLdesc5.Size = New System.Drawing.Size(548, 23)
        Me.LBLdesc5.TabIndex = 66
        Me.LBLdesc5.Text = "label1"
        '
        'LBLdesc4
        '
        Me.LBLdesc4.BackColor = System.Drawing.Color.White
        Me.LBLdesc4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLdesc4.Location = New System.Drawing.Point(258, 78)
        Me.LBLdesc4.Name = "LBLdesc4"
        Me.LBLdesc4.Size = New System.Drawing.Size(548, 23)
        Me.LBLdesc4.TabIndex = 65
        Me.LBLdesc4.Text = "label1"
        '
        'LBLdesc3
        '
        Me.LBLdesc3.BackColor = System.Drawing.Color.White
        Me.LBLdesc3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLdesc3.Location = New System.Drawing.Point(258, 53)
        Me.LBLdesc3.Name = "LBLdesc3"
        Me.LBLdesc3.Size = New System.Drawing.Size(548, 23)
        Me.LBLdesc3.TabIndex = 64
        Me.LBLdesc3.Text = "label1"
        '
        'LBLdesc2
        '
        Me.LBLdesc2.BackColor = System.Drawing.Color.White
        Me.LBLdesc2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLdesc2.Location = New System.Drawing.Point(258, 28)
        Me.LBLdesc2.Name = "LBLdesc2"
        Me.LBLdesc2.Size = New System.Drawing.Size(548, 23)
        Me.LBLdesc2.TabIndex = 63
        Me.LBLdesc2.Text = "label1"
        '
        'LBLdesc1
        '
        Me.LBLdesc1.BackColor = System.Drawing.Color.White
        Me.LBLdesc1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLdesc1.Location = New System.Drawing.Point(258, 3)
        Me.LBLdesc1.Name = "LBLdesc1"
        Me.LBLdesc1.Size = New System.Drawing.Size(548, 23)
        Me.LBLdesc1.TabIndex = 62
        Me.LBLdesc1.Text = "label1"
        '
        'LBLcodice8
        '
        Me.LBLcodice8.BackColor = System.Drawing.Color.White
        Me.LBLcodice8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLcodice8.Location = New System.Drawing.Point(174, 178)
        Me.LBLcodice8.Name = "LBLcodice8"
        Me.LBLcodice8.Size = New System.Drawing.Size(78, 23)
        Me.LBLcodice8.TabIndex = 61
        Me.LBLcodice8.Text = "label1"
        '
        'LBLtitolo8
        '
        Me.LBLtitolo8.BackColor = System.Drawing.Color.White
        Me.LBLtitolo8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLtitolo8.Location = New System.Drawing.Point(2, 178)
        Me.LBLtitolo8.Name = "LBLtitolo8"
        Me.LBLtitolo8.Size = New System.Drawing.Size(134, 23)
        Me.LBLtitolo8.TabIndex = 60
        Me.LBLtitolo8.Tag = "8"
        Me.LBLtitolo8.Text = "label1"
        '
        'LBLcodice7
        '
        Me.LBLcodice7.BackColor = System.Drawing.Color.White
        Me.LBLcodice7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLcodice7.Location = New System.Drawing.Point(174, 153)
        Me.LBLcodice7.Name = "LBLcodice7"
        Me.LBLcodice7.Size = New System.Drawing.Size(78, 23)
        Me.LBLcodice7.TabIndex = 58
        Me.LBLcodice7.Text = "label1"
        '
        'LBLtitolo7
        '
        Me.LBLtitolo7.BackColor = System.Drawing.Color.White
        Me.LBLtitolo7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLtitolo7.Location = New System.Drawing.Point(2, 153)
        Me.LBLtitolo7.Name = "LBLtitolo7"
        Me.LBLtitolo7.Size = New System.Drawing.Size(134, 23)
        Me.LBLtitolo7.TabIndex = 57
        Me.LBLtitolo7.Tag = "7"
        Me.LBLtitolo7.Text = "label1"
        '
        'LBLcodice6
        '
        Me.LBLcodice6.BackColor = System.Drawing.Color.White
        Me.LBLcodice6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLcodice6.Location = New System.Drawing.Point(174, 128)
        Me.LBLcodice6.Name = "LBLcodice6"
        Me.LBLcodice6.Size = New System.Drawing.Size(78, 23)
        Me.LBLcodice6.TabIndex = 55
        Me.LBLcodice6.Text = "label1"
        '
        'LBLtitolo6
        '
        Me.LBLtitolo6.BackColor = System.Drawing.Color.White
        Me.LBLtitolo6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLtitolo6.Location = New System.Drawing.Point(2, 128)
        Me.LBLtitolo6.Name = "LBLtitolo6"
        Me.LBLtitolo6.Size = New System.Drawing.Size(134, 23)
        Me.LBLtitolo6.TabIndex = 54
        Me.LBLtitolo6.Tag = "6"
        Me.LBLtitolo6.Text = "label1"
        '
        'LBLcodice5
        '
        Me.LBLcodice5.BackColor = System.Drawing.Color.White
        Me.LBLcodice5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLcodice5.Location = New System.Drawing.Point(174, 103)
        Me.LBLcodice5.Name = "LBLcodice5"
        Me.LBLcodice5.Size = New System.Drawing.Size(78, 23)
        Me.LBLcodice5.TabIndex = 52
        Me.LBLcodice5.Text = "label1"
        '
        'LBLtitolo5
        '
        Me.LBLtitolo5.BackColor = System.Drawing.Color.White
        Me.LBLtitolo5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLtitolo5.Location = New System.Drawing.Point(2, 103)
        Me.LBLtitolo5.Name = "LBLtitolo5"
        Me.LBLtitolo5.Size = New System.Drawing.Size(134, 23)
        Me.LBLtitolo5.TabIndex = 51
        Me.LBLtitolo5.Tag = "5"
        Me.LBLtitolo5.Text = "label1"
        '
        'LBLcodice4
        '
        Me.LBLcodice4.BackColor = System.Drawing.Color.White
        Me.LBLcodice4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLcodice4.Location = New System.Drawing.Point(174, 78)
        Me.LBLcodice4.Name = "LBLcodice4"
        Me.LBLcodice4.Size = New System.Drawing.Size(78, 23)
        Me.LBLcodice4.TabIndex = 49
        Me.LBLcodice4.Text = "label1"
        '
        'LBLtitolo4
        '
        Me.LBLtitolo4.BackColor = System.Drawing.Color.White
        Me.LBLtitolo4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLtitolo4.Location = New System.Drawing.Point(2, 78)
        Me.LBLtitolo4.Name = "LBLtitolo4"
        Me.LBLtitolo4.Size = New System.Drawing.Size(134, 23)
        Me.LBLtitolo4.TabIndex = 48
        Me.LBLtitolo4.Tag = "4"
        Me.LBLtitolo4.Text = "label1"
        '
        'LBLcodice3
        '
        Me.LBLcodice3.BackColor = System.Drawing.Color.White
        Me.LBLcodice3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLcodice3.Location = New System.Drawing.Point(174, 53)
        Me.LBLcodice3.Name = "LBLcodice3"
        Me.LBLcodice3.Size = New System.Drawing.Size(78, 23)
        Me.LBLcodice3.TabIndex = 46
        Me.LBLcodice3.Text = "label1"
        '
        'LBLtitolo3
        '
        Me.LBLtitolo3.BackColor = System.Drawing.Color.White
        Me.LBLtitolo3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLtitolo3.Location = New System.Drawing.Point(2, 53)
        Me.LBLtitolo3.Name = "LBLtitolo3"
        Me.LBLtitolo3.Size = New System.Drawing.Size(134, 23)
        Me.LBLtitolo3.TabIndex = 45
        Me.LBLtitolo3.Tag = "3"
        Me.LBLtitolo3.Text = "label1"
        '
        'LBLcodice2
        '
        Me.LBLcodice2.BackColor = System.Drawing.Color.White
        Me.LBLcodice2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLcodice2.Location = New System.Drawing.Point(174, 28)
        Me.LBLcodice2.Name = "LBLcodice2"
        Me.LBLcodice2.Size = New System.Drawing.Size(78, 23)
        Me.LBLcodice2.TabIndex = 43
        Me.LBLcodice2.Text = "label1"
        '
        'LBLtitolo2
        '
        Me.LBLtitolo2.BackColor = System.Drawing.Color.White
        Me.LBLtitolo2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLtitolo2.Location = New System.Drawing.Point(2, 28)
        Me.LBLtitolo2.Name = "LBLtitolo2"
        Me.LBLtitolo2.Size = New System.Drawing.Size(134, 23)
        Me.LBLtitolo2.TabIndex = 42
        Me.LBLtitolo2.Tag = "2"
        Me.LBLtitolo2.Text = "label1"
        '
        'LBLcodice1
        '
        Me.LBLcodice1.BackColor = System.Drawing.Color.White
        Me.LBLcodice1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLcodice1.Location = New System.Drawing.Point(174, 3)
        Me.LBLcodice1.Name = "LBLcodice1"
        Me.LBLcodice1.Size = New System.Drawing.Size(78, 23)
        Me.LBLcodice1.TabIndex = 40
        Me.LBLcodice1.Text = "label1"
        '
        'LBLtitolo1
        '
        Me.LBLtitolo1.BackColor = System.Drawing.Color.White
        Me.LBLtitolo1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLtitolo1.Location = New System.Drawing.Point(3, 3)
        Me.LBLtitolo1.Name = "LBLtitolo1"
        Me.LBLtitolo1.Size = New System.Drawing.Size(134, 23)
        Me.LBLtitolo1.TabIndex = 32
        Me.LBLtitolo1.Tag = "1"
        Me.LBLtitolo1.Text = "label1"
        '
        'Riga
        '
        Me.Riga.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Riga.Location = New System.Drawing.Point(8, 378)
        Me.Riga.Name = "Riga"
        Me.Riga.Size = New System.Drawing.Size(1018, 35)
        Me.Riga.TabIndex = 40
        Me.Riga.TabStop = False
        '
        'BTNannulla
        '
        Me.BTNannulla.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTNannulla.Location = New System.Drawing.Point(844, 386)
        Me.BTNannulla.Name = "BTNannulla"
        Me.BTNannulla.Size = New System.Drawing.Size(85, 27)
        Me.BTNannulla.TabIndex = 44
        Me.BTNannulla.Text = "Annulla"
        Me.BTNannulla.UseVisualStyleBackColor = True
        '
        'BTNconferma
        '
        Me.BTNconferma.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTNconferma.Location = New System.Drawing.Point(935, 386)
        Me.BTNconferma.Name = "BTNconferma"
        Me.BTNconferma.Size = New System.Drawing.Size(85, 27)
        Me.BTNconferma.TabIndex = 43
        Me.BTNconferma.Text = "Conferma"
        Me.BTNconferma.UseVisualStyleBackColor = True
        '
        'Codice10
        '
        Me.Codice10.AutoSize = True
        Me.Codice10.BackColor = System.Drawing.Color.Gray
        Me.Codice10.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Codice10.ForeColor = System.Drawing.Color.White
        Me.Codice10.Location = New System.Drawing.Point(945, 446)
        Me.Codice10.Name = "Codice10"
        Me.Codice10.Size = New System.Drawing.Size(62, 31)
        Me.Codice10.TabIndex = 55
        Me.Codice10.Text = "444"
        '
        'Codice9
        '
        Me.Codice9.AutoSize = True
        Me.Codice9.BackColor = System.Drawing.Color.Gray
        Me.Codice9.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Codice9.ForeColor = System.Drawing.Color.White
        Me.Codice9.Location = New System.Drawing.Point(877, 446)
        Me.Codice9.Name = "Codice9"
        Me.Codice9.Size = New System.Drawing.Size(62, 31)
        Me.Codice9.TabIndex = 54
        Me.Codice9.Text = "444"
        '
        'Codice0
        '
        Me.Codice0.AutoSize = True
        Me.Codice0.BackColor = System.Drawing.Color.Gray
        Me.Codice0.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Codice0.ForeColor = System.Drawing.Color.White
        Me.Codice0.Location = New System.Drawing.Point(211, 446)
        Me.Codice0.Name = "Codice0"
        Me.Codice0.Size = New System.Drawing.Size(62, 31)
        Me.Codice0.TabIndex = 53
        Me.Codice0.Text = "444"
        '
        'Codice8
        '
        Me.Codice8.AutoSize = True
        Me.Codice8.BackColor = System.Drawing.Color.Gray
        Me.Codice8.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Codice8.ForeColor = System.Drawing.Color.White
        Me.Codice8.Location = New System.Drawing.Point(809, 446)
        Me.Codice8.Name = "Codice8"
        Me.Codice8.Size = New System.Drawing.Size(62, 31)
        Me.Codice8.TabIndex = 52
        Me.Codice8.Text = "444"
        '
        'Codice7
        '
        Me.Codice7.AutoSize = True
        Me.Codice7.BackColor = System.Drawing.Color.Gray
        Me.Codice7.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Codice7.ForeColor = System.Drawing.Color.White
        Me.Codice7.Location = New System.Drawing.Point(741, 446)
        Me.Codice7.Name = "Codice7"
        Me.Codice7.Size = New System.Drawing.Size(62, 31)
        Me.Codice7.TabIndex = 51
        Me.Codice7.Text = "444"
        '
        'Codice6
        '
        Me.Codice6.AutoSize = True
        Me.Codice6.BackColor = System.Drawing.Color.Gray
        Me.Codice6.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Codice6.ForeColor = System.Drawing.Color.White
        Me.Codice6.Location = New System.Drawing.Point(673, 446)
        Me.Codice6.Name = "Codice6"
        Me.Codice6.Size = New System.Drawing.Size(62, 31)
        Me.Codice6.TabIndex = 50
        Me.Codice6.Text = "444"
        '
        'Codice5
        '
        Me.Codice5.AutoSize = True
        Me.Codice5.BackColor = System.Drawing.Color.Gray
        Me.Codice5.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Codice5.ForeColor = System.Drawing.Color.White
        Me.Codice5.Location = New System.Drawing.Point(605, 446)
        Me.Codice5.Name = "Codice5"
        Me.Codice5.Size = New System.Drawing.Size(62, 31)
        Me.Codice5.TabIndex = 49
        Me.Codice5.Text = "444"
        '
        'Codice4
        '
        Me.Codice4.AutoSize = True
        Me.Codice4.BackColor = System.Drawing.Color.Gray
        Me.Codice4.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Codice4.ForeColor = System.Drawing.Color.White
        Me.Codice4.Location = New System.Drawing.Point(537, 446)
        Me.Codice4.Name = "Codice4"
        Me.Codice4.Size = New System.Drawing.Size(62, 31)
        Me.Codice4.TabIndex = 48
        Me.Codice4.Text = "444"
        '
        'Codice3
        '
        Me.Codice3.AutoSize = True
        Me.Codice3.BackColor = System.Drawing.Color.Gray
        Me.Codice3.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Codice3.ForeColor = System.Drawing.Color.White
        Me.Codice3.Location = New System.Drawing.Point(469, 446)
        Me.Codice3.Name = "Codice3"
        Me.Codice3.Size = New System.Drawing.Size(62, 31)
        Me.Codice3.TabIndex = 47
        Me.Codice3.Text = "444"
        '
        'Codice2
        '
        Me.Codice2.AutoSize = True
        Me.Codice2.BackColor = System.Drawing.Color.Gray
        Me.Codice2.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Codice2.ForeColor = System.Drawing.Color.White
        Me.Codice2.Location = New System.Drawing.Point(401, 446)
        Me.Codice2.Name = "Codice2"
        Me.Codice2.Size = New System.Drawing.Size(62, 31)
        Me.Codice2.TabIndex = 46
        Me.Codice2.Text = "444"
        '
        'Codice1
        '
        Me.Codice1.AutoSize = True
        Me.Codice1.BackColor = System.Drawing.Color.Gray
        Me.Codice1.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Codice1.ForeColor = System.Drawing.Color.White
        Me.Codice1.Location = New System.Drawing.Point(333, 446)
        Me.Codice1.Name = "Codice1"
        Me.Codice1.Size = New System.Drawing.Size(62, 31)
        Me.Codice1.TabIndex = 45
        Me.Codice1.Text = "444"
        '
        'LBL01
        '
        Me.LBL01.AutoSize = True
        Me.LBL01.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL01.Location = New System.Drawing.Point(19, 459)
        Me.LBL01.Name = "LBL01"
        Me.LBL01.Size = New System.Drawing.Size(119, 16)
        Me.LBL01.TabIndex = 56
        Me.LBL01.Text = "Codice prodotto"
        '
        'LBL02
        '
        Me.LBL02.AutoSize = True
        Me.LBL02.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL02.Location = New System.Drawing.Point(48, 486)
        Me.LBL02.Name = "LBL02"
        Me.LBL02.Size = New System.Drawing.Size(90, 16)
        Me.LBL02.TabIndex = 57
        Me.LBL02.Text = "Descrizione"
        '
        'Descrizione
        '
        Me.Descrizione.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Descrizione.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Descrizione.Location = New System.Drawing.Point(208, 483)
        Me.Descrizione.Name = "Descrizione"
        Me.Descrizione.Size = New System.Drawing.Size(663, 21)
        Me.Descrizione.TabIndex = 58
        Me.Descrizione.Text = "Cilindro serie ISO 6431 STD"
        '
        'SelArticoliVirtuale
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1136, 647)
        Me.Controls.Add(Me.Descrizione)
        Me.Controls.Add(Me.LBL02)
        Me.Controls.Add(Me.LBL01)
        Me.Controls.Add(Me.Codice10)
        Me.Controls.Add(Me.Codice9)
        Me.Controls.Add(Me.Codice0)
        Me.Controls.Add(Me.Codice8)
        Me.Controls.Add(Me.Codice7)
        Me.Controls.Add(Me.Codice6)
        Me.Controls.Add(Me.Codice5)
        Me.Controls.Add(Me.Codice4)
        Me.Controls.Add(Me.Codice3)
        Me.Controls.Add(Me.Codice2)
        Me.Controls.Add(Me.Codice1)
        Me.Controls.Add(Me.BTNannulla)
        Me.Controls.Add(Me.BTNconferma)
        Me.Controls.Add(Me.Riga)
        Me.Controls.Add(Me.panel1)
        Me.Controls.Add(Me.Icona)
        Me.Controls.Add(Me.Titolo)
        Me.Controls.Add(Me.Marchio)
        Me.Name = "SelArticoliVirtuale"
        Me.Text = "SelArticoliVirtuale"
        CType(Me.Marchio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Icona, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panel1.ResumeLayout(False)
        CType(Me.Riga, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private WithEvents Marchio As System.Windows.Forms.PictureBox
    Private WithEvents Titolo As System.Windows.Forms.Label
    Private WithEvents Icona As System.Windows.Forms.PictureBox
    Private WithEvents panel1 As System.Windows.Forms.Panel
    Private WithEvents LBLdesc10 As System.Windows.Forms.Label
    Private WithEvents LBLcodice10 As System.Windows.Forms.Label
    Private WithEvents LBLtitolo10 As System.Windows.Forms.Label
    Private WithEvents BTN10 As System.Windows.Forms.Button
    Private WithEvents LBLdesc9 As System.Windows.Forms.Label
    Private WithEvents LBLcodice9 As System.Windows.Forms.Label
    Private WithEvents LBLtitolo9 As System.Windows.Forms.Label
    Private WithEvents BTN9 As System.Windows.Forms.Button
    Private WithEvents BTN8 As System.Windows.Forms.Button
    Private WithEvents BTN7 As System.Windows.Forms.Button
    Private WithEvents BTN6 As System.Windows.Forms.Button
    Private WithEvents BTN5 As System.Windows.Forms.Button
    Private WithEvents BTN4 As System.Windows.Forms.Button
    Private WithEvents BTN3 As System.Windows.Forms.Button
    Private WithEvents BTN2 As System.Windows.Forms.Button
    Private WithEvents BTN1 As System.Windows.Forms.Button
    Private WithEvents LBLdesc8 As System.Windows.Forms.Label
    Private WithEvents LBLdesc7 As System.Windows.Forms.Label
    Private WithEvents LBLdesc6 As System.Windows.Forms.Label
    Private WithEvents LBLdesc5 As System.Windows.Forms.Label
    Private WithEvents LBLdesc4 As System.Windows.Forms.Label
    Private WithEvents LBLdesc3 As System.Windows.Forms.Label
    Private WithEvents LBLdesc2 As System.Windows.Forms.Label
    Private WithEvents LBLdesc1 As System.Windows.Forms.Label
    Private WithEvents LBLcodice8 As System.Windows.Forms.Label
    Private WithEvents LBLtitolo8 As System.Windows.Forms.Label
    Private WithEvents LBLcodice7 As System.Windows.Forms.Label
    Private WithEvents LBLtitolo7 As System.Windows.Forms.Label
    Private WithEvents LBLcodice6 As System.Windows.Forms.Label
    Private WithEvents LBLtitolo6 As System.Windows.Forms.Label
    Private WithEvents LBLcodice5 As System.Windows.Forms.Label
    Private WithEvents LBLtitolo5 As System.Windows.Forms.Label
    Private WithEvents LBLcodice4 As System.Windows.Forms.Label
    Private WithEvents LBLtitolo4 As System.Windows.Forms.Label
    Private WithEvents LBLcodice3 As System.Windows.Forms.Label
    Private WithEvents LBLtitolo3 As System.Windows.Forms.Label
    Private WithEvents LBLcodice2 As System.Windows.Forms.Label
    Private WithEvents LBLtitolo2 As System.Windows.Forms.Label
    Private WithEvents LBLcodice1 As System.Windows.Forms.Label
    Private WithEvents LBLtitolo1 As System.Windows.Forms.Label
    Private WithEvents Riga As System.Windows.Forms.PictureBox
    Private WithEvents BTNannulla As System.Windows.Forms.Button
    Private WithEvents BTNconferma As System.Windows.Forms.Button
    Private WithEvents Codice10 As System.Windows.Forms.Label
    Private WithEvents Codice9 As System.Windows.Forms.Label
    Private WithEvents Codice0 As System.Windows.Forms.Label
    Private WithEvents Codice8 As System.Windows.Forms.Label
    Private WithEvents Codice7 As System.Windows.Forms.Label
    Private WithEvents Codice6 As System.Windows.Forms.Label
    Private WithEvents Codice5 As System.Windows.Forms.Label
    Private WithEvents Codice4 As System.Windows.Forms.Label
    Private WithEvents Codice3 As System.Windows.Forms.Label
    Private WithEvents Codice2 As System.Windows.Forms.Label
    Private WithEvents Codice1 As System.Windows.Forms.Label
    Private WithEvents LBL01 As System.Windows.Forms.Label
    Private WithEvents LBL02 As System.Windows.Forms.Label
    Private WithEvents Descrizione As System.Windows.Forms.Label
End Class
