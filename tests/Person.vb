Imports System.Reflection
Imports System.Threading

''' <summary>
''' Test helper: runs the program's windows on one thread of their own, and answers their file
''' dialogs and message boxes as a person would (Mono's dialogs are forms of their own). Every
''' wait is bounded, so no test can hang.
''' </summary>
Public Module Person
    ''' <summary>The texts of the message boxes read so far.</summary>
    Public ReadOnly Messages As New List(Of String)
    ''' <summary>The names to type into the next file dialogs; with none left, a dialog is cancelled.</summary>
    Public ReadOnly Picks As New Queue(Of String)
    Private ReadOnly Answered As New HashSet(Of Form)
    Private Work As Concurrent.BlockingCollection(Of Action)
    Private Watcher As Timer

    ''' <summary>Runs a test body on the windows' thread, closes the windows it left open, and
    ''' fails when it takes too long; the next test then gets a thread of its own.</summary>
    Sub Act(ByVal body As Action)
        If Work Is Nothing Then
            Work = New Concurrent.BlockingCollection(Of Action)
            Dim jobs As Concurrent.BlockingCollection(Of Action) = Work
            Dim ui As New Thread(Sub()
                                     For Each job As Action In jobs.GetConsumingEnumerable()
                                         job()
                                     Next
                                 End Sub)
            ui.IsBackground = True
            ui.SetApartmentState(ApartmentState.STA)
            ui.Start()
        End If
        If Watcher Is Nothing Then Watcher = New Timer(AddressOf Answer, Nothing, 100, 100)
        SyncLock Messages
            Messages.Clear()
            Picks.Clear()
        End SyncLock
        Dim failure As Exception = Nothing
        Dim done As New ManualResetEventSlim()
        Work.Add(Sub()
                     Try
                         body()
                     Catch ex As Exception
                         failure = ex
                     End Try
                     For Each window As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                         window.Close()
                     Next
                     done.Set()
                 End Sub)
        If Not done.Wait(60000) Then
            Work = Nothing
            Throw New TimeoutException("The test body did not end within a minute.")
        End If
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    ''' <summary>Lets the windows work until the condition holds, for at most the given seconds.</summary>
    Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 30) As Boolean
        Dim limit As Date = Date.Now.AddSeconds(seconds)
        While Date.Now < limit
            Application.DoEvents()
            If condition() Then Return True
            Thread.Sleep(20)
        End While
        Return condition()
    End Function

    ''' <summary>Clicks the named button of a window, or checks the named radio button.</summary>
    Sub Press(ByVal window As Form, ByVal name As String)
        Dim control As Control = window.Controls.Find(name, True)(0)
        If TypeOf control Is RadioButton Then
            CType(control, RadioButton).Checked = True
        Else
            CType(control, Button).PerformClick()
        End If
    End Sub

    ''' <summary>Presses a sound button whose work runs in the background, and waits until the
    ''' window is back and the wait window gone.</summary>
    Sub PressAndWait(ByVal window As Form, ByVal name As String)
        Press(window, name)
        Assert.False(window.Visible)
        Assert.True(Application.OpenForms.OfType(Of Form5)().Single().Visible)
        Assert.True(WaitFor(Function() window.Visible AndAlso Not Application.OpenForms.OfType(Of Form5)().Any(), 60), name & " did not finish")
    End Sub

    Function Said(ByVal text As String) As Boolean
        SyncLock Messages
            Return Messages.Any(Function(m) m.Contains(text))
        End SyncLock
    End Function

    Private Sub Answer(ByVal state As Object)
        If Not Monitor.TryEnter(Answered) Then Return
        Try
            For Each window As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                If Answered.Contains(window) OrElse Not window.IsHandleCreated Then Continue For
                Dim text As FieldInfo = window.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                If text IsNot Nothing Then
                    Answered.Add(window)
                    SyncLock Messages
                        Messages.Add(CStr(text.GetValue(window)))
                    End SyncLock
                    window.BeginInvoke(New Action(AddressOf window.Close))
                ElseIf window.GetType().Name = "DialogForm" Then
                    Answered.Add(window)
                    Dim pick As String = Nothing
                    SyncLock Messages
                        If Picks.Count > 0 Then pick = Picks.Dequeue()
                    End SyncLock
                    window.BeginInvoke(New Action(Sub()
                                                      If pick Is Nothing Then
                                                          CType(window.CancelButton, Button).PerformClick()
                                                      Else
                                                          window.ActiveControl.Text = pick
                                                          CType(window.AcceptButton, Button).PerformClick()
                                                      End If
                                                  End Sub))
                End If
            Next
        Catch ex As InvalidOperationException
            ' The list of windows changed while it was read; the next tick reads it again.
        Finally
            Monitor.Exit(Answered)
        End Try
    End Sub
End Module
