' Fetches weather feeds for two configured locations and copies selected values into settings.
' ReadWeather builds each feed address from configuration, records start and end times, and calls
' ReadWeatherFeed once per location with location number 1 or 2. ReadWeatherFeed streams the XML
' and stores each value under a key that begins with FS_WEATHER_LOC plus that number, so the two
' locations keep separate keys. Forecast entries are kept only when their date is today or
' tomorrow.
Imports System.Net.Sockets
Imports System.Xml
Module Weather
    Public Class WeatherChecker
        Private xmlWeather As Xml.XmlReader
        Private SettingsPath As String = GetAppPath() & "settings.XML"
        Private oConfig As New cConfig(SettingsPath)
        Public Sub ReadWeatherFeed(ByVal sXML As String, ByVal LocNum As Integer)
            ' The reader opens the address directly. The Finally block closes it even when reading
            ' throws, and the exception still reaches ReadWeather.
            Dim xmlWeather As XmlTextReader = New XmlTextReader(sXML)
            Try
                ' With no resolver, external DTDs and entities are not fetched.
                xmlWeather.XmlResolver = Nothing
                xmlWeather.WhitespaceHandling = Xml.WhitespaceHandling.None
                xmlWeather.MoveToContent()
                Dim sPrefix As String

                'Today, Tomorrow DayCodes
                Dim aMonths() As String = {"Jan", "Feb", "Mar", "Apr", "May", "Jun", _
                                           "Jul", "Aug", "Sep", "Oct", "Nov", "Dec"}

                ' Builds the date text that forecast entries are compared against: a zero-padded
                ' day, the short month name and the year. For example, day 5 of month 3 gives "05
                ' Mar " plus the year, while Right keeps day 12 as "12".
                Dim sToday As String = Right("00" & Now.Day.ToString(), 2) & " " & _
                                       aMonths(Now.Month - 1) & " " & Now.Year
                ' DateAdd rolls over the ends of months and years, so the last day of December
                ' yields "01 Jan" of the next year.
                Dim dTomorrow As Date = DateAdd(DateInterval.Day, 1, Now)
                Dim sTomorrow As String = Right("00" & dTomorrow.Day.ToString, 2) & " " & _
                                          aMonths(dTomorrow.Month - 1) & " " & _
                                          dTomorrow.Year
                'determine prefix
                sPrefix = "FS_WEATHER_LOC" & LocNum.ToString() & "_"
                While xmlWeather.Read
                    Select Case xmlWeather.Name


                        Case "title"
                            ' ReadString takes the element's text content and moves the reader
                            ' past it.
                            SetSetting(sPrefix & "NAME", xmlWeather.ReadString)

                        Case "yweather:location"
                            SetSetting(sPrefix & "LOCATION", xmlWeather.GetAttribute("city") & ", " & _
                                                             xmlWeather.GetAttribute("region") & " " & _
                                                             xmlWeather.GetAttribute("country"))

                        Case "yweather:condition"
                            SetSetting(sPrefix & "CODE", xmlWeather.GetAttribute("code"))
                            SetSetting(sPrefix & "TEXT", xmlWeather.GetAttribute("text"))
                            SetSetting(sPrefix & "CURRENTTEMP", xmlWeather.GetAttribute("temp"))

                        Case "yweather:forecast"
                            Dim sDayPrefix As String = ""
                            ' A date matching neither day leaves the prefix empty, so that entry
                            ' is skipped. A matching entry for location 1 today writes keys such
                            ' as FS_WEATHER_LOC1_TODAYLOW.
                            If xmlWeather.GetAttribute("date") = sToday Then sDayPrefix = "TODAY"
                            If xmlWeather.GetAttribute("date") = sTomorrow Then sDayPrefix = "TOMORROW"
                            If sDayPrefix <> "" Then
                                SetSetting(sPrefix & sDayPrefix & "LOW", xmlWeather.GetAttribute("low"))
                                SetSetting(sPrefix & sDayPrefix & "HIGH", xmlWeather.GetAttribute("high"))
                                SetSetting(sPrefix & sDayPrefix & "TEXT", xmlWeather.GetAttribute("text"))
                                SetSetting(sPrefix & sDayPrefix & "CODE", xmlWeather.GetAttribute("code"))
                            End If
                    End Select
                End While
            Finally
                xmlWeather.Close()
            End Try
        End Sub

        Public Sub ReadWeather()
            Try

                Dim oLoc1, oLoc2, oUnits As Object
                Dim sLocation1URL, sLocation2URL As String
                ' Location codes and units fall back to built-in defaults when they are not
                ' configured. The same base address setting is used for both locations.
                oLoc1 = GetConfigString("FS_WEATHER_LOC1", "USNY0996")
                oLoc2 = GetConfigString("FS_WEATHER_LOC2", "USCA0638")
                oUnits = GetConfigString("FS_WEATHER_UNITS", "f")
                SetSetting("FS_WEATHER_START", Now.ToString)
                sLocation1URL = _
                    GetConfigString("FS_WEATHER_URL", "http://weather.yahooapis.com/forecastrss?") & "p=" & oLoc1 & "&u=" & oUnits
                sLocation2URL = _
                    GetConfigString("FS_WEATHER_URL", "http://weather.yahooapis.com/forecastrss?") & "p=" & oLoc2 & "&u=" & oUnits

                ' Location 1 is read before location 2. If the first read throws, the second read
                ' and the END timestamp are skipped, and the exception goes no further than the
                ' Catch below.
                ReadWeatherFeed(sLocation1URL, 1)
                ReadWeatherFeed(sLocation2URL, 2)
                SetSetting("FS_WEATHER_END", Now.ToString)
            Catch ex As Exception

            End Try

        End Sub

    End Class
End Module
