' Converts audio files dropped on the form by running external helper programs in a scratch
' folder, /try, at the root of the current drive, and also works as a menu that opens other forms
' or a readme, or closes the form. Each dropped path goes from DragDrop to ProcessFile, which
' picks a direction by extension. It copies the input and any helpers into /try, runs the helpers
' with time limits, copies the result next to the source and deletes /try. Other files are first
' screened by comparing 4-byte slices at fixed offsets against the check file using FileCompare.
' The relative paths in the fields need the current directory to be the application folder, and
' the .vag branch restores it after changing it.
Imports System.IO

Public Class Form1
    ''' <summary>
    ''' Reference bytes for FileCompare. FileCompare rejects any length difference first, so this
    ''' file must hold exactly the 4 bytes being matched, or no file ever passes.
    ''' </summary>
    Dim check As String = "files/1234.txt"
    Dim parta As String = "files/parta.exe"
    Dim partb As String = "files/partb.exe"


    ''' <summary>
    ''' Same path counts as equal without opening anything, and a failure opening file2 closes file1
    ''' before the exception is rethrown to the caller.
    ''' </summary>
    Private Function FileCompare(ByVal file1 As String, ByVal file2 As String) As Boolean
        ' See if they are the same file.
        If file1 = file2 Then Return True
        Dim byte1 As Integer
        Dim byte2 As Integer
        ' Open the two files.
        Dim fs1 As New FileStream(file1, FileMode.Open, FileAccess.Read)
        Dim fs2 As FileStream
        Try
            fs2 = New FileStream(file2, FileMode.Open, FileAccess.Read)
        Catch
            fs1.Close()
            Throw
        End Try

        ' Check the file sizes. If they are not the same, the files 
        ' are not the same.
        If fs1.Length <> fs2.Length Then
            ' Close the file
            fs1.Close()
            fs2.Close()
            ' Return false to indicate files are different
            Return False
        End If
        ' The sizes are equal here, so both streams reach the end on the same read. Example: two
        ' matching 4-byte files give four equal bytes, then both reads return -1, the loop stops
        ' and -1 - -1 = 0 gives True. A first difference such as 16 against 32 stops the loop with
        ' a nonzero difference.
        Do
            ' Read one byte from each file.
            byte1 = fs1.ReadByte
            byte2 = fs2.ReadByte
            ' Compare the byte
        Loop While byte1 = byte2 And byte1 <> -1
        ' Close the files.
        fs1.Close()
        fs2.Close()
        ' Return the success of the comparison. "byte1" is 
        ' equal to "byte2" at this point only if the files are 
        ' the same.
        Return byte1 - byte2 = 0
    End Function

    ''' <summary>
    ''' DirectoryInfo.Create does nothing if the folder already exists, so this returns True in that
    ''' case too. Any exception becomes False, and the callers here ignore the result.
    ''' </summary>
    Public Function CreateDirectory(ByVal FullPath As String) As Boolean
        Dim dirInf As DirectoryInfo

        dirInf = New DirectoryInfo(FullPath)

        Try
            dirInf.Create()
            CreateDirectory = True
        Catch
            CreateDirectory = False
        End Try
    End Function
    ''' <summary>
    ''' Creates NewSubDirectory under ParentPath and reports any exception as False instead of
    ''' raising it.
    ''' </summary>
    Public Function CreateSubDirectory(ByVal ParentPath As String, _
    ByVal NewSubDirectory As String) As Boolean
        Dim dirInf As DirectoryInfo

        dirInf = New DirectoryInfo(ParentPath)

        Try
            dirInf.CreateSubdirectory(NewSubDirectory)
            CreateSubDirectory = True
        Catch
            CreateSubDirectory = False
        End Try
    End Function
    ''' <summary>
    ''' Deletes recursively, so files left by the helpers go too. A missing folder or a locked file
    ''' becomes False, which lets the repeated cleanup calls in ProcessFile run harmlessly.
    ''' </summary>
    Public Function DeleteDirectory(ByVal FullPath As String) As Boolean
        Dim dirInf As DirectoryInfo

        dirInf = New DirectoryInfo(FullPath)

        Try
            dirInf.Delete(True)
            DeleteDirectory = True
        Catch
            DeleteDirectory = False
        End Try
    End Function

    Public Sub Form1_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles Me.DragDrop
        Dim fileName As String
        ' The FileDrop data is an array of path strings, and they are converted one at a time on
        ' the UI thread, so the form does not respond until every file is done.
        For Each fileName In e.Data.GetData(DataFormats.FileDrop)
            ProcessFile(fileName)
        Next
        e.Effect = DragDropEffects.Copy
    End Sub
    Public Sub Form1_DragOver(ByVal sender As Object, ByVal e As DragEventArgs) Handles Me.DragOver
        ' Only file drops are accepted, and the Copy effect shows that on the cursor.
        If e.Data.GetDataPresent(DataFormats.FileDrop) = False Then
            e.Effect = DragDropEffects.None
        Else
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    Sub ProcessFile(ByVal fileName As String)
        Dim extension As String
        ' Each output name keeps the source path up to and including its dot and appends a new
        ' extension. For example, C:\a\song.vag becomes C:\a\song. plus wav.
        extension = IO.Path.GetExtension(fileName)
        ' The test ignores case, so ".VAG" also goes here; every other extension goes to the WAV branch.
        If extension.ToLower = ".vag" Then
            CreateDirectory("/try")
            Dim Proc As New Process
            Try
                If fileName IsNot Nothing Then
                    IO.File.Copy(fileName, "/try/1.vag", True)
                    IO.File.Copy(parta, "/try/parta.exe", True)
                    IO.File.Copy(partb, "/try/partb.exe", True)
                End If
                ' The final File.Copy does not overwrite, so an existing .wav would make it throw
                ' after the slow conversion. The check refuses early instead, and Exit Sub still
                ' runs the Finally block.
                If IO.File.Exists(fileName.Substring(0, fileName.Length - 3) & "wav") Then
                    MessageBox.Show("The wav file of this name already exists.please rename or something")
                    DeleteDirectory("/try")
                    Exit Sub
                End If
                ' The helpers are started by bare name with relative arguments such as 1.vag. The
                ' child process inherits this directory, so every name resolves inside /try.
                ChDir("/try/")
                Proc.StartInfo.UseShellExecute = False
                Proc.StartInfo.CreateNoWindow = True
                Proc.StartInfo.FileName = "parta"
                Proc.StartInfo.Arguments = "1.vag"
                Proc.Start()
                ' parta gets 5 seconds and partb gets 100 seconds. A helper still running at its
                ' limit is killed, and the output check below decides the result.
                Proc.WaitForExit(5000)
                If Not Proc.HasExited Then
                    Proc.Kill()
                End If
                Proc.Close()

                ' The same Process object is started again after Close with a new StartInfo. The
                ' code expects parta to leave 1.pcm in /try for partb.
                Proc.StartInfo.UseShellExecute = False
                Proc.StartInfo.CreateNoWindow = True
                Proc.StartInfo.FileName = "partb"
                Proc.StartInfo.Arguments = "1.pcm -16 -s"
                Proc.Start()
                Proc.WaitForExit(100000)
                If Not Proc.HasExited Then
                    Proc.Kill()
                End If
                Proc.Close()
                If IO.File.Exists("/try/1.wav") Then
                    IO.File.Copy("/try/1.wav", fileName.Substring(0, fileName.Length - 3) & "wav")
                Else
                    MessageBox.Show("Try and drag it in again or im Sorry i can't convert this file")
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally
                ' The fields and the part1/part2 paths are relative, so the application folder
                ' must be current again before the next drop is processed.
                ChDir(My.Application.Info.DirectoryPath)
                DeleteDirectory("/try")
            End Try
        Else

            CreateDirectory("/try")
            Dim part1 As New Process
            Dim part2 As New Process
            Try
                Dim fs As New FileStream(fileName, FileMode.Open, FileAccess.Read)
                ' OpenOrCreate does not truncate, so 123.bin is overwritten in place. Each pass
                ' writes exactly 4 bytes, which keeps the file at 4 bytes across the three checks.
                Dim output As New FileStream("/try/123.bin", FileMode.OpenOrCreate, FileAccess.Write)
                Dim br As New BinaryReader(fs)
                Dim bw As New BinaryWriter(output)
                Dim bytes() As Byte = New Byte(4) {}
                Dim i As Integer
                ' A file whose 4 bytes at offset 52 match the reference is refused outright.
                ' Otherwise the bytes at offset 36 are tested, then those at offset 50.
                fs.Seek(52, SeekOrigin.Begin)
                fs.Read(bytes, 0, 4)
                For i = 0 To 3
                    bw.Write(bytes(i))
                Next
                br.Close()
                bw.Close()
                fs.Close()
                output.Close()
                If FileCompare("/try/123.bin", check) Then
                    MessageBox.Show("This is a atrac3 wav file.please uncompress before trying again")
                    DeleteDirectory("/try")
                    Exit Sub
                End If
                fs = New FileStream(fileName, FileMode.Open, FileAccess.Read)
                output = New FileStream("/try/123.bin", FileMode.OpenOrCreate, FileAccess.Write)
                br = New BinaryReader(fs)
                bw = New BinaryWriter(output)
                Dim buffer() As Byte = New Byte(4) {}
                Dim j As Integer
                fs.Seek(36, SeekOrigin.Begin)
                fs.Read(buffer, 0, 4)
                For j = 0 To 3
                    bw.Write(buffer(j))
                Next
                br.Close()
                bw.Close()
                fs.Close()
                output.Close()
                ' The empty Then branch leaves the offset-36 bytes in 123.bin. Only a mismatch
                ' overwrites them with the bytes at offset 50, so the test below accepts the file
                ' if either slice matches.
                If FileCompare("/try/123.bin", check) Then
                Else
                    fs = New FileStream(fileName, FileMode.Open, FileAccess.Read)
                    output = New FileStream("/try/123.bin", FileMode.OpenOrCreate, FileAccess.Write)
                    br = New BinaryReader(fs)
                    bw = New BinaryWriter(output)
                    Dim buffer2() As Byte = New Byte(4) {}
                    Dim k As Integer
                    fs.Seek(50, SeekOrigin.Begin)
                    fs.Read(buffer2, 0, 4)
                    For k = 0 To 3
                        bw.Write(buffer2(k))
                    Next
                    br.Close()
                    bw.Close()
                    fs.Close()
                    output.Close()
                End If
                If FileCompare("/try/123.bin", check) Then
                    Try
                        If fileName IsNot Nothing Then
                            IO.File.Copy(fileName, "/try/1.wav", True)
                        End If
                        part1.StartInfo.UseShellExecute = False
                        part1.StartInfo.CreateNoWindow = True
                        ' These helper paths are relative to the current directory, which the .vag
                        ' branch always restores to the application folder.
                        part1.StartInfo.FileName = "files/part1.exe"
                        part1.StartInfo.Arguments = "/try/1.wav"
                        part1.Start()
                        ' The code expects part1 to write /try/1_L.WAV, which is handed to part2
                        ' next. Each run here gets 1 second.
                        part1.WaitForExit(1000)
                        If Not part1.HasExited Then
                            part1.Kill()
                            ' A converter cut off at its limit may have written only part of its
                            ' output; it is waited for, and that output dropped.
                            part1.WaitForExit()
                            IO.File.Delete("/try/1_L.WAV")
                        End If
                        part1.Close()

                        part2.StartInfo.UseShellExecute = False
                        part2.StartInfo.CreateNoWindow = True
                        part2.StartInfo.FileName = "files/part2.exe"
                        part2.StartInfo.Arguments = "/try/1_L.WAV"
                        part2.Start()
                        part2.WaitForExit(1000)
                        If Not part2.HasExited Then
                            part2.Kill()
                            part2.WaitForExit()
                            IO.File.Delete("/try/1_L.vag")
                        End If
                        part2.Close()

                        ' part2 runs a second time, on the full copy, to produce /try/1.vag as a
                        ' fallback.
                        part2.StartInfo.UseShellExecute = False
                        part2.StartInfo.CreateNoWindow = True
                        part2.StartInfo.FileName = "files/part2.exe"
                        part2.StartInfo.Arguments = "/try/1.wav"
                        part2.Start()
                        part2.WaitForExit(1000)
                        If Not part2.HasExited Then
                            part2.Kill()
                            part2.WaitForExit()
                            IO.File.Delete("/try/1.vag")
                        End If
                        part2.Close()
                        ' The output made from 1_L.WAV is preferred. The 1.vag output is used only
                        ' if the first is missing, and File.Copy throws if the target .vag already
                        ' exists, which the outer Catch reports.
                        If IO.File.Exists("/try/1_L.vag") Then
                            IO.File.Copy("/try/1_L.vag", fileName.Substring(0, fileName.Length - 3) & "vag")
                        Else : If IO.File.Exists("/try/1.vag") Then
                                IO.File.Copy("/try/1.vag", fileName.Substring(0, fileName.Length - 3) & "vag")
                            Else
                                MessageBox.Show("Sorry i can't convert this file,please change the Attributes then try again")
                            End If
                        End If
                    Finally

                    End Try
                Else
                    MessageBox.Show("This is not a valid wav file")
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally
                ' /try is removed even after Exit Sub or an exception. This branch never changes
                ' the current directory, so nothing is restored here.
                DeleteDirectory("/try")
            End Try
        End If

    End Sub


    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Try
            ' With shell execute, the readme opens in whatever program is registered for its type.
            ' The relative path resolves against the current directory.
            Dim readme As New ProcessStartInfo
            readme.UseShellExecute = True
            readme.FileName = "files/readme.htm"
            Process.Start(readme)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            'Status of the operation.
        Finally
        End Try
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        Me.Close()
        'Closes the form
    End Sub

    ''' <summary>
    ''' Hide keeps this form alive while the other form is shown, so it can be shown again later.
    ''' The other three buttons below work the same way.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Form2.Show()
        Me.Hide()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Form3.Show()
        Me.Hide()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Form4.Show()
        Me.Hide()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Form6.Show()
        Me.Hide()
    End Sub
End Class
