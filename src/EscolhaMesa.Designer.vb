<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EscolhaMesa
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EscolhaMesa))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.Mesa = New System.Windows.Forms.PictureBox
        Me.Numero = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Button13 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button7 = New System.Windows.Forms.Button
        Me.Button9 = New System.Windows.Forms.Button
        Me.Button11 = New System.Windows.Forms.Button
        Me.Button14 = New System.Windows.Forms.Button
        Me.Button12 = New System.Windows.Forms.Button
        Me.Button10 = New System.Windows.Forms.Button
        Me.Button8 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.ImgLista = New System.Windows.Forms.PictureBox
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.ImgLista)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.PictureBox4)
        Me.Panel1.Controls.Add(Me.PictureBox3)
        Me.Panel1.Controls.Add(Me.Mesa)
        Me.Panel1.Controls.Add(Me.Numero)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Button13)
        Me.Panel1.Controls.Add(Me.Button4)
        Me.Panel1.Controls.Add(Me.Button5)
        Me.Panel1.Controls.Add(Me.Button7)
        Me.Panel1.Controls.Add(Me.Button9)
        Me.Panel1.Controls.Add(Me.Button11)
        Me.Panel1.Controls.Add(Me.Button14)
        Me.Panel1.Controls.Add(Me.Button12)
        Me.Panel1.Controls.Add(Me.Button10)
        Me.Panel1.Controls.Add(Me.Button8)
        Me.Panel1.Controls.Add(Me.Button6)
        Me.Panel1.Controls.Add(Me.Button3)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(240, 294)
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 22.0!, System.Drawing.FontStyle.Regular)
        Me.Label2.Location = New System.Drawing.Point(3, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 42)
        Me.Label2.Text = "Nº"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(180, 216)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(57, 75)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox4.Visible = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(180, 135)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(57, 75)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox3.Visible = False
        '
        'Mesa
        '
        Me.Mesa.Image = CType(resources.GetObject("Mesa.Image"), System.Drawing.Image)
        Me.Mesa.Location = New System.Drawing.Point(182, 7)
        Me.Mesa.Name = "Mesa"
        Me.Mesa.Size = New System.Drawing.Size(48, 48)
        Me.Mesa.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Mesa.Visible = False
        '
        'Numero
        '
        Me.Numero.Font = New System.Drawing.Font("Tahoma", 22.0!, System.Drawing.FontStyle.Regular)
        Me.Numero.Location = New System.Drawing.Point(62, 32)
        Me.Numero.Name = "Numero"
        Me.Numero.Size = New System.Drawing.Size(110, 42)
        Me.Numero.TabIndex = 56
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(3, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(145, 20)
        Me.Label1.Text = "Escolha a Mesa"
        '
        'Button13
        '
        Me.Button13.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        Me.Button13.Location = New System.Drawing.Point(3, 243)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(53, 48)
        Me.Button13.TabIndex = 51
        Me.Button13.Text = "C"
        '
        'Button4
        '
        Me.Button4.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        Me.Button4.Location = New System.Drawing.Point(121, 243)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(53, 48)
        Me.Button4.TabIndex = 50
        Me.Button4.Text = "<"
        '
        'Button5
        '
        Me.Button5.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        Me.Button5.Location = New System.Drawing.Point(62, 243)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(53, 48)
        Me.Button5.TabIndex = 49
        Me.Button5.Text = "0"
        '
        'Button7
        '
        Me.Button7.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        Me.Button7.Location = New System.Drawing.Point(121, 189)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(53, 48)
        Me.Button7.TabIndex = 48
        Me.Button7.Text = "9"
        '
        'Button9
        '
        Me.Button9.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        Me.Button9.Location = New System.Drawing.Point(62, 189)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(53, 48)
        Me.Button9.TabIndex = 47
        Me.Button9.Text = "8"
        '
        'Button11
        '
        Me.Button11.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        Me.Button11.Location = New System.Drawing.Point(3, 189)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(53, 48)
        Me.Button11.TabIndex = 46
        Me.Button11.Text = "7"
        '
        'Button14
        '
        Me.Button14.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        Me.Button14.Location = New System.Drawing.Point(121, 135)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(53, 48)
        Me.Button14.TabIndex = 45
        Me.Button14.Text = "6"
        '
        'Button12
        '
        Me.Button12.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        Me.Button12.Location = New System.Drawing.Point(62, 135)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(53, 48)
        Me.Button12.TabIndex = 43
        Me.Button12.Text = "5"
        '
        'Button10
        '
        Me.Button10.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        Me.Button10.Location = New System.Drawing.Point(3, 135)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(53, 48)
        Me.Button10.TabIndex = 42
        Me.Button10.Text = "4"
        '
        'Button8
        '
        Me.Button8.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        Me.Button8.Location = New System.Drawing.Point(121, 81)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(53, 48)
        Me.Button8.TabIndex = 41
        Me.Button8.Text = "3"
        '
        'Button6
        '
        Me.Button6.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        Me.Button6.Location = New System.Drawing.Point(62, 81)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(53, 48)
        Me.Button6.TabIndex = 40
        Me.Button6.Text = "2"
        '
        'Button3
        '
        Me.Button3.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        Me.Button3.Location = New System.Drawing.Point(3, 81)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(53, 48)
        Me.Button3.TabIndex = 39
        Me.Button3.Text = "1"
        '
        'ImgLista
        '
        Me.ImgLista.Image = CType(resources.GetObject("ImgLista.Image"), System.Drawing.Image)
        Me.ImgLista.Location = New System.Drawing.Point(180, 72)
        Me.ImgLista.Name = "ImgLista"
        Me.ImgLista.Size = New System.Drawing.Size(56, 57)
        Me.ImgLista.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.ImgLista.Visible = False
        '
        'EscolhaMesa
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(638, 455)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.Name = "EscolhaMesa"
        Me.Text = "EscolhaMesa"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Numero As System.Windows.Forms.TextBox
    Friend WithEvents Mesa As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents ImgLista As System.Windows.Forms.PictureBox
End Class
