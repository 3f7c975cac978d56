''' <summary>
''' Test helper: a work folder of the test's own, the program's folder as the current one (the
''' forms use paths relative to it), and the program's work folders cleared afterwards. HOME is a
''' folder of the tests' own (tests/run.sh), so the Desktop output lands there.
''' </summary>
Public MustInherit Class Bench
    Implements IDisposable

    Protected ReadOnly Work As String = Path.Combine(Path.GetTempPath(), "wavtovag-" & Guid.NewGuid().ToString("N"))
    Protected Shared ReadOnly Desktop As String = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)

    Protected Sub New()
        Directory.CreateDirectory(Work)
        Directory.SetCurrentDirectory(Path.GetDirectoryName(GetType(Form1).Assembly.Location))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each folder As String In {Work, "/try", "/try1", "/test", Path.Combine(Desktop, "Extracted Vags"), Path.Combine(Desktop, "Extracted Wavs")}
            If Directory.Exists(folder) Then Directory.Delete(folder, True)
        Next
    End Sub

    ''' <summary>Writes a 16-bit PCM WAV of a sine tone. Its "data" chunk starts at 36, or at 50
    ''' behind an 18-byte format and a "fact" chunk; another tag than "data" spoils it.</summary>
    Protected Function MakeWav(ByVal name As String, ByVal channels As Short, Optional ByVal dataAt As Integer = 36, Optional ByVal tag As String = "data") As String
        Dim file As String = Path.Combine(Work, name)
        Using w As New BinaryWriter(IO.File.Create(file))
            w.Write(Text.Encoding.ASCII.GetBytes("RIFF"))
            w.Write(dataAt - 8 + 8 + 2800 * 2 * channels)
            w.Write(Text.Encoding.ASCII.GetBytes("WAVEfmt "))
            w.Write(If(dataAt = 50, 18, 16))
            w.Write(CShort(1))
            w.Write(channels)
            w.Write(44100)
            w.Write(44100 * 2 * channels)
            w.Write(CShort(2 * channels))
            w.Write(CShort(16))
            If dataAt = 50 Then
                w.Write(CShort(0))
                w.Write(Text.Encoding.ASCII.GetBytes("fact"))
                w.Write(4)
                w.Write(2800)
            End If
            w.Write(Text.Encoding.ASCII.GetBytes(tag))
            w.Write(2800 * 2 * channels)
            For i As Integer = 0 To 2799
                For c As Integer = 1 To channels
                    w.Write(CShort(8000 * Math.Sin(i / 20.0)))
                Next
            Next
        End Using
        Return file
    End Function

    ''' <summary>A small VAG of the test's own, with bytes that no template holds.</summary>
    Protected Function MakeVag(ByVal name As String, Optional ByVal seed As Integer = 1) As String
        Dim file As String = Path.Combine(Work, name)
        Dim bytes(79) As Byte
        Text.Encoding.ASCII.GetBytes("VAGp").CopyTo(bytes, 0)
        bytes(15) = 32
        For i As Integer = 48 To 79
            bytes(i) = CByte(i * seed Mod 256)
        Next
        bytes(65) = 1
        IO.File.WriteAllBytes(file, bytes)
        Return file
    End Function

    ''' <summary>Puts a stand-in for the named tool first on PATH: it empties the file of its second
    ''' argument and then outlasts the program's time limit. Returns the PATH to put back.</summary>
    Protected Function SlowTool(ByVal name As String) As String
        Dim tool As String = Path.Combine(Work, name)
        IO.File.WriteAllText(tool, "#!/bin/sh" & vbLf & ": > ""$2""" & vbLf & "exec sleep 5" & vbLf)
        Process.Start("chmod", "+x " & tool).WaitForExit()
        Dim oldPath As String = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", Work & ":" & oldPath)
        Return oldPath
    End Function

    Protected Shared Function Drop(ByVal file As String) As DragEventArgs
        Return New DragEventArgs(New DataObject(DataFormats.FileDrop, New String() {file}), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.None)
    End Function

    ''' <summary>True when the bytes of part stand somewhere in whole.</summary>
    Protected Shared Function Holds(ByVal whole As Byte(), ByVal part As Byte()) As Boolean
        For i As Integer = 0 To whole.Length - part.Length
            Dim j As Integer = 0
            While j < part.Length AndAlso whole(i + j) = part(j)
                j += 1
            End While
            If j = part.Length Then Return True
        Next
        Return False
    End Function

    Protected Shared Function Samples(ByVal wav As String, ByVal skip As Integer) As Short()
        Dim bytes As Byte() = IO.File.ReadAllBytes(wav)
        Dim result((bytes.Length - skip) \ 2 - 1) As Short
        Buffer.BlockCopy(bytes, skip, result, 0, result.Length * 2)
        Return result
    End Function
End Class
