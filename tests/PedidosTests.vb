''' <summary>Taking an order from the table or card to the queued request.</summary>
Public Class PedidosTests

    <Fact>
    Public Sub ATablesOrderIsQueuedAndReachesTheServer()
        Using restaurant As New Restaurant()
            Dim run As New Session
            ' The first keypad answer, 9, is refused, so the keypad shows again and the second
            ' answer, 5, is accepted.
            Table(Table(FromMenu(run, "Pedidos").On(Of PRIRETIX.Target)(Sub(f) f.Mesas.PerformClick()), "9"), "5") _
                .On(Of PRIRETIX.ProdList)(Sub(f)
                                              ' Code 1 reaches the request as product 100, and the
                                              ' quantity typed next, 2, applies to it.
                                              Code(f, "1")
                                              Quantity(f, "2")
                                              ' Code 500 is followed by an empty quantity, which
                                              ' the request records as 1.
                                              Code(f, "500")
                                              Quantity(f, "")
                                              ' An empty code on a non-empty list sends the order,
                                              ' which queues a kind-1 request.
                                              Code(f, "")
                                          End Sub)
            ' The close waits until the background upload has put the kind-1 row on the server, so
            ' the assertions below see it there.
            Finish(run, Function() restaurant.ServerSql("SELECT * FROM pda WHERE tipopedido = 1").Count = 1)
            run.Run(AddressOf PRIRETIX.Main.Main)
            ' Table 9 is on the server but in a zone that this posto does not serve.
            Assert.Equal({"Mesa inexistente ou não autorizada!"}, run.Messages)
            ' posto 1 and pda 1 come from config.txt; comentarios has one empty entry per product,
            ' hence ";;".
            Assert.Equal({"1|1|5|0|100;500;|2;1;|1|1|;;"}, restaurant.ServerSql("SELECT tipopedido, target, numero_target, lugar, produtos, quantidades, posto, pda, comentarios FROM pda WHERE tipopedido = 1"))
            ' After a successful upload, the local queue is empty.
            Assert.Empty(restaurant.LocalSql("SELECT * FROM pda"))
        End Using
    End Sub

    <Fact>
    Public Sub UnknownAndUnpricedCodesAreRefusedAndAnEmptyListSendsNothing()
        Using restaurant As New Restaurant()
            Dim run As New Session
            Dim listed As String() = Nothing
            Table(FromMenu(run, "Pedidos").On(Of PRIRETIX.Target)(Sub(f) f.Mesas.PerformClick()), "5") _
                .On(Of PRIRETIX.ProdList)(Sub(f)
                                              ' No product answers to 77, so the program shows
                                              ' "Produto Inexistente!" and adds nothing.
                                              Code(f, "77")
                                              ' 17 is Oferta's code, and Oferta's seeded price is
                                              ' 0, so it is refused with the no-price message.
                                              Code(f, "17")
                                              ' The quantity has no product pending, so nothing is
                                              ' added.
                                              Quantity(f, "1")
                                              ' An empty code on an empty list sends nothing,
                                              ' which keeps kind 1 empty.
                                              Code(f, "")
                                              listed = Lines(f.Produtos)
                                              ' PictureBox3 leaves ProdList so that the menu can
                                              ' be closed.
                                              Session.Tap(Session.Over(f.PictureBox3))
                                          End Sub)
            Finish(run)
            run.Run(AddressOf PRIRETIX.Main.Main)
            Assert.Equal({"Produto Inexistente!", "Não pode inserir este produto, não tem preço definido!"}, run.Messages)
            Assert.Empty(listed)
            Assert.Empty(Requests(restaurant, 1))
        End Using
    End Sub

    <Fact>
    Public Sub AHalfPortionTakesItsCommentAndSideItemsOnACard()
        ' The Target screen still appears, and both Card answers are given on it.
        Using restaurant As New Restaurant(defaultTarget:=2)
            Dim run As New Session
            Dim listed As String() = Nothing
            Dim nome As String = Nothing
            ' Card 16 is not among the seeded cards, so it is refused and Target is answered again
            ' with 15.
            Card(Card(FromMenu(run, "Pedidos"), "16"), "15") _
                .On(Of PRIRETIX.ProdList)(Sub(f) Code(f, "2")) _
                .On(Of PRIRETIX.EscolhaMeia)(Sub(f)
                                                 ' EscolhaMeia shows the name of the product that
                                                 ' code 2 found.
                                                 nome = f.Nome.Text
                                                 ' Button2 chooses the half portion, which is shown
                                                 ' as "(1/2)" and queued with negative quantities.
                                                 f.Button2.PerformClick()
                                             End Sub) _
                .On(Of PRIRETIX.ProdList)(Sub(f) Quantity(f, "2")) _
                .On(Of PRIRETIX.Comentarios)(Sub(f)
                                                 ' The comment is chosen by its text rather than its
                                                 ' index, so the order of options does not matter.
                                                 f.Lista.SelectedIndex = f.Lista.Items.IndexOf("Mal passado")
                                                 Session.Tap(Session.Over(f.ImgOK))
                                             End Sub) _
                .On(Of PRIRETIX.Complementares)(Sub(f)
                                                    ' Item 0 is checked before confirming; both of
                                                    ' Bife's side items end up on the list.
                                                    f.Lista.Items(0).Checked = True
                                                    Session.Tap(Session.Over(f.ImgConfirmar))
                                                End Sub) _
                .On(Of PRIRETIX.ProdList)(Sub(f)
                                              listed = Lines(f.Produtos)
                                              ' The list is read first, then the empty code sends
                                              ' the order.
                                              Code(f, "")
                                          End Sub)
            Finish(run)
            run.Run(AddressOf PRIRETIX.Main.Main)
            ' Only card 16's refusal is expected; card 15 and the rest of the order pass.
            Assert.Equal({"Cartão inexistente!"}, run.Messages)
            Assert.Equal("Bife", nome)
            ' Below the main line, the comment line is indented by six spaces and each side item
            ' starts with a space.
            Assert.Equal({"2 (1/2)Bife", "      Mal passado", " Batatas", " Salada"}, listed)
            ' The half Bife of 2 is queued as 200 with -2; the comment is a -1 entry with -1,
            ' whose text appears at the same place in comentarios; the side items carry an @
            ' prefix and quantity 2.
            Assert.Equal({"2|15|0|200;-1;@300;@400;|-2;-1;2;2;|||;Mal passado;;;"}, Requests(restaurant, 1))
        End Using
    End Sub

    <Fact>
    Public Sub AlterarQtdKeepsTheHalfPortionAndDeletingFollowsTheSideItemRules()
        ' With defaultTarget 1, Table answers the keypad straight after the menu, and no Target
        ' answer is chained.
        Using restaurant As New Restaurant(defaultTarget:=1)
            Dim run As New Session
            Dim preset As String = Nothing
            Dim changed As String() = Nothing
            Dim withoutSalada As String() = Nothing
            Dim withoutBife As String() = Nothing
            Table(FromMenu(run, "Pedidos"), "5") _
                .On(Of PRIRETIX.ProdList)(Sub(f) Code(f, "2")) _
                .On(Of PRIRETIX.EscolhaMeia)(Sub(f) f.Button2.PerformClick()) _
                .On(Of PRIRETIX.ProdList)(Sub(f) Quantity(f, "2")) _
                .On(Of PRIRETIX.Comentarios)(Sub(f)
                                                 f.Lista.SelectedIndex = f.Lista.Items.IndexOf("Bem passado")
                                                 Session.Tap(Session.Over(f.ImgOK))
                                             End Sub) _
                .On(Of PRIRETIX.Complementares)(Sub(f)
                                                    f.Lista.Items(0).Checked = True
                                                    Session.Tap(Session.Over(f.ImgConfirmar))
                                                End Sub) _
                .On(Of PRIRETIX.ProdList)(Sub(f)
                                              f.Produtos.SelectedIndex = 0
                                              Session.Tap(Session.Titled(f.PanelOpcoes, "Alterar Qtd"))
                                          End Sub) _
                .On(Of PRIRETIX.Quantidade)(Sub(f)
                                                ' The preset is the stored quantity, which is
                                                ' negative for a half portion.
                                                preset = f.Numero.Text
                                                ' 0 is refused with "Quantidade Inválida!", and
                                                ' Quantidade is shown again for the next answer.
                                                f.Numero.Text = "0"
                                                f.Button1.PerformClick()
                                            End Sub) _
                .On(Of PRIRETIX.Quantidade)(Sub(f)
                                                ' Typing 3 keeps the half portion, so the stored
                                                ' quantity becomes -3.
                                                f.Numero.Text = "3"
                                                f.Button1.PerformClick()
                                            End Sub) _
                .On(Of PRIRETIX.ProdList)(Sub(f)
                                              ' qtds is read beside Produtos: only the main line
                                              ' changed to -3, while the comment stays -1 and the
                                              ' side items stay 2.
                                              changed = Lines(f.Produtos).Concat(Lines(f.qtds)).ToArray()
                                              ' Index 3 is Salada, which may be removed once the
                                              ' confirmation box is answered Yes.
                                              f.Produtos.SelectedIndex = 3
                                              Session.Tap(Session.Over(f.ImgDelete))
                                          End Sub) _
                .OnMsgBox(DialogResult.Yes) _
                .On(Of PRIRETIX.ProdList)(Sub(f)
                                              withoutSalada = Lines(f.Produtos)
                                              ' Index 2 is Batatas; the three taps that follow
                                              ' each fail on it, giving the last three expected
                                              ' messages.
                                              f.Produtos.SelectedIndex = 2
                                              Session.Tap(Session.Titled(f.PanelOpcoes, "Comentários"))
                                          End Sub) _
                .On(Of PRIRETIX.ProdList)(Sub(f) Session.Tap(Session.Titled(f.PanelOpcoes, "Alterar Qtd"))) _
                .On(Of PRIRETIX.ProdList)(Sub(f) Session.Tap(Session.Over(f.ImgDelete))) _
                .On(Of PRIRETIX.ProdList)(Sub(f)
                                              ' Deleting the main line, confirmed with Yes,
                                              ' removes its comment and its remaining side item
                                              ' along with it.
                                              f.Produtos.SelectedIndex = 0
                                              Session.Tap(Session.Over(f.ImgDelete))
                                          End Sub) _
                .OnMsgBox(DialogResult.Yes) _
                .On(Of PRIRETIX.ProdList)(Sub(f)
                                              ' codigos is read too, so that no hidden code is
                                              ' left behind the now-empty visible list.
                                              withoutBife = Lines(f.Produtos).Concat(Lines(f.codigos)).ToArray()
                                              ' PictureBox3 leaves the empty order so that the
                                              ' menu can be closed.
                                              Session.Tap(Session.Over(f.PictureBox3))
                                          End Sub)
            Finish(run)
            run.Run(AddressOf PRIRETIX.Main.Main)
            ' The preset shows the half portion's stored -2.
            Assert.Equal("-2", preset)
            ' The first four texts are the visible lines and the last four are the matching qtds.
            Assert.Equal({"3 (1/2)Bife", "      Bem passado", " Batatas", " Salada", "-3", "-1", "2", "2"}, changed)
            Assert.Equal({"3 (1/2)Bife", "      Bem passado", " Batatas"}, withoutSalada)
            ' A side item's line takes neither comments nor a quantity of its own.
            Assert.Equal({"Quantidade Inválida!", "Seleccione um produto da lista!", "Seleccione um produto da lista!", "Este item é obrigatório, não pode ser removido!"}, run.Messages)
            ' Both lists are empty after the main line is deleted.
            Assert.Empty(withoutBife)
        End Using
    End Sub

    <Fact>
    Public Sub AProductWhoseGroupIsGoneIsAddedAndItsCommentsStartOnTheFirstGroup()
        Using restaurant As New Restaurant()
            ' Product 500 is moved to group 9, which no grupos row has.
            restaurant.ServerSql("UPDATE produtos SET grupo = 9 WHERE codigo = 500")
            Dim run As New Session
            Dim grupo As String = Nothing
            Table(FromMenu(run, "Pedidos").On(Of PRIRETIX.Target)(Sub(f) f.Mesas.PerformClick()), "5") _
                .On(Of PRIRETIX.ProdList)(Sub(f)
                                              Code(f, "500")
                                              ' An empty quantity adds the product with quantity
                                              ' 1.
                                              Quantity(f, "")
                                              ' The product's line is selected before Comentários,
                                              ' so the screen opens for Pescada.
                                              f.Produtos.SelectedIndex = 0
                                              Session.Tap(Session.Titled(f.PanelOpcoes, "Comentários"))
                                          End Sub) _
                .On(Of PRIRETIX.Comentarios)(Sub(f)
                                                 ' Button1 shows the group the screen opens on; the
                                                 ' assertion expects Molhos.
                                                 grupo = Session.Over(f.Button1).Text
                                                 ' OK with no option chosen adds no comment line.
                                                 Session.Tap(Session.Over(f.ImgOK))
                                             End Sub) _
                .On(Of PRIRETIX.ProdList)(Sub(f) Code(f, ""))
            Finish(run)
            run.Run(AddressOf PRIRETIX.Main.Main)
            ' A missing group causes no message: the product is still added and its comments still
            ' open.
            Assert.Empty(run.Messages)
            Assert.Equal("Molhos", grupo)
            ' The request has just the product with quantity 1 and one empty comment.
            Assert.Equal({"1|5|0|500;|1;|||;"}, Requests(restaurant, 1))
        End Using
    End Sub

    <Fact>
    Public Sub AListThatFailsToLoadClosesItsScreenWithItsMessage()
        Using restaurant As New Restaurant()
            Dim run As New Session
            Table(FromMenu(run, "Pedidos").On(Of PRIRETIX.Target)(Sub(f) f.Mesas.PerformClick()), "5") _
                .On(Of PRIRETIX.ProdList)(Sub(f)
                                              ' The local database is changed only after ProdList
                                              ' has opened, so that only the later Produtos and
                                              ' SubFamilias queries hit the renamed columns.
                                              restaurant.LocalSql("ALTER TABLE produtos RENAME COLUMN descricaocurta TO curta; ALTER TABLE subfamilias RENAME COLUMN descricao TO nome")
                                              Session.Tap(Session.Over(f.ImgFamilias))
                                          End Sub) _
                .On(Of PRIRETIX.Familias)(Sub(f) f.Button1.PerformClick()) _
                .On(Of PRIRETIX.Familias)(Sub(f) f.Button2.PerformClick()) _
                .On(Of PRIRETIX.Familias)(Sub(f) Session.Tap(Session.Over(f.ImgBack))) _
                .On(Of PRIRETIX.ProdList)(Sub(f) Session.Tap(Session.Over(f.PictureBox3)))
            ' Finish closes the program once it is back at the menu.
            Finish(run)
            run.Run(AddressOf PRIRETIX.Main.Main)
            ' Bebidas opens Produtos straight away, Pratos its SubFamilias; each closes on its failed query.
            Assert.Equal({"Perdeu a Ligação à Base de Dados!", "Ocorreu um Erro!"}, run.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub FamiliasSubFamiliasProdutosAndSearchAddProducts()
        Using restaurant As New Restaurant()
            Dim run As New Session
            Dim familias As String() = Nothing
            Dim seventh As String() = Nothing
            Dim found As String() = Nothing
            Dim listed As String() = Nothing
            Table(FromMenu(run, "Pedidos").On(Of PRIRETIX.Target)(Sub(f) f.Mesas.PerformClick()), "5") _
                .On(Of PRIRETIX.ProdList)(Sub(f) Session.Tap(Session.Over(f.ImgFamilias))) _
                .On(Of PRIRETIX.Familias)(Sub(f)
                                              familias = Shown(f.Panel1)
                                              ' Button1 is Bebidas, which opens Produtos without a
                                              ' subfamily step.
                                              f.Button1.PerformClick()
                                          End Sub) _
                .On(Of PRIRETIX.Produtos)(Sub(f)
                                              ' After one ImgDown, the visible buttons are Vinho
                                              ' and Whisky; Button1, Vinho, is the one added.
                                              Session.Tap(Session.Over(f.ImgDown))
                                              seventh = Shown(f.Panel1)
                                              f.Button1.PerformClick()
                                              ' ImgMesa returns to ProdList with the chosen
                                              ' product on the list.
                                              Session.Tap(Session.Over(f.ImgMesa))
                                          End Sub) _
                .On(Of PRIRETIX.ProdList)(Sub(f) Session.Tap(Session.Over(f.ImgFamilias))) _
                .On(Of PRIRETIX.Familias)(Sub(f) f.Button2.PerformClick()) _
                .On(Of PRIRETIX.SubFamilias)(Sub(f) f.Button2.PerformClick()) _
                .On(Of PRIRETIX.Produtos)(Sub(f)
                                              f.Button1.PerformClick()
                                              Session.Tap(Session.Over(f.ImgMesa))
                                          End Sub) _
                .On(Of PRIRETIX.ProdList)(Sub(f) Session.Tap(Session.Over(f.ImgSearch))) _
                .On(Of PRIRETIX.Search)(Sub(f)
                                            ' The search for "ca" finds Bica and Pescada; Bica is
                                            ' Cafe's short description, which is what its button
                                            ' shows.
                                            f.Pesquisa.Text = "ca"
                                            Session.Tap(Session.Over(f.ImgSearch))
                                            found = Shown(f.Panel1)
                                            ' Choosing Bica adds product 100, Cafe, to the list.
                                            f.Button1.PerformClick()
                                        End Sub) _
                .On(Of PRIRETIX.ProdList)(Sub(f)
                                              ' The visible lines and the hidden codes keep the
                                              ' same order: Vinho 104, Pescada 500, Cafe 100.
                                              listed = Lines(f.Produtos).Concat(Lines(f.codigos)).ToArray()
                                              Session.Tap(Session.Over(f.PictureBox3))
                                          End Sub)
            Finish(run)
            run.Run(AddressOf PRIRETIX.Main.Main)
            Assert.Equal({"Bebidas", "Pratos"}, familias)
            Assert.Equal({"Vinho", "Whisky"}, seventh)
            Assert.Equal({"Bica", "Pescada"}, found)
            Assert.Equal({"1 Vinho", "1 Pescada", "1 Cafe", "104", "500", "100"}, listed)
        End Using
    End Sub

End Class
