' Lets the user pick a resource file, copies it to a working folder named test at the root of the
' current drive, and then pulls single sound entries out of it by running rcotool there: one
' button for each of eight sounds, plus one that pulls all eight. Each sound button hides this
' form, shows Form5 and starts its own BackgroundWorker. That worker's DoWork copies rcotool into
' the working folder, changes the current directory to it, runs the tool with the sound name and
' copies the resulting .vag file into an Extracted Vags folder on the desktop. The matching
' RunWorkerCompleted handler closes Form5 and shows this form again. The workers need the browse
' button to have placed system_plugin.rco in the working folder first, and they need a current
' directory that holds files/rcotool.exe, which is why each worker resets it to the application
' folder at its end.
Imports System.IO
Imports System.ComponentModel
Public Class Form3
    ''' <summary>
    ''' Read once per form instance. Each worker joins it with "/Extracted Vags" to build the
    ''' destination folder, and Windows accepts the forward slash as a separator.
    ''' </summary>
    Dim desktop As String = Environment.GetFolderPath(Environment.SpecialFolder.Desktop) ' find the desktop folder

    ''' <summary>
    ''' Returns True when both paths name files with identical bytes. Only an exact string match
    ''' counts as the same file, so two spellings of one path still open both streams.
    ''' </summary>
    Private Function FileCompare(ByVal file1 As String, ByVal file2 As String) As Boolean
        Dim file1byte As Integer, file2byte As Integer
        Dim fs1 As FileStream, fs2 As FileStream

        ' Determine if the same file was referenced two times.
        If file1 = file2 Then
            ' Return True to indicate that the files are the same.
            Return True
        End If
        ' Open the two files.
        fs1 = New FileStream(file1, FileMode.Open)
        fs2 = New FileStream(file2, FileMode.Open)
        ' Check the file sizes. If they are not the same, the files
        ' are not the same.
        If fs1.Length <> fs2.Length Then
            ' Close the file
            fs1.Close()
            fs2.Close()

            ' Return false to indicate files are different
            Return False
        End If
        ' Read and compare a byte from each file until either a
        ' non-matching set of bytes is found or until the end of
        ' file1 is reached.
        Do
            ' Read one byte from each file.
            file1byte = fs1.ReadByte
            file2byte = fs2.ReadByte
        Loop Until (file1byte <> file2byte) Or (file1byte = -1)

        ' Close the files.
        fs1.Close()
        fs2.Close()

        ' Return the success of the comparison. "file1byte" is
        ' equal to "file2byte" at this point only if the files are
        ' the same.
        Return ((file1byte - file2byte) = 0)
    End Function
    ''' <summary>
    ''' Returns True when the folder exists after the call. DirectoryInfo.Create does nothing for a
    ''' folder that is already there and also creates any missing parent folders. Any exception is
    ''' swallowed and reported only as False.
    ''' </summary>
    Function CreateDirectory(ByVal FullPath As String) As Boolean

        Dim MyDir As New DirectoryInfo(FullPath)

        Try
            MyDir.Create()
            Return True

        Catch
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Creates NewSubDirectory under ParentPath and turns any exception into False, the same way
    ''' CreateDirectory does.
    ''' </summary>
    Function CreateSubDirectory(ByVal ParentPath As String, ByVal NewSubDirectory As String) _
        As Boolean

        Dim MyDir As New DirectoryInfo(ParentPath)

        Try
            MyDir.CreateSubdirectory(NewSubDirectory)
            Return True

        Catch
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Returns False for a missing folder, a folder that still has contents, or any other failure,
    ''' because every exception is caught.
    ''' </summary>
    Function DeleteDirectory(ByVal FullPath As String) As Boolean

        Dim MyDir As New DirectoryInfo(FullPath)

        ' If directory or files within it are marked as read only, delete will fail.
        Try
            ' False keeps the delete from recursing, so a folder that still holds anything stays.
            MyDir.Delete(False)
            Return True

        Catch
            Return False
        End Try

    End Function

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        ' This removes the working copy of the resource file, rcotool.exe and the .vag files left
        ' in C:\test. The Extracted Vags folder on the desktop is kept. A failed delete only shows
        ' in the return value, which is ignored here.
        ' Only the files this form places there are removed, and then the folder if nothing else
        ' is left in it, so files of the user's own in a folder of that name stay.
        For Each placed As String In New String() {"system_plugin.rco", "rcotool.exe", "snd_cursor.vag", "snd_decide.vag", _
            "snd_cancel.vag", "snd_category_decide.vag", "snd_option.vag", "snd_error.vag", "snd_system_ok.vag", "snd_system_ng.vag"}
            If File.Exists("/test/" & placed) Then File.Delete("/test/" & placed)
        Next
        DeleteDirectory("/test")
        Me.Close()
        Form1.Show()

    End Sub

    ''' <summary>
    ''' Copies the chosen .rco file to /test/system_plugin.rco, the fixed name that every worker
    ''' checks for and passes to rcotool. The copy is made byte by byte through a BinaryReader and a
    ''' BinaryWriter.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click

        Dim br As BinaryReader
        Dim bw As BinaryWriter


        Dim openFD As OpenFileDialog = New OpenFileDialog

        ' A leading slash resolves to the root of the current drive, the same as the "/test" paths
        ' used throughout this form.
        openFD.InitialDirectory = "/"
        ' The pattern has no dot, so it matches any name ending in rco.
        openFD.Filter = "Rco files (*.rco)|*rco"
        ' This puts the current directory back after the dialog closes. The workers rely on the
        ' current directory to find files/rcotool.exe.
        openFD.RestoreDirectory = True
        ' The folder is created before the dialog opens, so the target path below exists even on a
        ' first run.
        CreateDirectory("/test")

        If openFD.ShowDialog = Windows.Forms.DialogResult.OK Then
            Try
                If Not openFD.FileName Is Nothing Then
                    Dim fi As New System.IO.FileStream(openFD.FileName, IO.FileMode.Open, IO.FileAccess.Read)
                    ' FileMode.Create truncates an existing working copy, so a new pick replaces
                    ' the previous plugin completely.
                    Dim fs As New System.IO.FileStream("/test/system_plugin.rco", IO.FileMode.Create, IO.FileAccess.ReadWrite)
                    br = New BinaryReader(fi)
                    bw = New BinaryWriter(fs)

                    Dim b As Byte
                    Dim m As Integer
                    For m = 0 To br.BaseStream.Length - 1
                        b = br.ReadByte
                        bw.Write(b)
                    Next
                    ' Closing the reader and writer also closes their streams. The later Close
                    ' calls on fi and fs then have nothing left to do.
                    br.Close()
                    bw.Close()
                    fi.Close()
                    fs.Close()
                End If

            Catch ex As Exception
                ' Any failure to open, read or write is shown to the user, and no file handle
                ' outlives that failure.
                MessageBox.Show(ex.Message)
            Finally
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Each sound button follows the same order: show Form5, hide this form, then start the worker.
    ''' The worker's RunWorkerCompleted handler undoes the first two steps. Buttons 1 to 8 each
    ''' start the worker for one sound.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Form5.Show()
        Me.Hide()
        BackgroundWorker1.RunWorkerAsync()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Form5.Show()
        Me.Hide()
        BackgroundWorker2.RunWorkerAsync()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Form5.Show()
        Me.Hide()
        BackgroundWorker3.RunWorkerAsync()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Form5.Show()
        Me.Hide()
        BackgroundWorker4.RunWorkerAsync()
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Form5.Show()
        Me.Hide()
        BackgroundWorker5.RunWorkerAsync()
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Form5.Show()
        Me.Hide()
        BackgroundWorker6.RunWorkerAsync()
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Form5.Show()
        Me.Hide()
        BackgroundWorker7.RunWorkerAsync()
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Form5.Show()
        Me.Hide()
        BackgroundWorker8.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Button11 starts the worker that extracts all eight sounds in a row.
    ''' </summary>
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        Form5.Show()
        Me.Hide()
        BackgroundWorker9.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Runs on a pool thread. It extracts snd_cursor with rcotool and copies it to the desktop
    ''' folder. Workers 2 to 8 repeat these steps, changing only the sound name in the arguments and
    ''' in the two file paths.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork

        Dim vpk As New Process
        ' The folder must exist before the File.Delete below, which throws for a missing folder
        ' but not for a missing file.
        CreateDirectory("/test")
        Try


            ' The working copy exists only after the browse button has run. Without it, the user
            ' is asked to browse instead.
            Dim check1 As Boolean = File.Exists("/test/system_plugin.rco")
            If check1 = True Then
                ' The path is relative, so it resolves against the current directory, which the
                ' line at the end of this method sets back to the application folder. Overwrite is
                ' on, so a copy from an earlier run does not stop this one.
                File.Copy("files/rcotool.exe", "/test/rcotool.exe", True)
                ' The child process inherits this working directory. That is how the bare names
                ' rcotool and system_plugin.rco in the start info are found, and where the tool
                ' writes its .vag output.
                ChDir("/test/")
                vpk.StartInfo.UseShellExecute = False
                vpk.StartInfo.CreateNoWindow = True
                vpk.StartInfo.FileName = "rcotool"
                vpk.StartInfo.Arguments = "-g system_plugin.rco snd_cursor"
                ' A sound left by an earlier run is removed first, so that only what rcotool writes now
                ' is copied out.
                File.Delete("/test/snd_cursor.vag")
                vpk.Start()
                ' The tool gets at most one second. A run that is still going after that is
                ' killed, and if it wrote no .vag file, the copy below throws.
                vpk.WaitForExit(1000)

                If vpk.HasExited = False Then
                    vpk.Kill()
                End If
                vpk.Close()
                ' Returns True when the folder already exists, so repeated runs keep adding to the
                ' same desktop folder.
                CreateDirectory(desktop & "/Extracted Vags")
                ' Overwrite is on, so a second extraction of the same sound replaces the file on
                ' the desktop. A missing source file raises FileNotFoundException, which the Catch
                ' below shows.
                File.Copy("/test/snd_cursor.vag", desktop & "/Extracted Vags/snd_cursor.vag", True)


            Else
                MessageBox.Show("you need to browse to the system plugin you want to extract from")


            End If

        Catch ex As Exception
            ' Every failure, whether a copy, a start or a missing output, ends the attempt with a
            ' message box. The worker still completes normally, so RunWorkerCompleted always
            ' brings the form back.
            MessageBox.Show(ex.Message)
        Finally

        End Try
        ' This sits outside the Try, so it runs after success and after a caught error. It
        ' restores the directory in which the next run's relative files/rcotool.exe path is
        ' resolved.
        ChDir(My.Application.Info.DirectoryPath)

    End Sub

    ''' <summary>
    ''' Same steps as BackgroundWorker1_DoWork, for snd_decide.
    ''' </summary>
    Private Sub BackgroundWorker2_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker2.DoWork

        Dim vpk As New Process
        CreateDirectory("/test")
        Try


            Dim check1 As Boolean = File.Exists("/test/system_plugin.rco")
            If check1 = True Then
                File.Copy("files/rcotool.exe", "/test/rcotool.exe", True)
                ChDir("/test/")
                vpk.StartInfo.UseShellExecute = False
                vpk.StartInfo.CreateNoWindow = True
                vpk.StartInfo.FileName = "rcotool"
                vpk.StartInfo.Arguments = "-g system_plugin.rco snd_decide"
                File.Delete("/test/snd_decide.vag")
                vpk.Start()
                vpk.WaitForExit(1000)

                If vpk.HasExited = False Then
                    vpk.Kill()
                End If
                vpk.Close()
                CreateDirectory(desktop & "/Extracted Vags")
                File.Copy("/test/snd_decide.vag", desktop & "/Extracted Vags/snd_decide.vag", True)


            Else
                MessageBox.Show("you need to browse to the system plugin you want to extract from")


            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally

        End Try
        ChDir(My.Application.Info.DirectoryPath)

    End Sub


    ''' <summary>
    ''' Same steps as BackgroundWorker1_DoWork, for snd_cancel.
    ''' </summary>
    Private Sub BackgroundWorker3_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker3.DoWork

        Dim vpk As New Process
        CreateDirectory("/test")
        Try


            Dim check1 As Boolean = File.Exists("/test/system_plugin.rco")
            If check1 = True Then
                File.Copy("files/rcotool.exe", "/test/rcotool.exe", True)
                ChDir("/test/")
                vpk.StartInfo.UseShellExecute = False
                vpk.StartInfo.CreateNoWindow = True
                vpk.StartInfo.FileName = "rcotool"
                vpk.StartInfo.Arguments = "-g system_plugin.rco snd_cancel"
                File.Delete("/test/snd_cancel.vag")
                vpk.Start()
                vpk.WaitForExit(1000)

                If vpk.HasExited = False Then
                    vpk.Kill()
                End If
                vpk.Close()
                CreateDirectory(desktop & "/Extracted Vags")
                File.Copy("/test/snd_cancel.vag", desktop & "/Extracted Vags/snd_cancel.vag", True)


            Else
                MessageBox.Show("you need to browse to the system plugin you want to extract from")


            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally

        End Try
        ChDir(My.Application.Info.DirectoryPath)

    End Sub


    ''' <summary>
    ''' Same steps as BackgroundWorker1_DoWork, for snd_category_decide.
    ''' </summary>
    Private Sub BackgroundWorker4_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker4.DoWork

        Dim vpk As New Process
        CreateDirectory("/test")
        Try


            Dim check1 As Boolean = File.Exists("/test/system_plugin.rco")
            If check1 = True Then
                File.Copy("files/rcotool.exe", "/test/rcotool.exe", True)
                ChDir("/test/")
                vpk.StartInfo.UseShellExecute = False
                vpk.StartInfo.CreateNoWindow = True
                vpk.StartInfo.FileName = "rcotool"
                vpk.StartInfo.Arguments = "-g system_plugin.rco snd_category_decide"
                File.Delete("/test/snd_category_decide.vag")
                vpk.Start()
                vpk.WaitForExit(1000)

                If vpk.HasExited = False Then
                    vpk.Kill()
                End If
                vpk.Close()
                CreateDirectory(desktop & "/Extracted Vags")
                File.Copy("/test/snd_category_decide.vag", desktop & "/Extracted Vags/snd_category_decide.vag", True)


            Else
                MessageBox.Show("you need to browse to the system plugin you want to extract from")


            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally

        End Try
        ChDir(My.Application.Info.DirectoryPath)


    End Sub

    ''' <summary>
    ''' Same steps as BackgroundWorker1_DoWork, for snd_option.
    ''' </summary>
    Private Sub BackgroundWorker5_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker5.DoWork

        Dim vpk As New Process
        CreateDirectory("/test")
        Try


            Dim check1 As Boolean = File.Exists("/test/system_plugin.rco")
            If check1 = True Then
                File.Copy("files/rcotool.exe", "/test/rcotool.exe", True)
                ChDir("/test/")
                vpk.StartInfo.UseShellExecute = False
                vpk.StartInfo.CreateNoWindow = True
                vpk.StartInfo.FileName = "rcotool"
                vpk.StartInfo.Arguments = "-g system_plugin.rco snd_option"
                File.Delete("/test/snd_option.vag")
                vpk.Start()
                vpk.WaitForExit(1000)

                If vpk.HasExited = False Then
                    vpk.Kill()
                End If
                vpk.Close()
                CreateDirectory(desktop & "/Extracted Vags")
                File.Copy("/test/snd_option.vag", desktop & "/Extracted Vags/snd_option.vag", True)


            Else
                MessageBox.Show("you need to browse to the system plugin you want to extract from")


            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally

        End Try
        ChDir(My.Application.Info.DirectoryPath)


    End Sub

    ''' <summary>
    ''' Same steps as BackgroundWorker1_DoWork, for snd_error.
    ''' </summary>
    Private Sub BackgroundWorker6_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker6.DoWork

        Dim vpk As New Process
        CreateDirectory("/test")
        Try


            Dim check1 As Boolean = File.Exists("/test/system_plugin.rco")
            If check1 = True Then
                File.Copy("files/rcotool.exe", "/test/rcotool.exe", True)
                ChDir("/test/")
                vpk.StartInfo.UseShellExecute = False
                vpk.StartInfo.CreateNoWindow = True
                vpk.StartInfo.FileName = "rcotool"
                vpk.StartInfo.Arguments = "-g system_plugin.rco snd_error"
                File.Delete("/test/snd_error.vag")
                vpk.Start()
                vpk.WaitForExit(1000)

                If vpk.HasExited = False Then
                    vpk.Kill()
                End If
                vpk.Close()
                CreateDirectory(desktop & "/Extracted Vags")
                File.Copy("/test/snd_error.vag", desktop & "/Extracted Vags/snd_error.vag", True)


            Else
                MessageBox.Show("you need to browse to the system plugin you want to extract from")


            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally

        End Try
        ChDir(My.Application.Info.DirectoryPath)

    End Sub

    ''' <summary>
    ''' Same steps as BackgroundWorker1_DoWork, for snd_system_ok.
    ''' </summary>
    Private Sub BackgroundWorker7_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker7.DoWork
        Dim vpk As New Process
        CreateDirectory("/test")
        Try


            Dim check1 As Boolean = File.Exists("/test/system_plugin.rco")
            If check1 = True Then
                File.Copy("files/rcotool.exe", "/test/rcotool.exe", True)
                ChDir("/test/")
                vpk.StartInfo.UseShellExecute = False
                vpk.StartInfo.CreateNoWindow = True
                vpk.StartInfo.FileName = "rcotool"
                vpk.StartInfo.Arguments = "-g system_plugin.rco snd_system_ok"
                File.Delete("/test/snd_system_ok.vag")
                vpk.Start()
                vpk.WaitForExit(1000)

                If vpk.HasExited = False Then
                    vpk.Kill()
                End If
                vpk.Close()
                CreateDirectory(desktop & "/Extracted Vags")
                File.Copy("/test/snd_system_ok.vag", desktop & "/Extracted Vags/snd_system_ok.vag", True)


            Else
                MessageBox.Show("you need to browse to the system plugin you want to extract from")


            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally

        End Try
        ChDir(My.Application.Info.DirectoryPath)


    End Sub

    ''' <summary>
    ''' Same steps as BackgroundWorker1_DoWork, for snd_system_ng.
    ''' </summary>
    Private Sub BackgroundWorker8_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker8.DoWork
        Dim vpk As New Process
        CreateDirectory("/test")
        Try


            Dim check1 As Boolean = File.Exists("/test/system_plugin.rco")
            If check1 = True Then
                File.Copy("files/rcotool.exe", "/test/rcotool.exe", True)
                ChDir("/test/")
                vpk.StartInfo.UseShellExecute = False
                vpk.StartInfo.CreateNoWindow = True
                vpk.StartInfo.FileName = "rcotool"
                vpk.StartInfo.Arguments = "-g system_plugin.rco snd_system_ng"
                File.Delete("/test/snd_system_ng.vag")
                vpk.Start()
                vpk.WaitForExit(1000)

                If vpk.HasExited = False Then
                    vpk.Kill()
                End If
                vpk.Close()
                CreateDirectory(desktop & "/Extracted Vags")
                File.Copy("/test/snd_system_ng.vag", desktop & "/Extracted Vags/snd_system_ng.vag", True)


            Else
                MessageBox.Show("you need to browse to the system plugin you want to extract from")


            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally

        End Try
        ChDir(My.Application.Info.DirectoryPath)

    End Sub

    ''' <summary>
    ''' Extracts all eight sounds in turn with one Process object, in the order cursor, decide,
    ''' cancel, category_decide, option, error, system_ok, system_ng. All eight share one Try, so
    ''' the first sound that fails to start or copy skips every sound after it, while the files
    ''' already copied stay on the desktop.
    ''' </summary>
    Private Sub BackgroundWorker9_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker9.DoWork

        Dim vpk As New Process
        CreateDirectory("/test")
        Try


            Dim check1 As Boolean = File.Exists("/test/system_plugin.rco")
            If check1 = True Then
                File.Copy("files/rcotool.exe", "/test/rcotool.exe", True)
                ChDir("/test/")
                vpk.StartInfo.UseShellExecute = False
                vpk.StartInfo.CreateNoWindow = True
                vpk.StartInfo.FileName = "rcotool"
                vpk.StartInfo.Arguments = "-g system_plugin.rco snd_cursor"
                File.Delete("/test/snd_cursor.vag")
                vpk.Start()
                vpk.WaitForExit(1000)

                If vpk.HasExited = False Then
                    vpk.Kill()
                End If
                vpk.Close()
                ' The desktop folder is created once, before the first copy. The later copies in
                ' this method rely on it already being there.
                CreateDirectory(desktop & "/Extracted Vags")
                File.Copy("/test/snd_cursor.vag", desktop & "/Extracted Vags/snd_cursor.vag", True)

                ' The start info is set again before each run, with only the Arguments changing to
                ' the next sound name. The working directory set above still applies to every run.
                vpk.StartInfo.UseShellExecute = False
                vpk.StartInfo.CreateNoWindow = True
                vpk.StartInfo.FileName = "rcotool"
                vpk.StartInfo.Arguments = "-g system_plugin.rco snd_decide"
                File.Delete("/test/snd_decide.vag")
                vpk.Start()
                vpk.WaitForExit(1000)

                If vpk.HasExited = False Then
                    vpk.Kill()
                End If
                vpk.Close()
                File.Copy("/test/snd_decide.vag", desktop & "/Extracted Vags/snd_decide.vag", True)

                vpk.StartInfo.UseShellExecute = False
                vpk.StartInfo.CreateNoWindow = True
                vpk.StartInfo.FileName = "rcotool"
                vpk.StartInfo.Arguments = "-g system_plugin.rco snd_cancel"
                File.Delete("/test/snd_cancel.vag")
                vpk.Start()
                vpk.WaitForExit(1000)

                If vpk.HasExited = False Then
                    vpk.Kill()
                End If
                vpk.Close()
                File.Copy("/test/snd_cancel.vag", desktop & "/Extracted Vags/snd_cancel.vag", True)

                vpk.StartInfo.UseShellExecute = False
                vpk.StartInfo.CreateNoWindow = True
                vpk.StartInfo.FileName = "rcotool"
                vpk.StartInfo.Arguments = "-g system_plugin.rco snd_category_decide"
                File.Delete("/test/snd_category_decide.vag")
                vpk.Start()
                vpk.WaitForExit(1000)

                If vpk.HasExited = False Then
                    vpk.Kill()
                End If
                vpk.Close()
                File.Copy("/test/snd_category_decide.vag", desktop & "/Extracted Vags/snd_category_decide.vag", True)

                vpk.StartInfo.UseShellExecute = False
                vpk.StartInfo.CreateNoWindow = True
                vpk.StartInfo.FileName = "rcotool"
                vpk.StartInfo.Arguments = "-g system_plugin.rco snd_option"
                File.Delete("/test/snd_option.vag")
                vpk.Start()
                vpk.WaitForExit(1000)

                If vpk.HasExited = False Then
                    vpk.Kill()
                End If
                vpk.Close()
                File.Copy("/test/snd_option.vag", desktop & "/Extracted Vags/snd_option.vag", True)

                vpk.StartInfo.UseShellExecute = False
                vpk.StartInfo.CreateNoWindow = True
                vpk.StartInfo.FileName = "rcotool"
                vpk.StartInfo.Arguments = "-g system_plugin.rco snd_error"
                File.Delete("/test/snd_error.vag")
                vpk.Start()
                vpk.WaitForExit(1000)

                If vpk.HasExited = False Then
                    vpk.Kill()
                End If
                vpk.Close()
                File.Copy("/test/snd_error.vag", desktop & "/Extracted Vags/snd_error.vag", True)

                vpk.StartInfo.UseShellExecute = False
                vpk.StartInfo.CreateNoWindow = True
                vpk.StartInfo.FileName = "rcotool"
                vpk.StartInfo.Arguments = "-g system_plugin.rco snd_system_ok"
                File.Delete("/test/snd_system_ok.vag")
                vpk.Start()
                vpk.WaitForExit(1000)

                If vpk.HasExited = False Then
                    vpk.Kill()
                End If
                vpk.Close()
                File.Copy("/test/snd_system_ok.vag", desktop & "/Extracted Vags/snd_system_ok.vag", True)

                vpk.StartInfo.UseShellExecute = False
                vpk.StartInfo.CreateNoWindow = True
                vpk.StartInfo.FileName = "rcotool"
                vpk.StartInfo.Arguments = "-g system_plugin.rco snd_system_ng"
                File.Delete("/test/snd_system_ng.vag")
                vpk.Start()
                vpk.WaitForExit(1000)

                If vpk.HasExited = False Then
                    vpk.Kill()
                End If
                vpk.Close()
                File.Copy("/test/snd_system_ng.vag", desktop & "/Extracted Vags/snd_system_ng.vag", True)


            Else
                MessageBox.Show("you need to browse to the system plugin you want to extract from")


            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally

        End Try
        ChDir(My.Application.Info.DirectoryPath)
    End Sub

    ''' <summary>
    ''' BackgroundWorker raises this event on the thread that started it, here the UI thread, so the
    ''' forms can be closed and shown directly. Every RunWorkerCompleted handler below does the same
    ''' two steps for its own worker.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ' Form5 is closed here whether the work succeeded or showed an error, because DoWork
        ' catches its own exceptions.
        Form5.Close()
        Me.Show()

    End Sub

    Private Sub BackgroundWorker2_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker2.RunWorkerCompleted
        Form5.Close()
        Me.Show()
    End Sub

    Private Sub BackgroundWorker3_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker3.RunWorkerCompleted
        Form5.Close()
        Me.Show()
    End Sub

    Private Sub BackgroundWorker4_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker4.RunWorkerCompleted
        Form5.Close()
        Me.Show()
    End Sub

    Private Sub BackgroundWorker5_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker5.RunWorkerCompleted
        Form5.Close()
        Me.Show()
    End Sub

    Private Sub BackgroundWorker6_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker6.RunWorkerCompleted
        Form5.Close()
        Me.Show()
    End Sub

    Private Sub BackgroundWorker7_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker7.RunWorkerCompleted
        Form5.Close()
        Me.Show()


    End Sub

    Private Sub BackgroundWorker8_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker8.RunWorkerCompleted
        Form5.Close()
        Me.Show()


    End Sub

    ''' <summary>
    ''' Ends the all-sounds run started by Button11 the same way as the single-sound workers.
    ''' </summary>
    Private Sub BackgroundWorker9_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker9.RunWorkerCompleted
        Form5.Close()
        Me.Show()

    End Sub
End Class
