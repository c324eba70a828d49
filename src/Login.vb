''' <summary>
''' Identifies the employee by his number in the server's empregados table. A known number sets
''' empid, writes the login (tipopedido 5) straight to the server and closes with OK; Cancel ends
''' the program.
''' </summary>
Public Class Login

    Private Sub Numero_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Numero.KeyPress
        ' Backspace is allowed so typed digits can still be erased.
        If Not ((e.KeyChar >= "0" And e.KeyChar <= "9") Or e.KeyChar = ChrW(Keys.Back)) Then
            e.Handled = True
        End If
    End Sub

    Private Sub Numero_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Numero.GotFocus
        Teclado.Enabled = True
    End Sub

    Private Sub Numero_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Numero.LostFocus
        Teclado.Enabled = False
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Numero.Text = "" Then Exit Sub

        Dim existe As Boolean
        Try
            connection.Open()
            Dim comand As New SqlClient.SqlCommand
            comand.Connection = connection
            comand.CommandType = CommandType.Text
            comand.CommandText = "SELECT nome FROM empregados WHERE codigo = @codigo"
            comand.Parameters.AddWithValue("@codigo", Numero.Text)
            Dim rd As SqlClient.SqlDataReader = comand.ExecuteReader
            existe = rd.Read
            rd.Close()
            ' The login is written like the "Mudar Empregado" record, with the employee's number
            ' as numero_target.
            If existe Then
                comand.CommandText = "INSERT INTO pda (tipopedido, target, numero_target, lugar, posto, pda) VALUES (5, 0, @codigo, 0, @posto, @pda)"
                comand.Parameters.AddWithValue("@posto", myPosto)
                comand.Parameters.AddWithValue("@pda", pda_posto)
                comand.ExecuteNonQuery()
                empid = Numero.Text
            End If
            comand.Dispose()
            connection.Close()
        Catch
            connection.Close()
            Mensagem.Label1.Text = "Perdeu a Ligação à Base de Dados!"
            Mensagem.ShowDialog()
            Exit Sub
        End Try

        If Not existe Then
            Mensagem.Label1.Text = "Empregado inexistente!"
            Mensagem.ShowDialog()
            Exit Sub
        End If
        Numero.Text = ""
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class
