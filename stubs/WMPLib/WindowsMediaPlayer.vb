' Stand-in for Windows Media Player (WMPLib), which this machine does not have. It makes no sound:
' it keeps the media's URL, play state, position and volume as the player would. The position grows
' with the clock while playing and stops at the end of the media; a WAV file's length is read from
' its header, any other media's is 0.
Imports System.IO
Imports System.Text

Public Enum WMPPlayState
    wmppsStopped = 1
    wmppsPlaying = 3
End Enum

Public Class WindowsMediaPlayer

    Public ReadOnly currentMedia As New WMPMedia
    Public ReadOnly controls As New WMPControls(currentMedia)
    Public ReadOnly settings As New WMPSettings
    Private sURL As String = ""

    ''' <summary>
    ''' Opening a media stops the player at its start.
    ''' </summary>
    Public Property URL() As String
        Get
            Return sURL
        End Get
        Set(ByVal value As String)
            sURL = value
            currentMedia.duration = WavDuration(value)
            controls.stop()
        End Set
    End Property

    Public ReadOnly Property playState() As WMPPlayState
        Get
            If controls.IsPlaying Then Return WMPPlayState.wmppsPlaying
            Return WMPPlayState.wmppsStopped
        End Get
    End Property

    ''' <summary>
    ''' The data chunk's size over the fmt chunk's bytes a second; 0 for what is no WAV file.
    ''' </summary>
    Private Shared Function WavDuration(ByVal sPath As String) As Double
        Try
            Using r As New BinaryReader(File.OpenRead(sPath))
                If Tag(r) <> "RIFF" Then Return 0
                r.ReadInt32()
                If Tag(r) <> "WAVE" Then Return 0
                Dim iBytesPerSecond As Integer = 0
                Do
                    Dim sChunk As String = Tag(r)
                    Dim iSize As Integer = r.ReadInt32()
                    If sChunk = "data" Then
                        If iBytesPerSecond = 0 Then Return 0
                        Return iSize / iBytesPerSecond
                    End If
                    If sChunk = "fmt " Then
                        r.ReadInt64() ' format, channels and sample rate
                        iBytesPerSecond = r.ReadInt32()
                        iSize -= 12
                    End If
                    ' Chunks are padded to an even size.
                    r.BaseStream.Seek(iSize + (iSize And 1), SeekOrigin.Current)
                Loop
            End Using
        Catch ex As Exception
            ' Not a readable file, or it ended before its data chunk.
            Return 0
        End Try
    End Function

    Private Shared Function Tag(ByVal r As BinaryReader) As String
        Return Encoding.ASCII.GetString(r.ReadBytes(4))
    End Function

End Class

Public Class WindowsMediaPlayerClass
    Inherits WindowsMediaPlayer
End Class

Public Class WMPMedia
    ''' <summary>The length in seconds.</summary>
    Public duration As Double
End Class

Public Class WMPSettings
    ''' <summary>0 to 100.</summary>
    Public volume As Integer = 50
End Class

Public Class WMPControls

    Private oMedia As WMPMedia
    Private bPlaying As Boolean
    ' The position when play or a seek last set it, and the time it was set.
    Private dFrom As Double
    Private dtFrom As Date

    Friend Sub New(ByVal media As WMPMedia)
        oMedia = media
    End Sub

    Public Sub play()
        dFrom = currentPosition
        dtFrom = Now
        bPlaying = True
    End Sub

    Public Sub [stop]()
        bPlaying = False
        dFrom = 0
    End Sub

    ''' <summary>In seconds.</summary>
    Public Property currentPosition() As Double
        Get
            If Not bPlaying Then Return dFrom
            Return Math.Min(dFrom + (Now - dtFrom).TotalSeconds, oMedia.duration)
        End Get
        Set(ByVal value As Double)
            dFrom = value
            dtFrom = Now
        End Set
    End Property

    ''' <summary>Playing, and not yet at the end of the media.</summary>
    Friend ReadOnly Property IsPlaying() As Boolean
        Get
            Return bPlaying AndAlso currentPosition < oMedia.duration
        End Get
    End Property

End Class
