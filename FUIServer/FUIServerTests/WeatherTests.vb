Imports System.Globalization

Public Class WeatherTests

    ''' <summary>
    ''' A feed with forecasts for today, tomorrow and the day after.
    ''' </summary>
    Private Shared Function Feed(ByVal sCity As String) As String
        Dim sForecasts As String = ""
        For Each oDay In {New With {.Offset = 0, .Low = "1", .Text = "Cloudy"}, New With {.Offset = 1, .Low = "3", .Text = "Rain"}, New With {.Offset = 2, .Low = "9", .Text = "Snow"}}
            ' Each day's high is its low with "5" appended, and its code is "2" followed by the
            ' day offset, so today reads 1, 15, Cloudy, 20 and tomorrow 3, 35, Rain, 21. The
            ' invariant culture keeps "dd MMM yyyy" in English month names whatever the machine's
            ' culture.
            sForecasts &= "<yweather:forecast date=""" & Now.AddDays(oDay.Offset).ToString("dd MMM yyyy", CultureInfo.InvariantCulture) & """ low=""" & oDay.Low & """ high=""" & oDay.Low & "5"" text=""" & oDay.Text & """ code=""2" & oDay.Offset & """ />"
        Next
        Return "<?xml version=""1.0""?><rss version=""2.0"" xmlns:yweather=""urn:yweather""><channel><title>Weather - " & sCity & "</title>" & _
               "<yweather:location city=""" & sCity & """ region=""RG"" country=""CC"" />" & _
               "<item><yweather:condition text=""Sunny"" code=""32"" temp=""50"" />" & sForecasts & "</item></channel></rss>"
    End Function

    <Fact>
    Public Sub AFeedFillsALocationForTodayAndTomorrowOnly()
        ' Any request makes Ask start FUIServer's Main first, before WeatherChecker is used
        ' directly.
        Body("getconfig~X")
        Dim sFeed As String = Path.Combine(Path.GetTempPath(), "fuiserver-feed.xml")
        File.WriteAllText(sFeed, Feed("Testville"))
        ' The 2 selects the FS_WEATHER_LOC2_ keys checked below.
        Call New FUIServer.Weather.WeatherChecker().ReadWeatherFeed(sFeed, 2)
        File.Delete(sFeed)

        Assert.Equal("Weather - Testville", Setting("FS_WEATHER_LOC2_NAME"))
        Assert.Equal("Testville, RG CC", Setting("FS_WEATHER_LOC2_LOCATION"))
        Assert.Equal("32", Setting("FS_WEATHER_LOC2_CODE"))
        Assert.Equal("Sunny", Setting("FS_WEATHER_LOC2_TEXT"))
        Assert.Equal("50", Setting("FS_WEATHER_LOC2_CURRENTTEMP"))
        Assert.Equal({"1", "15", "Cloudy", "20"}, {Setting("FS_WEATHER_LOC2_TODAYLOW"), Setting("FS_WEATHER_LOC2_TODAYHIGH"), Setting("FS_WEATHER_LOC2_TODAYTEXT"), Setting("FS_WEATHER_LOC2_TODAYCODE")})
        ' The day-after forecast (9, 95, Snow, 22) is in the feed, but no key for it is checked.
        Assert.Equal({"3", "35", "Rain", "21"}, {Setting("FS_WEATHER_LOC2_TOMORROWLOW"), Setting("FS_WEATHER_LOC2_TOMORROWHIGH"), Setting("FS_WEATHER_LOC2_TOMORROWTEXT"), Setting("FS_WEATHER_LOC2_TOMORROWCODE")})
    End Sub

    <Fact>
    Public Sub TheWeatherCommandReadsBothLocationsFromTheFeedAddressSet()
        Body("getconfig~X")
        ' The feed address is written straight into the settings file, pointing at the listener
        ' below; the locations and units then go through setconfig.
        Call New FUIServer.cConfig(SettingsFile).SetSetting("FS_WEATHER_URL", "http://127.0.0.1:13081/forecastrss?")
        For Each sSetting In {"FS_WEATHER_LOC1~AAA", "FS_WEATHER_LOC2~BBB", "FS_WEATHER_UNITS~c", "FS_WEATHER_LOC2_CODE~kept", "FS_WEATHER_END~"}
            Body("setconfig~" & sSetting)
        Next

        Dim oQueries As New List(Of String)
        Using oListener As New HttpListener
            oListener.Prefixes.Add("http://127.0.0.1:13081/")
            oListener.Start()
            ' Serves exactly two requests, one per location, and records each query; only AAA gets
            ' a real feed, the other an empty channel.
            Dim oFeeder As New Thread(
                Sub()
                    For i As Integer = 1 To 2
                        Dim oContext As HttpListenerContext = oListener.GetContext()
                        oQueries.Add(oContext.Request.Url.Query)
                        ' BBB is a code the feed does not know.
                        Dim sFeed As String = "<rss version=""2.0"" xmlns:yweather=""urn:yweather""><channel /></rss>"
                        If oContext.Request.QueryString("p") = "AAA" Then sFeed = Feed("Aville")
                        Dim bFeed As Byte() = Text.Encoding.UTF8.GetBytes(sFeed)
                        oContext.Response.OutputStream.Write(bFeed, 0, bFeed.Length)
                        oContext.Response.Close()
                    Next
                End Sub)
            oFeeder.Start()
            Assert.Equal("OK", Body("weather"))
            ' The bounded Join keeps a missing second request from holding the test.
            oFeeder.Join(5000)
        End Using

        ' The address ends in "?", and p= then u= follow it, so the queries show location and
        ' units in that order.
        Assert.Equal({"?p=AAA&u=c", "?p=BBB&u=c"}, oQueries)
        Assert.Equal("Aville, RG CC", Setting("FS_WEATHER_LOC1_LOCATION"))
        ' The empty feed for BBB leaves the code set beforehand untouched.
        Assert.Equal("kept", Setting("FS_WEATHER_LOC2_CODE"))
        ' Both timestamps are non-empty afterwards, though END was set empty before.
        Assert.NotEqual("", Setting("FS_WEATHER_START"))
        Assert.NotEqual("", Setting("FS_WEATHER_END"))
    End Sub

End Class
