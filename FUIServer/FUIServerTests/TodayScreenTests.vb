''' <summary>
''' Checks, with real X windows, that the server raises the "Flash Lite" window above a covering
''' window only when SUPPRESSTODAY is YES and the active application is explorer.exe with class
''' Desktop. xwininfo supplies the stacking order, xmessage the windows, and a file in StateFolder
''' the active application.
''' </summary>
Public Class TodayScreenTests

    ''' <summary>
    ''' The top-level windows' names, from the top of the stack down.
    ''' </summary>
    Private Shared Function Stack() As String
        Dim oInfo As New ProcessStartInfo("xwininfo", "-root -children")
        oInfo.UseShellExecute = False
        oInfo.RedirectStandardOutput = True
        Using oProcess As Process = Process.Start(oInfo)
            Return oProcess.StandardOutput.ReadToEnd()
        End Using
    End Function

    Private Shared Function Window(ByVal sTitle As String) As Process
        Dim oWindow As Process = Process.Start("xmessage", "-title """ & sTitle & """ -geometry 200x200+0+0 window")
        For i As Integer = 1 To 50
            ' Waits up to five seconds for the window to be listed, so later stacking checks see
            ' it.
            If Stack().Contains("""" & sTitle & """") Then Exit For
            Thread.Sleep(100)
        Next
        Return oWindow
    End Function

    Private Shared Function FrontEndOnTop(ByVal iWaitTenths As Integer) As Boolean
        ' Runs iWaitTenths + 1 checks a tenth of a second apart, so 0 checks once; a window listed
        ' earlier stands higher.
        For i As Integer = 0 To iWaitTenths
            Dim sStack As String = Stack()
            If sStack.IndexOf("""Flash Lite""") < sStack.IndexOf("""Cover""") Then Return True
            Thread.Sleep(100)
        Next
        Return False
    End Function

    Private Shared Sub ActiveApplication(ByVal sProcess As String, ByVal sClass As String)
        ' Chr(27) separates the process name from the window class in that file.
        File.WriteAllText(Path.Combine(StateFolder, "ActiveApplication"), sProcess & Chr(27) & sClass)
    End Sub

    <Fact>
    Public Sub TheTodayScreenBringsTheFrontEndForwardOnlyWhenSuppressed()
        Assert.Equal("OK", Body("setconfig~SUPPRESSTODAY~NO"))
        Dim oFrontEnd As Process = Window("Flash Lite")
        Dim oCover As Process = Window("Cover")
        Try
            Assert.False(FrontEndOnTop(0))
            ActiveApplication("explorer.exe", "Desktop")
            Assert.False(FrontEndOnTop(15))

            Assert.Equal("OK", Body("setconfig~SUPPRESSTODAY~YES"))
            ActiveApplication("calendar.exe", "Calendar")
            Assert.False(FrontEndOnTop(15))

            ActiveApplication("explorer.exe", "Desktop")
            Assert.True(FrontEndOnTop(30))
        Finally
            oFrontEnd.Kill()
            oCover.Kill()
        End Try
    End Sub

End Class
