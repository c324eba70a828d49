<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Consulta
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Consulta))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.ImgTransf = New System.Windows.Forms.PictureBox
        Me.ImgPrint = New System.Windows.Forms.PictureBox
        Me.Produtos_1 = New System.Windows.Forms.ListBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.ImgBack = New System.Windows.Forms.PictureBox
        Me.Produtos = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.Produtos)
        Me.Panel1.Controls.Add(Me.ImgTransf)
        Me.Panel1.Controls.Add(Me.ImgPrint)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.ImgBack)
        Me.Panel1.Controls.Add(Me.Produtos_1)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(240, 294)
        '
        'ImgTransf
        '
        Me.ImgTransf.Image = CType(resources.GetObject("ImgTransf.Image"), System.Drawing.Image)
        Me.ImgTransf.Location = New System.Drawing.Point(121, 243)
        Me.ImgTransf.Name = "ImgTransf"
        Me.ImgTransf.Size = New System.Drawing.Size(57, 48)
        Me.ImgTransf.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.ImgTransf.Visible = False
        '
        'ImgPrint
        '
        Me.ImgPrint.Image = CType(resources.GetObject("ImgPrint.Image"), System.Drawing.Image)
        Me.ImgPrint.Location = New System.Drawing.Point(180, 243)
        Me.ImgPrint.Name = "ImgPrint"
        Me.ImgPrint.Size = New System.Drawing.Size(57, 48)
        Me.ImgPrint.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.ImgPrint.Visible = False
        '
        'Produtos_1
        '
        Me.Produtos_1.Location = New System.Drawing.Point(4, 50)
        Me.Produtos_1.Name = "Produtos_1"
        Me.Produtos_1.Size = New System.Drawing.Size(174, 242)
        Me.Produtos_1.TabIndex = 53
        Me.Produtos_1.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(183, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(48, 47)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(6, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(153, 23)
        Me.Label1.Text = "Consulta de Mesa"
        '
        'ImgBack
        '
        Me.ImgBack.Image = CType(resources.GetObject("ImgBack.Image"), System.Drawing.Image)
        Me.ImgBack.Location = New System.Drawing.Point(3, 243)
        Me.ImgBack.Name = "ImgBack"
        Me.ImgBack.Size = New System.Drawing.Size(57, 48)
        Me.ImgBack.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.ImgBack.Visible = False
        '
        'Produtos
        '
        Me.Produtos.Columns.Add(Me.ColumnHeader1)
        Me.Produtos.Columns.Add(Me.ColumnHeader2)
        Me.Produtos.FullRowSelect = True
        Me.Produtos.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.Produtos.Location = New System.Drawing.Point(4, 50)
        Me.Produtos.Name = "Produtos"
        Me.Produtos.Size = New System.Drawing.Size(233, 192)
        Me.Produtos.TabIndex = 1
        Me.Produtos.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "ColumnHeader"
        Me.ColumnHeader1.Width = 173
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Preço"
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader2.Width = 58
        '
        'Consulta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(638, 455)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "Consulta"
        Me.Text = "Consulta"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ImgBack As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Produtos_1 As System.Windows.Forms.ListBox
    Friend WithEvents ImgPrint As System.Windows.Forms.PictureBox
    Friend WithEvents ImgTransf As System.Windows.Forms.PictureBox
    Friend WithEvents Produtos As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
End Class
