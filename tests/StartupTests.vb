<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Single instance, first run, start-up sync, login and upload.</summary>
Public Class StartupTests

    ''' <summary>
    ''' The four Config answers are queued in order, and each acts on whichever Config form is on
    ''' top once Session has confirmed the message the previous click raised. The first click, with
    ''' every field empty, is refused with the server message.
    ''' </summary>
    <Fact>
    Public Sub FirstRunCreatesTheLocalTablesAndConfigWritesWhatMainReadsBack()
        Using restaurant As New Restaurant(withConfig:=False)
            Dim run As New Session
            ' This chain is built before Run, so the answers must be used in exactly this order;
            ' an unused one fails Run.
            run.On(Of PRIRETIX.Config)(Sub(f) f.Button1.PerformClick()) _
               .On(Of PRIRETIX.Config)(Sub(f)
                                           ' With the server filled in and the database cleared,
                                           ' the click is refused with the database message.
                                           f.server_input.Text = "127.0.0.1"
                                           f.bdinput.Text = ""
                                           f.Button1.PerformClick()
                                       End Sub) _
               .On(Of PRIRETIX.Config)(Sub(f)
                                           ' With the database filled in and the posto still
                                           ' empty, the click is refused with the posto message.
                                           f.bdinput.Text = "rest"
                                           f.Button1.PerformClick()
                                       End Sub) _
               .On(Of PRIRETIX.Config)(Sub(f)
                                           ' Both posto fields are filled so that this click is
                                           ' accepted and the config file is written.
                                           f.posto_input.Text = "1"
                                           f.Posto.Text = "1"
                                           ' The dialog has no port field; the server listens on a free one.
                                           PRIRETIX.Vars.Port = restaurant.Server.Port.ToString()
                                           ' The port has to be set before this click, because
                                           ' Main goes on to sync with the server as soon as the
                                           ' dialog closes.
                                           f.Button1.PerformClick()
                                       End Sub) _
               .On(Of PRIRETIX.Login)(Sub(f) f.Button2.PerformClick())
            ' Cancelling the Login that follows (Button2) is what lets Main return, so Run can
            ' finish.
            run.Run(AddressOf PRIRETIX.Main.Main)

            ' Each Mensagem that no answer waits for has its text recorded. An extra refusal, or
            ' one in a different order, therefore breaks this equality.
            Assert.Equal({"Insira um Servidor!", "Insira a Base de Dados!", "Insira o Posto!"}, run.Messages)
            ' The first run must create exactly these ten local tables; the sequence table is the
            ' database's own and is left out.
            Assert.Equal({"mapamesas", "cartoes", "pda", "familias", "famzonas", "subfamilias", "grupos", "opcoes", "produtos", "complementares"},
                         restaurant.LocalSql("SELECT name FROM sqlite_master WHERE type = 'table' AND name <> 'sqlite_sequence'"))
            ' Main read the file back and reached the server: the sync copied the tables.
            Assert.Equal({"5", "6"}, restaurant.LocalSql("SELECT numeroobjecto FROM mapamesas ORDER BY 1"))
            ' Both values come from the posto and target fields as written to the config file and
            ' read back.
            Assert.Equal(1, PRIRETIX.Vars.myPosto)
            Assert.Equal(1, PRIRETIX.Vars.DefaultTarget)

            ' The local file is opened directly so that rows can be inserted without an id,
            ' bypassing the program.
            Dim local As New SqlCeConnection("Data Source = " & restaurant.Folder & "\ZSRest.sdf")
            local.Open()
            Dim insert As New SqlCeCommand
            insert.Connection = local
            insert.CommandText = "INSERT INTO pda (tipopedido) VALUES (1)"
            insert.ExecuteNonQuery()
            ' Two inserts that name no id read back as 1 and 2. This shows that the pda table the
            ' first run created numbers its rows itself.
            insert.ExecuteNonQuery()
            local.Close()
            Assert.Equal({"1", "2"}, restaurant.LocalSql("SELECT id FROM pda"))
        End Using
    End Sub

    ''' <summary>
    ''' Button3 is the only answer, so the program has to end straight after it, and it must do so
    ''' without writing config.txt.
    ''' </summary>
    <Fact>
    Public Sub TheConfigXButtonEndsTheFirstRun()
        Using restaurant As New Restaurant(withConfig:=False)
            Dim run As New Session
            run.On(Of PRIRETIX.Config)(Sub(f) f.Button3.PerformClick())
            run.Run(AddressOf PRIRETIX.Main.Main)
            Assert.False(File.Exists(Path.Combine(restaurant.Folder, "config.txt")))
        End Using
    End Sub

    <Fact>
    Public Sub ASecondStartWhileOneRunsEnds()
        ' The test holds the single-instance name itself, so the Main started inside Run is a
        ' second start.
        Using restaurant As New Restaurant(), running As New PRIRETIX.AppExecManager("PRIRETIX")
            Assert.True(running.IsFirstInstance)
            Dim run As New Session
            ' A MsgBox must appear and be answered OK; otherwise this answer stays unused and Run
            ' fails.
            run.OnMsgBox(DialogResult.OK)
            run.Run(AddressOf PRIRETIX.Main.Main)
            ' The second start ends before it creates the local database.
            Assert.False(File.Exists(Path.Combine(restaurant.Folder, "ZSRest.sdf")))
            ' While the test's instance is still open, any further claim on the name is refused.
            Using second As New PRIRETIX.AppExecManager("PRIRETIX")
                Assert.False(second.IsFirstInstance)
            End Using
        End Using
        ' Once the first holder is disposed, the name can be claimed again.
        Using afterwards As New PRIRETIX.AppExecManager("PRIRETIX")
            Assert.True(afterwards.IsFirstInstance)
        End Using
    End Sub

    <Fact>
    Public Sub StartUpCopiesThePostosTablesAndReplacesTheOldCopy()
        Using restaurant As New Restaurant()
            Dim run As New Session
            ' Cancelling Login ends the program after the start-up sync, which is all this test
            ' needs.
            run.On(Of PRIRETIX.Login)(Sub(f) f.Button2.PerformClick())
            run.Run(AddressOf PRIRETIX.Main.Main)
            ' Table 9 is in another zone and 8 is no table (tipoobjecto 1).
            Assert.Equal({"5|0|1", "6|2|1"}, restaurant.LocalSql("SELECT * FROM mapamesas ORDER BY 1"))
            ' Only the familias rows present on the server are copied.
            Assert.Equal({"1|Bebidas", "2|Pratos"}, restaurant.LocalSql("SELECT * FROM familias ORDER BY 1"))
            ' Product 900 exists on the server but must not reach the local copy.
            Assert.DoesNotContain("900", restaurant.LocalSql("SELECT codigo FROM produtos"))
            Assert.Equal({"200|300|0|1", "200|400|0|0"}, restaurant.LocalSql("SELECT * FROM complementares ORDER BY 2"))

            ' The server is changed between runs to check that the second start replaces the local
            ' copy rather than merging into it.
            restaurant.ServerSql("DELETE FROM mapamesas WHERE numeroobjecto = 6; UPDATE produtos SET descricao = 'Cafe curto' WHERE codigo = 100")
            run = New Session
            run.On(Of PRIRETIX.Login)(Sub(f) f.Button2.PerformClick())
            run.Run(AddressOf PRIRETIX.Main.Main)
            Assert.Equal({"5"}, restaurant.LocalSql("SELECT numeroobjecto FROM mapamesas"))
            Assert.Equal({"Cafe curto"}, restaurant.LocalSql("SELECT descricao FROM produtos WHERE codigo = 100"))
            ' A count of 1 after two syncs shows that the old cartoes rows were dropped, not added
            ' to.
            Assert.Equal({"1"}, restaurant.LocalSql("SELECT COUNT(*) FROM cartoes"))
        End Using
    End Sub

    <Fact>
    Public Sub AnUnreachableServerEndsTheStart()
        Using restaurant As New Restaurant()
            ' With the server closed before the start, no answer is queued, and the only screen is
            ' the connection error that Session confirms.
            restaurant.Server.Dispose()
            Dim run As New Session
            run.Run(AddressOf PRIRETIX.Main.Main)
            Assert.Equal({"Erro de Ligação!"}, run.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub AServerPdaTableWithFewerThan12ColumnsStopsTheStart()
        Using restaurant As New Restaurant()
            ' The pda table is replaced by one with two columns, which is too few for the start-up
            ' check.
            restaurant.ServerSql("DROP TABLE pda; CREATE TABLE pda (id INTEGER PRIMARY KEY, tipopedido int)")
            Dim run As New Session
            run.Run(AddressOf PRIRETIX.Main.Main)
            Assert.Equal({"Não foram encontrados todos os campos necessários na base de dados!"}, run.Messages)
            ' mapamesas stays empty, so the check happens before any table is copied.
            Assert.Empty(restaurant.LocalSql("SELECT * FROM mapamesas"))
        End Using
    End Sub

    <Fact>
    Public Sub LoginRefusesAnUnknownEmployeeAndLogsInAndOutAKnownOne()
        Using restaurant As New Restaurant()
            Dim run As New Session
            ' The unknown number 8 is refused with a message. Login is then on top again, and
            ' Restaurant.LogIn answers it.
            run.On(Of PRIRETIX.Login)(Sub(f)
                                          f.Numero.Text = "8"
                                          f.Button1.PerformClick()
                                      End Sub) _
               .On(Of PRIRETIX.Login)(AddressOf Restaurant.LogIn) _
               .On(Of PRIRETIX.Main)(Sub(m) m.Close())
            run.Run(AddressOf PRIRETIX.Main.Main)
            Assert.Equal({"Empregado inexistente!"}, run.Messages)
            ' The login and the logout at closing each add a row to the server's pda table, in
            ' that order by id.
            Assert.Equal({"5|0|7|0|1|1", "6|1|0|0|1|1"}, restaurant.ServerSql("SELECT tipopedido, target, numero_target, lugar, posto, pda FROM pda ORDER BY id"))
        End Using
    End Sub

    <Fact>
    Public Sub MudarEmpregadoLogsOutAndAsksAgain()
        Using restaurant As New Restaurant()
            Dim run As New Session
            ' PictureBox5 is a hidden designer picture. Over finds the run-time button laid at its
            ' location, and Tap raises its click.
            run.On(Of PRIRETIX.Login)(AddressOf Restaurant.LogIn) _
               .On(Of PRIRETIX.Main)(Sub(m) Session.Tap(Session.Over(m.PictureBox5))) _
               .On(Of PRIRETIX.Login)(Sub(f) f.Button2.PerformClick())
            run.Run(AddressOf PRIRETIX.Main.Main)
            ' Cancelling the second login ends the program with no one logged in, so no logout.
            Assert.Equal({"5|0|7", "6|0|0"}, restaurant.ServerSql("SELECT tipopedido, target, numero_target FROM pda ORDER BY id"))
            ' No one is left logged in after the second login is cancelled.
            Assert.Equal(0, PRIRETIX.Vars.empid)
        End Using
    End Sub

    <Fact>
    Public Sub UploadSendsTheQueueAndShowsThisPdasMessages()
        Using restaurant As New Restaurant()
            ' Only the message for posto 1 and pda 1 belongs to this PDA; the other must stay on
            ' the server.
            restaurant.ServerSql("INSERT INTO pda_mensagens (posto, pda, mensagem) VALUES (1, 2, 'Outro PDA'), (1, 1, 'Mesa 5 pronta')")
            Dim run As New Session
            Dim ui As Thread = Nothing
            Dim shown As String = Nothing
            run.On(Of PRIRETIX.Login)(AddressOf Restaurant.LogIn) _
               .On(Of PRIRETIX.Main)(Sub(m)
                                         ' The Main form's thread is kept so that the Mensagem
                                         ' answer can compare it with its own.
                                         ui = Thread.CurrentThread
                                         ' The row is queued locally while Main is running, so
                                         ' that the upload finds it.
                                         restaurant.LocalSql("INSERT INTO pda (tipopedido, target, numero_target, lugar, produtos, quantidades, posto, pda, comentarios) VALUES (1, 1, 5, 0, '100;', '2;', 1, 1, ';')")
                                     End Sub) _
               .On(Of PRIRETIX.Mensagem)(Sub(f)
                                             ' The message is shown on the program's own thread, not the upload thread.
                                             shown = f.Label1.Text & "|" & (Thread.CurrentThread Is ui)
                                             ' This Mensagem is confirmed by a queued answer, so
                                             ' its text is not added to Messages.
                                             f.Button1.PerformClick()
                                         End Sub) _
               .On(Of PRIRETIX.Main)(Sub(m) m.Close(), Function() restaurant.LocalSql("SELECT * FROM pda").Count = 0 AndAlso restaurant.ServerSql("SELECT * FROM pda_mensagens").Count = 1)
            ' The last Main answer waits until the local queue is empty and only one server
            ' message is left, so closing cannot race the upload.
            run.Run(AddressOf PRIRETIX.Main.Main)
            Assert.Equal("Mesa 5 pronta|True", shown)
            Assert.Empty(run.Messages)
            Assert.Equal({"Outro PDA"}, restaurant.ServerSql("SELECT mensagem FROM pda_mensagens"))
            ' The uploaded row keeps every local value; tipopag and vd arrive empty.
            Assert.Contains("1|1|5|0|100;|2;|1|1|||;", restaurant.ServerSql("SELECT tipopedido, target, numero_target, lugar, produtos, quantidades, posto, pda, tipopag, vd, comentarios FROM pda"))
        End Using
    End Sub

    <Fact>
    Public Sub OpcoesRewritesConfigAndAppliesTheValues()
        Using restaurant As New Restaurant()
            Dim run As New Session
            run.On(Of PRIRETIX.Login)(AddressOf Restaurant.LogIn) _
               .On(Of PRIRETIX.Main)(Sub(m) Session.Tap(Session.Over(m.ImgConfig))) _
               .On(Of PRIRETIX.Opcoes)(Sub(f)
                                           f.posto_input.Text = "2"
                                           f.Posto.Text = "3"
                                           ' Product column index 1 is read back as two columns,
                                           ' and target index 2 as target 2.
                                           f.Prod.SelectedIndex = 1
                                           f.Target.SelectedIndex = 2
                                           Session.Tap(Session.Over(f.ImgOK))
                                       End Sub) _
               .On(Of PRIRETIX.Main)(Sub(m) m.Close())
            run.Run(AddressOf PRIRETIX.Main.Main)
            ' The config file holds eight lines in this order, with the server port written out as
            ' text.
            Assert.Equal({"pw", "rest", "127.0.0.1", restaurant.Server.Port.ToString(), "2", "3", "2", "2"},
                         File.ReadAllLines(Path.Combine(restaurant.Folder, "config.txt")))
            Assert.Equal(2, PRIRETIX.Vars.NumColunasProd)
            Assert.Equal(2, PRIRETIX.Vars.DefaultTarget)
            ' The logout at closing already carries the new posto and PDA.
            Assert.Equal("6|2|3", restaurant.ServerSql("SELECT tipopedido, posto, pda FROM pda ORDER BY id").Last())
        End Using
    End Sub

End Class
