<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EscolhaDoc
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EscolhaDoc))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Numerario = New System.Windows.Forms.RadioButton
        Me.Multibanco = New System.Windows.Forms.RadioButton
        Me.CartaoCredito = New System.Windows.Forms.RadioButton
        Me.VendaDinheiro = New System.Windows.Forms.CheckBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Numerario)
        Me.Panel1.Controls.Add(Me.Multibanco)
        Me.Panel1.Controls.Add(Me.CartaoCredito)
        Me.Panel1.Controls.Add(Me.VendaDinheiro)
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Controls.Add(Me.Button2)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(240, 294)
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(3, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(48, 48)
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(57, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(178, 20)
        Me.Label1.Text = "Conta"
        '
        'Numerario
        '
        Me.Numerario.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Numerario.Location = New System.Drawing.Point(4, 57)
        Me.Numerario.Name = "Numerario"
        Me.Numerario.Size = New System.Drawing.Size(232, 30)
        Me.Numerario.TabIndex = 1
        Me.Numerario.Text = "Numerário"
        '
        'Multibanco
        '
        Me.Multibanco.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Multibanco.Location = New System.Drawing.Point(4, 90)
        Me.Multibanco.Name = "Multibanco"
        Me.Multibanco.Size = New System.Drawing.Size(232, 30)
        Me.Multibanco.TabIndex = 2
        Me.Multibanco.Text = "Multibanco"
        '
        'CartaoCredito
        '
        Me.CartaoCredito.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.CartaoCredito.Location = New System.Drawing.Point(4, 123)
        Me.CartaoCredito.Name = "CartaoCredito"
        Me.CartaoCredito.Size = New System.Drawing.Size(232, 30)
        Me.CartaoCredito.TabIndex = 3
        Me.CartaoCredito.Text = "Cartão de Crédito"
        '
        'VendaDinheiro
        '
        Me.VendaDinheiro.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.VendaDinheiro.Location = New System.Drawing.Point(4, 160)
        Me.VendaDinheiro.Name = "VendaDinheiro"
        Me.VendaDinheiro.Size = New System.Drawing.Size(232, 30)
        Me.VendaDinheiro.TabIndex = 4
        Me.VendaDinheiro.Text = "Venda a Dinheiro"
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Button1.Location = New System.Drawing.Point(4, 196)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(114, 49)
        Me.Button1.TabIndex = 5
        Me.Button1.Text = "Confirmar"
        '
        'Button2
        '
        Me.Button2.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Button2.Location = New System.Drawing.Point(122, 196)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(114, 49)
        Me.Button2.TabIndex = 6
        Me.Button2.Text = "Voltar"
        '
        'EscolhaDoc
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(638, 455)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.Name = "EscolhaDoc"
        Me.Text = "EscolhaDoc"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Numerario As System.Windows.Forms.RadioButton
    Friend WithEvents Multibanco As System.Windows.Forms.RadioButton
    Friend WithEvents CartaoCredito As System.Windows.Forms.RadioButton
    Friend WithEvents VendaDinheiro As System.Windows.Forms.CheckBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
End Class
