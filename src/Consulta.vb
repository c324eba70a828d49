' Shows the open consumption lines of the selected table seat or card from the SQL Server
' database, and lets the user go back, request a print or request a transfer. Print and transfer
' requests are written as rows into the local SQL Server CE table pda, tagged with a request type,
' a target kind (1 for a table, 2 for a card), the number, a seat, myPosto and pda_posto. Shared
' state set before the form opens picks the account: selected_mesa above zero means a table,
' otherwise selected_cartao, with selected_subconta as the seat. connectionCE must already be
' open, since it is used here without being opened. The caller reads DialogResult: OK after a
' queued request, Abort on back or on a database failure.
Imports System.Data.SqlClient
Imports System.Data.SqlServerCe
Public Class Consulta

    ''' <summary>
    ''' Touch-friendly buttons built at load time over the designer images, taking their picture,
    ''' position and size.
    ''' </summary>
    Private btBack As ImageButton
    Private btPrint As ImageButton
    Private btTransfer As ImageButton
    ''' <summary>
    ''' Abort tells the caller that nothing was queued.
    ''' </summary>
    Private Sub ImgBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImgBack.Click
        Me.DialogResult = Windows.Forms.DialogResult.Abort
    End Sub

    Private Sub Transferencia(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim vorigem, vtarget As Integer
        ' A positive table number takes priority; otherwise the card is the origin and the target
        ' kind becomes 2.
        If selected_mesa > 0 Then
            vorigem = selected_mesa
            vtarget = 1
        Else

            vorigem = selected_cartao
            vtarget = 2
        End If
        If EscolhaMesa.ShowDialog = DialogResult.OK Then
            ' Only a table can be chosen as its own destination; a card's number is no table's.
            If vtarget = 1 And vorigem = selected_mesa Then
                Mensagem.Label1.Text = "Escolheu a mesma mesa que a de origem!"
                Mensagem.ShowDialog()
                Exit Sub
            End If
            ' The transfer is only queued as request type 7; @lugar receives selected_mesa as it
            ' stands after the destination dialog closes.
            Dim comcon As New SqlCeCommand
            comcon.Connection = connectionCE
            comcon.CommandType = CommandType.Text
            comcon.CommandText = "INSERT INTO pda (tipopedido, target, numero_target, lugar, posto, pda) VALUES (7, @target, @numero_target, @lugar, @posto, @pda)"
            comcon.Parameters.AddWithValue("@target", vtarget)
            comcon.Parameters.AddWithValue("@numero_target", vorigem)
            comcon.Parameters.AddWithValue("@lugar", selected_mesa)
            comcon.Parameters.AddWithValue("@posto", myPosto)
            comcon.Parameters.AddWithValue("@pda", pda_posto)
            comcon.ExecuteNonQuery()
            comcon.Dispose()
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub Consulta_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Each image is copied into a new Bitmap, so the button owns its own picture and can be
        ' disposed on close.
        btBack = New ImageButton
        btBack.AlinharImagem = ImageButton.Alinhamento.Centro
        btBack.Imagem = New Bitmap(ImgBack.Image)
        btBack.Location = ImgBack.Location
        btBack.Size = ImgBack.Size
        AddHandler btBack.Click, AddressOf Me.ImgBack_Click
        Panel1.Controls.Add(btBack)

        btPrint = New ImageButton
        btPrint.AlinharImagem = ImageButton.Alinhamento.Centro
        btPrint.Imagem = New Bitmap(ImgPrint.Image)
        btPrint.Location = ImgPrint.Location
        btPrint.Size = ImgPrint.Size
        AddHandler btPrint.Click, AddressOf Me.ImgPrint_Click
        Panel1.Controls.Add(btPrint)

        btTransfer = New ImageButton
        btTransfer.AlinharImagem = ImageButton.Alinhamento.Centro
        btTransfer.Imagem = New Bitmap(ImgTransf.Image)
        btTransfer.Location = ImgTransf.Location
        btTransfer.Size = ImgTransf.Size
        AddHandler btTransfer.Click, AddressOf Me.Transferencia
        Panel1.Controls.Add(btTransfer)

        Dim ComunComm As New SqlClient.SqlCommand
        ' connection must be closed on entry; if Open fails, the form reports the lost link and
        ' aborts.
        Try
            connection.Open()
        Catch
            Mensagem.Label1.Text = "Perdeu a Ligação à Base de Dados!"
            Mensagem.ShowDialog()
            Me.DialogResult = Windows.Forms.DialogResult.Abort
            Exit Sub
        End Try
        ComunComm.Connection = connection
        ComunComm.CommandType = CommandType.Text
        ComunComm.CommandText = "SELECT qtd, descricao, valor FROM consumo WHERE (mesa = @mesa) AND (lugar = @lugar) AND (id2 = 0) ORDER BY id"
        ' Card accounts are stored as mesa = card number + 2000 with seat 0, so card 15 is read as
        ' mesa 2015, lugar 0.
        If selected_mesa > 0 Then
            ComunComm.Parameters.AddWithValue("@mesa", selected_mesa)
            ComunComm.Parameters.AddWithValue("@lugar", selected_subconta)
        Else
            ComunComm.Parameters.AddWithValue("@mesa", selected_cartao + 2000)
            ComunComm.Parameters.AddWithValue("@lugar", 0)
        End If
        Try
            Dim ComunRD As SqlClient.SqlDataReader = ComunComm.ExecuteReader
            Dim lItem As ListViewItem
            Dim xLinha As String
            ' Running sum of valor across all rows; with lines of 2.50 and 4.00 the TOTAL row
            ' shows 6.50.
            Dim mTotal As Decimal = 0
            While ComunRD.Read
                ' Quantity with two decimals, then the description, in the first column; the price
                ' goes in the subitem.
                xLinha = FormatNumber(ComunRD("qtd"), 2, , , ) & " " + ComunRD("descricao")
                lItem = New ListViewItem(xLinha)
                lItem.SubItems.Add(FormatCurrency(ComunRD("valor"), 2, , , ))
                mTotal += ComunRD("valor")
                Produtos.Items.Add(lItem)
            End While
            ComunRD.Close()
            ' An empty row separates the item lines from the TOTAL row.
            lItem = New ListViewItem
            Produtos.Items.Add(lItem)
            lItem = New ListViewItem("TOTAL")
            lItem.SubItems.Add(FormatCurrency(mTotal, 2, , , ))
            Produtos.Items.Add(lItem)
        Catch
            ComunComm.Dispose()
            connection.Close()
            Mensagem.Label1.Text = "Perdeu a Ligação à Base de Dados!"
            Mensagem.ShowDialog()
            Me.DialogResult = Windows.Forms.DialogResult.Abort
            Exit Sub
        End Try
        ComunComm.Dispose()
        connection.Close()
        ' Transfers are offered only for a whole account, not for a seat sub-account.
        If selected_subconta > 0 Then
            btTransfer.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Queues request type 2 for the same account and seat that this form displays, then closes
    ''' with OK.
    ''' </summary>
    Private Sub ImgPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImgPrint.Click
        Dim comcon As New SqlCeCommand
        comcon.Connection = connectionCE
        comcon.CommandType = CommandType.Text
        comcon.CommandText = "INSERT INTO pda (tipopedido, target, numero_target, lugar, posto, pda) VALUES (2, @target, @numero_target, @lugar, @posto, @pda)"
        If selected_mesa > 0 Then
            comcon.Parameters.AddWithValue("@target", 1)
            comcon.Parameters.AddWithValue("@numero_target", selected_mesa)
        Else
            comcon.Parameters.AddWithValue("@target", 2)
            comcon.Parameters.AddWithValue("@numero_target", selected_cartao)
        End If
        comcon.Parameters.AddWithValue("@lugar", selected_subconta)
        comcon.Parameters.AddWithValue("@posto", myPosto)
        comcon.Parameters.AddWithValue("@pda", pda_posto)
        comcon.ExecuteNonQuery()
        comcon.Dispose()
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Releases the runtime buttons and the list rows; the designer controls are left to the form.
    ''' </summary>
    Private Sub Consulta_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        btBack.Dispose()
        btPrint.Dispose()
        Produtos.Items.Clear()
        btTransfer.Dispose()
    End Sub
End Class
