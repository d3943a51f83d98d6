' FUIServer's own Main, started once for all the tests on a thread of its own: it listens on
' 127.0.0.1:13000 and keeps its settings.XML beside FUIServer.exe.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Server

    Public ReadOnly StateFolder As String = Path.Combine(Path.GetTempPath(), "FUIServerTests-state")
    Private oMain As Thread

    Public ReadOnly Property SettingsFile() As String
        Get
            Return FUIServer.Module1.GetAppPath() & "settings.XML"
        End Get
    End Property

    ''' <summary>
    ''' The whole reply to one request line "GET /sPath HTTP/1.0", sent from sFrom.
    ''' </summary>
    Public Function Ask(ByVal sPath As String, Optional ByVal sFrom As String = "127.0.0.1") As String
        SyncLock StateFolder
            If oMain Is Nothing Then
                Directory.CreateDirectory(StateFolder)
                Environment.SetEnvironmentVariable("SYSTEMSTATE_DIR", StateFolder)
                oMain = New Thread(AddressOf FUIServer.Module1.Main)
                oMain.IsBackground = True
                oMain.Start()
            End If
        End SyncLock
        For iTry As Integer = 1 To 100
            Try
                Using oClient As New TcpClient(New IPEndPoint(IPAddress.Parse(sFrom), 0))
                    oClient.Connect("127.0.0.1", 13000)
                    ' A server that no longer answers fails the test instead of holding it.
                    oClient.ReceiveTimeout = 10000
                    Dim oStream As NetworkStream = oClient.GetStream()
                    Dim bRequest As Byte() = Text.Encoding.ASCII.GetBytes("GET /" & sPath & " HTTP/1.0" & vbCrLf & vbCrLf)
                    oStream.Write(bRequest, 0, bRequest.Length)
                    Return New StreamReader(oStream).ReadToEnd()
                End Using
            Catch ex As SocketException
                ' Main is not listening yet.
                Thread.Sleep(100)
            End Try
        Next
        Throw New TimeoutException("FUIServer does not listen")
    End Function

    ''' <summary>
    ''' The body of a 200 reply; fails on any other.
    ''' </summary>
    Public Function Body(ByVal sPath As String) As String
        Dim sReply As String = Ask(sPath)
        Assert.StartsWith("HTTP/1.0 200 OK" & vbCrLf & "Content-Type: text/plain" & vbCrLf & vbCrLf, sReply)
        Return sReply.Substring(sReply.IndexOf(vbCrLf & vbCrLf) + 4)
    End Function

    Public Function Setting(ByVal sKey As String) As String
        Return New FUIServer.cConfig(SettingsFile).GetSettingDefault(sKey, Nothing)
    End Function

End Module
