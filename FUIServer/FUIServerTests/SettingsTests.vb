''' <summary>
''' Checks that cConfig, used through getconfig and setconfig, falls back to defaults when the file
''' is missing and writes each change at once. It also checks that it keeps one element per key and
''' writes to a settings file whose name differs only in case. The shared config must answer only
''' between open and close.
''' </summary>
Public Class SettingsTests

    <Fact>
    Public Sub ValuesSetOverTheServerAreOnDiskAndReadBackWithDefaults()
        ' Without the file, Load starts from an empty appSettings, so every lookup falls to its
        ' default.
        File.Delete(SettingsFile)
        ' No file: the default, or "" when the request names none.
        Assert.Equal("none", Body("getconfig~COLOR~none"))
        Assert.Equal("", Body("getconfig~COLOR"))

        Assert.Equal("HTTP/1.0 200 OK" & vbCrLf & "Content-Type: text/plain" & vbCrLf & vbCrLf & "OK", Ask("setconfig~COLOR~red"))
        Assert.Equal("OK", Body("setconfig~SIZE~big"))
        Assert.Equal("OK", Body("setconfig~COLOR~blue"))
        ' A new cConfig on the same file reads what the server wrote; a key set twice is there once.
        Assert.Equal("blue", Setting("COLOR"))
        Assert.Equal("big", Setting("SIZE"))
        ' Splitting on the key text yields one more piece than there are matches, so 1 means
        ' SetSetting reused the COLOR element.
        Assert.Equal(1, File.ReadAllText(SettingsFile).Split({"key=""COLOR"""}, StringSplitOptions.None).Length - 1)
        Assert.Equal("blue", Body("getconfig~COLOR~none"))
        Assert.Equal("none", Body("getconfig~MISSING~none"))
    End Sub

    <Fact>
    Public Sub ASettingsFileNamedInAnotherCaseIsTheOneWritten()
        File.Delete(SettingsFile)
        ' FUIStarter makes settings.xml; the server names it settings.XML.
        Dim sLower As String = FUIServer.Module1.GetAppPath() & "settings.xml"
        File.WriteAllText(sLower, "<configuration><appSettings><add key=""LAUNCHERBG"" value=""BLANK.PNG"" /></appSettings></configuration>")
        Try
            Assert.Equal("BLANK.PNG", Body("getconfig~LAUNCHERBG"))
            Assert.Equal("OK", Body("setconfig~COLOR~red"))
            Assert.False(File.Exists(SettingsFile))
            Assert.Contains("key=""COLOR"" value=""red""", File.ReadAllText(sLower))
            ' SetSetting loads the existing document before adding, so the earlier key survives
            ' the write.
            Assert.Contains("LAUNCHERBG", File.ReadAllText(sLower))
        Finally
            File.Delete(sLower)
        End Try
    End Sub

    <Fact>
    Public Sub TheSharedConfigAnswersOnlyWhileOpen()
        Assert.Equal("OK", Body("setconfig~COLOR~green"))
        ' Before opensharedconfig the lookup throws, which reaches the client as 500.
        Assert.StartsWith("HTTP/1.0 500 Internal Server Error", Ask("getsharedconfig~COLOR"))
        Assert.Equal("OK", Body("opensharedconfig"))
        Assert.Equal("green", Body("getsharedconfig~COLOR"))
        Assert.Equal("dflt", Body("getsharedconfig~MISSING~dflt"))
        Assert.Equal("OK", Body("closesharedconfig"))
        Assert.StartsWith("HTTP/1.0 500 Internal Server Error", Ask("getsharedconfig~COLOR"))
    End Sub

End Class
