<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MesasAbertas
    Inherits System.Windows.Forms.Form

    'Windows Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MesasAbertas))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ImgBack = New System.Windows.Forms.PictureBox()
        Me.ImgOK = New System.Windows.Forms.PictureBox()
        Me.Produto = New System.Windows.Forms.Label()
        Me.Lista = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.ImgBack)
        Me.Panel1.Controls.Add(Me.ImgOK)
        Me.Panel1.Controls.Add(Me.Produto)
        Me.Panel1.Controls.Add(Me.Lista)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(240, 294)
        '
        'ImgBack
        '
        Me.ImgBack.Image = CType(resources.GetObject("ImgBack.Image"), System.Drawing.Image)
        Me.ImgBack.Location = New System.Drawing.Point(3, 227)
        Me.ImgBack.Name = "ImgBack"
        Me.ImgBack.Size = New System.Drawing.Size(68, 64)
        Me.ImgBack.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.ImgBack.Visible = False
        '
        'ImgOK
        '
        Me.ImgOK.Image = CType(resources.GetObject("ImgOK.Image"), System.Drawing.Image)
        Me.ImgOK.Location = New System.Drawing.Point(168, 227)
        Me.ImgOK.Name = "ImgOK"
        Me.ImgOK.Size = New System.Drawing.Size(68, 64)
        Me.ImgOK.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.ImgOK.Visible = False
        '
        'Produto
        '
        Me.Produto.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Produto.Location = New System.Drawing.Point(3, 6)
        Me.Produto.Name = "Produto"
        Me.Produto.Size = New System.Drawing.Size(234, 20)
        Me.Produto.Text = "Lista de Mesas Abertas"
        '
        'Lista
        '
        Me.Lista.Columns.Add(Me.ColumnHeader1)
        Me.Lista.Columns.Add(Me.ColumnHeader2)
        Me.Lista.Columns.Add(Me.ColumnHeader3)
        Me.Lista.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Lista.FullRowSelect = True
        Me.Lista.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.Lista.Location = New System.Drawing.Point(3, 29)
        Me.Lista.Name = "Lista"
        Me.Lista.Size = New System.Drawing.Size(233, 195)
        Me.Lista.TabIndex = 128
        Me.Lista.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Mesa"
        Me.ColumnHeader1.Width = 73
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Lugar"
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader2.Width = 60
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Valor"
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader3.Width = 75
        '
        'MesasAbertas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(638, 455)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MesasAbertas"
        Me.Text = "MesasAbertas"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ImgBack As System.Windows.Forms.PictureBox
    Friend WithEvents ImgOK As System.Windows.Forms.PictureBox
    Friend WithEvents Produto As System.Windows.Forms.Label
    Friend WithEvents Lista As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
End Class
