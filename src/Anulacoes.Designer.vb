<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Anulacoes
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Anulacoes))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Lista = New System.Windows.Forms.ListBox
        Me.Produto = New System.Windows.Forms.Label
        Me.ImgBack = New System.Windows.Forms.PictureBox
        Me.ImgOK = New System.Windows.Forms.PictureBox
        Me.Consumo = New System.Windows.Forms.ListBox
        Me.ImgDown = New System.Windows.Forms.PictureBox
        Me.ImgUp = New System.Windows.Forms.PictureBox
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.ImgDown)
        Me.Panel1.Controls.Add(Me.ImgUp)
        Me.Panel1.Controls.Add(Me.Consumo)
        Me.Panel1.Controls.Add(Me.ImgBack)
        Me.Panel1.Controls.Add(Me.ImgOK)
        Me.Panel1.Controls.Add(Me.Lista)
        Me.Panel1.Controls.Add(Me.Produto)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(240, 294)
        '
        'Lista
        '
        Me.Lista.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Lista.Location = New System.Drawing.Point(3, 194)
        Me.Lista.Name = "Lista"
        Me.Lista.Size = New System.Drawing.Size(174, 97)
        Me.Lista.TabIndex = 107
        '
        'Produto
        '
        Me.Produto.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Produto.Location = New System.Drawing.Point(3, 6)
        Me.Produto.Name = "Produto"
        Me.Produto.Size = New System.Drawing.Size(234, 20)
        Me.Produto.Text = "Lista de Produtos"
        '
        'ImgBack
        '
        Me.ImgBack.Image = CType(resources.GetObject("ImgBack.Image"), System.Drawing.Image)
        Me.ImgBack.Location = New System.Drawing.Point(180, 29)
        Me.ImgBack.Name = "ImgBack"
        Me.ImgBack.Size = New System.Drawing.Size(57, 98)
        Me.ImgBack.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.ImgBack.Visible = False
        '
        'ImgOK
        '
        Me.ImgOK.Image = CType(resources.GetObject("ImgOK.Image"), System.Drawing.Image)
        Me.ImgOK.Location = New System.Drawing.Point(180, 194)
        Me.ImgOK.Name = "ImgOK"
        Me.ImgOK.Size = New System.Drawing.Size(57, 97)
        Me.ImgOK.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.ImgOK.Visible = False
        '
        'Consumo
        '
        Me.Consumo.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.Consumo.Location = New System.Drawing.Point(3, 29)
        Me.Consumo.Name = "Consumo"
        Me.Consumo.Size = New System.Drawing.Size(174, 98)
        Me.Consumo.TabIndex = 124
        '
        'ImgDown
        '
        Me.ImgDown.Image = CType(resources.GetObject("ImgDown.Image"), System.Drawing.Image)
        Me.ImgDown.Location = New System.Drawing.Point(93, 132)
        Me.ImgDown.Name = "ImgDown"
        Me.ImgDown.Size = New System.Drawing.Size(84, 57)
        Me.ImgDown.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.ImgDown.Visible = False
        '
        'ImgUp
        '
        Me.ImgUp.Image = CType(resources.GetObject("ImgUp.Image"), System.Drawing.Image)
        Me.ImgUp.Location = New System.Drawing.Point(3, 132)
        Me.ImgUp.Name = "ImgUp"
        Me.ImgUp.Size = New System.Drawing.Size(84, 57)
        Me.ImgUp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.ImgUp.Visible = False
        '
        'Anulacoes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(638, 455)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Anulacoes"
        Me.Text = "Anulacoes"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Lista As System.Windows.Forms.ListBox
    Friend WithEvents Produto As System.Windows.Forms.Label
    Friend WithEvents Consumo As System.Windows.Forms.ListBox
    Friend WithEvents ImgBack As System.Windows.Forms.PictureBox
    Friend WithEvents ImgOK As System.Windows.Forms.PictureBox
    Friend WithEvents ImgDown As System.Windows.Forms.PictureBox
    Friend WithEvents ImgUp As System.Windows.Forms.PictureBox
End Class
