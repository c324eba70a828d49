' Lets the user pick a comment and add it, optionally prefixed with "Com " or "Sem ", as an
' indented line under the product selected in ProdList. On load it builds image buttons over
' designer placeholders and counts the groups. With no groups it lists the products of the
' 'Comentarios' family. Otherwise it fills two parallel lists with group codes and names, starts
' at the product's group given by codigo_produto, and calls Grupo_Click to load that group's
' options. Back and Front only change the group button's caption and Tag; Lista is reloaded only
' when that button is clicked.
Imports System.Data
Imports System.Data.SqlServerCe

Public Class Comentarios

    ' Declarar os botões
    '=============================
    Private btBack As ImageButton
    Private btFront As ImageButton
    Private btUp As ImageButton
    Private btDown As ImageButton
    Private btOK As ImageButton
    Private btCom As ImageButton
    Private btSem As ImageButton
    Private btGrupo1 As ImageButton
    '=============================

    ' Variáveis de Classe Necessárias
    '=============================
    Private colunas As Integer
    ''' <summary>
    ''' arraycodigo and arraynome are filled together from the same query, so the same index gives
    ''' one group's code and name; both exist only when colunas &gt; 0.
    ''' </summary>
    Private arraycodigo As ArrayList
    Private arraynome As ArrayList
    ''' <summary>
    ''' Row is the index into the two group lists that the group button currently shows.
    ''' </summary>
    Private Row As Integer
    '=============================

    Private Sub Back_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Row stops at 0 and does not wrap. With three groups, Row moves only between 0 and 2.
        If Row = 0 Then Exit Sub
        ' Back and Front stay disabled while the caption and Tag are swapped, and are re-enabled
        ' after the refresh.
        btBack.Enabled = False
        btFront.Enabled = False
        Row -= 1
        ' The button shows as pressed only when its group is the one whose options are in Lista.
        ' For example, after browsing away from group 7 and back, Tag equals selected again and
        ' Down returns.
        btGrupo1.Down = False
        btGrupo1.Text = arraynome(Row)
        btGrupo1.Tag = arraycodigo(Row)
        btGrupo1.Refresh()
        btBack.Enabled = True
        btFront.Enabled = True
        If btGrupo1.Tag = selected Then btGrupo1.Down = True
    End Sub

    Private Sub Front_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Row + 1 = colunas marks the last group. This holds because colunas and the list lengths
        ' both come from the grupos table.
        If Row + 1 = colunas Then Exit Sub
        btBack.Enabled = False
        btFront.Enabled = False
        Row += 1
        btGrupo1.Down = False
        btGrupo1.Text = arraynome(Row)
        btGrupo1.Tag = arraycodigo(Row)
        btGrupo1.Refresh()
        btBack.Enabled = True
        btFront.Enabled = True
        If btGrupo1.Tag = selected Then btGrupo1.Down = True
    End Sub

    Private Sub Up_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Index 0 is the blank entry, so Up stops there.
        If Lista.SelectedIndex > 0 Then
            Lista.SelectedIndex -= 1
        End If
    End Sub

    Private Sub Down_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Lista.SelectedIndex < Lista.Items.Count - 1 Then
            Lista.SelectedIndex += 1
        End If
    End Sub

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' An index of 0 (the blank entry) or -1 (nothing selected) acts as cancel and closes
        ' without changes.
        If Lista.SelectedIndex < 1 Then
            ' Cancel
            Close()
        Else
            ' The text goes right after the selected product, indented by six spaces. codigos and
            ' qtds get -1 at the same position so the three lists stay aligned.
            ProdList.Produtos.Items.Insert(ProdList.Produtos.SelectedIndex + 1, "      " & Lista.SelectedItem.ToString)
            ProdList.codigos.Items.Insert(ProdList.Produtos.SelectedIndex + 1, -1)
            ProdList.qtds.Items.Insert(ProdList.Produtos.SelectedIndex + 1, -1)
            Close()
        End If
    End Sub

    Private Sub Com_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The blank entry at index 0 never takes a prefix.
        If Lista.SelectedIndex > 0 Then
            If btCom.Down Then
                ' Tinha "Com" -> Remover
                Lista.Items(Lista.SelectedIndex) = Lista.SelectedItem.ToString.Remove(0, 4)
                btCom.Down = False
            ElseIf btSem.Down Then
                ' Tinha "Sem" -> Mudar para "Com"
                Lista.Items(Lista.SelectedIndex) = Lista.SelectedItem.ToString.Remove(0, 4)
                Lista.Items(Lista.SelectedIndex) = "Com " & Lista.SelectedItem.ToString
                btSem.Down = False
                btCom.Down = True
            ElseIf btCom.Down = False Then
                ' Não tinha nada -> Adicionar "Com"
                Lista.Items(Lista.SelectedIndex) = "Com " & Lista.SelectedItem.ToString
                btCom.Down = True
            End If
        End If
    End Sub

    Private Sub Sem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Lista.SelectedIndex > 0 Then
            ' Sem_Click mirrors Com_Click with the two prefixes and toggles swapped.
            If btSem.Down Then
                ' Tinha "Sem" -> Remover
                Lista.Items(Lista.SelectedIndex) = Lista.SelectedItem.ToString.Remove(0, 4)
                btSem.Down = False
            ElseIf btCom.Down Then
                ' Tinha "Com" -> Mudar para "Sem"
                Lista.Items(Lista.SelectedIndex) = Lista.SelectedItem.ToString.Remove(0, 4)
                Lista.Items(Lista.SelectedIndex) = "Sem " & Lista.SelectedItem.ToString
                btCom.Down = False
                btSem.Down = True
            ElseIf btSem.Down = False Then
                ' Não tinha nada -> Adicionar "Sem"
                Lista.Items(Lista.SelectedIndex) = "Sem " & Lista.SelectedItem.ToString
                btSem.Down = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Holds the Tag of the group whose options fill Lista; Back_Click and Front_Click compare
    ''' against it.
    ''' </summary>
    Private selected As Integer

    Private Sub Grupo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' With no groups, Lista holds the 'Comentarios' products loaded at start and the button
        ' has no Tag, so clicks are ignored.
        If colunas = 0 Then Exit Sub
        '--------------------------------------------------
        Dim Command As New SqlCeCommand
        Dim results As SqlCeDataReader
        Lista.Items.Clear()
        ' The blank first entry is the cancel choice, so real options start at index 1.
        Lista.Items.Add("")
        Command.Connection = connectionCE
        Command.CommandType = CommandType.Text
        Command.CommandText = "SELECT codigo, descricao FROM opcoes WHERE grupo = @grupo ORDER BY descricao"
        ' The group button's Tag holds the group codigo taken from the grupos table.
        Command.Parameters.AddWithValue("@grupo", btGrupo1.Tag)
        results = Command.ExecuteReader
        While results.Read
            Lista.Items.Add(results("descricao"))
        End While
        results.Close()
        Command.Dispose()
        ' Guardar o grupo seleccionado
        selected = btGrupo1.Tag
        btGrupo1.Down = True
    End Sub

    ''' <summary>
    ''' Shared, so the caller sets it before the form loads; the load step uses it to find the
    ''' product's group.
    ''' </summary>
    Public Shared codigo_produto As Integer

    Private Sub Comentarios_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Definir os Pontos dos Botões
        '================================
        btBack = New ImageButton
        btBack.AlinharImagem = ImageButton.Alinhamento.Centro
        btBack.Imagem = New Bitmap(ImgBack.Image)
        btBack.Location = ImgBack.Location
        btBack.Size = ImgBack.Size
        AddHandler btBack.Click, AddressOf Back_Click
        Panel1.Controls.Add(btBack)
        btFront = New ImageButton
        btFront.AlinharImagem = ImageButton.Alinhamento.Centro
        btFront.Imagem = New Bitmap(ImgFront.Image)
        btFront.Location = ImgFront.Location
        btFront.Size = ImgFront.Size
        AddHandler btFront.Click, AddressOf Front_Click
        Panel1.Controls.Add(btFront)
        btUp = New ImageButton
        btUp.AlinharImagem = ImageButton.Alinhamento.Centro
        btUp.Imagem = New Bitmap(ImgUp.Image)
        btUp.Location = ImgUp.Location
        btUp.Size = ImgUp.Size
        AddHandler btUp.Click, AddressOf Up_Click
        Panel1.Controls.Add(btUp)
        btDown = New ImageButton
        btDown.AlinharImagem = ImageButton.Alinhamento.Centro
        btDown.Imagem = New Bitmap(ImgDown.Image)
        btDown.Location = ImgDown.Location
        btDown.Size = ImgDown.Size
        AddHandler btDown.Click, AddressOf Down_Click
        Panel1.Controls.Add(btDown)
        btOK = New ImageButton
        btOK.AlinharImagem = ImageButton.Alinhamento.Centro
        ' The OK button starts with the ImgMesa image and Flat, the same look used when nothing
        ' real is selected.
        btOK.Imagem = New Bitmap(ImgMesa.Image)
        btOK.Location = ImgOK.Location
        btOK.Size = ImgOK.Size
        btOK.Flat = True
        AddHandler btOK.Click, AddressOf OK_Click
        Panel1.Controls.Add(btOK)
        btCom = New ImageButton
        btCom.TextAlign = ImageButton.Alinhamento.Centro
        btCom.Location = Com.Location
        btCom.Size = Com.Size
        btCom.FontColor = Color.Black
        btCom.FontSize = 10
        btCom.Text = Com.Text
        btCom.ShowRect = True
        AddHandler btCom.Click, AddressOf Com_Click
        Panel1.Controls.Add(btCom)
        btSem = New ImageButton
        btSem.TextAlign = ImageButton.Alinhamento.Centro
        btSem.Location = Sem.Location
        btSem.Size = Sem.Size
        btSem.FontColor = Color.Black
        btSem.FontSize = 10
        btSem.Text = Sem.Text
        btSem.ShowRect = True
        AddHandler btSem.Click, AddressOf Sem_Click
        Panel1.Controls.Add(btSem)
        btGrupo1 = New ImageButton
        btGrupo1.Name = "Grupo1"
        btGrupo1.TextAlign = ImageButton.Alinhamento.Centro
        btGrupo1.Location = Button1.Location
        btGrupo1.Size = Button1.Size
        btGrupo1.FontColor = Color.Black
        btGrupo1.FontSize = 10
        btGrupo1.ShowRect = True
        ' Stays hidden until one of the two load paths fills Lista.
        btGrupo1.Visible = False
        AddHandler btGrupo1.Click, AddressOf Grupo_Click
        Panel1.Controls.Add(btGrupo1)
        '================================
        Lista.Items.Clear()

        ' Criar comando SQL
        '================================
        Dim Command As New SqlCeCommand
        Dim results As SqlCeDataReader
        Command.Connection = connectionCE
        Command.CommandType = CommandType.Text
        Command.CommandText = "SELECT COUNT(codigo) AS colunas FROM grupos"
        results = Command.ExecuteReader
        results.Read()
        ' colunas is the number of rows in grupos and decides which load path runs.
        colunas = results("colunas")
        results.Close()
        If colunas = 0 Then
            ' Não existem grupos. Comentários vai ser o 1º grupo.
            Command.CommandText = "SELECT codigo FROM familias WHERE descricao = 'Comentarios'"
            results = Command.ExecuteReader
            ' With no 'Comentarios' family there is nothing to show, so a message appears and the
            ' form closes; Exit Sub stops the rest of the load.
            If results.Read() = False Then
                results.Close()
                Command.Dispose()
                Mensagem.Label1.Text = "Não existem comentários no sistema!"
                Mensagem.ShowDialog()
                Close()
                Exit Sub
            End If
            Dim codigoComentarios As Integer = results("codigo")
            results.Close()
            Lista.Items.Add("")
            Command.CommandText = "SELECT codigo, descricao FROM produtos WHERE familia = @familia ORDER BY descricao"
            Command.Parameters.AddWithValue("@familia", codigoComentarios)
            results = Command.ExecuteReader
            While results.Read
                Lista.Items.Add(results("descricao"))
            End While
            results.Close()
            btGrupo1.Text = "Comentários"
            btGrupo1.Down = True
            btGrupo1.Visible = True
            ' Only one pseudo-group exists here, so the browse arrows are hidden.
            btBack.Visible = False
            btFront.Visible = False
        Else
            ' Existem grupos
            arraycodigo = New ArrayList
            arraynome = New ArrayList
            Command.CommandText = "SELECT codigo, descricao FROM grupos ORDER BY descricao"
            results = Command.ExecuteReader
            While results.Read
                arraycodigo.Add(results("codigo"))
                arraynome.Add(results("descricao"))
            End While
            results.Close()
            ' Obter Grupo do Produto
            Command.CommandText = "SELECT grupo FROM produtos WHERE codigo = @codigo"
            Command.Parameters.AddWithValue("@codigo", codigo_produto)
            results = Command.ExecuteReader
            results.Read()
            Dim grupo As Integer = results("grupo")
            results.Close()
            ' A group of 0 or less means the product has no group, and the first group is shown;
            ' so does a group that is no longer among the rows.
            If grupo > 0 Then
                ' IndexOf gives the product's group position. For codes [4, 7, 9] and grupo 7, Row
                ' becomes 1.
                Row = arraycodigo.IndexOf(grupo)
                If Row < 0 Then Row = 0
            Else
                Row = 0
            End If
            btGrupo1.Text = arraynome(Row)
            btGrupo1.Tag = arraycodigo(Row)
            btGrupo1.Visible = True

            ' Called directly so the options load and the button shows as pressed without a click.
            Grupo_Click(btGrupo1, e)
        End If
        Command.Dispose()
    End Sub

    Private Sub Comentarios_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' The buttons made in Comentarios_Load are disposed when the form closes.
        btBack.Dispose()
        btFront.Dispose()
        btUp.Dispose()
        btDown.Dispose()
        btOK.Dispose()
        btCom.Dispose()
        btSem.Dispose()
        btGrupo1.Dispose()
        ' The group lists are created only when groups exist, so they are cleared only then.
        If colunas > 0 Then
            arraycodigo.Clear()
            arraynome.Clear()
        End If
    End Sub

    Private Sub Lista_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Lista.SelectedIndexChanged
        If Lista.SelectedIndex < 1 Then
            ' Seleccionou nada
            btOK.Imagem.Dispose()
            btOK.Imagem = New Bitmap(ImgMesa.Image)
            btOK.Flat = True
            btOK.Refresh()
            ' The blank entry takes no prefix, so both toggles are released.
            btCom.Down = False
            btSem.Down = False
        Else
            btOK.Imagem.Dispose()
            btOK.Imagem = New Bitmap(ImgOK.Image)
            btOK.Flat = False
            btOK.Refresh()
            ' Seleccionou um produto com comentários
            btCom.Down = False
            btSem.Down = False
            If Lista.SelectedItem.ToString.StartsWith("Com ") Then
                btCom.Down = True
            ElseIf Lista.SelectedItem.ToString.StartsWith("Sem ") Then
                btSem.Down = True
            End If
        End If
    End Sub

End Class
