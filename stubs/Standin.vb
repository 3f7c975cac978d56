' STAND-IN: one small program for the five outside tools that WavtoVag copies from files/ and
' starts; the real ones cannot be had here. The build copies it as files/part1.exe,
' files/part2.exe, files/parta.exe, files/partb.exe and files/rcotool.exe, and it does the job
' of the name it was started under, with only the options that WavtoVag passes:
'   part1 FILE.wav          left channel of a two-channel 16-bit PCM WAV, as mono FILE_L.WAV
'   part2 FILE              mono 16-bit PCM WAV to a PS-ADPCM VAG, FILE with ".vag"
'   parta FILE.vag          VAG to raw signed 16-bit little-endian samples, FILE.pcm
'   partb FILE.pcm -16 -s   raw samples to a 16-bit signed mono 44100 Hz WAV, FILE.wav
'   rcotool -g RCO NAME     writes sound NAME of RCO as NAME.vag in the current folder
'   rcotool -r RCO NAME     replaces sound NAME of RCO, in place, with NAME.vag from there
' A firmware system_plugin.rco is not rebuilt. This stand-in keeps named entries in a plain
' layout of its own, all numbers little-endian:
'   "SRCO", entry count (Int32), then per entry: name length (Int16), name (ASCII),
'   data length (Int32), data.
' Files/asprco.txt, bsprco.txt and csprco.txt are written in this layout.
Module Standin

    ' PS-ADPCM prediction filters, in 64ths.
    ReadOnly F0 As Integer() = {0, 60, 115, 98, 122}
    ReadOnly F1 As Integer() = {0, 0, -52, -55, -60}

    Function Main(ByVal args As String()) As Integer
        Dim name As String = Path.GetFileNameWithoutExtension(Reflection.Assembly.GetEntryAssembly().Location).ToLowerInvariant()
        Try
            Select Case name
                Case "part1" : Return Part1(args(0))
                Case "part2" : Return Part2(args(0))
                Case "parta" : Return PartA(args(0))
                Case "partb" : Return PartB(args)
                Case "rcotool" : Return RcoTool(args(0), args(1), args(2))
            End Select
            Console.Error.WriteLine("unknown tool " & name)
        Catch ex As Exception
            Console.Error.WriteLine(name & ": " & ex.Message)
        End Try
        Return 1
    End Function

    ''' <summary>Reads a 16-bit PCM WAV: its channel count, sample rate and interleaved samples.
    ''' Returns Nothing for anything else.</summary>
    Function ReadWav(ByVal file As String, ByRef channels As Integer, ByRef rate As Integer) As Short()
        If Not IO.File.Exists(file) Then Return Nothing
        Dim data As Byte() = IO.File.ReadAllBytes(file)
        If data.Length < 12 OrElse Encoding.ASCII.GetString(data, 0, 4) <> "RIFF" OrElse Encoding.ASCII.GetString(data, 8, 4) <> "WAVE" Then Return Nothing
        Dim pos As Integer = 12
        Dim bits As Integer = 0
        Dim format As Integer = 0
        While pos + 8 <= data.Length
            Dim id As String = Encoding.ASCII.GetString(data, pos, 4)
            Dim size As Integer = BitConverter.ToInt32(data, pos + 4)
            If id = "fmt " Then
                format = BitConverter.ToInt16(data, pos + 8)
                channels = BitConverter.ToInt16(data, pos + 10)
                rate = BitConverter.ToInt32(data, pos + 12)
                bits = BitConverter.ToInt16(data, pos + 22)
            ElseIf id = "data" Then
                If format <> 1 OrElse bits <> 16 Then Return Nothing
                Dim count As Integer = Math.Min(size, data.Length - pos - 8) \ 2
                Dim samples(count - 1) As Short
                Buffer.BlockCopy(data, pos + 8, samples, 0, count * 2)
                Return samples
            End If
            pos += 8 + size + (size And 1)
        End While
        Return Nothing
    End Function

    Sub WriteWav(ByVal file As String, ByVal samples As Short(), ByVal rate As Integer)
        Using w As New BinaryWriter(IO.File.Create(file))
            w.Write(Encoding.ASCII.GetBytes("RIFF"))
            w.Write(36 + samples.Length * 2)
            w.Write(Encoding.ASCII.GetBytes("WAVEfmt "))
            w.Write(16)
            w.Write(CShort(1))
            w.Write(CShort(1))
            w.Write(rate)
            w.Write(rate * 2)
            w.Write(CShort(2))
            w.Write(CShort(16))
            w.Write(Encoding.ASCII.GetBytes("data"))
            w.Write(samples.Length * 2)
            For Each s As Short In samples
                w.Write(s)
            Next
        End Using
    End Sub

    Function Part1(ByVal file As String) As Integer
        Dim channels, rate As Integer
        Dim samples As Short() = ReadWav(file, channels, rate)
        If samples Is Nothing OrElse channels <> 2 Then Return 1
        Dim left(samples.Length \ 2 - 1) As Short
        For i As Integer = 0 To left.Length - 1
            left(i) = samples(2 * i)
        Next
        WriteWav(Path.Combine(Path.GetDirectoryName(Path.GetFullPath(file)), Path.GetFileNameWithoutExtension(file) & "_L.WAV"), left, rate)
        Return 0
    End Function

    ''' <summary>One PS-ADPCM sample: a signed nibble, scaled and added to the prediction.</summary>
    Function DecodeNibble(ByVal nibble As Integer, ByVal shift As Integer, ByVal filter As Integer, ByVal h1 As Integer, ByVal h2 As Integer) As Integer
        If nibble >= 8 Then nibble -= 16
        Dim s As Integer = ((nibble << 12) >> shift) + ((h1 * F0(filter) + h2 * F1(filter) + 32) >> 6)
        Return Math.Max(-32768, Math.Min(32767, s))
    End Function

    Function Part2(ByVal file As String) As Integer
        Dim channels, rate As Integer
        Dim samples As Short() = ReadWav(file, channels, rate)
        If samples Is Nothing OrElse channels <> 1 Then Return 1
        Dim blocks As Integer = Math.Max(1, (samples.Length + 27) \ 28)
        Dim body(blocks * 16 - 1) As Byte
        Dim h1, h2 As Integer
        For b As Integer = 0 To blocks - 1
            ' Every filter and shift is tried on the block; the one with the least error is kept.
            Dim bestError As Long = Long.MaxValue
            Dim best(15) As Byte
            Dim bestH1, bestH2 As Integer
            For filter As Integer = 0 To 4
                For shift As Integer = 0 To 12
                    Dim block(15) As Byte
                    block(0) = CByte(filter << 4 Or shift)
                    Dim p1 As Integer = h1, p2 As Integer = h2
                    Dim err As Long = 0
                    For i As Integer = 0 To 27
                        Dim k As Integer = b * 28 + i
                        Dim target As Integer = If(k < samples.Length, samples(k), 0)
                        Dim predicted As Integer = (p1 * F0(filter) + p2 * F1(filter) + 32) >> 6
                        Dim nibble As Integer = CInt(Math.Round(((target - predicted) << shift) / 4096.0))
                        nibble = Math.Max(-8, Math.Min(7, nibble))
                        Dim s As Integer = DecodeNibble(nibble And 15, shift, filter, p1, p2)
                        err += CLng(target - s) * (target - s)
                        block(2 + i \ 2) = block(2 + i \ 2) Or CByte((nibble And 15) << (4 * (i And 1)))
                        p2 = p1
                        p1 = s
                    Next
                    If err < bestError Then
                        bestError = err
                        best = block
                        bestH1 = p1
                        bestH2 = p2
                    End If
                Next
            Next
            h1 = bestH1
            h2 = bestH2
            If b = blocks - 1 Then best(1) = 1
            Array.Copy(best, 0, body, b * 16, 16)
        Next
        Using w As New BinaryWriter(IO.File.Create(Path.ChangeExtension(file, ".vag")))
            w.Write(Encoding.ASCII.GetBytes("VAGp"))
            w.Write(BigEndian(32))
            w.Write(BigEndian(0))
            w.Write(BigEndian(body.Length))
            w.Write(BigEndian(rate))
            w.Write(New Byte(27) {})
            w.Write(body)
        End Using
        Return 0
    End Function

    Function BigEndian(ByVal value As Integer) As Byte()
        Dim b As Byte() = BitConverter.GetBytes(value)
        Array.Reverse(b)
        Return b
    End Function

    Function PartA(ByVal file As String) As Integer
        Dim data As Byte() = IO.File.ReadAllBytes(file)
        If data.Length < 48 OrElse Encoding.ASCII.GetString(data, 0, 4) <> "VAGp" Then Return 1
        Dim h1, h2 As Integer
        Using w As New BinaryWriter(IO.File.Create(Path.ChangeExtension(file, ".pcm")))
            For pos As Integer = 48 To data.Length - 16 Step 16
                Dim filter As Integer = Math.Min(4, data(pos) >> 4)
                Dim shift As Integer = data(pos) And 15
                For i As Integer = 0 To 27
                    Dim s As Integer = DecodeNibble((data(pos + 2 + i \ 2) >> (4 * (i And 1))) And 15, shift, filter, h1, h2)
                    w.Write(CShort(s))
                    h2 = h1
                    h1 = s
                Next
                If (data(pos + 1) And 1) = 1 Then Exit For
            Next
        End Using
        Return 0
    End Function

    Function PartB(ByVal args As String()) As Integer
        If args.Length <> 3 OrElse args(1) <> "-16" OrElse args(2) <> "-s" Then Return 1
        Dim data As Byte() = IO.File.ReadAllBytes(args(0))
        Dim samples(data.Length \ 2 - 1) As Short
        Buffer.BlockCopy(data, 0, samples, 0, samples.Length * 2)
        WriteWav(Path.ChangeExtension(args(0), ".wav"), samples, 44100)
        Return 0
    End Function

    Function RcoTool(ByVal mode As String, ByVal rco As String, ByVal sound As String) As Integer
        Dim entries As New List(Of KeyValuePair(Of String, Byte()))
        Using r As New BinaryReader(IO.File.OpenRead(rco))
            If Encoding.ASCII.GetString(r.ReadBytes(4)) <> "SRCO" Then Return 1
            For i As Integer = 1 To r.ReadInt32()
                Dim key As String = Encoding.ASCII.GetString(r.ReadBytes(r.ReadInt16()))
                entries.Add(New KeyValuePair(Of String, Byte())(key, r.ReadBytes(r.ReadInt32())))
            Next
        End Using
        Dim index As Integer = entries.FindIndex(Function(x) x.Key = sound)
        If index < 0 Then Return 1
        If mode = "-g" Then
            IO.File.WriteAllBytes(sound & ".vag", entries(index).Value)
            Return 0
        End If
        If mode <> "-r" OrElse Not IO.File.Exists(sound & ".vag") Then Return 1
        entries(index) = New KeyValuePair(Of String, Byte())(sound, IO.File.ReadAllBytes(sound & ".vag"))
        Using w As New BinaryWriter(IO.File.Create(rco))
            w.Write(Encoding.ASCII.GetBytes("SRCO"))
            w.Write(entries.Count)
            For Each entry In entries
                w.Write(CShort(entry.Key.Length))
                w.Write(Encoding.ASCII.GetBytes(entry.Key))
                w.Write(entry.Value.Length)
                w.Write(entry.Value)
            Next
        End Using
        Return 0
    End Function
End Module
