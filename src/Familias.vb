' Shows the product families for the current table's or card's zone as a pageable grid of six
' buttons, and opens the next selection step for the family clicked. On load it reads the zone,
' counts and loads the matching families into two parallel lists (codes and descriptions), fills
' the first page, and adds up, down and close image buttons. Up_Click and Down_Click refill the
' same six buttons from those lists, tracking the page in Row. A family button opens SubFamilias
' if the family has subfamilies, otherwise Produtos, and an OK result from either closes this form
' with OK.
Imports System.Reflection
Imports System.Data.SqlServerCe

Public Class Familias
    ''' <summary>
    ''' Zone read from the selected table or card; 0 means every family is listed.
    ''' </summary>
    Private zona As Integer 'zona
    ''' <summary>
    ''' Zero-based page index; page k shows list items 6k+1 to 6k+6.
    ''' </summary>
    Private Row As Integer 'linha corrente
    ''' <summary>
    ''' Family count from the COUNT query, used by Down_Click to find the last page.
    ''' </summary>
    Private colunas As Integer 'numero de colunas
    ''' <summary>
    ''' Descriptions, parallel by index to arraycodigo and sorted by description.
    ''' </summary>
    Dim arraynome As ArrayList
    ''' <summary>
    ''' Family codes, stored in each button's Tag.
    ''' </summary>
    Dim arraycodigo As ArrayList
    Dim btUp As ImageButton
    Dim btDown As ImageButton
    Dim btFechar As ImageButton

    ''' <summary>
    ''' Finds a control through reflection by reading the private field "_" &amp; Name, which is how
    ''' Visual Basic backs a WithEvents control field, so "button1" finds Button1 because case is
    ''' ignored; returns Nothing when there is no such field.
    ''' </summary>
    Public Function GetControlByName(ByVal Name As String) As Control
        Dim field As FieldInfo = Me.GetType().GetField("_" & Name, BindingFlags.IgnoreCase Or BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Public)
        If field Is Nothing Then Return Nothing
        Dim obj As Object = field.GetValue(Me)
        Return obj
    End Function

    Private Sub Familias_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' All six buttons start hidden so that only slots with a family are shown, for example two
        ' families leave Button3 to Button6 hidden.
        Me.Button1.Visible = False
        Me.Button2.Visible = False
        Me.Button3.Visible = False
        Me.Button4.Visible = False
        Me.Button5.Visible = False
        Me.Button6.Visible = False

        Dim comm As New SqlCeCommand
        comm.Connection = connectionCE
        comm.CommandType = CommandType.Text

        'Obter a zona da mesa
        If selected_mesa > 0 Then
            comm.CommandText = "SELECT zona FROM mapamesas WHERE numeroobjecto = @numeroobjecto"
            comm.Parameters.AddWithValue("@numeroobjecto", selected_mesa)
        ElseIf selected_cartao > 0 Then
            comm.CommandText = "SELECT zona FROM cartoes WHERE numero = @numero"
            comm.Parameters.AddWithValue("@numero", selected_cartao)
        End If

        Dim reader As SqlCeDataReader = Nothing
        Try
            reader = comm.ExecuteReader()
            reader.Read()
            ' A null zone is treated as 0, which means no zone filter.
            If reader.IsDBNull(0) Then
                zona = 0
            Else
                zona = CInt(reader("zona"))
            End If
            reader.Close()

            comm.Parameters.Clear()

            'Contar o numero de itens
            If zona = 0 Then
                comm.CommandText = "SELECT COUNT(codigo) AS colunas FROM familias"
            Else
                comm.CommandText = "SELECT COUNT(codigo) AS colunas FROM familias LEFT JOIN famzonas ON famzonas.familia = codigo WHERE (famzonas.zona = @zona) OR (famzonas.zona = 0)"
                comm.Parameters.AddWithValue("@zona", zona)
            End If

            reader = comm.ExecuteReader()
            reader.Read()
            colunas = CInt(reader("colunas"))
            reader.Close()

            ' No families: show the message and cancel before any navigation buttons are created.
            If colunas = 0 Then
                comm.Dispose()
                Mensagem.Label1.Text = "Não existem famílias nesta zona!"
                Mensagem.ShowDialog()
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Return
            End If

            comm.Parameters.Clear()
            'obter o conteudo
            If zona = 0 Then
                comm.CommandText = "SELECT codigo, descricao FROM familias ORDER BY descricao"
            Else
                comm.CommandText = "SELECT codigo, descricao FROM familias LEFT JOIN famzonas ON famzonas.familia = codigo WHERE ((famzonas.zona = @zona) OR (famzonas.zona = 0)) ORDER BY descricao"
                comm.Parameters.AddWithValue("@zona", zona)
            End If

            reader = comm.ExecuteReader()

            arraycodigo = New ArrayList
            arraynome = New ArrayList
            While reader.Read()
                arraycodigo.Add(reader("codigo"))
                arraynome.Add(reader("descricao"))
            End While

            reader.Close()

            'adicionar ao ecra
            Dim i As Integer = 0
            Dim b As Button
            For i = 1 To 6
                ' Only the first page is filled here, at most six items; later pages come from
                ' Up_Click and Down_Click.
                If i <= arraycodigo.Count Then
                    b = Me.GetControlByName("Button" & i)
                    b.Text = arraynome(i - 1)
                    b.Tag = arraycodigo(i - 1)
                    b.Visible = True
                End If
            Next

        Catch
            If reader IsNot Nothing Then reader.Close()
            comm.Dispose()
            Mensagem.Label1.Text = "Ocorreu um Erro!"
            Mensagem.ShowDialog()
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Return
        End Try
        comm.Dispose()

        ' The image buttons take their image, size and position from the placeholder pictures
        ' ImgUp, ImgDown and ImgBack.
        Row = 0 'Começa na primeira linha
        Me.btUp = New ImageButton
        btUp.AlinharImagem = ImageButton.Alinhamento.Centro
        btUp.Imagem = New Bitmap(Me.ImgUp.Image)
        btUp.Size = Me.ImgUp.Size
        btUp.Location = Me.ImgUp.Location
        btUp.ShowRect = True

        AddHandler btUp.Click, AddressOf Up_Click
        Me.Panel1.Controls.Add(btUp)

        Me.btDown = New ImageButton
        btDown.AlinharImagem = ImageButton.Alinhamento.Centro
        btDown.Imagem = New Bitmap(Me.ImgDown.Image)
        btDown.Size = Me.ImgDown.Size
        btDown.Location = Me.ImgDown.Location
        btDown.ShowRect = True

        AddHandler btDown.Click, AddressOf Down_Click
        Me.Panel1.Controls.Add(btDown)

        Me.btFechar = New ImageButton
        btFechar.AlinharImagem = ImageButton.Alinhamento.Centro
        btFechar.Imagem = New Bitmap(Me.ImgBack.Image)
        btFechar.Size = Me.ImgBack.Size
        btFechar.Location = Me.ImgBack.Location
        AddHandler btFechar.Click, AddressOf Fechar_Click
        Me.Panel1.Controls.Add(btFechar)

    End Sub

    Private Sub Fechar_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub Up_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If Row = 0 Then Return 'já está no início
        ' Both arrows are disabled while the buttons are refilled, which blocks a second click
        ' during the update.
        btUp.Enabled = False
        btDown.Enabled = False
        Row = Row - 1 'Passou para a linha anterior

        Dim start, fin As Integer
        If Row > 0 Then
            ' Row*7-(Row-1) is 6*Row+1, so Row 1 gives items 7 to 12. A page above the last one is
            ' always full, so no clamp is needed.
            start = Row * 7 - (Row - 1)
            fin = Row * 7 + 5 - (Row - 1)
        Else
            start = 1
            fin = 6
        End If

        Try
            Me.Button1.Visible = False
            Me.Button2.Visible = False
            Me.Button3.Visible = False
            Me.Button4.Visible = False
            Me.Button5.Visible = False
            Me.Button6.Visible = False

            Dim i As Integer
            Dim b As Button
            Dim j As Integer = 1
            For i = start To fin
                b = Me.GetControlByName("Button" & j)
                b.Text = arraynome(i - 1)
                b.Tag = arraycodigo(i - 1)
                b.Visible = True
                j += 1
            Next
        Catch
            Mensagem.Label1.Text = "Ocorreu um Erro!"
            Mensagem.ShowDialog()
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Return
        End Try
        btUp.Enabled = True
        btDown.Enabled = True
    End Sub

    Private Sub Down_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The next page starts at item 6*Row+7; with 13 families on Row 1 it starts at 13, which
        ' is not past 13, so the page is shown, but on Row 2 it would start at 19 and nothing
        ' happens.
        If (Row + 1) * 7 - Row > colunas Then Return 'Já está na última linha

        btUp.Enabled = False
        btDown.Enabled = False

        Dim start As Integer = (Row + 1) * 7 - Row 'Primeira coluna a mostrar na linha seguinte
        Dim fin As Integer = (Row + 1) * 7 + 5 - Row
        ' A partial last page is cut at the list size; in the 13-family example fin goes from 18
        ' to 13, so only Button1 is shown.
        If fin > colunas Then  'Última linha
            fin = arraycodigo.Count
        End If

        Try
            Me.Button1.Visible = False
            Me.Button2.Visible = False
            Me.Button3.Visible = False
            Me.Button4.Visible = False
            Me.Button5.Visible = False
            Me.Button6.Visible = False

            Dim i As Integer
            Dim b As Button
            Dim j As Integer = 1
            For i = start To fin
                b = Me.GetControlByName("Button" & j)
                b.Text = arraynome(i - 1)
                b.Tag = arraycodigo(i - 1)
                b.Visible = True
                j += 1
            Next
        Catch
            Mensagem.Label1.Text = "Ocorreu um Erro!"
            Mensagem.ShowDialog()
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Return
        End Try

        ' Row advances only after the buttons were refilled, so a failure above leaves the page
        ' index unchanged.
        Row = Row + 1 'Está agora na linha seguinte
        btUp.Enabled = True
        btDown.Enabled = True

    End Sub

    ''' <summary>
    ''' Handles all six family buttons; the sender's Tag holds the family code.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click, Button5.Click, Button4.Click, Button3.Click, Button2.Click, Button1.Click
        'Se tem sub familias
        Dim COMANDO As New SqlCeCommand
        COMANDO.Connection = connectionCE
        COMANDO.CommandType = CommandType.Text
        COMANDO.CommandText = "SELECT COUNT(codigo) AS colunas FROM subfamilias WHERE familia = @familia"
        COMANDO.Parameters.AddWithValue("@familia", CType(sender, Button).Tag)

        Dim LEITOR As SqlCeDataReader = Nothing
        Try
            LEITOR = COMANDO.ExecuteReader
            LEITOR.Read()

            ' Subfamilies take priority: the shared familia value is set and the reader and
            ' command are released before the SubFamilias dialog opens.
            If LEITOR.Item("colunas") > 0 Then 'tem sub familias
                familia = CType(sender, Button).Tag
                LEITOR.Close()
                COMANDO.Dispose()
                ' OK from the next dialog closes this form with OK as well; any other result keeps
                ' it open on the same page.
                If SubFamilias.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                End If
            Else
                LEITOR.Close()
                COMANDO.Parameters.Clear()

                'Não tem sub familias vê os produtos
                COMANDO.CommandText = "SELECT COUNT(codigo) AS colunas FROM produtos WHERE (familia = @familia) AND ((subfam = 0) OR (subfam IS NULL))"
                COMANDO.Parameters.AddWithValue("@familia", CType(sender, Button).Tag)
                LEITOR = COMANDO.ExecuteReader
                LEITOR.Read()
                If LEITOR.Item("colunas") > 0 Then
                    familia = CType(sender, Button).Tag
                    ' Produtos gets subfamily 0 and the product count before it is shown, so it
                    ' can page through the products.
                    Produtos.subfamilia = 0
                    Produtos.colunas = LEITOR.Item("colunas")
                    LEITOR.Close()
                    COMANDO.Dispose()
                    If Produtos.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        Me.DialogResult = Windows.Forms.DialogResult.OK
                    End If
                Else
                    LEITOR.Close()
                    COMANDO.Dispose()
                    Mensagem.Label1.Text = "Não existem produtos nesta família!"
                    Mensagem.ShowDialog()
                End If
            End If

        Catch
            ' Any database error is reported as a lost connection and the form stays open.
            If LEITOR IsNot Nothing Then LEITOR.Close()
            COMANDO.Dispose()
            Mensagem.Label1.Text = "Perdeu a Ligação à Base de Dados!"
            Mensagem.ShowDialog()
        End Try

    End Sub

    ''' <summary>
    ''' Empties the lists and disposes the three image buttons made in Load; the null checks cover a
    ''' Load that returned before creating them.
    ''' </summary>
    Private Sub Familias_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        If arraycodigo IsNot Nothing Then arraycodigo.Clear()
        If arraynome IsNot Nothing Then arraynome.Clear()
        If btFechar IsNot Nothing Then btFechar.Dispose()
        If btDown IsNot Nothing Then btDown.Dispose()
        If btUp IsNot Nothing Then btUp.Dispose()
    End Sub
End Class
