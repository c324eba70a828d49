''' <summary>
''' A modal dialog for picking a table number: the number is built digit by digit from on-screen
''' buttons or the keyboard, and after each change it is looked up in mapamesas over the shared
''' connectionCE. Mesa is made visible only when a matching row exists, and that visibility is the
''' one flag OK_Click checks before accepting. On acceptance the number goes to selected_mesa,
''' selected_cartao is reset to 0 and the dialog closes with OK, while Cancel clears the input and
''' closes with Cancel. Load builds three ImageButtons over the placeholder PictureBoxes and wires
''' their clicks, and Closed disposes them, so Closed relies on Load having run.
''' </summary>
Public Class EscolhaMesa
    ''' <summary>
    ''' These are created in EscolhaMesa_Load and disposed in EscolhaMesa_Closed; until Load runs
    ''' they are Nothing.
    ''' </summary>
    Private OK As ImageButton
    Private Cancelar As ImageButton
    Private Lista As ImageButton

    ''' <summary>
    ''' One handler serves all ten digit buttons, and each button appends its own caption to Numero.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
    Button12.Click, Button14.Click, Button8.Click, Button6.Click, Button10.Click, _
    Button3.Click, Button5.Click, Button7.Click, Button9.Click, Button11.Click
        Numero.Text += CType(sender, Button).Text
        ' Mesa is hidden before the lookup, so a missing row or an exception leaves it hidden and
        ' OK_Click will refuse the number.
        Mesa.Visible = False
        Dim cmd As New SqlServerCe.SqlCeCommand
        Dim rdr As SqlServerCe.SqlCeDataReader

        cmd.CommandType = CommandType.Text
        cmd.Connection = connectionCE
        cmd.CommandText = "SELECT numeroobjecto FROM mapamesas WHERE numeroobjecto = @id"
        ' The parameter is the whole text so far, e.g. "12" after pressing 1 and then 2.
        cmd.Parameters.AddWithValue("@id", Numero.Text)

        Try
            rdr = cmd.ExecuteReader()
            ' Any returned row counts as a match; the value read is never used.
            If rdr.Read Then
                Mesa.Visible = True
            End If
            rdr.Close()
        Catch
            Mensagem.Label1.Text = "Perdeu a Ligação à Base de Dados!"
            Mensagem.ShowDialog()
        End Try
        cmd.Dispose()

        Numero.Focus()
    End Sub

    Private Sub Numero_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Numero.KeyPress
        If (e.KeyChar = ChrW(Keys.Enter)) Then
            ' Enter submits exactly as the OK button does; the sender passed is not used by
            ' OK_Click.
            OK_Click(PictureBox3, Nothing)
        Else
            ' Keys other than digits and backspace are swallowed, so nothing else reaches the text
            ' box.
            If Not (((e.KeyChar >= "0") And (e.KeyChar <= "9")) _
            Or (e.KeyChar = ChrW(Keys.Back))) Then
                e.Handled = True
            ElseIf (((e.KeyChar >= "0") And (e.KeyChar <= "9"))) Then
                ' The digit is appended at the end regardless of caret position, and e.Handled
                ' below stops the TextBox from inserting it a second time.
                Numero.Text += e.KeyChar
                Mesa.Visible = False
                Dim cmd As New SqlServerCe.SqlCeCommand
                Dim rdr As SqlServerCe.SqlCeDataReader

                cmd.CommandType = CommandType.Text
                cmd.Connection = connectionCE
                cmd.CommandText = "SELECT numeroobjecto FROM mapamesas WHERE numeroobjecto = @id"
                cmd.Parameters.AddWithValue("@id", Numero.Text)

                Try
                    rdr = cmd.ExecuteReader()
                    If rdr.Read Then
                        Mesa.Visible = True
                    End If
                    rdr.Close()
                Catch
                    Mensagem.Label1.Text = "Perdeu a Ligação à Base de Dados!"
                    Mensagem.ShowDialog()
                End Try
                cmd.Dispose()

                Numero.Focus()
                e.Handled = True
            Else
                If e.KeyChar = ChrW(Keys.Back) Then
                    ' Backspace reuses the delete button's logic, which trims the text and repeats
                    ' the lookup.
                    Button4_Click(Button4, Nothing)
                    ' The character was already removed by hand, so the TextBox must not remove another.
                    e.Handled = True
                End If
            End If
        End If
    End Sub

    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        ' The clear button empties the input without running a lookup.
        Mesa.Visible = False
        Numero.Text = ""
        Numero.Focus()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' On empty text there is nothing to remove; otherwise "123" becomes "12".
        If Numero.Text = "" Then Exit Sub
        Numero.Text = Numero.Text.Substring(0, Numero.Text.Length - 1)
        Mesa.Visible = False
        ' Once the text is empty no lookup runs, and Mesa stays hidden.
        If Numero.Text = "" Then
            Numero.Focus()
            Exit Sub
        End If
        Mesa.Visible = False
        Dim cmd As New SqlServerCe.SqlCeCommand
        Dim rdr As SqlServerCe.SqlCeDataReader

        cmd.CommandType = CommandType.Text
        cmd.Connection = connectionCE
        cmd.CommandText = "SELECT numeroobjecto FROM mapamesas WHERE numeroobjecto = @id"
        cmd.Parameters.AddWithValue("@id", Numero.Text)

        Try
            rdr = cmd.ExecuteReader()
            If rdr.Read Then
                Mesa.Visible = True
            End If
            rdr.Close()
        Catch
            Mensagem.Label1.Text = "Perdeu a Ligação à Base de Dados!"
            Mensagem.ShowDialog()
        End Try
        cmd.Dispose()

        Numero.Focus()
    End Sub

    Private Sub Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Numero.Text = ""
        Mesa.Visible = False
        ' Setting DialogResult closes the modal dialog and returns Cancel to the caller.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Numero.Text = "" Then
            Exit Sub
        End If
        ' A non-empty number is accepted only if the last lookup found it.
        If Mesa.Visible = False Then
            Mensagem.Label1.Text = "Mesa inexistente ou não autorizada!"
            Mensagem.ShowDialog()
            Exit Sub
        End If
        selected_cartao = 0
        selected_mesa = Numero.Text
        ' Clearing the input lets the next showing of this form start blank.
        Numero.Text = ""
        Mesa.Visible = False
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub EscolhaMesa_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        OK = New ImageButton
        OK.AlinharImagem = ImageButton.Alinhamento.Centro
        ' Each ImageButton copies the placeholder's image, size and location, so it sits exactly
        ' over that PictureBox inside Panel1.
        OK.Imagem = New Bitmap(Me.PictureBox3.Image)
        OK.Size = Me.PictureBox3.Size
        OK.Location = Me.PictureBox3.Location
        OK.ShowRect = True
        ' The handlers are attached here because OK_Click and Cancelar_Click have no Handles
        ' clause.
        AddHandler OK.Click, AddressOf OK_Click
        Panel1.Controls.Add(OK)
        Cancelar = New ImageButton
        Cancelar.AlinharImagem = ImageButton.Alinhamento.Centro
        Cancelar.Imagem = New Bitmap(Me.PictureBox4.Image)
        Cancelar.Size = Me.PictureBox4.Size
        Cancelar.Location = Me.PictureBox4.Location
        Cancelar.ShowRect = True
        AddHandler Cancelar.Click, AddressOf Cancelar_Click
        Panel1.Controls.Add(Cancelar)
        Lista = New ImageButton
        Lista.AlinharImagem = ImageButton.Alinhamento.Centro
        Lista.Imagem = New Bitmap(Me.ImgLista.Image)
        Lista.Size = Me.ImgLista.Size
        Lista.Location = Me.ImgLista.Location
        Lista.ShowRect = True
        AddHandler Lista.Click, AddressOf ImgLista_Click
        Panel1.Controls.Add(Lista)
        Numero.Focus()
    End Sub

    Private Sub EscolhaMesa_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Cancelar.Dispose()
        OK.Dispose()
        Lista.Dispose()
    End Sub

    Private Sub ImgLista_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImgLista.Click
        ' This dialog closes with OK only when MesasAbertas returns OK; selected_mesa is not set
        ' in this handler.
        If MesasAbertas.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub


End Class
