<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Comentarios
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Comentarios))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Sem = New System.Windows.Forms.Button
        Me.Com = New System.Windows.Forms.Button
        Me.ImgOK = New System.Windows.Forms.PictureBox
        Me.ImgFront = New System.Windows.Forms.PictureBox
        Me.Lista = New System.Windows.Forms.ListBox
        Me.ImgDown = New System.Windows.Forms.PictureBox
        Me.ImgUp = New System.Windows.Forms.PictureBox
        Me.ImgBack = New System.Windows.Forms.PictureBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Produto = New System.Windows.Forms.Label
        Me.ImgMesa = New System.Windows.Forms.PictureBox
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.Sem)
        Me.Panel1.Controls.Add(Me.Com)
        Me.Panel1.Controls.Add(Me.ImgOK)
        Me.Panel1.Controls.Add(Me.ImgFront)
        Me.Panel1.Controls.Add(Me.Lista)
        Me.Panel1.Controls.Add(Me.ImgDown)
        Me.Panel1.Controls.Add(Me.ImgUp)
        Me.Panel1.Controls.Add(Me.ImgBack)
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Controls.Add(Me.Produto)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(240, 294)
        '
        'Sem
        '
        Me.Sem.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Sem.Location = New System.Drawing.Point(93, 85)
        Me.Sem.Name = "Sem"
        Me.Sem.Size = New System.Drawing.Size(84, 27)
        Me.Sem.TabIndex = 113
        Me.Sem.Text = "Sem"
        Me.Sem.Visible = False
        '
        'Com
        '
        Me.Com.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Com.Location = New System.Drawing.Point(3, 85)
        Me.Com.Name = "Com"
        Me.Com.Size = New System.Drawing.Size(84, 27)
        Me.Com.TabIndex = 112
        Me.Com.Text = "Com"
        Me.Com.Visible = False
        '
        'ImgOK
        '
        Me.ImgOK.Image = CType(resources.GetObject("ImgOK.Image"), System.Drawing.Image)
        Me.ImgOK.Location = New System.Drawing.Point(181, 236)
        Me.ImgOK.Name = "ImgOK"
        Me.ImgOK.Size = New System.Drawing.Size(56, 55)
        Me.ImgOK.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.ImgOK.Visible = False
        '
        'ImgFront
        '
        Me.ImgFront.Image = CType(resources.GetObject("ImgFront.Image"), System.Drawing.Image)
        Me.ImgFront.Location = New System.Drawing.Point(187, 31)
        Me.ImgFront.Name = "ImgFront"
        Me.ImgFront.Size = New System.Drawing.Size(50, 48)
        Me.ImgFront.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.ImgFront.Visible = False
        '
        'Lista
        '
        Me.Lista.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Lista.Location = New System.Drawing.Point(3, 118)
        Me.Lista.Name = "Lista"
        Me.Lista.Size = New System.Drawing.Size(174, 173)
        Me.Lista.TabIndex = 107
        '
        'ImgDown
        '
        Me.ImgDown.Image = CType(resources.GetObject("ImgDown.Image"), System.Drawing.Image)
        Me.ImgDown.Location = New System.Drawing.Point(181, 177)
        Me.ImgDown.Name = "ImgDown"
        Me.ImgDown.Size = New System.Drawing.Size(56, 57)
        Me.ImgDown.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.ImgDown.Visible = False
        '
        'ImgUp
        '
        Me.ImgUp.Image = CType(resources.GetObject("ImgUp.Image"), System.Drawing.Image)
        Me.ImgUp.Location = New System.Drawing.Point(181, 119)
        Me.ImgUp.Name = "ImgUp"
        Me.ImgUp.Size = New System.Drawing.Size(56, 57)
        Me.ImgUp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.ImgUp.Visible = False
        '
        'ImgBack
        '
        Me.ImgBack.Image = CType(resources.GetObject("ImgBack.Image"), System.Drawing.Image)
        Me.ImgBack.Location = New System.Drawing.Point(3, 31)
        Me.ImgBack.Name = "ImgBack"
        Me.ImgBack.Size = New System.Drawing.Size(50, 48)
        Me.ImgBack.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.ImgBack.Visible = False
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Button1.Location = New System.Drawing.Point(59, 31)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(122, 48)
        Me.Button1.TabIndex = 60
        Me.Button1.Text = "Button1"
        Me.Button1.Visible = False
        '
        'Produto
        '
        Me.Produto.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Produto.Location = New System.Drawing.Point(6, 6)
        Me.Produto.Name = "Produto"
        Me.Produto.Size = New System.Drawing.Size(157, 20)
        Me.Produto.Text = "Lista de Produtos"
        '
        'ImgMesa
        '
        Me.ImgMesa.Image = CType(resources.GetObject("ImgMesa.Image"), System.Drawing.Image)
        Me.ImgMesa.Location = New System.Drawing.Point(291, 199)
        Me.ImgMesa.Name = "ImgMesa"
        Me.ImgMesa.Size = New System.Drawing.Size(56, 57)
        Me.ImgMesa.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.ImgMesa.Visible = False
        '
        'Comentarios
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(638, 455)
        Me.Controls.Add(Me.ImgMesa)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Comentarios"
        Me.Text = "Comentarios"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ImgDown As System.Windows.Forms.PictureBox
    Friend WithEvents ImgUp As System.Windows.Forms.PictureBox
    Friend WithEvents ImgBack As System.Windows.Forms.PictureBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Produto As System.Windows.Forms.Label
    Friend WithEvents Lista As System.Windows.Forms.ListBox
    Friend WithEvents ImgFront As System.Windows.Forms.PictureBox
    Friend WithEvents ImgOK As System.Windows.Forms.PictureBox
    Friend WithEvents Sem As System.Windows.Forms.Button
    Friend WithEvents Com As System.Windows.Forms.Button
    Friend WithEvents ImgMesa As System.Windows.Forms.PictureBox
End Class
