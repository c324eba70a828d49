''' <summary>
''' Chooses the table or card that a request is for. Main sets Label1 and tipopedido first. Once a
''' table (EscolhaMesa) or a known card is chosen, tipopedido 1 opens ProdList, 2 Consulta and 4
''' Anulacoes, and the form closes with OK; for 3 (Conta) Main goes on from the OK.
''' </summary>
Public Class Target

    ''' <summary>
    ''' Each showing starts with nothing chosen. DefaultTarget 0 offers tables and cards, 1 goes
    ''' straight to the tables and 2 to the card number.
    ''' </summary>
    Private Sub Target_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        selected_mesa = 0
        selected_cartao = 0
        selected_subconta = 0
        Cartao.Text = ""
        Mesas.Visible = DefaultTarget = 0
        Cartoes.Visible = DefaultTarget = 0
        PanelCartao.Visible = DefaultTarget = 2
        If DefaultTarget = 1 Then Mesas_Click(Mesas, e)
    End Sub

    Private Sub Mesas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mesas.Click
        If EscolhaMesa.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Escolhido()
        ElseIf DefaultTarget = 1 Then
            ' With tables only there is nothing else to choose here.
            DialogResult = Windows.Forms.DialogResult.Cancel
        End If
    End Sub

    Private Sub Cartoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cartoes.Click
        PanelCartao.Visible = True
        Cartao.Focus()
    End Sub

    Private Sub Cartao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Cartao.KeyPress
        ' Backspace is allowed so typed digits can still be erased.
        If Not ((e.KeyChar >= "0" And e.KeyChar <= "9") Or e.KeyChar = ChrW(Keys.Back)) Then
            e.Handled = True
        End If
    End Sub

    Private Sub Cartao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cartao.GotFocus
        Teclado.Enabled = True
    End Sub

    Private Sub Cartao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cartao.LostFocus
        Teclado.Enabled = False
    End Sub

    ''' <summary>The card number must be in the local cartoes table.</summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Cartao.Text = "" Then Exit Sub
        Dim cmd As New SqlServerCe.SqlCeCommand
        cmd.Connection = connectionCE
        cmd.CommandType = CommandType.Text
        cmd.CommandText = "SELECT numero FROM cartoes WHERE numero = @numero"
        cmd.Parameters.AddWithValue("@numero", Cartao.Text)
        Dim rdr As SqlServerCe.SqlCeDataReader = cmd.ExecuteReader()
        Dim existe As Boolean = rdr.Read()
        rdr.Close()
        cmd.Dispose()
        If Not existe Then
            Mensagem.Label1.Text = "Cartão inexistente!"
            Mensagem.ShowDialog()
            Exit Sub
        End If
        selected_cartao = Cartao.Text
        Escolhido()
    End Sub

    Private Sub Escolhido()
        Select Case tipopedido
            Case 1
                ProdList.ShowDialog()
            Case 2
                Consulta.ShowDialog()
            Case 4
                Anulacoes.ShowDialog()
        End Select
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class
