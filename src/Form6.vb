' Extracts named sound entries from a copied system_plugin.rco and turns each one into a WAV file
' on the desktop by running three external tools in turn. Button9 copies the chosen .rco into the
' working folder /test. Buttons 1 to 8 and Button11 each hide this form, show Form5 and start a
' BackgroundWorker. Its DoWork copies rcotool, parta and partb into /test, moves the process's
' current directory there and chains the tools: rcotool pulls out a .vag, parta turns a numbered
' .vag into .pcm, and partb turns the .pcm into .wav. Each RunWorkerCompleted closes Form5 and
' shows this form again, and Button10 clears /test and returns to Form1; the .rco must be copied
' before any extraction.
Imports System.IO
Imports System.Windows.Forms
Public Class Form6
    ''' <summary>
    ''' Resolved once, when the form is created. Every extraction writes into an "Extracted Wavs"
    ''' folder under this path, so snd_cursor ends up as Extracted Wavs/snd_cursor.wav on the
    ''' desktop.
    ''' </summary>
    Dim desktop As String = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
    ''' <summary>
    ''' These are relative paths, so they resolve against the process's current directory at the
    ''' moment of the copy. Each worker copies them before it changes into /test, and restores the
    ''' directory afterwards so the next run finds them again.
    ''' </summary>
    Dim parta As String = "files/parta.exe"
    Dim partb As String = "files/partb.exe"

    ''' <summary>
    ''' Creates the folder and any missing parents. DirectoryInfo.Create does nothing for a folder
    ''' that already exists, so repeated calls on /test still return True. Failures inside Create
    ''' become False, but the constructor sits outside the Try, so a path it rejects outright throws
    ''' to the caller. Callers here ignore the result, and a missing /test surfaces later as a
    ''' failed copy.
    ''' </summary>
    Function CreateDirectory(ByVal FullPath As String) As Boolean
        Dim TheDirectory As New DirectoryInfo(FullPath)
        Try
            TheDirectory.Create()
            Return True
        Catch
            Return False
        End Try
    End Function 'CreateDirectory
    ''' <summary>
    ''' Creates NewSubDirectory beneath ParentPath and turns any failure of CreateSubdirectory into
    ''' a False return. As in CreateDirectory, the DirectoryInfo constructor is outside the Try.
    ''' </summary>
    Function CreateSubDirectory(ByVal ParentPath As String, _
      ByVal NewSubDirectory As String) As Boolean
        Dim TheDirectory As New DirectoryInfo(ParentPath)
        Try
            TheDirectory.CreateSubdirectory(NewSubDirectory)
            Return True
        Catch
            Return False
        End Try
    End Function 'CreateSubDirectory 


    ''' <summary>
    ''' Deletes the folder when it is empty. Returns False when the folder is missing or
    ''' something is still inside it, which then stays.
    ''' </summary>
    Function DeleteDirectory(ByVal FullPath As String) As Boolean
        ' The constructor is outside the Try, so an invalid path throws instead of returning
        ' False.
        Dim TheDirectory As New DirectoryInfo(FullPath)
        Try
            ' False here means not recursive, so a non-empty folder raises an IOException, which
            ' the Catch turns into the return value.
            TheDirectory.Delete(False)
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Because of the Exists checks, missing entries are skipped silently, so running this before
    ''' any extraction, or twice, raises nothing from the file deletions.
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        ' Only the files this form places there are removed, and then the folder if nothing else
        ' is left in it, so files of the user's own in a folder of that name stay.
        For Each placed As String In New String() {"system_plugin.rco", "rcotool.exe", "parta.exe", "partb.exe", "snd_cursor.vag", _
            "snd_decide.vag", "snd_cancel.vag", "snd_category_decide.vag", "snd_option.vag", "snd_error.vag", "snd_system_ok.vag", "snd_system_ng.vag"}
            ' "/test" has no drive letter, so on Windows it is rooted at the drive of the current
            ' directory; every "/test" path in this form follows that rule.
            If System.IO.File.Exists("/test/" & placed) Then System.IO.File.Delete("/test/" & placed)
        Next
        ' These are the numeric prefixes the workers give each sound's intermediate files, from 1
        ' for snd_cursor up to 12345678 for snd_system_ng. Each prefix is tried with the three
        ' extensions its chain uses, 24 paths in all; for snd_option they are 12345.vag, 12345.pcm
        ' and 12345.wav.
        For Each number As String In New String() {"1", "12", "123", "1234", "12345", "123456", "1234567", "12345678"}
            For Each extension As String In New String() {".vag", ".pcm", ".wav"}
                If System.IO.File.Exists("/test/" & number & extension) Then System.IO.File.Delete("/test/" & number & extension)
            Next
        Next
        ' The result is ignored. If anything not on the two lists remains, the folder stays and
        ' the form still closes.
        DeleteDirectory("/test")
        Me.Close()
        ' Form1 is the Visual Basic default instance, so the existing Form1 object is shown again,
        ' or a new one is built only if that instance was disposed.
        Form1.Show()
    End Sub

    ''' <summary>
    ''' Copies the chosen file into /test under the fixed name system_plugin.rco, the only name the
    ''' workers look for, whatever the user's file was called.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Dim objstreamreader As BinaryReader
        Dim objstreamwriter As BinaryWriter
        Dim ofdfile As New OpenFileDialog
        ofdfile.InitialDirectory = "/"
        ofdfile.Filter = "Rco files (*.rco)|*rco"
        ' RestoreDirectory puts the process's current directory back after the dialog closes.
        ' Browsing elsewhere therefore does not move the base that the workers' relative
        ' "files/..." copies depend on.
        ofdfile.RestoreDirectory() = True
        ' Created before the dialog opens, so the folder exists even when the user cancels.
        CreateDirectory("/test")
        If ofdfile.ShowDialog = DialogResult.OK Then
            Try
                If Not ofdfile.FileName Is Nothing Then
                    ' If the chosen file cannot be opened for reading, the exception goes straight
                    ' to the Catch and nothing is written.
                    Dim objfilestreamread As New FileStream(ofdfile.FileName, FileMode.Open, FileAccess.Read)
                    ' FileMode.Create truncates an existing system_plugin.rco, so an earlier,
                    ' longer plugin is fully replaced and never partly left behind.
                    Dim objfilestreamwrite As New FileStream("/test/system_plugin.rco", FileMode.Create, FileAccess.ReadWrite)
                    objstreamreader = New BinaryReader(objfilestreamread)
                    objstreamwriter = New BinaryWriter(objfilestreamwrite)
                    Dim lndfilelength As Integer
                    Dim lndcounter As Integer
                    Dim bytin As Byte
                    ' Length is a Long, and assigning Length minus one to an Integer narrows it. A
                    ' file of 2 GB or more makes that conversion throw OverflowException, which
                    ' the Catch shows. An empty file gives -1, so the loop does not run and an
                    ' empty system_plugin.rco is left.
                    lndfilelength = objstreamreader.BaseStream.Length - 1
                    ' Copies one byte per pass, exactly Length bytes in total; a 3-byte file gives
                    ' lndfilelength 2 and passes 0, 1 and 2.
                    For lndcounter = 0 To lndfilelength
                        bytin = objstreamreader.ReadByte()
                        objstreamwriter.Write(bytin)
                    Next lndcounter
                    ' Closing the BinaryWriter flushes it and closes its FileStream, and the
                    ' reader likewise closes its stream.
                    objstreamreader.Close()
                    objstreamwriter.Close()
                    ' These streams were already closed through their reader and writer, so the
                    ' two calls have no further effect.
                    objfilestreamread.Close()
                    objfilestreamwrite.Close()
                End If
            Catch exp As Exception
                ' Any I/O error from opening, reading or writing ends up as a message box, and the
                ' form stays as it was.
                MessageBox.Show(exp.Message)
            Finally
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Every extraction button follows this pattern. It shows Form5, hides this form, which keeps
    ''' its buttons from being clicked while the worker is busy (RunWorkerAsync would throw on a
    ''' busy worker), and then runs the work off the UI thread.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Form5.Show()
        Me.Hide()
        ' RunWorkerAsync returns at once. DoWork runs on a thread-pool thread, and
        ' RunWorkerCompleted, raised back on this UI thread, undoes the Show and Hide above.
        BackgroundWorker1.RunWorkerAsync()

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Form5.Show()
        Me.Hide()
        ' BackgroundWorker2 extracts snd_decide.
        BackgroundWorker2.RunWorkerAsync()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        Form5.Show()
        Me.Hide()
        ' BackgroundWorker3 extracts snd_cancel.
        BackgroundWorker3.RunWorkerAsync()

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        Form5.Show()
        Me.Hide()
        ' BackgroundWorker4 extracts snd_category_decide.
        BackgroundWorker4.RunWorkerAsync()

    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Form5.Show()
        Me.Hide()
        ' BackgroundWorker5 extracts snd_option.
        BackgroundWorker5.RunWorkerAsync()
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Form5.Show()
        Me.Hide()
        ' BackgroundWorker6 extracts snd_error.
        BackgroundWorker6.RunWorkerAsync()
    End Sub


    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Form5.Show()
        Me.Hide()
        ' BackgroundWorker7 extracts snd_system_ok.
        BackgroundWorker7.RunWorkerAsync()
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Form5.Show()
        Me.Hide()
        ' BackgroundWorker8 extracts snd_system_ng.
        BackgroundWorker8.RunWorkerAsync()
    End Sub

    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        Form5.Show()
        Me.Hide()
        ' Button11 is paired with BackgroundWorker9, which runs all eight extractions in one go.
        BackgroundWorker9.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Extracts snd_cursor using the numeric prefix 1. It runs on a worker thread, yet it changes
    ''' the process-wide current directory, so while it runs every other relative path in the
    ''' program resolves inside /test.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim pr As New Process
        ' Needed here because the check below looks inside the folder. When Button9 has not copied
        ' a plugin yet, the check fails and the message in the Else branch is shown.
        CreateDirectory("/test")
        Try

            ' system_plugin.rco is placed only by Button9, so this is the guard for "no plugin
            ' chosen yet".
            If System.IO.File.Exists("/test/system_plugin.rco") Then
                ' The three tools are copied on every run, with overwrite, and before the ChDir
                ' below, while the relative "files/" paths still point at the folder the previous
                ' run restored.
                System.IO.File.Copy("files/rcotool.exe", "/test/rcotool.exe", True)
                System.IO.File.Copy(parta, "/test/parta.exe", True)
                System.IO.File.Copy(partb, "/test/partb.exe", True)
                ' From here on, names without a path are taken relative to /test. rcotool reads
                ' system_plugin.rco here, and every later Copy and tool argument uses bare file
                ' names.
                ChDir("/test/")
                ' With UseShellExecute False the tool is started directly, and CreateNoWindow
                ' hides its console. FileName has neither path nor extension, so the program is
                ' found by the system's executable search, which includes the current directory
                ' set above.
                pr.StartInfo.UseShellExecute = False
                pr.StartInfo.CreateNoWindow = True
                pr.StartInfo.FileName = "rcotool"
                ' The arguments are -g, the plugin and an entry name. The code then expects a file
                ' named after the entry with a .vag extension in the current directory.
                pr.StartInfo.Arguments = "-g system_plugin.rco snd_cursor"
                ' A sound left by an earlier run is removed first, so that only what rcotool writes now
                ' is converted.
                System.IO.File.Delete("snd_cursor.vag")
                pr.Start()
                ' Waits at most one second and then kills rcotool if it has not exited. When no
                ' snd_cursor.vag was written, the Copy below throws FileNotFoundException, jumps
                ' to the Catch and skips both conversions.
                pr.WaitForExit(1000)
                If pr.HasExited = False Then pr.Kill()
                ' Close releases the finished run's resources, so the same Process object and its
                ' StartInfo can be reused for the next tool.
                pr.Close()
                ' The entry is copied to the numbered name 1.vag. That name is what parta and
                ' partb receive and what Button10 deletes later.
                System.IO.File.Copy("snd_cursor.vag", "1.vag", True)
                pr.StartInfo.UseShellExecute = False
                pr.StartInfo.CreateNoWindow = True
                pr.StartInfo.FileName = "parta"
                pr.StartInfo.Arguments = "1.vag"
                pr.Start()
                ' parta gets up to five seconds. Its output is expected as 1.pcm, the name given
                ' to partb next.
                pr.WaitForExit(5000)
                If pr.HasExited = False Then pr.Kill()
                pr.Close()
                pr.StartInfo.UseShellExecute = False
                pr.StartInfo.CreateNoWindow = True
                pr.StartInfo.FileName = "partb"
                ' -16 and -s are passed unchanged, and partb is expected to leave 1.wav beside the
                ' .pcm.
                pr.StartInfo.Arguments = "1.pcm -16 -s"
                pr.Start()
                ' At 100 seconds, this is the longest of the three waits; a partb still running
                ' after it is killed, and the copy of 1.wav then fails unless the file already
                ' exists.
                pr.WaitForExit(100000)
                If pr.HasExited = False Then pr.Kill()
                pr.Close()
                ' The desktop folder is created only after all three tools have run, so a chain
                ' that fails earlier leaves no empty folder behind.
                CreateDirectory(desktop & "/Extracted Wavs")
                ' With overwrite on, extracting the same sound again replaces the earlier WAV.
                ' "/test/1.wav" names the same file the bare name would, given the current
                ' directory.
                System.IO.File.Copy("/test/1.wav", desktop & "/Extracted Wavs/snd_cursor.wav", True)
            Else
                MessageBox.Show("you need to browse to the system plugin you want to extract from")
            End If
        Catch exp As Exception
            ' Any failure in the chain lands here: a tool missing from files/, a .vag or .wav that
            ' was not produced, or a locked output. The worker then returns normally, so
            ' RunWorkerCompleted still restores this form.
            MessageBox.Show(exp.Message)
        Finally
        End Try
        ' Runs after the Try both on success and after a caught error, so the next worker's
        ' relative "files/" copies resolve from the application folder again.
        ChDir(My.Application.Info.DirectoryPath)
    End Sub
    ''' <summary>
    ''' Same chain as BackgroundWorker1, for snd_decide with prefix 12. Only the entry name, the
    ''' numbered names and the output name differ, so a change to the steps has to be repeated in
    ''' each of the nine workers.
    ''' </summary>
    Private Sub BackgroundWorker2_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker2.DoWork
        Dim pr As New Process
        CreateDirectory("/test")
        Try

            If System.IO.File.Exists("/test/system_plugin.rco") Then
                System.IO.File.Copy("files/rcotool.exe", "/test/rcotool.exe", True)
                System.IO.File.Copy(parta, "/test/parta.exe", True)
                System.IO.File.Copy(partb, "/test/partb.exe", True)
                ChDir("/test/")
                pr.StartInfo.UseShellExecute = False
                pr.StartInfo.CreateNoWindow = True
                pr.StartInfo.FileName = "rcotool"
                pr.StartInfo.Arguments = "-g system_plugin.rco snd_decide"
                ' File.Delete raises nothing when the file is absent, so this step also passes on
                ' a first run.
                System.IO.File.Delete("snd_decide.vag")
                pr.Start()
                pr.WaitForExit(1000)
                If pr.HasExited = False Then pr.Kill()
                pr.Close()

                ' Prefix 12 keeps this sound's intermediates apart from the other seven, which
                ' matters when BackgroundWorker9 runs them all in the same folder.
                System.IO.File.Copy("snd_decide.vag", "12.vag", True)
                pr.StartInfo.UseShellExecute = False
                pr.StartInfo.CreateNoWindow = True
                pr.StartInfo.FileName = "parta"
                pr.StartInfo.Arguments = "12.vag"
                pr.Start()
                pr.WaitForExit(5000)
                If pr.HasExited = False Then pr.Kill()
                pr.Close()
                pr.StartInfo.UseShellExecute = False
                pr.StartInfo.CreateNoWindow = True
                pr.StartInfo.FileName = "partb"
                pr.StartInfo.Arguments = "12.pcm -16 -s"
                pr.Start()
                pr.WaitForExit(100000)
                If pr.HasExited = False Then pr.Kill()
                pr.Close()
                CreateDirectory(desktop & "/Extracted Wavs")
                ' The result is named after the entry, not after the numbered file, so the desktop
                ' folder holds snd_decide.wav.
                System.IO.File.Copy("/test/12.wav", desktop & "/Extracted Wavs/snd_decide.wav", True)
            Else
                MessageBox.Show("you need to browse to the system plugin you want to extract from")
            End If
        Catch exp As Exception
            MessageBox.Show(exp.Message)
        Finally
        End Try
        ChDir(My.Application.Info.DirectoryPath)

    End Sub
    ''' <summary>
    ''' Same chain for snd_cancel with prefix 123, giving 123.vag, 123.pcm and 123.wav in /test and
    ''' snd_cancel.wav on the desktop.
    ''' </summary>
    Private Sub BackgroundWorker3_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker3.DoWork
        Dim pr As New Process
        CreateDirectory("/test")
        Try

            If System.IO.File.Exists("/test/system_plugin.rco") Then
                System.IO.File.Copy("files/rcotool.exe", "/test/rcotool.exe", True)
                System.IO.File.Copy(parta, "/test/parta.exe", True)
                System.IO.File.Copy(partb, "/test/partb.exe", True)
                ChDir("/test/")
                pr.StartInfo.UseShellExecute = False
                pr.StartInfo.CreateNoWindow = True
                pr.StartInfo.FileName = "rcotool"
                pr.StartInfo.Arguments = "-g system_plugin.rco snd_cancel"
                System.IO.File.Delete("snd_cancel.vag")
                pr.Start()
                pr.WaitForExit(1000)
                If pr.HasExited = False Then pr.Kill()
                pr.Close()
                ' If rcotool timed out and was killed before writing snd_cancel.vag, this copy
                ' throws, and the remaining steps are skipped.
                System.IO.File.Copy("snd_cancel.vag", "123.vag", True)
                pr.StartInfo.UseShellExecute = False
                pr.StartInfo.CreateNoWindow = True
                pr.StartInfo.FileName = "parta"
                pr.StartInfo.Arguments = "123.vag"
                pr.Start()
                pr.WaitForExit(5000)
                If pr.HasExited = False Then pr.Kill()
                pr.Close()
                pr.StartInfo.UseShellExecute = False
                pr.StartInfo.CreateNoWindow = True
                pr.StartInfo.FileName = "partb"
                pr.StartInfo.Arguments = "123.pcm -16 -s"
                pr.Start()
                pr.WaitForExit(100000)
                If pr.HasExited = False Then pr.Kill()
                pr.Close()
                CreateDirectory(desktop & "/Extracted Wavs")
                System.IO.File.Copy("/test/123.wav", desktop & "/Extracted Wavs/snd_cancel.wav", True)
            Else
                MessageBox.Show("you need to browse to the system plugin you want to extract from")
            End If
        Catch exp As Exception
            MessageBox.Show(exp.Message)
        Finally
        End Try
        ChDir(My.Application.Info.DirectoryPath)


    End Sub
    ''' <summary>
    ''' Same chain for snd_category_decide with prefix 1234. The entry name in the rcotool
    ''' arguments, in the Delete and in the first Copy must match, or a stale or missing .vag is
    ''' used.
    ''' </summary>
    Private Sub BackgroundWorker4_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker4.DoWork
        Dim pr As New Process
        CreateDirectory("/test")
        Try

            If System.IO.File.Exists("/test/system_plugin.rco") Then
                System.IO.File.Copy("files/rcotool.exe", "/test/rcotool.exe", True)
                System.IO.File.Copy(parta, "/test/parta.exe", True)
                System.IO.File.Copy(partb, "/test/partb.exe", True)
                ChDir("/test/")
                pr.StartInfo.UseShellExecute = False
                pr.StartInfo.CreateNoWindow = True
                pr.StartInfo.FileName = "rcotool"
                pr.StartInfo.Arguments = "-g system_plugin.rco snd_category_decide"
                System.IO.File.Delete("snd_category_decide.vag")
                pr.Start()
                pr.WaitForExit(1000)
                If pr.HasExited = False Then pr.Kill()
                pr.Close()
                System.IO.File.Copy("snd_category_decide.vag", "1234.vag", True)
                pr.StartInfo.UseShellExecute = False
                pr.StartInfo.CreateNoWindow = True
                pr.StartInfo.FileName = "parta"
                pr.StartInfo.Arguments = "1234.vag"
                pr.Start()
                pr.WaitForExit(5000)
                If pr.HasExited = False Then pr.Kill()
                pr.Close()
                pr.StartInfo.UseShellExecute = False
                pr.StartInfo.CreateNoWindow = True
                pr.StartInfo.FileName = "partb"
                pr.StartInfo.Arguments = "1234.pcm -16 -s"
                pr.Start()
                pr.WaitForExit(100000)
                If pr.HasExited = False Then pr.Kill()
                pr.Close()
                CreateDirectory(desktop & "/Extracted Wavs")
                ' The output is named snd_category_decide.wav and overwrites any earlier
                ' extraction of the same entry.
                System.IO.File.Copy("/test/1234.wav", desktop & "/Extracted Wavs/snd_category_decide.wav", True)
            Else
                MessageBox.Show("you need to browse to the system plugin you want to extract from")
            End If
        Catch exp As Exception
            MessageBox.Show(exp.Message)
        Finally
        End Try
        ChDir(My.Application.Info.DirectoryPath)


    End Sub
    ''' <summary>
    ''' Same chain for snd_option with prefix 12345.
    ''' </summary>
    Private Sub BackgroundWorker5_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker5.DoWork
        Dim pr As New Process
        CreateDirectory("/test")
        Try

            If System.IO.File.Exists("/test/system_plugin.rco") Then
                System.IO.File.Copy("files/rcotool.exe", "/test/rcotool.exe", True)
                System.IO.File.Copy(parta, "/test/parta.exe", True)
                System.IO.File.Copy(partb, "/test/partb.exe", True)
                ChDir("/test/")
                pr.StartInfo.UseShellExecute = False
                pr.StartInfo.CreateNoWindow = True
                pr.StartInfo.FileName = "rcotool"
                pr.StartInfo.Arguments = "-g system_plugin.rco snd_option"
                System.IO.File.Delete("snd_option.vag")
                pr.Start()
                pr.WaitForExit(1000)
                If pr.HasExited = False Then pr.Kill()
                pr.Close()
                System.IO.File.Copy("snd_option.vag", "12345.vag", True)
                pr.StartInfo.UseShellExecute = False
                pr.StartInfo.CreateNoWindow = True
                pr.StartInfo.FileName = "parta"
                pr.StartInfo.Arguments = "12345.vag"
                pr.Start()
                pr.WaitForExit(5000)
                If pr.HasExited = False Then pr.Kill()
                pr.Close()
                pr.StartInfo.UseShellExecute = False
                pr.StartInfo.CreateNoWindow = True
                pr.StartInfo.FileName = "partb"
                ' The .pcm name must carry the same prefix as the .vag given to parta, because
                ' partb is given only the name parta is expected to produce.
                pr.StartInfo.Arguments = "12345.pcm -16 -s"
                pr.Start()
                pr.WaitForExit(100000)
                If pr.HasExited = False Then pr.Kill()
                pr.Close()
                CreateDirectory(desktop & "/Extracted Wavs")
                System.IO.File.Copy("/test/12345.wav", desktop & "/Extracted Wavs/snd_option.wav", True)
            Else
                MessageBox.Show("you need to browse to the system plugin you want to extract from")
            End If
        Catch exp As Exception
            MessageBox.Show(exp.Message)
        Finally
        End Try
        ChDir(My.Application.Info.DirectoryPath)

    End Sub
    ''' <summary>
    ''' Same chain for snd_error with prefix 123456.
    ''' </summary>
    Private Sub BackgroundWorker6_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker6.DoWork
        Dim pr As New Process
        CreateDirectory("/test")
        Try

            If System.IO.File.Exists("/test/system_plugin.rco") Then
                System.IO.File.Copy("files/rcotool.exe", "/test/rcotool.exe", True)
                System.IO.File.Copy(parta, "/test/parta.exe", True)
                System.IO.File.Copy(partb, "/test/partb.exe", True)
                ChDir("/test/")
                pr.StartInfo.UseShellExecute = False
                pr.StartInfo.CreateNoWindow = True
                pr.StartInfo.FileName = "rcotool"
                pr.StartInfo.Arguments = "-g system_plugin.rco snd_error"
                System.IO.File.Delete("snd_error.vag")
                pr.Start()
                pr.WaitForExit(1000)
                If pr.HasExited = False Then pr.Kill()
                pr.Close()
                System.IO.File.Copy("snd_error.vag", "123456.vag", True)
                pr.StartInfo.UseShellExecute = False
                pr.StartInfo.CreateNoWindow = True
                pr.StartInfo.FileName = "parta"
                pr.StartInfo.Arguments = "123456.vag"
                pr.Start()
                pr.WaitForExit(5000)
                If pr.HasExited = False Then pr.Kill()
                pr.Close()
                pr.StartInfo.UseShellExecute = False
                pr.StartInfo.CreateNoWindow = True
                pr.StartInfo.FileName = "partb"
                pr.StartInfo.Arguments = "123456.pcm -16 -s"
                pr.Start()
                pr.WaitForExit(100000)
                If pr.HasExited = False Then pr.Kill()
                pr.Close()
                CreateDirectory(desktop & "/Extracted Wavs")
                System.IO.File.Copy("/test/123456.wav", desktop & "/Extracted Wavs/snd_error.wav", True)
            Else
                MessageBox.Show("you need to browse to the system plugin you want to extract from")
            End If
        Catch exp As Exception
            MessageBox.Show(exp.Message)
        Finally
        End Try
        ChDir(My.Application.Info.DirectoryPath)

    End Sub
    ''' <summary>
    ''' Same chain for snd_system_ok with prefix 1234567.
    ''' </summary>
    Private Sub BackgroundWorker7_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker7.DoWork
        Dim pr As New Process
        CreateDirectory("/test")
        Try

            If System.IO.File.Exists("/test/system_plugin.rco") Then
                System.IO.File.Copy("files/rcotool.exe", "/test/rcotool.exe", True)
                System.IO.File.Copy(parta, "/test/parta.exe", True)
                System.IO.File.Copy(partb, "/test/partb.exe", True)
                ChDir("/test/")
                pr.StartInfo.UseShellExecute = False
                pr.StartInfo.CreateNoWindow = True
                pr.StartInfo.FileName = "rcotool"
                pr.StartInfo.Arguments = "-g system_plugin.rco snd_system_ok"
                System.IO.File.Delete("snd_system_ok.vag")
                pr.Start()
                pr.WaitForExit(1000)
                If pr.HasExited = False Then pr.Kill()
                pr.Close()
                System.IO.File.Copy("snd_system_ok.vag", "1234567.vag", True)
                pr.StartInfo.UseShellExecute = False
                pr.StartInfo.CreateNoWindow = True
                pr.StartInfo.FileName = "parta"
                pr.StartInfo.Arguments = "1234567.vag"
                pr.Start()
                pr.WaitForExit(5000)
                If pr.HasExited = False Then pr.Kill()
                pr.Close()
                pr.StartInfo.UseShellExecute = False
                pr.StartInfo.CreateNoWindow = True
                pr.StartInfo.FileName = "partb"
                pr.StartInfo.Arguments = "1234567.pcm -16 -s"
                pr.Start()
                pr.WaitForExit(100000)
                If pr.HasExited = False Then pr.Kill()
                pr.Close()
                CreateDirectory(desktop & "/Extracted Wavs")
                ' The copy reads from the absolute /test path, so it does not depend on the
                ' current directory at this point.
                System.IO.File.Copy("/test/1234567.wav", desktop & "/Extracted Wavs/snd_system_ok.wav", True)
            Else
                MessageBox.Show("you need to browse to the system plugin you want to extract from")
            End If
        Catch exp As Exception
            MessageBox.Show(exp.Message)
        Finally
        End Try
        ChDir(My.Application.Info.DirectoryPath)

    End Sub
    ''' <summary>
    ''' Same chain for snd_system_ng with prefix 12345678, the last of the eight names Button10
    ''' cleans up.
    ''' </summary>
    Private Sub BackgroundWorker8_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker8.DoWork
        Dim pr As New Process
        CreateDirectory("/test")
        Try

            If System.IO.File.Exists("/test/system_plugin.rco") Then
                System.IO.File.Copy("files/rcotool.exe", "/test/rcotool.exe", True)
                System.IO.File.Copy(parta, "/test/parta.exe", True)
                System.IO.File.Copy(partb, "/test/partb.exe", True)
                ChDir("/test/")
                pr.StartInfo.UseShellExecute = False
                pr.StartInfo.CreateNoWindow = True
                pr.StartInfo.FileName = "rcotool"
                pr.StartInfo.Arguments = "-g system_plugin.rco snd_system_ng"
                System.IO.File.Delete("snd_system_ng.vag")
                pr.Start()
                pr.WaitForExit(1000)
                If pr.HasExited = False Then pr.Kill()
                pr.Close()
                System.IO.File.Copy("snd_system_ng.vag", "12345678.vag", True)
                pr.StartInfo.UseShellExecute = False
                pr.StartInfo.CreateNoWindow = True
                pr.StartInfo.FileName = "parta"
                pr.StartInfo.Arguments = "12345678.vag"
                pr.Start()
                pr.WaitForExit(5000)
                If pr.HasExited = False Then pr.Kill()
                pr.Close()
                pr.StartInfo.UseShellExecute = False
                pr.StartInfo.CreateNoWindow = True
                pr.StartInfo.FileName = "partb"
                pr.StartInfo.Arguments = "12345678.pcm -16 -s"
                pr.Start()
                pr.WaitForExit(100000)
                If pr.HasExited = False Then pr.Kill()
                pr.Close()
                CreateDirectory(desktop & "/Extracted Wavs")
                System.IO.File.Copy("/test/12345678.wav", desktop & "/Extracted Wavs/snd_system_ng.wav", True)

            Else
                MessageBox.Show("you need to browse to the system plugin you want to extract from")
            End If
        Catch exp As Exception
            MessageBox.Show(exp.Message)
        Finally
        End Try
        ChDir(My.Application.Info.DirectoryPath)

    End Sub
    ''' <summary>
    ''' Runs the eight single-sound chains one after another inside one Try, in the order of
    ''' BackgroundWorker1 to BackgroundWorker8 and with the same prefixes, so no numbered file is
    ''' shared between sounds. An exception in any step skips every sound after it, while WAVs
    ''' already copied to the desktop stay.
    ''' </summary>
    Private Sub BackgroundWorker9_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker9.DoWork
        Dim pr As New Process
        CreateDirectory("/test")
        Try
            If System.IO.File.Exists("/test/system_plugin.rco") Then
                ' The tools are copied once here and then used for all eight sounds.
                System.IO.File.Copy("files/rcotool.exe", "/test/rcotool.exe", True)
                System.IO.File.Copy(parta, "/test/parta.exe", True)
                System.IO.File.Copy(partb, "/test/partb.exe", True)
                ChDir("/test/")
                pr.StartInfo.UseShellExecute = False
                pr.StartInfo.CreateNoWindow = True
                pr.StartInfo.FileName = "rcotool"
                pr.StartInfo.Arguments = "-g system_plugin.rco snd_cursor"
                System.IO.File.Delete("snd_cursor.vag")
                pr.Start()
                pr.WaitForExit(1000)
                If pr.HasExited = False Then pr.Kill()
                pr.Close()
                System.IO.File.Copy("snd_cursor.vag", "1.vag", True)
                pr.StartInfo.UseShellExecute = False
                pr.StartInfo.CreateNoWindow = True
                pr.StartInfo.FileName = "parta"

                pr.StartInfo.Arguments = "1.vag"
                pr.Start()
                pr.WaitForExit(5000)
                If pr.HasExited = False Then pr.Kill()
                pr.Close()
                pr.StartInfo.UseShellExecute = False
                pr.StartInfo.CreateNoWindow = True
                pr.StartInfo.FileName = "partb"
                pr.StartInfo.Arguments = "1.pcm -16 -s"
                pr.Start()
                pr.WaitForExit(100000)
                If pr.HasExited = False Then pr.Kill()
                pr.Close()
                ' The desktop folder is created only here, after the first sound. The seven later
                ' copies rely on it, so a chain that fails before this point leaves no folder.
                CreateDirectory(desktop & "/Extracted Wavs")
                System.IO.File.Copy("/test/1.wav", desktop & "/Extracted Wavs/snd_cursor.wav", True)
                ' The same Process object serves every tool in all eight chains. Each block sets
                ' the start settings again and then starts the next program on it.
                pr.StartInfo.UseShellExecute = False
                pr.StartInfo.CreateNoWindow = True
                pr.StartInfo.FileName = "rcotool"
                pr.StartInfo.Arguments = "-g system_plugin.rco snd_decide"
                System.IO.File.Delete("snd_decide.vag")
                pr.Start()
                pr.WaitForExit(1000)
                If pr.HasExited = False Then pr.Kill()
                pr.Close()

                System.IO.File.Copy("snd_decide.vag", "12.vag", True)
                pr.StartInfo.UseShellExecute = False
                pr.StartInfo.CreateNoWindow = True
                pr.StartInfo.FileName = "parta"
                pr.StartInfo.Arguments = "12.vag"
                pr.Start()
                pr.WaitForExit(5000)
                If pr.HasExited = False Then pr.Kill()
                pr.Close()
                pr.StartInfo.UseShellExecute = False
                pr.StartInfo.CreateNoWindow = True
                pr.StartInfo.FileName = "partb"
                pr.StartInfo.Arguments = "12.pcm -16 -s"
                pr.Start()
                pr.WaitForExit(100000)
                If pr.HasExited = False Then pr.Kill()
                pr.Close()
                ' No CreateDirectory precedes this copy; the folder made for snd_cursor is reused.
                System.IO.File.Copy("/test/12.wav", desktop & "/Extracted Wavs/snd_decide.wav", True)
                pr.StartInfo.UseShellExecute = False
                pr.StartInfo.CreateNoWindow = True
                pr.StartInfo.FileName = "rcotool"
                ' The third chain, snd_cancel, follows, using prefix 123.
                pr.StartInfo.Arguments = "-g system_plugin.rco snd_cancel"
                System.IO.File.Delete("snd_cancel.vag")
                pr.Start()
                pr.WaitForExit(1000)
                If pr.HasExited = False Then pr.Kill()
                pr.Close()
                System.IO.File.Copy("snd_cancel.vag", "123.vag", True)
                pr.StartInfo.UseShellExecute = False
                pr.StartInfo.CreateNoWindow = True
                pr.StartInfo.FileName = "parta"
                pr.StartInfo.Arguments = "123.vag"
                pr.Start()
                pr.WaitForExit(5000)
                If pr.HasExited = False Then pr.Kill()
                pr.Close()
                pr.StartInfo.UseShellExecute = False
                pr.StartInfo.CreateNoWindow = True
                pr.StartInfo.FileName = "partb"
                pr.StartInfo.Arguments = "123.pcm -16 -s"
                pr.Start()
                pr.WaitForExit(100000)
                If pr.HasExited = False Then pr.Kill()
                pr.Close()
                System.IO.File.Copy("/test/123.wav", desktop & "/Extracted Wavs/snd_cancel.wav", True)
                pr.StartInfo.UseShellExecute = False
                pr.StartInfo.CreateNoWindow = True
                pr.StartInfo.FileName = "rcotool"
                ' The fourth chain, snd_category_decide, with prefix 1234.
                pr.StartInfo.Arguments = "-g system_plugin.rco snd_category_decide"
                System.IO.File.Delete("snd_category_decide.vag")
                pr.Start()
                pr.WaitForExit(1000)
                If pr.HasExited = False Then pr.Kill()
                pr.Close()
                System.IO.File.Copy("snd_category_decide.vag", "1234.vag", True)
                pr.StartInfo.UseShellExecute = False
                pr.StartInfo.CreateNoWindow = True
                pr.StartInfo.FileName = "parta"
                pr.StartInfo.Arguments = "1234.vag"
                pr.Start()
                pr.WaitForExit(5000)
                If pr.HasExited = False Then pr.Kill()
                pr.Close()
                pr.StartInfo.UseShellExecute = False
                pr.StartInfo.CreateNoWindow = True
                pr.StartInfo.FileName = "partb"
                pr.StartInfo.Arguments = "1234.pcm -16 -s"
                pr.Start()
                pr.WaitForExit(100000)
                If pr.HasExited = False Then pr.Kill()
                pr.Close()
                System.IO.File.Copy("/test/1234.wav", desktop & "/Extracted Wavs/snd_category_decide.wav", True)


                pr.StartInfo.UseShellExecute = False
                pr.StartInfo.CreateNoWindow = True
                pr.StartInfo.FileName = "rcotool"
                ' The fifth chain, snd_option, with prefix 12345.
                pr.StartInfo.Arguments = "-g system_plugin.rco snd_option"
                System.IO.File.Delete("snd_option.vag")
                pr.Start()
                pr.WaitForExit(1000)
                If pr.HasExited = False Then pr.Kill()
                pr.Close()
                System.IO.File.Copy("snd_option.vag", "12345.vag", True)
                pr.StartInfo.UseShellExecute = False
                pr.StartInfo.CreateNoWindow = True
                pr.StartInfo.FileName = "parta"
                pr.StartInfo.Arguments = "12345.vag"
                pr.Start()
                pr.WaitForExit(5000)
                If pr.HasExited = False Then pr.Kill()
                pr.Close()
                pr.StartInfo.UseShellExecute = False
                pr.StartInfo.CreateNoWindow = True
                pr.StartInfo.FileName = "partb"
                pr.StartInfo.Arguments = "12345.pcm -16 -s"
                pr.Start()
                pr.WaitForExit(100000)
                If pr.HasExited = False Then pr.Kill()
                pr.Close()
                System.IO.File.Copy("/test/12345.wav", desktop & "/Extracted Wavs/snd_option.wav", True)
                pr.StartInfo.UseShellExecute = False
                pr.StartInfo.CreateNoWindow = True
                pr.StartInfo.FileName = "rcotool"
                ' The sixth chain, snd_error, with prefix 123456.
                pr.StartInfo.Arguments = "-g system_plugin.rco snd_error"
                System.IO.File.Delete("snd_error.vag")
                pr.Start()
                pr.WaitForExit(1000)
                If pr.HasExited = False Then pr.Kill()
                pr.Close()
                System.IO.File.Copy("snd_error.vag", "123456.vag", True)
                pr.StartInfo.UseShellExecute = False
                pr.StartInfo.CreateNoWindow = True
                pr.StartInfo.FileName = "parta"
                pr.StartInfo.Arguments = "123456.vag"
                pr.Start()
                pr.WaitForExit(5000)
                If pr.HasExited = False Then pr.Kill()
                pr.Close()
                pr.StartInfo.UseShellExecute = False
                pr.StartInfo.CreateNoWindow = True
                pr.StartInfo.FileName = "partb"
                pr.StartInfo.Arguments = "123456.pcm -16 -s"
                pr.Start()
                pr.WaitForExit(100000)
                If pr.HasExited = False Then pr.Kill()
                pr.Close()
                System.IO.File.Copy("/test/123456.wav", desktop & "/Extracted Wavs/snd_error.wav", True)
                pr.StartInfo.UseShellExecute = False
                pr.StartInfo.CreateNoWindow = True
                pr.StartInfo.FileName = "rcotool"
                ' The seventh chain, snd_system_ok, with prefix 1234567.
                pr.StartInfo.Arguments = "-g system_plugin.rco snd_system_ok"
                System.IO.File.Delete("snd_system_ok.vag")
                pr.Start()
                pr.WaitForExit(1000)
                If pr.HasExited = False Then pr.Kill()
                pr.Close()
                System.IO.File.Copy("snd_system_ok.vag", "1234567.vag", True)
                pr.StartInfo.UseShellExecute = False
                pr.StartInfo.CreateNoWindow = True
                pr.StartInfo.FileName = "parta"
                pr.StartInfo.Arguments = "1234567.vag"
                pr.Start()
                pr.WaitForExit(5000)
                If pr.HasExited = False Then pr.Kill()
                pr.Close()
                pr.StartInfo.UseShellExecute = False
                pr.StartInfo.CreateNoWindow = True
                pr.StartInfo.FileName = "partb"
                pr.StartInfo.Arguments = "1234567.pcm -16 -s"
                pr.Start()
                pr.WaitForExit(100000)
                If pr.HasExited = False Then pr.Kill()
                pr.Close()
                System.IO.File.Copy("/test/1234567.wav", desktop & "/Extracted Wavs/snd_system_ok.wav", True)

                pr.StartInfo.UseShellExecute = False
                pr.StartInfo.CreateNoWindow = True
                pr.StartInfo.FileName = "rcotool"
                ' The eighth and last chain, snd_system_ng, with prefix 12345678.
                pr.StartInfo.Arguments = "-g system_plugin.rco snd_system_ng"
                System.IO.File.Delete("snd_system_ng.vag")
                pr.Start()
                pr.WaitForExit(1000)
                If pr.HasExited = False Then pr.Kill()
                pr.Close()
                System.IO.File.Copy("snd_system_ng.vag", "12345678.vag", True)
                pr.StartInfo.UseShellExecute = False
                pr.StartInfo.CreateNoWindow = True
                pr.StartInfo.FileName = "parta"
                pr.StartInfo.Arguments = "12345678.vag"
                pr.Start()
                pr.WaitForExit(5000)
                If pr.HasExited = False Then pr.Kill()
                pr.Close()
                pr.StartInfo.UseShellExecute = False
                pr.StartInfo.CreateNoWindow = True
                pr.StartInfo.FileName = "partb"
                pr.StartInfo.Arguments = "12345678.pcm -16 -s"
                pr.Start()
                pr.WaitForExit(100000)
                If pr.HasExited = False Then pr.Kill()
                pr.Close()
                ' After this copy the Try ends, and the current directory is restored below.
                System.IO.File.Copy("/test/12345678.wav", desktop & "/Extracted Wavs/snd_system_ng.wav", True)
            Else
                MessageBox.Show("you need to browse to the system plugin you want to extract from")
            End If
        Catch exp As Exception
            MessageBox.Show(exp.Message)
        Finally
        End Try
        ' Restored whether all eight sounds finished or one of them failed and was caught.
        ChDir(My.Application.Info.DirectoryPath)

    End Sub

    ''' <summary>
    ''' Raised on the UI thread once DoWork returns. DoWork handles its own errors, so this only
    ''' swaps the forms back.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ' Form5 is a default instance, and closing a modeless form disposes it, so the next
        ' Form5.Show builds a fresh one.
        Form5.Close()
        ' Show() without a qualifier acts on this form, which was hidden when the button was
        ' clicked.
        Show()

    End Sub
    ''' <summary>
    ''' Every completion handler does the same two steps, whichever worker has just finished.
    ''' </summary>
    Private Sub BackgroundWorker2_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker2.RunWorkerCompleted
        Form5.Close()
        Show()

    End Sub
    ''' <summary>
    ''' Runs after snd_cancel, whether it succeeded or was caught.
    ''' </summary>
    Private Sub BackgroundWorker3_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker3.RunWorkerCompleted
        Form5.Close()
        Show()

    End Sub
    ''' <summary>
    ''' Runs after snd_category_decide.
    ''' </summary>
    Private Sub BackgroundWorker4_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker4.RunWorkerCompleted
        Form5.Close()
        Show()

    End Sub
    ''' <summary>
    ''' Runs after snd_option.
    ''' </summary>
    Private Sub BackgroundWorker5_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker5.RunWorkerCompleted
        Form5.Close()
        Show()


    End Sub
    ''' <summary>
    ''' Runs after snd_error.
    ''' </summary>
    Private Sub BackgroundWorker6_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker6.RunWorkerCompleted
        Form5.Close()
        Show()


    End Sub
    ''' <summary>
    ''' Runs after snd_system_ok.
    ''' </summary>
    Private Sub BackgroundWorker7_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker7.RunWorkerCompleted
        Form5.Close()
        Show()


    End Sub
    ''' <summary>
    ''' Runs after snd_system_ng.
    ''' </summary>
    Private Sub BackgroundWorker8_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker8.RunWorkerCompleted
        Form5.Close()
        Show()


    End Sub
    ''' <summary>
    ''' Raised only after all eight sounds, or up to the first failure, so Form5 stays open for the
    ''' whole batch.
    ''' </summary>
    Private Sub BackgroundWorker9_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker9.RunWorkerCompleted
        Form5.Close()
        Show()


    End Sub
End Class
