''' <summary>Small media files the tests write: just the first bytes a file source looks at.</summary>
Module Media
    ''' <summary>
    ''' Each test run gets one new folder under the temp directory, named by a new GUID, so files
    ''' from earlier runs never collide. Every helper combines its names with this FullName.
    ''' </summary>
    Public ReadOnly Folder As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "SmartPlayer.Tests", Guid.NewGuid().ToString())).FullName

    Function WriteFile(ByVal name As String, ByVal ParamArray data As Byte()) As String
        Dim path As String = IO.Path.Combine(Folder, name)
        ' Pads the file to at least 400 zero bytes. A 5-byte header becomes a 400-byte file,
        ' longer data is kept whole, and no data gives 400 zeros.
        Dim bytes(Math.Max(data.Length, 400) - 1) As Byte
        data.CopyTo(bytes, 0)
        IO.File.WriteAllBytes(path, bytes)
        Return path
    End Function

    ''' <summary>A silent 8 kHz mono 8-bit PCM WAV file of the given length.</summary>
    Function WriteWav(ByVal name As String, ByVal seconds As Integer) As String
        Dim path As String = IO.Path.Combine(Folder, name)
        Using writer As New IO.BinaryWriter(IO.File.Create(path))
            ' Mono 8-bit audio at 8000 samples per second is 8000 bytes per second, so 3 seconds
            ' gives 24000 data bytes.
            Dim dataSize As Integer = 8000 * seconds
            writer.Write(Text.Encoding.ASCII.GetBytes("RIFF"))
            ' The RIFF size counts every byte after this field: 36 header bytes plus the samples.
            ' For example, 24000 sample bytes give 24036.
            writer.Write(36 + dataSize)
            writer.Write(Text.Encoding.ASCII.GetBytes("WAVEfmt "))
            writer.Write(16)
            writer.Write(CShort(1))
            writer.Write(CShort(1))
            ' The sample rate and byte rate are both 8000 because each sample is one byte. Block
            ' align 1 and 8 bits per sample follow.
            writer.Write(8000)
            writer.Write(8000)
            writer.Write(CShort(1))
            writer.Write(CShort(8))
            writer.Write(Text.Encoding.ASCII.GetBytes("data"))
            writer.Write(dataSize)
            ' 128 is the midpoint of unsigned 8-bit PCM, so every sample is silence.
            writer.Write(Enumerable.Repeat(CByte(128), dataSize).ToArray())
        End Using
        Return path
    End Function

    Function Ascii(ByVal value As String) As Byte()
        Return Text.Encoding.ASCII.GetBytes(value)
    End Function
End Module
