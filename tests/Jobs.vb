''' <summary>One test a job, started where the program starts it.</summary>
Public Class Jobs
    Inherits Bench

    ''' <summary>
    ''' Starts the program through its own entry point on the windows' thread, so Application.Run
    ''' holds the call until the main window closes; every check therefore runs from a timer tick
    ''' inside that message loop.
    ''' </summary>
    <Fact>
    Public Sub StartShowsTheMainWindowAndEachButtonOpensItsWindow()
        Person.Act(Sub()
                       Dim opened As New List(Of String)
                       Dim failure As Exception = Nothing
                       ' A Windows Forms timer ticks on the windows' thread; 300 ms gives the
                       ' entry point time to create and show the main window before the tick looks
                       ' for it.
                       Dim tick As New Timer With {.Interval = 300}
                       AddHandler tick.Tick, Sub()
                                                 ' Stopped first so the body runs once, even though
                                                 ' WaitFor pumps messages and could let another tick
                                                 ' in.
                                                 tick.Stop()
                                                 Dim main As Form1 = Application.OpenForms.OfType(Of Form1)().Single()
                                                 Try
                                                     For Each button As String In {"Button1", "Button2", "Button3", "Button4"}
                                                         Person.Press(main, button)
                                                         ' Single fails unless exactly one other window is
                                                         ' visible, so each button must open one window of
                                                         ' its own.
                                                         Dim window As Form = Application.OpenForms.Cast(Of Form)().Single(Function(f) f IsNot main AndAlso f.Visible)
                                                         opened.Add(window.Text)
                                                         Assert.False(main.Visible)
                                                         ' Button10 of each opened window must bring the main
                                                         ' window back; WaitFor pumps messages until it
                                                         ' shows, for up to 30 seconds.
                                                         Person.Press(window, "Button10")
                                                         Assert.True(Person.WaitFor(Function() main.Visible))
                                                     Next
                                                 Catch ex As Exception
                                                     ' An exception thrown from the tick would land in
                                                     ' the program's message loop rather than in this
                                                     ' test, so it is kept and thrown after the entry
                                                     ' point returns.
                                                     failure = ex
                                                 End Try
                                                 ' Button10 of the main window must end the program;
                                                 ' a main window still not disposed is a failure, and
                                                 ' is closed here so Application.Run returns instead
                                                 ' of holding the test until Act's one-minute limit.
                                                 Person.Press(main, "Button10")
                                                 If Not main.IsDisposed Then
                                                     If failure Is Nothing Then failure = New Exception("Close left the main window open")
                                                     main.Close()
                                                 End If
                                             End Sub
                       tick.Start()
                       ' Blocks until the message loop ends; the program gets an empty argument
                       ' list.
                       GetType(Form1).Assembly.EntryPoint.Invoke(Nothing, New Object() {New String() {}})
                       If failure IsNot Nothing Then Throw failure
                       ' Four different titles show that the four buttons opened four different
                       ' windows.
                       Assert.Equal(4, opened.Distinct().Count())
                   End Sub)
    End Sub

    ''' <summary>
    ''' A two-channel WAV dropped on the main window must leave a VAG of the same name beside it;
    ''' the drop handler is called directly with a file-drop DataObject.
    ''' </summary>
    <Fact>
    Public Sub DroppedWavBecomesVag()
        Dim wav As String = MakeWav("song.wav", 2)
        Person.Act(Sub()
                       Dim main As New Form1
                       main.Form1_DragDrop(main, Drop(wav))
                   End Sub)
        ' Read as text only to compare the four-byte VAGp magic at the start of the file.
        Assert.Equal("VAGp", IO.File.ReadAllText(Path.Combine(Work, "song.vag")).Substring(0, 4))
    End Sub

    ''' <summary>
    ''' Round trip of a mono WAV: WAV to VAG, then that VAG back to a WAV at the same path.
    ''' </summary>
    <Fact>
    Public Sub DroppedVagBecomesWavCloseToTheFirst()
        Dim wav As String = MakeWav("song.wav", 1)
        ' MakeWav's default header is 44 bytes: the data tag at 36, its size at 40, samples from
        ' 44.
        Dim first As Short() = Samples(wav, 44)
        Person.Act(Sub()
                       Dim main As New Form1
                       main.Form1_DragDrop(main, Drop(wav))
                       ' Deleted so the second drop does not stop at the check for an existing wav
                       ' of that name.
                       IO.File.Delete(wav)
                       main.Form1_DragDrop(main, Drop(Path.Combine(Work, "song.vag")))
                   End Sub)
        Dim back As Short() = Samples(wav, 44)
        Assert.Equal(first.Length, back.Length)
        ' The VAG coding loses detail, so each sample only has to land within 300 of the sine's,
        ' whose peaks are 8000.
        Assert.True(Enumerable.Range(0, first.Length).All(Function(i) Math.Abs(first(i) - CInt(back(i))) < 300))
    End Sub

    ''' <summary>
    ''' A shell script named xdg-open, put first on PATH, writes its arguments to the file opened;
    ''' Button9 must hand it the readme page.
    ''' </summary>
    <Fact>
    Public Sub ReadMeHandsThePageToTheOpener()
        Dim opener As String = Path.Combine(Work, "xdg-open")
        IO.File.WriteAllText(opener, "#!/bin/sh" & vbLf & "echo ""$@"" > """ & Work & "/opened""" & vbLf)
        Process.Start("chmod", "+x " & opener).WaitForExit()
        Dim oldPath As String = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", Work & ":" & oldPath)
        Try
            Person.Act(Sub()
                           Dim main As New Form1
                           main.Show()
                           Person.Press(main, "Button9")
                           ' Starting the opener is asynchronous, so the test waits up to 10
                           ' seconds for the script's file.
                           Assert.True(Person.WaitFor(Function() IO.File.Exists(Path.Combine(Work, "opened")), 10))
                           main.Close()
                       End Sub)
        Finally
            ' PATH goes back even when Act throws, so the fake opener does not stay in front for
            ' later tests.
            Environment.SetEnvironmentVariable("PATH", oldPath)
        End Try
        ' Trim drops the newline that echo adds.
        Assert.EndsWith("files/readme.htm", IO.File.ReadAllText(Path.Combine(Work, "opened")).Trim())
    End Sub

    ''' <summary>
    ''' RadioButton1 picks the template that holds firmware 3.40; Buttons 1 to 7 each get a VAG and
    ''' Button 8 a stereo WAV, which the program converts first.
    ''' </summary>
    <Fact>
    Public Sub WriteRcoSavesEverySoundIntoTheFirmwareTemplate()
        Dim vags As List(Of String) = Enumerable.Range(1, 7).Select(Function(i) MakeVag(i & ".vag", i)).ToList()
        Dim saved As String = Path.Combine(Work, "out.rco")
        Person.Act(Sub()
                       Dim window As New Form2
                       window.Show()
                       Person.Press(window, "RadioButton1")
                       For i As Integer = 1 To 8
                           Person.Picks.Enqueue(If(i < 8, vags(i - 1), MakeWav("song.wav", 2)))
                           Person.PressAndWait(window, "Button" & i)
                       Next
                       ' rcotool cut off at its time limit leaves the rco as it was.
                       Dim oldPath As String = SlowTool("rcotool")
                       Try
                           ' Button1's slot already holds vags(0); the slow rcotool empties its
                           ' file and is cut off, and the later check that vags(0) is still in the
                           ' saved rco shows the slot kept its sound.
                           Person.Picks.Enqueue(vags(1))
                           Person.PressAndWait(window, "Button1")
                       Finally
                           Environment.SetEnvironmentVariable("PATH", oldPath)
                       End Try
                       ' Button11 saves to the picked path and Button10 closes the window.
                       Person.Picks.Enqueue(saved)
                       Person.Press(window, "Button11")
                       Person.Press(window, "Button10")
                   End Sub)
        ' The size check below is the template plus 112 bytes for seven VAGs one block longer
        ' each, plus 1584 for the WAV's 2800 samples: 100 blocks of 28 in place of one.
        Dim rco As Byte() = IO.File.ReadAllBytes(saved)
        Assert.All(vags, Sub(v) Assert.True(Holds(rco, IO.File.ReadAllBytes(v))))
        Assert.True(Holds(rco, Text.Encoding.ASCII.GetBytes("firmware 3.40")))
        ' Seven sounds of 32 bytes and one of 100 blocks of 16 bytes in place of one block each.
        Assert.Equal(New FileInfo("files/asprco.txt").Length + 7 * 16 + 99 * 16, rco.Length)
        ' The program's work folder /try1 must be gone once the window is closed.
        Assert.False(Directory.Exists("/try1"))
    End Sub

    ''' <summary>
    ''' Extracts from a copy of the csprco template; each extracted VAG must appear byte for byte in
    ''' that file.
    ''' </summary>
    <Fact>
    Public Sub ExtractVagWritesEachSoundToTheDesktop()
        Dim rco As String = Path.Combine(Work, "system_plugin.rco")
        IO.File.Copy("files/csprco.txt", rco)
        Dim vags As String() = ExtractEach(Function() New Form3, rco, "Extracted Vags")
        Assert.All(vags, Sub(v) Assert.True(Holds(IO.File.ReadAllBytes(rco), IO.File.ReadAllBytes(v))))
    End Sub

    ''' <summary>
    ''' Edits a copy of the bsprco template browsed through Button9: seven VAGs and a mono WAV go to
    ''' the eight sound buttons, then the result is saved to edited.rco.
    ''' </summary>
    <Fact>
    Public Sub EditRcoReplacesEachSound()
        Dim rco As String = Path.Combine(Work, "system_plugin.rco")
        IO.File.Copy("files/bsprco.txt", rco)
        Dim vags As List(Of String) = Enumerable.Range(1, 7).Select(Function(i) MakeVag(i & ".vag", i)).ToList()
        Dim saved As String = Path.Combine(Work, "edited.rco")
        Person.Act(Sub()
                       Dim window As New Form4
                       window.Show()
                       Person.Picks.Enqueue(rco)
                       Person.Press(window, "Button9")
                       For i As Integer = 1 To 8
                           Person.Picks.Enqueue(If(i < 8, vags(i - 1), MakeWav("new.wav", 1)))
                           Person.PressAndWait(window, "Button" & i)
                       Next
                       ' rcotool cut off at its time limit leaves the working copy as it was.
                       Dim oldPath As String = SlowTool("rcotool")
                       Try
                           ' Button2 holds vags(1); offering vags(0) under the slow rcotool must
                           ' leave it there, which the Holds check on every VAG confirms.
                           Person.Picks.Enqueue(vags(0))
                           Person.PressAndWait(window, "Button2")
                       Finally
                           Environment.SetEnvironmentVariable("PATH", oldPath)
                       End Try
                       Person.Picks.Enqueue(saved)
                       Person.Press(window, "Button11")
                       window.Close()
                   End Sub)
        Dim edited As Byte() = IO.File.ReadAllBytes(saved)
        Assert.All(vags, Sub(v) Assert.True(Holds(edited, IO.File.ReadAllBytes(v))))
        ' The wav's 2800 samples make 100 blocks of 16 bytes in place of the template's one.
        Assert.Equal(New FileInfo(rco).Length + 7 * 16 + 99 * 16, edited.Length)
    End Sub

    ''' <summary>
    ''' Extracts each sound of the asprco template as a WAV; each must hold 28 zero samples after
    ''' its 44-byte header.
    ''' </summary>
    <Fact>
    Public Sub ExtractWavWritesEachSoundAsWavToTheDesktop()
        Dim rco As String = Path.Combine(Work, "system_plugin.rco")
        IO.File.Copy("files/asprco.txt", rco)
        Dim wavs As String() = ExtractEach(Function() New Form6, rco, "Extracted Wavs")
        ' The template's sounds are 28 samples of silence.
        Assert.All(wavs, Sub(w) Assert.Equal(New Short(27) {}, Samples(w, 44)))
    End Sub

    ''' <summary>Browses to the rco, presses each sound button, then the one for all sounds; returns
    ''' the files that the last left in the Desktop folder. Close leaves a file of the user's own in
    ''' the work folder, and only that.</summary>
    Private Function ExtractEach(ByVal open As Func(Of Form), ByVal rco As String, ByVal name As String) As String()
        ' The output folder is on the Desktop, which under the tests lies in the test HOME.
        Dim folder As String = Path.Combine(Desktop, name)
        ' /test is a work folder of the program; a file of the user's own is put there to check
        ' that closing removes only what the program wrote.
        Directory.CreateDirectory("/test")
        IO.File.WriteAllText("/test/mine.txt", "mine")
        Person.Act(Sub()
                       Dim window As Form = open()
                       window.Show()
                       Person.Picks.Enqueue(rco)
                       Person.Press(window, "Button9")
                       For i As Integer = 1 To 8
                           Person.PressAndWait(window, "Button" & i)
                           ' Each sound button adds exactly one file, so after button i the folder
                           ' holds i files.
                           Assert.Equal(i, Directory.GetFiles(folder).Length)
                       Next
                       ' Deleted so the eight files counted afterwards come from Button11, the
                       ' all-sounds button, alone.
                       Directory.Delete(folder, True)
                       Person.PressAndWait(window, "Button11")
                       Person.Press(window, "Button10")
                   End Sub)
        ' Only the user's file may be left in /test.
        Assert.Equal(New String() {"/test/mine.txt"}, Directory.GetFiles("/test"))
        Dim files As String() = Directory.GetFiles(folder)
        Assert.Equal(8, files.Length)
        Return files
    End Function
End Class
