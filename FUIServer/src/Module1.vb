Imports System.IO
Imports Microsoft.WindowsMobile.Status
Imports System.Reflection
Imports System.Net.Sockets
Imports System.Net
Imports System.Threading


Module Module1

    Private MyListener As System.Net.Sockets.TcpListener

    Private iSWFProcess As Integer

    ''' <summary>
    ''' WithEvents is what lets the Handles clause on ListNewApp receive this watcher's Changed
    ''' events.
    ''' </summary>
    Friend WithEvents AppChange As SystemState

    Private DefSettingsPath As String
    Private SettingsPath As String


    Public oConfig As cConfig
    ''' <summary>
    ''' Lives from OpenSharedConfig until CloseSharedConfig; GetSharedConfigString needs it open.
    ''' </summary>
    Public oSharedConfig As cConfig

    ''Threading
    Private bRequireUpdateLoop As Boolean

    ''' <summary>
    ''' Poll delays in milliseconds. Main sets them to 50 when idle and 200 while music plays.
    ''' </summary>
    Private iThreadSleepTime As Integer
    Private iThreadMusicSleepTime As Integer

    Public MyWeather As Weather.WeatherChecker

    Private CommandProcessor As Processor

    Public ThreadedMediaPlayer As MediaPlayer
    Public MediaPlayerThread As System.Threading.Thread

    Public Sub OpenSharedConfig()

        ' Calling this again while a shared instance exists keeps the existing one.
        If (oSharedConfig Is Nothing) Then
            oSharedConfig = New cConfig(SettingsPath)
        End If
    End Sub
    Public Sub CloseSharedConfig()

        If oSharedConfig IsNot Nothing Then
            oSharedConfig = Nothing
        End If
    End Sub

    Public Function GetSharedConfigString(ByVal sKey As String, ByVal sDefault As String) As String
        GetSharedConfigString = oSharedConfig.GetSettingDefault(sKey, sDefault)
    End Function

    Public Function GetSharedConfigString(ByVal sKey As String)
        Return GetSharedConfigString(sKey, "")
    End Function

    Public Function GetConfigString(ByVal sKey As String, ByVal sDefault As String) As String

        Dim oConfig As cConfig
        ' A fresh cConfig is built on every call, so this works without OpenSharedConfig.
        oConfig = New cConfig(SettingsPath)

        GetConfigString = oConfig.GetSettingDefault(sKey, sDefault)

    End Function

    Public Function GetConfigString(ByVal sKey As String) As String
        Return GetConfigString(sKey, "")
    End Function

    Public Sub SetSetting(ByVal sKey As String, ByVal sValue As String)

        Dim oConfig As cConfig
        oConfig = New cConfig(SettingsPath)

        oConfig.SetSetting(sKey, sValue)


    End Sub

    Public Function GetAppPath() As String

        ' Takes the directory of the executing assembly's first module.
        GetAppPath = System.IO.Path.GetDirectoryName(Assembly.GetExecutingAssembly().GetModules()(0).FullyQualifiedName)

        ' A trailing backslash is added so file names can be appended directly, e.g. "\Apps\FUI"
        ' becomes "\Apps\FUI\".
        If Right(GetAppPath, 1) <> "\" Then GetAppPath = GetAppPath & "\"


    End Function

    Public Sub Main()

        Dim iListenPort As Integer
        Dim IPHostAddress As IPAddress

        iListenPort = 13000
        ' Binding to loopback keeps the listener from accepting connections from other hosts.
        IPHostAddress = IPAddress.Parse("127.0.0.1")
        SettingsPath = GetAppPath() & "settings.XML"
        ThreadedMediaPlayer = New MediaPlayer
        MediaPlayerThread = New Thread(AddressOf ThreadedMediaPlayer.Dummy)
        CommandProcessor = New Processor
        MyWeather = New Weather.WeatherChecker
        AppChange = New SystemState(SystemProperty.ActiveApplication)
        iThreadSleepTime = 50
        iThreadMusicSleepTime = 200

        Try
            'Create a TCPListener to accept Socket connections. 
            MyListener = New System.Net.Sockets.TcpListener(IPHostAddress, iListenPort)
        Catch e As Exception
            MsgBox("Your version of the .NET CF does not support creating a TCPListener object.")
            Application.Exit()
        End Try

        MediaPlayerThread.Start()

        Try
            MyListener.Start()
        Catch e As Exception
            Application.Exit()
        End Try

        ' StartListen loops until an exception escapes it, so Main stays here for the server's
        ' lifetime.
        StartListen()

    End Sub

    Private Sub ListNewApp(ByVal sender As Object, ByVal args As ChangeEventArgs) Handles AppChange.Changed

        Dim iRet As Integer
        Dim sNewApp As String
        Dim sClassName As String
        Dim sProcessName As String

        sProcessName = args.NewValue.ToString
        ' The class name is the text after the first Chr(27). If there is none, IndexOf gives -1
        ' and Substring(0) keeps the whole string.
        sClassName = sProcessName.Substring(sProcessName.IndexOf(Chr(27)) + 1)

        sNewApp = "Flash Lite"

        ' When the Desktop becomes active, a window titled "Flash Lite" is brought forward. This
        ' happens only if it exists and SUPPRESSTODAY is "YES".
        If sClassName = "Desktop" Then
            iRet = FindWindow(Nothing, sNewApp.ToCharArray)
            If iRet > 0 Then
                If GetConfigString("SUPPRESSTODAY", "NO") = "YES" Then
                    SetForegroundWindow(iRet)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Windows CE window lookup; a result of 0 means no window matched, which the check above
    ''' skips.
    ''' </summary>
    Public Declare Function FindWindow Lib "CoreDll.dll" ( _
    ByVal className As Char(), _
    ByVal WindowsName As Char() _
) As Integer

    Public Declare Function SetForegroundWindow Lib "CoreDll.dll" ( _
ByVal hWnd As Integer _
) As Boolean

    Public Sub StartListen()
        Dim s As Socket
        Dim Data As String
        Dim incomingStream As NetworkStream
        Dim commands As String()
        Dim reader As StreamReader
        Dim writer As StreamWriter

        Try
            While True
                System.Windows.Forms.Cursor.Current = Cursors.Default
                ' Pending is checked first so AcceptSocket never blocks. That keeps the loop
                ' sleeping and pumping messages while no client is waiting.
                If MyListener.Pending Then 'Process connections only if a request is pending

                    'Get the client connection for a synchronous send
                    s = MyListener.AcceptSocket()

                    Try
                        If s.Connected Then
                            If CType(s.RemoteEndPoint, IPEndPoint).Address.ToString = "127.0.0.1" Then

                                s.Blocking = True 'Blocking here says something. Don't move on until you've sent one full chunk.
                                incomingStream = New NetworkStream(s)
                                reader = New StreamReader(incomingStream)
                                writer = New StreamWriter(incomingStream)
                                ' AutoFlush makes each write by the Processor reach the client
                                ' before the stream and socket are closed below.
                                writer.AutoFlush = True

                                Data = String.Empty

                                'Get the data and close the connect after all data has been sent
                                Data = reader.ReadLine

                                'Clean up the incoming request
                                Data = Data.Replace("/", "")
                                ' Expects an HTTP-style request line. All slashes are removed, then
                                ' the text between the first two spaces is kept. For example, "GET
                                ' /play~a HTTP/1.1" becomes "play~a". A line without a second space
                                ' makes Substring throw, and that closes the connection unanswered.
                                Data = Data.Substring(Data.IndexOf(" ") + 1)
                                Data = Data.Substring(0, Data.IndexOf(" "))

                                ' Only %20 is decoded; any other percent escape stays in the
                                ' command text.
                                Data = Data.Replace("%20", " ")

                                'Build the command
                                commands = Data.Split("~"c)

                                CommandProcessor.Process(commands, writer)

                                reader.Close()
                                incomingStream.Close()

                                s.Blocking = False
                                s.Close()
                            Else
                                s.Blocking = False
                                s.Close()
                            End If

                        End If
                    Catch ex As Exception
                        ' A request that cannot be read or answered ends its own connection only.
                        s.Close()
                    End Try

                End If

                ' The longer sleep while playing leaves more processor time to the media player.
                If ThreadedMediaPlayer.GetIsPlaying = 1 Then
                    System.Threading.Thread.Sleep(iThreadMusicSleepTime)
                Else
                    System.Threading.Thread.Sleep(iThreadSleepTime)
                End If

                ' The loop never returns to a message loop, so this is where queued events such as
                ' AppChange.Changed get handled.
                Application.DoEvents()

            End While
        Catch ex As Exception

        End Try
    End Sub

End Module
