<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Familias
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Familias))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Button6 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.ImgBack = New System.Windows.Forms.PictureBox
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
        Me.Panel1.Controls.Add(Me.ImgBack)
        Me.Panel1.Controls.Add(Me.Button6)
        Me.Panel1.Controls.Add(Me.Button5)
        Me.Panel1.Controls.Add(Me.Button4)
        Me.Panel1.Controls.Add(Me.Button3)
        Me.Panel1.Controls.Add(Me.Button2)
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(240, 294)
        '
        'Button6
        '
        Me.Button6.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Button6.Location = New System.Drawing.Point(4, 251)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(174, 39)
        Me.Button6.TabIndex = 65
        Me.Button6.Text = "Button6"
        Me.Button6.Visible = False
        '
        'Button5
        '
        Me.Button5.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Button5.Location = New System.Drawing.Point(4, 211)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(174, 39)
        Me.Button5.TabIndex = 64
        Me.Button5.Text = "Button5"
        Me.Button5.Visible = False
        '
        'Button4
        '
        Me.Button4.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Button4.Location = New System.Drawing.Point(4, 171)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(174, 39)
        Me.Button4.TabIndex = 63
        Me.Button4.Text = "Button4"
        Me.Button4.Visible = False
        '
        'Button3
        '
        Me.Button3.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Button3.Location = New System.Drawing.Point(4, 131)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(174, 39)
        Me.Button3.TabIndex = 62
        Me.Button3.Text = "Button3"
        Me.Button3.Visible = False
        '
        'Button2
        '
        Me.Button2.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Button2.Location = New System.Drawing.Point(4, 91)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(174, 39)
        Me.Button2.TabIndex = 61
        Me.Button2.Text = "Button2"
        Me.Button2.Visible = False
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Button1.Location = New System.Drawing.Point(4, 51)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(174, 39)
        Me.Button1.TabIndex = 60
        Me.Button1.Text = "Button1"
        Me.Button1.Visible = False
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(6, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(157, 20)
        Me.Label1.Text = "Lista de Famílias"
        '
        'ImgBack
        '
        Me.ImgBack.Image = CType(resources.GetObject("ImgBack.Image"), System.Drawing.Image)
        Me.ImgBack.Location = New System.Drawing.Point(181, 3)
        Me.ImgBack.Name = "ImgBack"
        Me.ImgBack.Size = New System.Drawing.Size(56, 57)
        Me.ImgBack.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.ImgBack.Visible = False
        '
        'ImgDown
        '
        Me.ImgDown.Image = CType(resources.GetObject("ImgDown.Image"), System.Drawing.Image)
        Me.ImgDown.Location = New System.Drawing.Point(181, 193)
        Me.ImgDown.Name = "ImgDown"
        Me.ImgDown.Size = New System.Drawing.Size(56, 97)
        Me.ImgDown.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.ImgDown.Visible = False
        '
        'ImgUp
        '
        Me.ImgUp.Image = CType(resources.GetObject("ImgUp.Image"), System.Drawing.Image)
        Me.ImgUp.Location = New System.Drawing.Point(181, 90)
        Me.ImgUp.Name = "ImgUp"
        Me.ImgUp.Size = New System.Drawing.Size(56, 97)
        Me.ImgUp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.ImgUp.Visible = False
        '
        'Familias
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(638, 455)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "Familias"
        Me.Text = "Familias"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents ImgBack As System.Windows.Forms.PictureBox
    Friend WithEvents ImgDown As System.Windows.Forms.PictureBox
    Friend WithEvents ImgUp As System.Windows.Forms.PictureBox
End Class
