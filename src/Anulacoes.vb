' Lets the operator take items from a table's or card's open consumption and queue them for
' cancellation, then records that request locally. Load reads the consumption rows from SQL Server
' into Consumo, with ids and quantities in arrayid and arrayqtd. Down_Click moves all or part of a
' line into Lista, which is mirrored by arrayid2 and arrayqtd2, and Up_Click moves a whole Lista
' line back. OK_Click writes the queued ids and quantities as one row to the SQL CE pda table.
' Each list changes only together with its two arrays, so a list index is also an index into those
' arrays.
Imports System.Data.SqlClient
Imports System.Data.SqlServerCe

Public Class Anulacoes
    Dim btBack As ImageButton
    Dim btUp As ImageButton
    Dim btDown As ImageButton
    Dim btOK As ImageButton
    ''' <summary>
    ''' arrayid and arrayqtd follow Consumo row by row, and arrayid2 and arrayqtd2 follow Lista;
    ''' both move handlers merge into an existing entry, so an id appears at most once per pair.
    ''' </summary>
    Private arrayid As ArrayList
    Private arrayqtd As ArrayList
    Private arrayid2 As ArrayList
    Private arrayqtd2 As ArrayList

    ''' <summary>
    ''' Setting DialogResult closes the modal form without saving anything.
    ''' </summary>
    Private Sub Back_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Returns the whole selected Lista line to Consumo; with nothing selected it does nothing.
    ''' </summary>
    Private Sub Up_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Lista.SelectedIndex < 0 Then
            Exit Sub
        End If
        Dim n As Integer
        ' If the id is still in Consumo, the quantities are summed and the text is rebuilt from
        ' the new total plus the existing description, e.g. 2 left plus 1 returned shows 3;
        ' otherwise a new Consumo line is appended.
        If arrayid.IndexOf(arrayid2(Lista.SelectedIndex)) >= 0 Then
            arrayqtd(arrayid.IndexOf(arrayid2(Lista.SelectedIndex))) = Decimal.Add(Decimal.Parse(CType(arrayqtd.Item(arrayid.IndexOf(arrayid2(Lista.SelectedIndex))), String)), Decimal.Parse(CType(arrayqtd2(Lista.SelectedIndex), String)))
            ' Item text is "quantity description", so n points just past the first space and
            ' Substring(n) yields the description.
            n = Consumo.Items(arrayid.IndexOf(arrayid2(Lista.SelectedIndex))).ToString.IndexOf(" ") + 1
            Consumo.Items(arrayid.IndexOf(arrayid2(Lista.SelectedIndex))) = FormatNumber(arrayqtd(arrayid.IndexOf(arrayid2(Lista.SelectedIndex))), 2) & " " & Consumo.Items(arrayid.IndexOf(arrayid2(Lista.SelectedIndex))).ToString.Substring(n)
        Else
            arrayid.Add(arrayid2(Lista.SelectedIndex))
            arrayqtd.Add(arrayqtd2(Lista.SelectedIndex))
            n = Lista.SelectedItem.ToString.IndexOf(" ") + 1
            Consumo.Items.Add(FormatNumber(arrayqtd2(Lista.SelectedIndex), 2) & " " & Lista.SelectedItem.ToString.Substring(n))
        End If
        ' The arrays are trimmed before the list item because removing the item changes
        ' SelectedIndex, which both RemoveAt calls rely on.
        arrayid2.RemoveAt(Lista.SelectedIndex)
        arrayqtd2.RemoveAt(Lista.SelectedIndex)
        Lista.Items.RemoveAt(Lista.SelectedIndex)
    End Sub

    Private Sub Down_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Consumo.SelectedIndex < 0 Then
            Exit Sub
        End If
        Dim novaquantidade As Decimal
        ' Only lines above 1 ask for a quantity, prefilled with the current one; a line of 1 or
        ' less moves whole.
        If Decimal.Parse(arrayqtd(Consumo.SelectedIndex)) > 1 Then
            Quantidade.Numero.Text = FormatNumber(Decimal.Parse(arrayqtd(Consumo.SelectedIndex)), 2)
            If Quantidade.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The dialog's answer is read from ProdList.novaquantidade; asking for more than
                ' the line holds shows an error and changes nothing, as does cancelling the
                ' dialog.
                novaquantidade = Decimal.Parse(ProdList.novaquantidade)
                If novaquantidade > Decimal.Parse(arrayqtd(Consumo.SelectedIndex)) Then
                    Mensagem.Label1.Text = "Quantidade Inválida!"
                    Mensagem.ShowDialog()
                    Exit Sub
                End If
            Else
                Exit Sub
            End If
        Else
            novaquantidade = Decimal.Parse(arrayqtd(Consumo.SelectedIndex))
        End If
        ' n is taken from the Consumo text before that text is rewritten below, so it stays valid
        ' in every branch.
        Dim n As Integer = Consumo.SelectedItem.ToString.IndexOf(" ") + 1
        ' An id already queued has the moved amount added to its Lista line instead of getting a
        ' second line.
        If arrayid2.IndexOf(arrayid(Consumo.SelectedIndex)) >= 0 Then
            arrayqtd2(arrayid2.IndexOf(arrayid(Consumo.SelectedIndex))) = Decimal.Add(Decimal.Parse(CType(arrayqtd2.Item(arrayid2.IndexOf(arrayid(Consumo.SelectedIndex))), String)), novaquantidade)
            Lista.Items(arrayid2.IndexOf(arrayid(Consumo.SelectedIndex))) = FormatNumber(arrayqtd2.Item(arrayid2.IndexOf(arrayid(Consumo.SelectedIndex))), 2) + " " + Consumo.SelectedItem.ToString.Substring(n)
        Else
            arrayid2.Add(arrayid(Consumo.SelectedIndex))
            arrayqtd2.Add(novaquantidade)
            Lista.Items.Add(FormatNumber(novaquantidade, 2) & " " & Consumo.SelectedItem.ToString.Substring(n))
        End If
        ' Moving the full amount removes the Consumo line and its array entries; otherwise the
        ' remainder stays, e.g. 3 with 1 moved leaves 2 in Consumo and 1 in Lista.
        If novaquantidade = Decimal.Parse(CType(arrayqtd(Consumo.SelectedIndex), String)) Then
            arrayid.RemoveAt(Consumo.SelectedIndex)
            arrayqtd.RemoveAt(Consumo.SelectedIndex)
            Consumo.Items.RemoveAt(Consumo.SelectedIndex)
        Else
            arrayqtd(Consumo.SelectedIndex) = Decimal.Subtract(Decimal.Parse(CType(arrayqtd.Item(Consumo.SelectedIndex), String)), novaquantidade)
            Consumo.Items(Consumo.SelectedIndex) = FormatNumber(arrayqtd(Consumo.SelectedIndex), 2) & " " & Consumo.SelectedItem.ToString.Substring(n)
        End If
    End Sub

    ''' <summary>
    ''' Saves the queued cancellations as one pending request and closes the form on success.
    ''' </summary>
    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Lista.Items.Count = 0 Then
            Mensagem.Label1.Text = "A lista para anulação encontra-se vazia!"
            Mensagem.ShowDialog()
            Exit Sub
        End If
        'Gravar processamento na base de dados
        Dim command As New SqlCeCommand
        command.Connection = connectionCE
        ' The lugar column is filled from the @subconta parameter.
        command.CommandText = "INSERT INTO pda (tipopedido, target, numero_target, lugar, produtos, quantidades, posto, pda) VALUES (@tipopedido, @target, @numero_target, @subconta, @produtos, @quantidades, @posto, @pda)"
        command.Parameters.AddWithValue("@tipopedido", tipopedido)
        ' target 1 means a table given by selected_mesa, target 2 a card given by selected_cartao;
        ' a positive selected_mesa picks the table.
        If selected_mesa > 0 Then
            command.Parameters.AddWithValue("@target", 1)
            command.Parameters.AddWithValue("@numero_target", selected_mesa)
        Else
            command.Parameters.AddWithValue("@target", 2)
            command.Parameters.AddWithValue("@numero_target", selected_cartao)
        End If
        command.Parameters.AddWithValue("@subconta", selected_subconta)
        Dim i As Integer
        Dim produtos As String = ""
        Dim quantidades As String = ""
        ' Ids and quantities are joined in matching order, each followed by a semicolon, e.g. ids
        ' 12 and 15 with quantities 1 and 2 give "12;15;" and "1;2;".
        For i = 0 To arrayid2.Count - 1
            produtos = produtos & arrayid2(i).ToString & ";"
            quantidades = quantidades & arrayqtd2(i).ToString & ";"
        Next
        command.Parameters.AddWithValue("@produtos", produtos)
        command.Parameters.AddWithValue("@quantidades", quantidades)
        command.Parameters.AddWithValue("@posto", myPosto)
        command.Parameters.AddWithValue("@pda", pda_posto)
        Try
            command.ExecuteNonQuery()
        Catch
            command.Dispose()
            Mensagem.Label1.Text = "Erro ao processar pedido!"
            Mensagem.ShowDialog()
            Exit Sub
        End Try
        command.Dispose()
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub Anulacoes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'BOTOES
        btBack = New ImageButton
        ' Each ImageButton takes the picture, position and size of a placeholder image and is
        ' wired to its click handler.
        btBack.AlinharImagem = ImageButton.Alinhamento.Centro
        btBack.Imagem = New Bitmap(ImgBack.Image)
        btBack.Location = ImgBack.Location
        btBack.Size = ImgBack.Size
        btBack.ShowRect = True
        AddHandler btBack.Click, AddressOf Back_Click
        Panel1.Controls.Add(btBack)
        btUp = New ImageButton
        btUp.AlinharImagem = ImageButton.Alinhamento.Centro
        btUp.Imagem = New Bitmap(ImgUp.Image)
        btUp.Location = ImgUp.Location
        btUp.Size = ImgUp.Size
        btUp.ShowRect = True
        AddHandler btUp.Click, AddressOf Up_Click
        Panel1.Controls.Add(btUp)
        btDown = New ImageButton
        btDown.AlinharImagem = ImageButton.Alinhamento.Centro
        btDown.Imagem = New Bitmap(ImgDown.Image)
        btDown.Location = ImgDown.Location
        btDown.Size = ImgDown.Size
        btDown.ShowRect = True
        AddHandler btDown.Click, AddressOf Down_Click
        Panel1.Controls.Add(btDown)
        btOK = New ImageButton
        btOK.AlinharImagem = ImageButton.Alinhamento.Centro
        btOK.Imagem = New Bitmap(ImgOK.Image)
        btOK.Location = ImgOK.Location
        btOK.Size = ImgOK.Size
        btOK.ShowRect = True
        AddHandler btOK.Click, AddressOf OK_Click
        Panel1.Controls.Add(btOK)
        'CONSUMO
        arrayid = New ArrayList
        ' The four arrays are created fresh on every load and emptied again in Anulacoes_Closed.
        arrayid2 = New ArrayList
        arrayqtd = New ArrayList
        arrayqtd2 = New ArrayList
        Dim command As New SqlCommand
        command.Connection = connection
        command.CommandType = CommandType.Text
        ' Only rows with id2 = 0 are listed, in id order.
        command.CommandText = "SELECT id, qtd, descricao FROM consumo WHERE (mesa = @mesa) AND (lugar = @lugar) AND (id2 = 0) ORDER BY id"
        If selected_mesa > 0 Then
            command.Parameters.AddWithValue("@mesa", selected_mesa)
            command.Parameters.AddWithValue("@lugar", selected_subconta)
        Else
            ' Cards are stored in consumo as mesa numbers offset by 2000 with lugar 0, so card 5
            ' is queried as mesa 2005.
            command.Parameters.AddWithValue("@mesa", selected_cartao + 2000)
            command.Parameters.AddWithValue("@lugar", 0)
        End If
        Dim reader As SqlDataReader
        Try
            connection.Open()
            reader = command.ExecuteReader
        Catch
            connection.Close()
            command.Dispose()
            Mensagem.Label1.Text = "Perdeu a Ligação à Base de Dados!"
            Mensagem.ShowDialog()
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Exit Sub
        End Try
        ' A failed read still closes the reader and the shared connection.
        Try
            ' Each row adds its id, display text and quantity at the same index in arrayid,
            ' Consumo and arrayqtd.
            While reader.Read
                arrayid.Add(reader.Item("id"))
                Consumo.Items.Add(FormatNumber(reader.Item("qtd"), 2) + " " + reader.Item("descricao"))
                arrayqtd.Add(reader.Item("qtd"))
            End While
        Finally
            reader.Close()
            command.Dispose()
            connection.Close()
        End Try
        ' With nothing to cancel, the form reports it and returns Cancel to the caller.
        If Consumo.Items.Count = 0 Then
            Mensagem.Label1.Text = "Não existe consumo para anular!"
            Mensagem.ShowDialog()
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
    End Sub

    ''' <summary>
    ''' Releases the buttons created in Load and empties the lists and arrays.
    ''' </summary>
    Private Sub Anulacoes_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        'DISPOSE
        btBack.Dispose()
        Consumo.Items.Clear()
        Lista.Items.Clear()
        btUp.Dispose()
        btDown.Dispose()
        btOK.Dispose()
        arrayid.Clear()
        arrayid2.Clear()
        arrayqtd.Clear()
        arrayqtd2.Clear()
    End Sub

End Class
