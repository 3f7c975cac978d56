Imports System.IO

''' <summary>
''' Each sound button is paired with one worker and one entry name: Button1 with BackgroundWorker1
''' and snd_cursor, Button2 with snd_decide, Button3 with snd_cancel, Button4 with
''' snd_category_decide, Button5 with snd_option, Button6 with snd_error, Button7 with snd_system_ok
''' and Button8 with snd_system_ng; the pairs differ only in that name and in which worker they
''' start.
''' </summary>
Public Class Form4
    'set variables
    ''' <summary>
    ''' Reference bytes for the header tests in the sound buttons. The path is relative to the
    ''' current directory, which must be the application folder when those tests run.
    ''' </summary>
    Dim check As String = "files/1234.txt"

    'we need a function to compare files
    Private Function FileCompare(ByVal file1 As String, ByVal file2 As String) As Boolean
        ' Held as Integer rather than Byte because ReadByte returns -1 at the end of the stream,
        ' and that value ends the comparison loop below.
        Dim file1byte As Integer
        Dim file2byte As Integer

        'see if the paths are the same
        If file1 = file2 Then
            ' Two equal path strings count as the same file without opening either one; paths that
            ' differ only in spelling, such as a relative and an absolute form of one file, still
            ' go through the byte comparison.
            Return True
        End If

        'open both files
        Dim fs1 As IO.FileStream = New IO.FileStream(file1, IO.FileMode.Open, IO.FileAccess.Read)
        Dim fs2 As IO.FileStream
        ' If the second file cannot be opened, the first stream is closed before the exception is
        ' rethrown, so no handle stays open; the caller receives the original exception, which in
        ' the sound buttons lands in their Catch and is shown in a message box.
        Try
            fs2 = New IO.FileStream(file2, IO.FileMode.Open, IO.FileAccess.Read)
        Catch
            fs1.Close()
            Throw
        End Try

        'check file length
        If fs1.Length <> fs2.Length Then
            'not the same
            fs1.Close()
            ' Files of different lengths are reported as different without reading a single byte;
            ' a four-byte 123.bin against a reference of any other length is therefore never a
            ' match.
            fs2.Close()
            ' Both streams are already closed at this point, so the early return leaves nothing
            ' open.
            Return False
        End If
        'compare bytes
        Do
            ' Reads one byte from each file per pass; the loop stops at the first pair that
            ' differs or when the first file runs out, and since the lengths were checked equal,
            ' both files reach -1 on the same pass.
            file1byte = fs1.ReadByte()
            ' For two empty files the very first pass reads -1 from both, the loop ends at once,
            ' and the function returns True.
            file2byte = fs2.ReadByte()
        Loop Until (file1byte <> file2byte) Or (file1byte = -1)

        'close files 
        fs1.Close()
        ' After closing, the last pair read decides the result: equal values, including both -1 at
        ' the end, give a difference of zero and True; any mismatch gives a non-zero difference
        ' and False.
        fs2.Close()

        'return compare
        Return ((file1byte - file2byte) = 0)
    End Function
    'make a folder
    Public Function CreateDirectory(ByVal FullPath As String) As Boolean

        ' make a reference to a directory
        Dim di As New IO.DirectoryInfo(FullPath)

        ' DirectoryInfo.Create does nothing when the folder already exists and creates any missing
        ' parent folders, so True is returned in both of those cases.
        Try
            ' An invalid path or missing rights makes Create throw; the Catch turns that into
            ' False, and callers in this form go on regardless of the result.
            di.Create()
            ' True means the folder exists after the call, whether it was made now or earlier.
            Return True
        Catch
            ' Directory already Exists 
            Return False
        End Try

    End Function
    'make a subfolder
    Public Function CreateSubDirectory(ByVal ParentPath As String, ByVal NewSubDirectory As String) As Boolean
        ' make a reference to a directory
        Dim di As New IO.DirectoryInfo(ParentPath)

        ' A bad subfolder name or a parent that cannot be reached throws inside CreateSubdirectory
        ' and becomes a False return instead of an exception.
        Try
            ' The new folder is created beneath ParentPath, which is resolved against the current
            ' directory when it is relative.
            di.CreateSubdirectory(NewSubDirectory)
            ' True here means the call completed without an exception.
            Return True
        Catch
            ' Directory already Exists 
            Return False
        End Try
    End Function
    'delete a folder
    Public Function DeleteDirectory(ByVal FullPath As String) As Boolean
        ' make a reference to a directory
        Dim di As New IO.DirectoryInfo(FullPath)

        ' Delete(True) removes the folder together with every file and subfolder in it, which is
        ' how /try and /try1 are emptied in a single call.
        Try
            ' A folder that does not exist, or a file inside it that is still open, makes Delete
            ' throw, and the Catch reports False.
            di.Delete(True)
            Return True
        Catch
            ' Callers here do not read this result, so a failed delete leaves the folder and its
            ' files in place for the next run.
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Loads the rco that all sound buttons edit: the chosen file is copied into /try1 under a
    ''' fixed name, and only that copy is changed later.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        'on broswse button click 
        Dim ofd As New OpenFileDialog 'a new open file dailog
        ' "/" is the root of the drive of the current directory, the same root that /try and /try1
        ' resolve against.
        ofd.InitialDirectory = "/" 'set the Initial Directory 
        ' The pattern after the bar decides which files the dialog lists; the text before it is
        ' only the label shown to the user.
        ofd.Filter = "Rco files (*.rco)|*rco"
        ofd.RestoreDirectory = True

        ' The folder is created before the dialog so the copy below has a target even on the first
        ' run.
        CreateDirectory("/try1")

        If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then 'what to do after you done browse
            Try
                ' FileName has a value whenever the dialog returned OK; the test only guards the
                ' copy.
                If Not (ofd.FileName Is Nothing) Then
                    ' Overwrite is True, so choosing a second rco replaces the first one along
                    ' with any sound entries already changed in it.
                    System.IO.File.Copy(ofd.FileName, "/try1/system_plugin.rco", True)
                End If
            Catch Ex As Exception
                ' A failed copy, such as a locked source, only shows the message; any rco copied
                ' earlier stays in /try1.
                MessageBox.Show(Ex.Message)
            Finally
            End Try

        End If
    End Sub
    ''' <summary>
    ''' Replaces snd_cursor: a .vag is copied as it is, while a .wav must pass the header tests
    ''' below before BackgroundWorker1 converts it and runs rcotool.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        'on broswse button click 
        Dim ofd As New OpenFileDialog 'a new open file dailog
        ' Same start folder as Button9, the root of the current drive.
        ofd.InitialDirectory = "/" 'set the Initial Directory 
        ' Offers .wav and .vag files; the extension check below decides which path a chosen file
        ' takes.
        ofd.Filter = "Wav files (*.wav)|*wav|Vag files (*.vag)|*vag"
        ofd.RestoreDirectory = True

        ' /try holds 123.bin and 1.wav for this run; DoWork deletes the whole folder when it is
        ' done with them.
        CreateDirectory("/try")
        ' Created as well, although the check below still requires the rco to be inside it.
        CreateDirectory("/try1")

        ' Without a loaded rco there is nothing to edit, so the handler stops before the dialog
        ' opens; after Button11 or Button10 has deleted /try1, the rco must be browsed for again.
        If Not (System.IO.File.Exists("/try1/system_plugin.rco")) Then
            ' Reached also after a save, since Button11 deletes /try1 together with the rco inside
            ' it.
            MessageBox.Show("you didnt browse to you system_plugin.rco to edit")
            Exit Sub
        End If
        ' Cancelling the dialog ends the handler with /try and /try1 left as created above.
        If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then 'what to do after you done browse

            Try
                ' GetExtension returns the dot with the suffix, and with the default binary
                ' comparison the test is case-sensitive, so a file named X.VAG goes through the
                ' .wav header tests instead.
                Dim ext As String = System.IO.Path.GetExtension(ofd.FileName) 'get extension
                If ext = ".vag" Then
                    ' The .vag is placed directly under the entry name that rcotool reads; the
                    ' worker's converter steps produce output only from a .wav in /try, and when
                    ' they leave no .vag there this copy is what rcotool uses.
                    System.IO.File.Copy(ofd.FileName, "/try1/snd_cursor.vag", True)
                    ' The worker is started before the forms are switched; RunWorkerCompleted is
                    ' raised on this UI thread, so it cannot run before this handler has returned.
                    BackgroundWorker1.RunWorkerAsync()
                    Form5.Show()
                    ' Hiding the form keeps every button out of reach while the worker runs, so no
                    ' second RunWorkerAsync can be called on a busy worker.
                    Me.Hide()
                    Exit Sub
                End If
                ' First test: four bytes at offset 52 of the chosen file are copied into
                ' /try/123.bin so FileCompare can set them against the reference file.
                Dim fs As New FileStream(ofd.FileName, FileMode.Open, FileAccess.Read)
                ' OpenOrCreate does not truncate, so each write replaces only the first four
                ' bytes; 123.bin stays four bytes long as long as only these blocks write to it.
                Dim fso As New FileStream("/try/123.bin", FileMode.OpenOrCreate, FileAccess.Write)
                Dim br As BinaryReader = New BinaryReader(fs)
                Dim bw As BinaryWriter = New BinaryWriter(fso)
                ' buff(4) has five elements, indices 0 to 4; only indices 0 to 3 are filled and
                ' written.
                Dim buff(4) As Byte
                ' Seeking past the end of a short file is allowed and Read then returns fewer
                ' bytes; in a 40-byte file nothing is read here, so 123.bin receives four zero
                ' bytes.
                fs.Seek(52, SeekOrigin.Begin)
                ' The count Read returns is not used; any positions it did not fill keep the zeros
                ' the array started with.
                fs.Read(buff, 0, 4)

                Dim j As Integer
                ' Writes exactly four single bytes, so the element buff(4) never reaches 123.bin.
                For j = 0 To 3
                    bw.Write(buff(j))
                Next
                ' Closing the reader also closes fs, so the later fs.Close has nothing left to do.
                br.Close()
                ' Closing the writer flushes the four bytes to disk and releases 123.bin, which
                ' FileCompare must be able to open and read right after this.
                bw.Close()
                fs.Close()
                fso.Close()
                ' A match at offset 52 leads to refusal; any exception from FileCompare, such as a
                ' missing reference file, is shown by the Catch below.
                If FileCompare("/try/123.bin", check) = True Then
                    ' The message text is the only hint the user gets; the worker is not started.
                    MessageBox.Show("This is a atrac3 wav file.please uncompress before trying again")
                    ' Removes 123.bin and the folder, so the next attempt starts from an empty
                    ' /try.
                    DeleteDirectory("/try")
                    Exit Sub
                Else
                    ' Second test: the same four-byte copy, now from offset 36, written over the
                    ' first four bytes of 123.bin.
                    Dim ggg As New FileStream(ofd.FileName, FileMode.Open, FileAccess.Read)
                    Dim vvv As New FileStream("/try/123.bin", FileMode.OpenOrCreate, FileAccess.Write)
                    Dim pp As BinaryReader = New BinaryReader(ggg)
                    Dim uu As BinaryWriter = New BinaryWriter(vvv)
                    Dim leg(4) As Byte
                    ' A file shorter than 40 bytes yields fewer than four bytes here and the gaps
                    ' stay zero, as in the first test.
                    ggg.Seek(36, SeekOrigin.Begin)
                    ggg.Read(leg, 0, 4)

                    ' Loop counter for the four writes below.
                    Dim w As Integer

                    ' Indices 0 to 3 again, the same count as in the first test.
                    For w = 0 To 3
                        uu.Write(leg(w))

                    Next
                    ' Closing the writer before FileCompare runs is needed here for the same
                    ' reason as in the first test.
                    pp.Close()
                    uu.Close()
                    ggg.Close()
                    vvv.Close()
                    ' The empty Then branch means a match at offset 36 skips the third read, so
                    ' 123.bin keeps the offset-36 bytes and the final comparison below succeeds
                    ' with them.
                    If FileCompare("/try/123.bin", check) = True Then
                    Else
                        ' Third test, reached only when offset 36 did not match: the bytes at
                        ' offset 50 replace the contents of 123.bin.
                        Dim gggv As New FileStream(ofd.FileName, FileMode.Open, FileAccess.Read)
                        Dim vvvc As New FileStream("/try/123.bin", FileMode.OpenOrCreate, FileAccess.Write)
                        Dim op As BinaryReader = New BinaryReader(gggv)
                        Dim uio As BinaryWriter = New BinaryWriter(vvvc)
                        Dim legh(4) As Byte
                        ' Example: no match at 52 or 36 but a match at 50 accepts the file; no
                        ' match at any of the three offsets leads to refusal in the Else below.
                        gggv.Seek(50, SeekOrigin.Begin)
                        ' As with the other reads, positions past the end of the file stay zero.
                        gggv.Read(legh, 0, 4)
                        Dim n As Integer
                        ' Four writes, so 123.bin keeps its four-byte length.
                        For n = 0 To 3
                            uio.Write(legh(n))
                        Next
                        ' The reader and writer are closed before 123.bin is compared once more.
                        op.Close()
                        uio.Close()
                        gggv.Close()
                        ' From here 123.bin holds the bytes of the last test that ran: offset 36
                        ' when that matched, otherwise offset 50.
                        vvvc.Close()
                    End If
                    ' When neither offset matched, the file is refused and no worker starts.
                    If FileCompare("/try/123.bin", check) = True Then
                        ' Copies the whole accepted file to /try/1.wav, the fixed path that
                        ' BackgroundWorker1 hands to the converters.
                        Try
                            If Not (ofd.FileName Is Nothing) Then
                                ' The source is opened again from its start, so the earlier seeks
                                ' have no effect on this copy.
                                Dim fe As New FileStream(ofd.FileName, FileMode.Open, FileAccess.Read)
                                ' OpenOrCreate with ReadWrite opens an existing 1.wav without
                                ' emptying it; it is normally new, because DoWork deletes /try
                                ' after each run.
                                Dim freeze As New FileStream("/try/1.wav", FileMode.OpenOrCreate, FileAccess.ReadWrite)
                                Dim rd As BinaryReader = New BinaryReader(fe)
                                Dim h As BinaryWriter = New BinaryWriter(freeze)
                                Dim cat As Byte
                                Dim t As Integer
                                ' The upper bound is taken from the file length before the loop
                                ' starts; for an empty file the range 0 to -1 runs no pass and
                                ' 1.wav stays empty.
                                For t = 0 To rd.BaseStream.Length - 1
                                    ' One byte is read and written per pass, so the copy grows in
                                    ' step with the count.
                                    cat = rd.ReadByte()
                                    h.Write(cat)
                                Next t
                                ' Closing the writer flushes 1.wav before the worker's first
                                ' process is started to read it.
                                rd.Close()
                                h.Close()
                                fe.Close()
                                ' An exception in this inner block skips these closes and goes on
                                ' to the outer Catch, which shows the message, and the worker is
                                ' not started.
                                freeze.Close()
                            End If
                        Finally
                        End Try
                    Else
                        ' Reached when 123.bin matches none of the tests; 1.wav is not created.
                        MessageBox.Show("This is not a valid wav file")
                        ' The header bytes in 123.bin are removed together with /try.
                        DeleteDirectory("/try")
                        Exit Sub
                    End If
                    ' Here the forms are switched before the worker starts, the opposite order to
                    ' the .vag path; either way RunWorkerCompleted runs only after this handler
                    ' returns.
                    Form5.Show()
                    Me.Hide()
                    ' Started only after 1.wav has been fully written and closed above.
                    BackgroundWorker1.RunWorkerAsync()

                End If


            Catch Ex As Exception
                ' Any failure in the dialog path, such as a file that cannot be opened, is only
                ' shown; /try and any partial files stay until a later run deletes them.
                MessageBox.Show(Ex.Message)
            Finally
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Replaces snd_decide by the same steps as Button1, ending in BackgroundWorker2.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        'on broswse button click 
        Dim ofd As New OpenFileDialog 'a new open file dailog
        ' The dialog starts at the root of the current drive, like the other sound buttons.
        ofd.InitialDirectory = "/" 'set the Initial Directory 
        ' Same .wav and .vag choice as Button1.
        ofd.Filter = "Wav files (*.wav)|*wav|Vag files (*.vag)|*vag"
        ofd.RestoreDirectory = True

        ' /try receives 123.bin and 1.wav; /try1 must already hold the rco loaded by Button9.
        CreateDirectory("/try")
        CreateDirectory("/try1")

        ' Stops here when no rco has been loaded or the last one was saved and removed.
        If Not (System.IO.File.Exists("/try1/system_plugin.rco")) Then
            ' Shown both before any rco is loaded and after a save has deleted /try1.
            MessageBox.Show("you didnt browse to you system_plugin.rco to edit")
            Exit Sub
        End If
        ' Cancelling leaves the folders as created above and nothing else happens.
        If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then 'what to do after you done browse

            Try
                ' Only the exact lowercase ".vag" takes the direct-copy path.
                Dim ext As String = System.IO.Path.GetExtension(ofd.FileName) 'get extension
                If ext = ".vag" Then
                    ' The .vag becomes snd_decide.vag, the entry name BackgroundWorker2 hands to
                    ' rcotool.
                    System.IO.File.Copy(ofd.FileName, "/try1/snd_decide.vag", True)
                    ' The worker starts first; Form5 and the hidden form are switched back by
                    ' BackgroundWorker2_RunWorkerCompleted.
                    BackgroundWorker2.RunWorkerAsync()
                    Form5.Show()
                    Me.Hide()
                    ' Ends the handler before any header test, so a .vag is never checked against
                    ' the reference file.
                    Exit Sub
                End If

                ' First header test at offset 52, written to 123.bin for FileCompare.
                Dim fs As New FileStream(ofd.FileName, FileMode.Open, FileAccess.Read)
                ' Each test writes over the first four bytes of 123.bin without truncating it.
                Dim fso As New FileStream("/try/123.bin", FileMode.OpenOrCreate, FileAccess.Write)
                Dim br As BinaryReader = New BinaryReader(fs)
                Dim bw As BinaryWriter = New BinaryWriter(fso)
                Dim buff(4) As Byte
                ' Seeking beyond the end succeeds and the following Read then fills nothing.
                fs.Seek(52, SeekOrigin.Begin)
                fs.Read(buff, 0, 4)

                Dim j As Integer
                For j = 0 To 3
                    bw.Write(buff(j))
                Next
                ' Closing the writer releases 123.bin so FileCompare can open it.
                br.Close()
                bw.Close()
                fs.Close()
                fso.Close()
                ' A match at offset 52 refuses the file with the message below.
                If FileCompare("/try/123.bin", check) = True Then
                    MessageBox.Show("This is a atrac3 wav file.please uncompress before trying again")
                    ' Deleting /try here clears 123.bin before the next attempt.
                    DeleteDirectory("/try")
                    Exit Sub
                Else
                    ' Second test at offset 36, reached when offset 52 did not match.
                    Dim ggg As New FileStream(ofd.FileName, FileMode.Open, FileAccess.Read)
                    Dim vvv As New FileStream("/try/123.bin", FileMode.OpenOrCreate, FileAccess.Write)
                    Dim pp As BinaryReader = New BinaryReader(ggg)
                    Dim uu As BinaryWriter = New BinaryWriter(vvv)
                    Dim leg(4) As Byte
                    ' The same offset as in Button1, giving the same result for the same file.
                    ggg.Seek(36, SeekOrigin.Begin)
                    ggg.Read(leg, 0, 4)

                    Dim w As Integer

                    For w = 0 To 3
                        uu.Write(leg(w))

                    Next
                    ' All four objects are closed before the next comparison reads 123.bin.
                    pp.Close()
                    uu.Close()
                    ggg.Close()
                    vvv.Close()
                    ' A match at offset 36 leaves 123.bin as it is and skips the read at offset
                    ' 50.
                    If FileCompare("/try/123.bin", check) = True Then
                    Else
                        ' Third test at offset 50, run only when offset 36 did not match.
                        Dim gggv As New FileStream(ofd.FileName, FileMode.Open, FileAccess.Read)
                        Dim vvvc As New FileStream("/try/123.bin", FileMode.OpenOrCreate, FileAccess.Write)
                        Dim op As BinaryReader = New BinaryReader(gggv)
                        Dim uio As BinaryWriter = New BinaryWriter(vvvc)
                        Dim legh(4) As Byte
                        ' Overwrites the offset-36 bytes that failed the previous test.
                        gggv.Seek(50, SeekOrigin.Begin)
                        gggv.Read(legh, 0, 4)
                        Dim n As Integer
                        For n = 0 To 3
                            uio.Write(legh(n))
                        Next
                        ' 123.bin is flushed and released before the final comparison.
                        op.Close()
                        uio.Close()
                        gggv.Close()
                        vvvc.Close()
                    End If
                    ' The final comparison decides between copying to 1.wav and refusing the file.
                    If FileCompare("/try/123.bin", check) = True Then
                        ' Copies the accepted file in full to /try/1.wav for BackgroundWorker2.
                        Try
                            If Not (ofd.FileName Is Nothing) Then
                                Dim fe As New FileStream(ofd.FileName, FileMode.Open, FileAccess.Read)
                                ' The same target path as in every sound button; only one worker
                                ' can be running, since this form is hidden while one runs.
                                Dim freeze As New FileStream("/try/1.wav", FileMode.OpenOrCreate, FileAccess.ReadWrite)
                                Dim rd As BinaryReader = New BinaryReader(fe)
                                Dim h As BinaryWriter = New BinaryWriter(freeze)
                                Dim cat As Byte
                                Dim t As Integer
                                ' One pass per byte of the source length, read before the loop.
                                For t = 0 To rd.BaseStream.Length - 1
                                    cat = rd.ReadByte()
                                    h.Write(cat)
                                Next t
                                ' The copy is flushed and closed before the worker starts reading
                                ' it.
                                rd.Close()
                                h.Close()
                                fe.Close()
                                freeze.Close()
                            End If
                        Finally
                        End Try
                    Else
                        ' Neither offset 36 nor offset 50 matched the reference bytes.
                        MessageBox.Show("This is not a valid wav file")
                        ' /try is cleared together with 123.bin.
                        DeleteDirectory("/try")
                        Exit Sub
                    End If
                    ' Forms are switched, then the worker starts, as in Button1's .wav path.
                    Form5.Show()
                    Me.Hide()
                    ' BackgroundWorker2 converts /try/1.wav and applies the result to snd_decide.
                    BackgroundWorker2.RunWorkerAsync()

                End If

            Catch Ex As Exception
                ' Exceptions are shown; the worker is not started in that case.
                MessageBox.Show(Ex.Message)
            Finally
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Replaces snd_cancel by the same steps as Button1, ending in BackgroundWorker3.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        'on broswse button click 
        Dim ofd As New OpenFileDialog 'a new open file dailog
        ' Root of the current drive, the same place /try and /try1 are created.
        ofd.InitialDirectory = "/" 'set the Initial Directory 
        ' The choice between .wav and .vag is made after the dialog, by extension.
        ofd.Filter = "Wav files (*.wav)|*wav|Vag files (*.vag)|*vag"
        ofd.RestoreDirectory = True

        ' Working folder for the header test and the .wav copy.
        CreateDirectory("/try")
        CreateDirectory("/try1")

        ' The rco loaded by Button9 must still be in /try1.
        If Not (System.IO.File.Exists("/try1/system_plugin.rco")) Then
            MessageBox.Show("you didnt browse to you system_plugin.rco to edit")
            Exit Sub
        End If
        ' A cancelled dialog changes nothing more.
        If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then 'what to do after you done browse

            Try
                ' The extension decides between the direct copy and the header tests.
                Dim ext As String = System.IO.Path.GetExtension(ofd.FileName) 'get extension
                If ext = ".vag" Then
                    ' Becomes snd_cancel.vag, the entry BackgroundWorker3 replaces.
                    System.IO.File.Copy(ofd.FileName, "/try1/snd_cancel.vag", True)
                    ' Started before the forms are switched; its completion handler shows this
                    ' form again.
                    BackgroundWorker3.RunWorkerAsync()
                    Form5.Show()
                    Me.Hide()
                    Exit Sub
                End If

                ' Offset-52 test as in the other sound buttons.
                Dim fs As New FileStream(ofd.FileName, FileMode.Open, FileAccess.Read)
                ' Four bytes from the source go to the start of 123.bin.
                Dim fso As New FileStream("/try/123.bin", FileMode.OpenOrCreate, FileAccess.Write)
                Dim br As BinaryReader = New BinaryReader(fs)
                Dim bw As BinaryWriter = New BinaryWriter(fso)
                Dim buff(4) As Byte
                ' Example: in a 60-byte file the read covers bytes 52 to 55.
                fs.Seek(52, SeekOrigin.Begin)
                fs.Read(buff, 0, 4)

                Dim j As Integer
                For j = 0 To 3
                    bw.Write(buff(j))
                Next
                ' Closing makes the four bytes visible to FileCompare.
                br.Close()
                bw.Close()
                fs.Close()
                fso.Close()
                ' Match at 52 means refusal.
                If FileCompare("/try/123.bin", check) = True Then
                    MessageBox.Show("This is a atrac3 wav file.please uncompress before trying again")
                    ' Clears /try after a refusal.
                    DeleteDirectory("/try")
                    Exit Sub
                Else
                    ' Offset-36 test, run only after offset 52 did not match.
                    Dim ggg As New FileStream(ofd.FileName, FileMode.Open, FileAccess.Read)
                    Dim vvv As New FileStream("/try/123.bin", FileMode.OpenOrCreate, FileAccess.Write)
                    Dim pp As BinaryReader = New BinaryReader(ggg)
                    Dim uu As BinaryWriter = New BinaryWriter(vvv)
                    Dim leg(4) As Byte
                    ' Reads bytes 36 to 39 of the source.
                    ggg.Seek(36, SeekOrigin.Begin)
                    ggg.Read(leg, 0, 4)

                    Dim w As Integer

                    For w = 0 To 3
                        uu.Write(leg(w))

                    Next
                    ' Closed before comparing 123.bin again.
                    pp.Close()
                    uu.Close()
                    ggg.Close()
                    vvv.Close()
                    ' Match here skips the offset-50 test.
                    If FileCompare("/try/123.bin", check) = True Then
                    Else
                        ' Offset-50 test when offset 36 did not match.
                        Dim gggv As New FileStream(ofd.FileName, FileMode.Open, FileAccess.Read)
                        Dim vvvc As New FileStream("/try/123.bin", FileMode.OpenOrCreate, FileAccess.Write)
                        Dim op As BinaryReader = New BinaryReader(gggv)
                        Dim uio As BinaryWriter = New BinaryWriter(vvvc)
                        Dim legh(4) As Byte
                        ' Reads bytes 50 to 53, overlapping the offset-52 bytes tested first.
                        gggv.Seek(50, SeekOrigin.Begin)
                        gggv.Read(legh, 0, 4)
                        Dim n As Integer
                        For n = 0 To 3
                            uio.Write(legh(n))
                        Next
                        ' Released before the final comparison.
                        op.Close()
                        uio.Close()
                        gggv.Close()
                        vvvc.Close()
                    End If
                    ' Accepts the file when 123.bin now matches the reference bytes.
                    If FileCompare("/try/123.bin", check) = True Then
                        ' Full copy to /try/1.wav for BackgroundWorker3.
                        Try
                            If Not (ofd.FileName Is Nothing) Then
                                Dim fe As New FileStream(ofd.FileName, FileMode.Open, FileAccess.Read)
                                ' Fixed target path shared by all sound buttons.
                                Dim freeze As New FileStream("/try/1.wav", FileMode.OpenOrCreate, FileAccess.ReadWrite)
                                Dim rd As BinaryReader = New BinaryReader(fe)
                                Dim h As BinaryWriter = New BinaryWriter(freeze)
                                Dim cat As Byte
                                Dim t As Integer
                                ' For a 1000-byte source the loop makes 1000 passes, indices 0 to
                                ' 999.
                                For t = 0 To rd.BaseStream.Length - 1
                                    cat = rd.ReadByte()
                                    h.Write(cat)
                                Next t
                                ' Flushed before the worker reads 1.wav.
                                rd.Close()
                                h.Close()
                                fe.Close()
                                freeze.Close()
                            End If
                        Finally
                        End Try
                    Else
                        ' Refusal when none of the header tests matched.
                        MessageBox.Show("This is not a valid wav file")
                        ' Removes /try and 123.bin.
                        DeleteDirectory("/try")
                        Exit Sub
                    End If
                    ' Hidden until BackgroundWorker3_RunWorkerCompleted shows the form again.
                    Form5.Show()
                    Me.Hide()
                    ' BackgroundWorker3 applies the converted sound to snd_cancel.
                    BackgroundWorker3.RunWorkerAsync()

                End If

            Catch Ex As Exception
                ' Errors are shown and no worker is started.
                MessageBox.Show(Ex.Message)
            Finally
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Replaces snd_category_decide by the same steps as Button1, ending in BackgroundWorker4.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        'on broswse button click 
        Dim ofd As New OpenFileDialog 'a new open file dailog
        ' Start folder for the dialog, the root of the current drive.
        ofd.InitialDirectory = "/" 'set the Initial Directory 
        ' .wav or .vag, told apart after the dialog closes.
        ofd.Filter = "Wav files (*.wav)|*wav|Vag files (*.vag)|*vag"
        ofd.RestoreDirectory = True

        ' Both working folders are made before the rco check.
        CreateDirectory("/try")
        CreateDirectory("/try1")

        ' The edited rco must already exist in /try1.
        If Not (System.IO.File.Exists("/try1/system_plugin.rco")) Then
            MessageBox.Show("you didnt browse to you system_plugin.rco to edit")
            Exit Sub
        End If
        ' A cancel returns with nothing copied.
        If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then 'what to do after you done browse

            Try
                ' Only a lowercase ".vag" skips the header tests.
                Dim ext As String = System.IO.Path.GetExtension(ofd.FileName) 'get extension
                If ext = ".vag" Then
                    ' The .vag is copied under the entry name snd_category_decide.
                    System.IO.File.Copy(ofd.FileName, "/try1/snd_category_decide.vag", True)
                    ' BackgroundWorker4 runs rcotool with that name.
                    BackgroundWorker4.RunWorkerAsync()
                    Form5.Show()
                    Me.Hide()
                    Exit Sub
                End If

                ' Offset-52 test into 123.bin.
                Dim fs As New FileStream(ofd.FileName, FileMode.Open, FileAccess.Read)
                ' Opened for write without truncating, as in every test.
                Dim fso As New FileStream("/try/123.bin", FileMode.OpenOrCreate, FileAccess.Write)
                Dim br As BinaryReader = New BinaryReader(fs)
                Dim bw As BinaryWriter = New BinaryWriter(fso)
                Dim buff(4) As Byte
                ' Position 52 from the start of the source.
                fs.Seek(52, SeekOrigin.Begin)
                fs.Read(buff, 0, 4)

                Dim j As Integer
                For j = 0 To 3
                    bw.Write(buff(j))
                Next
                ' Released for FileCompare.
                br.Close()
                bw.Close()
                fs.Close()
                fso.Close()
                ' Refused on a match at 52.
                If FileCompare("/try/123.bin", check) = True Then
                    MessageBox.Show("This is a atrac3 wav file.please uncompress before trying again")
                    ' /try is cleared after the refusal.
                    DeleteDirectory("/try")
                    Exit Sub
                Else
                    ' Offset-36 test.
                    Dim ggg As New FileStream(ofd.FileName, FileMode.Open, FileAccess.Read)
                    Dim vvv As New FileStream("/try/123.bin", FileMode.OpenOrCreate, FileAccess.Write)
                    Dim pp As BinaryReader = New BinaryReader(ggg)
                    Dim uu As BinaryWriter = New BinaryWriter(vvv)
                    Dim leg(4) As Byte
                    ' Position 36 from the start of the source.
                    ggg.Seek(36, SeekOrigin.Begin)
                    ggg.Read(leg, 0, 4)

                    Dim w As Integer

                    For w = 0 To 3
                        uu.Write(leg(w))

                    Next
                    ' Closed before comparing.
                    pp.Close()
                    uu.Close()
                    ggg.Close()
                    vvv.Close()
                    ' A match keeps these bytes in 123.bin for the final test.
                    If FileCompare("/try/123.bin", check) = True Then
                    Else
                        ' Offset-50 test otherwise.
                        Dim gggv As New FileStream(ofd.FileName, FileMode.Open, FileAccess.Read)
                        Dim vvvc As New FileStream("/try/123.bin", FileMode.OpenOrCreate, FileAccess.Write)
                        Dim op As BinaryReader = New BinaryReader(gggv)
                        Dim uio As BinaryWriter = New BinaryWriter(vvvc)
                        Dim legh(4) As Byte
                        ' Position 50 from the start of the source.
                        gggv.Seek(50, SeekOrigin.Begin)
                        gggv.Read(legh, 0, 4)
                        Dim n As Integer
                        For n = 0 To 3
                            uio.Write(legh(n))
                        Next
                        ' Released before the final comparison.
                        op.Close()
                        uio.Close()
                        gggv.Close()
                        vvvc.Close()
                    End If
                    ' The final comparison picks acceptance or refusal.
                    If FileCompare("/try/123.bin", check) = True Then
                        ' Copy of the accepted file for BackgroundWorker4.
                        Try
                            If Not (ofd.FileName Is Nothing) Then
                                Dim fe As New FileStream(ofd.FileName, FileMode.Open, FileAccess.Read)
                                ' Written to /try/1.wav, the path DoWork passes to the converters.
                                Dim freeze As New FileStream("/try/1.wav", FileMode.OpenOrCreate, FileAccess.ReadWrite)
                                Dim rd As BinaryReader = New BinaryReader(fe)
                                Dim h As BinaryWriter = New BinaryWriter(freeze)
                                Dim cat As Byte
                                Dim t As Integer
                                ' Byte loop bounded by the length read at its start.
                                For t = 0 To rd.BaseStream.Length - 1
                                    cat = rd.ReadByte()
                                    h.Write(cat)
                                Next t
                                ' Closed so DoWork's first converter can read a complete file.
                                rd.Close()
                                h.Close()
                                fe.Close()
                                freeze.Close()
                            End If
                        Finally
                        End Try
                    Else
                        ' Refusal path when no test matched.
                        MessageBox.Show("This is not a valid wav file")
                        ' Working folder removed.
                        DeleteDirectory("/try")
                        Exit Sub
                    End If
                    ' Form5 stays shown until BackgroundWorker4_RunWorkerCompleted closes it.
                    Form5.Show()
                    Me.Hide()
                    ' BackgroundWorker4 applies the sound to snd_category_decide.
                    BackgroundWorker4.RunWorkerAsync()

                End If

            Catch Ex As Exception
                ' Failures are shown and stop the handler.
                MessageBox.Show(Ex.Message)
            Finally
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Replaces snd_option by the same steps as Button1, ending in BackgroundWorker5.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        'on broswse button click 
        Dim ofd As New OpenFileDialog 'a new open file dailog
        ' The dialog opens at the root of the current drive.
        ofd.InitialDirectory = "/" 'set the Initial Directory 
        ' .wav or .vag, sorted by the extension test below.
        ofd.Filter = "Wav files (*.wav)|*wav|Vag files (*.vag)|*vag"
        ofd.RestoreDirectory = True

        ' Working folders for this run.
        CreateDirectory("/try")
        CreateDirectory("/try1")

        ' No rco in /try1 means nothing to edit.
        If Not (System.IO.File.Exists("/try1/system_plugin.rco")) Then
            MessageBox.Show("you didnt browse to you system_plugin.rco to edit")
            Exit Sub
        End If
        ' A cancel ends the handler.
        If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then 'what to do after you done browse

            Try
                ' Lowercase ".vag" goes straight to /try1.
                Dim ext As String = System.IO.Path.GetExtension(ofd.FileName) 'get extension
                If ext = ".vag" Then
                    ' The .vag becomes snd_option.vag.
                    System.IO.File.Copy(ofd.FileName, "/try1/snd_option.vag", True)
                    ' BackgroundWorker5 replaces snd_option with it.
                    BackgroundWorker5.RunWorkerAsync()
                    Form5.Show()
                    Me.Hide()
                    Exit Sub
                End If


                ' Offset-52 test.
                Dim fs As New FileStream(ofd.FileName, FileMode.Open, FileAccess.Read)
                ' 123.bin is the shared scratch file of every header test.
                Dim fso As New FileStream("/try/123.bin", FileMode.OpenOrCreate, FileAccess.Write)
                Dim br As BinaryReader = New BinaryReader(fs)
                Dim bw As BinaryWriter = New BinaryWriter(fso)
                Dim buff(4) As Byte
                ' Bytes 52 to 55 of the source.
                fs.Seek(52, SeekOrigin.Begin)
                fs.Read(buff, 0, 4)

                Dim j As Integer
                For j = 0 To 3
                    bw.Write(buff(j))
                Next
                ' Released before FileCompare.
                br.Close()
                bw.Close()
                fs.Close()
                fso.Close()
                ' Match means refusal.
                If FileCompare("/try/123.bin", check) = True Then
                    MessageBox.Show("This is a atrac3 wav file.please uncompress before trying again")
                    ' /try removed after the refusal.
                    DeleteDirectory("/try")
                    Exit Sub
                Else
                    ' Offset-36 test.
                    Dim ggg As New FileStream(ofd.FileName, FileMode.Open, FileAccess.Read)
                    Dim vvv As New FileStream("/try/123.bin", FileMode.OpenOrCreate, FileAccess.Write)
                    Dim pp As BinaryReader = New BinaryReader(ggg)
                    Dim uu As BinaryWriter = New BinaryWriter(vvv)
                    Dim leg(4) As Byte
                    ' Bytes 36 to 39 of the source.
                    ggg.Seek(36, SeekOrigin.Begin)
                    ggg.Read(leg, 0, 4)

                    Dim w As Integer

                    For w = 0 To 3
                        uu.Write(leg(w))

                    Next
                    ' Closed before comparing.
                    pp.Close()
                    uu.Close()
                    ggg.Close()
                    vvv.Close()
                    ' Skips the next test on a match.
                    If FileCompare("/try/123.bin", check) = True Then
                    Else
                        ' Offset-50 test.
                        Dim gggv As New FileStream(ofd.FileName, FileMode.Open, FileAccess.Read)
                        Dim vvvc As New FileStream("/try/123.bin", FileMode.OpenOrCreate, FileAccess.Write)
                        Dim op As BinaryReader = New BinaryReader(gggv)
                        Dim uio As BinaryWriter = New BinaryWriter(vvvc)
                        Dim legh(4) As Byte
                        ' Bytes 50 to 53 of the source.
                        gggv.Seek(50, SeekOrigin.Begin)
                        gggv.Read(legh, 0, 4)
                        Dim n As Integer
                        For n = 0 To 3
                            uio.Write(legh(n))
                        Next
                        ' Released before the final comparison.
                        op.Close()
                        uio.Close()
                        gggv.Close()
                        vvvc.Close()
                    End If
                    ' Decides acceptance.
                    If FileCompare("/try/123.bin", check) = True Then
                        ' Accepted file copied for BackgroundWorker5.
                        Try
                            If Not (ofd.FileName Is Nothing) Then
                                Dim fe As New FileStream(ofd.FileName, FileMode.Open, FileAccess.Read)
                                ' /try/1.wav is the converters' input.
                                Dim freeze As New FileStream("/try/1.wav", FileMode.OpenOrCreate, FileAccess.ReadWrite)
                                Dim rd As BinaryReader = New BinaryReader(fe)
                                Dim h As BinaryWriter = New BinaryWriter(freeze)
                                Dim cat As Byte
                                Dim t As Integer
                                ' One pass per source byte.
                                For t = 0 To rd.BaseStream.Length - 1
                                    cat = rd.ReadByte()
                                    h.Write(cat)
                                Next t
                                ' Flushed before the worker starts.
                                rd.Close()
                                h.Close()
                                fe.Close()
                                freeze.Close()
                            End If
                        Finally
                        End Try
                    Else
                        ' Refusal when no test matched.
                        MessageBox.Show("This is not a valid wav file")
                        ' /try removed.
                        DeleteDirectory("/try")
                        Exit Sub
                    End If
                    ' Form5 stays up until BackgroundWorker5 completes.
                    Form5.Show()
                    Me.Hide()
                    ' BackgroundWorker5 applies the sound to snd_option.
                    BackgroundWorker5.RunWorkerAsync()

                End If

            Catch Ex As Exception
                ' Errors are shown and no worker is started.
                MessageBox.Show(Ex.Message)
            Finally
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Replaces snd_error by the same steps as Button1, ending in BackgroundWorker6.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        'on broswse button click 
        Dim ofd As New OpenFileDialog 'a new open file dailog
        ' The dialog opens at the drive root.
        ofd.InitialDirectory = "/" 'set the Initial Directory 
        ' .wav or .vag choice.
        ofd.Filter = "Wav files (*.wav)|*wav|Vag files (*.vag)|*vag"
        ofd.RestoreDirectory = True

        ' Working folders for this run.
        CreateDirectory("/try")
        CreateDirectory("/try1")

        ' Requires the rco loaded by Button9.
        If Not (System.IO.File.Exists("/try1/system_plugin.rco")) Then
            MessageBox.Show("you didnt browse to you system_plugin.rco to edit")
            Exit Sub
        End If
        ' A cancel ends here.
        If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then 'what to do after you done browse

            Try
                ' Extension test for the direct .vag path.
                Dim ext As String = System.IO.Path.GetExtension(ofd.FileName) 'get extension
                If ext = ".vag" Then
                    ' Copied as snd_error.vag.
                    System.IO.File.Copy(ofd.FileName, "/try1/snd_error.vag", True)
                    ' BackgroundWorker6 replaces snd_error.
                    BackgroundWorker6.RunWorkerAsync()
                    Form5.Show()
                    Me.Hide()
                    Exit Sub
                End If

                ' Offset-52 test.
                Dim fs As New FileStream(ofd.FileName, FileMode.Open, FileAccess.Read)
                ' Scratch file 123.bin.
                Dim fso As New FileStream("/try/123.bin", FileMode.OpenOrCreate, FileAccess.Write)
                Dim br As BinaryReader = New BinaryReader(fs)
                Dim bw As BinaryWriter = New BinaryWriter(fso)
                Dim buff(4) As Byte
                ' Bytes 52 to 55.
                fs.Seek(52, SeekOrigin.Begin)
                fs.Read(buff, 0, 4)

                Dim j As Integer
                For j = 0 To 3
                    bw.Write(buff(j))
                Next
                ' Released for FileCompare.
                br.Close()
                bw.Close()
                fs.Close()
                fso.Close()
                ' Refusal on a match.
                If FileCompare("/try/123.bin", check) = True Then
                    MessageBox.Show("This is a atrac3 wav file.please uncompress before trying again")
                    ' /try removed.
                    DeleteDirectory("/try")
                    Exit Sub
                Else
                    ' Offset-36 test.
                    Dim ggg As New FileStream(ofd.FileName, FileMode.Open, FileAccess.Read)
                    Dim vvv As New FileStream("/try/123.bin", FileMode.OpenOrCreate, FileAccess.Write)
                    Dim pp As BinaryReader = New BinaryReader(ggg)
                    Dim uu As BinaryWriter = New BinaryWriter(vvv)
                    Dim leg(4) As Byte
                    ' Bytes 36 to 39.
                    ggg.Seek(36, SeekOrigin.Begin)
                    ggg.Read(leg, 0, 4)

                    Dim w As Integer

                    For w = 0 To 3
                        uu.Write(leg(w))

                    Next
                    ' Closed before comparing.
                    pp.Close()
                    uu.Close()
                    ggg.Close()
                    vvv.Close()
                    ' A match skips the offset-50 read.
                    If FileCompare("/try/123.bin", check) = True Then
                    Else
                        ' Offset-50 test.
                        Dim gggv As New FileStream(ofd.FileName, FileMode.Open, FileAccess.Read)
                        Dim vvvc As New FileStream("/try/123.bin", FileMode.OpenOrCreate, FileAccess.Write)
                        Dim op As BinaryReader = New BinaryReader(gggv)
                        Dim uio As BinaryWriter = New BinaryWriter(vvvc)
                        Dim legh(4) As Byte
                        ' Bytes 50 to 53.
                        gggv.Seek(50, SeekOrigin.Begin)
                        gggv.Read(legh, 0, 4)
                        Dim n As Integer
                        For n = 0 To 3
                            uio.Write(legh(n))
                        Next
                        ' Released before the final comparison.
                        op.Close()
                        uio.Close()
                        gggv.Close()
                        vvvc.Close()
                    End If
                    ' Final acceptance test.
                    If FileCompare("/try/123.bin", check) = True Then
                        ' Copy for BackgroundWorker6.
                        Try
                            If Not (ofd.FileName Is Nothing) Then
                                Dim fe As New FileStream(ofd.FileName, FileMode.Open, FileAccess.Read)
                                ' Target /try/1.wav.
                                Dim freeze As New FileStream("/try/1.wav", FileMode.OpenOrCreate, FileAccess.ReadWrite)
                                Dim rd As BinaryReader = New BinaryReader(fe)
                                Dim h As BinaryWriter = New BinaryWriter(freeze)
                                Dim cat As Byte
                                Dim t As Integer
                                ' One pass per byte.
                                For t = 0 To rd.BaseStream.Length - 1
                                    cat = rd.ReadByte()
                                    h.Write(cat)
                                Next t
                                ' Flushed before the worker starts.
                                rd.Close()
                                h.Close()
                                fe.Close()
                                freeze.Close()
                            End If
                        Finally
                        End Try
                    Else
                        ' No test matched.
                        MessageBox.Show("This is not a valid wav file")
                        ' /try removed.
                        DeleteDirectory("/try")
                        Exit Sub
                    End If
                    ' Form hidden until the worker completes.
                    Form5.Show()
                    Me.Hide()
                    ' BackgroundWorker6 applies the sound to snd_error.
                    BackgroundWorker6.RunWorkerAsync()

                End If

            Catch Ex As Exception
                ' Errors are shown and no worker is started.
                MessageBox.Show(Ex.Message)
            Finally
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Replaces snd_system_ok by the same steps as Button1, ending in BackgroundWorker7.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        'on broswse button click 
        Dim ofd As New OpenFileDialog 'a new open file dailog
        ' The dialog opens at the drive root.
        ofd.InitialDirectory = "/" 'set the Initial Directory 
        ' .wav or .vag.
        ofd.Filter = "Wav files (*.wav)|*wav|Vag files (*.vag)|*vag"
        ofd.RestoreDirectory = True

        ' Working folders.
        CreateDirectory("/try")
        CreateDirectory("/try1")

        ' Requires the loaded rco.
        If Not (System.IO.File.Exists("/try1/system_plugin.rco")) Then
            MessageBox.Show("you didnt browse to you system_plugin.rco to edit")
            Exit Sub
        End If
        ' A cancel ends here.
        If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then 'what to do after you done browse

            Try
                ' Extension test.
                Dim ext As String = System.IO.Path.GetExtension(ofd.FileName) 'get extension
                If ext = ".vag" Then
                    ' Copied as snd_system_ok.vag.
                    System.IO.File.Copy(ofd.FileName, "/try1/snd_system_ok.vag", True)
                    ' BackgroundWorker7 replaces snd_system_ok.
                    BackgroundWorker7.RunWorkerAsync()
                    Form5.Show()
                    Me.Hide()
                    Exit Sub
                End If

                ' Offset-52 test.
                Dim fs As New FileStream(ofd.FileName, FileMode.Open, FileAccess.Read)
                ' Scratch file.
                Dim fso As New FileStream("/try/123.bin", FileMode.OpenOrCreate, FileAccess.Write)
                Dim br As BinaryReader = New BinaryReader(fs)
                Dim bw As BinaryWriter = New BinaryWriter(fso)
                Dim buff(4) As Byte
                ' Bytes 52 to 55.
                fs.Seek(52, SeekOrigin.Begin)
                fs.Read(buff, 0, 4)

                Dim j As Integer
                For j = 0 To 3
                    bw.Write(buff(j))
                Next
                ' Released for FileCompare.
                br.Close()
                bw.Close()
                fs.Close()
                fso.Close()
                ' Refusal on a match.
                If FileCompare("/try/123.bin", check) = True Then
                    MessageBox.Show("This is a atrac3 wav file.please uncompress before trying again")
                    ' /try removed.
                    DeleteDirectory("/try")
                    Exit Sub
                Else
                    ' Offset-36 test.
                    Dim ggg As New FileStream(ofd.FileName, FileMode.Open, FileAccess.Read)
                    Dim vvv As New FileStream("/try/123.bin", FileMode.OpenOrCreate, FileAccess.Write)
                    Dim pp As BinaryReader = New BinaryReader(ggg)
                    Dim uu As BinaryWriter = New BinaryWriter(vvv)
                    Dim leg(4) As Byte
                    ' Bytes 36 to 39.
                    ggg.Seek(36, SeekOrigin.Begin)
                    ggg.Read(leg, 0, 4)

                    Dim w As Integer

                    For w = 0 To 3
                        uu.Write(leg(w))

                    Next
                    ' Closed before comparing.
                    pp.Close()
                    uu.Close()
                    ggg.Close()
                    vvv.Close()
                    ' A match skips the offset-50 read.
                    If FileCompare("/try/123.bin", check) = True Then
                    Else
                        ' Offset-50 test.
                        Dim gggv As New FileStream(ofd.FileName, FileMode.Open, FileAccess.Read)
                        Dim vvvc As New FileStream("/try/123.bin", FileMode.OpenOrCreate, FileAccess.Write)
                        Dim op As BinaryReader = New BinaryReader(gggv)
                        Dim uio As BinaryWriter = New BinaryWriter(vvvc)
                        Dim legh(4) As Byte
                        ' Bytes 50 to 53.
                        gggv.Seek(50, SeekOrigin.Begin)
                        gggv.Read(legh, 0, 4)
                        Dim n As Integer
                        For n = 0 To 3
                            uio.Write(legh(n))
                        Next
                        ' Released before the final comparison.
                        op.Close()
                        uio.Close()
                        gggv.Close()
                        vvvc.Close()
                    End If
                    ' Final acceptance test.
                    If FileCompare("/try/123.bin", check) = True Then
                        ' Copy for BackgroundWorker7.
                        Try
                            If Not (ofd.FileName Is Nothing) Then
                                Dim fe As New FileStream(ofd.FileName, FileMode.Open, FileAccess.Read)
                                ' Target /try/1.wav.
                                Dim freeze As New FileStream("/try/1.wav", FileMode.OpenOrCreate, FileAccess.ReadWrite)
                                Dim rd As BinaryReader = New BinaryReader(fe)
                                Dim h As BinaryWriter = New BinaryWriter(freeze)
                                Dim cat As Byte
                                Dim t As Integer
                                ' One pass per byte.
                                For t = 0 To rd.BaseStream.Length - 1
                                    cat = rd.ReadByte()
                                    h.Write(cat)
                                Next t
                                ' Flushed before the worker starts.
                                rd.Close()
                                h.Close()
                                fe.Close()
                                freeze.Close()
                            End If
                        Finally
                        End Try
                    Else
                        ' No test matched.
                        MessageBox.Show("This is not a valid wav file")
                        ' /try removed.
                        DeleteDirectory("/try")
                        Exit Sub
                    End If
                    ' Form hidden until the worker completes.
                    Form5.Show()
                    Me.Hide()
                    ' BackgroundWorker7 applies the sound to snd_system_ok.
                    BackgroundWorker7.RunWorkerAsync()

                End If

            Catch Ex As Exception
                ' Errors are shown and no worker is started.
                MessageBox.Show(Ex.Message)
            Finally
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Replaces snd_system_ng by the same steps as Button1, ending in BackgroundWorker8.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        'on broswse button click 
        Dim ofd As New OpenFileDialog 'a new open file dailog
        ' The dialog opens at the drive root.
        ofd.InitialDirectory = "/" 'set the Initial Directory 
        ' .wav or .vag.
        ofd.Filter = "Wav files (*.wav)|*wav|Vag files (*.vag)|*vag"
        ofd.RestoreDirectory = True

        ' Working folders.
        CreateDirectory("/try")
        CreateDirectory("/try1")

        ' Requires the loaded rco.
        If Not (System.IO.File.Exists("/try1/system_plugin.rco")) Then
            MessageBox.Show("you didnt browse to you system_plugin.rco to edit")
            Exit Sub
        End If
        ' A cancel ends here.
        If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then 'what to do after you done browse

            Try
                ' Extension test.
                Dim ext As String = System.IO.Path.GetExtension(ofd.FileName) 'get extension
                If ext = ".vag" Then
                    ' Copied as snd_system_ng.vag.
                    System.IO.File.Copy(ofd.FileName, "/try1/snd_system_ng.vag", True)
                    ' BackgroundWorker8 replaces snd_system_ng.
                    BackgroundWorker8.RunWorkerAsync()
                    Form5.Show()
                    Me.Hide()
                    Exit Sub
                End If

                ' Offset-52 test.
                Dim fs As New FileStream(ofd.FileName, FileMode.Open, FileAccess.Read)
                ' Scratch file.
                Dim fso As New FileStream("/try/123.bin", FileMode.OpenOrCreate, FileAccess.Write)
                Dim br As BinaryReader = New BinaryReader(fs)
                Dim bw As BinaryWriter = New BinaryWriter(fso)
                Dim buff(4) As Byte
                ' Bytes 52 to 55.
                fs.Seek(52, SeekOrigin.Begin)
                fs.Read(buff, 0, 4)

                Dim j As Integer
                For j = 0 To 3
                    bw.Write(buff(j))
                Next
                ' Released for FileCompare.
                br.Close()
                bw.Close()
                fs.Close()
                fso.Close()
                ' Refusal on a match.
                If FileCompare("/try/123.bin", check) = True Then
                    MessageBox.Show("This is a atrac3 wav file.please uncompress before trying again")
                    ' /try removed.
                    DeleteDirectory("/try")
                    Exit Sub
                Else
                    ' Offset-36 test.
                    Dim ggg As New FileStream(ofd.FileName, FileMode.Open, FileAccess.Read)
                    Dim vvv As New FileStream("/try/123.bin", FileMode.OpenOrCreate, FileAccess.Write)
                    Dim pp As BinaryReader = New BinaryReader(ggg)
                    Dim uu As BinaryWriter = New BinaryWriter(vvv)
                    Dim leg(4) As Byte
                    ' Bytes 36 to 39.
                    ggg.Seek(36, SeekOrigin.Begin)
                    ggg.Read(leg, 0, 4)

                    Dim w As Integer

                    For w = 0 To 3
                        uu.Write(leg(w))

                    Next
                    ' Closed before comparing.
                    pp.Close()
                    uu.Close()
                    ggg.Close()
                    vvv.Close()
                    ' A match skips the offset-50 read.
                    If FileCompare("/try/123.bin", check) = True Then
                    Else
                        ' Offset-50 test.
                        Dim gggv As New FileStream(ofd.FileName, FileMode.Open, FileAccess.Read)
                        Dim vvvc As New FileStream("/try/123.bin", FileMode.OpenOrCreate, FileAccess.Write)
                        Dim op As BinaryReader = New BinaryReader(gggv)
                        Dim uio As BinaryWriter = New BinaryWriter(vvvc)
                        Dim legh(4) As Byte
                        ' Bytes 50 to 53.
                        gggv.Seek(50, SeekOrigin.Begin)
                        gggv.Read(legh, 0, 4)
                        Dim n As Integer
                        For n = 0 To 3
                            uio.Write(legh(n))
                        Next
                        ' Released before the final comparison.
                        op.Close()
                        uio.Close()
                        gggv.Close()
                        vvvc.Close()
                    End If
                    ' Final acceptance test.
                    If FileCompare("/try/123.bin", check) = True Then
                        ' Copy for BackgroundWorker8.
                        Try
                            If Not (ofd.FileName Is Nothing) Then
                                Dim fe As New FileStream(ofd.FileName, FileMode.Open, FileAccess.Read)
                                ' Target /try/1.wav.
                                Dim freeze As New FileStream("/try/1.wav", FileMode.OpenOrCreate, FileAccess.ReadWrite)
                                Dim rd As BinaryReader = New BinaryReader(fe)
                                Dim h As BinaryWriter = New BinaryWriter(freeze)
                                Dim cat As Byte
                                Dim t As Integer
                                ' One pass per byte.
                                For t = 0 To rd.BaseStream.Length - 1
                                    cat = rd.ReadByte()
                                    h.Write(cat)
                                Next t
                                ' Flushed before the worker starts.
                                rd.Close()
                                h.Close()
                                fe.Close()
                                freeze.Close()
                            End If
                        Finally
                        End Try
                    Else
                        ' No test matched.
                        MessageBox.Show("This is not a valid wav file")
                        ' /try removed.
                        DeleteDirectory("/try")
                        Exit Sub
                    End If
                    ' Form hidden until the worker completes.
                    Form5.Show()
                    Me.Hide()
                    ' BackgroundWorker8 applies the sound to snd_system_ng.
                    BackgroundWorker8.RunWorkerAsync()

                End If

            Catch Ex As Exception
                ' Errors are shown and no worker is started.
                MessageBox.Show(Ex.Message)
            Finally
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Leaves this form after deleting both working folders, so an rco that has not been saved
    ''' through Button11 is lost along with its edited entries.
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        ' Removes the rco, its .bak copy and the copied rcotool; the result is ignored, so a
        ' locked file leaves the folder behind.
        DeleteDirectory("/try1")
        ' Removes any scratch files left by a refused or failed run.
        DeleteDirectory("/try")
        Me.Close()
        ' Form1 is shown after this form has been closed.
        Form1.Show()
    End Sub

    ''' <summary>
    ''' Writes the edited rco from /try1 to a path the user picks, then deletes /try1, so later
    ''' sound edits need the rco to be loaded again with Button9.
    ''' </summary>
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        Dim sfd As New SaveFileDialog 'a new save file dialog
        ' Only the default name in the dialog; the user can change it.
        sfd.FileName = "system_plugin"
        sfd.Filter = "RCO files (*.rco)|*.rco"
        sfd.RestoreDirectory = True
        ' A cancel leaves /try1 and the edited rco as they are.
        If sfd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            'what to do after you done browse
            Try

                ' The file is missing when no rco was loaded or the last save already removed
                ' /try1.
                If (System.IO.File.Exists("/try1/system_plugin.rco")) Then
                    Dim ggg As New FileStream("/try1/system_plugin.rco", FileMode.Open, FileAccess.Read)
                    ' FileMode.Create empties an existing target before writing, so the saved file
                    ' has exactly the length of the source.
                    Dim vvv As New FileStream(sfd.FileName, FileMode.Create, FileAccess.ReadWrite)
                    Dim pp As BinaryReader = New BinaryReader(ggg)
                    Dim uu As BinaryWriter = New BinaryWriter(vvv)
                    Dim leg As Byte
                    Dim w As Integer
                    ' The count is fixed from the source length at the start; an empty rco gives
                    ' the range 0 to -1, no passes, and an empty saved file.
                    For w = 0 To pp.BaseStream.Length - 1
                        ' One byte read and written per pass, so a 2000-byte rco takes 2000
                        ' passes.
                        leg = pp.ReadByte()
                        uu.Write(leg)

                    Next w
                    ' Closing the writer flushes the saved file before /try1 is deleted.
                    pp.Close()
                    uu.Close()
                    ggg.Close()
                    vvv.Close()
                    ' Runs only after a complete copy; when the copy throws, /try1 stays so the
                    ' save can be tried again.
                    DeleteDirectory("/try1")
                Else
                    ' Reached before any file is written, so the chosen path is left untouched.
                    MessageBox.Show("Theres no file to save for you didnt do something right lol")
                End If

            Catch Ex As Exception
                ' A failure while copying is shown and /try1 is kept.
                MessageBox.Show(Ex.Message)
            Finally
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread after Button1: converts /try/1.wav with part1 and part2, copies
    ''' any .vag they produce to /try1/snd_cursor.vag, and has rcotool put that sound into
    ''' system_plugin.rco.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' Do some time-consuming work on this thread.
        ' Do some time-consuming work on this thread.
        Dim execmd1 As New Process
        ' A second Process object, used for both part2 runs below.
        Dim execmd2 As New Process
        ' Create objects for the executable programs.
        execmd1.StartInfo.UseShellExecute = False
        ' No console window appears for the converters while Form5 is shown.
        execmd1.StartInfo.CreateNoWindow = True

        ' Relative to the current directory, which must be the application folder here; the ChDir
        ' at the end sets it back after rcotool has run in /try1.
        execmd1.StartInfo.FileName = "files/part1.exe" 'do any command line tasks must run as admin right click run as admin please
        ' The .wav written by the sound button; in the .vag path no 1.wav is written, so this step
        ' has no input from this run.
        execmd1.StartInfo.Arguments = "/try/1.wav"
        execmd1.Start()
        ' Every external step gets at most 1000 ms and is then killed if still running, and what
        ' it has written by then is dropped, so a long sound or a slow machine can leave no .vag,
        ' and then nothing is replaced.
        execmd1.WaitForExit(1000)
        ' HasExited is read only after the wait, so a step that finished within the time goes
        ' straight on.
        If Not (execmd1.HasExited) Then
            execmd1.Kill()
            execmd1.WaitForExit()
            ' The file removed is the one the next part2 step takes as input, so that step finds
            ' nothing to convert.
            System.IO.File.Delete("/try/1_L.WAV")
        End If
        ' Close frees the handle; the object itself is started again later with new StartInfo
        ' values for rcotool.
        execmd1.Close()
        ' StartInfo settings are set again even though they already match, so each run reads as a
        ' full setup.
        execmd2.StartInfo.UseShellExecute = False
        execmd2.StartInfo.CreateNoWindow = True
        execmd2.StartInfo.FileName = "files/part2.exe" 'do any command line tasks must run as admin right click run as admin please
        ' part2 is given the file expected from part1, so it depends on part1 having finished in
        ' time.
        execmd2.StartInfo.Arguments = "/try/1_L.WAV"
        execmd2.Start()
        execmd2.WaitForExit(1000)
        If Not (execmd2.HasExited) Then
            execmd2.Kill()
            execmd2.WaitForExit()
            ' Removes the file the copy below would otherwise pick up for snd_cursor.
            System.IO.File.Delete("/try/1_L.vag")
        End If
        ' Released before the same object is started for the second part2 run.
        execmd2.Close()
        execmd2.StartInfo.UseShellExecute = False
        execmd2.StartInfo.CreateNoWindow = True
        execmd2.StartInfo.FileName = "files/part2.exe" 'do any command line tasks must run as admin right click run as admin please
        ' Second run of part2, this time on 1.wav itself rather than on part1's output.
        execmd2.StartInfo.Arguments = "/try/1.wav"
        execmd2.Start()
        execmd2.WaitForExit(1000)
        If Not (execmd2.HasExited) Then
            execmd2.Kill()
            execmd2.WaitForExit()
            ' With this file gone, only 1_L.vag can reach snd_cursor.vag.
            System.IO.File.Delete("/try/1.vag")
        End If
        ' Both conversion paths are done; what follows only copies files and runs rcotool.
        execmd2.Close()
        ' Makes sure the target folder exists before the copies below.
        CreateDirectory("/try1")
        ' Output of the part1-then-part2 path; copied first so the next block can overwrite it.
        If (System.IO.File.Exists("/try/1_L.vag")) Then
            ' Overwrite True replaces the .vag placed by the sound button's .vag path, or one left
            ' from an earlier edit.
            System.IO.File.Copy("/try/1_L.vag", "/try1/snd_cursor.vag", True)
        End If

        ' When both files exist, 1.vag is copied last and wins: snd_cursor.vag ends up as a copy
        ' of 1.vag and 1_L.vag has no effect.
        If (System.IO.File.Exists("/try/1.vag")) Then
            ' When neither file exists, snd_cursor.vag keeps whatever was there before, such as a
            ' .vag the user chose directly.
            System.IO.File.Copy("/try/1.vag", "/try1/snd_cursor.vag", True)
        End If
        Try
            ' Copied before ChDir because "files/" only resolves while the current directory is
            ' the application folder; rcotool is then started from /try1.
            System.IO.File.Copy("files/rcotool.exe", "/try1/rcotool.exe", True)
            ' The scratch files 1.wav, 123.bin and the converters' output go with /try, so the
            ' next button starts from an empty folder.
            DeleteDirectory("/try")

            ' No .vag means nothing to replace, and the rco stays unchanged.
            If (System.IO.File.Exists("/try1/snd_cursor.vag")) Then
                ' The current directory is process-wide, so relative paths anywhere in the
                ' application resolve against /try1 until it is set back below.
                ChDir("/try1/")
                execmd1.StartInfo.UseShellExecute = False
                execmd1.StartInfo.CreateNoWindow = True
                ' Started by bare name after the ChDir, next to the copy made above.
                execmd1.StartInfo.FileName = "rcotool" 'do any command line tasks must run as admin right click run as admin please
                ' The arguments name the rco and the entry, both resolved relative to /try1.
                execmd1.StartInfo.Arguments = "-r system_plugin.rco snd_cursor"
                ' The rco is kept aside first, so that it can be put back if rcotool is cut off
                ' while it rewrites it.
                System.IO.File.Copy("/try1/system_plugin.rco", "/try1/system_plugin.bak", True)
                ' The backup exists before rcotool opens the rco.
                execmd1.Start()
                execmd1.WaitForExit(1000)
                If Not (execmd1.HasExited) Then
                    execmd1.Kill()
                    execmd1.WaitForExit()
                    ' Restores the rco saved before the run, so the entry keeps its previous
                    ' sound.
                    System.IO.File.Copy("/try1/system_plugin.bak", "/try1/system_plugin.rco", True)
                End If
                ' Handle released; the .bak stays in /try1 until that folder is deleted.
                execmd1.Close()
            End If
        Catch ex As Exception
            ' This catches only the steps inside the Try; an exception earlier, such as a
            ' converter that cannot be started, ends DoWork and reaches RunWorkerCompleted as
            ' e.Error.
            MessageBox.Show(ex.Message)
        Finally
        End Try

        ' Outside the Try, so the current directory goes back to the application folder even after
        ' a caught exception; the relative paths for the reference file and the converters need
        ' that.
        ChDir(My.Application.Info.DirectoryPath)

    End Sub

    ''' <summary>
    ''' BackgroundWorker2's work for Button2: the same conversion and rcotool steps as
    ''' BackgroundWorker1, with snd_decide as the entry name.
    ''' </summary>
    Private Sub BackgroundWorker2_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker2.DoWork
        Dim execmd1 As New Process
        ' Object reused for both part2 runs.
        Dim execmd2 As New Process
        ' Create objects for the executable programs.
        execmd1.StartInfo.UseShellExecute = False
        ' Converters run with no window.
        execmd1.StartInfo.CreateNoWindow = True
        ' Needs the application folder as current directory.
        execmd1.StartInfo.FileName = "files/part1.exe" 'do any command line tasks must run as admin right click run as admin please
        ' Input written by Button2's .wav path.
        execmd1.StartInfo.Arguments = "/try/1.wav"
        execmd1.Start()
        ' The step may run for up to one second before the check below.
        execmd1.WaitForExit(1000)
        If Not (execmd1.HasExited) Then
            execmd1.Kill()
            execmd1.WaitForExit()
            ' Removes part1's output once its run was cut off.
            System.IO.File.Delete("/try/1_L.WAV")
        End If
        ' Released before the object is used for rcotool later.
        execmd1.Close()
        execmd2.StartInfo.UseShellExecute = False
        execmd2.StartInfo.CreateNoWindow = True
        execmd2.StartInfo.FileName = "files/part2.exe" 'do any command line tasks must run as admin right click run as admin please
        ' Input taken from part1's output.
        execmd2.StartInfo.Arguments = "/try/1_L.WAV"
        execmd2.Start()
        execmd2.WaitForExit(1000)
        If Not (execmd2.HasExited) Then
            execmd2.Kill()
            execmd2.WaitForExit()
            ' Drops the first .vag after a cut-off run.
            System.IO.File.Delete("/try/1_L.vag")
        End If
        ' Released before the second part2 run.
        execmd2.Close()
        execmd2.StartInfo.UseShellExecute = False
        execmd2.StartInfo.CreateNoWindow = True
        execmd2.StartInfo.FileName = "files/part2.exe" 'do any command line tasks must run as admin right click run as admin please
        ' Second part2 run, on the original .wav.
        execmd2.StartInfo.Arguments = "/try/1.wav"
        execmd2.Start()
        execmd2.WaitForExit(1000)
        If Not (execmd2.HasExited) Then
            execmd2.Kill()
            execmd2.WaitForExit()
            ' Drops the second .vag after a cut-off run.
            System.IO.File.Delete("/try/1.vag")
        End If
        ' Conversion finished.
        execmd2.Close()
        ' Target folder for the copies below.
        CreateDirectory("/try1")
        If (System.IO.File.Exists("/try/1_L.vag")) Then
            ' Copied first, so 1.vag overwrites it when both exist.
            System.IO.File.Copy("/try/1_L.vag", "/try1/snd_decide.vag", True)
        End If

        If (System.IO.File.Exists("/try/1.vag")) Then
            ' 1.vag takes precedence for snd_decide.vag.
            System.IO.File.Copy("/try/1.vag", "/try1/snd_decide.vag", True)
        End If
        Try
            ' Copied while "files/" still resolves.
            System.IO.File.Copy("files/rcotool.exe", "/try1/rcotool.exe", True)
            ' Scratch folder removed.
            DeleteDirectory("/try")

            ' Skips rcotool when no .vag is present.
            If (System.IO.File.Exists("/try1/snd_decide.vag")) Then
                ' From here relative paths resolve against /try1.
                ChDir("/try1/")
                execmd1.StartInfo.UseShellExecute = False
                execmd1.StartInfo.CreateNoWindow = True
                execmd1.StartInfo.FileName = "rcotool" 'do any command line tasks must run as admin right click run as admin please
                ' The entry snd_decide is the one replaced in the rco.
                execmd1.StartInfo.Arguments = "-r system_plugin.rco snd_decide"
                ' Backup made before rcotool changes the rco.
                System.IO.File.Copy("/try1/system_plugin.rco", "/try1/system_plugin.bak", True)
                execmd1.Start()
                execmd1.WaitForExit(1000)
                If Not (execmd1.HasExited) Then
                    execmd1.Kill()
                    execmd1.WaitForExit()
                    ' Puts the saved rco back.
                    System.IO.File.Copy("/try1/system_plugin.bak", "/try1/system_plugin.rco", True)
                End If
                ' Releases the rcotool process.
                execmd1.Close()
            End If
        Catch ex As Exception
            ' Errors from the Try steps are shown.
            MessageBox.Show(ex.Message)
        Finally
        End Try

        ' Current directory back to the application folder, whether or not the Try threw.
        ChDir(My.Application.Info.DirectoryPath)
    End Sub
    ''' <summary>
    ''' BackgroundWorker3's work for Button3: the same conversion and rcotool steps, with snd_cancel
    ''' as the entry name.
    ''' </summary>
    Private Sub BackgroundWorker3_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker3.DoWork
        Dim execmd1 As New Process
        ' Object for the two part2 runs.
        Dim execmd2 As New Process
        ' Create objects for the executable programs.
        execmd1.StartInfo.UseShellExecute = False
        ' No window for the converters.
        execmd1.StartInfo.CreateNoWindow = True
        ' Resolved from the application folder.
        execmd1.StartInfo.FileName = "files/part1.exe" 'do any command line tasks must run as admin right click run as admin please
        ' The .wav from Button3.
        execmd1.StartInfo.Arguments = "/try/1.wav"
        execmd1.Start()
        ' Up to one second for part1.
        execmd1.WaitForExit(1000)
        If Not (execmd1.HasExited) Then
            execmd1.Kill()
            execmd1.WaitForExit()
            ' part1's output removed after a cut-off run.
            System.IO.File.Delete("/try/1_L.WAV")
        End If
        ' Released for later reuse.
        execmd1.Close()
        execmd2.StartInfo.UseShellExecute = False
        execmd2.StartInfo.CreateNoWindow = True
        execmd2.StartInfo.FileName = "files/part2.exe" 'do any command line tasks must run as admin right click run as admin please
        ' part1's output as input.
        execmd2.StartInfo.Arguments = "/try/1_L.WAV"
        execmd2.Start()
        execmd2.WaitForExit(1000)
        If Not (execmd2.HasExited) Then
            execmd2.Kill()
            execmd2.WaitForExit()
            ' First .vag dropped after a cut-off run.
            System.IO.File.Delete("/try/1_L.vag")
        End If
        ' Released before the second run.
        execmd2.Close()
        execmd2.StartInfo.UseShellExecute = False
        execmd2.StartInfo.CreateNoWindow = True
        execmd2.StartInfo.FileName = "files/part2.exe" 'do any command line tasks must run as admin right click run as admin please
        ' Second run on the original .wav.
        execmd2.StartInfo.Arguments = "/try/1.wav"
        execmd2.Start()
        execmd2.WaitForExit(1000)
        If Not (execmd2.HasExited) Then
            execmd2.Kill()
            execmd2.WaitForExit()
            ' Second .vag dropped after a cut-off run.
            System.IO.File.Delete("/try/1.vag")
        End If
        ' Conversion finished.
        execmd2.Close()
        ' Target folder ensured.
        CreateDirectory("/try1")
        If (System.IO.File.Exists("/try/1_L.vag")) Then
            ' First candidate for snd_cancel.vag.
            System.IO.File.Copy("/try/1_L.vag", "/try1/snd_cancel.vag", True)
        End If

        If (System.IO.File.Exists("/try/1.vag")) Then
            ' Overrides the first candidate when present.
            System.IO.File.Copy("/try/1.vag", "/try1/snd_cancel.vag", True)
        End If

                
        ' Steps from here report their own errors.
        Try
            ' rcotool copied before the directory changes.
            System.IO.File.Copy("files/rcotool.exe", "/try1/rcotool.exe", True)
            ' Scratch files removed.
            DeleteDirectory("/try")

            ' rcotool runs only with a .vag in place.
            If (System.IO.File.Exists("/try1/snd_cancel.vag")) Then
                ' Relative paths now point into /try1.
                ChDir("/try1/")
                execmd1.StartInfo.UseShellExecute = False
                execmd1.StartInfo.CreateNoWindow = True
                execmd1.StartInfo.FileName = "rcotool" 'do any command line tasks must run as admin right click run as admin please
                ' Replaces the snd_cancel entry.
                execmd1.StartInfo.Arguments = "-r system_plugin.rco snd_cancel"
                ' Backup before rcotool runs.
                System.IO.File.Copy("/try1/system_plugin.rco", "/try1/system_plugin.bak", True)
                execmd1.Start()
                execmd1.WaitForExit(1000)
                If Not (execmd1.HasExited) Then
                    execmd1.Kill()
                    execmd1.WaitForExit()
                    ' The saved rco is restored.
                    System.IO.File.Copy("/try1/system_plugin.bak", "/try1/system_plugin.rco", True)
                End If
                ' Process released.
                execmd1.Close()
            End If
        Catch ex As Exception
            ' Shown from the worker thread.
            MessageBox.Show(ex.Message)
        Finally
        End Try

        ' Back to the application folder.
        ChDir(My.Application.Info.DirectoryPath)
    End Sub
    ''' <summary>
    ''' BackgroundWorker4's work for Button4: the same conversion and rcotool steps, with
    ''' snd_category_decide as the entry name.
    ''' </summary>
    Private Sub BackgroundWorker4_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker4.DoWork
        Dim execmd1 As New Process
        ' Object for the two part2 runs.
        Dim execmd2 As New Process
        ' Create objects for the executable programs.
        execmd1.StartInfo.UseShellExecute = False
        ' No window.
        execmd1.StartInfo.CreateNoWindow = True
        ' From the application folder.
        execmd1.StartInfo.FileName = "files/part1.exe" 'do any command line tasks must run as admin right click run as admin please
        ' The .wav from Button4.
        execmd1.StartInfo.Arguments = "/try/1.wav"
        execmd1.Start()
        ' One-second wait for part1.
        execmd1.WaitForExit(1000)
        If Not (execmd1.HasExited) Then
            execmd1.Kill()
            execmd1.WaitForExit()
            ' part1's output removed.
            System.IO.File.Delete("/try/1_L.WAV")
        End If
        ' Released.
        execmd1.Close()
        execmd2.StartInfo.UseShellExecute = False
        execmd2.StartInfo.CreateNoWindow = True
        execmd2.StartInfo.FileName = "files/part2.exe" 'do any command line tasks must run as admin right click run as admin please
        ' Converts part1's output.
        execmd2.StartInfo.Arguments = "/try/1_L.WAV"
        execmd2.Start()
        execmd2.WaitForExit(1000)
        If Not (execmd2.HasExited) Then
            execmd2.Kill()
            execmd2.WaitForExit()
            ' First .vag removed.
            System.IO.File.Delete("/try/1_L.vag")
        End If
        ' Released before the second run.
        execmd2.Close()
        execmd2.StartInfo.UseShellExecute = False
        execmd2.StartInfo.CreateNoWindow = True
        execmd2.StartInfo.FileName = "files/part2.exe" 'do any command line tasks must run as admin right click run as admin please
        ' Converts the original .wav.
        execmd2.StartInfo.Arguments = "/try/1.wav"
        execmd2.Start()
        execmd2.WaitForExit(1000)
        If Not (execmd2.HasExited) Then
            execmd2.Kill()
            execmd2.WaitForExit()
            ' Second .vag removed.
            System.IO.File.Delete("/try/1.vag")
        End If
        ' Conversion finished.
        execmd2.Close()
        ' Target folder ensured.
        CreateDirectory("/try1")
        If (System.IO.File.Exists("/try/1_L.vag")) Then
            ' First candidate for snd_category_decide.vag.
            System.IO.File.Copy("/try/1_L.vag", "/try1/snd_category_decide.vag", True)
        End If

        If (System.IO.File.Exists("/try/1.vag")) Then
            ' 1.vag takes precedence.
            System.IO.File.Copy("/try/1.vag", "/try1/snd_category_decide.vag", True)
        End If

        ' Errors from here are shown by the Catch.
        Try
            ' rcotool copied while "files/" resolves.
            System.IO.File.Copy("files/rcotool.exe", "/try1/rcotool.exe", True)
            ' Scratch folder removed.
            DeleteDirectory("/try")

            ' Needs the .vag to exist.
            If (System.IO.File.Exists("/try1/snd_category_decide.vag")) Then
                ' Current directory set to /try1.
                ChDir("/try1/")
                execmd1.StartInfo.UseShellExecute = False
                execmd1.StartInfo.CreateNoWindow = True
                execmd1.StartInfo.FileName = "rcotool" 'do any command line tasks must run as admin right click run as admin please
                ' Replaces the snd_category_decide entry.
                execmd1.StartInfo.Arguments = "-r system_plugin.rco snd_category_decide"
                ' Backup before rcotool runs.
                System.IO.File.Copy("/try1/system_plugin.rco", "/try1/system_plugin.bak", True)
                execmd1.Start()
                execmd1.WaitForExit(1000)
                If Not (execmd1.HasExited) Then
                    execmd1.Kill()
                    execmd1.WaitForExit()
                    ' Restores the rco.
                    System.IO.File.Copy("/try1/system_plugin.bak", "/try1/system_plugin.rco", True)
                End If
                ' Process released.
                execmd1.Close()
            End If
        Catch ex As Exception
            ' Error shown.
            MessageBox.Show(ex.Message)
        Finally
        End Try

        ' Back to the application folder.
        ChDir(My.Application.Info.DirectoryPath)
    End Sub
    ''' <summary>
    ''' BackgroundWorker5's work for Button5: the same conversion and rcotool steps, with snd_option
    ''' as the entry name.
    ''' </summary>
    Private Sub BackgroundWorker5_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker5.DoWork
        Dim execmd1 As New Process
        ' Object for the two part2 runs.
        Dim execmd2 As New Process
        ' Create objects for the executable programs.
        execmd1.StartInfo.UseShellExecute = False
        ' No window.
        execmd1.StartInfo.CreateNoWindow = True
        ' From the application folder.
        execmd1.StartInfo.FileName = "files/part1.exe" 'do any command line tasks must run as admin right click run as admin please
        ' The .wav from Button5.
        execmd1.StartInfo.Arguments = "/try/1.wav"
        execmd1.Start()
        ' One-second wait for part1.
        execmd1.WaitForExit(1000)
        If Not (execmd1.HasExited) Then
            execmd1.Kill()
            execmd1.WaitForExit()
            ' part1's output removed.
            System.IO.File.Delete("/try/1_L.WAV")
        End If
        ' Released.
        execmd1.Close()
        execmd2.StartInfo.UseShellExecute = False
        execmd2.StartInfo.CreateNoWindow = True
        execmd2.StartInfo.FileName = "files/part2.exe" 'do any command line tasks must run as admin right click run as admin please
        ' Converts part1's output.
        execmd2.StartInfo.Arguments = "/try/1_L.WAV"
        execmd2.Start()
        execmd2.WaitForExit(1000)
        If Not (execmd2.HasExited) Then
            execmd2.Kill()
            execmd2.WaitForExit()
            ' First .vag removed.
            System.IO.File.Delete("/try/1_L.vag")
        End If
        ' Released.
        execmd2.Close()
        execmd2.StartInfo.UseShellExecute = False
        execmd2.StartInfo.CreateNoWindow = True
        execmd2.StartInfo.FileName = "files/part2.exe" 'do any command line tasks must run as admin right click run as admin please
        ' Converts the original .wav.
        execmd2.StartInfo.Arguments = "/try/1.wav"
        execmd2.Start()
        execmd2.WaitForExit(1000)
        If Not (execmd2.HasExited) Then
            execmd2.Kill()
            execmd2.WaitForExit()
            ' Second .vag removed.
            System.IO.File.Delete("/try/1.vag")
        End If
        ' Conversion finished.
        execmd2.Close()
        ' Target folder ensured.
        CreateDirectory("/try1")
        If (System.IO.File.Exists("/try/1_L.vag")) Then
            ' First candidate for snd_option.vag.
            System.IO.File.Copy("/try/1_L.vag", "/try1/snd_option.vag", True)
        End If

        If (System.IO.File.Exists("/try/1.vag")) Then
            ' 1.vag takes precedence.
            System.IO.File.Copy("/try/1.vag", "/try1/snd_option.vag", True)
        End If
        ' Errors from here are shown.
        Try
            ' rcotool copied while "files/" resolves.
            System.IO.File.Copy("files/rcotool.exe", "/try1/rcotool.exe", True)
            ' Scratch folder removed.
            DeleteDirectory("/try")

            ' Needs the .vag.
            If (System.IO.File.Exists("/try1/snd_option.vag")) Then
                ' Current directory set to /try1.
                ChDir("/try1/")
                execmd1.StartInfo.UseShellExecute = False
                execmd1.StartInfo.CreateNoWindow = True
                execmd1.StartInfo.FileName = "rcotool" 'do any command line tasks must run as admin right click run as admin please
                ' Replaces the snd_option entry.
                execmd1.StartInfo.Arguments = "-r system_plugin.rco snd_option"
                ' Backup before rcotool runs.
                System.IO.File.Copy("/try1/system_plugin.rco", "/try1/system_plugin.bak", True)
                execmd1.Start()
                execmd1.WaitForExit(1000)
                If Not (execmd1.HasExited) Then
                    execmd1.Kill()
                    execmd1.WaitForExit()
                    ' Restores the rco.
                    System.IO.File.Copy("/try1/system_plugin.bak", "/try1/system_plugin.rco", True)
                End If
                ' Process released.
                execmd1.Close()
            End If
        Catch ex As Exception
            ' Error shown.
            MessageBox.Show(ex.Message)
        Finally
        End Try

        ' Back to the application folder.
        ChDir(My.Application.Info.DirectoryPath)
    End Sub
    ''' <summary>
    ''' BackgroundWorker6's work for Button6: the same conversion and rcotool steps, with snd_error
    ''' as the entry name.
    ''' </summary>
    Private Sub BackgroundWorker6_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker6.DoWork
        Dim execmd1 As New Process
        ' Object for the two part2 runs.
        Dim execmd2 As New Process
        ' Create objects for the executable programs.
        execmd1.StartInfo.UseShellExecute = False
        ' No window.
        execmd1.StartInfo.CreateNoWindow = True
        ' From the application folder.
        execmd1.StartInfo.FileName = "files/part1.exe" 'do any command line tasks must run as admin right click run as admin please
        ' The .wav from Button6.
        execmd1.StartInfo.Arguments = "/try/1.wav"
        execmd1.Start()
        ' One-second wait for part1.
        execmd1.WaitForExit(1000)
        If Not (execmd1.HasExited) Then
            execmd1.Kill()
            execmd1.WaitForExit()
            ' part1's output removed.
            System.IO.File.Delete("/try/1_L.WAV")
        End If
        ' Released.
        execmd1.Close()
        execmd2.StartInfo.UseShellExecute = False
        execmd2.StartInfo.CreateNoWindow = True
        execmd2.StartInfo.FileName = "files/part2.exe" 'do any command line tasks must run as admin right click run as admin please
        ' Converts part1's output.
        execmd2.StartInfo.Arguments = "/try/1_L.WAV"
        execmd2.Start()
        execmd2.WaitForExit(1000)
        If Not (execmd2.HasExited) Then
            execmd2.Kill()
            execmd2.WaitForExit()
            ' First .vag removed.
            System.IO.File.Delete("/try/1_L.vag")
        End If
        ' Released.
        execmd2.Close()
        execmd2.StartInfo.UseShellExecute = False
        execmd2.StartInfo.CreateNoWindow = True
        execmd2.StartInfo.FileName = "files/part2.exe" 'do any command line tasks must run as admin right click run as admin please
        ' Converts the original .wav.
        execmd2.StartInfo.Arguments = "/try/1.wav"
        execmd2.Start()
        execmd2.WaitForExit(1000)
        If Not (execmd2.HasExited) Then
            execmd2.Kill()
            execmd2.WaitForExit()
            ' Second .vag removed.
            System.IO.File.Delete("/try/1.vag")
        End If
        ' Conversion finished.
        execmd2.Close()
        ' Target folder ensured.
        CreateDirectory("/try1")
        If (System.IO.File.Exists("/try/1_L.vag")) Then
            ' First candidate for snd_error.vag.
            System.IO.File.Copy("/try/1_L.vag", "/try1/snd_error.vag", True)
        End If

        If (System.IO.File.Exists("/try/1.vag")) Then
            ' 1.vag takes precedence.
            System.IO.File.Copy("/try/1.vag", "/try1/snd_error.vag", True)
        End If
        ' Errors from here are shown.
        Try
            ' rcotool copied while "files/" resolves.
            System.IO.File.Copy("files/rcotool.exe", "/try1/rcotool.exe", True)
            ' Scratch folder removed.
            DeleteDirectory("/try")

            ' Needs the .vag.
            If (System.IO.File.Exists("/try1/snd_error.vag")) Then
                ' Current directory set to /try1.
                ChDir("/try1/")
                execmd1.StartInfo.UseShellExecute = False
                execmd1.StartInfo.CreateNoWindow = True
                execmd1.StartInfo.FileName = "rcotool" 'do any command line tasks must run as admin right click run as admin please
                ' Replaces the snd_error entry.
                execmd1.StartInfo.Arguments = "-r system_plugin.rco snd_error"
                ' Backup before rcotool runs.
                System.IO.File.Copy("/try1/system_plugin.rco", "/try1/system_plugin.bak", True)
                execmd1.Start()
                execmd1.WaitForExit(1000)
                If Not (execmd1.HasExited) Then
                    execmd1.Kill()
                    execmd1.WaitForExit()
                    ' Restores the rco.
                    System.IO.File.Copy("/try1/system_plugin.bak", "/try1/system_plugin.rco", True)
                End If
                ' Process released.
                execmd1.Close()
            End If
        Catch ex As Exception
            ' Error shown.
            MessageBox.Show(ex.Message)
        Finally
        End Try

        ' Back to the application folder.
        ChDir(My.Application.Info.DirectoryPath)
    End Sub
    ''' <summary>
    ''' BackgroundWorker7's work for Button7: the same conversion and rcotool steps, with
    ''' snd_system_ok as the entry name.
    ''' </summary>
    Private Sub BackgroundWorker7_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker7.DoWork
        Dim execmd1 As New Process
        ' Object for the two part2 runs.
        Dim execmd2 As New Process
        ' Create objects for the executable programs.
        execmd1.StartInfo.UseShellExecute = False
        ' No window.
        execmd1.StartInfo.CreateNoWindow = True
        ' From the application folder.
        execmd1.StartInfo.FileName = "files/part1.exe" 'do any command line tasks must run as admin right click run as admin please
        ' The .wav from Button7.
        execmd1.StartInfo.Arguments = "/try/1.wav"
        execmd1.Start()
        ' One-second wait for part1.
        execmd1.WaitForExit(1000)
        If Not (execmd1.HasExited) Then
            execmd1.Kill()
            execmd1.WaitForExit()
            ' part1's output removed.
            System.IO.File.Delete("/try/1_L.WAV")
        End If
        ' Released.
        execmd1.Close()
        execmd2.StartInfo.UseShellExecute = False
        execmd2.StartInfo.CreateNoWindow = True
        execmd2.StartInfo.FileName = "files/part2.exe" 'do any command line tasks must run as admin right click run as admin please
        ' Converts part1's output.
        execmd2.StartInfo.Arguments = "/try/1_L.WAV"
        execmd2.Start()
        execmd2.WaitForExit(1000)
        If Not (execmd2.HasExited) Then
            execmd2.Kill()
            execmd2.WaitForExit()
            ' First .vag removed.
            System.IO.File.Delete("/try/1_L.vag")
        End If
        ' Released.
        execmd2.Close()
        execmd2.StartInfo.UseShellExecute = False
        execmd2.StartInfo.CreateNoWindow = True
        execmd2.StartInfo.FileName = "files/part2.exe" 'do any command line tasks must run as admin right click run as admin please
        ' Converts the original .wav.
        execmd2.StartInfo.Arguments = "/try/1.wav"
        execmd2.Start()
        execmd2.WaitForExit(1000)
        If Not (execmd2.HasExited) Then
            execmd2.Kill()
            execmd2.WaitForExit()
            ' Second .vag removed.
            System.IO.File.Delete("/try/1.vag")
        End If
        ' Conversion finished.
        execmd2.Close()
        ' Target folder ensured.
        CreateDirectory("/try1")
        If (System.IO.File.Exists("/try/1_L.vag")) Then
            ' First candidate for snd_system_ok.vag.
            System.IO.File.Copy("/try/1_L.vag", "/try1/snd_system_ok.vag", True)
        End If

        If (System.IO.File.Exists("/try/1.vag")) Then
            ' 1.vag takes precedence.
            System.IO.File.Copy("/try/1.vag", "/try1/snd_system_ok.vag", True)
        End If
        ' Errors from here are shown.
        Try
            ' rcotool copied while "files/" resolves.
            System.IO.File.Copy("files/rcotool.exe", "/try1/rcotool.exe", True)
            ' Scratch folder removed.
            DeleteDirectory("/try")

            ' Needs the .vag.
            If (System.IO.File.Exists("/try1/snd_system_ok.vag")) Then
                ' Current directory set to /try1.
                ChDir("/try1/")
                execmd1.StartInfo.UseShellExecute = False
                execmd1.StartInfo.CreateNoWindow = True
                execmd1.StartInfo.FileName = "rcotool" 'do any command line tasks must run as admin right click run as admin please
                ' Replaces the snd_system_ok entry.
                execmd1.StartInfo.Arguments = "-r system_plugin.rco snd_system_ok"
                ' Backup before rcotool runs.
                System.IO.File.Copy("/try1/system_plugin.rco", "/try1/system_plugin.bak", True)
                execmd1.Start()
                execmd1.WaitForExit(1000)
                If Not (execmd1.HasExited) Then
                    execmd1.Kill()
                    execmd1.WaitForExit()
                    ' Restores the rco.
                    System.IO.File.Copy("/try1/system_plugin.bak", "/try1/system_plugin.rco", True)
                End If
                ' Process released.
                execmd1.Close()
            End If
        Catch ex As Exception
            ' Error shown.
            MessageBox.Show(ex.Message)
        Finally
        End Try

        ' Back to the application folder.
        ChDir(My.Application.Info.DirectoryPath)
    End Sub
    ''' <summary>
    ''' BackgroundWorker8's work for Button8: the same conversion and rcotool steps, with
    ''' snd_system_ng as the entry name.
    ''' </summary>
    Private Sub BackgroundWorker8_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker8.DoWork
        Dim execmd1 As New Process
        ' Object for the two part2 runs.
        Dim execmd2 As New Process
        ' Create objects for the executable programs.
        execmd1.StartInfo.UseShellExecute = False
        ' No window.
        execmd1.StartInfo.CreateNoWindow = True
        ' From the application folder.
        execmd1.StartInfo.FileName = "files/part1.exe" 'do any command line tasks must run as admin right click run as admin please
        ' The .wav from Button8.
        execmd1.StartInfo.Arguments = "/try/1.wav"
        execmd1.Start()
        ' One-second wait for part1.
        execmd1.WaitForExit(1000)
        If Not (execmd1.HasExited) Then
            execmd1.Kill()
            execmd1.WaitForExit()
            ' part1's output removed.
            System.IO.File.Delete("/try/1_L.WAV")
        End If
        ' Released.
        execmd1.Close()
        execmd2.StartInfo.UseShellExecute = False
        execmd2.StartInfo.CreateNoWindow = True
        execmd2.StartInfo.FileName = "files/part2.exe" 'do any command line tasks must run as admin right click run as admin please
        ' Converts part1's output.
        execmd2.StartInfo.Arguments = "/try/1_L.WAV"
        execmd2.Start()
        execmd2.WaitForExit(1000)
        If Not (execmd2.HasExited) Then
            execmd2.Kill()
            execmd2.WaitForExit()
            ' First .vag removed.
            System.IO.File.Delete("/try/1_L.vag")
        End If
        ' Released.
        execmd2.Close()

        execmd2.StartInfo.UseShellExecute = False
        execmd2.StartInfo.CreateNoWindow = True
        ' Converts the original .wav.
        execmd2.StartInfo.FileName = "files/part2.exe" 'do any command line tasks must run as admin right click run as admin please
        execmd2.StartInfo.Arguments = "/try/1.wav"
        execmd2.Start()
        execmd2.WaitForExit(1000)
        If Not (execmd2.HasExited) Then
            execmd2.Kill()
            execmd2.WaitForExit()
            ' Second .vag removed.
            System.IO.File.Delete("/try/1.vag")
        End If
        ' Conversion finished.
        execmd2.Close()
        ' Target folder ensured.
        CreateDirectory("/try1")
        If (System.IO.File.Exists("/try/1_L.vag")) Then
            ' First candidate for snd_system_ng.vag.
            System.IO.File.Copy("/try/1_L.vag", "/try1/snd_system_ng.vag", True)
        End If

        If (System.IO.File.Exists("/try/1.vag")) Then
            ' 1.vag takes precedence.
            System.IO.File.Copy("/try/1.vag", "/try1/snd_system_ng.vag", True)
        End If

        ' Errors from here are shown.
        Try
            ' rcotool copied while "files/" resolves.
            System.IO.File.Copy("files/rcotool.exe", "/try1/rcotool.exe", True)
            ' Scratch folder removed.
            DeleteDirectory("/try")

            ' Needs the .vag.
            If (System.IO.File.Exists("/try1/snd_system_ng.vag")) Then
                ' Current directory set to /try1.
                ChDir("/try1/")
                execmd1.StartInfo.UseShellExecute = False
                execmd1.StartInfo.CreateNoWindow = True
                execmd1.StartInfo.FileName = "rcotool" 'do any command line tasks must run as admin right click run as admin please
                ' Replaces the snd_system_ng entry.
                execmd1.StartInfo.Arguments = "-r system_plugin.rco snd_system_ng"
                ' Backup before rcotool runs.
                System.IO.File.Copy("/try1/system_plugin.rco", "/try1/system_plugin.bak", True)
                execmd1.Start()
                execmd1.WaitForExit(1000)
                If Not (execmd1.HasExited) Then
                    execmd1.Kill()
                    execmd1.WaitForExit()
                    ' Restores the rco.
                    System.IO.File.Copy("/try1/system_plugin.bak", "/try1/system_plugin.rco", True)
                End If
                ' Process released.
                execmd1.Close()
            End If
        Catch ex As Exception
            ' Error shown.
            MessageBox.Show(ex.Message)
        Finally
        End Try

        ' Back to the application folder.
        ChDir(My.Application.Info.DirectoryPath)
    End Sub

    ''' <summary>
    ''' Raised on the UI thread once DoWork returns or throws, so the forms can be touched here. It
    ''' runs the same way in both cases, and then shows e.Error when DoWork threw.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ' Closing Form5 and showing this form undo the switch the sound button made when it
        ' started the worker.
        Form5.Close()
        ' Once shown, the sound buttons can be used again and can start a new run.
        Me.Show()
        If e.Error IsNot Nothing Then MessageBox.Show(e.Error.Message)
    End Sub

    ''' <summary>
    ''' Same ending as BackgroundWorker1's: runs on the UI thread after DoWork, whether it returned
    ''' or threw.
    ''' </summary>
    Private Sub BackgroundWorker2_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker2.RunWorkerCompleted
        ' Form5 was shown by Button2 when it started this worker.
        Form5.Close()
        Me.Show()
        ' Shows an exception that escaped DoWork's own Try, such as a converter that could not be
        ' started.
        If e.Error IsNot Nothing Then MessageBox.Show(e.Error.Message)
    End Sub

    ''' <summary>
    ''' Same ending for BackgroundWorker3.
    ''' </summary>
    Private Sub BackgroundWorker3_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker3.RunWorkerCompleted
        ' Form5 was shown by Button3.
        Form5.Close()
        Me.Show()
        ' Reports only what DoWork did not catch itself.
        If e.Error IsNot Nothing Then MessageBox.Show(e.Error.Message)
    End Sub

    ''' <summary>
    ''' Same ending for BackgroundWorker4.
    ''' </summary>
    Private Sub BackgroundWorker4_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker4.RunWorkerCompleted
        ' Form5 was shown by Button4.
        Form5.Close()
        Me.Show()
        ' Reports an exception that escaped DoWork.
        If e.Error IsNot Nothing Then MessageBox.Show(e.Error.Message)
    End Sub

    ''' <summary>
    ''' Same ending for BackgroundWorker5.
    ''' </summary>
    Private Sub BackgroundWorker5_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker5.RunWorkerCompleted
        ' Form5 was shown by Button5.
        Form5.Close()
        Me.Show()
        ' Reports an exception that escaped DoWork.
        If e.Error IsNot Nothing Then MessageBox.Show(e.Error.Message)
    End Sub

    ''' <summary>
    ''' Same ending for BackgroundWorker6.
    ''' </summary>
    Private Sub BackgroundWorker6_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker6.RunWorkerCompleted
        ' Form5 was shown by Button6.
        Form5.Close()
        Me.Show()
        ' Reports an exception that escaped DoWork.
        If e.Error IsNot Nothing Then MessageBox.Show(e.Error.Message)
    End Sub

    ''' <summary>
    ''' Same ending for BackgroundWorker7.
    ''' </summary>
    Private Sub BackgroundWorker7_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker7.RunWorkerCompleted
        ' Form5 was shown by Button7.
        Form5.Close()
        Me.Show()
        ' Reports an exception that escaped DoWork.
        If e.Error IsNot Nothing Then MessageBox.Show(e.Error.Message)
    End Sub

    ''' <summary>
    ''' Same ending for BackgroundWorker8.
    ''' </summary>
    Private Sub BackgroundWorker8_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker8.RunWorkerCompleted
        ' Form5 was shown by Button8.
        Form5.Close()
        Me.Show()
        ' Reports an exception that escaped DoWork.
        If e.Error IsNot Nothing Then MessageBox.Show(e.Error.Message)
    End Sub
End Class
