''' <summary>
''' Runs the program (or a piece of it) on a thread of its own and answers its screens as a user
''' would. Each answer waits until a form of its kind is the one shown last, then acts on it on the
''' form's own thread. A Mensagem that no answer waits for is confirmed and its text kept in
''' Messages; Run fails when the program does not end in time or an answer was never used.
''' </summary>
Friend Class Session

    Private Class Answer
        Public Matches As Func(Of Form, Boolean)
        Public Act As Action(Of Form)
    End Class

    Private ReadOnly answers As New Queue(Of Answer)
    Private failure As Exception
    Public ReadOnly Messages As New List(Of String)

    ''' <summary>Acts on the next form of type T, once condition (if any) holds.</summary>
    Public Function [On](Of T As Form)(ByVal action As Action(Of T), Optional ByVal condition As Func(Of Boolean) = Nothing) As Session
        answers.Enqueue(New Answer With {.Matches = Function(f) TypeOf f Is T AndAlso (condition Is Nothing OrElse condition()), .Act = Sub(f) action(CType(f, T))})
        Return Me
    End Function

    ''' <summary>Answers the next MsgBox with its Yes or No.</summary>
    Public Function OnMsgBox(ByVal result As DialogResult) As Session
        answers.Enqueue(New Answer With {.Matches = Function(f) f.GetType().Name = "MessageBoxForm", .Act = Sub(f) f.DialogResult = result})
        Return Me
    End Function

    Public Sub Run(ByVal program As Action, Optional ByVal seconds As Integer = 90)
        Dim ui As New Thread(Sub()
                                 Try
                                     program()
                                 Catch ex As Exception
                                     failure = ex
                                 End Try
                             End Sub)
        Dim unhandled As ThreadExceptionEventHandler = Sub(sender, e) failure = e.Exception
        AddHandler Application.ThreadException, unhandled
        ui.SetApartmentState(ApartmentState.STA)
        ui.IsBackground = True
        ui.Start()
        Try
            Drive(ui, DateTime.Now.AddSeconds(seconds))
        Finally
            RemoveHandler Application.ThreadException, unhandled
            ' A program that a failed test left open would hold the single-instance event.
            If ui.IsAlive Then
                For Each f As Form In VisibleForms()
                    f.BeginInvoke(New MethodInvoker(AddressOf f.Close))
                Next
                ui.Join(10000)
            End If
        End Try
        If failure IsNot Nothing Then ExceptionDispatchInfo.Capture(failure).Throw()
        Assert.True(answers.Count = 0, answers.Count & " answers were never used; messages: " & String.Join(" / ", Messages))
    End Sub

    Private Sub Drive(ByVal ui As Thread, ByVal deadline As DateTime)
        Dim shownAt As New Dictionary(Of Form, Integer)
        Dim poll As Integer = 0
        While ui.IsAlive
            If failure IsNot Nothing Then Exit Sub
            If DateTime.Now > deadline Then Throw New TimeoutException("The program did not end; answers left: " & answers.Count & "; messages: " & String.Join(" / ", Messages))
            Thread.Sleep(100)
            poll += 1
            Dim top As Form = Nothing
            Dim visible As List(Of Form) = VisibleForms()
            For Each f As Form In shownAt.Keys.ToList()
                If Not visible.Contains(f) Then shownAt.Remove(f)
            Next
            For Each f As Form In visible
                If Not shownAt.ContainsKey(f) Then shownAt(f) = poll
                If top Is Nothing OrElse shownAt(f) >= shownAt(top) Then top = f
            Next
            If top Is Nothing Then Continue While
            Dim act As Action(Of Form) = Nothing
            If answers.Count > 0 AndAlso answers.Peek().Matches(top) Then
                act = answers.Dequeue().Act
            ElseIf TypeOf top Is PRIRETIX.Mensagem Then
                Messages.Add(CType(top, PRIRETIX.Mensagem).Label1.Text)
                act = Sub(f) CType(f, PRIRETIX.Mensagem).Button1.PerformClick()
            End If
            If act IsNot Nothing Then Perform(top, act, shownAt)
        End While
    End Sub

    ''' <summary>
    ''' Waits until the action has returned, or has opened another form, then a little longer so
    ''' that a closed form is gone before the next look.
    ''' </summary>
    Private Sub Perform(ByVal form As Form, ByVal act As Action(Of Form), ByVal shownAt As Dictionary(Of Form, Integer))
        Dim finished As New ManualResetEvent(False)
        Dim known As New HashSet(Of Form)(shownAt.Keys)
        form.BeginInvoke(New MethodInvoker(Sub()
                                               Try
                                                   act(form)
                                               Catch ex As Exception
                                                   failure = ex
                                               Finally
                                                   finished.Set()
                                               End Try
                                           End Sub))
        Dim until As DateTime = DateTime.Now.AddSeconds(30)
        While Not finished.WaitOne(50) AndAlso DateTime.Now < until
            If VisibleForms().Any(Function(f) Not known.Contains(f)) Then Exit While
        End While
        Thread.Sleep(300)
    End Sub

    Private Shared Function VisibleForms() As List(Of Form)
        Dim forms As New List(Of Form)
        Try
            For i As Integer = 0 To Application.OpenForms.Count - 1
                Dim f As Form = Application.OpenForms(i)
                If f.Visible AndAlso Not f.IsDisposed Then forms.Add(f)
            Next
        Catch ex As Exception
            ' The list changed under us; the next look sees it whole.
        End Try
        Return forms
    End Function

    ''' <summary>Clicks a button that the program builds at run time, as a tap does.</summary>
    Public Shared Sub Tap(ByVal button As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(button, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>The run-time ImageButton laid over a hidden designer picture.</summary>
    Public Shared Function Over(ByVal template As Control) As Control
        Return template.Parent.Controls.OfType(Of PRIRETIX.ImageButton)().First(Function(b) b.Location = template.Location)
    End Function

    ''' <summary>The run-time ImageButton with this text.</summary>
    Public Shared Function Titled(ByVal container As Control, ByVal text As String) As Control
        Return container.Controls.OfType(Of PRIRETIX.ImageButton)().First(Function(b) b.Text = text)
    End Function
End Class
