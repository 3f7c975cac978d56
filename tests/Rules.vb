''' <summary>The rules and error paths that the jobs rest on.</summary>
Public Class Rules
    Inherits Bench

    ''' <summary>
    ''' Three drops on the main window: one flagged atrac3 by its bytes, one whose data chunk starts
    ''' at 50, and one whose data chunk is mistagged; only the second may become a VAG.
    ''' </summary>
    <Fact>
    Public Sub DroppedWavIsCheckedByItsHeader()
        Dim atrac As String = MakeWav("atrac.wav", 1)
        Dim bytes As Byte() = IO.File.ReadAllBytes(atrac)
        ' Writes the tag data at offset 52, eight bytes into the samples; that alone makes the
        ' program report atrac3 and write no VAG.
        Text.Encoding.ASCII.GetBytes("data").CopyTo(bytes, 52)
        IO.File.WriteAllBytes(atrac, bytes)
        ' An 18-byte format chunk and a fact chunk put the samples at 58, which the program must
        ' still accept.
        Dim at50 As String = MakeWav("at50.wav", 1, dataAt:=50)
        Dim spoilt As String = MakeWav("spoilt.wav", 1, tag:="junk")
        Person.Act(Sub()
                       Dim main As New Form1
                       main.Form1_DragDrop(main, Drop(atrac))
                       Assert.True(Person.WaitFor(Function() Person.Said("atrac3"), 5))
                       main.Form1_DragDrop(main, Drop(at50))
                       main.Form1_DragDrop(main, Drop(spoilt))
                       Assert.True(Person.WaitFor(Function() Person.Said("This is not a valid wav file"), 5))
                   End Sub)
        Assert.False(IO.File.Exists(Path.Combine(Work, "atrac.vag")))
        Assert.True(IO.File.Exists(Path.Combine(Work, "at50.vag")))
        Assert.False(IO.File.Exists(Path.Combine(Work, "spoilt.vag")))
    End Sub

    ''' <summary>
    ''' A drop whose output already exists must only report it: the wav's VAG and the VAG's wav are
    ''' both left as they were.
    ''' </summary>
    <Fact>
    Public Sub DroppedFileLeavesAnExistingResultAlone()
        Dim wav As String = MakeWav("song.wav", 1)
        Dim vag As String = MakeVag("song.vag")
        Dim old As Byte() = IO.File.ReadAllBytes(wav)
        Person.Act(Sub()
                       Dim main As New Form1
                       main.Form1_DragDrop(main, Drop(wav))
                       ' Exactly one message, and no /try work folder made, for the wav whose VAG
                       ' is already there.
                       Assert.True(Person.WaitFor(Function() Person.Messages.Count = 1, 5))
                       Assert.False(Directory.Exists("/try"))
                       main.Form1_DragDrop(main, Drop(vag))
                       Assert.True(Person.WaitFor(Function() Person.Said("The wav file of this name already exists"), 5))
                   End Sub)
        ' 80 bytes is MakeVag's size, so the VAG was not overwritten.
        Assert.Equal(80L, New FileInfo(vag).Length)
        Assert.Equal(old, IO.File.ReadAllBytes(wav))
    End Sub

    ''' <summary>
    ''' Each firmware radio button must put its own marker text in the saved rco; each choice runs
    ''' in its own Act, with messages and picks cleared.
    ''' </summary>
    <Fact>
    Public Sub WriteRcoTakesTheChosenFirmwaresTemplate()
        Dim vag As String = MakeVag("click.vag")
        For Each choice As KeyValuePair(Of String, String) In New Dictionary(Of String, String) From {{"RadioButton4", "firmware 3.71"}, {"RadioButton7", "firmware 3.80"}}
            Dim saved As String = Path.Combine(Work, choice.Key & ".rco")
            Person.Act(Sub()
                           Dim window As New Form2
                           window.Show()
                           Person.Press(window, choice.Key)
                           Person.Picks.Enqueue(vag)
                           Person.PressAndWait(window, "Button1")
                           Person.Picks.Enqueue(saved)
                           Person.Press(window, "Button11")
                           Person.Press(window, "Button10")
                       End Sub)
            Assert.True(Holds(IO.File.ReadAllBytes(saved), Text.Encoding.ASCII.GetBytes(choice.Value)))
        Next
    End Sub

    ''' <summary>
    ''' Saving with nothing made, a sound without a firmware, and a spoilt WAV must each give a
    ''' message and leave no saved file.
    ''' </summary>
    <Fact>
    Public Sub WriteRcoWithoutFirmwareOrSoundWritesNothing()
        Dim vag As String = MakeVag("click.vag")
        Dim saved As String = Path.Combine(Work, "out.rco")
        Person.Act(Sub()
                       Dim window As New Form2
                       window.Show()
                       Person.Picks.Enqueue(saved)
                       Person.Press(window, "Button11")
                       Assert.True(Person.WaitFor(Function() Person.Said("theres nothing to save man"), 5))
                       Person.Picks.Enqueue(vag)
                       ' Without a firmware the press still goes through the wait window before
                       ' the message.
                       Person.PressAndWait(window, "Button2")
                       Assert.True(Person.Said("Please Select a firmware man"))
                       Person.Picks.Enqueue(MakeWav("spoilt.wav", 1, tag:="junk"))
                       ' The spoilt WAV is refused without the wait window, so the window stays on
                       ' screen.
                       Person.Press(window, "Button3")
                       Assert.True(Person.WaitFor(Function() Person.Said("This is not a valid wav file"), 5))
                       Assert.True(window.Visible)
                       Person.Press(window, "Button10")
                   End Sub)
        Assert.False(IO.File.Exists(saved))
    End Sub

    ''' <summary>
    ''' Sound and save buttons of the extract, edit and WAV windows, pressed before any rco is
    ''' browsed.
    ''' </summary>
    <Fact>
    Public Sub SoundButtonsNeedABrowsedRco()
        Person.Act(Sub()
                       Dim extract As New Form3
                       extract.Show()
                       Person.PressAndWait(extract, "Button3")
                       extract.Close()
                       Dim edit As New Form4
                       edit.Show()
                       Person.Press(edit, "Button3")
                       Assert.True(Person.WaitFor(Function() Person.Said("you didnt browse to you system_plugin.rco to edit"), 5))
                       Person.Picks.Enqueue(Path.Combine(Work, "out.rco"))
                       Person.Press(edit, "Button11")
                       Assert.True(Person.WaitFor(Function() Person.Said("Theres no file to save"), 5))
                       edit.Close()
                       Dim wavs As New Form6
                       wavs.Show()
                       Person.PressAndWait(wavs, "Button3")
                       wavs.Close()
                   End Sub)
        ' The same message comes once from the VAG extract window and once from the WAV one.
        Assert.Equal(2, Person.Messages.Where(Function(m) m = "you need to browse to the system plugin you want to extract from").Count())
        ' Nothing may be written to the Desktop or to the save path.
        Assert.False(Directory.Exists(Path.Combine(Desktop, "Extracted Vags")))
        Assert.False(IO.File.Exists(Path.Combine(Work, "out.rco")))
    End Sub
End Class
