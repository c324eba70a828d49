''' <summary>
''' One test's restaurant: the stand-in server on a free port over its own data file with a small
''' menu, and the program's folder (strAppDir) with a config.txt for posto 1, PDA 1 pointing at it.
''' </summary>
Friend Class Restaurant
    Implements IDisposable

    ''' <summary>
    ''' A new folder under the temp path, made unique by a Guid; it is deleted with all its files in
    ''' Dispose.
    ''' </summary>
    Public ReadOnly Folder As String
    ''' <summary>
    ''' Tests may dispose it themselves to make the program go offline.
    ''' </summary>
    Public ReadOnly Server As SqlServerStandIn

    ''' <summary>
    ''' Every number the tests expect comes from these rows, for example table 5's 2 Cafe at 1,20
    ''' plus 1 Bife at 9,50, which gives 10,70.
    ''' </summary>
    Private Const Menu As String =
        "INSERT INTO empregados VALUES (7, 'Ana');" &
        "INSERT INTO postoszonas VALUES (1, 1);" &
        "INSERT INTO mapamesas VALUES (5, 0, 1, 0), (6, 2, 1, 0), (9, 0, 2, 0), (8, 0, 1, 1);" &
        "INSERT INTO cartoes VALUES (15, 0, 1);" &
        "INSERT INTO familias VALUES (1, 'Bebidas', 1), (2, 'Pratos', 1), (3, 'Oculta', 0);" &
        "INSERT INTO famzonas VALUES (1, 0), (2, 1);" &
        "INSERT INTO subfamilias VALUES (10, 'Carne', 2), (11, 'Peixe', 2);" &
        "INSERT INTO grupos VALUES (1, 'Pontos', 1), (2, 'Molhos', 0);" &
        "INSERT INTO opcoes VALUES (1, 1, 'Mal passado'), (2, 1, 'Bem passado');" &
        "INSERT INTO produtos VALUES (100, 'Cafe', 'Bica', 1, 0, 0, 1, 0.6, 0, 0, 0, 1), (101, 'Agua', NULL, 1, 0, 0, 11, 1, 0, 0, 0, 1)," &
        " (102, 'Cha', NULL, 1, 0, 0, 12, 1, 0, 0, 0, 1), (103, 'Sumo', NULL, 1, 0, 0, 13, 2, 0, 0, 0, 1), (104, 'Vinho', NULL, 1, 0, 0, 14, 3, 0, 0, 0, 1)," &
        " (105, 'Cerveja', NULL, 1, 0, 0, 15, 2, 0, 0, 0, 1), (106, 'Whisky', NULL, 1, 0, 0, 16, 5, 0, 0, 0, 1), (107, 'Oferta', NULL, 1, 0, 0, 17, 0, 0, 0, 0, 1)," &
        " (200, 'Bife', NULL, 2, 10, 1, 2, 9.5, 5.5, 1, 1, 1), (300, 'Batatas', NULL, 2, 10, 0, 3, 2, 0, 2, 1, 1), (400, 'Salada', NULL, 2, 10, 0, 4, 1.5, 0, 2, 1, 1)," &
        " (500, 'Pescada', NULL, 2, 11, 0, 5, 8, 0, 0, 1, 1), (900, 'Armazem', NULL, 1, 0, 0, 9, 1, 0, 0, 0, 0);" &
        "INSERT INTO complementares VALUES (200, 300, 0, 1), (200, 400, 0, 0);" &
        "INSERT INTO consumo (id2, mesa, lugar, qtd, descricao, valor) VALUES (0, 5, 0, 2, 'Cafe', 1.2), (0, 5, 0, 1, 'Bife', 9.5)," &
        " (1, 5, 0, 1, 'Batatas', 0), (0, 6, 2, 1, 'Sumo', 2), (0, 2015, 0, 3, 'Cha', 3);"

    Public Sub New(Optional ByVal defaultTarget As Integer = 0, Optional ByVal withConfig As Boolean = True)
        Folder = Path.Combine(Path.GetTempPath(), "priretix-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        ' Port 0 is passed here; the port actually used is read back from Server.Port when
        ' config.txt is written.
        Server = New SqlServerStandIn(Path.Combine(Folder, "server.db"), 0)
        ' The menu is seeded before the program runs, so the program finds it on its first
        ' connection.
        ServerSql(Menu)
        ' strAppDir is shared program state, so only one Restaurant can be in use at a time.
        PRIRETIX.Vars.strAppDir = Folder
        ' Passing withConfig False leaves no config.txt in the folder.
        If withConfig Then WriteConfig(Server.Port, defaultTarget)
    End Sub

    Public Sub WriteConfig(ByVal port As Integer, ByVal defaultTarget As Integer)
        ' The lines are written in a fixed order separated by vbLf: "pw", "rest", the address, the
        ' port, three 1s and then defaultTarget, ending with a trailing line feed.
        File.WriteAllText(Path.Combine(Folder, "config.txt"), String.Join(vbLf, "pw", "rest", "127.0.0.1", port, 1, 1, 1, defaultTarget) & vbLf)
    End Sub

    ''' <summary>Runs SQL on the server's data and gives each row as its values joined by "|".</summary>
    Public Function ServerSql(ByVal sql As String) As List(Of String)
        Return Rows(Path.Combine(Folder, "server.db"), sql)
    End Function

    ''' <summary>The same on the handheld's local database.</summary>
    Public Function LocalSql(ByVal sql As String) As List(Of String)
        Return Rows(Path.Combine(Folder, "ZSRest.sdf"), sql)
    End Function

    ''' <summary>
    ''' A new connection for each call means each query sees what the program had committed by then.
    ''' </summary>
    Private Shared Function Rows(ByVal file As String, ByVal sql As String) As List(Of String)
        Dim result As New List(Of String)
        ' Journal Mode=Default leaves the local database's write-ahead log as the program set it.
        Using connection As New SqliteConnection("Data Source=" & file & ";Journal Mode=Default"), command As New SqliteCommand(sql, connection)
            connection.Open()
            Using reader As SqliteDataReader = command.ExecuteReader()
                While reader.Read()
                    ' The array is sized to the row's column count, so GetValues fills every
                    ' column.
                    Dim values(reader.FieldCount - 1) As Object
                    reader.GetValues(values)
                    ' InvariantCulture writes decimals with a dot, and NULL comes out as an empty
                    ' string, which is why rows show runs like "|||".
                    result.Add(String.Join("|", values.Select(Function(v) Convert.ToString(v, Globalization.CultureInfo.InvariantCulture))))
                End While
            End Using
        End Using
        ' A query that matches no rows returns an empty list, which the Assert.Empty checks rely
        ' on.
        Return result
    End Function

    ''' <summary>The Login answer: employee 7, whom the menu knows.</summary>
    Public Shared Sub LogIn(ByVal form As PRIRETIX.Login)
        ' 7 is the number of the one employee seeded in the menu.
        form.Numero.Text = "7"
        form.Button1.PerformClick()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The server is stopped first so that its data file is released before the folder is
        ' deleted.
        Server.Dispose()
        Directory.Delete(Folder, True)
    End Sub
End Class
