<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Config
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
		Me.components = New System.ComponentModel.Container()
		Me.Panel1 = New System.Windows.Forms.Panel()
		Me.Prod = New System.Windows.Forms.ComboBox()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.Button3 = New System.Windows.Forms.Button()
		Me.Posto = New System.Windows.Forms.TextBox()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.Button1 = New System.Windows.Forms.Button()
		Me.posto_input = New System.Windows.Forms.TextBox()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.bdinput = New System.Windows.Forms.TextBox()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.server_input = New System.Windows.Forms.TextBox()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Panel2 = New System.Windows.Forms.Panel()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Teclado = New Microsoft.WindowsCE.Forms.InputPanel(Me.components)
		Me.Panel1.SuspendLayout()
		Me.SuspendLayout()
		'
		'Panel1
		'
		Me.Panel1.BackColor = System.Drawing.Color.White
		Me.Panel1.Controls.Add(Me.Prod)
		Me.Panel1.Controls.Add(Me.Label6)
		Me.Panel1.Controls.Add(Me.Button3)
		Me.Panel1.Controls.Add(Me.Posto)
		Me.Panel1.Controls.Add(Me.Label5)
		Me.Panel1.Controls.Add(Me.Button1)
		Me.Panel1.Controls.Add(Me.posto_input)
		Me.Panel1.Controls.Add(Me.Label4)
		Me.Panel1.Controls.Add(Me.bdinput)
		Me.Panel1.Controls.Add(Me.Label3)
		Me.Panel1.Controls.Add(Me.server_input)
		Me.Panel1.Controls.Add(Me.Label2)
		Me.Panel1.Controls.Add(Me.Panel2)
		Me.Panel1.Controls.Add(Me.Label1)
		Me.Panel1.Location = New System.Drawing.Point(0, 0)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(240, 294)
		'
		'Prod
		'
		Me.Prod.Items.Add("1")
		Me.Prod.Items.Add("2")
		Me.Prod.Location = New System.Drawing.Point(167, 210)
		Me.Prod.Name = "Prod"
		Me.Prod.Size = New System.Drawing.Size(70, 23)
		Me.Prod.TabIndex = 27
		'
		'Label6
		'
		Me.Label6.Location = New System.Drawing.Point(5, 211)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(169, 20)
		Me.Label6.Text = "Nº de Colunas de Produtos"
		'
		'Button3
		'
		Me.Button3.BackColor = System.Drawing.Color.Transparent
		Me.Button3.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.Button3.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
		Me.Button3.Location = New System.Drawing.Point(202, 3)
		Me.Button3.Name = "Button3"
		Me.Button3.Size = New System.Drawing.Size(35, 30)
		Me.Button3.TabIndex = 25
		Me.Button3.Text = "X"
		'
		'Posto
		'
		Me.Posto.Location = New System.Drawing.Point(167, 182)
		Me.Posto.Name = "Posto"
		Me.Posto.Size = New System.Drawing.Size(70, 23)
		Me.Posto.TabIndex = 18
		'
		'Label5
		'
		Me.Label5.Location = New System.Drawing.Point(6, 185)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(157, 20)
		Me.Label5.Text = "Nº do PDA"
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Button1
		'
		Me.Button1.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
		Me.Button1.Location = New System.Drawing.Point(4, 241)
		Me.Button1.Name = "Button1"
		Me.Button1.Size = New System.Drawing.Size(232, 49)
		Me.Button1.TabIndex = 10
		Me.Button1.Text = "Confirmar"
		'
		'posto_input
		'
		Me.posto_input.Location = New System.Drawing.Point(167, 154)
		Me.posto_input.Name = "posto_input"
		Me.posto_input.Size = New System.Drawing.Size(70, 23)
		Me.posto_input.TabIndex = 8
		'
		'Label4
		'
		Me.Label4.Location = New System.Drawing.Point(6, 158)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(157, 20)
		Me.Label4.Text = "Nº do PRIRETIX Interface"
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'bdinput
		'
		Me.bdinput.Location = New System.Drawing.Point(3, 125)
		Me.bdinput.Name = "bdinput"
		Me.bdinput.Size = New System.Drawing.Size(234, 23)
		Me.bdinput.TabIndex = 5
		Me.bdinput.Text = "velsato_"
		'
		'Label3
		'
		Me.Label3.Location = New System.Drawing.Point(3, 102)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(95, 20)
		Me.Label3.Text = "Base de Dados"
		'
		'server_input
		'
		Me.server_input.Location = New System.Drawing.Point(3, 74)
		Me.server_input.Name = "server_input"
		Me.server_input.Size = New System.Drawing.Size(234, 23)
		Me.server_input.TabIndex = 3
		'
		'Label2
		'
		Me.Label2.Location = New System.Drawing.Point(3, 51)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(64, 20)
		Me.Label2.Text = "Servidor"
		'
		'Panel2
		'
		Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.Panel2.Location = New System.Drawing.Point(3, 36)
		Me.Panel2.Name = "Panel2"
		Me.Panel2.Size = New System.Drawing.Size(234, 3)
		'
		'Label1
		'
		Me.Label1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
		Me.Label1.Location = New System.Drawing.Point(6, 9)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(122, 20)
		Me.Label1.Text = "Configuração"
		'
		'Config
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.AutoScroll = True
		Me.ClientSize = New System.Drawing.Size(638, 455)
		Me.Controls.Add(Me.Panel1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
		Me.MaximizeBox = False
		Me.Name = "Config"
		Me.Text = "Config"
		Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
		Me.Panel1.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Panel2 As System.Windows.Forms.Panel
	Friend WithEvents server_input As System.Windows.Forms.TextBox
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents bdinput As System.Windows.Forms.TextBox
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents posto_input As System.Windows.Forms.TextBox
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents Button1 As System.Windows.Forms.Button
	Friend WithEvents Teclado As Microsoft.WindowsCE.Forms.InputPanel
	Friend WithEvents Posto As System.Windows.Forms.TextBox
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents Button3 As System.Windows.Forms.Button
	Friend WithEvents Prod As System.Windows.Forms.ComboBox
	Friend WithEvents Label6 As System.Windows.Forms.Label
End Class
