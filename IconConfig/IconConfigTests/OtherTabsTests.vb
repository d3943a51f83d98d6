''' <summary>
''' Drives IconConfig's other tabs on a live form. It covers swapping, editing and clearing slots
''' from the icon grid, and saving wallpaper, options and text colour on close before the front end
''' starts. It also turns contact pictures into 44-pixel icons. Results are read back from the
''' settings file or from the files written.
''' </summary>
Public Class OtherTabsTests

    Private ReadOnly Red As Integer = Color.Red.ToArgb()

    Public Sub New()
        ' Every test starts with a red 60 by 60 TEST.PNG in LauncherIcons, which the grid's red
        ' thumbnails depend on.
        WriteImage(Path.Combine(AppPath, "LauncherIcons", "TEST.PNG"), Color.Red, 60, 60)
    End Sub

    ''' <summary>
    ''' Returns one slot's four settings in action, icon, title and action-text order, as the
    ''' assertions compare them.
    ''' </summary>
    Private Shared Function Slot(ByVal sSlot As String) As String()
        Return {Setting(sSlot & "_ACTION"), Setting(sSlot & "_ICON"), Setting(sSlot & "_TITLE"), Setting(sSlot & "_ACTIONTEXT")}
    End Function

    Private Shared Function Thumbnail(ByVal f As IconConfig.IconConfig, ByVal sTag As String) As PictureBox
        ' Grid thumbnails are found by their Tag, "page|icon".
        Return f.TabPage4.Controls.OfType(Of PictureBox)().First(Function(pb) CStr(pb.Tag) = sTag)
    End Function

    <Fact>
    Public Sub GridSwapsTwoSlotsClearsAndEditsOne()
        ' Slot 1|1 uses the red TEST.PNG and slot 2|3 BLANK.PNG, so thumbnail colour tells them
        ' apart.
        WriteSettings("LAUNCHERBG", "BLANK.PNG",
                      "P1B1_ACTION", "LAUNCH", "P1B1_ICON", "TEST.PNG", "P1B1_TITLE", "One", "P1B1_ACTIONTEXT", "!one",
                      "P2B3_ACTION", "CALL", "P2B3_ICON", "BLANK.PNG", "P2B3_TITLE", "Two", "P2B3_ACTIONTEXT", "555")
        WithDialog({"1", "1"},
            Sub(f)
                f.TabControl1.SelectedIndex = 1
                Assert.Equal(Red, ColorAt(Thumbnail(f, "1|1").Image, 10, 10))
                f.ClickOnIconThumbnail(Thumbnail(f, "1|1"), EventArgs.Empty)
                ' Swap takes the slot clicked before it and the one clicked after it; all four
                ' settings are exchanged on disk once the second slot is clicked.
                f.btnIconSwap.PerformClick()
                f.ClickOnIconThumbnail(Thumbnail(f, "2|3"), EventArgs.Empty)
                Assert.Equal({"CALL", "BLANK.PNG", "Two", "555"}, Slot("P1B1"))
                Assert.Equal({"LAUNCH", "TEST.PNG", "One", "!one"}, Slot("P2B3"))
                Assert.Equal(Red, ColorAt(Thumbnail(f, "2|3").Image, 10, 10))
                Assert.NotEqual(Red, ColorAt(Thumbnail(f, "1|1").Image, 10, 10))

                f.ClickOnIconThumbnail(Thumbnail(f, "2|3"), EventArgs.Empty)
                ' Edit switches to the first tab with the chosen slot loaded, here the swapped-in
                ' "One".
                f.btnEdit.PerformClick()
                Assert.Equal(0, f.TabControl1.SelectedIndex)
                Assert.Equal("One", f.txtCaption.Text)

                f.TabControl1.SelectedIndex = 1
                f.ClickOnIconThumbnail(Thumbnail(f, "2|3"), EventArgs.Empty)
                ' Clear blanks the four settings, and the thumbnail loses the red icon.
                f.btnClear.PerformClick()
                Assert.Equal({"", "", "", ""}, Slot("P2B3"))
                Assert.NotEqual(Red, ColorAt(Thumbnail(f, "2|3").Image, 10, 10))
            End Sub)
    End Sub

    <Fact>
    Public Sub ClosingSavesWallsAndOptsThenStartsTheFrontEnd()
        WriteImage(Path.Combine(AppPath, "Wallpapers", "TEST.PNG"), Color.Red, 24, 32)
        Dim sLauncher As String = Path.Combine(AppPath, "LAUNCHER.SWF")
        Dim sStarted As String = Path.Combine(AppPath, "launcher-started")
        File.Delete(sStarted)
        ' LAUNCHER.SWF is a shell script here; once made executable, the front end started on
        ' closing only touches the marker file.
        File.WriteAllText(sLauncher, "#!/bin/sh" & vbLf & "touch '" & sStarted & "'" & vbLf)
        Process.Start("chmod", "+x " & sLauncher).WaitForExit()
        WriteSettings("LAUNCHERBG", "BLANK.PNG", "LAUNCHER_TEXT_RED", "128")
        Try
            WithDialog({"1", "1"},
                Sub(f)
                    ' Stored colour values are four times the slider's, so 128 shows as 32.
                    Assert.Equal(32, f.TrackRed.Value)
                    f.cboWPImage.SelectedItem = "TEST.PNG"
                    Assert.Equal(Red, ColorAt(f.picWallpaper.Image, 5, 5))
                    f.chkWPRotate.Checked = True
                    f.txtWPFreq.Text = "45"
                    f.chkSuppressToday.Checked = True
                    f.radDigitalClock.Checked = True
                    f.radioTempC.Checked = True
                    f.txtWeatherPrimary.Text = "UKXX0085"
                    ' Sliders 63, 0 and 16 are saved as 252, 0 and 64, that is 0xFC, 0x00 and
                    ' 0x40, which together form 0xFC0040.
                    f.TrackRed.Value = 63
                    f.TrackGreen.Value = 0
                    f.TrackBlue.Value = 16
                    f.Close()
                End Sub)
            Assert.Equal({"TEST.PNG", "YES", "45"}, {Setting("LAUNCHERBG"), Setting("ROTATEBACKGROUND"), Setting("ROTATIONINT")})
            Assert.Equal({"YES", "D", "c", "UKXX0085"}, {Setting("SUPPRESSTODAY"), Setting("FS_LOCKER_CLOCK"), Setting("FS_WEATHER_UNITS"), Setting("FS_WEATHER_LOC1")})
            Assert.Equal({"252", "0", "64", "0xFC0040"}, {Setting("LAUNCHER_TEXT_RED"), Setting("LAUNCHER_TEXT_GREEN"), Setting("LAUNCHER_TEXT_BLUE"), Setting("LAUNCHER_TEXT_COLOR")})
            ' The front end starts separately, so the marker is polled for up to five seconds.
            For i As Integer = 1 To 50
                If File.Exists(sStarted) Then Exit For
                Thread.Sleep(100)
            Next
            Assert.True(File.Exists(sStarted))

            ' A stored wallpaper that is not in the folder is kept, and the rest is still saved.
            WriteSettings("LAUNCHERBG", "GONE.PNG")
            WithDialog({"1", "1"},
                Sub(f)
                    f.chkSuppressToday.Checked = True
                    f.Close()
                End Sub)
            Assert.Equal({"GONE.PNG", "YES"}, {Setting("LAUNCHERBG"), Setting("SUPPRESSTODAY")})
        Finally
            File.Delete(sLauncher)
            File.Delete(sStarted)
        End Try
    End Sub

    <Fact>
    Public Sub ContactPicturesBecome44PixelIcons()
        Dim sFolder As String = Path.Combine(Path.GetTempPath(), "iconconfig-contacts")
        Directory.CreateDirectory(sFolder)
        WriteImage(Path.Combine(sFolder, "ann.png"), Color.Red, 120, 90)
        ' Only ItemId 7 has a picture, so exactly one icon, named after that ItemId, is expected.
        File.WriteAllText(Path.Combine(sFolder, "contacts.xml"), "<contacts><contact ItemId=""7"" FirstName=""Ann"" Picture=""ann.png"" /><contact ItemId=""8"" FirstName=""Bob"" /></contacts>")
        Environment.SetEnvironmentVariable("POCKETOUTLOOK_CONTACTS", Path.Combine(sFolder, "contacts.xml"))
        Dim sPictures As String = Path.Combine(AppPath, "CPICS")
        ' CPICS is emptied first so that the listing afterwards holds only what this conversion
        ' wrote.
        If Directory.Exists(sPictures) Then Directory.Delete(sPictures, True)
        Try
            WriteSettings("LAUNCHERBG", "BLANK.PNG")
            WithDialog({"1", "1"},
                Sub(f)
                    f.TabControl1.SelectedIndex = 4
                    f.btnImageConvert.PerformClick()
                End Sub)
            Assert.Equal({"CP7.PNG"}, Directory.GetFiles(sPictures).Select(Function(s) Path.GetFileName(s)))
            Using bm As New Bitmap(Path.Combine(sPictures, "CP7.PNG"))
                ' The 120 by 90 picture comes out 44 by 44, still red at its centre.
                Assert.Equal(New Size(44, 44), bm.Size)
                Assert.Equal(Red, ColorAt(bm, 22, 22))
            End Using
        Finally
            Environment.SetEnvironmentVariable("POCKETOUTLOOK_CONTACTS", Nothing)
            Directory.Delete(sFolder, True)
        End Try
    End Sub

End Class
