Public Class ServerTests

    <Fact>
    Public Sub BadRequestsGetTheirErrorAndTheServerGoesOn()
        Assert.Equal("HTTP/1.0 400 Bad Request" & vbCrLf & "Content-Type: text/plain" & vbCrLf & vbCrLf & "Unknown command: bogus", Ask("bogus"))
        Assert.StartsWith("HTTP/1.0 400 Bad Request", Ask(""))
        ' Arg finds no argument 2 and no default, so the BadRequestException gives 400.
        Assert.StartsWith("HTTP/1.0 400 Bad Request", Ask("setconfig~COLOR"))
        Assert.StartsWith("HTTP/1.0 400 Bad Request", Ask("launch"))
        ' CInt on "soon" throws an ordinary exception, which Process turns into 500 with its
        ' message.
        Assert.StartsWith("HTTP/1.0 500 Internal Server Error", Ask("seek~soon"))
        Assert.StartsWith("HTTP/1.0 500 Internal Server Error", Ask("launch~!no!such!program"))
        ' A line without two spaces, or none at all, ends that connection alone.
        For Each sLine In {"hello" & vbCrLf, ""}
            Using oClient As New TcpClient("127.0.0.1", 13000)
                oClient.ReceiveTimeout = 10000
                Dim bLine As Byte() = Text.Encoding.ASCII.GetBytes(sLine)
                oClient.GetStream().Write(bLine, 0, bLine.Length)
                ' Shutting down the send side gives the server end of stream, so it sees no
                ' further line.
                oClient.Client.Shutdown(SocketShutdown.Send)
                Assert.Equal("", New StreamReader(oClient.GetStream()).ReadToEnd())
            End Using
        Next
        Assert.Equal("OK", Body("setconfig~COLOR~red"))
    End Sub

    <Fact>
    Public Sub APeerOtherThanTheLoopbackGetsNoReply()
        Dim sReply As String = ""
        Try
            sReply = Ask("setconfig~COLOR~stranger", "127.0.0.2")
        Catch ex As IOException
            ' The server closed the connection.
        End Try
        ' sReply stays empty when the read fails, so an empty reply and a closed connection both
        ' pass; the next check shows the value was never stored.
        Assert.Equal("", sReply)
        Assert.NotEqual("stranger", Body("getconfig~COLOR"))
    End Sub

    <Fact>
    Public Sub LaunchStartsTheProgramWithItsArguments()
        Dim sMarker As String = Path.Combine(Environment.CurrentDirectory, "launched-by-fuiserver")
        File.Delete(sMarker)
        Assert.Equal("OK", Body("launch~!usr!bin!touch~launched-by-fuiserver"))
        For i As Integer = 1 To 50
            If File.Exists(sMarker) Then Exit For
            Thread.Sleep(100)
        Next
        Assert.True(File.Exists(sMarker))
        File.Delete(sMarker)
    End Sub

End Class
