''' <summary>
''' Modal message box: its default instance is used by setting Label1.Text and then calling
''' ShowDialog, Button1 closes it with OK, and on load it centres itself on the primary screen.
''' </summary>
Public Class Mensagem

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub Mensagem_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Left = (Screen.PrimaryScreen.Bounds.Width \ 2) - (Me.Width \ 2)
        Me.Top = (Screen.PrimaryScreen.Bounds.Height \ 2) - (Me.Height \ 2)
    End Sub
End Class
