''' <summary>The steps that many tests take, as answers to the program's screens.</summary>
Friend Module Flows

    ''' <summary>Logs employee 7 in and taps a button of the main menu.</summary>
    Public Function FromMenu(ByVal run As Session, ByVal button As String) As Session
        Return run.On(Of PRIRETIX.Login)(AddressOf Restaurant.LogIn) _
                  .On(Of PRIRETIX.Main)(Sub(m) Session.Tap(Session.Titled(m.Panel1, button)))
    End Function

    ''' <summary>Types a table number on EscolhaMesa's keypad and taps OK.</summary>
    Public Function Table(ByVal run As Session, ByVal number As String) As Session
        Return run.On(Of PRIRETIX.EscolhaMesa)(Sub(f)
                                                   f.Button13.PerformClick()
                                                   For Each digit As Char In number
                                                       f.Panel1.Controls.OfType(Of Button)().First(Function(b) b.Text = digit).PerformClick()
                                                   Next
                                                   Session.Tap(Session.Over(f.PictureBox3))
                                               End Sub)
    End Function

    ''' <summary>Types a card number in Target and confirms it.</summary>
    Public Function Card(ByVal run As Session, ByVal number As String) As Session
        Return run.On(Of PRIRETIX.Target)(Sub(f)
                                              f.Cartoes.PerformClick()
                                              f.Cartao.Text = number
                                              f.Button1.PerformClick()
                                          End Sub)
    End Function

    ''' <summary>Closes the program once condition (if any) holds.</summary>
    Public Function Finish(ByVal run As Session, Optional ByVal condition As Func(Of Boolean) = Nothing) As Session
        Return run.On(Of PRIRETIX.Main)(Sub(m) m.Close(), condition)
    End Function

    ''' <summary>Enters a product code in ProdList and presses Enter.</summary>
    Public Sub Code(ByVal f As PRIRETIX.ProdList, ByVal text As String)
        PRIRETIX.ProdList.objecto = f.codprod
        f.codprod.Text = text
        f.Enviar_Click(f.btEnviar, EventArgs.Empty)
    End Sub

    ''' <summary>Enters a quantity in ProdList and presses Enter.</summary>
    Public Sub Quantity(ByVal f As PRIRETIX.ProdList, ByVal text As String)
        PRIRETIX.ProdList.objecto = f.qtd
        f.qtd.Text = text
        f.Enviar_Click(f.btEnviar, EventArgs.Empty)
    End Sub

    Public Function Lines(ByVal list As ListBox) As String()
        Return list.Items.Cast(Of Object)().Select(Function(i) i.ToString()).ToArray()
    End Function

    Public Function Lines(ByVal list As ListView) As String()
        Return list.Items.Cast(Of ListViewItem)().Select(Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text))).ToArray()
    End Function

    ''' <summary>Visible buttons' texts, in the order of their names (Button1, Button2, ...).</summary>
    Public Function Shown(ByVal container As Control) As String()
        Return container.Controls.OfType(Of Button)().Where(Function(b) b.Visible AndAlso b.Name.StartsWith("Button")).OrderBy(Function(b) CInt(b.Name.Substring(6))).Select(Function(b) b.Text).ToArray()
    End Function

    ''' <summary>
    ''' The requests of a kind, queued locally or already uploaded: the background thread may have
    ''' sent them by the time the program ends.
    ''' </summary>
    Public Function Requests(ByVal restaurant As Restaurant, ByVal tipopedido As Integer) As List(Of String)
        Dim sql As String = "SELECT target, numero_target, lugar, produtos, quantidades, tipopag, vd, comentarios FROM pda WHERE tipopedido = " & tipopedido & " ORDER BY id"
        Return restaurant.ServerSql(sql).Concat(restaurant.LocalSql(sql)).ToList()
    End Function
End Module
