' Runs the tests' form work on one thread that pumps messages, as the program's own thread does,
' and answers the message boxes that the program shows.
Friend Module Ui

    Private ReadOnly Work As New Concurrent.BlockingCollection(Of Action)
    Private UiThread As Threading.Thread

    ' Every message box shown, as "caption: text".
    Public ReadOnly Messages As New List(Of String)
    ' The answer given to a Yes/No question; an OK box is simply closed.
    Public Answer As DialogResult = DialogResult.Yes
    ' Runs while a message box is open, before it is answered.
    Public WhileOpen As Action

    Public ReadOnly Property Forms As PelbeTra.My.MyProject.MyForms
        Get
            Return PelbeTra.My.MyProject.Forms
        End Get
    End Property

    ' Runs body on the form thread and waits for it; its failure is the caller's.
    Public Sub Run(ByVal body As Action)
        If UiThread Is Nothing Then
            UiThread = New Threading.Thread(AddressOf Pump)
            UiThread.IsBackground = True
            UiThread.SetApartmentState(Threading.ApartmentState.STA)
            UiThread.Start()
        End If
        Dim failure As Runtime.ExceptionServices.ExceptionDispatchInfo = Nothing
        Dim done As New Threading.ManualResetEvent(False)
        Work.Add(Sub()
                     Messages.Clear()
                     Answer = DialogResult.Yes
                     WhileOpen = Nothing
                     Try
                         body()
                     Catch ex As Exception
                         failure = Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex)
                     End Try
                     For Each f As Form In Application.OpenForms.Cast(Of Form).Reverse().ToList()
                         Try
                             f.Close()
                         Catch ex As ObjectDisposedException
                         End Try
                     Next
                     done.Set()
                 End Sub)
        done.WaitOne()
        If failure IsNot Nothing Then failure.Throw()
    End Sub

    Private Sub Pump()
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, AddressOf AnswerBoxes
        timer.Start()
        Do
            Application.DoEvents()
            Dim job As Action = Nothing
            If Work.TryTake(job, 20) Then job()
        Loop
    End Sub

    Private Sub AnswerBoxes(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                Messages.Add(f.Text & ": " & CStr(Field(f, "msgbox_text")))
                If WhileOpen IsNot Nothing Then WhileOpen()
                f.DialogResult = If(CType(Field(f, "msgbox_buttons"), MessageBoxButtons) = MessageBoxButtons.YesNo, Answer, DialogResult.OK)
            End If
        Next
    End Sub

    Private Function Field(ByVal box As Form, ByVal name As String) As Object
        Return box.GetType().GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box)
    End Function

    ' Pumps messages until the condition holds; False when it does not within the time.
    Public Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Double = 10) As Boolean
        Dim until As Date = Date.Now.AddSeconds(seconds)
        Do Until condition()
            If Date.Now > until Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Return True
    End Function

    ' A click as the user makes it: the control raises its Click or MouseClick event.
    Public Sub Click(ByVal control As Control)
        Raise(control, "OnClick", EventArgs.Empty)
    End Sub

    Public Sub Click(ByVal list As ListView, ByVal row As Integer, Optional ByVal button As MouseButtons = MouseButtons.Left)
        list.FocusedItem = list.Items(row)
        Raise(list, "OnMouseClick", New MouseEventArgs(button, 1, 0, 0, 0))
    End Sub

    Private Sub Raise(ByVal control As Control, ByVal method As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(control, New Object() {e})
    End Sub

End Module
