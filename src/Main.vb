' Runs a single-instance handheld ordering front end. At load it makes sure a local SQL Server
' Compact file and its tables exist, and it reads server and station settings from a config file.
' It then empties the local catalogue tables and refills them from the SQL Server database. After
' a successful login it builds the menu buttons and starts a background loop. That loop polls
' every 5 s while the server answers and every 30 s while it does not. On each pass it uploads
' rows queued in the local pda table and shows, then deletes, the server's pending messages for
' this station. The bom field carries the loop's last reachability result to the UI: a timer shows
' it as the online/offline picture, and the Anulações button refuses to act while it is False.
' Bills are queued locally and sent by that loop, while employee-change and logout records go to
' the server directly.
Imports System.Threading
Imports System.Data.SqlClient
Imports System.Data.SqlServerCe
Imports System.IO

''' <summary>
''' Main form; it also holds the Shared entry point, so the single-instance check runs before any
''' form is created.
''' </summary>
Public Class Main

    Private Const appName As String = "PRIRETIX"
    ''' <summary>
    ''' Shared by ThreadTask for both the uploads and the message query. Its Connection is
    ''' reassigned to a fresh SqlConnection on every cycle, and its CommandType is set only after
    ''' login, just before the thread starts.
    ''' </summary>
    Private command As SqlCommand
    ''' <summary>
    ''' Reader over pda_mensagens. Only ThreadTask uses it, and it is closed at the end of each
    ''' successful cycle.
    ''' </summary>
    Private reader As SqlDataReader
    ''' <summary>
    ''' Created in Main_Load but started only after a successful login. It stays Nothing if Load
    ''' exits before reaching that point, which is why Main_Closed uses trd?.
    ''' </summary>
    Private trd As Thread
    ''' <summary>
    ''' Result of the latest server check. ThreadTask writes it; Timer1_Tick and PictureBox4_Click
    ''' read it. It starts True, so the first check comes 5 s after the thread starts and Anulações
    ''' is allowed before any check has run.
    ''' </summary>
    Private bom As Boolean = True

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Allows only one running instance. The manager is disposed in the Finally even if the form
    ''' throws.
    ''' </summary>
    Public Shared Sub Main()

        ' Kept outside the Try so the Finally can see it. It is Nothing only if the constructor
        ' threw, and then there is nothing to dispose.
        Dim mgr As AppExecManager = Nothing
        Try
            mgr = New AppExecManager(appName)

            If mgr.IsFirstInstance Then
                ' Mono disposes a main form that closes in its Load (no server, no login) before
                ' Application.Run shows it; the program has ended all the same.
                Try
                    Application.Run(New Main)
                Catch ex As ObjectDisposedException
                End Try
            Else
                ' A second instance opens no form; it only shows this error and falls through to
                ' the Finally.
                MsgBox("Já existe uma instância desta aplicação em execução!", MsgBoxStyle.Critical, "Erro")
            End If
        Finally
            If (mgr IsNot Nothing) Then mgr.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Shows exactly one of the two status pictures, so the online and offline icons are never
    ''' visible together.
    ''' </summary>
    Private Sub Online(ByVal Online As Boolean)

        If Online Then
            OnPic.Visible = True
            OffPic.Visible = False
        Else
            OffPic.Visible = True
            OnPic.Visible = False
        End If

    End Sub


    ''' <summary>
    ''' Endless upload and message loop for the background thread. It ends only through trd.Abort in
    ''' Main_Closed or when the process exits, since the thread is a background thread.
    ''' </summary>
    Private Sub ThreadTask()
        While 1 = 1
            'Check links
            If bom Then Thread.Sleep(5000) Else Thread.Sleep(30000)
            ' A new connection per cycle lets a failed or broken server connection be dropped
            ' without touching the form's own connection object.
            Dim SqlCon1 As New SqlConnection(connection.ConnectionString)
            Dim SqlCon As SqlCeConnection = Nothing
            Dim reader2 As SqlCeDataReader = Nothing
            command.Connection = SqlCon1
            Try
                Try
                    ' Opening the connection is the reachability test; its success alone sets bom
                    ' to True.
                    SqlCon1.Open()
                    bom = True
                Catch ex As Exception
                    bom = False
                End Try
                ' With no server, the local queue is left untouched, so orders keep accumulating
                ' in the local pda table until a later cycle succeeds.
                If bom Then
                    SqlCon = New SqlCeConnection(connectionCE.ConnectionString)
                    SqlCon.Open()
                    Dim cmd As New SqlCeCommand()
                    cmd.Connection = SqlCon
                    cmd.CommandType = CommandType.Text
                    cmd.CommandText = "SELECT * FROM pda"
                    ' Every queued row is sent, in whatever order SQL Server Compact returns them.
                    reader2 = cmd.ExecuteReader
                    While reader2.Read
                        'Faz transferencias
                        command.CommandText = "INSERT INTO pda (tipopedido, target, numero_target, lugar, produtos, quantidades, posto, pda, tipopag, vd, comentarios) VALUES (@tipopedido, @target, @numero_target, @lugar, @produtos, @quantidades, @posto, @pda, @tipopag, @vd, @comentarios)"
                        command.Parameters.AddWithValue("@tipopedido", reader2("tipopedido"))
                        command.Parameters.AddWithValue("@target", reader2("target"))
                        command.Parameters.AddWithValue("@numero_target", reader2("numero_target"))
                        command.Parameters.AddWithValue("@lugar", reader2("lugar"))
                        command.Parameters.AddWithValue("@produtos", reader2("produtos"))
                        command.Parameters.AddWithValue("@quantidades", reader2("quantidades"))
                        command.Parameters.AddWithValue("@posto", reader2("posto"))
                        command.Parameters.AddWithValue("@pda", reader2("pda"))
                        command.Parameters.AddWithValue("@tipopag", reader2("tipopag"))
                        command.Parameters.AddWithValue("@vd", reader2("vd"))
                        command.Parameters.AddWithValue("@comentarios", reader2("comentarios"))
                        command.ExecuteNonQuery()
                        ' Parameters are cleared after each row so the next row's AddWithValue
                        ' calls do not add a second set of the same names.
                        command.Parameters.Clear()
                        'Apaga comanda
                        Dim cmdD As New SqlCeCommand()
                        cmdD.Connection = SqlCon
                        cmdD.CommandType = CommandType.Text
                        cmdD.CommandText = "DELETE FROM pda WHERE id = @id"
                        cmdD.Parameters.AddWithValue("@id", reader2("id"))
                        cmdD.ExecuteNonQuery()
                        cmdD.Dispose()
                    End While
                    reader2.Close()
                    ' The local connection is closed before the message phase, so a long wait on a
                    ' message dialog does not keep the Compact file open.
                    cmd.Dispose()
                    SqlCon.Close()
                    SqlCon.Dispose()
                    command.CommandText = "SELECT id, mensagem FROM pda_mensagens WHERE (posto = @posto) AND (pda = @pda) ORDER BY id"
                    command.Parameters.AddWithValue("@posto", myPosto)
                    command.Parameters.AddWithValue("@pda", pda_posto)
                    reader = command.ExecuteReader
                    While reader.Read
                        ' The dialog is shown on the form's own thread, which this one waits for.
                        Dim texto As String = CType(reader("mensagem"), String)
                        ' Invoke blocks until the lambda returns, and ShowDialog returns only when
                        ' the user closes the dialog. Each message is therefore deleted only after
                        ' it has been seen, and messages appear one after another in id order.
                        Me.Invoke(New MethodInvoker(Sub()
                                                        Mensagem.Label1.Text = texto
                                                        Mensagem.ShowDialog()
                                                    End Sub))
                        ' A second connection is needed because SqlCon1 still has the open message
                        ' reader. Without Multiple Active Result Sets, a SqlConnection cannot run
                        ' another command while a reader is open on it.
                        Dim SqlCon2 As New SqlConnection
                        ' Copying the string from an already opened connection keeps the password
                        ' only because the connection string sets Persist Security Info=True.
                        SqlCon2.ConnectionString = SqlCon1.ConnectionString
                        SqlCon2.Open()
                        Dim comand As New SqlCommand
                        comand.Connection = SqlCon2
                        comand.CommandType = CommandType.Text
                        comand.CommandText = "DELETE FROM pda_mensagens WHERE id = @id"
                        comand.Parameters.AddWithValue("@id", reader("id"))
                        comand.ExecuteNonQuery()
                        comand.Dispose()
                        SqlCon2.Close()
                        SqlCon2.Dispose()
                    End While
                    reader.Close()
                    SqlCon1.Close()
                End If
            Catch ex As Exception
                ' A connection from the pool may open although the server has gone since; its
                ' first command then fails, and that too is a failed check. A failed upload leaves
                ' the local reader and connection open, so they are closed here.
                bom = False
                ' On failure the local reader and connection may be Nothing, depending on how far
                ' the cycle got, hence the checks.
                If reader2 IsNot Nothing Then reader2.Close()
                If SqlCon IsNot Nothing Then SqlCon.Dispose()
            Finally
                ' Runs on success and failure alike, so the next cycle's AddWithValue calls always
                ' start from an empty collection, even after an exception mid-row.
                command.Parameters.Clear()
                SqlCon1.Dispose()
            End Try
        End While
    End Sub

    ''' <summary>
    ''' Wired by AddHandler in Main_Load to the optional options button; it has no Handles clause.
    ''' </summary>
    Private Sub Opcoes_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Opcoes.ShowDialog()
    End Sub

    ''' <summary>
    ''' Startup sequence: local database, config file, server connection, schema check, catalogue
    ''' copy, login, then menu and background thread. Any failed step shows a message and closes the
    ''' form, and Main_Closed then runs with whatever state exists so far.
    ''' </summary>
    Private Sub Main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' strAppDir is used for both the config file and the local database, so both live in the
        ' same folder.
        config_file = strAppDir & "\config.txt"
        ' Created before any early exit, so Main_Closed can always dispose it.
        command = New SqlCommand
        ' The tables are created only when the file is missing. An existing file is assumed to
        ' already have them, and the grupos check further down is where a broken file is caught.
        If Not File.Exists(strAppDir & "\ZSRest.sdf") Then
            Dim SqlCE As New SqlCeEngine("Data Source = " & strAppDir & "\ZSRest.sdf")
            SqlCE.CreateDatabase()
            SqlCE.Dispose()

            ' connectionCE stays open for the whole life of the form and is closed in Main_Closed.
            ' The catalogue copy and the bill queue in PictureBox3_Click both use it.
            connectionCE = New SqlCeConnection("Data Source = " & strAppDir & "\ZSRest.sdf")
            connectionCE.Open()
            Dim cmd As New SqlCeCommand
            cmd.Connection = connectionCE
            cmd.CommandType = CommandType.Text
            'Tabelas
            cmd.CommandText = "CREATE TABLE mapamesas(numeroobjecto int NULL, subcontas int NULL, zona int NULL)"
            cmd.ExecuteNonQuery()
            cmd.CommandText = "CREATE TABLE cartoes(numero int NULL, estado int NULL, zona int NULL)"
            cmd.ExecuteNonQuery()
            ' Queue of orders waiting to be sent: an identity id plus the eleven columns that
            ' ThreadTask copies to the server's pda table.
            cmd.CommandText = "CREATE TABLE pda(id int IDENTITY(1,1) NOT NULL, tipopedido int NULL, target int NULL, numero_target int NULL, lugar int NULL, produtos nvarchar(255) NULL, quantidades nvarchar(255) NULL, posto int NULL, pda int NULL, tipopag int NULL, vd int NULL, comentarios nvarchar(255) NULL)"
            cmd.ExecuteNonQuery()

            cmd.CommandText = "CREATE TABLE familias(codigo int NULL, descricao nvarchar(255) NULL)"
            cmd.ExecuteNonQuery()
            cmd.CommandText = "CREATE TABLE famzonas(familia int NULL, zona int NULL)"
            cmd.ExecuteNonQuery()
            cmd.CommandText = "CREATE TABLE subfamilias(codigo int NULL, descricao nvarchar(255) NULL, familia int NULL)"
            cmd.ExecuteNonQuery()
            cmd.CommandText = "CREATE TABLE grupos(codigo int NULL, descricao nvarchar(50) NULL, comentauto int NULL)"
            cmd.ExecuteNonQuery()
            cmd.CommandText = "CREATE TABLE opcoes(codigo int NULL, grupo int NULL, descricao nvarchar(50) NULL)"
            cmd.ExecuteNonQuery()
            cmd.CommandText = "CREATE TABLE produtos(codigo int NOT NULL, descricao nvarchar(255) NULL, descricaocurta nvarchar(255) NULL, familia int NULL, subfam int NULL, meiadose int NULL, codigopp int NULL, precovenda money NULL, precomeia money NULL, grupo int NULL, cozinha int NULL)"
            cmd.ExecuteNonQuery()
            cmd.CommandText = "CREATE TABLE complementares(prodorigem int NOT NULL, codigo int NOT NULL, preco money NULL, obrigatorio INT NOT NULL)"
            cmd.ExecuteNonQuery()

        Else
            connectionCE = New SqlCeConnection("Data Source = " & strAppDir & "\ZSRest.sdf")
            connectionCE.Open()
        End If

        ' With no config file, Password and Port get starting values and the Config dialog must
        ' not be cancelled. A cancel closes the form before the server is contacted.
        If Not File.Exists(config_file) Then
            Password = "<DEFAULT_DB_PASSWORD>"
            Port = "1433"
            If Config.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                Me.Close()
                Exit Sub
            End If
        End If

        Dim configfinal As String

        Dim configfilereader As TextReader = New StreamReader(config_file)
        configfinal = configfilereader.ReadToEnd

        Dim cfg() As String = configfinal.Split(vbLf)

        Password = cfg(0).Trim
        Database = cfg(1).Trim
        Servidor = cfg(2).Trim
        Port = cfg(3).Trim
        ' Builds the server connection string from the first four lines, always with User ID sa.
        ' Example: server srv and port 1433 give Data Source=srv,1433.
        connection.ConnectionString = "Password=" & Password & ";Persist Security Info=True;User ID=sa;Initial Catalog=" & Database & ";Data Source=" & Servidor & "," & Port

        myPosto = cfg(4).Trim
        pda_posto = cfg(5).Trim
        NumColunasProd = cfg(6).Trim
        Dim ex As Exception
        Try
            ' An optional eighth line. If it is missing, the IndexOutOfRangeException is caught
            ' and the value falls back to 0.
            DefaultTarget = cfg(7).Trim
        Catch ex
            DefaultTarget = 0
        End Try

        'Fixo para já... Depois configurável
        Dim ConfDefault As Integer
        Try
            ' An optional ninth line, converted implicitly to Integer. A missing line throws an
            ' index error, and an empty or non-numeric line throws a cast error; either way the
            ' value is 1, which shows the options button.
            ConfDefault = cfg(8).Trim
        Catch x As Exception
            ConfDefault = 1
        End Try

        ' Sets every array element to Nothing; the values already copied into the fields are not
        ' affected.
        Array.Clear(cfg, 0, cfg.Length)

        configfilereader.Close()
        configfilereader.Dispose()
        empid = 0
        'Thread checklinks
        trd = New Thread(New ThreadStart(AddressOf ThreadTask))
        ' A background thread does not keep the process alive once the form has closed.
        trd.IsBackground = True

        'Códigos de Base de Dados

        Try
            ' The only connectivity check at startup. Without the server the program does not run,
            ' even though a local database exists.
            connection.Open()
            'Transacção e Actualização de dados locais (mapamesas, famzonas, etc)
        Catch x As Exception
            Mensagem.Label1.Text = "Erro de Ligação!"
            Mensagem.ShowDialog()
            Me.Close()
            Exit Sub
        End Try

        'Apaga tabelas locais
        Dim cmdD As New SqlCeCommand()
        cmdD.Connection = connectionCE
        cmdD.CommandType = CommandType.Text
        cmdD.CommandText = "DELETE FROM mapamesas"
        cmdD.ExecuteNonQuery()
        cmdD.CommandText = "DELETE FROM cartoes"
        cmdD.ExecuteNonQuery()
        cmdD.CommandText = "DELETE FROM familias"
        cmdD.ExecuteNonQuery()
        cmdD.CommandText = "DELETE FROM famzonas"
        cmdD.ExecuteNonQuery()
        cmdD.CommandText = "DELETE FROM subfamilias"
        cmdD.ExecuteNonQuery()
        cmdD.CommandText = "DELETE FROM grupos"
        ' Only this delete is guarded. If it fails, the local file is deleted, so the next start
        ' takes the creation branch above and rebuilds every table.
        Try
            cmdD.ExecuteNonQuery()
        Catch
            Mensagem.Label1.Text = "Erro ao ler a base de dados local! Reinicie a aplicação!"
            Mensagem.ShowDialog()
            cmdD.Dispose()
            connectionCE.Close()
            System.IO.File.Delete(strAppDir & "\ZSRest.sdf")
            Me.Close()
            Exit Sub
        End Try
        cmdD.CommandText = "DELETE FROM opcoes"
        cmdD.ExecuteNonQuery()
        cmdD.CommandText = "DELETE FROM produtos"
        cmdD.ExecuteNonQuery()
        cmdD.CommandText = "DELETE FROM complementares"
        cmdD.ExecuteNonQuery()

        Dim comSelect As New SqlCommand
        comSelect.Connection = connection
        comSelect.CommandType = CommandType.Text
        comSelect.CommandText = "SELECT TOP 1 * FROM pda"
        Dim rd As SqlDataReader = comSelect.ExecuteReader
        ' TOP 1 still returns the column list when the table is empty, so this checks the server
        ' schema, not its data. The server's pda table needs at least the twelve columns that the
        ' local queue table has.
        If rd.FieldCount < 12 Then
            rd.Close()
            comSelect.Dispose()
            cmdD.Dispose()
            connection.Close()
            Mensagem.Label1.Text = "Não foram encontrados todos os campos necessários na base de dados!"
            Mensagem.ShowDialog()
            Me.Close()
            Exit Sub
        End If
        rd.Close()

        ' The local mapamesas has no tipoobjecto or posto column, so the filtering happens on the
        ' server. Only type 0 objects in zones linked to this station through postoszonas are
        ' copied.
        comSelect.CommandText = "SELECT m.numeroobjecto, m.subcontas, m.zona FROM mapamesas m INNER JOIN postoszonas p ON m.zona = p.zona WHERE m.tipoobjecto = 0 AND p.posto = @posto"
        comSelect.Parameters.AddWithValue("@posto", myPosto)
        rd = comSelect.ExecuteReader
        While rd.Read
            cmdD.CommandText = "INSERT INTO mapamesas(numeroobjecto, subcontas, zona) VALUES (@numeroobjecto, @subcontas, @zona)"
            cmdD.Parameters.AddWithValue("@numeroobjecto", rd("numeroobjecto"))
            cmdD.Parameters.AddWithValue("@subcontas", rd("subcontas"))
            cmdD.Parameters.AddWithValue("@zona", rd("zona"))
            cmdD.ExecuteNonQuery()
            cmdD.Parameters.Clear()
        End While
        rd.Close()
        comSelect.Parameters.Clear()

        'Tabela cartoes
        comSelect.CommandText = "SELECT numero, estado, zona FROM cartoes"
        rd = comSelect.ExecuteReader
        While rd.Read
            cmdD.CommandText = "INSERT INTO cartoes(numero, estado, zona) VALUES (@numero, @estado, @zona)"
            cmdD.Parameters.AddWithValue("@numero", rd("numero"))
            cmdD.Parameters.AddWithValue("@estado", rd("estado"))
            cmdD.Parameters.AddWithValue("@zona", rd("zona"))
            cmdD.ExecuteNonQuery()
            cmdD.Parameters.Clear()
        End While
        rd.Close()

        'Tabela de familias

        comSelect.CommandText = "SELECT codigo, descricao FROM familias WHERE frontoffice = 1 ORDER BY descricao"
        rd = comSelect.ExecuteReader
        While rd.Read
            cmdD.CommandText = "INSERT INTO familias(codigo, descricao) VALUES (@codigo, @descricao)"
            cmdD.Parameters.AddWithValue("@codigo", rd("codigo"))
            cmdD.Parameters.AddWithValue("@descricao", rd("descricao"))
            cmdD.ExecuteNonQuery()
            cmdD.Parameters.Clear()
        End While
        rd.Close()

        'Tabela famzonas (tabela de associação)
        comSelect.CommandText = "SELECT familia, zona FROM famzonas"
        rd = comSelect.ExecuteReader
        While rd.Read
            cmdD.CommandText = "INSERT INTO famzonas(familia, zona) VALUES (@familia, @zona)"
            cmdD.Parameters.AddWithValue("@familia", rd("familia"))
            cmdD.Parameters.AddWithValue("@zona", rd("zona"))
            cmdD.ExecuteNonQuery()
            cmdD.Parameters.Clear()
        End While
        rd.Close()

        'Tabela subfamilias
        comSelect.CommandText = "SELECT codigo, descricao, familia FROM subfamilias ORDER BY descricao"
        rd = comSelect.ExecuteReader
        While rd.Read
            cmdD.CommandText = "INSERT INTO subfamilias(codigo, descricao, familia) VALUES (@codigo, @descricao, @familia)"
            cmdD.Parameters.AddWithValue("@codigo", rd("codigo"))
            cmdD.Parameters.AddWithValue("@descricao", rd("descricao"))
            cmdD.Parameters.AddWithValue("@familia", rd("familia"))
            cmdD.ExecuteNonQuery()
            cmdD.Parameters.Clear()
        End While
        rd.Close()

        'Tabela grupos
        comSelect.CommandText = "SELECT codigo, descricao, comentauto FROM grupos"
        rd = comSelect.ExecuteReader
        While rd.Read
            cmdD.CommandText = "INSERT INTO grupos(codigo, descricao, comentauto) VALUES (@codigo, @descricao, @comentauto)"
            cmdD.Parameters.AddWithValue("@codigo", rd("codigo"))
            cmdD.Parameters.AddWithValue("@descricao", rd("descricao"))
            cmdD.Parameters.AddWithValue("@comentauto", rd("comentauto"))
            cmdD.ExecuteNonQuery()
            cmdD.Parameters.Clear()
        End While
        rd.Close()

        'Tabela opcoes
        comSelect.CommandText = "SELECT codigo, grupo, descricao FROM opcoes"
        rd = comSelect.ExecuteReader
        While rd.Read
            cmdD.CommandText = "INSERT INTO opcoes(codigo, grupo, descricao) VALUES (@codigo, @grupo, @descricao)"
            cmdD.Parameters.AddWithValue("@codigo", rd("codigo"))
            cmdD.Parameters.AddWithValue("@grupo", rd("grupo"))
            cmdD.Parameters.AddWithValue("@descricao", rd("descricao"))
            cmdD.ExecuteNonQuery()
            cmdD.Parameters.Clear()
        End While
        rd.Close()

        'Tabela Produtos
        comSelect.CommandText = "SELECT codigo, descricao, descricaocurta, familia, subfam, meiadose, codigopp, precovenda, precomeia, grupo, cozinha FROM produtos WHERE retalho = 1 ORDER BY descricao"
        rd = comSelect.ExecuteReader
        While rd.Read
            cmdD.CommandText = "INSERT INTO produtos(codigo, descricao, descricaocurta, familia, subfam, meiadose, codigopp, precovenda, precomeia, grupo, cozinha) VALUES (@codigo, @descricao, @descricaocurta, @familia, @subfam, @meiadose, @codigopp, @precovenda, @precomeia, @grupo, @cozinha)"
            cmdD.Parameters.AddWithValue("@codigo", rd("codigo"))
            cmdD.Parameters.AddWithValue("@descricao", rd("descricao"))
            cmdD.Parameters.AddWithValue("@descricaocurta", rd("descricaocurta"))
            cmdD.Parameters.AddWithValue("@familia", rd("familia"))
            cmdD.Parameters.AddWithValue("@subfam", rd("subfam"))
            cmdD.Parameters.AddWithValue("@meiadose", rd("meiadose"))
            cmdD.Parameters.AddWithValue("@codigopp", rd("codigopp"))
            cmdD.Parameters.AddWithValue("@precovenda", rd("precovenda"))
            cmdD.Parameters.AddWithValue("@precomeia", rd("precomeia"))
            cmdD.Parameters.AddWithValue("@grupo", rd("grupo"))
            cmdD.Parameters.AddWithValue("@cozinha", rd("cozinha"))
            cmdD.ExecuteNonQuery()
            cmdD.Parameters.Clear()
        End While
        rd.Close()

        'Tabela Complementares
        comSelect.CommandText = "SELECT prodorigem, codigo, preco, obrigatorio FROM complementares ORDER BY prodorigem, codigo"
        rd = comSelect.ExecuteReader
        While rd.Read
            cmdD.CommandText = "INSERT INTO complementares(prodorigem, codigo, preco, obrigatorio) VALUES (@prodorigem, @codigo, @preco, @obrigatorio)"
            cmdD.Parameters.AddWithValue("@prodorigem", rd("prodorigem"))
            cmdD.Parameters.AddWithValue("@codigo", rd("codigo"))
            cmdD.Parameters.AddWithValue("@preco", rd("preco"))
            cmdD.Parameters.AddWithValue("@obrigatorio", rd("obrigatorio"))
            cmdD.ExecuteNonQuery()
            cmdD.Parameters.Clear()
        End While
        rd.Close()

        cmdD.Dispose()
        comSelect.Dispose()

        ' The server connection is closed before login. Later users reopen it (Button2_Click,
        ' Main_Closed), while ThreadTask uses its own connections.
        connection.Close()

        ' Cancelling the login closes the form, and the background thread is never started.
        If Login.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            Me.Close()
        Else
            ' The four menu buttons are stacked 47 pixels high with 3 pixel gaps, so their tops
            ' are 3, 53, 103 and 153. Each reuses the image and click handler of a PictureBox in
            ' the designer.
            Dim Pedidos As New ImageButton
            Pedidos.Imagem = New Bitmap(PictureBox1.Image)
            Pedidos.Location = New Point(3, 3)
            Pedidos.Size = New Size(Panel1.Width - 6, 47)
            Pedidos.Text = "Pedidos"
            AddHandler Pedidos.Click, AddressOf PictureBox1_Click
            Panel1.Controls.Add(Pedidos)

            Dim Consulta As New ImageButton
            Consulta.Imagem = New Bitmap(PictureBox2.Image)
            Consulta.Location = New Point(3, Pedidos.Top + Pedidos.Height + 3)
            Consulta.Size = Pedidos.Size
            Consulta.Text = "Consulta"
            AddHandler Consulta.Click, AddressOf PictureBox2_Click
            Panel1.Controls.Add(Consulta)

            Dim Contas As New ImageButton
            Contas.Imagem = New Bitmap(PictureBox3.Image)
            Contas.Location = New Point(3, Consulta.Top + Consulta.Height + 3)
            Contas.Size = Pedidos.Size
            Contas.Text = "Conta"
            AddHandler Contas.Click, AddressOf PictureBox3_Click
            Panel1.Controls.Add(Contas)

            Dim Anular As New ImageButton
            Anular.Imagem = New Bitmap(PictureBox4.Image)
            Anular.Location = New Point(3, Contas.Top + Contas.Height + 3)
            Anular.Size = Pedidos.Size
            Anular.Text = "Anulações"
            AddHandler Anular.Click, AddressOf PictureBox4_Click
            Panel1.Controls.Add(Anular)

            Dim MudarEmpregado As New ImageButton
            MudarEmpregado.AlinharImagem = ImageButton.Alinhamento.Centro
            MudarEmpregado.Imagem = New Bitmap(PictureBox5.Image)
            MudarEmpregado.Size = PictureBox5.Size
            ' Anchored to the bottom of Panel1 rather than below the stack, with a 3 pixel margin.
            MudarEmpregado.Location = New Point(3, Panel1.Height - MudarEmpregado.Height - 3)
            AddHandler MudarEmpregado.Click, AddressOf Button2_Click
            Panel1.Controls.Add(MudarEmpregado)

            ' ConfDefault is 1 unless the ninth config line holds another number, so the options
            ' button is present by default.
            If ConfDefault = 1 Then
                Dim Opcoes As New ImageButton
                Opcoes.AlinharImagem = ImageButton.Alinhamento.Centro
                Opcoes.Imagem = New Bitmap(ImgConfig.Image)
                Opcoes.Size = ImgConfig.Size
                Opcoes.Location = ImgConfig.Location
                AddHandler Opcoes.Click, AddressOf Opcoes_Click
                Panel1.Controls.Add(Opcoes)
            End If

            ' The CommandType is set before the thread starts because ThreadTask uses this command
            ' as soon as its first wait ends.
            command.CommandType = CommandType.Text
            trd.Start()
            Timer1.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Records a logout only if an employee is still logged in; Load and Button2_Click both reset
    ''' empid to 0. Any database error is ignored so the form can still close.
    ''' </summary>
    Private Sub Main_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        If empid <> 0 Then
            'Insere Logout
            Try
                connection.Open()
                Dim comand As New SqlCommand
                comand.Connection = connection
                comand.CommandType = CommandType.Text
                ' A logout is tipopedido 6 with target 1; an employee change in Button2_Click is
                ' the same record with target 0.
                comand.CommandText = "INSERT INTO pda (tipopedido, target, numero_target, lugar, posto, pda) VALUES (6, 1, 0, 0, @posto, @pda)"
                comand.Parameters.AddWithValue("@posto", myPosto)
                comand.Parameters.AddWithValue("@pda", pda_posto)
                comand.ExecuteNonQuery()
                comand.Dispose()
            Catch
            End Try
        End If

        ' trd is Nothing when Load exited before creating it, for example after a cancelled Config
        ' dialog.
        trd?.Abort()
        Timer1.Enabled = False
        connectionCE.Close()
        connectionCE.Dispose()
        command.Dispose()
        connection.Close()
        connection.Dispose()

    End Sub

    ''' <summary>
    ''' Also handles the bottom MudarEmpregado button, which Load wires to this method. The change
    ''' record goes straight to the server, so the operation fails, with a message, when the server
    ''' cannot be reached.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Try

            connection.Open()
            Dim comand As New SqlCommand
            comand.Connection = connection
            comand.CommandType = CommandType.Text
            comand.CommandText = "INSERT INTO pda (tipopedido, target, numero_target, lugar, posto, pda) VALUES (6, 0, 0, 0, @posto, @pda)"
            comand.Parameters.AddWithValue("@posto", myPosto)
            comand.Parameters.AddWithValue("@pda", pda_posto)
            comand.ExecuteNonQuery()
            comand.Dispose()
            connection.Close()

            ' Cleared before the login dialog, so a cancelled login closes the form without
            ' Main_Closed writing a second, logout record.
            empid = 0
            If Login.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                Me.Close()
            End If
        Catch
            connection.Close()
            Mensagem.Label1.Text = "Perdeu a Ligação à Base de Dados!"
            Mensagem.ShowDialog()
        End Try

    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click

        ' tipopedido is set before Target is shown, so that dialog knows which operation it
        ' serves.
        tipopedido = 1
        Target.Label1.Text = "Pedidos"
        Target.ShowDialog()

    End Sub

    Private Sub PictureBox2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        tipopedido = 2
        Target.Label1.Text = "Consulta"
        Target.ShowDialog()

    End Sub

    ''' <summary>
    ''' A bill is written to the local pda queue, not to the server. ThreadTask sends it on its next
    ''' successful cycle, so a bill can be issued while offline.
    ''' </summary>
    Private Sub PictureBox3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox3.Click

        tipopedido = 3
        Target.Label1.Text = "Conta"
        If Target.ShowDialog() = Windows.Forms.DialogResult.OK Then
            If EscolhaDoc.ShowDialog() = Windows.Forms.DialogResult.OK Then
                'Insere comanda
                Dim comand As New SqlCeCommand
                comand.Connection = connectionCE
                comand.CommandType = CommandType.Text
                comand.CommandText = "INSERT INTO pda (tipopedido, target, numero_target, lugar, posto, pda, tipopag, vd) VALUES (3, @target, @numero_target, @lugar, @posto, @pda, @tipopag, @vd)"
                ' A selected table takes precedence. Example: selected_mesa 12 gives target 1 and
                ' numero_target 12; selected_mesa 0 with selected_cartao 40 gives target 2 and
                ' numero_target 40.
                If selected_mesa > 0 Then
                    comand.Parameters.AddWithValue("@target", 1)
                    comand.Parameters.AddWithValue("@numero_target", selected_mesa)
                Else
                    comand.Parameters.AddWithValue("@target", 2)
                    comand.Parameters.AddWithValue("@numero_target", selected_cartao)
                End If
                comand.Parameters.AddWithValue("@lugar", selected_subconta)
                comand.Parameters.AddWithValue("@posto", myPosto)
                comand.Parameters.AddWithValue("@pda", pda_posto)
                comand.Parameters.AddWithValue("@tipopag", Pagamento)
                ' VD is stored as 1 or 0 in the int column.
                If VD = True Then
                    comand.Parameters.AddWithValue("@vd", 1)
                Else
                    comand.Parameters.AddWithValue("@vd", 0)
                End If
                comand.ExecuteNonQuery()
                comand.Dispose()
            End If

        End If


    End Sub

    ''' <summary>
    ''' Cancellations need the server. They rely on bom, which holds the latest background check and
    ''' can be up to 30 s old.
    ''' </summary>
    Private Sub PictureBox4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox4.Click


        If Not bom Then
            Mensagem.Label1.Text = "Necessita de estar online para efectuar esta operação!"
            Mensagem.ShowDialog()
            Exit Sub
        End If

        tipopedido = 4
        Target.Label1.Text = "Anulações"
        Target.ShowDialog()

    End Sub

    ''' <summary>
    ''' Copies bom into the status pictures on the UI thread, so the background thread never touches
    ''' the pictures directly.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        Online(bom)

    End Sub
End Class
