<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Opcoes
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Opcoes))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.ImgOK = New System.Windows.Forms.PictureBox
        Me.ImgBack = New System.Windows.Forms.PictureBox
        Me.Target = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Prod = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Posto = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.posto_input = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Teclado = New Microsoft.WindowsCE.Forms.InputPanel(Me.components)
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.ImgOK)
        Me.Panel1.Controls.Add(Me.ImgBack)
        Me.Panel1.Controls.Add(Me.Target)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Prod)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Posto)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.posto_input)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(238, 269)
        '
        'ImgOK
        '
        Me.ImgOK.Image = CType(resources.GetObject("ImgOK.Image"), System.Drawing.Image)
        Me.ImgOK.Location = New System.Drawing.Point(178, 216)
        Me.ImgOK.Name = "ImgOK"
        Me.ImgOK.Size = New System.Drawing.Size(57, 50)
        Me.ImgOK.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.ImgOK.Visible = False
        '
        'ImgBack
        '
        Me.ImgBack.Image = CType(resources.GetObject("ImgBack.Image"), System.Drawing.Image)
        Me.ImgBack.Location = New System.Drawing.Point(3, 216)
        Me.ImgBack.Name = "ImgBack"
        Me.ImgBack.Size = New System.Drawing.Size(48, 50)
        Me.ImgBack.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.ImgBack.Visible = False
        '
        'Target
        '
        Me.Target.Items.Add("Perguntar")
        Me.Target.Items.Add("Mesas")
        Me.Target.Items.Add("Cartões")
        Me.Target.Location = New System.Drawing.Point(155, 122)
        Me.Target.Name = "Target"
        Me.Target.Size = New System.Drawing.Size(79, 23)
        Me.Target.TabIndex = 41
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(3, 123)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(146, 20)
        Me.Label2.Text = "Área de Serviço"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(3, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(122, 20)
        Me.Label1.Text = "Configuração"
        '
        'Prod
        '
        Me.Prod.Items.Add("1")
        Me.Prod.Items.Add("2")
        Me.Prod.Location = New System.Drawing.Point(164, 95)
        Me.Prod.Name = "Prod"
        Me.Prod.Size = New System.Drawing.Size(70, 23)
        Me.Prod.TabIndex = 33
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(2, 96)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(169, 20)
        Me.Label6.Text = "Nº de Colunas de Produtos"
        '
        'Posto
        '
        Me.Posto.Location = New System.Drawing.Point(164, 67)
        Me.Posto.Name = "Posto"
        Me.Posto.Size = New System.Drawing.Size(70, 23)
        Me.Posto.TabIndex = 32
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(3, 70)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(157, 20)
        Me.Label5.Text = "Nº do PDA"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'posto_input
        '
        Me.posto_input.Location = New System.Drawing.Point(164, 39)
        Me.posto_input.Name = "posto_input"
        Me.posto_input.Size = New System.Drawing.Size(70, 23)
        Me.posto_input.TabIndex = 31
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(3, 43)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(157, 20)
        Me.Label4.Text = "Nº do Servidor PDA"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Opcoes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(638, 455)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "Opcoes"
        Me.Text = "Opcoes"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Prod As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Posto As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents posto_input As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Teclado As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Target As System.Windows.Forms.ComboBox
    Friend WithEvents ImgBack As System.Windows.Forms.PictureBox
    Friend WithEvents ImgOK As System.Windows.Forms.PictureBox
End Class
