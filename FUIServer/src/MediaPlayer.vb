' Wraps one Windows Media Player COM object so callers can set a media URL, play, stop and seek,
' and read or set position, duration, play state and volume, each call going straight to that
' shared instance.
Imports WMPLib

Public Class MediaPlayer

    Private wmpPlayer As WMPLib.WindowsMediaPlayer

    Public Sub New()
        ' Created once per wrapper; every method below reads or changes this same player.
        wmpPlayer = New WMPLib.WindowsMediaPlayerClass
    End Sub

    Public Sub Dummy()

    End Sub

    Public Sub SetURL(ByVal sURL As String)
        wmpPlayer.URL = sURL
    End Sub

    Public Sub Play()
        wmpPlayer.controls.play()
    End Sub

    Public Sub StopPlayer()
        wmpPlayer.controls.stop()
    End Sub

    Public Sub Seek(ByVal iSeek As Integer)
        ' Position is in seconds, as Windows Media Player measures it.
        wmpPlayer.controls.currentPosition = iSeek
    End Sub

    Public Function GetURL() As String
        GetURL = wmpPlayer.URL
    End Function

    Public Function GetDuration() As Double
        ' Comes from the current media item, so it reflects whatever URL was set last.
        GetDuration = wmpPlayer.currentMedia.duration
    End Function

    Public Function GetPosition() As Double
        GetPosition = wmpPlayer.controls.currentPosition
    End Function

    ''' <summary>
    ''' Only the playing state gives 1; paused, stopped or buffering give 0. StartListen uses this
    ''' to pick its sleep time.
    ''' </summary>
    Public Function GetIsPlaying() As Integer
        If wmpPlayer.playState = WMPLib.WMPPlayState.wmppsPlaying Then
            GetIsPlaying = 1
        Else
            GetIsPlaying = 0
        End If
    End Function

    Public Sub SetVolume(ByVal iVol As Integer)
        ' Windows Media Player volume runs from 0 to 100.
        wmpPlayer.settings.volume = iVol
    End Sub

    Public Function GetVolume() As Integer
        GetVolume = wmpPlayer.settings.volume
    End Function

End Class
