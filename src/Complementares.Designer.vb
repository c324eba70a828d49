<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Complementares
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Complementares))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Lista = New System.Windows.Forms.ListView
        Me.ImgConfirmar = New System.Windows.Forms.PictureBox
        Me.ImgDown = New System.Windows.Forms.PictureBox
        Me.ImgUp = New System.Windows.Forms.PictureBox
        Me.ImgBack = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.Lista)
        Me.Panel1.Controls.Add(Me.ImgConfirmar)
        Me.Panel1.Controls.Add(Me.ImgDown)
        Me.Panel1.Controls.Add(Me.ImgUp)
        Me.Panel1.Controls.Add(Me.ImgBack)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(240, 294)
        '
        'Lista
        '
        Me.Lista.CheckBoxes = True
        Me.Lista.Columns.Add(Me.ColumnHeader1)
        Me.Lista.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular)
        Me.Lista.FullRowSelect = True
        Me.Lista.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.Lista.Location = New System.Drawing.Point(2, 53)
        Me.Lista.Name = "Lista"
        Me.Lista.Size = New System.Drawing.Size(175, 238)
        Me.Lista.TabIndex = 109
        Me.Lista.View = System.Windows.Forms.View.Details
        '
        'ImgConfirmar
        '
        Me.ImgConfirmar.Image = CType(resources.GetObject("ImgConfirmar.Image"), System.Drawing.Image)
        Me.ImgConfirmar.Location = New System.Drawing.Point(181, 234)
        Me.ImgConfirmar.Name = "ImgConfirmar"
        Me.ImgConfirmar.Size = New System.Drawing.Size(56, 57)
        Me.ImgConfirmar.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.ImgConfirmar.Visible = False
        '
        'ImgDown
        '
        Me.ImgDown.Image = CType(resources.GetObject("ImgDown.Image"), System.Drawing.Image)
        Me.ImgDown.Location = New System.Drawing.Point(181, 151)
        Me.ImgDown.Name = "ImgDown"
        Me.ImgDown.Size = New System.Drawing.Size(56, 57)
        Me.ImgDown.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.ImgDown.Visible = False
        '
        'ImgUp
        '
        Me.ImgUp.Image = CType(resources.GetObject("ImgUp.Image"), System.Drawing.Image)
        Me.ImgUp.Location = New System.Drawing.Point(181, 93)
        Me.ImgUp.Name = "ImgUp"
        Me.ImgUp.Size = New System.Drawing.Size(56, 57)
        Me.ImgUp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.ImgUp.Visible = False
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
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(6, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(169, 42)
        Me.Label1.Text = "Produtos Complementares"
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Descrição"
        Me.ColumnHeader1.Width = 167
        '
        'Complementares
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(638, 455)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "Complementares"
        Me.Text = "Complementares"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ImgDown As System.Windows.Forms.PictureBox
    Friend WithEvents ImgUp As System.Windows.Forms.PictureBox
    Friend WithEvents ImgBack As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ImgConfirmar As System.Windows.Forms.PictureBox
    Friend WithEvents Lista As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
End Class
