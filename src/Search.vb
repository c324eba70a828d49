' Searches the produtos table for products whose long or short description contains the text typed
' in Pesquisa, and shows the matches as numbered result buttons. Pesquisar runs the query and
' fills two parallel lists of codes and display names. It then draws the first page, and Up_Click
' and Down_Click redraw other pages from those lists using Row and colunas. Tapping a result
' pushes its code through ProdList and closes the form with OK.
Imports System.Data.SqlServerCe

Public Class Search

    ''' <summary>
    ''' Up and Down are created in Search_Load and are shown by Pesquisar only when the search
    ''' returned rows.
    ''' </summary>
    Private Up As ImageButton
    Private Down As ImageButton
    ''' <summary>
    ''' arraycodigo and arraynome are parallel: index k holds the code and the display name of the
    ''' same product row, in descricao order.
    ''' </summary>
    Private arraycodigo As New ArrayList
    Private arraynome As New ArrayList
    ''' <summary>
    ''' Row is the zero-based page currently drawn; Pesquisar resets it to 0 and the paging handlers
    ''' move it by one.
    ''' </summary>
    Private Row As Integer
    ''' <summary>
    ''' colunas holds the match count from the COUNT query, and Down_Click checks the next page's
    ''' start against it.
    ''' </summary>
    Private colunas As Integer

    Private btSearch As ImageButton
    Private btMesa As ImageButton

    ' Devolve um control a partir do seu name
    Public Function GetControlByName(ByVal Name As String) As System.Windows.Forms.Control
        ' Finds the instance field whose name is the given name with a leading underscore,
        ' ignoring case, so "Button3" resolves to the field behind Button3; an unknown name
        ' returns Nothing.
        Dim fld As System.Reflection.FieldInfo = Me.GetType().GetField("_" & Name, System.Reflection.BindingFlags.Public Or _
         System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.IgnoreCase)

        If fld Is Nothing Then
            Return Nothing
        End If

        Return CType(fld.GetValue(Me), System.Windows.Forms.Control)
    End Function

    Private Sub Pesquisa_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Pesquisa.GotFocus
        ' Teclado is enabled only while Pesquisa has focus and is disabled again on LostFocus.
        Teclado.Enabled = True
    End Sub


    Private Sub Pesquisa_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Pesquisa.LostFocus
        Teclado.Enabled = False
    End Sub


    Private Sub Pesquisar(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Every result button and both arrows are hidden first, so an empty search text, zero
        ' matches or a failure leaves the grid blank.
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

        Up.Visible = False
        Down.Visible = False

        If Pesquisa.Text = "" Then Exit Sub

        Dim command As New SqlCeCommand
        command.Connection = connectionCE
        command.CommandType = CommandType.Text

        Dim reader As SqlCeDataReader
        Dim bt As Button
        Dim i As Integer

        ' Counting first lets zero matches exit early; the two parameters stay on the command and
        ' are reused by the second query.
        command.CommandText = "SELECT COUNT(codigo) AS colunas FROM produtos WHERE (descricao LIKE @pesquisa1) OR (descricaocurta LIKE @pesquisa2)"
        ' The text is wrapped in % wildcards so it matches anywhere in either description, and it
        ' is passed as a parameter rather than joined into the SQL.
        command.Parameters.Add(New SqlCeParameter("@pesquisa1", "%" & Pesquisa.Text & "%"))
        command.Parameters.Add(New SqlCeParameter("@pesquisa2", "%" & Pesquisa.Text & "%"))

        Try
            arraycodigo.Clear()
            arraynome.Clear()

            reader = command.ExecuteReader
            reader.Read()

            colunas = CInt(reader.Item("colunas"))

            If colunas = 0 Then
                reader.Close()
                command.Dispose()
                Panel1.Focus()
                Exit Sub
            End If

            reader.Close()

            command.CommandText = "SELECT codigo, descricao, descricaocurta FROM produtos WHERE (descricao LIKE @pesquisa1) OR (descricaocurta LIKE @pesquisa2) ORDER BY descricao"
            reader = command.ExecuteReader
            While (reader.Read())

                ' The short description is shown when it is neither NULL nor empty; otherwise the
                ' long description is used.
                If Not reader.IsDBNull(2) Then
                    If reader.Item("descricaocurta") = "" Then
                        arraynome.Add(reader.Item("descricao"))
                    Else
                        arraynome.Add(reader.Item("descricaocurta"))
                    End If
                Else
                    arraynome.Add(reader.Item("descricao"))
                End If

                arraycodigo.Add(reader.Item("codigo"))
            End While

            reader.Close()

            ' Only the first page is filled: slots 1 to 6*NumColunasProd, stopping at the list
            ' size, so with 5 matches Button1 to Button5 get them and the rest stay hidden.
            For i = 1 To (6 * NumColunasProd)
                If i <= arraycodigo.Count Then
                    bt = GetControlByName("Button" & CStr(i))
                    bt.Text = arraynome(i - 1)
                    bt.Tag = arraycodigo(i - 1)
                    bt.Visible = True
                End If

                ' The arrows become visible whenever results exist, even if they all fit on one
                ' page; Up_Click and Down_Click guard their own bounds.
                Up.Visible = True
                Down.Visible = True
                Panel1.Focus()
            Next


        Catch
            ' Any failure in either query shows this message and leaves Row unchanged.
            Mensagem.Label1.Text = "Erro ao executar a pesquisa!"
            Mensagem.ShowDialog()
            command.Dispose()
            Exit Sub

        End Try

        command.Dispose()
        ' Row returns to 0 only after a successful search, matching the first page just drawn.
        Row = 0

    End Sub


    Private Sub Up_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' On the first page there is nothing above, so the click is ignored.
        If Row = 0 Then Exit Sub

        Up.Enabled = False
        Down.Enabled = False

        ' Row is moved before drawing, so start and finish describe the page being returned to.
        Row = Row - 1
        Dim start, finish As Integer


        If Row > 0 Then
            ' Page Row starts at Row*(6N+1)-(Row-1), which equals 6N*Row+1 for N = NumColunasProd;
            ' with N = 2, Row 1 gives 13 to 24.
            start = Row * ((6 * NumColunasProd) + 1) - (Row - 1)
            finish = Row * ((6 * NumColunasProd) + 1) + ((6 * NumColunasProd) - 1) - (Row - 1)
        Else
            start = 1
            finish = (6 * NumColunasProd)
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

            Dim bt As Button
            Dim a As Integer = 1

            ' a numbers the slot buttons from 1 while i walks the 1-based positions in the result
            ' lists.
            For i As Integer = start To finish
                bt = GetControlByName("Button" & CStr(a))
                bt.Text = arraynome(i - 1)
                bt.Tag = arraycodigo(i - 1)
                bt.Visible = True
                a = a + 1
            Next

        Catch
            Mensagem.Label1.Text = "Ocorreu um Erro!"
            Mensagem.ShowDialog()
            ' An error while redrawing closes the form with Cancel.
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Exit Sub
        End Try

        Up.Enabled = True
        Down.Enabled = True

    End Sub


    Private Sub Down_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The next page starts at 6N*(Row+1)+1; with 30 matches and N = 2, Row 0 goes to 13 to 24,
        ' Row 1 goes to 25 to 36, and at Row 2 the start of 37 exceeds 30 and the click is
        ' ignored.
        If (Row + 1) * ((6 * NumColunasProd) + 1) - (Row) > colunas Then Exit Sub

        Up.Enabled = False
        Down.Enabled = False


        Dim start As Integer = (Row + 1) * ((6 * NumColunasProd) + 1) - (Row)

        Dim finish As Integer = (Row + 1) * ((6 * NumColunasProd) + 1) + ((6 * NumColunasProd) - 1) - (Row)

        ' A page running past the match count is clipped to the list size, so the last page shows
        ' only the remaining items, such as 25 to 30.
        If finish > colunas Then
            finish = arraycodigo.Count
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

            Dim bt As Button
            Dim a As Integer = 1

            For i As Integer = start To finish
                bt = GetControlByName("Button" & CStr(a))
                bt.Text = arraynome(i - 1)
                bt.Tag = arraycodigo(i - 1)
                bt.Visible = True
                a = a + 1
            Next


        Catch ex As Exception
            Mensagem.Label1.Text = "Ocorreu um Erro!"
            Mensagem.ShowDialog()
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Exit Sub
        End Try


        ' Row advances only after the page has been drawn, so a failed redraw does not move it.
        Row = Row + 1
        Up.Enabled = True
        Down.Enabled = True

    End Sub

    Private Sub Mesa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Setting DialogResult on the modal form closes it with OK without choosing a product.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub


    Private Sub Search_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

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

        Pesquisa.Text = ""

        ' Each ImageButton copies the image, size and location of a placeholder image control,
        ' then is added to Panel1 with its click handler.
        btSearch = New ImageButton
        btSearch.AlinharImagem = ImageButton.Alinhamento.Centro
        btSearch.Imagem = New Bitmap(ImgSearch.Image)
        btSearch.Size = ImgSearch.Size
        btSearch.Location = ImgSearch.Location
        AddHandler btSearch.Click, AddressOf Pesquisar
        Panel1.Controls.Add(btSearch)

        Up = New ImageButton
        Up.AlinharImagem = ImageButton.Alinhamento.Centro
        Up.Imagem = New Bitmap(ImgUp.Image)
        Up.Size = ImgUp.Size
        Up.Location = ImgUp.Location
        Up.ShowRect = True
        AddHandler Up.Click, AddressOf Up_Click
        Panel1.Controls.Add(Up)

        Up.Visible = False

        Down = New ImageButton
        Down.AlinharImagem = ImageButton.Alinhamento.Centro
        Down.Imagem = New Bitmap(ImgDown.Image)
        Down.Size = ImgDown.Size
        Down.Location = ImgDown.Location
        Down.ShowRect = True
        AddHandler Down.Click, AddressOf Down_Click
        Panel1.Controls.Add(Down)

        Down.Visible = False


        btMesa = New ImageButton
        btMesa.AlinharImagem = ImageButton.Alinhamento.Centro
        btMesa.Imagem = New Bitmap(ImgMesa.Image)
        btMesa.Size = ImgMesa.Size
        btMesa.Location = ImgMesa.Location
        btMesa.Flat = True
        AddHandler btMesa.Click, AddressOf Mesa_Click
        Panel1.Controls.Add(btMesa)


        Pesquisa.Focus()
    End Sub

    Private Sub Search_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        ' Clears both result lists and disposes the four image buttons created in Search_Load.
        arraycodigo.Clear()
        arraynome.Clear()

        btMesa.Dispose()
        Up.Dispose()
        Down.Dispose()
        btSearch.Dispose()
    End Sub

    Private Sub Pesquisa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Pesquisa.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            ' Pressing Enter runs the same search as the search button.
            Pesquisar(Pesquisa, e)
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click, Button2.Click, Button3.Click, Button4.Click, Button5.Click, Button6.Click, Button7.Click, Button8.Click, Button9.Click, Button10.Click, Button11.Click, Button12.Click
        ' ProdList.objecto is set before each Enviar_Click call, first to codprod holding the
        ' tapped product's code, then to qtd, and is left on codprod afterwards.
        ProdList.objecto = ProdList.codprod
        ' Tag holds the product code stored when the page was drawn.
        ProdList.codprod.Text = CType(sender, Button).Tag
        ProdList.Enviar_Click(ProdList.btEnviar, e)
        ProdList.objecto = ProdList.qtd
        ProdList.Enviar_Click(ProdList.btEnviar, e)
        ProdList.objecto = ProdList.codprod
        ' After the product has been sent to ProdList, this dialog closes with OK.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

End Class
