''' <summary>
''' Collects connection and station settings, requiring the server, database and posto_input fields
''' before saving anything. On save it overwrites config_file with one value per line in a fixed
''' order and closes the modal dialog with OK, while Cancel closes it without writing. Teclado is
''' enabled only while one of the four text inputs has focus.
''' </summary>
Public Class Config

	''' <summary>
	''' Shared by posto_input and Posto, so both boxes accept only typed digits.
	''' </summary>
	Private Sub posto_input_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles posto_input.KeyPress, Posto.KeyPress
		' Backspace is allowed so typed digits can still be erased.
		If Not ((e.KeyChar >= "0" And e.KeyChar <= "9") Or e.KeyChar = ChrW(Keys.Back)) Then
			e.Handled = True
		End If
	End Sub

	Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

		If server_input.Text = "" Then
			Mensagem.Label1.Text = "Insira um Servidor!"
			Mensagem.ShowDialog()
			Exit Sub
		End If

		If bdinput.Text = "" Then
			Mensagem.Label1.Text = "Insira a Base de Dados!"
			Mensagem.ShowDialog()
			Exit Sub
		End If

		' Posto itself is not required; an empty value is written as a blank line.
		If posto_input.Text = "" Then
			Mensagem.Label1.Text = "Insira o Posto!"
			Mensagem.ShowDialog()
			Exit Sub
		End If

		' The line order is the file format: Password, database, server, Port, both posto values,
		' Prod's text, then a constant 1.
		Dim sw As New IO.StreamWriter(config_file)
		sw.WriteLine(Password)
		sw.WriteLine(bdinput.Text)
		sw.WriteLine(server_input.Text)
		sw.WriteLine(Port)
		sw.WriteLine(posto_input.Text)
		sw.WriteLine(Posto.Text)
		sw.WriteLine(Prod.Text)
		sw.WriteLine(1)
		sw.Close()
		sw.Dispose()

		DialogResult = Windows.Forms.DialogResult.OK

	End Sub

	Private Sub server_input_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles server_input.GotFocus, _
	 posto_input.GotFocus, bdinput.GotFocus, Posto.GotFocus
		Teclado.Enabled = True
	End Sub

	Private Sub server_input_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles server_input.LostFocus, _
	 posto_input.LostFocus, bdinput.LostFocus, Posto.LostFocus
		Teclado.Enabled = False
	End Sub

	Private Sub Config_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		' Preselecting the first item keeps Prod.Text from being saved blank.
		Prod.SelectedIndex = 0
	End Sub

	Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
		DialogResult = Windows.Forms.DialogResult.Cancel
	End Sub
End Class
