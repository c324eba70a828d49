<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProdList
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ProdList))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ImgSearch = New System.Windows.Forms.PictureBox()
        Me.ImgDelete = New System.Windows.Forms.PictureBox()
        Me.ImgFamilias = New System.Windows.Forms.PictureBox()
        Me.ImgOpcoes = New System.Windows.Forms.PictureBox()
        Me.ImgEnter = New System.Windows.Forms.PictureBox()
        Me.Teclado = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.Produtos = New System.Windows.Forms.ListBox()
        Me.NomeProd = New System.Windows.Forms.Label()
        Me.qtd = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.codprod = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.codigos = New System.Windows.Forms.ListBox()
        Me.qtds = New System.Windows.Forms.ListBox()
        Me.Kbd = New System.Windows.Forms.Panel()
        Me.Teclado2 = New System.Windows.Forms.PictureBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.ImgConfirmar = New System.Windows.Forms.PictureBox()
        Me.PanelOpcoes = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ImgQtd = New System.Windows.Forms.PictureBox()
        Me.ImgComentarios = New System.Windows.Forms.PictureBox()
        Me.Panel1.SuspendLayout()
        Me.Kbd.SuspendLayout()
        Me.PanelOpcoes.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.ImgSearch)
        Me.Panel1.Controls.Add(Me.ImgDelete)
        Me.Panel1.Controls.Add(Me.ImgFamilias)
        Me.Panel1.Controls.Add(Me.ImgOpcoes)
        Me.Panel1.Controls.Add(Me.ImgEnter)
        Me.Panel1.Controls.Add(Me.Teclado)
        Me.Panel1.Controls.Add(Me.PictureBox3)
        Me.Panel1.Controls.Add(Me.Produtos)
        Me.Panel1.Controls.Add(Me.NomeProd)
        Me.Panel1.Controls.Add(Me.qtd)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.codprod)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(240, 294)
        '
        'ImgSearch
        '
        Me.ImgSearch.Image = CType(resources.GetObject("ImgSearch.Image"), System.Drawing.Image)
        Me.ImgSearch.Location = New System.Drawing.Point(130, 37)
        Me.ImgSearch.Name = "ImgSearch"
        Me.ImgSearch.Size = New System.Drawing.Size(23, 23)
        Me.ImgSearch.Visible = False
        '
        'ImgDelete
        '
        Me.ImgDelete.Image = CType(resources.GetObject("ImgDelete.Image"), System.Drawing.Image)
        Me.ImgDelete.Location = New System.Drawing.Point(186, 235)
        Me.ImgDelete.Name = "ImgDelete"
        Me.ImgDelete.Size = New System.Drawing.Size(51, 57)
        Me.ImgDelete.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.ImgDelete.Visible = False
        '
        'ImgFamilias
        '
        Me.ImgFamilias.Image = CType(resources.GetObject("ImgFamilias.Image"), System.Drawing.Image)
        Me.ImgFamilias.Location = New System.Drawing.Point(186, 119)
        Me.ImgFamilias.Name = "ImgFamilias"
        Me.ImgFamilias.Size = New System.Drawing.Size(51, 57)
        Me.ImgFamilias.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.ImgFamilias.Visible = False
        '
        'ImgOpcoes
        '
        Me.ImgOpcoes.Image = CType(resources.GetObject("ImgOpcoes.Image"), System.Drawing.Image)
        Me.ImgOpcoes.Location = New System.Drawing.Point(186, 177)
        Me.ImgOpcoes.Name = "ImgOpcoes"
        Me.ImgOpcoes.Size = New System.Drawing.Size(51, 57)
        Me.ImgOpcoes.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.ImgOpcoes.Visible = False
        '
        'ImgEnter
        '
        Me.ImgEnter.Image = CType(resources.GetObject("ImgEnter.Image"), System.Drawing.Image)
        Me.ImgEnter.Location = New System.Drawing.Point(186, 61)
        Me.ImgEnter.Name = "ImgEnter"
        Me.ImgEnter.Size = New System.Drawing.Size(51, 57)
        Me.ImgEnter.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.ImgEnter.Visible = False
        '
        'Teclado
        '
        Me.Teclado.Image = CType(resources.GetObject("Teclado.Image"), System.Drawing.Image)
        Me.Teclado.Location = New System.Drawing.Point(57, 251)
        Me.Teclado.Name = "Teclado"
        Me.Teclado.Size = New System.Drawing.Size(74, 43)
        Me.Teclado.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.Teclado.Visible = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(186, 3)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(51, 57)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox3.Visible = False
        '
        'Produtos
        '
        Me.Produtos.Location = New System.Drawing.Point(3, 116)
        Me.Produtos.Name = "Produtos"
        Me.Produtos.Size = New System.Drawing.Size(177, 130)
        Me.Produtos.TabIndex = 52
        '
        'NomeProd
        '
        Me.NomeProd.Location = New System.Drawing.Point(8, 64)
        Me.NomeProd.Name = "NomeProd"
        Me.NomeProd.Size = New System.Drawing.Size(172, 20)
        Me.NomeProd.Text = "< nenhum seleccionado >"
        Me.NomeProd.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'qtd
        '
        Me.qtd.Location = New System.Drawing.Point(63, 87)
        Me.qtd.Name = "qtd"
        Me.qtd.Size = New System.Drawing.Size(33, 23)
        Me.qtd.TabIndex = 16
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(26, 89)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(33, 20)
        Me.Label2.Text = "Qtd"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 40)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(55, 20)
        Me.Label4.Text = "Produto"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'codprod
        '
        Me.codprod.Location = New System.Drawing.Point(63, 37)
        Me.codprod.Name = "codprod"
        Me.codprod.Size = New System.Drawing.Size(61, 23)
        Me.codprod.TabIndex = 11
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label1.Location = New System.Drawing.Point(6, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(154, 20)
        Me.Label1.Text = "Lista de Produtos"
        '
        'codigos
        '
        Me.codigos.Location = New System.Drawing.Point(314, 180)
        Me.codigos.Name = "codigos"
        Me.codigos.Size = New System.Drawing.Size(23, 50)
        Me.codigos.TabIndex = 1
        Me.codigos.Visible = False
        '
        'qtds
        '
        Me.qtds.Location = New System.Drawing.Point(375, 187)
        Me.qtds.Name = "qtds"
        Me.qtds.Size = New System.Drawing.Size(29, 50)
        Me.qtds.TabIndex = 2
        Me.qtds.Visible = False
        '
        'Kbd
        '
        Me.Kbd.BackColor = System.Drawing.Color.White
        Me.Kbd.Controls.Add(Me.Teclado2)
        Me.Kbd.Controls.Add(Me.Button4)
        Me.Kbd.Controls.Add(Me.Button13)
        Me.Kbd.Controls.Add(Me.Button5)
        Me.Kbd.Controls.Add(Me.Button7)
        Me.Kbd.Controls.Add(Me.Button9)
        Me.Kbd.Controls.Add(Me.Button11)
        Me.Kbd.Controls.Add(Me.Button14)
        Me.Kbd.Controls.Add(Me.Button12)
        Me.Kbd.Controls.Add(Me.Button10)
        Me.Kbd.Controls.Add(Me.Button8)
        Me.Kbd.Controls.Add(Me.Button6)
        Me.Kbd.Controls.Add(Me.Button3)
        Me.Kbd.Location = New System.Drawing.Point(0, 295)
        Me.Kbd.Name = "Kbd"
        Me.Kbd.Size = New System.Drawing.Size(180, 178)
        Me.Kbd.Visible = False
        '
        'Teclado2
        '
        Me.Teclado2.Image = CType(resources.GetObject("Teclado2.Image"), System.Drawing.Image)
        Me.Teclado2.Location = New System.Drawing.Point(53, 0)
        Me.Teclado2.Name = "Teclado2"
        Me.Teclado2.Size = New System.Drawing.Size(74, 42)
        Me.Teclado2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.Teclado2.Visible = False
        '
        'Button4
        '
        Me.Button4.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold)
        Me.Button4.Location = New System.Drawing.Point(120, 144)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(60, 34)
        Me.Button4.TabIndex = 60
        Me.Button4.Text = "<"
        '
        'Button13
        '
        Me.Button13.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold)
        Me.Button13.Location = New System.Drawing.Point(0, 144)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(60, 34)
        Me.Button13.TabIndex = 59
        Me.Button13.Text = "C"
        '
        'Button5
        '
        Me.Button5.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Regular)
        Me.Button5.Location = New System.Drawing.Point(60, 144)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(60, 34)
        Me.Button5.TabIndex = 58
        Me.Button5.Text = "0"
        '
        'Button7
        '
        Me.Button7.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Regular)
        Me.Button7.Location = New System.Drawing.Point(120, 110)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(60, 34)
        Me.Button7.TabIndex = 57
        Me.Button7.Text = "9"
        '
        'Button9
        '
        Me.Button9.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Regular)
        Me.Button9.Location = New System.Drawing.Point(60, 110)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(60, 34)
        Me.Button9.TabIndex = 56
        Me.Button9.Text = "8"
        '
        'Button11
        '
        Me.Button11.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Regular)
        Me.Button11.Location = New System.Drawing.Point(0, 110)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(60, 34)
        Me.Button11.TabIndex = 55
        Me.Button11.Text = "7"
        '
        'Button14
        '
        Me.Button14.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Regular)
        Me.Button14.Location = New System.Drawing.Point(120, 76)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(60, 34)
        Me.Button14.TabIndex = 54
        Me.Button14.Text = "6"
        '
        'Button12
        '
        Me.Button12.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Regular)
        Me.Button12.Location = New System.Drawing.Point(60, 76)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(60, 34)
        Me.Button12.TabIndex = 53
        Me.Button12.Text = "5"
        '
        'Button10
        '
        Me.Button10.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Regular)
        Me.Button10.Location = New System.Drawing.Point(0, 76)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(60, 34)
        Me.Button10.TabIndex = 52
        Me.Button10.Text = "4"
        '
        'Button8
        '
        Me.Button8.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Regular)
        Me.Button8.Location = New System.Drawing.Point(120, 42)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(60, 34)
        Me.Button8.TabIndex = 51
        Me.Button8.Text = "3"
        '
        'Button6
        '
        Me.Button6.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Regular)
        Me.Button6.Location = New System.Drawing.Point(60, 42)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(60, 34)
        Me.Button6.TabIndex = 50
        Me.Button6.Text = "2"
        '
        'Button3
        '
        Me.Button3.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Regular)
        Me.Button3.Location = New System.Drawing.Point(0, 42)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(60, 34)
        Me.Button3.TabIndex = 49
        Me.Button3.Text = "1"
        '
        'ImgConfirmar
        '
        Me.ImgConfirmar.Image = CType(resources.GetObject("ImgConfirmar.Image"), System.Drawing.Image)
        Me.ImgConfirmar.Location = New System.Drawing.Point(314, 50)
        Me.ImgConfirmar.Name = "ImgConfirmar"
        Me.ImgConfirmar.Size = New System.Drawing.Size(51, 58)
        Me.ImgConfirmar.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.ImgConfirmar.Visible = False
        '
        'PanelOpcoes
        '
        Me.PanelOpcoes.BackColor = System.Drawing.Color.White
        Me.PanelOpcoes.Controls.Add(Me.Label3)
        Me.PanelOpcoes.Controls.Add(Me.ImgQtd)
        Me.PanelOpcoes.Controls.Add(Me.ImgComentarios)
        Me.PanelOpcoes.Location = New System.Drawing.Point(243, 116)
        Me.PanelOpcoes.Name = "PanelOpcoes"
        Me.PanelOpcoes.Size = New System.Drawing.Size(177, 178)
        Me.PanelOpcoes.Visible = False
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label3.Location = New System.Drawing.Point(3, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(171, 20)
        Me.Label3.Text = "Opções Adicionais"
        '
        'ImgQtd
        '
        Me.ImgQtd.Image = CType(resources.GetObject("ImgQtd.Image"), System.Drawing.Image)
        Me.ImgQtd.Location = New System.Drawing.Point(3, 101)
        Me.ImgQtd.Name = "ImgQtd"
        Me.ImgQtd.Size = New System.Drawing.Size(48, 48)
        Me.ImgQtd.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.ImgQtd.Visible = False
        '
        'ImgComentarios
        '
        Me.ImgComentarios.Image = CType(resources.GetObject("ImgComentarios.Image"), System.Drawing.Image)
        Me.ImgComentarios.Location = New System.Drawing.Point(3, 47)
        Me.ImgComentarios.Name = "ImgComentarios"
        Me.ImgComentarios.Size = New System.Drawing.Size(48, 48)
        Me.ImgComentarios.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.ImgComentarios.Visible = False
        '
        'ProdList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(638, 455)
        Me.Controls.Add(Me.PanelOpcoes)
        Me.Controls.Add(Me.ImgConfirmar)
        Me.Controls.Add(Me.Kbd)
        Me.Controls.Add(Me.qtds)
        Me.Controls.Add(Me.codigos)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.Name = "ProdList"
        Me.Text = "ProdList"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.Kbd.ResumeLayout(False)
        Me.PanelOpcoes.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents codprod As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents qtd As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents NomeProd As System.Windows.Forms.Label
    Friend WithEvents Produtos As System.Windows.Forms.ListBox
    Friend WithEvents codigos As System.Windows.Forms.ListBox
    Friend WithEvents qtds As System.Windows.Forms.ListBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents Kbd As System.Windows.Forms.Panel
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Teclado As System.Windows.Forms.PictureBox
    Friend WithEvents Teclado2 As System.Windows.Forms.PictureBox
    Friend WithEvents ImgEnter As System.Windows.Forms.PictureBox
    Friend WithEvents ImgOpcoes As System.Windows.Forms.PictureBox
    Friend WithEvents ImgConfirmar As System.Windows.Forms.PictureBox
    Friend WithEvents ImgFamilias As System.Windows.Forms.PictureBox
    Friend WithEvents ImgDelete As System.Windows.Forms.PictureBox
    Friend WithEvents ImgSearch As System.Windows.Forms.PictureBox
    Friend WithEvents PanelOpcoes As System.Windows.Forms.Panel
    Friend WithEvents ImgComentarios As System.Windows.Forms.PictureBox
    Friend WithEvents ImgQtd As System.Windows.Forms.PictureBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
