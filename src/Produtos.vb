' Shows the products of the current family and subfamily as a page of designer buttons, Button1 to
' Button12, read from a SQL Server Compact table, and adds the tapped product to ProdList. Load
' fills two parallel lists in query order and shows the first page. It then builds image buttons
' over placeholder pictures. Down_Click and Up_Click map the page index Row onto slices of those
' lists. Each product button forwards its code and a quantity confirmation through
' ProdList.Enviar_Click. The form closes with Cancel on back or on any error, and with OK from the
' table button.
Imports System.Linq
Imports System.Data.SqlServerCe
Public Class Produtos

    ''' <summary>
    ''' Set by the caller; Down_Click refuses to page when the next page would start past it, so it
    ''' is compared against product positions.
    ''' </summary>
    Public colunas As Integer
    Public subfamilia As Integer

    ''' <summary>
    ''' Zero-based index of the page on show; each page holds 6 * Vars.NumColunasProd products.
    ''' </summary>
    Private Row As Integer
    ''' <summary>
    ''' Parallel list: arraycodigo(i) is the product code whose display name is arraynome(i).
    ''' </summary>
    Private arraycodigo As ArrayList
    Private arraynome As ArrayList
    Private Up As ImageButton
    Private Down As ImageButton
    Private btFechar As ImageButton
    Private btLista As ImageButton
    Private btMesa As ImageButton

    ''' <summary>
    ''' Finds a designer control through reflection on its underscore-prefixed backing field,
    ''' matched case-insensitively; a name with no matching field yields Nothing.
    ''' </summary>
    Public Function GetControlByName(ByVal Name As String) As Control
        ' get the hidden backing field of the control on the form
        Dim fi As System.Reflection.FieldInfo =
          Me.GetType().GetField("_" & Name,
                System.Reflection.BindingFlags.IgnoreCase Or
                System.Reflection.BindingFlags.Instance Or
                System.Reflection.BindingFlags.Public Or
                System.Reflection.BindingFlags.NonPublic)

        If fi Is Nothing Then Return Nothing

        ' extract the value from the FieldInfo
        Dim fValue As Object = fi.GetValue(Me)
        Return CType(fValue, Control)
    End Function

    ''' <summary>
    ''' Setting DialogResult closes the modal form; Cancel is also the result used for database and
    ''' paging errors.
    ''' </summary>
    Private Sub Fechar_Click(ByVal sender As Object, ByVal e As EventArgs)
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Each time the list is shown it is rebuilt from ProdList.Produtos, so it includes products
    ''' added since it was last opened.
    ''' </summary>
    Private Sub ListaOnOff(ByVal sender As Object, ByVal e As EventArgs)
        Dim ii As Integer
        If Lista.Visible Then
            Lista.Visible = False
        Else
            Lista.Items.Clear()
            For ii = 0 To ProdList.Produtos.Items.Count - 1
                Lista.Items.Add(ProdList.Produtos.Items(ii).ToString)
            Next
            Lista.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' The only path that closes the form with OK.
    ''' </summary>
    Private Sub VoltarConta(ByVal sender As Object, ByVal e As EventArgs)
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' The order is: hide the buttons, query, show the first page, then build the image buttons; a
    ''' database error closes with Cancel before any image button exists.
    ''' </summary>
    Private Sub Produtos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ii As Integer
        Dim btProd As Button

        ' Every button starts hidden, so a short list leaves the unused ones invisible.
        Button1.Visible = False
        Button2.Visible = False
        Button3.Visible = False
        Button4.Visible = False
        Button5.Visible = False
        Button6.Visible = False
        Button7.Visible = False
        Button8.Visible = False
        Button9.Visible = False
        Button10.Visible = False
        Button11.Visible = False
        Button12.Visible = False

        Dim cmd_produtos As New SqlCeCommand
        cmd_produtos.Connection = Vars.connectionCE
        cmd_produtos.CommandType = CommandType.Text
        ' Products with subfam 0 or NULL appear under every subfamily of the family; ordering by
        ' descricao fixes the positions that paging relies on.
        cmd_produtos.CommandText = "SELECT codigo, descricao, descricaocurta FROM produtos " & _
                "WHERE (familia = @familia) AND ((subfam = 0) OR (subfam = @subfam) OR (subfam IS NULL)) " & _
                "ORDER BY descricao"
        cmd_produtos.Parameters.AddWithValue("@familia", Vars.familia)
        cmd_produtos.Parameters.AddWithValue("@subfam", subfamilia)

        Dim oDataReader As SqlCeDataReader = Nothing
        Try
            arraycodigo = New ArrayList
            arraynome = New ArrayList
            oDataReader = cmd_produtos.ExecuteReader()
            While oDataReader.Read
                ' Column 2 is descricaocurta; the short name is used unless it is NULL or empty,
                ' otherwise descricao.
                If Not oDataReader.IsDBNull(2) Then
                    If oDataReader("descricaocurta") = "" Then
                        arraynome.Add(oDataReader("descricao"))
                    Else
                        arraynome.Add(oDataReader("descricaocurta"))
                    End If

                Else
                    arraynome.Add(oDataReader("descricao"))
                End If
                arraycodigo.Add(oDataReader("codigo"))

            End While
            oDataReader.Close()

            ' For example, with 2 columns and 5 products, Button1 to Button5 get products 1 to 5
            ' and Button6 to Button12 stay hidden.
            For ii = 1 To 6 * Vars.NumColunasProd
                If ii <= arraycodigo.Count Then
                    btProd = GetControlByName("Button" & CStr(ii))
                    btProd.Text = arraynome(ii - 1)
                    btProd.Tag = arraycodigo(ii - 1)
                    btProd.Visible = True
                End If
            Next


        Catch
            ' Any failure while reading or filling closes the reader, shows the lost-connection
            ' message and closes with Cancel.
            If oDataReader IsNot Nothing Then oDataReader.Close()
            Mensagem.Label1.Text = "Perdeu a Ligação à Base de Dados!"
            Mensagem.ShowDialog()
            cmd_produtos.Dispose()
            Me.DialogResult = Windows.Forms.DialogResult.Cancel

            Exit Sub
        End Try

        cmd_produtos.Dispose()
        Row = 0

        ' Each image button takes the size, position and a bitmap copy of its placeholder picture,
        ' and is added to Panel1.
        btFechar = New ImageButton
        btFechar.AlinharImagem = ImageButton.Alinhamento.Centro
        btFechar.Imagem = New System.Drawing.Bitmap(Me.ImgBack.Image)
        btFechar.Size = Me.ImgBack.Size
        btFechar.Location = Me.ImgBack.Location
        AddHandler btFechar.Click, AddressOf Fechar_Click
        Me.Panel1.Controls.Add(btFechar)

        btLista = New ImageButton
        btLista.AlinharImagem = ImageButton.Alinhamento.Centro
        btLista.Imagem = New System.Drawing.Bitmap(Me.ImgLista.Image)
        btLista.Size = Me.ImgLista.Size
        btLista.Location = Me.ImgLista.Location
        AddHandler btLista.Click, AddressOf ListaOnOff
        Me.Panel1.Controls.Add(btLista)

        Up = New ImageButton
        Up.AlinharImagem = ImageButton.Alinhamento.Centro
        Up.Imagem = New System.Drawing.Bitmap(Me.ImgUp.Image)
        Up.Size = Me.ImgUp.Size
        Up.Location = Me.ImgUp.Location
        AddHandler Up.Click, AddressOf Up_Click
        Me.Panel1.Controls.Add(Up)

        Down = New ImageButton
        Down.AlinharImagem = ImageButton.Alinhamento.Centro
        Down.Imagem = New System.Drawing.Bitmap(Me.ImgDown.Image)
        Down.Size = Me.ImgDown.Size
        Down.Location = Me.ImgDown.Location
        AddHandler Down.Click, AddressOf Down_Click
        Me.Panel1.Controls.Add(Down)

        btMesa = New ImageButton
        btMesa.AlinharImagem = ImageButton.Alinhamento.Centro
        btMesa.Imagem = New System.Drawing.Bitmap(Me.ImgMesa.Image)
        btMesa.Size = Me.ImgMesa.Size
        btMesa.Location = Me.ImgMesa.Location
        btMesa.Flat = True
        AddHandler btMesa.Click, AddressOf VoltarConta
        Me.Panel1.Controls.Add(btMesa)

        ' The header shows the table number when one is selected, otherwise the card number.
        If Vars.selected_mesa > 0 Then
            Me.Label1.Text = "Mesa " & Vars.selected_mesa.ToString()
        Else
            Me.Label1.Text = "Cartão " & Vars.selected_cartao.ToString
        End If
        Me.Lista.Visible = False
    End Sub

    ''' <summary>
    ''' With P = 6 * Vars.NumColunasProd, FirstCol = (Row+1)(P+1) - Row reduces to Row*P + P + 1;
    ''' for example, P = 12 gives 13 to 24 from Row 0 and 25 to 36 from Row 1.
    ''' </summary>
    Private Sub Down_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim ii As Integer
        Dim Index As Integer
        Dim FirstCol As Integer
        Dim LastCol As Integer
        Dim btProd As Button

        ' Stays on the current page when the next one would start past colunas.
        If ((Row + 1) * ((6 * Vars.NumColunasProd) + 1) - Row) > colunas Then
            Exit Sub
        End If

        ' Both arrows are disabled while the buttons are refilled; on error they stay disabled as
        ' the form closes.
        Up.Enabled = False
        Down.Enabled = False

        FirstCol = (Row + 1) * ((6 * Vars.NumColunasProd) + 1) - Row
        LastCol = (Row + 1) * ((6 * Vars.NumColunasProd) + 1) + (6 * Vars.NumColunasProd - 1) - Row

        ' A partial last page ends at the last loaded product; for example, if colunas and the
        ' list both hold 30, then from Row 1 positions 25 to 30 fill Button1 to Button6.
        If LastCol > colunas Then
            LastCol = arraycodigo.Count
        End If

        Try
            Button1.Visible = False
            Button2.Visible = False
            Button3.Visible = False
            Button4.Visible = False
            Button5.Visible = False
            Button6.Visible = False
            Button7.Visible = False
            Button8.Visible = False
            Button9.Visible = False
            Button10.Visible = False
            Button11.Visible = False
            Button12.Visible = False

            Index = 1
            For ii = FirstCol To LastCol
                btProd = GetControlByName("Button" & CStr(Index))
                btProd.Text = arraynome(ii - 1)
                btProd.Tag = arraycodigo(ii - 1)
                btProd.Visible = True
                Index = Index + 1
            Next
        Catch ex As Exception
            Mensagem.Label1.Text = "Ocorreu um Erro!"
            Mensagem.ShowDialog()
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Exit Sub
        End Try
        ' Row advances only after the new page has been filled.
        Row = Row + 1
        Up.Enabled = True
        Down.Enabled = True
    End Sub

    ''' <summary>
    ''' Row is decremented first and the range is computed for the new Row; Row*(P+1) - (Row-1)
    ''' equals Row*P + 1, so P = 12 and new Row 1 gives 13 to 24. Pages before the current one are
    ''' full, so LastCol needs no clamping.
    ''' </summary>
    Private Sub Up_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim FirstCol As Integer
        Dim LastCol As Integer
        Dim ii As Integer
        Dim Index As Integer
        Dim btProd As Button

        If Row = 0 Then
            Exit Sub
        End If

        Up.Enabled = False
        Down.Enabled = False

        Row = Row - 1

        If Row > 0 Then
            FirstCol = Row * ((6 * Vars.NumColunasProd) + 1) - (Row - 1)
            LastCol = Row * ((6 * Vars.NumColunasProd) + 1) + (6 * Vars.NumColunasProd - 1) - (Row - 1)
        Else
            FirstCol = 1
            LastCol = 6 * Vars.NumColunasProd
        End If

        Try
            Button1.Visible = False
            Button2.Visible = False
            Button3.Visible = False
            Button4.Visible = False
            Button5.Visible = False
            Button6.Visible = False
            Button7.Visible = False
            Button8.Visible = False
            Button9.Visible = False
            Button10.Visible = False
            Button11.Visible = False
            Button12.Visible = False

            Index = 1
            For ii = FirstCol To LastCol
                btProd = GetControlByName("Button" & CStr(Index))
                btProd.Text = arraynome(ii - 1)
                btProd.Tag = arraycodigo(ii - 1)
                btProd.Visible = True
                Index = Index + 1
            Next
        Catch
            Mensagem.Label1.Text = "Ocorreu um Erro!"
            Mensagem.ShowDialog()
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Exit Sub
        End Try

        Up.Enabled = True
        Down.Enabled = True

    End Sub

    ''' <summary>
    ''' The handler for all twelve product buttons. It points objecto at codprod, puts the button's
    ''' Tag code there and calls Enviar_Click. It then points objecto at qtd and calls Enviar_Click
    ''' again. Finally it restores codprod, so the next product starts from the code field.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click, Button2.Click, Button3.Click, Button4.Click, Button5.Click, Button6.Click, Button7.Click, Button8.Click, Button9.Click, Button10.Click, Button11.Click, Button12.Click
        ProdList.objecto = ProdList.codprod
        ProdList.codprod.Text = CType(sender, Button).Tag
        ProdList.Enviar_Click(ProdList.btEnviar, e)
        ProdList.objecto = ProdList.qtd
        ProdList.Enviar_Click(ProdList.btEnviar, e)
        ProdList.objecto = ProdList.codprod
        ' Label2 confirms the addition until Timer1's next tick.
        If ProdList.adicionado Then
            Label2.Visible = True
            Timer1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Runs once per confirmation: it hides Label2 and stops itself until the next addition.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Label2.Visible = False
        Timer1.Enabled = False
    End Sub

    ''' <summary>
    ''' Disposes the buttons created in Load, which a failed query leaves unmade.
    ''' </summary>
    Private Sub Produtos_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' Load creates both lists before running the query, so they exist here even after a failed
        ' load.
        arraycodigo.Clear()
        arraynome.Clear()
        If Up IsNot Nothing Then Up.Dispose()
        If Down IsNot Nothing Then Down.Dispose()
        If btMesa IsNot Nothing Then btMesa.Dispose()
        If btLista IsNot Nothing Then btLista.Dispose()
        If btFechar IsNot Nothing Then btFechar.Dispose()

    End Sub

End Class
