' Runs an order-entry dialog that builds an order as three index-aligned lists before it is
' stored. Produtos holds the displayed lines, codigos the product codes, and qtds the quantities.
' A product is entered in two Enter presses: on codprod the code is looked up and its description
' shown, then on qtd the line is added with any automatic comment and obligatory side items. An
' empty code with a non-empty list inserts the whole list as one row into the pda table and closes
' with OK. The on-screen keypad and Enviar_Click both act on whichever text box the shared objecto
' field last pointed at.
Imports System.Data.SqlServerCe

Public Class ProdList

    ''' <summary>
    ''' Set by the GotFocus handlers to codprod or qtd; the keypad buttons and Enviar_Click branch
    ''' on its Name. Being Shared, it is one value for all instances of the form.
    ''' </summary>
    Public Shared objecto As TextBox
    ''' <summary>
    ''' When True, the line added from qtd is a "(1/2)" line priced by precomeia. This class only
    ''' ever sets it False, so a True value must be set from outside before the qtd step.
    ''' </summary>
    Public meia As Boolean
    ''' <summary>
    ''' Read by Qtd_Click as the new quantity after the Quantidade dialog returns OK; nothing in
    ''' this class assigns it.
    ''' </summary>
    Public novaquantidade As String
    ''' <summary>
    ''' Cleared when a line is about to be added from qtd and set True only at the very end of a
    ''' successful add, so any early exit leaves it False.
    ''' </summary>
    Public Shared adicionado As Boolean
    ''' <summary>
    ''' Public so Enter in the text boxes can route through Enviar_Click with it as sender; its
    ''' image is swapped by codprod_TextChanged.
    ''' </summary>
    Public btEnviar As ImageButton
    Private btKbd, btKbd2, Fechar, btOpcoes, btFamilias, btDelete, btSearch, btComentarios, btQtd As ImageButton

    ''' <summary>
    ''' Discards everything typed and every line entered, then setting DialogResult to Cancel closes
    ''' the modal form.
    ''' </summary>
    Private Sub Fechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        codprod.Text = ""
        NomeProd.Text = ""
        qtd.Text = ""
        Produtos.Items.Clear()
        codigos.Items.Clear()
        qtds.Items.Clear()

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Enter in either box acts as pressing btEnviar; otherwise only digits, a comma and Backspace
    ''' reach the box.
    ''' </summary>
    Private Sub codprod_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles codprod.KeyPress, qtd.KeyPress

        If e.KeyChar = ChrW(Keys.Enter) Then
            Enviar_Click(btEnviar, e)
        ElseIf Not (e.KeyChar >= "0" And e.KeyChar <= "9" Or e.KeyChar = ",") And Not e.KeyChar = ControlChars.Back Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' On-screen keypad: appends the button's text to the box objecto names, then returns focus
    ''' there so objecto keeps pointing at it.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click, Button5.Click, Button6.Click, Button7.Click, Button8.Click, Button9.Click, Button10.Click, Button11.Click, Button12.Click, Button14.Click

        If objecto.Name = "codprod" Then
            codprod.Text = codprod.Text + CType(sender, Button).Text
            codprod.Focus()
        ElseIf objecto.Name = "qtd" Then
            qtd.Text = qtd.Text + CType(sender, Button).Text
            qtd.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Toggles the options panel that holds the Comentários and Alterar Qtd buttons, placing it at
    ''' the left edge when shown.
    ''' </summary>
    Private Sub Opcoes(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If PanelOpcoes.Visible = True Then
            PanelOpcoes.Visible = False
        Else
            PanelOpcoes.Left = 3
            PanelOpcoes.Visible = True
        End If
    End Sub


    Private Sub Pesquisar(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Search.ShowDialog()
    End Sub

    Private Sub Comentarios_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Comment and side-item ("@") lines cannot get comments of their own.
        If Me.Produtos.SelectedIndex = -1 Then
            Mensagem.Label1.Text = "Seleccione um produto da lista!"
            Mensagem.ShowDialog()
            Exit Sub
        End If

        If codigos.Items(Produtos.SelectedIndex).ToString.First = "@" OrElse codigos.Items(Produtos.SelectedIndex) = -1 Then
            Mensagem.Label1.Text = "Seleccione um produto da lista!"
            Mensagem.ShowDialog()
            Exit Sub
        End If


        ' Only products whose cozinha column is non-zero may get a comment; a zero value refuses
        ' with a message.
        Dim VerifyCozinha As New SqlCeCommand
        VerifyCozinha.Connection = connectionCE
        VerifyCozinha.CommandType = CommandType.Text
        VerifyCozinha.CommandText = "SELECT cozinha FROM produtos WHERE codigo = @codigo"
        VerifyCozinha.Parameters.AddWithValue("@codigo", codigos.Items(Produtos.SelectedIndex))
        Dim QueryCozinha As SqlCeDataReader = VerifyCozinha.ExecuteReader
        QueryCozinha.Read()
        If QueryCozinha.Item("cozinha") = 0 Then
            QueryCozinha.Close()
            VerifyCozinha.Dispose()
            Mensagem.Label1.Text = "Este produto não gera pedidos de serviço!"
            Mensagem.ShowDialog()
            Exit Sub
        End If
        QueryCozinha.Close()
        VerifyCozinha.Dispose()

        ' Hands the selected line's code and displayed text to the Comentarios dialog before
        ' showing it.
        Comentarios.codigo_produto = codigos.Items(Produtos.SelectedIndex)
        Comentarios.Produto.Text = Produtos.SelectedItem.ToString
        Comentarios.ShowDialog()

        ' The options panel is hidden again after the dialog, as Qtd_Click also does.
        PanelOpcoes.Visible = False
    End Sub


    ''' <summary>
    ''' Builds the image buttons at runtime over designer placeholders and gives the first focus to
    ''' codprod, which sets objecto before any keypad button can use it.
    ''' </summary>
    Private Sub ProdList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        meia = False

        ' Each ImageButton copies its placeholder's image into a new Bitmap and takes its size and
        ' location, so it sits exactly over the placeholder; ProdList_Closed disposes all of them.
        btKbd = New ImageButton
        btKbd.AlinharImagem = ImageButton.Alinhamento.Centro
        btKbd.Imagem = New Bitmap(Teclado.Image)
        btKbd.Size = Teclado.Size
        btKbd.Location = Teclado.Location
        btKbd.Flat = True
        AddHandler btKbd.Click, AddressOf Teclado_Click
        Panel1.Controls.Add(btKbd)

        btKbd2 = New ImageButton
        btKbd2.AlinharImagem = ImageButton.Alinhamento.Centro
        btKbd2.Imagem = New Bitmap(Teclado2.Image)
        btKbd2.Size = Teclado2.Size
        btKbd2.Location = Teclado2.Location
        btKbd2.Flat = True
        AddHandler btKbd2.Click, AddressOf Teclado2_Click
        Kbd.Controls.Add(btKbd2)


        Fechar = New ImageButton
        Fechar.Flat = True
        Fechar.AlinharImagem = ImageButton.Alinhamento.Centro
        Fechar.Imagem = New Bitmap(PictureBox3.Image)
        Fechar.Size = PictureBox3.Size
        Fechar.Location = PictureBox3.Location
        AddHandler Fechar.Click, AddressOf Fechar_Click
        Panel1.Controls.Add(Fechar)

        btEnviar = New ImageButton
        btEnviar.Flat = True
        btEnviar.AlinharImagem = ImageButton.Alinhamento.Centro
        btEnviar.Imagem = New Bitmap(ImgEnter.Image)
        btEnviar.Size = ImgEnter.Size
        btEnviar.Location = ImgEnter.Location
        AddHandler btEnviar.Click, AddressOf Enviar_Click
        Panel1.Controls.Add(btEnviar)

        btOpcoes = New ImageButton
        btOpcoes.AlinharImagem = ImageButton.Alinhamento.Centro
        btOpcoes.Imagem = New Bitmap(ImgOpcoes.Image)
        btOpcoes.Size = ImgOpcoes.Size
        btOpcoes.Location = ImgOpcoes.Location
        btOpcoes.Flat = True
        AddHandler btOpcoes.Click, AddressOf Opcoes
        Panel1.Controls.Add(btOpcoes)

        btFamilias = New ImageButton
        btFamilias.AlinharImagem = ImageButton.Alinhamento.Centro
        btFamilias.Imagem = New Bitmap(ImgFamilias.Image)
        btFamilias.Size = ImgFamilias.Size
        btFamilias.Location = ImgFamilias.Location
        btFamilias.Flat = True
        AddHandler btFamilias.Click, AddressOf Familias_Click
        Panel1.Controls.Add(btFamilias)

        btDelete = New ImageButton
        btDelete.AlinharImagem = ImageButton.Alinhamento.Centro
        btDelete.Imagem = New Bitmap(ImgDelete.Image)
        btDelete.Size = ImgDelete.Size
        btDelete.Location = ImgDelete.Location
        btDelete.Flat = True
        AddHandler btDelete.Click, AddressOf Delete_Click
        Panel1.Controls.Add(btDelete)

        btSearch = New ImageButton
        btSearch.AlinharImagem = ImageButton.Alinhamento.Centro
        btSearch.Imagem = New Bitmap(ImgSearch.Image)
        btSearch.Size = ImgSearch.Size
        btSearch.Location = ImgSearch.Location
        AddHandler btSearch.Click, AddressOf Pesquisar
        Panel1.Controls.Add(btSearch)

        ' The two option buttons get a fixed 171x50 size with left-aligned image and text, are
        ' placed in PanelOpcoes and brought to the front over their placeholders.
        btComentarios = New ImageButton
        btComentarios.AlinharImagem = ImageButton.Alinhamento.Esquerda
        btComentarios.Imagem = New Bitmap(ImgComentarios.Image)
        btComentarios.Size = New Size(171, 50)
        btComentarios.Location = ImgComentarios.Location
        btComentarios.FontSize = 11
        btComentarios.TextAlign = ImageButton.Alinhamento.Esquerda
        btComentarios.Text = "Comentários"
        AddHandler btComentarios.Click, AddressOf Comentarios_Click
        PanelOpcoes.Controls.Add(btComentarios)
        btComentarios.BringToFront()

        btQtd = New ImageButton
        btQtd.AlinharImagem = ImageButton.Alinhamento.Esquerda
        btQtd.Imagem = New Bitmap(ImgQtd.Image)
        btQtd.Size = New Size(171, 50)
        btQtd.Location = ImgQtd.Location
        btQtd.FontSize = 11
        btQtd.TextAlign = ImageButton.Alinhamento.Esquerda
        btQtd.Text = "Alterar Qtd"
        AddHandler btQtd.Click, AddressOf Qtd_Click
        PanelOpcoes.Controls.Add(btQtd)
        btQtd.BringToFront()

        ' The panel starts hidden; Opcoes shows it.
        PanelOpcoes.Visible = False
        codprod.Focus()
    End Sub

    ''' <summary>
    ''' Keypad clear key: empties the box objecto names.
    ''' </summary>
    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        If objecto.Name = "codprod" Then
            codprod.Text = ""
            codprod.Focus()
        ElseIf objecto.Name = "qtd" Then
            qtd.Text = ""
            qtd.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Keypad backspace: removes the last character; the empty check keeps Substring from getting a
    ''' length of -1.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If objecto.Name = "codprod" Then
            If codprod.Text <> "" Then
                codprod.Text = codprod.Text.Substring(0, codprod.Text.Length - 1)
            End If
            codprod.Focus()
        ElseIf objecto.Name = "qtd" Then
            If qtd.Text <> "" Then
                qtd.Text = qtd.Text.Substring(0, qtd.Text.Length - 1)
            End If
            qtd.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Called both by btEnviar and by Enter in either text box; what it does depends on which box
    ''' objecto names.
    ''' </summary>
    Sub Enviar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' On codprod there are three cases: nothing entered and nothing listed does nothing, an
        ' empty code with listed lines sends the order, and a typed code is looked up.
        If objecto.Name = "codprod" Then

            If codprod.Text = "" And Produtos.Items.Count = 0 Then
                Exit Sub
            ElseIf codprod.Text = "" Then
                Dim InsertPedido As New SqlCeCommand
                InsertPedido.Connection = connectionCE
                InsertPedido.CommandType = CommandType.Text
                InsertPedido.CommandText = "INSERT INTO pda (tipopedido, target, numero_target, lugar, produtos, quantidades, posto, pda, comentarios) " & _
                    "VALUES (@tipopedido, @target, @numero_target, @subconta, @produtos, @quantidades, @posto, @pda, @comentarios)"
                InsertPedido.Parameters.AddWithValue("@tipopedido", tipopedido)
                ' An order goes to a table (target 1, number selected_mesa) when selected_mesa is
                ' positive, otherwise to target 2 with selected_cartao.
                If selected_mesa > 0 Then
                    InsertPedido.Parameters.AddWithValue("@target", 1)
                    InsertPedido.Parameters.AddWithValue("@numero_target", selected_mesa)
                Else
                    InsertPedido.Parameters.AddWithValue("@target", 2)
                    InsertPedido.Parameters.AddWithValue("@numero_target", selected_cartao)
                End If

                InsertPedido.Parameters.AddWithValue("@subconta", selected_subconta)

                Dim listaProdutos, listaQtds As String
                listaProdutos = ""
                listaQtds = ""
                Dim comentarios As String = ""


                ' Walks every line by index, relying on the three lists staying aligned;
                ' comentarios gets one field per line so its positions match listaProdutos.
                For i As Integer = 0 To codigos.Items.Count - 1

                    ' Comment lines carry code "-1", and their text goes into comentarios; other
                    ' lines add an empty field. For codes 12, @30, -1 with a comment line reading
                    ' "sem sal", listaProdutos is "12;@30;-1;" and comentarios is ";;sem sal;".
                    If codigos.Items(i).ToString = "-1" Then
                        comentarios = comentarios + Trim(Produtos.Items(i)) + ";"
                    Else
                        comentarios = comentarios + ";"
                    End If

                    listaProdutos = listaProdutos + codigos.Items(i).ToString + ";"
                    listaQtds = listaQtds + qtds.Items(i).ToString + ";"
                Next


                InsertPedido.Parameters.AddWithValue("@produtos", listaProdutos)
                InsertPedido.Parameters.AddWithValue("@quantidades", listaQtds)
                InsertPedido.Parameters.AddWithValue("@posto", myPosto)
                InsertPedido.Parameters.AddWithValue("@pda", pda_posto)
                InsertPedido.Parameters.AddWithValue("@comentarios", comentarios)
                ' On failure the lists are kept, so the user can retry after reading the error.
                Try
                    InsertPedido.ExecuteNonQuery()
                Catch ex As Exception
                    InsertPedido.Dispose()
                    Mensagem.Label1.Text = ex.Message
                    Mensagem.ShowDialog()
                    Exit Sub
                End Try
                InsertPedido.Dispose()

                ' Clearing fields and lists before setting DialogResult to OK leaves the form
                ' empty if it is shown again.
                codprod.Text = ""
                NomeProd.Text = ""
                qtd.Text = ""
                Produtos.Items.Clear()
                codigos.Items.Clear()
                qtds.Items.Clear()

                Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Else
                ' Resets meia so an earlier product's choice does not carry over to this lookup.
                meia = False
                Dim ProdReader As SqlCeDataReader
                Dim ProdCommand As New SqlCeCommand
                ProdCommand.Connection = connectionCE
                ProdCommand.CommandType = CommandType.Text
                ' The typed text is tried first as codigopp and, if no row matches, as codigo.
                ProdCommand.CommandText = "SELECT descricao, meiadose FROM produtos WHERE (codigopp = @codigopp)"
                ProdCommand.Parameters.AddWithValue("@codigopp", codprod.Text)
                Try
                    ProdReader = ProdCommand.ExecuteReader
                    If ProdReader.Read Then
                        NomeProd.Text = ProdReader.Item("descricao")
                        ' For a product with meiadose = 1 the EscolhaMeia dialog is shown;
                        ' cancelling it abandons the entry and returns to codprod.
                        If ProdReader.Item("meiadose") = 1 Then
                            EscolhaMeia.Nome.Text = NomeProd.Text
                            If EscolhaMeia.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                                ProdReader.Close()
                                ProdCommand.Dispose()
                                NomeProd.Text = "< nenhum seleccionado >"
                                codprod.Text = ""
                                codprod.Focus()
                                Exit Sub
                            End If
                        End If
                    Else
                        ' The reader is closed before the command is re-run, since the same
                        ' command and connection are reused for the fallback query.
                        ProdReader.Close()
                        ProdReader.Dispose()
                        ProdCommand.Parameters.Clear()
                        ProdCommand.CommandText = "SELECT descricao, meiadose FROM produtos WHERE (codigo = @codigo)"
                        ProdCommand.Parameters.AddWithValue("@codigo", codprod.Text)
                        ProdReader = ProdCommand.ExecuteReader

                        If ProdReader.Read Then
                            NomeProd.Text = ProdReader.Item("descricao")
                            If ProdReader.Item("meiadose") = 1 Then
                                EscolhaMeia.Nome.Text = NomeProd.Text
                                If EscolhaMeia.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                                    ProdReader.Close()
                                    ProdCommand.Dispose()
                                    NomeProd.Text = "< nenhum seleccionado >"
                                    codprod.Text = ""
                                    codprod.Focus()
                                    Exit Sub
                                End If
                            End If
                        Else
                            ' Neither code matched: the entry is refused but codprod keeps its
                            ' text so it can be corrected.
                            Mensagem.Label1.Text = "Produto Inexistente!"
                            Mensagem.ShowDialog()
                            ProdReader.Close()
                            ProdCommand.Dispose()
                            NomeProd.Text = "< nenhum seleccionado >"
                            codprod.Focus()
                            Exit Sub
                        End If
                    End If
                    ProdReader.Close()
                Catch
                    Mensagem.Label1.Text = "Perdeu a Ligação à Base de Dados!"
                    Mensagem.ShowDialog()
                End Try
                ProdCommand.Dispose()
                ' Focusing qtd makes objecto point at it, so the next Enter adds the line instead
                ' of looking the code up again.
                qtd.Focus()
            End If

        ElseIf objecto.Name = "qtd" Then

            ' An empty or "0" quantity becomes 1.
            If qtd.Text = "" Or qtd.Text = "0" Then
                qtd.Text = "1"
            End If

            If codprod.Text = "" Then
                Mensagem.Label1.Text = "Não seleccionou nenhum produto para inserir!"
                Mensagem.ShowDialog()
                codprod.Focus()
                Exit Sub
            End If

            ' Same two-step lookup as above, codigopp first and then codigo, now also reading
            ' prices and group.
            adicionado = False
            Dim QueryCodigo As SqlCeDataReader = Nothing
            Dim comandcodigo As New SqlCeCommand
            comandcodigo.Connection = connectionCE
            comandcodigo.CommandType = CommandType.Text
            comandcodigo.CommandText = "SELECT codigo, precovenda, precomeia, grupo FROM produtos WHERE (codigopp = @codigopp)"
            comandcodigo.Parameters.AddWithValue("@codigopp", codprod.Text)

            Try
                QueryCodigo = comandcodigo.ExecuteReader
                If Not QueryCodigo.Read Then
                    QueryCodigo.Close()
                    comandcodigo.Parameters.Clear()
                    comandcodigo.CommandText = "SELECT codigo, precovenda, precomeia, grupo FROM produtos WHERE (codigo = @codigo)"
                    comandcodigo.Parameters.AddWithValue("@codigo", codprod.Text)
                    QueryCodigo = comandcodigo.ExecuteReader
                    QueryCodigo.Read()
                End If

                ' Descriptions starting with "@" skip the price check; any other product needs a
                ' non-zero price for the kind of line being added, precomeia when meia is set and
                ' precovenda otherwise.
                If Not NomeProd.Text.Substring(0, 1) = "@" Then
                    If meia And QueryCodigo.Item("precomeia") = 0 Then
                        QueryCodigo.Close()
                        comandcodigo.Dispose()
                        Mensagem.Label1.Text = "Não pode inserir este produto, não tem preço definido!"
                        Mensagem.ShowDialog()
                        qtd.Text = ""
                        NomeProd.Text = "< nenhum seleccionado >"
                        codprod.Text = ""
                        codprod.Focus()
                        Exit Sub
                    ElseIf Not meia And QueryCodigo.Item("precovenda") = 0 Then
                        QueryCodigo.Close()
                        comandcodigo.Dispose()
                        Mensagem.Label1.Text = "Não pode inserir este produto, não tem preço definido!"
                        Mensagem.ShowDialog()
                        qtd.Text = ""
                        NomeProd.Text = "< nenhum seleccionado >"
                        codprod.Text = ""
                        codprod.Focus()
                        Exit Sub
                    End If
                End If


                ' A line with meia set shows as quantity + " (1/2)" + name and stores the quantity
                ' with a leading "-": quantity 2 for "Sopa" gives "2 (1/2)Sopa" and "-2". Without
                ' meia it is "2 Sopa" and "2".
                If meia = True Then
                    If QueryCodigo.Item("precomeia") = 0 Then
                        QueryCodigo.Close()
                        comandcodigo.Dispose()
                        Mensagem.Label1.Text = "Não pode inserir este produto, não tem preço definido!"
                        Mensagem.ShowDialog()
                        qtd.Text = ""
                        NomeProd.Text = "< nenhum seleccionado >"
                        codprod.Text = ""
                        codprod.Focus()
                        Exit Sub
                    Else
                        Produtos.Items.Add(qtd.Text + " (1/2)" + NomeProd.Text)
                        qtds.Items.Add("-" + qtd.Text)
                        ' codprod is overwritten with the internal codigo, so codigos and the
                        ' later complementares queries use codigo even when the user typed
                        ' codigopp.
                        codprod.Text = QueryCodigo.Item("codigo")
                    End If
                Else
                    If QueryCodigo.Item("precovenda") = 0 And Not NomeProd.Text.Substring(0, 1) = "@" Then
                        QueryCodigo.Close()
                        comandcodigo.Dispose()
                        Mensagem.Label1.Text = "Não pode inserir este produto, não tem preço definido!"
                        Mensagem.ShowDialog()
                        qtd.Text = ""
                        NomeProd.Text = "< nenhum seleccionado >"
                        codprod.Text = ""
                        codprod.Focus()
                        Exit Sub
                    Else
                        Produtos.Items.Add(qtd.Text + " " + NomeProd.Text)
                        qtds.Items.Add(qtd.Text)
                        codprod.Text = QueryCodigo.Item("codigo")
                    End If
                End If

                ' Adding the code last completes the aligned triple for this line.
                codigos.Items.Add(codprod.Text)
                ' Selecting the new line lets the automatic comment dialog read its text through
                ' Produtos.SelectedItem.
                Produtos.SelectedIndex = Produtos.Items.Count - 1

                Dim grupo As Integer = QueryCodigo.Item("grupo")
                QueryCodigo.Close()

                ' A group of 0 means no group, so no automatic comment is asked for; nor is one
                ' for a group that is no longer among the rows.
                If grupo > 0 Then
                    comandcodigo.Parameters.Clear()
                    comandcodigo.CommandText = "SELECT comentauto FROM grupos WHERE codigo = @codigo"
                    comandcodigo.Parameters.AddWithValue("@codigo", grupo)
                    QueryCodigo = comandcodigo.ExecuteReader

                    If QueryCodigo.Read() AndAlso QueryCodigo.Item("comentauto") = 1 Then

                        QueryCodigo.Close()
                        Comentarios.codigo_produto = codprod.Text
                        Comentarios.Produto.Text = Produtos.SelectedItem.ToString
                        Comentarios.ShowDialog()
                    End If
                    QueryCodigo.Close()

                End If

                comandcodigo.Parameters.Clear()
                comandcodigo.CommandText = "SELECT c.codigo, p.descricao FROM complementares c, produtos p WHERE (c.codigo = p.codigo) AND (c.prodorigem = @prodorigem) AND (c.obrigatorio = 1)"
                comandcodigo.Parameters.AddWithValue("@prodorigem", codprod.Text)
                QueryCodigo = comandcodigo.ExecuteReader

                While QueryCodigo.Read
                    ' Each obligatory side item gets its own line: the description indented by a
                    ' space, the parent's quantity, and code "@" + codigo, which marks it as a
                    ' side item for Delete_Click and Enviar_Click.
                    Produtos.Items.Add(" " + QueryCodigo.Item("descricao").ToString)
                    qtds.Items.Add(qtd.Text)
                    codigos.Items.Add("@" + QueryCodigo.Item("codigo").ToString)
                End While
                QueryCodigo.Close()


                comandcodigo.Parameters.Clear()
                ' Only the number of optional side items is counted here; when there are any, the
                ' Complementares dialog is shown.
                comandcodigo.CommandText = "SELECT COUNT(codigo) AS num FROM complementares WHERE (prodorigem = @prodorigem) AND (obrigatorio = 0)"
                comandcodigo.Parameters.AddWithValue("@prodorigem", codprod.Text)
                QueryCodigo = comandcodigo.ExecuteReader
                QueryCodigo.Read()
                If QueryCodigo.Item("num") > 0 Then
                    QueryCodigo.Close()
                    Complementares.ShowDialog()
                    ' Exit Try jumps past the Close below, which is not needed because the reader
                    ' was already closed, and carries on with the reset after the Try block.
                    Exit Try
                End If
                QueryCodigo.Close()


            Catch ex As Exception
                ' The reader may still be Nothing if the first ExecuteReader threw.
                If QueryCodigo IsNot Nothing Then QueryCodigo.Close()
                comandcodigo.Dispose()
                Mensagem.Label1.Text = "Ocorreu um Erro! " + ex.Message
                Mensagem.ShowDialog()
                Exit Sub
            End Try
            comandcodigo.Dispose()
            ' Clears the entry fields for the next product and puts focus back on codprod, so the
            ' next Enter acts on the code box again.
            codprod.Text = ""
            NomeProd.Text = "< nenhum seleccionado >"
            qtd.Text = ""
            codprod.Focus()

            btEnviar.Imagem.Dispose()
            btEnviar.Imagem = New Bitmap(ImgEnter.Image)
            btEnviar.Refresh()
            ' Marks a completed add, after all dialogs for this line have closed.
            adicionado = True
        End If

    End Sub



    ''' <summary>
    ''' These two handlers are what set objecto; every keypad and Enter action depends on them.
    ''' </summary>
    Private Sub codprod_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles codprod.GotFocus
        objecto = codprod
    End Sub
    Private Sub qtd_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles qtd.GotFocus
        objecto = qtd
    End Sub

    ''' <summary>
    ''' Changes the quantity of the selected product line; side-item and comment lines are refused
    ''' as in Comentarios_Click.
    ''' </summary>
    Private Sub Qtd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If Me.Produtos.SelectedIndex = -1 Then
            Mensagem.Label1.Text = "Seleccione um produto da lista!"
            Mensagem.ShowDialog()
            Exit Sub
        End If

        If codigos.Items(Produtos.SelectedIndex).ToString.First = "@" OrElse codigos.Items(Produtos.SelectedIndex) = -1 Then
            Mensagem.Label1.Text = "Seleccione um produto da lista!"
            Mensagem.ShowDialog()
            Exit Sub
        End If

        ' The dialog is pre-filled with the stored quantity, which may carry the leading "-" of a
        ' "(1/2)" line.
        Quantidade.Numero.Text = qtds.Items(Produtos.SelectedIndex)
        Dim ResultadoQuantidade As DialogResult
        ResultadoQuantidade = Quantidade.ShowDialog()
        If ResultadoQuantidade = Windows.Forms.DialogResult.OK Then

            Dim comand As New SqlCeCommand
            comand.Connection = connectionCE
            comand.CommandType = CommandType.Text
            comand.CommandText = "SELECT descricao, precovenda, precomeia FROM produtos WHERE codigo = @codigo"
            comand.Parameters.AddWithValue("@codigo", codigos.Items(Produtos.SelectedIndex))
            Try
                Dim QueryPrecos As SqlCeDataReader
                QueryPrecos = comand.ExecuteReader
                QueryPrecos.Read()
                ' A "-" prefix marks a "(1/2)" line, and the prefix and label are rebuilt around
                ' novaquantidade: old "-2" with new value 3 gives "-3" and "3 (1/2)" + descricao.
                If qtds.Items(Produtos.SelectedIndex).ToString.Substring(0, 1) = "-" Then
                    qtds.Items(Produtos.SelectedIndex) = "-" + novaquantidade
                    Produtos.Items(Produtos.SelectedIndex) = novaquantidade + " (1/2)" + QueryPrecos.Item("descricao")
                Else
                    qtds.Items(Produtos.SelectedIndex) = novaquantidade
                    Produtos.Items(Produtos.SelectedIndex) = novaquantidade + " " + QueryPrecos.Item("descricao")
                End If

                QueryPrecos.Close()
            Catch
                Mensagem.Label1.Text = "Perdeu a Ligação à Base de Dados!"
                Mensagem.ShowDialog()
            End Try
            comand.Dispose()
        End If
        PanelOpcoes.Visible = False
        codprod.Focus()
    End Sub

    ''' <summary>
    ''' Removes the selected line along with the lines that depend on it, asking for confirmation
    ''' first.
    ''' </summary>
    Private Sub Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If Me.Produtos.SelectedIndex = -1 Then
            Mensagem.Label1.Text = "Seleccione um produto da lista!"
            Mensagem.ShowDialog()
            Exit Sub
        End If

        ' A side item is removed only if complementares marks it as optional for its parent
        ' product. The parent is the nearest line above that is neither a side item ("@") nor a
        ' comment (-1), which sits between a product and its side items.
        If codigos.Items(Produtos.SelectedIndex).ToString.First = "@" Then
            ' The "@" prefix is stripped to get the side item's real product code for the
            ' complementares lookup.
            Dim CodRaw As String = codigos.Items(Produtos.SelectedIndex)
            CodRaw = CodRaw.Replace("@", "")

            ' Walks upward from the line above the selection, skipping side-item and comment
            ' lines, to find the parent product's index.
            Dim i As Integer = Produtos.SelectedIndex - 1
            While codigos.Items(i).ToString.First = "@" Or codigos.Items(i).ToString = "-1"
                i = i - 1
            End While

            Dim produtoInicio As Integer = codigos.Items(i)

            Dim queryObrig As New SqlCeCommand
            queryObrig.Connection = connectionCE
            queryObrig.CommandType = CommandType.Text
            queryObrig.CommandText = "SELECT obrigatorio FROM complementares WHERE (prodorigem = @prodorigem) AND (codigo = @codigo)"
            queryObrig.Parameters.AddWithValue("@prodorigem", produtoInicio)
            queryObrig.Parameters.AddWithValue("@codigo", CodRaw)
            Dim QueryResultObrig As SqlCeDataReader
            QueryResultObrig = queryObrig.ExecuteReader
            QueryResultObrig.Read()
            ' Only a side item with obrigatorio = 0 for this parent may be removed, and only after
            ' the user confirms.
            If QueryResultObrig.Item("obrigatorio") = 0 Then
                QueryResultObrig.Close()
                queryObrig.Parameters.Clear()
                queryObrig.CommandText = "SELECT descricao FROM produtos WHERE codigo = @codigo"
                queryObrig.Parameters.AddWithValue("@codigo", CodRaw)
                QueryResultObrig = queryObrig.ExecuteReader
                QueryResultObrig.Read()
                If MsgBox("Deseja remover da lista o produto '" + QueryResultObrig.Item("descricao") + "'?", MsgBoxStyle.YesNo, "Confirmação") = MsgBoxResult.Yes Then
                    ' Produtos is removed last because its SelectedIndex is the index for all
                    ' three removals; removing from Produtos first would change or clear that
                    ' index.
                    codigos.Items.RemoveAt(Produtos.SelectedIndex)
                    qtds.Items.RemoveAt(Produtos.SelectedIndex)
                    Produtos.Items.RemoveAt(Produtos.SelectedIndex)
                End If
                QueryResultObrig.Close()
            Else
                QueryResultObrig.Close()
                Mensagem.Label1.Text = "Este item é obrigatório, não pode ser removido!"
                Mensagem.ShowDialog()
            End If
            queryObrig.Dispose()

        ElseIf codigos.Items(Produtos.SelectedIndex) > -1 Then

            Dim comand As New SqlCeCommand
            comand.Connection = connectionCE
            comand.CommandType = CommandType.Text
            comand.CommandText = "SELECT descricao FROM produtos WHERE codigo = @codigo"
            comand.Parameters.AddWithValue("@codigo", codigos.Items(Produtos.SelectedIndex))
            Try
                Dim DescQuery As SqlCeDataReader
                DescQuery = comand.ExecuteReader
                DescQuery.Read()
                If MsgBox("Deseja remover da lista o produto '" + DescQuery.Item("descricao") + "'?", MsgBoxStyle.YesNo, "Confirmação") = MsgBoxResult.Yes Then

                    ' The cleanup below is skipped when the product is the last line, since there
                    ' is no following line to inspect.
                    If Produtos.SelectedIndex < Produtos.Items.Count - 1 Then

                        ' Removes following lines while they are comments or side items, each time
                        ' at SelectedIndex + 1. For codes 10, -1, @5, @6, 11, deleting 10 removes
                        ' -1, @5 and @6 and stops at 11, leaving only 11.
                        While (codigos.Items(Produtos.SelectedIndex + 1).ToString = "-1") Or codigos.Items(Produtos.SelectedIndex + 1).ToString.First = "@"

                            codigos.Items.RemoveAt(Produtos.SelectedIndex + 1)
                            qtds.Items.RemoveAt(Produtos.SelectedIndex + 1)
                            Produtos.Items.RemoveAt(Produtos.SelectedIndex + 1)

                            ' Stops once the product is the last line, so the While condition
                            ' never indexes past the end.
                            If Produtos.SelectedIndex = Produtos.Items.Count - 1 Then
                                Exit While
                            End If

                        End While
                    End If

                    codigos.Items.RemoveAt(Produtos.SelectedIndex)
                    qtds.Items.RemoveAt(Produtos.SelectedIndex)
                    Produtos.Items.RemoveAt(Produtos.SelectedIndex)

                End If
                DescQuery.Close()
            Catch
                Mensagem.Label1.Text = "Perdeu a Ligação à Base de Dados!"
                Mensagem.ShowDialog()
            End Try
            comand.Dispose()

        Else
            ' Comment lines (code -1) are removed directly, with no confirmation.
            codigos.Items.RemoveAt(Produtos.SelectedIndex)
            qtds.Items.RemoveAt(Produtos.SelectedIndex)
            Produtos.Items.RemoveAt(Produtos.SelectedIndex)
        End If
        codprod.Focus()
    End Sub

    ''' <summary>
    ''' btEnviar shows ImgEnter when codprod is empty, which is when Enter sends the order, and
    ''' ImgConfirmar otherwise. The old bitmap is disposed first because each assignment creates a
    ''' new Bitmap copy.
    ''' </summary>
    Private Sub codprod_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles codprod.TextChanged
        If codprod.Text = "" Then
            btEnviar.Imagem.Dispose()
            btEnviar.Imagem = New Bitmap(ImgEnter.Image)
            btEnviar.Refresh()
        Else
            btEnviar.Imagem.Dispose()
            btEnviar.Imagem = New Bitmap(ImgConfirmar.Image)
            btEnviar.Refresh()

        End If
    End Sub

    ''' <summary>
    ''' After the Familias dialog, focus goes to qtd only if it closed without Cancel and codprod
    ''' has text, so the next Enter adds that product; otherwise it goes back to codprod.
    ''' </summary>
    Private Sub Familias_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim result As DialogResult

        result = Familias.ShowDialog()
        If result = Windows.Forms.DialogResult.Cancel Then
            codprod.Focus()
        Else
            If Not codprod.Text = "" Then
                qtd.Focus()
            Else
                codprod.Focus()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Shows the Kbd panel moved up to 116; Teclado2_Click hides it and moves it back to 295.
    ''' </summary>
    Private Sub Teclado_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Teclado.Click
        Kbd.Top = 116
        Kbd.Visible = True
    End Sub

    Private Sub Teclado2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Teclado2.Click
        Kbd.Visible = False
        Kbd.Top = 295
    End Sub

    ''' <summary>
    ''' Disposes the ImageButtons created in ProdList_Load.
    ''' </summary>
    Private Sub ProdList_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        btSearch.Dispose()
        btOpcoes.Dispose()
        btFamilias.Dispose()
        btEnviar.Dispose()
        btKbd2.Dispose()
        btKbd.Dispose()
        Fechar.Dispose()
        btDelete.Dispose()
        btComentarios.Dispose()
        btQtd.Dispose()
    End Sub

    Private Sub PanelOpcoes_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanelOpcoes.Paint
        Dim penBorda5 As New Pen(Color.MidnightBlue)

        penBorda5.DashStyle = Drawing2D.DashStyle.Solid 'define qual estilo da linha.
        ' Width - 1 and Height - 1 keep the border inside the panel, since DrawRectangle's outline
        ' spans one pixel more than the given width and height.
        e.Graphics.DrawRectangle(penBorda5, 0, 0, PanelOpcoes.Width - 1, PanelOpcoes.Height - 1)
        penBorda5.Dispose() 'Libera o recurso GDI para uso de outras unidades.
    End Sub

End Class
