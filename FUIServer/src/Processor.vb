Imports System.IO

''' <summary>
''' Carries out one request of the front end. commands(0) names the command and the rest are its
''' arguments. StartListen removes every "/", so a "!" in a path stands for the folder separator,
''' "\" on the phone.
''' </summary>
Public Class Processor

    Private Class BadRequestException
        Inherits Exception

        Public Sub New(ByVal sMessage As String)
            MyBase.New(sMessage)
        End Sub
    End Class

    ''' <summary>
    ''' Writes one reply: 200 with the command's value, 400 for an unknown command or a missing
    ''' argument, 500 with the message of an action that throws.
    ''' </summary>
    Public Sub Process(ByVal commands As String(), ByVal writer As StreamWriter)
        Dim sStatus As String = "200 OK"
        Dim sBody As String
        Try
            sBody = RunCommand(commands)
        Catch ex As BadRequestException
            sStatus = "400 Bad Request"
            sBody = ex.Message
        Catch ex As Exception
            sStatus = "500 Internal Server Error"
            sBody = ex.Message
        End Try
        writer.Write("HTTP/1.0 " & sStatus & vbCrLf & "Content-Type: text/plain" & vbCrLf & vbCrLf & sBody)
    End Sub

    Private Function RunCommand(ByVal commands As String()) As String
        Select Case commands(0)
            Case "getconfig" : Return GetConfigString(Arg(commands, 1), Arg(commands, 2, ""))
            Case "setconfig" : SetSetting(Arg(commands, 1), Arg(commands, 2))
            Case "opensharedconfig" : OpenSharedConfig()
            Case "closesharedconfig" : CloseSharedConfig()
            Case "getsharedconfig" : Return GetSharedConfigString(Arg(commands, 1), Arg(commands, 2, ""))
            Case "seturl" : ThreadedMediaPlayer.SetURL(Arg(commands, 1).Replace("!"c, Path.DirectorySeparatorChar))
            Case "play" : ThreadedMediaPlayer.Play()
            Case "stop" : ThreadedMediaPlayer.StopPlayer()
            Case "seek" : ThreadedMediaPlayer.Seek(CInt(Arg(commands, 1)))
            Case "setvolume" : ThreadedMediaPlayer.SetVolume(CInt(Arg(commands, 1)))
            Case "geturl" : Return ThreadedMediaPlayer.GetURL()
            Case "getduration" : Return ThreadedMediaPlayer.GetDuration().ToString()
            Case "getposition" : Return ThreadedMediaPlayer.GetPosition().ToString()
            Case "getisplaying" : Return ThreadedMediaPlayer.GetIsPlaying().ToString()
            Case "getvolume" : Return ThreadedMediaPlayer.GetVolume().ToString()
            Case "weather" : MyWeather.ReadWeather()
            Case "launch" : System.Diagnostics.Process.Start(Arg(commands, 1).Replace("!"c, Path.DirectorySeparatorChar), Arg(commands, 2, ""))
            Case Else : Throw New BadRequestException("Unknown command: " & commands(0))
        End Select
        Return "OK"
    End Function

    ''' <summary>
    ''' Argument i, or sDefault when there is none; an argument without a default must be there.
    ''' </summary>
    Private Function Arg(ByVal commands As String(), ByVal i As Integer, Optional ByVal sDefault As String = Nothing) As String
        If i < commands.Length Then Return commands(i)
        If sDefault Is Nothing Then Throw New BadRequestException("Missing argument " & i & " of " & commands(0))
        Return sDefault
    End Function

End Class
