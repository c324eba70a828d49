''' <summary>
''' Asks whether a product that has a half portion (meiadose = 1) is ordered whole or half.
''' ProdList sets Nome first; "Meia Dose" sets ProdList.meia, Voltar abandons the line.
''' </summary>
Public Class EscolhaMeia

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ProdList.meia = True
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class
