''' <summary>
''' Asks for a quantity. The caller presets Numero and reads the answer from
''' ProdList.novaquantidade, without a leading "-": ProdList adds the half-portion sign back itself.
''' </summary>
Public Class Quantidade

    Private Sub Numero_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Numero.KeyPress
        ' Only digits, the comma and backspace reach the box.
        If Not ((e.KeyChar >= "0" And e.KeyChar <= "9") Or e.KeyChar = "," Or e.KeyChar = ChrW(Keys.Back)) Then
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
        Dim valor As Decimal
        If Not Decimal.TryParse(Numero.Text.TrimStart("-"c), valor) OrElse valor = 0 Then
            Mensagem.Label1.Text = "Quantidade Inválida!"
            Mensagem.ShowDialog()
            Exit Sub
        End If
        ProdList.novaquantidade = Numero.Text.TrimStart("-"c)
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class
