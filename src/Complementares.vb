' Lets the user pick optional complementary products for the product currently selected in
' ProdList, and appends the checked ones to ProdList's lists. On load, an ImageButton is laid over
' the confirm image and the checklist is filled from the local SQL Server CE database. Confirming
' copies the checked rows and closes the form with OK.
Imports System.Data.SqlServerCe

Public Class Complementares
    Private btOK As ImageButton

    Private Sub Complementares_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The button copies the confirm picture's image, size and position and reuses its click
        ' handler, so it stands in for ImgConfirmar.
        btOK = New ImageButton
        btOK.AlinharImagem = ImageButton.Alinhamento.Centro
        btOK.Imagem = New Bitmap(Me.ImgConfirmar.Image)
        btOK.Size = Me.ImgConfirmar.Size
        btOK.Location = Me.ImgConfirmar.Location
        AddHandler btOK.Click, AddressOf ImgConfirmar_Click
        Me.Panel1.Controls.Add(btOK)

        Dim cmd As New SqlCeCommand
        Dim rs As SqlCeDataReader

        cmd.Connection = connectionCE
        cmd.CommandType = CommandType.Text
        ' Only complements that are not mandatory (obrigatorio = 0) for the source product are
        ' listed, joined to produtos for the description and sorted by it.
        cmd.CommandText = "SELECT c.codigo, p.descricao FROM complementares c, produtos p WHERE (c.codigo = p.codigo) AND (c.obrigatorio = 0) AND (c.prodorigem = @prodorigem) ORDER BY p.descricao"
        cmd.Parameters.AddWithValue("@prodorigem", ProdList.codprod.Text)
        Dim lis As ListViewItem

        rs = cmd.ExecuteReader

        Do While rs.Read
            lis = New ListViewItem

            lis.Text = CStr(rs.Item("descricao"))
            ' Subitem 1 keeps the product code, which is read back on confirm.
            lis.SubItems.Add(rs.Item("codigo").ToString())

            Me.Lista.Items.Add(lis)
        Loop
        rs.Close()
        cmd.Dispose()

    End Sub

    Private Sub ImgBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImgBack.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub Complementares_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed

        btOK.Dispose()
        Me.Lista.Items.Clear()
    End Sub

    Private Sub ImgConfirmar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImgConfirmar.Click

        Dim i As Integer

        For i = 0 To Me.Lista.Items.Count - 1
            If Me.Lista.Items.Item(i).Checked Then
                With ProdList
                    ' Each checked row adds one entry to each of the three lists, keeping them
                    ' aligned by index. For example, a checked "Ketchup" with code 12 adds "
                    ' Ketchup", the current qtd text and "@12".
                    .Produtos.Items.Add(" " & Me.Lista.Items.Item(i).Text)
                    .qtds.Items.Add(.qtd.Text)
                    .codigos.Items.Add("@" & Me.Lista.Items.Item(i).SubItems(1).Text)
                End With
            End If
        Next

        ' Setting DialogResult on the modal form closes it.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
