' Lets the user pick an open table, listing the summed consumption per table and seat. On load it
' adds ImageButton overlays that copy the ImgBack and ImgOK pictures and call the same handlers,
' then fills Lista using the shared connection. OK writes the chosen table and seat into shared
' selected_mesa and selected_subconta and closes with OK; Back closes with Cancel. Closing clears
' the list and disposes the overlays.
Imports System.Data.SqlClient

Public Class MesasAbertas

    ''' <summary>
    ''' Both overlays are created in Load before the database step, so the Closed handler can
    ''' dispose them even if the connection failed.
    ''' </summary>
    Dim Back As ImageButton
    Dim OK As ImageButton

    Private Sub MesasAbertas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Back = New ImageButton
        Back.AlinharImagem = ImageButton.Alinhamento.Centro
        Back.Imagem = New Bitmap(ImgBack.Image)
        Back.Size = ImgBack.Size
        Back.Location = ImgBack.Location
        AddHandler Back.Click, AddressOf ImgBack_Click
        Panel1.Controls.Add(Back)

        OK = New ImageButton
        OK.AlinharImagem = ImageButton.Alinhamento.Centro
        OK.Imagem = New Bitmap(ImgOK.Image)
        OK.Size = ImgOK.Size
        OK.Location = ImgOK.Location
        AddHandler OK.Click, AddressOf ImgOK_Click
        Panel1.Controls.Add(OK)

        Try
            connection.Open()
        Catch
            Mensagem.Label1.Text = "Não tem ligação à base de dados!"
            Mensagem.ShowDialog()
            Exit Sub
        End Try

        Dim listitem As ListViewItem
        Dim cmd As New SqlCommand
        cmd.Connection = connection
        cmd.CommandType = CommandType.Text
        ' Table numbers of 1000 and above are left out; each row is one table and seat pair,
        ' ordered by table, then seat.
        cmd.CommandText = "SELECT mesa, lugar, SUM(valor) AS valor FROM consumo WHERE mesa < 1000 GROUP BY mesa, lugar ORDER BY mesa, lugar"
        Dim objReader As SqlDataReader = Nothing
        ' A failed read still closes the reader and the shared connection.
        Try
            objReader = cmd.ExecuteReader()
            While objReader.Read()

                Dim value As String = "Mesa " & objReader.Item("mesa").ToString()
                listitem = New ListViewItem(value)
                ' A seat of zero or less shows a blank column, which ImgOK_Click turns back into
                ' subaccount 0.
                If objReader.Item("lugar") > 0 Then
                    value = CType(objReader.Item("lugar"), String)
                    listitem.SubItems.Add(value)
                Else
                    listitem.SubItems.Add("")
                End If
                listitem.SubItems.Add(FormatCurrency(objReader.Item("valor"), 2))
                ' Column 3 keeps the bare table number so ImgOK_Click can parse it without the
                ' "Mesa " prefix.
                listitem.SubItems.Add(objReader.Item("mesa").ToString())
                Lista.Items.Add(listitem)

            End While
        Finally
            If objReader IsNot Nothing Then objReader.Close()
            cmd.Dispose()
            connection.Close()
        End Try

    End Sub

    Private Sub ImgBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImgBack.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub

    Private Sub ImgOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImgOK.Click

        If Lista.SelectedIndices.Count = 0 Then
            Mensagem.Label1.Text = "Tem de seleccionar uma mesa!"
            Mensagem.ShowDialog()
        Else
            ' Only the first selected row is used, e.g. "Mesa 12" with a blank seat gives
            ' selected_mesa 12 and selected_subconta 0.
            selected_mesa = CType(Lista.Items(Lista.SelectedIndices(0)).SubItems(3).Text, Integer)
            If Lista.Items(Lista.SelectedIndices(0)).SubItems(1).Text <> "" Then
                selected_subconta = CType(Lista.Items(Lista.SelectedIndices(0)).SubItems(1).Text, Integer)
            Else
                selected_subconta = 0
            End If
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If

    End Sub

    Private Sub MesasAbertas_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed

        Lista.Items.Clear()
        OK.Dispose()
        Back.Dispose()

    End Sub

End Class
