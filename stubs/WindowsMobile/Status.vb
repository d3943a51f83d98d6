' Stand-in for the phone's Microsoft.WindowsMobile.Status library. A system property's state is the
' text of the file named after it (e.g. ActiveApplication) in the folder $SYSTEMSTATE_DIR, by default
' the temp folder. SystemState looks at it about twice a second and raises Changed when the text
' changes; like the phone's, it raises the event through the message loop of the thread that made it.
Imports System.IO

Namespace Microsoft.WindowsMobile.Status

    Public Enum SystemProperty
        ActiveApplication
    End Enum

    Public Class ChangeEventArgs
        Inherits EventArgs

        Private oNewValue As Object

        Friend Sub New(ByVal value As Object)
            oNewValue = value
        End Sub

        Public ReadOnly Property NewValue() As Object
            Get
                Return oNewValue
            End Get
        End Property
    End Class

    Public Class SystemState

        Private sFile As String
        Private sState As String
        Private WithEvents oTimer As New System.Windows.Forms.Timer

        Public Event Changed(ByVal sender As Object, ByVal args As ChangeEventArgs)

        Public Sub New(ByVal oProperty As SystemProperty)
            Dim sFolder As String = Environment.GetEnvironmentVariable("SYSTEMSTATE_DIR")
            If String.IsNullOrEmpty(sFolder) Then sFolder = Path.GetTempPath()
            sFile = Path.Combine(sFolder, oProperty.ToString())
            sState = ReadState()
            oTimer.Interval = 500
            oTimer.Enabled = True
        End Sub

        ''' <summary>
        ''' The state file's text, "" when there is none. While the file is being written the last
        ''' state stays.
        ''' </summary>
        Private Function ReadState() As String
            Try
                Return File.ReadAllText(sFile)
            Catch ex As FileNotFoundException
                Return ""
            Catch ex As IOException
                Return sState
            End Try
        End Function

        Private Sub oTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles oTimer.Tick
            Dim sNew As String = ReadState()
            If sNew <> sState Then
                sState = sNew
                RaiseEvent Changed(Me, New ChangeEventArgs(sNew))
            End If
        End Sub

    End Class

End Namespace
