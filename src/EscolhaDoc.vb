''' <summary>
''' Chooses the bill's payment form (Pagamento: 1 Numerário, 2 Multibanco, 3 Cartão de Crédito) and
''' whether it is a "Venda a Dinheiro" (VD). Confirmar closes with OK, Voltar with Cancel.
''' </summary>
Public Class EscolhaDoc

    ''' <summary>Each showing starts with no payment form chosen.</summary>
    Private Sub EscolhaDoc_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Numerario.Checked = False
        Multibanco.Checked = False
        CartaoCredito.Checked = False
        VendaDinheiro.Checked = False
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Numerario.Checked Then
            Pagamento = 1
        ElseIf Multibanco.Checked Then
            Pagamento = 2
        ElseIf CartaoCredito.Checked Then
            Pagamento = 3
        Else
            Mensagem.Label1.Text = "Seleccione a forma de pagamento!"
            Mensagem.ShowDialog()
            Exit Sub
        End If
        VD = VendaDinheiro.Checked
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class
