''' <summary>
''' Displays help documents as PDF files in an embedded Acrobat viewer, with a tree of topics beside
''' it. On load it fills the tree with a root and localized topic nodes, nesting the output topic
''' under the actuators topic. It then opens the file named in the shared Nomefilepdf field, or a
''' default guide when that field is empty. Picking a node maps its Name (A1 to A7, with no A4) to a
''' fixed file name and builds the path as startup folder, help, then a language folder chosen from
''' Traduci.LinguaInUso. Resizing keeps the viewer at 60% of the form's width and 90% of its height.
''' </summary>
Public Class HelpMain
    Public Shared Nomefilepdf As String

    Private Sub HelpMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Node(10) As TreeNode

        ' Caricamento e visualizzazione file PDF
        AxAcroPDF1.Width = CInt(Me.Width * 0.6)
        AxAcroPDF1.Height = CInt(Me.Height * 0.9)
        TreeView1.Nodes.Clear()
        Node(0) = New TreeNode("EasySizer 2.1.1")
        Node(1) = New TreeNode(Traduci.DaiLingua(Traduci.Testo0151, "Note generali"))
        Node(1).Name = "A1"
        Node(1).Text = Traduci.DaiLingua(Traduci.Testo0151, "Note generali")
        Node(2) = New TreeNode(Traduci.DaiLingua(Traduci.Testo0136, "Attuatori/Distributori"))
        Node(2).Text = Traduci.DaiLingua(Traduci.Testo0136, "Attuatori/Distributori")
        Node(2).Name = "A2"
        Node(3) = New TreeNode(Traduci.DaiLingua(Traduci.Testo9999, "Output"))
        Node(3).Text = Traduci.DaiLingua(Traduci.Testo9999, "Output")
        Node(3).Name = "A3"
        Node(4) = New TreeNode(Traduci.DaiLingua(Traduci.Testo0135, "Serbatoio"))
        Node(4).Text = Traduci.DaiLingua(Traduci.Testo0135, "Serbatoio")
        Node(4).Name = "A5"
        Node(5) = New TreeNode(Traduci.DaiLingua(Traduci.Testo0141, "Serbatoio"))
        Node(5).Text = Traduci.DaiLingua(Traduci.Testo0141, "Serbatoio")
        Node(5).Name = "A6"
        Node(6) = New TreeNode(Traduci.DaiLingua(Traduci.Testo0142, "Booster"))
        Node(6).Text = Traduci.DaiLingua(Traduci.Testo0142, "Booster")
        Node(6).Name = "A7"

        '-------------------- Add all to the Parent Node -----------------
        TreeView1.Nodes.Add(Node(0))
        TreeView1.Nodes(0).Nodes.Add(Node(1))
        TreeView1.Nodes(0).Nodes.Add(Node(2))
        TreeView1.Nodes(0).Nodes.Add(Node(4))
        TreeView1.Nodes(0).Nodes.Add(Node(5))
        TreeView1.Nodes(0).Nodes.Add(Node(6))
        Node(2).Nodes.Add(Node(3))
        TreeView1.ExpandAll()

        If Nomefilepdf = "" Then
            Nomefilepdf = "easysizer2.1.1.pdf"
        End If

        Dim vernote As String = "Italiano1"
        Select Case Traduci.LinguaInUso
            Case "It"
                vernote = "Italiano"
            Case "En"
                vernote = "Inglese"
        End Select

        Nomefilepdf = Application.StartupPath + "\\help\\" + vernote + "\" + Nomefilepdf
        AxAcroPDF1.src = Nomefilepdf
        Me.Refresh()
    End Sub

    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        Dim vernote As String

        vernote = "Italiano"
        Select Case Traduci.LinguaInUso
            Case "It"
                vernote = "Italiano"
            Case "En"
                vernote = "Inglese"
        End Select

        Select Case e.Node.Name

            Case "A1"
                Nomefilepdf = Application.StartupPath + "\\help\\" + vernote + "\easysizer2.1.1.pdf"
                AxAcroPDF1.src = Nomefilepdf
                Me.Refresh()
            Case "A2"
                Nomefilepdf = Application.StartupPath + "\\help\\" + vernote + "\attuatori.pdf"
                AxAcroPDF1.src = Nomefilepdf
                Me.Refresh()
            Case "A3"
                Nomefilepdf = Application.StartupPath + "\\help\\" + vernote + "\output.pdf"
                AxAcroPDF1.src = Nomefilepdf
                Me.Refresh()
            Case "A5"
                Nomefilepdf = Application.StartupPath + "\\help\\" + vernote + "\gruppi.pdf"
                AxAcroPDF1.src = Nomefilepdf
                Me.Refresh()
            Case "A6"
                Nomefilepdf = Application.StartupPath + "\\help\\" + vernote + "\serbatoi.pdf"
                AxAcroPDF1.src = Nomefilepdf
                Me.Refresh()
            Case "A7"
                Nomefilepdf = Application.StartupPath + "\\help\\" + vernote + "\booster.pdf"
                AxAcroPDF1.src = Nomefilepdf
                Me.Refresh()

        End Select
    End Sub

    Private Sub HelpMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        AxAcroPDF1.Width = CInt(Me.Width * 0.6)
        AxAcroPDF1.Height = CInt(Me.Height * 0.9)
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Me.Close()
    End Sub
End Class
