''' <summary>Consulta, Conta and Anulações for a table or a card.</summary>
Public Class ConsultaContaAnulacoesTests

    <Fact>
    Public Sub ConsultaListsATablesLinesRefusesTheSameTableAndQueuesThePrint()
        ' Each test gets its own Restaurant, which is a fresh temp folder, a seeded server
        ' database and a config.txt, so tests share no data; the Using block deletes it all
        ' afterwards.
        Using restaurant As New Restaurant()
            Dim run As New Session
            Dim listed As String() = Nothing
            ' With the default config, the Target screen appears after the menu, and Mesas sends
            ' the run to the table keypad that Table answers with 5.
            Table(FromMenu(run, "Consulta").On(Of PRIRETIX.Target)(Sub(f) f.Mesas.PerformClick()), "5") _
                .On(Of PRIRETIX.Consulta)(Sub(f)
                                              ' The list is read before the transfer, so it holds
                                              ' table 5's seat-0 consumption: 2 Cafe at 1,20 plus
                                              ' 1 Bife at 9,50, which gives a TOTAL of 10,70.
                                              listed = Lines(f.Produtos)
                                              ' Tapping the transfer image opens the table keypad
                                              ' again for the destination; the next Table answer
                                              ' gives it.
                                              Session.Tap(Session.Over(f.ImgTransf))
                                          End Sub)
            ' Choosing 5 as the destination is the case being tested: it equals the origin table,
            ' so the program shows the refusal and returns to Consulta.
            Table(run, "5") _
                .On(Of PRIRETIX.Consulta)(Sub(f) Session.Tap(Session.Over(f.ImgPrint)))
            ' Closing Main is the last answer, so the program exits once it is back at the menu.
            Finish(run)
            ' The program starts only here; every answer registered above is given to its screens
            ' in the order they were chained.
            run.Run(AddressOf PRIRETIX.Main.Main)
            ' The line with id2 = 1 belongs to another and is not listed.
            Assert.Equal({"2,00 Cafe|1,20 €", "1,00 Bife|9,50 €", "", "TOTAL|10,70 €"}, listed)
            ' run.Messages holds the texts of the message boxes the program showed, in order; the
            ' only one is the same-table refusal.
            Assert.Equal({"Escolheu a mesma mesa que a de origem!"}, run.Messages)
            ' Columns follow the SELECT in Requests: target 1 (a table), number 5, seat 0, and
            ' empty produtos, quantidades, tipopag, vd and comentarios.
            Assert.Equal({"1|5|0|||||"}, Requests(restaurant, 2))
            ' Kind 7 is the transfer request, and the refused transfer must leave none behind.
            Assert.Empty(Requests(restaurant, 7))
        End Using
    End Sub

    <Fact>
    Public Sub ConsultaReadsACardAsMesaPlus2000AndTransfersItAsACard()
        ' defaultTarget 2 is written as the last line of config.txt; the Target screen still
        ' appears, and Card answers it on its card side.
        Using restaurant As New Restaurant(defaultTarget:=2)
            ' A table with the card's number is another object, not the origin.
            restaurant.ServerSql("INSERT INTO mapamesas VALUES (15, 0, 1, 0)")
            Dim run As New Session
            Dim listed As String() = Nothing
            ' Card 15 is entered on Target; its consumption is the seeded row with mesa 2015, one
            ' Cha line of 3 at 3,00.
            Card(FromMenu(run, "Consulta"), "15") _
                .On(Of PRIRETIX.Consulta)(Sub(f)
                                              listed = Lines(f.Produtos)
                                              Session.Tap(Session.Over(f.ImgTransf))
                                          End Sub)
            ' The destination is table 15; it has the card's number but is a different object, so
            ' no refusal is expected.
            Table(run, "15")
            Finish(run)
            run.Run(AddressOf PRIRETIX.Main.Main)
            Assert.Equal({"3,00 Cha|3,00 €", "", "TOTAL|3,00 €"}, listed)
            ' No message means the transfer was accepted.
            Assert.Empty(run.Messages)
            ' target 2 marks a card, numero_target is the card 15, and the destination table 15
            ' arrives in the lugar column.
            Assert.Equal({"2|15|15|||||"}, Requests(restaurant, 7))
        End Using
    End Sub

    <Fact>
    Public Sub MesasAbertasSumsPerTableAndSeatAndChoosesASeat()
        ' With defaultTarget 1, no Target answer is chained, so the run expects the table keypad
        ' right after the menu.
        Using restaurant As New Restaurant(defaultTarget:=1)
            Dim run As New Session
            Dim open As String() = Nothing
            Dim listed As String() = Nothing
            Dim transfer As Boolean = True
            ' ImgLista on the keypad opens the list of open tables instead of typing a number.
            FromMenu(run, "Consulta") _
                .On(Of PRIRETIX.EscolhaMesa)(Sub(f) Session.Tap(Session.Over(f.ImgLista))) _
                .On(Of PRIRETIX.MesasAbertas)(Sub(f)
                                                  ' Each line is Mesa, seat, total and table number
                                                  ' joined with "|"; table 5's seat 0 shows an empty
                                                  ' seat cell and 1,20 + 9,50 = 10,70, and table 6
                                                  ' shows seat 2 with its 2,00 Sumo.
                                                  open = Lines(f.Lista)
                                                  ' Pressing OK with nothing selected gives "Tem de
                                                  ' seleccionar uma mesa!", and the same screen stays
                                                  ' up for the next answer.
                                                  Session.Tap(Session.Over(f.ImgOK))
                                              End Sub) _
                .On(Of PRIRETIX.MesasAbertas)(Sub(f)
                                                  ' Item 1 is Mesa 6, so Consulta opens on table 6,
                                                  ' seat 2.
                                                  f.Lista.Items(1).Selected = True
                                                  Session.Tap(Session.Over(f.ImgOK))
                                              End Sub) _
                .On(Of PRIRETIX.Consulta)(Sub(f)
                                              listed = Lines(f.Produtos)
                                              ' The transfer image is read here and must be hidden
                                              ' when Consulta is reached from the open-tables
                                              ' list.
                                              transfer = Session.Over(f.ImgTransf).Visible
                                              ' Going back returns to the menu, which the Finish
                                              ' answer then closes.
                                              Session.Tap(Session.Over(f.ImgBack))
                                          End Sub)
            Finish(run)
            run.Run(AddressOf PRIRETIX.Main.Main)
            ' Card 15's consumption (mesa 2015) is no open table.
            Assert.Equal({"Mesa 5||10,70 €|5", "Mesa 6|2|2,00 €|6"}, open)
            Assert.Equal({"Tem de seleccionar uma mesa!"}, run.Messages)
            Assert.Equal({"1,00 Sumo|2,00 €", "", "TOTAL|2,00 €"}, listed)
            Assert.False(transfer)
        End Using
    End Sub

    <Fact>
    Public Sub ContaQueuesTheChosenPaymentAndACancelQueuesNothing()
        Using restaurant As New Restaurant()
            Dim run As New Session
            ' The first press of Button1 comes with no payment option checked, so it produces the
            ' "Seleccione a forma de pagamento!" message and leaves EscolhaDoc open.
            Table(FromMenu(run, "Conta").On(Of PRIRETIX.Target)(Sub(f) f.Mesas.PerformClick()), "5") _
                .On(Of PRIRETIX.EscolhaDoc)(Sub(f) f.Button1.PerformClick()) _
                .On(Of PRIRETIX.EscolhaDoc)(Sub(f)
                                                ' Multibanco together with VendaDinheiro reaches the
                                                ' request as tipopag 2 and vd 1.
                                                f.Multibanco.Checked = True
                                                f.VendaDinheiro.Checked = True
                                                f.Button1.PerformClick()
                                            End Sub) _
                .On(Of PRIRETIX.Main)(Sub(m) Session.Tap(Session.Titled(m.Panel1, "Conta"))) _
                .On(Of PRIRETIX.Target)(Sub(f) f.Button2.PerformClick())
            ' The second round reaches EscolhaDoc for table 5 again, and Button2 leaves it without
            ' queueing anything; before it, Target's Button2 closed the first retry without
            ' choosing.
            Table(run.On(Of PRIRETIX.Main)(Sub(m) Session.Tap(Session.Titled(m.Panel1, "Conta"))) _
                     .On(Of PRIRETIX.Target)(Sub(f) f.Mesas.PerformClick()), "5") _
                .On(Of PRIRETIX.EscolhaDoc)(Sub(f) f.Button2.PerformClick())
            Finish(run)
            run.Run(AddressOf PRIRETIX.Main.Main)
            Assert.Equal({"Seleccione a forma de pagamento!"}, run.Messages)
            ' Only one kind-3 request exists: the paid one, with tipopag 2 and vd 1. Neither
            ' cancel added a row.
            Assert.Equal({"1|5|0|||2|1|"}, Requests(restaurant, 3))
        End Using
    End Sub

    <Fact>
    Public Sub AnulacoesMovesQuantitiesAndQueuesTheIdsAndQuantities()
        Using restaurant As New Restaurant()
            Dim run As New Session
            Dim preset As String = Nothing
            Dim moved As String() = Nothing
            Table(FromMenu(run, "Anulações").On(Of PRIRETIX.Target)(Sub(f) f.Mesas.PerformClick()), "5") _
                .On(Of PRIRETIX.Anulacoes)(Sub(f)
                                               ' OK while nothing has been moved yet gives "A lista
                                               ' para anulação encontra-se vazia!".
                                               Session.Tap(Session.Over(f.ImgOK))
                                               ' Consumo index 0 is the 2 Cafe line; moving it down
                                               ' asks for a quantity in Quantidade.
                                               f.Consumo.SelectedIndex = 0
                                               Session.Tap(Session.Over(f.ImgDown))
                                           End Sub) _
                .On(Of PRIRETIX.Quantidade)(Sub(f)
                                                ' The preset is the line's full quantity, written
                                                ' with two decimals.
                                                preset = f.Numero.Text
                                                ' 3 exceeds the 2 on the line, so the program shows
                                                ' "Quantidade Inválida!" and returns to Anulacoes
                                                ' with nothing moved.
                                                f.Numero.Text = "3"
                                                f.Button1.PerformClick()
                                            End Sub) _
                .On(Of PRIRETIX.Anulacoes)(Sub(f)
                                               ' Cafe is chosen again, and this time 1 of its 2 is
                                               ' moved.
                                               f.Consumo.SelectedIndex = 0
                                               Session.Tap(Session.Over(f.ImgDown))
                                           End Sub) _
                .On(Of PRIRETIX.Quantidade)(Sub(f)
                                                f.Numero.Text = "1"
                                                f.Button1.PerformClick()
                                            End Sub) _
                .On(Of PRIRETIX.Anulacoes)(Sub(f)
                                               ' Bife's line holds only 1, so it moves whole and no
                                               ' Quantidade answer is needed for it.
                                               f.Consumo.SelectedIndex = 1
                                               Session.Tap(Session.Over(f.ImgDown))
                                               ' Moving the single Cafe back up rejoins its
                                               ' original line, which holds 2 again before 1 of
                                               ' them is moved once more.
                                               f.Lista.SelectedIndex = 0
                                               Session.Tap(Session.Over(f.ImgUp))
                                               f.Consumo.SelectedIndex = 0
                                               Session.Tap(Session.Over(f.ImgDown))
                                           End Sub) _
                .On(Of PRIRETIX.Quantidade)(Sub(f)
                                                f.Numero.Text = "1"
                                                f.Button1.PerformClick()
                                            End Sub) _
                .On(Of PRIRETIX.Anulacoes)(Sub(f)
                                               ' Consumo keeps one Cafe; Lista holds Bife and then
                                               ' Cafe, the order the request lists them in.
                                               moved = Lines(f.Consumo).Concat(Lines(f.Lista)).ToArray()
                                               ' OK queues the kind-4 request for the two lines in
                                               ' Lista.
                                               Session.Tap(Session.Over(f.ImgOK))
                                           End Sub)
            ' Table 6 has consumption only on seat 2, so seat 0 has nothing to cancel.
            Table(run.On(Of PRIRETIX.Main)(Sub(m) Session.Tap(Session.Titled(m.Panel1, "Anulações"))) _
                     .On(Of PRIRETIX.Target)(Sub(f) f.Mesas.PerformClick()), "6")
            ' Finish closes the program after the refusal for table 6 leaves the run at the menu.
            Finish(run)
            run.Run(AddressOf PRIRETIX.Main.Main)
            ' The preset is read from the first Quantidade, which was opened for the 2 Cafe line.
            Assert.Equal("2,00", preset)
            ' The three messages come in order: the empty-list OK, the quantity of 3, and table 6
            ' with nothing on seat 0.
            Assert.Equal({"A lista para anulação encontra-se vazia!", "Quantidade Inválida!", "Não existe consumo para anular!"}, run.Messages)
            ' Bife moved whole, Cafe back onto its line, then 1 of its 2 again.
            Assert.Equal({"1,00 Cafe", "1,00 Bife", "1,00 Cafe"}, moved)
            ' produtos holds the consumo row ids in Lista order (Bife 2, Cafe 1), and quantidades
            ' holds 1 for each.
            Assert.Equal({"1|5|0|2;1;|1;1;|||"}, Requests(restaurant, 4))
        End Using
    End Sub

    <Fact>
    Public Sub OffLineAnulacoesIsRefusedAndRequestsStillQueue()
        Using restaurant As New Restaurant()
            Dim run As New Session
            Dim main As PRIRETIX.Main = Nothing
            Dim offline As Boolean
            ' The login is chained directly here rather than through FromMenu, because Main needs
            ' two answers before any menu tap.
            run.On(Of PRIRETIX.Login)(AddressOf Restaurant.LogIn) _
               .On(Of PRIRETIX.Main)(Sub(m)
                                         ' Main is saved so that the condition on the next answer
                                         ' can watch its OffPic.
                                         main = m
                                         ' A print request is put straight into the local queue,
                                         ' so the program has something to upload when the server
                                         ' is already gone.
                                         restaurant.LocalSql("INSERT INTO pda (tipopedido, target, numero_target, lugar, posto, pda) VALUES (2, 1, 5, 0, 1, 1)")
                                         ' Stopping the server makes the program's next connection
                                         ' fail, which sends it offline.
                                         restaurant.Server.Dispose()
                                     End Sub) _
               .On(Of PRIRETIX.Main)(Sub(m)
                                         ' This answer waits until OffPic is visible; OnPic must
                                         ' then be hidden.
                                         offline = Not m.OnPic.Visible
                                         ' Anulações needs the server, so offline it only shows
                                         ' the online-required message.
                                         Session.Tap(Session.Titled(m.Panel1, "Anulações"))
                                     End Sub, Function() main.OffPic.Visible) _
               .On(Of PRIRETIX.Main)(Sub(m) Session.Tap(Session.Titled(m.Panel1, "Conta"))) _
               .On(Of PRIRETIX.Target)(Sub(f) f.Mesas.PerformClick())
            ' Conta still works offline: choosing Numerario queues a kind-3 request locally.
            Table(run, "5").On(Of PRIRETIX.EscolhaDoc)(Sub(f)
                                                         ' Numerario is checked so that Button1 passes the
                                                         ' payment-option check and queues the request.
                                                         f.Numerario.Checked = True
                                                         f.Button1.PerformClick()
                                                     End Sub)
            Finish(run)
            run.Run(AddressOf PRIRETIX.Main.Main)
            ' Confirms the program showed itself as offline before Anulações was tried.
            Assert.True(offline)
            ' The Conta made while offline produced no message.
            Assert.Equal({"Necessita de estar online para efectuar esta operação!"}, run.Messages)
            ' The upload that failed when the server went away left both requests in the queue.
            Assert.Equal({"2", "3"}, restaurant.LocalSql("SELECT tipopedido FROM pda ORDER BY id"))
        End Using
    End Sub

End Class
