' Lets the user pick a WAV or VAG clip for one of eight sound slots, tests WAV headers against a
' four-byte reference file, runs external converters, and has rcotool apply the resulting VAG to a
' working system_plugin.rco kept in /try1. Each Button1–Button8 handler stages the clip in /try,
' as 1.vag directly or as 1.wav after the header tests, then hides this form, shows Form5 and
' starts its own BackgroundWorker. Each DoWork picks a template rco from the radio buttons into
' the field tfile, runs part1.exe and part2.exe with a one-second limit each, copies the available
' VAG into /try1 under the slot's resource name, and runs rcotool on it. /try1/system_plugin.rco
' is the state shared across runs, so every button works on the same file until Button10 deletes
' both folders, and Button11 copies it out. The RunWorkerCompleted handlers close Form5 and show
' this form again.
Imports System.IO

Public Class Form2

    ''' <summary>
    ''' Reference file, relative to the current directory, whose bytes every header test compares
    ''' with /try/123.bin through FileCompare. FileCompare demands equal lengths first, so a test
    ''' can only match when this file has the same length as 123.bin, which the handlers always fill
    ''' with four bytes.
    ''' </summary>
    Dim check As String = "files/1234.txt"
    ''' <summary>
    ''' Template rco path set from the radio buttons at the start of each DoWork. As a field it
    ''' keeps its value between runs: with no radio button checked, a run reuses the previous path,
    ''' and only a never-set value stops the run. It is read only when /try1/system_plugin.rco does
    ''' not exist yet.
    ''' </summary>
    Dim tfile As String

    ''' <summary>
    ''' Returns True when both files hold the same bytes. Equal path strings return at once;
    ''' otherwise both files are opened, a length mismatch returns False, and bytes are compared
    ''' pairwise until they differ or both streams end. An exception while opening reaches the
    ''' caller, who here is always inside a Try.
    ''' </summary>
    Private Function FileCompare(ByVal file1 As String, ByVal file2 As String) As Boolean

        ' Paths are compared as plain strings, not resolved, so identical strings count as equal
        ' even for a file that does not exist, while two spellings of one file still go through
        ' the byte comparison.
        If file1 = file2 Then
            Return True
        End If

        ' Both files are opened for reading only, so neither needs to be writable. When the
        ' second cannot be opened, the first is closed before the error goes to the caller.
        Dim fs1 As FileStream = New FileStream(file1, FileMode.Open, FileAccess.Read)
        Dim fs2 As FileStream
        Try
            fs2 = New FileStream(file2, FileMode.Open, FileAccess.Read)
        Catch
            fs1.Close()
            Throw
        End Try

        ' Checking length first means both streams reach their end on the same read, so the loop
        ' never pairs -1 from one stream with a byte from the other. A 4-byte file against a
        ' 5-byte file returns False here without reading.
        If fs1.Length <> fs2.Length Then
            fs1.Close()
            fs2.Close()
            Return False
        End If

        Dim byte1 As Integer
        Dim byte2 As Integer

        ' ReadByte yields 0 to 255, or -1 at the end. For two identical 4-byte files the loop
        ' reads five pairs: four equal bytes and then (-1, -1), where byte1 <> -1 fails and the
        ' loop stops.
        Do
            byte1 = fs1.ReadByte()
            byte2 = fs2.ReadByte()

        Loop While byte1 = byte2 And byte1 <> -1

        fs1.Close()
        fs2.Close()

        ' After the loop byte1 equals byte2 only when both are -1, meaning every byte matched and
        ' the result is True. A stop on a mismatch, say 16 against 17, leaves a difference of -1
        ' and gives False.
        Return ((byte1 - byte2) = 0)

    End Function

    ''' <summary>
    ''' Creates the folder and any missing parents, and turns a failure into False instead of an
    ''' exception. An existing folder counts as success because DirectoryInfo.Create does nothing
    ''' then. Every caller in this form ignores the result, so a failure only shows later, when a
    ''' file inside cannot be written.
    ''' </summary>
    Function CreateDirectory(ByVal FullPath As String) As Boolean

        ' The DirectoryInfo is built before the Try, so an exception from the constructor itself
        ' reaches the caller instead of becoming False.
        Dim objDir As New DirectoryInfo(FullPath)

        Try

            objDir.Create()
            Return True

        Catch

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Creates NewSubDirectory beneath ParentPath through DirectoryInfo.CreateSubdirectory and
    ''' returns False for any exception thrown by that call.
    ''' </summary>
    Function CreateSubDirectory(ByVal ParentPath As String, ByVal NewSubDirectory As String) As Boolean

        Dim objDir As New DirectoryInfo(ParentPath)

        Try

            objDir.CreateSubdirectory(NewSubDirectory)
            Return True

        Catch

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Deletes the folder with all its contents, since Delete(True) is recursive, and returns False
    ''' on any failure, including a folder that is already gone. Callers therefore use it as cleanup
    ''' without checking first; a file still open inside makes it fail quietly and leaves the folder
    ''' in place.
    ''' </summary>
    Function DeleteDirectory(ByVal FullPath As String) As Boolean

        Dim objDir As New DirectoryInfo(FullPath)

        Try

            objDir.Delete(True)
            Return True

        Catch

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Stages a clip for the snd_cursor slot handled by BackgroundWorker1. A VAG is copied as is; a
    ''' WAV passes up to three four-byte header tests and is then copied byte for byte to
    ''' /try/1.wav. A rejection deletes /try and returns without starting the worker; an exception
    ''' before RunWorkerAsync is shown and leaves /try and its contents in place.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim theDialog As OpenFileDialog = New OpenFileDialog()
        ' A path starting with / is taken from the root of the current drive. RestoreDirectory
        ' puts the current directory back after the dialog closes, which matters because check,
        ' tfile and the tools are all reached through relative files/ paths.
        theDialog.InitialDirectory = "/"
        ' The patterns have no dot, so *wav and *vag also list names that merely end in those
        ' letters; which branch runs is decided below by the extension string, not by the filter.
        theDialog.Filter = "Wav files (*.wav)|*wav|Vag files (*.vag)|*vag"
        theDialog.RestoreDirectory = True

        ' The staging folder is made before the dialog opens, so a cancelled dialog leaves an
        ' empty /try; both branches below write into it and need it to exist.
        CreateDirectory("/try")

        '    'find the file to add
        If theDialog.ShowDialog() = DialogResult.OK Then
            Try 'open the selected file
                Dim SourceFile As FileStream
                Dim CHECKfile As FileStream

                Dim bread As BinaryReader
                Dim bwrite As BinaryWriter

                Dim extension As String = Path.GetExtension(theDialog.FileName)

                ' Only an extension equal to .vag skips the header tests; anything else chosen in
                ' the dialog is treated as a WAV. File.Copy here does not overwrite, so a 1.vag
                ' left in /try by an unfinished run makes it throw, and the Catch below reports
                ' it.
                If (extension = ".vag") Then

                    System.IO.File.Copy(theDialog.FileName, "/try/1.vag")
                    ' RunWorkerCompleted is posted to the UI thread and so runs after this handler
                    ' returns, which lets the worker start before Form5.Show and Me.Hide without
                    ' Form5 being closed before it appears.
                    BackgroundWorker1.RunWorkerAsync()
                    Form5.Show()
                    Me.Hide()
                    Exit Sub
                End If

                ' First test: the four bytes at offset 52 go to /try/123.bin for comparison with
                ' check, and a match rejects the clip. OpenOrCreate does not truncate, but every
                ' write of 123.bin puts exactly four bytes at position 0, so it keeps holding only
                ' the latest four bytes read.
                SourceFile = New FileStream(theDialog.FileName, FileMode.Open, FileAccess.Read)
                CHECKfile = New FileStream("/try/123.bin", FileMode.OpenOrCreate, FileAccess.Write)
                bread = New BinaryReader(SourceFile)
                bwrite = New BinaryWriter(CHECKfile)
                ' byteread(4) declares indices 0 to 4, five bytes, of which only 0 to 3 are filled
                ' and written. If the clip is shorter than 56 bytes, Read returns fewer than four;
                ' for a 54-byte file it returns 2, the other two slots stay 0, and four bytes are
                ' still written.
                Dim byteread(4) As Byte

                'Read the 4bytes requested
                SourceFile.Seek(52, SeekOrigin.Begin)
                SourceFile.Read(byteread, 0, 4)

                Dim i As Integer
                'write read bytes to file
                For i = 0 To 3
                    bwrite.Write(byteread(i))
                Next
                'cleanup
                bread.Close()
                ' Closing the writer flushes and closes CHECKfile, and closing the reader closes
                ' SourceFile, so the later Close calls on the streams are harmless repeats.
                ' 123.bin has to be closed before FileCompare opens it again for reading.
                bwrite.Close()
                SourceFile.Close()
                CHECKfile.Close()

                ' A match on bytes 52 to 55 ends the attempt: /try is removed so the next pick
                ' starts from an empty folder, and the worker is never started.
                If FileCompare("/try/123.bin", check) Then

                    MessageBox.Show("This is a atrac3 wav file.please uncompress before trying again")
                    DeleteDirectory("/try")
                    Exit Sub

                End If
                ' Second test, bytes 36 to 39. They are written over the same four positions of
                ' 123.bin, replacing the bytes of the first test.
                SourceFile = New FileStream(theDialog.FileName, FileMode.Open, FileAccess.Read)
                CHECKfile = New FileStream("/try/123.bin", FileMode.OpenOrCreate, FileAccess.Write)
                bread = New BinaryReader(SourceFile)
                bwrite = New BinaryWriter(CHECKfile)
                Dim byteread2(4) As Byte

                'Read the 4bytes requested
                SourceFile.Seek(36, SeekOrigin.Begin)
                SourceFile.Read(byteread2, 0, 4)

                Dim u As Integer
                'write read bytes to file
                For u = 0 To 3
                    bwrite.Write(byteread2(u))
                Next
                'cleanup
                bread.Close()
                bwrite.Close()
                SourceFile.Close()
                CHECKfile.Close()

                ' Nothing is done on a match: 123.bin keeps bytes 36 to 39, so the comparison at
                ' the next If succeeds again and the clip is accepted without the third read.
                If FileCompare("/try/123.bin", check) Then

                Else 'open the selected file
                    ' Third test, reached only when bytes 36 to 39 differ. It reads bytes 50 to
                    ' 53, which share bytes 52 and 53 with the first test, and is judged by the If
                    ' below.
                    SourceFile = New FileStream(theDialog.FileName, FileMode.Open, FileAccess.Read)
                    CHECKfile = New FileStream("/try/123.bin", FileMode.OpenOrCreate, FileAccess.Write)
                    bread = New BinaryReader(SourceFile)
                    bwrite = New BinaryWriter(CHECKfile)
                    Dim byteread3(4) As Byte

                    'Read the 4bytes requested
                    SourceFile.Seek(50, SeekOrigin.Begin)
                    SourceFile.Read(byteread3, 0, 4)

                    Dim x As Integer
                    'write read bytes to file
                    For x = 0 To 3
                        bwrite.Write(byteread3(x))
                    Next
                    'cleanup
                    bread.Close()
                    bwrite.Close()
                    SourceFile.Close()
                    CHECKfile.Close()
                End If
                ' Acceptance rule: bytes 52 to 55 differ from check, and bytes 36 to 39 or bytes
                ' 50 to 53 equal it. A clip matching only at offset 50 passes; one matching at
                ' neither offset is reported invalid and /try is removed.
                If FileCompare("/try/123.bin", check) Then
                    Dim ab As FileStream
                    Dim reader As BinaryReader
                    Dim writer As BinaryWriter
                    Try
                        SourceFile = New FileStream(theDialog.FileName, FileMode.Open, FileAccess.Read)
                        ' The accepted clip is copied whole to /try/1.wav, the input DoWork hands
                        ' to the converters. A WAV pick never writes /try/1.vag itself, so the
                        ' worker gets that file only from part2.exe.
                        ab = New FileStream("/try/1.wav", FileMode.OpenOrCreate, FileAccess.ReadWrite)
                        reader = New BinaryReader(SourceFile)
                        writer = New BinaryWriter(ab)

                        ' Read Length bytes from the source starting from the current
                        ' position of the source, and write them to the dest file.
                        Dim xx As Integer
                        ' The loop runs exactly Length times from position 0, so every byte of the
                        ' clip reaches 1.wav. The Finally below is empty, so an error in this
                        ' block goes straight to the outer Catch.
                        For xx = 0 To reader.BaseStream.Length - 1
                            Dim mb = reader.ReadByte()
                            writer.Write(mb)
                        Next

                        ' Clean up.
                        reader.Close()
                        writer.Close()
                        SourceFile.Close()
                        ab.Close()

                    Finally
                    End Try
                Else
                    MessageBox.Show("This is not a valid wav file")
                    DeleteDirectory("/try")
                    Exit Sub
                End If

                ' Reached only for an accepted WAV; the forms are swapped and the worker is
                ' started, as in the VAG branch.
                Form5.Show()
                Me.Hide()
                BackgroundWorker1.RunWorkerAsync()
            Catch ex As Exception   'required to catch errors and prevent the program from cracking

                ' Errors from the copies, the header reads or the dialog's file land here. The
                ' form stays visible, and a failure before RunWorkerAsync leaves the worker
                ' unstarted with /try as it was.
                MessageBox.Show(ex.Message)

            End Try

        End If


    End Sub

    ''' <summary>
    ''' Runs on a worker thread and builds the snd_cursor entry. It chooses the template, runs
    ''' part1.exe on 1.wav, then part2.exe on the _L output and on 1.wav itself, copies the VAG
    ''' found into /try1 as snd_cursor.vag, and lets rcotool apply it to /try1/system_plugin.rco.
    ''' Each external step gets one second; a step still running then is killed and its expected
    ''' output deleted, so the next step finds no file rather than a partial one.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork

        ' The first checked radio button wins: buttons 1 to 3 map to asprco.txt, 4 to bsprco.txt,
        ' and 5 to 8 to csprco.txt. Exiting here still raises RunWorkerCompleted, which closes
        ' Form5 and shows the form, while the staged files stay in /try.
        If RadioButton1.Checked = True Then
            tfile = "files/asprco.txt"
        ElseIf RadioButton2.Checked = True Then
            tfile = "files/asprco.txt"
        ElseIf RadioButton3.Checked = True Then
            tfile = "files/asprco.txt"
        ElseIf RadioButton4.Checked = True Then
            tfile = "files/bsprco.txt"
        ElseIf RadioButton5.Checked = True Then
            tfile = "files/csprco.txt"
        ElseIf RadioButton6.Checked = True Then
            tfile = "files/csprco.txt"
        ElseIf RadioButton7.Checked = True Then
            tfile = "files/csprco.txt"
        ElseIf RadioButton8.Checked = True Then
            tfile = "files/csprco.txt"
        ElseIf tfile Is Nothing Then
            MessageBox.Show("Please Select a firmware man")
            Exit Sub
        End If

        ' One Process object serves all four tool runs; each run is closed before StartInfo is
        ' changed and the same object is started again.
        Dim rcoprocess As New Process

        ' With UseShellExecute False the relative name files/part1.exe is resolved against the
        ' current directory, and CreateNoWindow keeps the tool's console hidden.
        rcoprocess.StartInfo.UseShellExecute = False
        rcoprocess.StartInfo.CreateNoWindow = True
        rcoprocess.StartInfo.FileName = "files/part1.exe"
        ' For a VAG pick /try/1.wav does not exist; the tool is still started with that path.
        rcoprocess.StartInfo.Arguments = "/try/1.wav"
        rcoprocess.Start()
        ' WaitForExit(1000) returns after at most one second whether or not the tool has finished,
        ' and HasExited then decides whether it is killed.
        rcoprocess.WaitForExit(1000)
        If Not rcoprocess.HasExited Then
            rcoprocess.Kill()
            ' A tool cut off at its limit may have written only part of its output; it is
            ' waited for, and that output dropped.
            rcoprocess.WaitForExit()
            System.IO.File.Delete("/try/1_L.WAV")
        End If
        rcoprocess.Close()

        rcoprocess.StartInfo.UseShellExecute = False
        rcoprocess.StartInfo.CreateNoWindow = True
        ' part2.exe takes the _L file. The code treats /try/1_L.vag as its output: it is deleted
        ' when this run is cut off, and later preferred over 1.vag.
        rcoprocess.StartInfo.FileName = "files/part2.exe"
        rcoprocess.StartInfo.Arguments = "/try/1_L.WAV"
        rcoprocess.Start()
        rcoprocess.WaitForExit(1000)
        If Not rcoprocess.HasExited Then
            rcoprocess.Kill()
            rcoprocess.WaitForExit()
            System.IO.File.Delete("/try/1_L.vag")
        End If
        rcoprocess.Close()


        rcoprocess.StartInfo.UseShellExecute = False
        rcoprocess.StartInfo.CreateNoWindow = True
        ' part2.exe again, now on the whole 1.wav; the code treats /try/1.vag as its output, the
        ' fallback when no 1_L.vag exists. For a VAG pick the 1.vag copied by Button1_Click is
        ' already there, and it is also the file deleted if this run is killed.
        rcoprocess.StartInfo.FileName = "files/part2.exe"
        rcoprocess.StartInfo.Arguments = "/try/1.wav"
        rcoprocess.Start()
        rcoprocess.WaitForExit(1000)
        If Not rcoprocess.HasExited Then
            rcoprocess.Kill()
            rcoprocess.WaitForExit()
            System.IO.File.Delete("/try/1.vag")
        End If
        rcoprocess.Close()


        ' /try1 persists across runs and holds the working rco; when it already exists this call
        ' leaves it as it is.
        Me.CreateDirectory("/try1")

        ' For a VAG pick there is no 1.wav, so unless 1_L.vag exists the picked clip itself
        ' (1.vag) is used. This copy is outside the Try, so if neither file exists the exception
        ' goes to RunWorkerCompleted, which closes Form5, shows this form and then the error.
        If System.IO.File.Exists("/try/1_L.vag") Then
            ' File.Copy here does not overwrite, so a snd_cursor.vag still in /try1 from a run
            ' that stopped before its cleanup makes this copy throw.
            System.IO.File.Copy("/try/1_L.vag", "/try1/snd_cursor.vag")
        Else
            System.IO.File.Copy("/try/1.vag", "/try1/snd_cursor.vag")
        End If

        Try
            ' rcotool.exe is copied in beside the rco so it can be started by bare name from
            ' /try1. This copy does not overwrite either; a leftover copy makes it throw, and the
            ' Catch below skips the rest of the step.
            System.IO.File.Copy("files/rcotool.exe", "/try1/rcotool.exe")
            ' The template is copied only once: later runs, from any button, work on the rco
            ' already changed by earlier runs, so a new radio choice has an effect only after
            ' Button10 deletes /try1.
            If Not System.IO.File.Exists("/try1/system_plugin.rco") Then
                System.IO.File.Copy(tfile, "/try1/system_plugin.rco")
            End If

            ' ChDir changes the current directory for the whole process, so rcotool's relative
            ' file names resolve inside /try1 until the directory is set back after the tool.
            ChDir("/try1/")

            rcoprocess.StartInfo.UseShellExecute = False
            rcoprocess.StartInfo.CreateNoWindow = True
            ' The bare name relies on /try1, now the current directory, holding the rcotool.exe
            ' copied above. The arguments name the rco and the snd_cursor resource whose VAG sits
            ' beside it.
            rcoprocess.StartInfo.FileName = "rcotool"
            rcoprocess.StartInfo.Arguments = "-r system_plugin.rco snd_cursor"
            ' The rco is kept aside first, so that it can be put back if rcotool is cut off
            ' while it rewrites it.
            System.IO.File.Copy("/try1/system_plugin.rco", "/try1/system_plugin.bak", True)
            rcoprocess.Start()
            rcoprocess.WaitForExit(1000)
            If Not rcoprocess.HasExited Then
                rcoprocess.Kill()
                rcoprocess.WaitForExit()
                ' Overwriting from the backup puts back the rco as it was before this run, so a
                ' cut-off rcotool leaves the changes of earlier runs intact.
                System.IO.File.Copy("/try1/system_plugin.bak", "/try1/system_plugin.rco", True)
            End If
            rcoprocess.Close()
            ' Setting the application folder back as current directory lets the relative paths
            ' used by later runs, such as files/part1.exe and check, resolve again.
            ChDir(My.Application.Info.DirectoryPath)

            ' Cleanup after a finished run: /try goes entirely, and the clip, the tool copy and
            ' the backup are removed from /try1, leaving system_plugin.rco for later runs and for
            ' Button11.
            DeleteDirectory("/try")
            If System.IO.File.Exists("/try1/snd_cursor.vag") Then
                System.IO.File.Delete("/try1/snd_cursor.vag")
            End If
            If System.IO.File.Exists("/try1/rcotool.exe") Then
                System.IO.File.Delete("/try1/rcotool.exe")
            End If
            ' File.Delete does not throw for a missing file, so the backup needs no existence
            ' check.
            System.IO.File.Delete("/try1/system_plugin.bak")
        Catch ex As Exception
            ' Errors from the copies onward are shown here on the worker thread and never reach
            ' e.Error, so RunWorkerCompleted reports only failures before the Try, such as a tool
            ' that cannot be started or a VAG that cannot be copied.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Raised on the UI thread when DoWork ends, whether it returned or threw. Form5 is closed
    ''' before this form reappears, and an exception that escaped DoWork is shown last. Form5 is the
    ''' default instance, which VB creates anew on the next Form5.Show after it has been closed.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        Form5.Close()
        Me.Show()
        If e.Error IsNot Nothing Then MessageBox.Show(e.Error.Message)
    End Sub

    ''' <summary>
    ''' Same staging as Button1_Click, ending in BackgroundWorker2, which installs the clip as
    ''' snd_decide. The form is hidden while that worker runs and shown again by
    ''' BackgroundWorker2_RunWorkerCompleted.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Dim theDialog As OpenFileDialog = New OpenFileDialog()
        theDialog.InitialDirectory = "/"
        theDialog.Filter = "Wav files (*.wav)|*wav|Vag files (*.vag)|*vag"
        theDialog.RestoreDirectory = True

        ' /try has to exist before the dialog result is used, because both branches write into it
        ' at once.
        CreateDirectory("/try")

        '    'find the file to add
        If theDialog.ShowDialog() = DialogResult.OK Then
            Try 'open the selected file
                Dim SourceFile As FileStream
                Dim CHECKfile As FileStream

                Dim bread As BinaryReader
                Dim bwrite As BinaryWriter

                Dim extension As String = Path.GetExtension(theDialog.FileName)

                ' A VAG goes straight to the worker as /try/1.vag; the WAV header tests do not
                ' apply to it.
                If (extension = ".vag") Then

                    System.IO.File.Copy(theDialog.FileName, "/try/1.vag")
                    BackgroundWorker2.RunWorkerAsync()
                    Form5.Show()
                    Me.Hide()
                    Exit Sub
                End If

                ' Offset 52 test: a match rejects the clip before anything is copied to 1.wav, so
                ' the converters never see it.
                SourceFile = New FileStream(theDialog.FileName, FileMode.Open, FileAccess.Read)
                CHECKfile = New FileStream("/try/123.bin", FileMode.OpenOrCreate, FileAccess.Write)
                bread = New BinaryReader(SourceFile)
                bwrite = New BinaryWriter(CHECKfile)
                ' Five slots are declared and four are used; a short clip leaves zeros in the
                ' slots Read did not fill.
                Dim byteread(4) As Byte

                'Read the 4bytes requested
                SourceFile.Seek(52, SeekOrigin.Begin)
                SourceFile.Read(byteread, 0, 4)

                Dim i As Integer
                'write read bytes to file
                For i = 0 To 3
                    bwrite.Write(byteread(i))
                Next
                'cleanup
                bread.Close()
                bwrite.Close()
                SourceFile.Close()
                CHECKfile.Close()

                ' Rejection path: /try is deleted, which also removes 123.bin, and the handler
                ' returns with the form still visible.
                If FileCompare("/try/123.bin", check) Then

                    MessageBox.Show("This is a atrac3 wav file.please uncompress before trying again")
                    DeleteDirectory("/try")
                    Exit Sub

                End If
                ' Bytes 36 to 39 replace the previous four bytes in 123.bin for the second
                ' comparison.
                SourceFile = New FileStream(theDialog.FileName, FileMode.Open, FileAccess.Read)
                CHECKfile = New FileStream("/try/123.bin", FileMode.OpenOrCreate, FileAccess.Write)
                bread = New BinaryReader(SourceFile)
                bwrite = New BinaryWriter(CHECKfile)
                Dim byteread2(4) As Byte

                'Read the 4bytes requested
                SourceFile.Seek(36, SeekOrigin.Begin)
                SourceFile.Read(byteread2, 0, 4)

                Dim u As Integer
                'write read bytes to file
                For u = 0 To 3
                    bwrite.Write(byteread2(u))
                Next
                'cleanup
                bread.Close()
                bwrite.Close()
                SourceFile.Close()
                CHECKfile.Close()

                ' On a match 123.bin is not touched again, and that match carries over to the
                ' final If.
                If FileCompare("/try/123.bin", check) Then

                Else 'open the selected file
                    ' Only reached when bytes 36 to 39 differ; bytes 50 to 53 are the last
                    ' candidate.
                    SourceFile = New FileStream(theDialog.FileName, FileMode.Open, FileAccess.Read)
                    CHECKfile = New FileStream("/try/123.bin", FileMode.OpenOrCreate, FileAccess.Write)
                    bread = New BinaryReader(SourceFile)
                    bwrite = New BinaryWriter(CHECKfile)
                    Dim byteread3(4) As Byte

                    'Read the 4bytes requested
                    SourceFile.Seek(50, SeekOrigin.Begin)
                    SourceFile.Read(byteread3, 0, 4)

                    Dim x As Integer
                    'write read bytes to file
                    For x = 0 To 3
                        bwrite.Write(byteread3(x))
                    Next
                    'cleanup
                    bread.Close()
                    bwrite.Close()
                    SourceFile.Close()
                    CHECKfile.Close()
                End If
                ' Same acceptance rule as in Button1_Click: no match at offset 52, and a match at
                ' offset 36 or 50.
                If FileCompare("/try/123.bin", check) Then
                    Dim ab As FileStream
                    Dim reader As BinaryReader
                    Dim writer As BinaryWriter
                    Try
                        SourceFile = New FileStream(theDialog.FileName, FileMode.Open, FileAccess.Read)
                        ' OpenOrCreate with ReadWrite creates /try/1.wav when needed, and the byte
                        ' loop fills it from its start.
                        ab = New FileStream("/try/1.wav", FileMode.OpenOrCreate, FileAccess.ReadWrite)
                        reader = New BinaryReader(SourceFile)
                        writer = New BinaryWriter(ab)

                        ' Read Length bytes from the source starting from the current
                        ' position of the source, and write them to the dest file.
                        Dim xx As Integer
                        For xx = 0 To reader.BaseStream.Length - 1
                            Dim mb = reader.ReadByte()
                            writer.Write(mb)
                        Next

                        ' Clean up.
                        reader.Close()
                        writer.Close()
                        SourceFile.Close()
                        ab.Close()

                    Finally
                    End Try
                Else
                    MessageBox.Show("This is not a valid wav file")
                    DeleteDirectory("/try")
                    Exit Sub
                End If

                ' The worker starts after the forms are swapped; its completion handler undoes the
                ' swap.
                Form5.Show()
                Me.Hide()
                BackgroundWorker2.RunWorkerAsync()
            Catch ex As Exception   'required to catch errors and prevent the program from cracking

                ' Shows the exception text; a failure before RunWorkerAsync leaves the staged
                ' files in /try.
                MessageBox.Show(ex.Message)

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Same pipeline as BackgroundWorker1_DoWork, except that the clip becomes snd_decide.vag and
    ''' rcotool is given the snd_decide resource.
    ''' </summary>
    Private Sub BackgroundWorker2_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker2.DoWork

        ' Radio buttons are checked in order 1 to 8, so the first checked one decides which of the
        ' three templates is used.
        If RadioButton1.Checked = True Then
            tfile = "files/asprco.txt"
        ElseIf RadioButton2.Checked = True Then
            tfile = "files/asprco.txt"
        ElseIf RadioButton3.Checked = True Then
            tfile = "files/asprco.txt"
        ElseIf RadioButton4.Checked = True Then
            tfile = "files/bsprco.txt"
        ElseIf RadioButton5.Checked = True Then
            tfile = "files/csprco.txt"
        ElseIf RadioButton6.Checked = True Then
            tfile = "files/csprco.txt"
        ElseIf RadioButton7.Checked = True Then
            tfile = "files/csprco.txt"
        ElseIf RadioButton8.Checked = True Then
            tfile = "files/csprco.txt"
        ElseIf tfile Is Nothing Then
            MessageBox.Show("Please Select a firmware man")
            Exit Sub
        End If

        Dim rcoprocess As New Process

        rcoprocess.StartInfo.UseShellExecute = False
        rcoprocess.StartInfo.CreateNoWindow = True
        rcoprocess.StartInfo.FileName = "files/part1.exe"
        rcoprocess.StartInfo.Arguments = "/try/1.wav"
        ' part1.exe reads /try/1.wav; the code expects /try/1_L.WAV from it and removes that file
        ' if the tool is cut off.
        rcoprocess.Start()
        rcoprocess.WaitForExit(1000)
        If Not rcoprocess.HasExited Then
            rcoprocess.Kill()
            rcoprocess.WaitForExit()
            System.IO.File.Delete("/try/1_L.WAV")
        End If
        rcoprocess.Close()

        rcoprocess.StartInfo.UseShellExecute = False
        rcoprocess.StartInfo.CreateNoWindow = True
        rcoprocess.StartInfo.FileName = "files/part2.exe"
        rcoprocess.StartInfo.Arguments = "/try/1_L.WAV"
        ' part2.exe on the _L file; after a kill its 1_L.vag is deleted, so the selection below
        ' falls back to 1.vag.
        rcoprocess.Start()
        rcoprocess.WaitForExit(1000)
        If Not rcoprocess.HasExited Then
            rcoprocess.Kill()
            rcoprocess.WaitForExit()
            System.IO.File.Delete("/try/1_L.vag")
        End If
        rcoprocess.Close()


        rcoprocess.StartInfo.UseShellExecute = False
        rcoprocess.StartInfo.CreateNoWindow = True
        rcoprocess.StartInfo.FileName = "files/part2.exe"
        rcoprocess.StartInfo.Arguments = "/try/1.wav"
        ' part2.exe on the whole 1.wav; a kill deletes /try/1.vag, which for a VAG pick is the
        ' copied clip.
        rcoprocess.Start()
        rcoprocess.WaitForExit(1000)
        If Not rcoprocess.HasExited Then
            rcoprocess.Kill()
            rcoprocess.WaitForExit()
            System.IO.File.Delete("/try/1.vag")
        End If
        rcoprocess.Close()


        ' Repeated creation of /try1 is harmless, and its rco survives from earlier runs.
        Me.CreateDirectory("/try1")

        ' 1_L.vag wins over 1.vag when both exist. If neither exists, this copy throws outside the
        ' Try, and the error is shown by BackgroundWorker2_RunWorkerCompleted.
        If System.IO.File.Exists("/try/1_L.vag") Then
            System.IO.File.Copy("/try/1_L.vag", "/try1/snd_decide.vag")
        Else
            System.IO.File.Copy("/try/1.vag", "/try1/snd_decide.vag")
        End If

        Try
            ' The tool is copied fresh for each run and deleted again in the cleanup below.
            System.IO.File.Copy("files/rcotool.exe", "/try1/rcotool.exe")
            ' The template is copied only when no working rco exists, so this run may change an
            ' rco already changed by other buttons.
            If Not System.IO.File.Exists("/try1/system_plugin.rco") Then
                System.IO.File.Copy(tfile, "/try1/system_plugin.rco")
            End If

            ChDir("/try1/")

            rcoprocess.StartInfo.UseShellExecute = False
            rcoprocess.StartInfo.CreateNoWindow = True
            rcoprocess.StartInfo.FileName = "rcotool"
            ' Runs in /try1, so both system_plugin.rco and the snd_decide resource's VAG are found
            ' by their bare names.
            rcoprocess.StartInfo.Arguments = "-r system_plugin.rco snd_decide"
            ' The backup is overwritten each run, so it always holds the rco as it was just before
            ' this rcotool run.
            System.IO.File.Copy("/try1/system_plugin.rco", "/try1/system_plugin.bak", True)
            rcoprocess.Start()
            rcoprocess.WaitForExit(1000)
            If Not rcoprocess.HasExited Then
                rcoprocess.Kill()
                rcoprocess.WaitForExit()
                ' On a kill the rco is restored from the backup, undoing any partial rewrite.
                System.IO.File.Copy("/try1/system_plugin.bak", "/try1/system_plugin.rco", True)
            End If
            rcoprocess.Close()
            ' The application folder becomes the current directory again so relative files/ paths
            ' work for later runs.
            ChDir(My.Application.Info.DirectoryPath)

            ' /try is removed whole; in /try1 only the rco and anything else not named here
            ' remain.
            DeleteDirectory("/try")
            If System.IO.File.Exists("/try1/snd_decide.vag") Then
                System.IO.File.Delete("/try1/snd_decide.vag")
            End If
            If System.IO.File.Exists("/try1/rcotool.exe") Then
                System.IO.File.Delete("/try1/rcotool.exe")
            End If
            System.IO.File.Delete("/try1/system_plugin.bak")
        Catch ex As Exception
            ' A failure here is reported on the worker thread, and
            ' BackgroundWorker2_RunWorkerCompleted then sees no error.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the UI thread after BackgroundWorker2_DoWork ends and restores the forms before
    ''' showing any error that escaped the worker.
    ''' </summary>
    Private Sub BackgroundWorker2_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker2.RunWorkerCompleted
        Form5.Close()
        Me.Show()
        If e.Error IsNot Nothing Then MessageBox.Show(e.Error.Message)
    End Sub

    ''' <summary>
    ''' Stages a clip for the snd_cancel slot and hands it to BackgroundWorker3, with the same tests
    ''' and staging as Button1_Click.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        Dim theDialog As OpenFileDialog = New OpenFileDialog()
        theDialog.InitialDirectory = "/"
        theDialog.Filter = "Wav files (*.wav)|*wav|Vag files (*.vag)|*vag"
        theDialog.RestoreDirectory = True

        ' Created even when the dialog is cancelled; Button10 and Button11 remove it later.
        CreateDirectory("/try")

        '    'find the file to add
        If theDialog.ShowDialog() = DialogResult.OK Then
            Try 'open the selected file
                Dim SourceFile As FileStream
                Dim CHECKfile As FileStream

                Dim bread As BinaryReader
                Dim bwrite As BinaryWriter

                Dim extension As String = Path.GetExtension(theDialog.FileName)

                ' The VAG branch starts BackgroundWorker3 before the forms are swapped; its
                ' completion handler only runs once this handler has returned.
                If (extension = ".vag") Then

                    System.IO.File.Copy(theDialog.FileName, "/try/1.vag")
                    BackgroundWorker3.RunWorkerAsync()
                    Form5.Show()
                    Me.Hide()
                    Exit Sub
                End If

                ' Header test at offset 52; 123.bin is reopened without truncation and overwritten
                ' at positions 0 to 3.
                SourceFile = New FileStream(theDialog.FileName, FileMode.Open, FileAccess.Read)
                CHECKfile = New FileStream("/try/123.bin", FileMode.OpenOrCreate, FileAccess.Write)
                bread = New BinaryReader(SourceFile)
                bwrite = New BinaryWriter(CHECKfile)
                Dim byteread(4) As Byte

                'Read the 4bytes requested
                SourceFile.Seek(52, SeekOrigin.Begin)
                SourceFile.Read(byteread, 0, 4)

                Dim i As Integer
                'write read bytes to file
                For i = 0 To 3
                    bwrite.Write(byteread(i))
                Next
                'cleanup
                bread.Close()
                bwrite.Close()
                SourceFile.Close()
                CHECKfile.Close()

                ' A match rejects the clip as compressed, and /try is cleared for the next pick.
                If FileCompare("/try/123.bin", check) Then

                    MessageBox.Show("This is a atrac3 wav file.please uncompress before trying again")
                    DeleteDirectory("/try")
                    Exit Sub

                End If
                ' Second header test at offset 36, written over the same four bytes of 123.bin.
                SourceFile = New FileStream(theDialog.FileName, FileMode.Open, FileAccess.Read)
                CHECKfile = New FileStream("/try/123.bin", FileMode.OpenOrCreate, FileAccess.Write)
                bread = New BinaryReader(SourceFile)
                bwrite = New BinaryWriter(CHECKfile)
                Dim byteread2(4) As Byte

                'Read the 4bytes requested
                SourceFile.Seek(36, SeekOrigin.Begin)
                SourceFile.Read(byteread2, 0, 4)

                Dim u As Integer
                'write read bytes to file
                For u = 0 To 3
                    bwrite.Write(byteread2(u))
                Next
                'cleanup
                bread.Close()
                bwrite.Close()
                SourceFile.Close()
                CHECKfile.Close()

                ' A match leaves 123.bin unchanged so the final comparison repeats it and accepts
                ' the clip.
                If FileCompare("/try/123.bin", check) Then

                Else 'open the selected file
                    ' Third header test at offset 50, overlapping the first test's bytes 52 and
                    ' 53.
                    SourceFile = New FileStream(theDialog.FileName, FileMode.Open, FileAccess.Read)
                    CHECKfile = New FileStream("/try/123.bin", FileMode.OpenOrCreate, FileAccess.Write)
                    bread = New BinaryReader(SourceFile)
                    bwrite = New BinaryWriter(CHECKfile)
                    Dim byteread3(4) As Byte

                    'Read the 4bytes requested
                    SourceFile.Seek(50, SeekOrigin.Begin)
                    SourceFile.Read(byteread3, 0, 4)

                    Dim x As Integer
                    'write read bytes to file
                    For x = 0 To 3
                        bwrite.Write(byteread3(x))
                    Next
                    'cleanup
                    bread.Close()
                    bwrite.Close()
                    SourceFile.Close()
                    CHECKfile.Close()
                End If
                ' A clip passes only without a match at offset 52 and with one at offset 36 or 50.
                If FileCompare("/try/123.bin", check) Then
                    Dim ab As FileStream
                    Dim reader As BinaryReader
                    Dim writer As BinaryWriter
                    Try
                        SourceFile = New FileStream(theDialog.FileName, FileMode.Open, FileAccess.Read)
                        ' The copy goes to the fixed name /try/1.wav, the path every DoWork passes
                        ' to part1.exe and part2.exe.
                        ab = New FileStream("/try/1.wav", FileMode.OpenOrCreate, FileAccess.ReadWrite)
                        reader = New BinaryReader(SourceFile)
                        writer = New BinaryWriter(ab)

                        ' Read Length bytes from the source starting from the current
                        ' position of the source, and write them to the dest file.
                        Dim xx As Integer
                        ' One ReadByte and one Write per byte of the clip, Length passes in all.
                        For xx = 0 To reader.BaseStream.Length - 1
                            Dim mb = reader.ReadByte()
                            writer.Write(mb)
                        Next

                        ' Clean up.
                        reader.Close()
                        writer.Close()
                        SourceFile.Close()
                        ab.Close()

                    Finally
                    End Try
                Else
                    MessageBox.Show("This is not a valid wav file")
                    DeleteDirectory("/try")
                    Exit Sub
                End If

                ' Reached after an accepted WAV has been copied; the worker takes over from here.
                Form5.Show()
                Me.Hide()
                BackgroundWorker3.RunWorkerAsync()
            Catch ex As Exception   'required to catch errors and prevent the program from cracking

                ' Errors during staging are shown and the form stays on screen.
                MessageBox.Show(ex.Message)

            End Try

        End If


    End Sub

    ''' <summary>
    ''' Builds the snd_cancel entry with the same tool sequence, one-second limits and backup
    ''' handling as BackgroundWorker1_DoWork.
    ''' </summary>
    Private Sub BackgroundWorker3_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker3.DoWork

        ' The chosen template is stored in the field tfile, so a later run with no radio button
        ' checked still finds this value.
        If RadioButton1.Checked = True Then
            tfile = "files/asprco.txt"
        ElseIf RadioButton2.Checked = True Then
            tfile = "files/asprco.txt"
        ElseIf RadioButton3.Checked = True Then
            tfile = "files/asprco.txt"
        ElseIf RadioButton4.Checked = True Then
            tfile = "files/bsprco.txt"
        ElseIf RadioButton5.Checked = True Then
            tfile = "files/csprco.txt"
        ElseIf RadioButton6.Checked = True Then
            tfile = "files/csprco.txt"
        ElseIf RadioButton7.Checked = True Then
            tfile = "files/csprco.txt"
        ElseIf RadioButton8.Checked = True Then
            tfile = "files/csprco.txt"
        ElseIf tfile Is Nothing Then
            MessageBox.Show("Please Select a firmware man")
            Exit Sub
        End If

        ' A new Process object per run; within the run the same object is started four times.
        Dim rcoprocess As New Process

        rcoprocess.StartInfo.UseShellExecute = False
        rcoprocess.StartInfo.CreateNoWindow = True
        rcoprocess.StartInfo.FileName = "files/part1.exe"
        rcoprocess.StartInfo.Arguments = "/try/1.wav"
        ' Start throws when files/part1.exe cannot be found relative to the current directory; the
        ' exception goes to BackgroundWorker3_RunWorkerCompleted.
        rcoprocess.Start()
        rcoprocess.WaitForExit(1000)
        If Not rcoprocess.HasExited Then
            rcoprocess.Kill()
            rcoprocess.WaitForExit()
            System.IO.File.Delete("/try/1_L.WAV")
        End If
        rcoprocess.Close()

        rcoprocess.StartInfo.UseShellExecute = False
        rcoprocess.StartInfo.CreateNoWindow = True
        rcoprocess.StartInfo.FileName = "files/part2.exe"
        ' The input is the _L file from part1.exe, or a missing path when part1.exe produced none.
        rcoprocess.StartInfo.Arguments = "/try/1_L.WAV"
        rcoprocess.Start()
        rcoprocess.WaitForExit(1000)
        If Not rcoprocess.HasExited Then
            rcoprocess.Kill()
            rcoprocess.WaitForExit()
            System.IO.File.Delete("/try/1_L.vag")
        End If
        rcoprocess.Close()


        rcoprocess.StartInfo.UseShellExecute = False
        rcoprocess.StartInfo.CreateNoWindow = True
        rcoprocess.StartInfo.FileName = "files/part2.exe"
        ' Second part2.exe run on 1.wav, giving the fallback 1.vag.
        rcoprocess.StartInfo.Arguments = "/try/1.wav"
        rcoprocess.Start()
        rcoprocess.WaitForExit(1000)
        If Not rcoprocess.HasExited Then
            rcoprocess.Kill()
            rcoprocess.WaitForExit()
            System.IO.File.Delete("/try/1.vag")
        End If
        rcoprocess.Close()


        ' /try1 keeps the working rco between runs.
        Me.CreateDirectory("/try1")

        ' Picks the clip for snd_cancel.vag: the converted _L VAG first, otherwise 1.vag from the
        ' converter or from a VAG pick.
        If System.IO.File.Exists("/try/1_L.vag") Then
            System.IO.File.Copy("/try/1_L.vag", "/try1/snd_cancel.vag")
        Else
            System.IO.File.Copy("/try/1.vag", "/try1/snd_cancel.vag")
        End If

        Try
            ' Copying rcotool.exe into /try1 lets the process start it by bare name once /try1 is
            ' the current directory.
            System.IO.File.Copy("files/rcotool.exe", "/try1/rcotool.exe")
            ' Only the first run since /try1 was cleared takes tfile's template.
            If Not System.IO.File.Exists("/try1/system_plugin.rco") Then
                System.IO.File.Copy(tfile, "/try1/system_plugin.rco")
            End If

            ' The directory change applies to the whole process, not just this thread.
            ChDir("/try1/")

            rcoprocess.StartInfo.UseShellExecute = False
            rcoprocess.StartInfo.CreateNoWindow = True
            ' The resource name snd_cancel matches the base name of the VAG copied into /try1.
            rcoprocess.StartInfo.FileName = "rcotool"
            rcoprocess.StartInfo.Arguments = "-r system_plugin.rco snd_cancel"
            ' The backup is made before the tool starts, so a cut-off run can be undone.
            System.IO.File.Copy("/try1/system_plugin.rco", "/try1/system_plugin.bak", True)
            rcoprocess.Start()
            rcoprocess.WaitForExit(1000)
            ' A kill restores the rco from system_plugin.bak with overwrite.
            If Not rcoprocess.HasExited Then
                rcoprocess.Kill()
                rcoprocess.WaitForExit()
                System.IO.File.Copy("/try1/system_plugin.bak", "/try1/system_plugin.rco", True)
            End If
            rcoprocess.Close()
            ' The application folder becomes the current directory again.
            ChDir(My.Application.Info.DirectoryPath)

            ' Removes /try and the per-run files in /try1, keeping the rco.
            DeleteDirectory("/try")
            If System.IO.File.Exists("/try1/snd_cancel.vag") Then
                System.IO.File.Delete("/try1/snd_cancel.vag")
            End If
            If System.IO.File.Exists("/try1/rcotool.exe") Then
                System.IO.File.Delete("/try1/rcotool.exe")
            End If
            System.IO.File.Delete("/try1/system_plugin.bak")
        Catch ex As Exception
            ' Errors here do not reach e.Error of RunWorkerCompleted.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Closes Form5 and shows this form after BackgroundWorker3 finishes, then reports an exception
    ''' that escaped its DoWork.
    ''' </summary>
    Private Sub BackgroundWorker3_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker3.RunWorkerCompleted
        Form5.Close()
        Me.Show()
        If e.Error IsNot Nothing Then MessageBox.Show(e.Error.Message)
    End Sub

    ''' <summary>
    ''' Stages a clip for the snd_category_decide slot and hands it to BackgroundWorker4, with the
    ''' same tests as Button1_Click.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        Dim theDialog As OpenFileDialog = New OpenFileDialog()
        theDialog.InitialDirectory = "/"
        theDialog.Filter = "Wav files (*.wav)|*wav|Vag files (*.vag)|*vag"
        theDialog.RestoreDirectory = True

        ' Made before the dialog, since both branches write into /try straight after it.
        CreateDirectory("/try")

        '    'find the file to add
        If theDialog.ShowDialog() = DialogResult.OK Then
            Try 'open the selected file
                Dim SourceFile As FileStream
                Dim CHECKfile As FileStream

                Dim bread As BinaryReader
                Dim bwrite As BinaryWriter

                Dim extension As String = Path.GetExtension(theDialog.FileName)

                ' A VAG skips the header tests; File.Copy throws if /try/1.vag is still there from
                ' an unfinished run.
                If (extension = ".vag") Then

                    System.IO.File.Copy(theDialog.FileName, "/try/1.vag")
                    BackgroundWorker4.RunWorkerAsync()
                    Form5.Show()
                    Me.Hide()
                    Exit Sub
                End If

                ' Offset 52 test; a short clip leaves zeros in the unread slots, which are written
                ' anyway.
                SourceFile = New FileStream(theDialog.FileName, FileMode.Open, FileAccess.Read)
                CHECKfile = New FileStream("/try/123.bin", FileMode.OpenOrCreate, FileAccess.Write)
                bread = New BinaryReader(SourceFile)
                bwrite = New BinaryWriter(CHECKfile)
                Dim byteread(4) As Byte

                'Read the 4bytes requested
                SourceFile.Seek(52, SeekOrigin.Begin)
                SourceFile.Read(byteread, 0, 4)

                Dim i As Integer
                'write read bytes to file
                For i = 0 To 3
                    bwrite.Write(byteread(i))
                Next
                'cleanup
                bread.Close()
                bwrite.Close()
                SourceFile.Close()
                CHECKfile.Close()

                ' A match rejects the clip and deletes /try before returning.
                If FileCompare("/try/123.bin", check) Then

                    MessageBox.Show("This is a atrac3 wav file.please uncompress before trying again")
                    DeleteDirectory("/try")
                    Exit Sub

                End If
                ' Offset 36 test over the same four bytes of 123.bin.
                SourceFile = New FileStream(theDialog.FileName, FileMode.Open, FileAccess.Read)
                CHECKfile = New FileStream("/try/123.bin", FileMode.OpenOrCreate, FileAccess.Write)
                bread = New BinaryReader(SourceFile)
                bwrite = New BinaryWriter(CHECKfile)
                Dim byteread2(4) As Byte

                'Read the 4bytes requested
                SourceFile.Seek(36, SeekOrigin.Begin)
                SourceFile.Read(byteread2, 0, 4)

                Dim u As Integer
                'write read bytes to file
                For u = 0 To 3
                    bwrite.Write(byteread2(u))
                Next
                'cleanup
                bread.Close()
                bwrite.Close()
                SourceFile.Close()
                CHECKfile.Close()

                ' On a match 123.bin keeps bytes 36 to 39 and the final If accepts the clip.
                If FileCompare("/try/123.bin", check) Then

                Else 'open the selected file
                    ' Offset 50 test, done only after a mismatch at offset 36.
                    SourceFile = New FileStream(theDialog.FileName, FileMode.Open, FileAccess.Read)
                    CHECKfile = New FileStream("/try/123.bin", FileMode.OpenOrCreate, FileAccess.Write)
                    bread = New BinaryReader(SourceFile)
                    bwrite = New BinaryWriter(CHECKfile)
                    Dim byteread3(4) As Byte

                    'Read the 4bytes requested
                    SourceFile.Seek(50, SeekOrigin.Begin)
                    SourceFile.Read(byteread3, 0, 4)

                    Dim x As Integer
                    'write read bytes to file
                    For x = 0 To 3
                        bwrite.Write(byteread3(x))
                    Next
                    'cleanup
                    bread.Close()
                    bwrite.Close()
                    SourceFile.Close()
                    CHECKfile.Close()
                End If
                ' Final decision on whatever four bytes 123.bin now holds, from offset 36 on a
                ' match there, or from offset 50 otherwise.
                If FileCompare("/try/123.bin", check) Then
                    Dim ab As FileStream
                    Dim reader As BinaryReader
                    Dim writer As BinaryWriter
                    Try
                        SourceFile = New FileStream(theDialog.FileName, FileMode.Open, FileAccess.Read)
                        ' The copy is opened ReadWrite with OpenOrCreate and filled from position
                        ' 0.
                        ab = New FileStream("/try/1.wav", FileMode.OpenOrCreate, FileAccess.ReadWrite)
                        reader = New BinaryReader(SourceFile)
                        writer = New BinaryWriter(ab)

                        ' Read Length bytes from the source starting from the current
                        ' position of the source, and write them to the dest file.
                        Dim xx As Integer
                        ' Length passes over the clip, one byte each, starting where the stream
                        ' was opened.
                        For xx = 0 To reader.BaseStream.Length - 1
                            Dim mb = reader.ReadByte()
                            writer.Write(mb)
                        Next

                        ' Clean up.
                        reader.Close()
                        writer.Close()
                        SourceFile.Close()
                        ab.Close()

                    Finally
                    End Try
                Else
                    MessageBox.Show("This is not a valid wav file")
                    DeleteDirectory("/try")
                    Exit Sub
                End If

                ' Forms are swapped before BackgroundWorker4 starts.
                Form5.Show()
                Me.Hide()
                BackgroundWorker4.RunWorkerAsync()
            Catch ex As Exception   'required to catch errors and prevent the program from cracking

                ' Staging errors are shown here, on the UI thread.
                MessageBox.Show(ex.Message)

            End Try

        End If


    End Sub

    ''' <summary>
    ''' Builds the snd_category_decide entry through part1.exe, part2.exe and rcotool, with the same
    ''' one-second limits and cleanup as BackgroundWorker1_DoWork.
    ''' </summary>
    Private Sub BackgroundWorker4_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker4.DoWork

        ' Radio buttons 1 to 3 give asprco.txt, 4 gives bsprco.txt, 5 to 8 give csprco.txt.
        If RadioButton1.Checked = True Then
            tfile = "files/asprco.txt"
        ElseIf RadioButton2.Checked = True Then
            tfile = "files/asprco.txt"
        ElseIf RadioButton3.Checked = True Then
            tfile = "files/asprco.txt"
        ElseIf RadioButton4.Checked = True Then
            tfile = "files/bsprco.txt"
        ElseIf RadioButton5.Checked = True Then
            tfile = "files/csprco.txt"
        ElseIf RadioButton6.Checked = True Then
            tfile = "files/csprco.txt"
        ElseIf RadioButton7.Checked = True Then
            tfile = "files/csprco.txt"
        ElseIf RadioButton8.Checked = True Then
            tfile = "files/csprco.txt"
        ElseIf tfile Is Nothing Then
            MessageBox.Show("Please Select a firmware man")
            Exit Sub
        End If

        Dim rcoprocess As New Process

        rcoprocess.StartInfo.UseShellExecute = False
        rcoprocess.StartInfo.CreateNoWindow = True
        rcoprocess.StartInfo.FileName = "files/part1.exe"
        rcoprocess.StartInfo.Arguments = "/try/1.wav"
        ' Tools run with hidden windows; the one-second wait bounds each step.
        rcoprocess.Start()
        rcoprocess.WaitForExit(1000)
        If Not rcoprocess.HasExited Then
            rcoprocess.Kill()
            rcoprocess.WaitForExit()
            System.IO.File.Delete("/try/1_L.WAV")
        End If
        rcoprocess.Close()

        rcoprocess.StartInfo.UseShellExecute = False
        rcoprocess.StartInfo.CreateNoWindow = True
        rcoprocess.StartInfo.FileName = "files/part2.exe"
        ' part2.exe on the _L file, whose VAG is preferred below.
        rcoprocess.StartInfo.Arguments = "/try/1_L.WAV"
        rcoprocess.Start()
        rcoprocess.WaitForExit(1000)
        If Not rcoprocess.HasExited Then
            rcoprocess.Kill()
            rcoprocess.WaitForExit()
            System.IO.File.Delete("/try/1_L.vag")
        End If
        rcoprocess.Close()


        rcoprocess.StartInfo.UseShellExecute = False
        rcoprocess.StartInfo.CreateNoWindow = True
        rcoprocess.StartInfo.FileName = "files/part2.exe"
        ' part2.exe on 1.wav; for a VAG pick this input is missing and only the copied 1.vag
        ' remains.
        rcoprocess.StartInfo.Arguments = "/try/1.wav"
        rcoprocess.Start()
        rcoprocess.WaitForExit(1000)
        If Not rcoprocess.HasExited Then
            rcoprocess.Kill()
            rcoprocess.WaitForExit()
            System.IO.File.Delete("/try/1.vag")
        End If
        rcoprocess.Close()


        Me.CreateDirectory("/try1")

        ' The clip becomes snd_category_decide.vag in /try1, named like the resource given to
        ' rcotool.
        If System.IO.File.Exists("/try/1_L.vag") Then
            System.IO.File.Copy("/try/1_L.vag", "/try1/snd_category_decide.vag")
        Else
            System.IO.File.Copy("/try/1.vag", "/try1/snd_category_decide.vag")
        End If

        Try
            ' rcotool.exe is placed next to the rco and removed again in the cleanup.
            System.IO.File.Copy("files/rcotool.exe", "/try1/rcotool.exe")
            ' Copies the template only when no working rco exists yet.
            If Not System.IO.File.Exists("/try1/system_plugin.rco") Then
                System.IO.File.Copy(tfile, "/try1/system_plugin.rco")
            End If

            ' rcotool is started from inside /try1, so its relative names point there.
            ChDir("/try1/")

            rcoprocess.StartInfo.UseShellExecute = False
            rcoprocess.StartInfo.CreateNoWindow = True
            rcoprocess.StartInfo.FileName = "rcotool"
            ' The arguments name the rco and the snd_category_decide resource.
            rcoprocess.StartInfo.Arguments = "-r system_plugin.rco snd_category_decide"
            ' Backup first, so a killed rcotool can be undone.
            System.IO.File.Copy("/try1/system_plugin.rco", "/try1/system_plugin.bak", True)
            rcoprocess.Start()
            rcoprocess.WaitForExit(1000)
            If Not rcoprocess.HasExited Then
                rcoprocess.Kill()
                rcoprocess.WaitForExit()
                ' Restores the rco from the backup after a kill.
                System.IO.File.Copy("/try1/system_plugin.bak", "/try1/system_plugin.rco", True)
            End If
            rcoprocess.Close()
            ' Restores the application folder as current directory.
            ChDir(My.Application.Info.DirectoryPath)

            ' Removes /try and the per-run copies in /try1.
            DeleteDirectory("/try")
            If System.IO.File.Exists("/try1/snd_category_decide.vag") Then
                System.IO.File.Delete("/try1/snd_category_decide.vag")
            End If
            If System.IO.File.Exists("/try1/rcotool.exe") Then
                System.IO.File.Delete("/try1/rcotool.exe")
            End If
            System.IO.File.Delete("/try1/system_plugin.bak")
        Catch ex As Exception
            ' Reported on the worker thread; RunWorkerCompleted gets no error for it.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Restores the forms after BackgroundWorker4 and reports any exception that escaped its
    ''' DoWork.
    ''' </summary>
    Private Sub BackgroundWorker4_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker4.RunWorkerCompleted
        Form5.Close()
        Me.Show()
        If e.Error IsNot Nothing Then MessageBox.Show(e.Error.Message)
    End Sub

    ''' <summary>
    ''' Stages a clip for the snd_option slot and hands it to BackgroundWorker5, with the same tests
    ''' as Button1_Click.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        Dim theDialog As OpenFileDialog = New OpenFileDialog()
        theDialog.InitialDirectory = "/"
        theDialog.Filter = "Wav files (*.wav)|*wav|Vag files (*.vag)|*vag"
        theDialog.RestoreDirectory = True

        ' Created before the dialog; left empty if the user cancels.
        CreateDirectory("/try")

        '    'find the file to add
        If theDialog.ShowDialog() = DialogResult.OK Then
            Try 'open the selected file
                Dim SourceFile As FileStream
                Dim CHECKfile As FileStream

                Dim bread As BinaryReader
                Dim bwrite As BinaryWriter

                Dim extension As String = Path.GetExtension(theDialog.FileName)

                ' A VAG is copied to /try/1.vag and passed on unchanged.
                If (extension = ".vag") Then

                    System.IO.File.Copy(theDialog.FileName, "/try/1.vag")
                    BackgroundWorker5.RunWorkerAsync()
                    Form5.Show()
                    Me.Hide()
                    Exit Sub
                End If

                ' Offset 52 test, compared with check through 123.bin.
                SourceFile = New FileStream(theDialog.FileName, FileMode.Open, FileAccess.Read)
                CHECKfile = New FileStream("/try/123.bin", FileMode.OpenOrCreate, FileAccess.Write)
                bread = New BinaryReader(SourceFile)
                bwrite = New BinaryWriter(CHECKfile)
                Dim byteread(4) As Byte

                'Read the 4bytes requested
                SourceFile.Seek(52, SeekOrigin.Begin)
                SourceFile.Read(byteread, 0, 4)

                Dim i As Integer
                'write read bytes to file
                For i = 0 To 3
                    bwrite.Write(byteread(i))
                Next
                'cleanup
                bread.Close()
                bwrite.Close()
                SourceFile.Close()
                CHECKfile.Close()

                ' A match at offset 52 stops the run before any copy to 1.wav.
                If FileCompare("/try/123.bin", check) Then

                    MessageBox.Show("This is a atrac3 wav file.please uncompress before trying again")
                    DeleteDirectory("/try")
                    Exit Sub

                End If
                ' Offset 36 test, replacing the bytes in 123.bin.
                SourceFile = New FileStream(theDialog.FileName, FileMode.Open, FileAccess.Read)
                CHECKfile = New FileStream("/try/123.bin", FileMode.OpenOrCreate, FileAccess.Write)
                bread = New BinaryReader(SourceFile)
                bwrite = New BinaryWriter(CHECKfile)
                Dim byteread2(4) As Byte

                'Read the 4bytes requested
                SourceFile.Seek(36, SeekOrigin.Begin)
                SourceFile.Read(byteread2, 0, 4)

                Dim u As Integer
                'write read bytes to file
                For u = 0 To 3
                    bwrite.Write(byteread2(u))
                Next
                'cleanup
                bread.Close()
                bwrite.Close()
                SourceFile.Close()
                CHECKfile.Close()

                ' A match here carries over unchanged to the final comparison.
                If FileCompare("/try/123.bin", check) Then

                Else 'open the selected file
                    ' Offset 50 test, only after offset 36 failed.
                    SourceFile = New FileStream(theDialog.FileName, FileMode.Open, FileAccess.Read)
                    CHECKfile = New FileStream("/try/123.bin", FileMode.OpenOrCreate, FileAccess.Write)
                    bread = New BinaryReader(SourceFile)
                    bwrite = New BinaryWriter(CHECKfile)
                    Dim byteread3(4) As Byte

                    'Read the 4bytes requested
                    SourceFile.Seek(50, SeekOrigin.Begin)
                    SourceFile.Read(byteread3, 0, 4)

                    Dim x As Integer
                    'write read bytes to file
                    For x = 0 To 3
                        bwrite.Write(byteread3(x))
                    Next
                    'cleanup
                    bread.Close()
                    bwrite.Close()
                    SourceFile.Close()
                    CHECKfile.Close()
                End If
                ' Accepts the clip when offset 36 or 50 matched.
                If FileCompare("/try/123.bin", check) Then
                    Dim ab As FileStream
                    Dim reader As BinaryReader
                    Dim writer As BinaryWriter
                    Try
                        SourceFile = New FileStream(theDialog.FileName, FileMode.Open, FileAccess.Read)
                        ' The whole clip is written to /try/1.wav for the converters.
                        ab = New FileStream("/try/1.wav", FileMode.OpenOrCreate, FileAccess.ReadWrite)
                        reader = New BinaryReader(SourceFile)
                        writer = New BinaryWriter(ab)

                        ' Read Length bytes from the source starting from the current
                        ' position of the source, and write them to the dest file.
                        Dim xx As Integer
                        ' Copies every byte, Length iterations in all.
                        For xx = 0 To reader.BaseStream.Length - 1
                            Dim mb = reader.ReadByte()
                            writer.Write(mb)
                        Next

                        ' Clean up.
                        reader.Close()
                        writer.Close()
                        SourceFile.Close()
                        ab.Close()

                    Finally
                    End Try
                Else
                    MessageBox.Show("This is not a valid wav file")
                    DeleteDirectory("/try")
                    Exit Sub
                End If

                ' The worker starts after an accepted WAV is in place.
                Form5.Show()
                Me.Hide()
                BackgroundWorker5.RunWorkerAsync()
            Catch ex As Exception   'required to catch errors and prevent the program from cracking

                ' Staging errors end here; /try keeps whatever was already copied into it.
                MessageBox.Show(ex.Message)

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Builds the snd_option entry with the same sequence as BackgroundWorker1_DoWork.
    ''' </summary>
    Private Sub BackgroundWorker5_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker5.DoWork

        ' The first checked radio button sets tfile; later ones are not looked at.
        If RadioButton1.Checked = True Then
            tfile = "files/asprco.txt"
        ElseIf RadioButton2.Checked = True Then
            tfile = "files/asprco.txt"
        ElseIf RadioButton3.Checked = True Then
            tfile = "files/asprco.txt"
        ElseIf RadioButton4.Checked = True Then
            tfile = "files/bsprco.txt"
        ElseIf RadioButton5.Checked = True Then
            tfile = "files/csprco.txt"
        ElseIf RadioButton6.Checked = True Then
            tfile = "files/csprco.txt"
        ElseIf RadioButton7.Checked = True Then
            tfile = "files/csprco.txt"
        ElseIf RadioButton8.Checked = True Then
            tfile = "files/csprco.txt"
        ElseIf tfile Is Nothing Then
            MessageBox.Show("Please Select a firmware man")
            Exit Sub
        End If

        Dim rcoprocess As New Process

        rcoprocess.StartInfo.UseShellExecute = False
        rcoprocess.StartInfo.CreateNoWindow = True
        rcoprocess.StartInfo.FileName = "files/part1.exe"
        rcoprocess.StartInfo.Arguments = "/try/1.wav"
        ' part1.exe gets one second on /try/1.wav before it is killed.
        rcoprocess.Start()
        rcoprocess.WaitForExit(1000)
        If Not rcoprocess.HasExited Then
            rcoprocess.Kill()
            rcoprocess.WaitForExit()
            System.IO.File.Delete("/try/1_L.WAV")
        End If
        rcoprocess.Close()

        rcoprocess.StartInfo.UseShellExecute = False
        rcoprocess.StartInfo.CreateNoWindow = True
        rcoprocess.StartInfo.FileName = "files/part2.exe"
        rcoprocess.StartInfo.Arguments = "/try/1_L.WAV"
        ' part2.exe on the _L file; a kill removes /try/1_L.vag.
        rcoprocess.Start()
        rcoprocess.WaitForExit(1000)
        If Not rcoprocess.HasExited Then
            rcoprocess.Kill()
            rcoprocess.WaitForExit()
            System.IO.File.Delete("/try/1_L.vag")
        End If
        rcoprocess.Close()


        rcoprocess.StartInfo.UseShellExecute = False
        rcoprocess.StartInfo.CreateNoWindow = True
        rcoprocess.StartInfo.FileName = "files/part2.exe"
        rcoprocess.StartInfo.Arguments = "/try/1.wav"
        ' part2.exe on 1.wav; a kill removes /try/1.vag.
        rcoprocess.Start()
        rcoprocess.WaitForExit(1000)
        If Not rcoprocess.HasExited Then
            rcoprocess.Kill()
            rcoprocess.WaitForExit()
            System.IO.File.Delete("/try/1.vag")
        End If
        rcoprocess.Close()


        Me.CreateDirectory("/try1")

        ' The _L VAG wins; otherwise 1.vag is used, and a missing 1.vag throws outside the Try.
        If System.IO.File.Exists("/try/1_L.vag") Then
            System.IO.File.Copy("/try/1_L.vag", "/try1/snd_option.vag")
        Else
            System.IO.File.Copy("/try/1.vag", "/try1/snd_option.vag")
        End If

        Try
            ' Tool copy next to the rco, deleted again in the cleanup.
            System.IO.File.Copy("files/rcotool.exe", "/try1/rcotool.exe")
            ' The template is used only when /try1 has no rco yet.
            If Not System.IO.File.Exists("/try1/system_plugin.rco") Then
                System.IO.File.Copy(tfile, "/try1/system_plugin.rco")
            End If

            ' Current directory becomes /try1 for the rcotool run.
            ChDir("/try1/")

            rcoprocess.StartInfo.UseShellExecute = False
            rcoprocess.StartInfo.CreateNoWindow = True
            rcoprocess.StartInfo.FileName = "rcotool"
            ' The arguments name the rco and the snd_option resource.
            rcoprocess.StartInfo.Arguments = "-r system_plugin.rco snd_option"
            ' The backup holds the rco from just before this run.
            System.IO.File.Copy("/try1/system_plugin.rco", "/try1/system_plugin.bak", True)
            rcoprocess.Start()
            rcoprocess.WaitForExit(1000)
            If Not rcoprocess.HasExited Then
                rcoprocess.Kill()
                rcoprocess.WaitForExit()
                ' A kill restores the rco from the backup.
                System.IO.File.Copy("/try1/system_plugin.bak", "/try1/system_plugin.rco", True)
            End If
            rcoprocess.Close()
            ' Back to the application folder so relative files/ paths resolve.
            ChDir(My.Application.Info.DirectoryPath)

            ' Per-run cleanup, keeping the working rco in /try1.
            DeleteDirectory("/try")
            If System.IO.File.Exists("/try1/snd_option.vag") Then
                System.IO.File.Delete("/try1/snd_option.vag")
            End If
            If System.IO.File.Exists("/try1/rcotool.exe") Then
                System.IO.File.Delete("/try1/rcotool.exe")
            End If
            System.IO.File.Delete("/try1/system_plugin.bak")
        Catch ex As Exception
            ' Errors from the Try are shown on the worker thread.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Restores the forms after BackgroundWorker5 ends and reports any exception that escaped its
    ''' DoWork.
    ''' </summary>
    Private Sub BackgroundWorker5_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker5.RunWorkerCompleted
        Form5.Close()
        Me.Show()
        If e.Error IsNot Nothing Then MessageBox.Show(e.Error.Message)
    End Sub

    ''' <summary>
    ''' Stages a clip for the snd_error slot and hands it to BackgroundWorker6, with the same tests
    ''' as Button1_Click.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click

        Dim theDialog As OpenFileDialog = New OpenFileDialog()
        theDialog.InitialDirectory = "/"
        theDialog.Filter = "Wav files (*.wav)|*wav|Vag files (*.vag)|*vag"
        theDialog.RestoreDirectory = True

        ' /try is needed by both branches below.
        CreateDirectory("/try")

        '    'find the file to add
        If theDialog.ShowDialog() = DialogResult.OK Then
            Try 'open the selected file
                Dim SourceFile As FileStream
                Dim CHECKfile As FileStream

                Dim bread As BinaryReader
                Dim bwrite As BinaryWriter

                Dim extension As String = Path.GetExtension(theDialog.FileName)

                ' VAG picks skip the header tests and go straight to BackgroundWorker6.
                If (extension = ".vag") Then

                    System.IO.File.Copy(theDialog.FileName, "/try/1.vag")
                    BackgroundWorker6.RunWorkerAsync()
                    Form5.Show()
                    Me.Hide()
                    Exit Sub
                End If

                ' Offset 52 test; a match rejects the clip.
                SourceFile = New FileStream(theDialog.FileName, FileMode.Open, FileAccess.Read)
                CHECKfile = New FileStream("/try/123.bin", FileMode.OpenOrCreate, FileAccess.Write)
                bread = New BinaryReader(SourceFile)
                bwrite = New BinaryWriter(CHECKfile)
                Dim byteread(4) As Byte

                'Read the 4bytes requested
                SourceFile.Seek(52, SeekOrigin.Begin)
                SourceFile.Read(byteread, 0, 4)

                Dim i As Integer
                'write read bytes to file
                For i = 0 To 3
                    bwrite.Write(byteread(i))
                Next
                'cleanup
                bread.Close()
                bwrite.Close()
                SourceFile.Close()
                CHECKfile.Close()

                ' Rejection deletes /try and returns with the form still shown.
                If FileCompare("/try/123.bin", check) Then

                    MessageBox.Show("This is a atrac3 wav file.please uncompress before trying again")
                    DeleteDirectory("/try")
                    Exit Sub

                End If
                ' Offset 36 test over the same four bytes.
                SourceFile = New FileStream(theDialog.FileName, FileMode.Open, FileAccess.Read)
                CHECKfile = New FileStream("/try/123.bin", FileMode.OpenOrCreate, FileAccess.Write)
                bread = New BinaryReader(SourceFile)
                bwrite = New BinaryWriter(CHECKfile)
                Dim byteread2(4) As Byte

                'Read the 4bytes requested
                SourceFile.Seek(36, SeekOrigin.Begin)
                SourceFile.Read(byteread2, 0, 4)

                Dim u As Integer
                'write read bytes to file
                For u = 0 To 3
                    bwrite.Write(byteread2(u))
                Next
                'cleanup
                bread.Close()
                bwrite.Close()
                SourceFile.Close()
                CHECKfile.Close()

                ' A match leaves 123.bin holding bytes 36 to 39 for the final comparison.
                If FileCompare("/try/123.bin", check) Then

                Else 'open the selected file
                    ' Offset 50 test after a mismatch at 36.
                    SourceFile = New FileStream(theDialog.FileName, FileMode.Open, FileAccess.Read)
                    CHECKfile = New FileStream("/try/123.bin", FileMode.OpenOrCreate, FileAccess.Write)
                    bread = New BinaryReader(SourceFile)
                    bwrite = New BinaryWriter(CHECKfile)
                    Dim byteread3(4) As Byte

                    'Read the 4bytes requested
                    SourceFile.Seek(50, SeekOrigin.Begin)
                    SourceFile.Read(byteread3, 0, 4)

                    Dim x As Integer
                    'write read bytes to file
                    For x = 0 To 3
                        bwrite.Write(byteread3(x))
                    Next
                    'cleanup
                    bread.Close()
                    bwrite.Close()
                    SourceFile.Close()
                    CHECKfile.Close()
                End If
                ' No match at 52 and a match at 36 or 50 accepts the clip.
                If FileCompare("/try/123.bin", check) Then
                    Dim ab As FileStream
                    Dim reader As BinaryReader
                    Dim writer As BinaryWriter
                    Try
                        SourceFile = New FileStream(theDialog.FileName, FileMode.Open, FileAccess.Read)
                        ' The whole clip goes to /try/1.wav.
                        ab = New FileStream("/try/1.wav", FileMode.OpenOrCreate, FileAccess.ReadWrite)
                        reader = New BinaryReader(SourceFile)
                        writer = New BinaryWriter(ab)

                        ' Read Length bytes from the source starting from the current
                        ' position of the source, and write them to the dest file.
                        Dim xx As Integer
                        ' Byte-by-byte copy, Length iterations.
                        For xx = 0 To reader.BaseStream.Length - 1
                            Dim mb = reader.ReadByte()
                            writer.Write(mb)
                        Next

                        ' Clean up.
                        reader.Close()
                        writer.Close()
                        SourceFile.Close()
                        ab.Close()

                    Finally
                    End Try
                Else
                    MessageBox.Show("This is not a valid wav file")
                    DeleteDirectory("/try")
                    Exit Sub
                End If

                ' Forms are swapped, then BackgroundWorker6 starts.
                Form5.Show()
                Me.Hide()
                BackgroundWorker6.RunWorkerAsync()
            Catch ex As Exception   'required to catch errors and prevent the program from cracking

                ' Staging errors are shown on the UI thread.
                MessageBox.Show(ex.Message)

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Builds the snd_error entry with the same tool sequence as BackgroundWorker1_DoWork.
    ''' </summary>
    Private Sub BackgroundWorker6_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker6.DoWork

        ' Template choice; an unchecked set keeps the earlier tfile.
        If RadioButton1.Checked = True Then
            tfile = "files/asprco.txt"
        ElseIf RadioButton2.Checked = True Then
            tfile = "files/asprco.txt"
        ElseIf RadioButton3.Checked = True Then
            tfile = "files/asprco.txt"
        ElseIf RadioButton4.Checked = True Then
            tfile = "files/bsprco.txt"
        ElseIf RadioButton5.Checked = True Then
            tfile = "files/csprco.txt"
        ElseIf RadioButton6.Checked = True Then
            tfile = "files/csprco.txt"
        ElseIf RadioButton7.Checked = True Then
            tfile = "files/csprco.txt"
        ElseIf RadioButton8.Checked = True Then
            tfile = "files/csprco.txt"
        ElseIf tfile Is Nothing Then
            MessageBox.Show("Please Select a firmware man")
            Exit Sub
        End If

        Dim rcoprocess As New Process

        rcoprocess.StartInfo.UseShellExecute = False
        rcoprocess.StartInfo.CreateNoWindow = True
        rcoprocess.StartInfo.FileName = "files/part1.exe"
        rcoprocess.StartInfo.Arguments = "/try/1.wav"
        ' part1.exe is started with 1.wav and bounded to one second.
        rcoprocess.Start()
        rcoprocess.WaitForExit(1000)
        If Not rcoprocess.HasExited Then
            rcoprocess.Kill()
            rcoprocess.WaitForExit()
            System.IO.File.Delete("/try/1_L.WAV")
        End If
        rcoprocess.Close()

        rcoprocess.StartInfo.UseShellExecute = False
        rcoprocess.StartInfo.CreateNoWindow = True
        rcoprocess.StartInfo.FileName = "files/part2.exe"
        rcoprocess.StartInfo.Arguments = "/try/1_L.WAV"
        ' part2.exe on the _L file, a kill deleting its VAG.
        rcoprocess.Start()
        rcoprocess.WaitForExit(1000)
        If Not rcoprocess.HasExited Then
            rcoprocess.Kill()
            rcoprocess.WaitForExit()
            System.IO.File.Delete("/try/1_L.vag")
        End If
        rcoprocess.Close()


        rcoprocess.StartInfo.UseShellExecute = False
        rcoprocess.StartInfo.CreateNoWindow = True
        rcoprocess.StartInfo.FileName = "files/part2.exe"
        rcoprocess.StartInfo.Arguments = "/try/1.wav"
        ' part2.exe on 1.wav, a kill deleting 1.vag.
        rcoprocess.Start()
        rcoprocess.WaitForExit(1000)
        If Not rcoprocess.HasExited Then
            rcoprocess.Kill()
            rcoprocess.WaitForExit()
            System.IO.File.Delete("/try/1.vag")
        End If
        rcoprocess.Close()


        Me.CreateDirectory("/try1")

        ' The clip is copied as snd_error.vag, preferring the _L VAG.
        If System.IO.File.Exists("/try/1_L.vag") Then
            System.IO.File.Copy("/try/1_L.vag", "/try1/snd_error.vag")
        Else
            System.IO.File.Copy("/try/1.vag", "/try1/snd_error.vag")
        End If

        Try
            ' rcotool.exe is copied into /try1 for a bare-name start.
            System.IO.File.Copy("files/rcotool.exe", "/try1/rcotool.exe")
            ' The template is copied only for a fresh /try1.
            If Not System.IO.File.Exists("/try1/system_plugin.rco") Then
                System.IO.File.Copy(tfile, "/try1/system_plugin.rco")
            End If

            ' rcotool runs with /try1 as the current directory.
            ChDir("/try1/")

            rcoprocess.StartInfo.UseShellExecute = False
            rcoprocess.StartInfo.CreateNoWindow = True
            rcoprocess.StartInfo.FileName = "rcotool"
            ' The arguments name the rco and the snd_error resource.
            rcoprocess.StartInfo.Arguments = "-r system_plugin.rco snd_error"
            ' The backup is taken just before rcotool starts.
            System.IO.File.Copy("/try1/system_plugin.rco", "/try1/system_plugin.bak", True)
            rcoprocess.Start()
            rcoprocess.WaitForExit(1000)
            If Not rcoprocess.HasExited Then
                rcoprocess.Kill()
                rcoprocess.WaitForExit()
                ' A kill restores the backup over the rco.
                System.IO.File.Copy("/try1/system_plugin.bak", "/try1/system_plugin.rco", True)
            End If
            rcoprocess.Close()
            ' Restores the application folder as current directory.
            ChDir(My.Application.Info.DirectoryPath)

            ' Removes /try and the per-run files in /try1.
            DeleteDirectory("/try")
            If System.IO.File.Exists("/try1/snd_error.vag") Then
                System.IO.File.Delete("/try1/snd_error.vag")
            End If
            If System.IO.File.Exists("/try1/rcotool.exe") Then
                System.IO.File.Delete("/try1/rcotool.exe")
            End If
            System.IO.File.Delete("/try1/system_plugin.bak")
        Catch ex As Exception
            ' Errors inside the Try are shown here and not passed on.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Restores the forms after BackgroundWorker6 and reports any exception that escaped its
    ''' DoWork.
    ''' </summary>
    Private Sub BackgroundWorker6_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker6.RunWorkerCompleted
        Form5.Close()
        Me.Show()
        If e.Error IsNot Nothing Then MessageBox.Show(e.Error.Message)
    End Sub

    ''' <summary>
    ''' Stages a clip for the snd_system_ok slot and hands it to BackgroundWorker7, with the same
    ''' tests as Button1_Click.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click

        Dim theDialog As OpenFileDialog = New OpenFileDialog()
        theDialog.InitialDirectory = "/"
        theDialog.Filter = "Wav files (*.wav)|*wav|Vag files (*.vag)|*vag"
        theDialog.RestoreDirectory = True

        ' Made before the dialog so the branches below can write into it.
        CreateDirectory("/try")

        '    'find the file to add
        If theDialog.ShowDialog() = DialogResult.OK Then
            Try 'open the selected file
                Dim SourceFile As FileStream
                Dim CHECKfile As FileStream

                Dim bread As BinaryReader
                Dim bwrite As BinaryWriter

                Dim extension As String = Path.GetExtension(theDialog.FileName)

                ' A VAG is passed to BackgroundWorker7 as /try/1.vag.
                If (extension = ".vag") Then

                    System.IO.File.Copy(theDialog.FileName, "/try/1.vag")
                    BackgroundWorker7.RunWorkerAsync()
                    Form5.Show()
                    Me.Hide()
                    Exit Sub
                End If

                ' Offset 52 test through 123.bin.
                SourceFile = New FileStream(theDialog.FileName, FileMode.Open, FileAccess.Read)
                CHECKfile = New FileStream("/try/123.bin", FileMode.OpenOrCreate, FileAccess.Write)
                bread = New BinaryReader(SourceFile)
                bwrite = New BinaryWriter(CHECKfile)
                Dim byteread(4) As Byte

                'Read the 4bytes requested
                SourceFile.Seek(52, SeekOrigin.Begin)
                SourceFile.Read(byteread, 0, 4)

                Dim i As Integer
                'write read bytes to file
                For i = 0 To 3
                    bwrite.Write(byteread(i))
                Next
                'cleanup
                bread.Close()
                bwrite.Close()
                SourceFile.Close()
                CHECKfile.Close()

                ' A match rejects the clip and clears /try.
                If FileCompare("/try/123.bin", check) Then

                    MessageBox.Show("This is a atrac3 wav file.please uncompress before trying again")
                    DeleteDirectory("/try")
                    Exit Sub

                End If
                ' Offset 36 test.
                SourceFile = New FileStream(theDialog.FileName, FileMode.Open, FileAccess.Read)
                CHECKfile = New FileStream("/try/123.bin", FileMode.OpenOrCreate, FileAccess.Write)
                bread = New BinaryReader(SourceFile)
                bwrite = New BinaryWriter(CHECKfile)
                Dim byteread2(4) As Byte

                'Read the 4bytes requested
                SourceFile.Seek(36, SeekOrigin.Begin)
                SourceFile.Read(byteread2, 0, 4)

                Dim u As Integer
                'write read bytes to file
                For u = 0 To 3
                    bwrite.Write(byteread2(u))
                Next
                'cleanup
                bread.Close()
                bwrite.Close()
                SourceFile.Close()
                CHECKfile.Close()

                ' A match keeps 123.bin for the final comparison.
                If FileCompare("/try/123.bin", check) Then

                Else 'open the selected file
                    ' Offset 50 test after a mismatch at 36.
                    SourceFile = New FileStream(theDialog.FileName, FileMode.Open, FileAccess.Read)
                    CHECKfile = New FileStream("/try/123.bin", FileMode.OpenOrCreate, FileAccess.Write)
                    bread = New BinaryReader(SourceFile)
                    bwrite = New BinaryWriter(CHECKfile)
                    Dim byteread3(4) As Byte

                    'Read the 4bytes requested
                    SourceFile.Seek(50, SeekOrigin.Begin)
                    SourceFile.Read(byteread3, 0, 4)

                    Dim x As Integer
                    'write read bytes to file
                    For x = 0 To 3
                        bwrite.Write(byteread3(x))
                    Next
                    'cleanup
                    bread.Close()
                    bwrite.Close()
                    SourceFile.Close()
                    CHECKfile.Close()
                End If
                ' Final check on the bytes 123.bin holds now.
                If FileCompare("/try/123.bin", check) Then
                    Dim ab As FileStream
                    Dim reader As BinaryReader
                    Dim writer As BinaryWriter
                    Try
                        SourceFile = New FileStream(theDialog.FileName, FileMode.Open, FileAccess.Read)
                        ' /try/1.wav receives the accepted clip.
                        ab = New FileStream("/try/1.wav", FileMode.OpenOrCreate, FileAccess.ReadWrite)
                        reader = New BinaryReader(SourceFile)
                        writer = New BinaryWriter(ab)

                        ' Read Length bytes from the source starting from the current
                        ' position of the source, and write them to the dest file.
                        Dim xx As Integer
                        ' Copies Length bytes one at a time.
                        For xx = 0 To reader.BaseStream.Length - 1
                            Dim mb = reader.ReadByte()
                            writer.Write(mb)
                        Next

                        ' Clean up.
                        reader.Close()
                        writer.Close()
                        SourceFile.Close()
                        ab.Close()

                    Finally
                    End Try
                Else
                    MessageBox.Show("This is not a valid wav file")
                    DeleteDirectory("/try")
                    Exit Sub
                End If

                ' Forms are swapped before BackgroundWorker7 starts.
                Form5.Show()
                Me.Hide()
                BackgroundWorker7.RunWorkerAsync()
            Catch ex As Exception   'required to catch errors and prevent the program from cracking

                ' Staging errors are shown and the worker is not started.
                MessageBox.Show(ex.Message)

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Builds the snd_system_ok entry with the same tool sequence as BackgroundWorker1_DoWork.
    ''' </summary>
    Private Sub BackgroundWorker7_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker7.DoWork

        ' Radio buttons 1 to 8 are checked in order for the template.
        If RadioButton1.Checked = True Then
            tfile = "files/asprco.txt"
        ElseIf RadioButton2.Checked = True Then
            tfile = "files/asprco.txt"
        ElseIf RadioButton3.Checked = True Then
            tfile = "files/asprco.txt"
        ElseIf RadioButton4.Checked = True Then
            tfile = "files/bsprco.txt"
        ElseIf RadioButton5.Checked = True Then
            tfile = "files/csprco.txt"
        ElseIf RadioButton6.Checked = True Then
            tfile = "files/csprco.txt"
        ElseIf RadioButton7.Checked = True Then
            tfile = "files/csprco.txt"
        ElseIf RadioButton8.Checked = True Then
            tfile = "files/csprco.txt"
        ElseIf tfile Is Nothing Then
            MessageBox.Show("Please Select a firmware man")
            Exit Sub
        End If

        Dim rcoprocess As New Process

        rcoprocess.StartInfo.UseShellExecute = False
        rcoprocess.StartInfo.CreateNoWindow = True
        rcoprocess.StartInfo.FileName = "files/part1.exe"
        rcoprocess.StartInfo.Arguments = "/try/1.wav"
        ' part1.exe on /try/1.wav, one second at most.
        rcoprocess.Start()
        rcoprocess.WaitForExit(1000)
        If Not rcoprocess.HasExited Then
            rcoprocess.Kill()
            rcoprocess.WaitForExit()
            System.IO.File.Delete("/try/1_L.WAV")
        End If
        rcoprocess.Close()

        rcoprocess.StartInfo.UseShellExecute = False
        rcoprocess.StartInfo.CreateNoWindow = True
        rcoprocess.StartInfo.FileName = "files/part2.exe"
        rcoprocess.StartInfo.Arguments = "/try/1_L.WAV"
        ' part2.exe on /try/1_L.WAV.
        rcoprocess.Start()
        rcoprocess.WaitForExit(1000)
        If Not rcoprocess.HasExited Then
            rcoprocess.Kill()
            rcoprocess.WaitForExit()
            System.IO.File.Delete("/try/1_L.vag")
        End If
        rcoprocess.Close()


        rcoprocess.StartInfo.UseShellExecute = False
        rcoprocess.StartInfo.CreateNoWindow = True
        rcoprocess.StartInfo.FileName = "files/part2.exe"
        rcoprocess.StartInfo.Arguments = "/try/1.wav"
        ' part2.exe on /try/1.wav.
        rcoprocess.Start()
        rcoprocess.WaitForExit(1000)
        If Not rcoprocess.HasExited Then
            rcoprocess.Kill()
            rcoprocess.WaitForExit()
            System.IO.File.Delete("/try/1.vag")
        End If
        rcoprocess.Close()


        Me.CreateDirectory("/try1")

        ' snd_system_ok.vag comes from 1_L.vag when it exists, else from 1.vag.
        If System.IO.File.Exists("/try/1_L.vag") Then
            System.IO.File.Copy("/try/1_L.vag", "/try1/snd_system_ok.vag")
        Else
            System.IO.File.Copy("/try/1.vag", "/try1/snd_system_ok.vag")
        End If

        Try
            ' Tool copy into /try1.
            System.IO.File.Copy("files/rcotool.exe", "/try1/rcotool.exe")
            ' The template is copied once per /try1.
            If Not System.IO.File.Exists("/try1/system_plugin.rco") Then
                System.IO.File.Copy(tfile, "/try1/system_plugin.rco")
            End If

            ' The rcotool run uses /try1 as its current directory.
            ChDir("/try1/")

            rcoprocess.StartInfo.UseShellExecute = False
            rcoprocess.StartInfo.CreateNoWindow = True
            rcoprocess.StartInfo.FileName = "rcotool"
            ' The arguments name the rco and the snd_system_ok resource.
            rcoprocess.StartInfo.Arguments = "-r system_plugin.rco snd_system_ok"
            ' Backup of the rco before the tool starts.
            System.IO.File.Copy("/try1/system_plugin.rco", "/try1/system_plugin.bak", True)
            rcoprocess.Start()
            rcoprocess.WaitForExit(1000)
            If Not rcoprocess.HasExited Then
                rcoprocess.Kill()
                rcoprocess.WaitForExit()
                ' A kill restores the backup.
                System.IO.File.Copy("/try1/system_plugin.bak", "/try1/system_plugin.rco", True)
            End If
            rcoprocess.Close()
            ' Restores the application folder as current directory.
            ChDir(My.Application.Info.DirectoryPath)

            ' Per-run cleanup; the working rco stays.
            DeleteDirectory("/try")
            If System.IO.File.Exists("/try1/snd_system_ok.vag") Then
                System.IO.File.Delete("/try1/snd_system_ok.vag")
            End If
            If System.IO.File.Exists("/try1/rcotool.exe") Then
                System.IO.File.Delete("/try1/rcotool.exe")
            End If
            System.IO.File.Delete("/try1/system_plugin.bak")
        Catch ex As Exception
            ' Shown on the worker thread; RunWorkerCompleted sees no error.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Restores the forms after BackgroundWorker7 and reports any exception that escaped its
    ''' DoWork.
    ''' </summary>
    Private Sub BackgroundWorker7_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker7.RunWorkerCompleted
        Form5.Close()
        Me.Show()
        If e.Error IsNot Nothing Then MessageBox.Show(e.Error.Message)
    End Sub

    ''' <summary>
    ''' Stages a clip for the snd_system_ng slot and hands it to BackgroundWorker8, with the same
    ''' tests as Button1_Click.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click

        Dim theDialog As OpenFileDialog = New OpenFileDialog()
        theDialog.InitialDirectory = "/"
        theDialog.Filter = "Wav files (*.wav)|*wav|Vag files (*.vag)|*vag"
        theDialog.RestoreDirectory = True

        ' /try is created before the dialog opens.
        CreateDirectory("/try")

        '    'find the file to add
        If theDialog.ShowDialog() = DialogResult.OK Then
            Try 'open the selected file
                Dim SourceFile As FileStream
                Dim CHECKfile As FileStream

                Dim bread As BinaryReader
                Dim bwrite As BinaryWriter

                Dim extension As String = Path.GetExtension(theDialog.FileName)

                ' A VAG goes to /try/1.vag and on to BackgroundWorker8.
                If (extension = ".vag") Then

                    System.IO.File.Copy(theDialog.FileName, "/try/1.vag")
                    BackgroundWorker8.RunWorkerAsync()
                    Form5.Show()
                    Me.Hide()
                    Exit Sub
                End If

                ' Offset 52 test through 123.bin.
                SourceFile = New FileStream(theDialog.FileName, FileMode.Open, FileAccess.Read)
                CHECKfile = New FileStream("/try/123.bin", FileMode.OpenOrCreate, FileAccess.Write)
                bread = New BinaryReader(SourceFile)
                bwrite = New BinaryWriter(CHECKfile)
                Dim byteread(4) As Byte

                'Read the 4bytes requested
                SourceFile.Seek(52, SeekOrigin.Begin)
                SourceFile.Read(byteread, 0, 4)

                Dim i As Integer
                'write read bytes to file
                For i = 0 To 3
                    bwrite.Write(byteread(i))
                Next
                'cleanup
                bread.Close()
                bwrite.Close()
                SourceFile.Close()
                CHECKfile.Close()

                ' A match ends the attempt and deletes /try.
                If FileCompare("/try/123.bin", check) Then

                    MessageBox.Show("This is a atrac3 wav file.please uncompress before trying again")
                    DeleteDirectory("/try")
                    Exit Sub

                End If
                ' Offset 36 test.
                SourceFile = New FileStream(theDialog.FileName, FileMode.Open, FileAccess.Read)
                CHECKfile = New FileStream("/try/123.bin", FileMode.OpenOrCreate, FileAccess.Write)
                bread = New BinaryReader(SourceFile)
                bwrite = New BinaryWriter(CHECKfile)
                Dim byteread2(4) As Byte

                'Read the 4bytes requested
                SourceFile.Seek(36, SeekOrigin.Begin)
                SourceFile.Read(byteread2, 0, 4)

                Dim u As Integer
                'write read bytes to file
                For u = 0 To 3
                    bwrite.Write(byteread2(u))
                Next
                'cleanup
                bread.Close()
                bwrite.Close()
                SourceFile.Close()
                CHECKfile.Close()

                ' A match leaves 123.bin for the final If.
                If FileCompare("/try/123.bin", check) Then

                Else 'open the selected file
                    ' Offset 50 test after a mismatch at 36.
                    SourceFile = New FileStream(theDialog.FileName, FileMode.Open, FileAccess.Read)
                    CHECKfile = New FileStream("/try/123.bin", FileMode.OpenOrCreate, FileAccess.Write)
                    bread = New BinaryReader(SourceFile)
                    bwrite = New BinaryWriter(CHECKfile)
                    Dim byteread3(4) As Byte

                    'Read the 4bytes requested
                    SourceFile.Seek(50, SeekOrigin.Begin)
                    SourceFile.Read(byteread3, 0, 4)

                    Dim x As Integer
                    'write read bytes to file
                    For x = 0 To 3
                        bwrite.Write(byteread3(x))
                    Next
                    'cleanup
                    bread.Close()
                    bwrite.Close()
                    SourceFile.Close()
                    CHECKfile.Close()
                End If
                ' Accepts on a match at 36 or 50.
                If FileCompare("/try/123.bin", check) Then
                    Dim ab As FileStream
                    Dim reader As BinaryReader
                    Dim writer As BinaryWriter
                    Try
                        SourceFile = New FileStream(theDialog.FileName, FileMode.Open, FileAccess.Read)
                        ' The accepted clip is copied to /try/1.wav.
                        ab = New FileStream("/try/1.wav", FileMode.OpenOrCreate, FileAccess.ReadWrite)
                        reader = New BinaryReader(SourceFile)
                        writer = New BinaryWriter(ab)

                        ' Read Length bytes from the source starting from the current
                        ' position of the source, and write them to the dest file.
                        Dim xx As Integer
                        ' One byte per pass, Length passes.
                        For xx = 0 To reader.BaseStream.Length - 1
                            Dim mb = reader.ReadByte()
                            writer.Write(mb)
                        Next

                        ' Clean up.
                        reader.Close()
                        writer.Close()
                        SourceFile.Close()
                        ab.Close()

                    Finally
                    End Try
                Else
                    MessageBox.Show("This is not a valid wav file")
                    DeleteDirectory("/try")
                    Exit Sub
                End If

                ' Forms are swapped, then BackgroundWorker8 starts.
                Form5.Show()
                Me.Hide()
                BackgroundWorker8.RunWorkerAsync()
            Catch ex As Exception   'required to catch errors and prevent the program from cracking

                ' Staging errors are shown here.
                MessageBox.Show(ex.Message)

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Builds the snd_system_ng entry with the same tool sequence as BackgroundWorker1_DoWork.
    ''' </summary>
    Private Sub BackgroundWorker8_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker8.DoWork

        ' The template choice is stored in tfile for this and later runs.
        If RadioButton1.Checked = True Then
            tfile = "files/asprco.txt"
        ElseIf RadioButton2.Checked = True Then
            tfile = "files/asprco.txt"
        ElseIf RadioButton3.Checked = True Then
            tfile = "files/asprco.txt"
        ElseIf RadioButton4.Checked = True Then
            tfile = "files/bsprco.txt"
        ElseIf RadioButton5.Checked = True Then
            tfile = "files/csprco.txt"
        ElseIf RadioButton6.Checked = True Then
            tfile = "files/csprco.txt"
        ElseIf RadioButton7.Checked = True Then
            tfile = "files/csprco.txt"
        ElseIf RadioButton8.Checked = True Then
            tfile = "files/csprco.txt"
        ElseIf tfile Is Nothing Then
            MessageBox.Show("Please Select a firmware man")
            Exit Sub
        End If

        Dim rcoprocess As New Process

        rcoprocess.StartInfo.UseShellExecute = False
        rcoprocess.StartInfo.CreateNoWindow = True
        rcoprocess.StartInfo.FileName = "files/part1.exe"
        rcoprocess.StartInfo.Arguments = "/try/1.wav"
        ' part1.exe on /try/1.wav.
        rcoprocess.Start()
        rcoprocess.WaitForExit(1000)
        If Not rcoprocess.HasExited Then
            rcoprocess.Kill()
            rcoprocess.WaitForExit()
            System.IO.File.Delete("/try/1_L.WAV")
        End If
        rcoprocess.Close()

        rcoprocess.StartInfo.UseShellExecute = False
        rcoprocess.StartInfo.CreateNoWindow = True
        rcoprocess.StartInfo.FileName = "files/part2.exe"
        rcoprocess.StartInfo.Arguments = "/try/1_L.WAV"
        ' part2.exe on the _L file.
        rcoprocess.Start()
        rcoprocess.WaitForExit(1000)
        If Not rcoprocess.HasExited Then
            rcoprocess.Kill()
            rcoprocess.WaitForExit()
            System.IO.File.Delete("/try/1_L.vag")
        End If
        rcoprocess.Close()


        rcoprocess.StartInfo.UseShellExecute = False
        rcoprocess.StartInfo.CreateNoWindow = True
        rcoprocess.StartInfo.FileName = "files/part2.exe"
        rcoprocess.StartInfo.Arguments = "/try/1.wav"
        ' part2.exe on 1.wav.
        rcoprocess.Start()
        rcoprocess.WaitForExit(1000)
        If Not rcoprocess.HasExited Then
            rcoprocess.Kill()
            rcoprocess.WaitForExit()
            System.IO.File.Delete("/try/1.vag")
        End If
        rcoprocess.Close()


        Me.CreateDirectory("/try1")

        ' snd_system_ng.vag comes from the _L VAG when present, else from 1.vag.
        If System.IO.File.Exists("/try/1_L.vag") Then
            System.IO.File.Copy("/try/1_L.vag", "/try1/snd_system_ng.vag")
        Else
            System.IO.File.Copy("/try/1.vag", "/try1/snd_system_ng.vag")
        End If

        Try
            ' Tool copy beside the rco.
            System.IO.File.Copy("files/rcotool.exe", "/try1/rcotool.exe")
            ' Template copied only into an empty /try1.
            If Not System.IO.File.Exists("/try1/system_plugin.rco") Then
                System.IO.File.Copy(tfile, "/try1/system_plugin.rco")
            End If

            ' rcotool runs from /try1.
            ChDir("/try1/")

            rcoprocess.StartInfo.UseShellExecute = False
            rcoprocess.StartInfo.CreateNoWindow = True
            rcoprocess.StartInfo.FileName = "rcotool"
            ' The arguments name the rco and the snd_system_ng resource.
            rcoprocess.StartInfo.Arguments = "-r system_plugin.rco snd_system_ng"
            ' Backup before the tool starts.
            System.IO.File.Copy("/try1/system_plugin.rco", "/try1/system_plugin.bak", True)
            rcoprocess.Start()
            rcoprocess.WaitForExit(1000)
            If Not rcoprocess.HasExited Then
                rcoprocess.Kill()
                rcoprocess.WaitForExit()
                ' A kill restores the backup.
                System.IO.File.Copy("/try1/system_plugin.bak", "/try1/system_plugin.rco", True)
            End If
            rcoprocess.Close()
            ' Restores the application folder as current directory.
            ChDir(My.Application.Info.DirectoryPath)

            ' Removes /try and the per-run copies, keeping the rco.
            DeleteDirectory("/try")
            If System.IO.File.Exists("/try1/snd_system_ng.vag") Then
                System.IO.File.Delete("/try1/snd_system_ng.vag")
            End If
            If System.IO.File.Exists("/try1/rcotool.exe") Then
                System.IO.File.Delete("/try1/rcotool.exe")
            End If
            System.IO.File.Delete("/try1/system_plugin.bak")
        Catch ex As Exception
            ' Errors inside the Try stay on the worker thread.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Restores the forms after BackgroundWorker8 and reports any exception that escaped its
    ''' DoWork.
    ''' </summary>
    Private Sub BackgroundWorker8_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker8.RunWorkerCompleted

        Form5.Close()
        Me.Show()
        If e.Error IsNot Nothing Then MessageBox.Show(e.Error.Message)

    End Sub

    ''' <summary>
    ''' Discards all work: both folders, including the working rco in /try1, are deleted before
    ''' Form1 is shown, so the next run starts again from the template chosen through tfile.
    ''' </summary>
    Private Sub Button10_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click

        DeleteDirectory("/try")
        DeleteDirectory("/try1")
        Me.Close()
        Form1.Show()
    End Sub

    ''' <summary>
    ''' Copies /try1/system_plugin.rco to the chosen path, overwriting a file already there; with no
    ''' working rco it only says so. /try is removed either way, while /try1 and its rco stay so
    ''' more sounds can be applied and saved again.
    ''' </summary>
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click

        Dim saveDialog As SaveFileDialog = New SaveFileDialog()

        ' The suggested name matches the working file, and the filter gives it the .rco extension.
        saveDialog.FileName = "system_plugin"
        saveDialog.Filter = "RCO files (*.rco)|*.rco"
        saveDialog.RestoreDirectory = True

        If saveDialog.ShowDialog() = DialogResult.OK Then 'bring up save menu
            Try '           'save file
                If System.IO.File.Exists("/try1/system_plugin.rco") Then

                    System.IO.File.Copy("/try1/system_plugin.rco", saveDialog.FileName, True)

                Else

                    MessageBox.Show("theres nothing to save man")

                End If
                ' DeleteDirectory returns False quietly when /try is already gone, as it is after
                ' a finished worker.
                DeleteDirectory("/try")
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
    End Sub
End Class
