''' <summary>
''' Drives the media player end to end through the server's text commands. It writes a two-second
''' WAV file, points the player at it, then checks duration, play state, seeking, volume and stop in
''' turn, each step relying on the one before.
''' </summary>
Public Class MediaPlayerTests

    <Fact>
    Public Sub TheMediaPlayerPlaysAWavFile()
        ' Two seconds of 8 kHz 16-bit mono silence.
        Dim sWav As String = Path.Combine(Path.GetTempPath(), "fuiserver-test.wav")
        Using w As New BinaryWriter(File.Create(sWav))
            w.Write(Text.Encoding.ASCII.GetBytes("RIFF")) : w.Write(36 + 32000) : w.Write(Text.Encoding.ASCII.GetBytes("WAVEfmt "))
            ' These are PCM, one channel, 8000 Hz, 16000 bytes a second (8000 × 2), two-byte
            ' blocks and 16 bits, so 32000 data bytes last 2 seconds.
            w.Write(16) : w.Write(CShort(1)) : w.Write(CShort(1)) : w.Write(8000) : w.Write(16000) : w.Write(CShort(2)) : w.Write(CShort(16))
            w.Write(Text.Encoding.ASCII.GetBytes("data")) : w.Write(32000) : w.Write(New Byte(31999) {})
        End Using

        ' Slashes become "!" because the request line loses every "/"; seturl turns "!" back into
        ' the directory separator.
        Assert.Equal("OK", Body("seturl~" & sWav.Replace("/", "!")))
        Assert.Equal(sWav, Body("geturl"))
        Assert.Equal("2", Body("getduration"))
        Assert.Equal("0", Body("getisplaying"))
        Assert.Equal("OK", Body("play"))
        Assert.Equal("1", Body("getisplaying"))
        Assert.Equal("OK", Body("seek~1"))
        Thread.Sleep(200)
        Dim dPosition As Double = CDbl(Body("getposition"))
        Assert.InRange(dPosition, 1.1, 2.0)
        Assert.Equal("OK", Body("setvolume~30"))
        Assert.Equal("30", Body("getvolume"))
        Assert.Equal("OK", Body("stop"))
        Assert.Equal("0", Body("getisplaying"))
        Assert.Equal("0", Body("getposition"))
        File.Delete(sWav)
    End Sub

End Class
