' Shows the subfamilies of the family in Vars.familia as a paged menu of six buttons, read from a
' SQL Server Compact database. Load counts the subfamilies, fetches their codes and descriptions
' sorted by description into two parallel lists, and fills the first page. Up_Click and Down_Click
' move the page index Row and refill the same six buttons from those lists. Picking a button
' counts the products for that subfamily and, if there are any, opens the Produtos dialog; an OK
' from it closes this form with OK too.
Imports System.Reflection
Imports System.Data.SqlServerCe
Public Class SubFamilias
    ''' <summary>
    ''' Subfamily count from the COUNT query in Load; Down_Click tests page starts against it.
    ''' </summary>
    Dim colunas As Integer
    ''' <summary>
    ''' Zero-based page index; page n covers list positions 6n+1 to 6n+6 (one-based).
    ''' </summary>
    Dim Row As Integer
    ''' <summary>
    ''' Subfamily codes, index-aligned with arraynome, so one index gives a button both its Tag and
    ''' its Text.
    ''' </summary>
    Dim arraycodigo As ArrayList
    Dim arraynome As ArrayList
    Dim Up As ImageButton
    Dim Down As ImageButton
    Dim btFechar As ImageButton
    Dim btMesa As ImageButton

    ''' <summary>
    ''' Finds, by reflection, an instance field named "_" plus the given name, ignoring case and
    ''' visibility. Returns Nothing when no such field exists. The cast throws if the field holds
    ''' something that is not a Control.
    ''' </summary>
    Public Function GetControlByName(ByVal Name As String) As Control
        Dim itemField As FieldInfo = _
        Me.GetType().GetField("_" & Name, BindingFlags.IgnoreCase Or BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
        If itemField Is Nothing Then Return Nothing
        Dim c As Object = itemField.GetValue(Me)
        Return CType(c, Control)
    End Function

    Private Sub Fechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub VoltarConta(ByVal sender As System.Object, ByVal e As System.EventArgs)
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub SubFamilias_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' All six start hidden so that, with fewer than six subfamilies, only the filled slots
        ' show.
        Button1.Visible = False
        Button2.Visible = False
        Button3.Visible = False
        Button4.Visible = False
        Button5.Visible = False
        Button6.Visible = False

        Dim cmd As New SqlCeCommand
        cmd.Connection = Vars.connectionCE
        cmd.CommandType = CommandType.Text
        cmd.CommandText = "SELECT COUNT(codigo) AS colunas FROM subfamilias WHERE familia = @familia"
        cmd.Parameters.AddWithValue("@familia", Vars.familia)

        Dim dr As SqlCeDataReader = Nothing
        Try
            dr = cmd.ExecuteReader
            dr.Read()
            colunas = dr("colunas")
            dr.Close()
            ' The same command is reused, so the parameter is cleared before being added again
            ' under the same name.
            cmd.Parameters.Clear()

            cmd.CommandText = "SELECT codigo, descricao FROM subfamilias WHERE (familia = @familia) ORDER BY descricao"
            cmd.Parameters.AddWithValue("@familia", Vars.familia)

            arraycodigo = New ArrayList()
            arraynome = New ArrayList()
            dr = cmd.ExecuteReader
            While dr.Read()
                arraycodigo.Add(dr("codigo"))
                arraynome.Add(dr("descricao"))
            End While
            dr.Close()

            ' First page: slot i shows list entry i-1, and slots past the list's length stay
            ' hidden.
            For i As Integer = 1 To 6
                If i <= arraycodigo.Count Then
                    Dim bt As Button = GetControlByName("Button" & i)
                    bt.Tag = arraycodigo(i - 1)
                    bt.Text = arraynome(i - 1)
                    bt.Visible = True
                End If
            Next
        Catch
            ' Setting DialogResult while the form is shown modally closes it, so a failed load
            ' ends the dialog with Cancel before any image buttons are built.
            If dr IsNot Nothing Then dr.Close()
            Mensagem.Label1.Text = "Ocorreu um Erro!"
            Mensagem.ShowDialog()
            cmd.Dispose()
            DialogResult = System.Windows.Forms.DialogResult.Cancel
            Exit Sub
        End Try

        cmd.Dispose()

        Row = 0

        ' Each image button copies the image, size and location of a matching Img control, so the
        ' designer layout decides where it goes.
        btFechar = New ImageButton
        btFechar.AlinharImagem = ImageButton.Alinhamento.Centro
        btFechar.Imagem = New Bitmap(ImgBack.Image)
        btFechar.Size = ImgBack.Size
        btFechar.Location = ImgBack.Location
        AddHandler btFechar.Click, AddressOf Fechar_Click
        Panel1.Controls.Add(btFechar)

        Up = New ImageButton
        Up.AlinharImagem = ImageButton.Alinhamento.Centro
        Up.Imagem = New Bitmap(ImgUp.Image)
        Up.Size = ImgUp.Size
        Up.Location = ImgUp.Location
        Up.ShowRect = True
        AddHandler Up.Click, AddressOf Up_Click
        Panel1.Controls.Add(Up)

        Down = New ImageButton
        Down.AlinharImagem = ImageButton.Alinhamento.Centro
        Down.Imagem = New Bitmap(ImgDown.Image)
        Down.Size = ImgDown.Size
        Down.Location = ImgDown.Location
        Down.ShowRect = True
        AddHandler Down.Click, AddressOf Down_Click
        Panel1.Controls.Add(Down)

        btMesa = New ImageButton
        btMesa.AlinharImagem = ImageButton.Alinhamento.Centro
        btMesa.Imagem = New Bitmap(ImgMesa.Image)
        btMesa.Size = ImgMesa.Size
        btMesa.Location = ImgMesa.Location
        btMesa.Flat = True
        AddHandler btMesa.Click, AddressOf VoltarConta
        Panel1.Controls.Add(btMesa)
    End Sub


    Private Sub Up_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Page 0 is the first page, so there is nothing above it.
        If Row = 0 Then Exit Sub

        Up.Enabled = False
        Down.Enabled = False

        Row = Row - 1

        Dim init As Integer
        Dim fim As Integer

        ' init is the one-based start of the new page, 6*Row+1: Row 1 gives 7 and Row 0 gives 1.
        ' fim is worked out here but the loop below does not use it.
        If Row > 0 Then
            init = (Row * 7) - (Row - 1)
            fim = (Row * 7) + 5 - (Row - 1)
        Else
            init = 1
            fim = 6
        End If

        Try
            Button1.Visible = False
            Button2.Visible = False
            Button3.Visible = False
            Button4.Visible = False
            Button5.Visible = False
            Button6.Visible = False

            ' Fills all six slots, since every page before the last one holds six entries.
            For i As Integer = 1 To 6
                Dim bt As Button = GetControlByName("Button" & i)
                bt.Text = arraynome.Item(init - 1)
                bt.Tag = arraycodigo.Item(init - 1)
                bt.Visible = True
                init = init + 1
            Next


        Catch
            Mensagem.Label1.Text = "Ocorreu um Erro!"
            Mensagem.ShowDialog()
            DialogResult = System.Windows.Forms.DialogResult.Cancel
            Exit Sub
        End Try

        ' Both arrows are only re-enabled on success. The error path above leaves them disabled
        ' while closing the form.
        Up.Enabled = True
        Down.Enabled = True
    End Sub

    Private Sub Down_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Exits when the next page would start past colunas. With 14 subfamilies at Row 2, the
        ' start would be 3*7-2 = 19, which is above 14, so nothing happens.
        If ((Row + 1) * 7) - Row > colunas Then Exit Sub

        Up.Enabled = False
        Down.Enabled = False

        ' For Row 0 this gives 7 to 12, and for Row 1 it gives 13 to 18.
        Dim init As Integer = ((Row + 1) * 7) - Row
        Dim fim As Integer = ((Row + 1) * 7) + 5 - Row

        ' Caps the last page. With 14 subfamilies, going from Row 1 gives 13 to 18, which becomes
        ' 13 to 14, so only Button1 and Button2 show.
        If fim > colunas Then
            fim = arraycodigo.Count
        End If

        Try
            Button1.Visible = False
            Button2.Visible = False
            Button3.Visible = False
            Button4.Visible = False
            Button5.Visible = False
            Button6.Visible = False


            Dim h As Integer = 1
            For i As Integer = init To fim
                Dim bt As Button = GetControlByName("Button" & h)
                bt.Text = arraynome.Item(i - 1)
                bt.Tag = arraycodigo.Item(i - 1)
                bt.Visible = True
                h = h + 1
            Next

        Catch
            Mensagem.Label1.Text = "Ocorreu um Erro!"
            Mensagem.ShowDialog()
            DialogResult = System.Windows.Forms.DialogResult.Cancel
            Exit Sub
        End Try

        ' Row only advances after the buttons are refilled without error.
        Row = Row + 1

        Up.Enabled = True
        Down.Enabled = True
    End Sub

    ''' <summary>
    ''' Shared by all six buttons. The Tag of the clicked button holds the subfamily code that Load
    ''' or the paging set on it.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click, Button2.Click, Button3.Click, Button4.Click, Button5.Click, Button6.Click


        Dim cmd As New SqlCeCommand
        cmd.Connection = Vars.connectionCE
        cmd.CommandType = CommandType.Text
        ' Counts products in the family that are in this subfamily or have subfam 0 or NULL, so
        ' products without a subfamily count for every subfamily.
        cmd.CommandText = "SELECT COUNT(codigo) AS colunas FROM produtos WHERE (familia = @familia) AND ((subfam = 0) OR (subfam = @subfam) OR (subfam IS NULL))"
        cmd.Parameters.AddWithValue("@familia", Vars.familia)
        cmd.Parameters.AddWithValue("@subfam", CType(sender, Button).Tag)

        Dim dr As SqlCeDataReader = Nothing
        Try
            dr = cmd.ExecuteReader
            dr.Read()
            If dr("colunas") > 0 Then

                Produtos.colunas = dr("colunas")

                dr.Close()

                cmd.Dispose()

                ' Produtos gets the count and subfamily code before ShowDialog, so it can use them
                ' when it loads.
                Produtos.subfamilia = CInt(CType(sender, Button).Tag)


                If Produtos.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    DialogResult = System.Windows.Forms.DialogResult.OK
                    Exit Sub
                End If

            Else
                dr.Close()
                cmd.Dispose()

                Mensagem.Label1.Text = "Não existem produtos para mostrar!"
                Mensagem.ShowDialog()
            End If
        Catch
            ' Any failure during the count or while Produtos is open ends up here, with the same
            ' lost-connection message.
            If dr IsNot Nothing Then dr.Close()
            cmd.Dispose()
            Mensagem.Label1.Text = "Perdeu a Ligação à Base de Dados!"
            Mensagem.ShowDialog()
        End Try


    End Sub

    ''' <summary>
    ''' Releases the image buttons created in Load, which a failed query leaves unmade.
    ''' </summary>
    Private Sub SubFamilias_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        ' The lists stay Nothing if the count query in Load failed before they were created.
        If arraycodigo IsNot Nothing Then arraycodigo.Clear()
        If arraynome IsNot Nothing Then arraynome.Clear()
        If btMesa IsNot Nothing Then btMesa.Dispose()
        If Down IsNot Nothing Then Down.Dispose()
        If Up IsNot Nothing Then Up.Dispose()
        If btFechar IsNot Nothing Then btFechar.Dispose()
    End Sub
End Class
