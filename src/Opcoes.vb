''' <summary>
''' A settings form for a number of shared values. On load it creates two image buttons, each taking
''' the bitmap and position of a placeholder image, and fills the inputs from the shared values.
''' Back closes the form without saving. OK requires the posto_input field, rewrites the config file
''' and copies the form values back into the shared variables. While either posto box has focus,
''' Teclado is enabled, and only digits and Backspace are accepted.
''' </summary>
Public Class Opcoes

    Private btBack As ImageButton
    Private btOK As ImageButton

    Private Sub posto_input_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles posto_input.LostFocus, Posto.LostFocus
        Teclado.Enabled = False
    End Sub

    Private Sub posto_input_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles posto_input.KeyPress, Posto.KeyPress
        ' Only 0 to 9 and Backspace pass, so typing "a" sets Handled and the character is dropped.
        If Not (e.KeyChar >= "0" And e.KeyChar <= "9") And e.KeyChar <> ChrW(Keys.Back) Then
            e.Handled = True
        End If
    End Sub

    Private Sub posto_input_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles posto_input.GotFocus, Posto.GotFocus
        Teclado.Enabled = True
    End Sub

    Private Sub Back_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub OK_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        If posto_input.Text = "" Then
            Mensagem.Label1.Text = "Insira o Posto!"
            Mensagem.ShowDialog()
            Return
        End If

        ' The file is deleted and rewritten in full. The line order is its layout: four values
        ' kept unchanged, then the four form values, with Target stored as its index number.
        IO.File.Delete(config_file)

        Dim Writer As New IO.StreamWriter(config_file)
        Writer.WriteLine(Password)
        Writer.WriteLine(Database)
        Writer.WriteLine(Servidor)
        Writer.WriteLine(Port)
        Writer.WriteLine(posto_input.Text)
        Writer.WriteLine(Posto.Text)
        Writer.WriteLine(Prod.Text)
        Writer.WriteLine(Target.SelectedIndex.ToString)

        Writer.Close()
        Writer.Dispose()
        ' The shared values change only after the file write succeeds; an exception while writing
        ' skips these assignments.
        myPosto = posto_input.Text
        pda_posto = Posto.Text
        NumColunasProd = Prod.Text
        DefaultTarget = Target.SelectedIndex
        Me.Close()
    End Sub

    Private Sub Opcoes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        btBack = New ImageButton
        btBack.TextAlign = ImageButton.Alinhamento.Direita
        btBack.AlinharImagem = ImageButton.Alinhamento.Esquerda
        btBack.Imagem = New Bitmap(ImgBack.Image)
        btBack.Text = "Voltar"
        btBack.Size = New Size(105, ImgBack.Height)
        btBack.Location = ImgBack.Location
        btBack.FontSize = 12
        AddHandler btBack.Click, AddressOf Back_Click
        Panel1.Controls.Add(btBack)

        btOK = New ImageButton
        btOK.AlinharImagem = ImageButton.Alinhamento.Centro
        btOK.Imagem = New Bitmap(ImgOK.Image)
        btOK.Size = ImgOK.Size
        btOK.Location = ImgOK.Location
        AddHandler btOK.Click, AddressOf OK_Click
        Panel1.Controls.Add(btOK)

        posto_input.Text = myPosto.ToString
        Posto.Text = pda_posto.ToString
        ' If the stored column count is not among Prod's items, IndexOf gives -1, which leaves
        ' nothing selected.
        Prod.SelectedIndex = Prod.Items.IndexOf(NumColunasProd.ToString)
        Target.SelectedIndex = DefaultTarget
    End Sub

    Private Sub Opcoes_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        ' The buttons created in Load are disposed here.
        btBack.Dispose()
        btOK.Dispose()
    End Sub
End Class
