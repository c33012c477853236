<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the tests on one UI thread, as the program has one, and answers in order the modal
''' dialogs that the program opens: message boxes, file dialogs and the program's own dialogs.
''' </summary>
Friend Module Ui
    Private ReadOnly Answers As New Queue(Of Action(Of Form))
    ''' <summary>
    ''' Every dialog answered, and those still showing: a file dialog shows its form again.
    ''' </summary>
    Private ReadOnly Seen As New List(Of Form)
    Private ReadOnly Showing As New List(Of Form)
    Private Unanswered As String
    ''' <summary>
    ''' The first exception of the test body or of an answer.
    ''' </summary>
    Private Failure As Exception
    ''' <summary>
    ''' A hidden form on the UI thread that takes the test bodies.
    ''' </summary>
    Private UiThreadForm As Form
    ''' <summary>
    ''' The text of every message box shown, in order.
    ''' </summary>
    Friend ReadOnly Messages As New List(Of String)

    Friend Sub Run(ByVal body As Action)
        If UiThreadForm Is Nothing Then
            Dim ready As New Threading.ManualResetEvent(False)
            Dim thread As New Threading.Thread(
                Sub()
                    UiThreadForm = New Form
                    UiThreadForm.Handle.ToString()
                    Dim timer As New Timer With {.Interval = 20}
                    AddHandler timer.Tick, AddressOf Answer
                    timer.Start()
                    ready.Set()
                    Application.Run()
                End Sub)
            thread.IsBackground = True
            thread.SetApartmentState(Threading.ApartmentState.STA)
            thread.Start()
            ready.WaitOne()
        End If
        Answers.Clear()
        Seen.Clear()
        Showing.Clear()
        Messages.Clear()
        Unanswered = Nothing
        Failure = Nothing
        'The dialogs are disposed here: finalized on unloading, they fail in Mono.
        Dim done As IAsyncResult = UiThreadForm.BeginInvoke(New Action(Sub()
                                                                           Catching(body, Nothing)
                                                                           Seen.ForEach(Sub(f) f.Dispose())
                                                                       End Sub))
        If Not done.AsyncWaitHandle.WaitOne(TimeSpan.FromMinutes(1)) Then
            Throw New TimeoutException("dialogs: " & String.Join(", ", Seen.Select(Function(f) f.Text)) & "; messages: " & String.Join(", ", Messages))
        End If
        If Failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(Failure).Throw()
        Assert.Null(Unanswered)
        Assert.Empty(Answers)
    End Sub

    ''' <summary>
    ''' Runs act, keeping its exception; a dialog whose answer failed is closed.
    ''' </summary>
    Private Sub Catching(ByVal act As Action, ByVal dialogForm As Form)
        Try
            act()
        Catch ex As Exception
            If Failure Is Nothing Then Failure = ex
            If dialogForm IsNot Nothing Then dialogForm.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Queues the answers to the next modal dialogs.
    ''' </summary>
    Friend Sub Expect(ByVal ParamArray answerList As Action(Of Form)())
        For Each a As Action(Of Form) In answerList
            Answers.Enqueue(a)
        Next
    End Sub

    Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs)
        Showing.RemoveAll(Function(f) Not f.Visible)
        For Each f As Form In Application.OpenForms
            If f.Modal AndAlso f.Visible AndAlso Not Showing.Contains(f) Then
                Showing.Add(f)
                Seen.Add(f)
                Dim field As Reflection.FieldInfo = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                If field IsNot Nothing Then Messages.Add(CStr(field.GetValue(f)))
                If Answers.Count = 0 Then
                    Unanswered = "unexpected dialog: " & If(field IsNot Nothing, Messages.Last, f.Text)
                    f.BeginInvoke(New Action(AddressOf f.Close))
                Else
                    Dim act As Action(Of Form) = Answers.Dequeue
                    f.BeginInvoke(New Action(Sub() Catching(Sub() act(f), f)))
                End If
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Presses the button with this text (a message box's "OK", "Yes", "No").
    ''' </summary>
    Friend Function Press(ByVal text As String) As Action(Of Form)
        Return Sub(f) f.Controls.OfType(Of Button).First(Function(b) b.Text = text).PerformClick()
    End Function

    Friend ReadOnly Ok As Action(Of Form) = Press("OK")

    ''' <summary>
    ''' Types a file name into an open or save dialog and accepts it.
    ''' </summary>
    Friend Function FileName(ByVal path As String) As Action(Of Form)
        Return Sub(f)
                   f.Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle <> ComboBoxStyle.DropDownList).Text = path
                   CType(f.AcceptButton, Button).PerformClick()
               End Sub
    End Function

    ''' <summary>
    ''' Acts on one of the program's own dialogs.
    ''' </summary>
    Friend Function Dialog(Of T As Form)(ByVal act As Action(Of T)) As Action(Of Form)
        Return Sub(f) act(DirectCast(f, T))
    End Function

    ''' <summary>
    ''' Lets a dialog run by itself (frmCancel).
    ''' </summary>
    Friend ReadOnly Wait As Action(Of Form) = Sub(f)
                                              End Sub
End Module
