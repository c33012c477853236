''' <summary>
''' GetWavInfo: the header of a WAV file.
''' </summary>
Public Class WaveFileTests

    <Fact>
    Public Sub HeaderGivesFormatStartAndFramesOrFalse()
        Dim folder As String = NewFolder()
        ' 88200 shorts over 2 channels make 44100 frames.
        Dim frames As Short() = New Short(2 * 44100 - 1) {}
        Dim formatType, chNum, hz, bit, validBits As Integer
        Dim samples, position As Long

        Assert.True(GetWavInfo(WriteWav(Path.Combine(folder, "plain.wav"), 2, 44100, frames), formatType, chNum, hz, bit, samples, validBits, position))
        ' A plain file reads as PCM (format 1), 2 channels, 44100 Hz, 16 bits, with all 16 bits
        ' valid.
        Assert.Equal({1, 2, 44100, 16, 16}, {formatType, chNum, hz, bit, validBits})
        ' samples counts frames (44100), not shorts; the data starts right after the 44-byte
        ' header.
        Assert.Equal({44100L, 44L}, {samples, position})

        'A LIST chunk of odd size, with its pad byte, before "data"
        Assert.True(GetWavInfo(WriteWav(Path.Combine(folder, "list.wav"), 2, 44100, frames, listChunk:=True), formatType, chNum, hz, bit, samples, validBits, position))
        ' 14 more bytes: an 8-byte chunk header, an odd body of 5 bytes and 1 pad byte.
        Assert.Equal({44100L, 58L}, {samples, position})

        'WAVE_FORMAT_EXTENSIBLE reports its sub-format
        Assert.True(GetWavInfo(WriteWav(Path.Combine(folder, "ext.wav"), 2, 44100, frames, extensible:=True), formatType, chNum, hz, bit, samples, validBits, position))
        ' The extensible header reports its PCM sub-format as 1.
        Assert.Equal({1, 16}, {formatType, validBits})
        ' The extensible fmt chunk holds 40 bytes instead of 16, so the data moves from 44 to 44 +
        ' 24 = 68.
        Assert.Equal({44100L, 68L}, {samples, position})

        File.WriteAllText(Path.Combine(folder, "text.wav"), "this is no wave file")
        ' A file without a WAV header, or one that does not exist, gives False.
        Assert.False(GetWavInfo(Path.Combine(folder, "text.wav"), formatType, chNum, hz, bit, samples, validBits, position))
        Assert.False(GetWavInfo(Path.Combine(folder, "missing.wav"), formatType, chNum, hz, bit, samples, validBits, position))
    End Sub
End Class
