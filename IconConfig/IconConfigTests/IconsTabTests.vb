''' <summary>
''' Drives IconConfig's icon tab on a live form. It checks which page and icon the command-line
''' arguments open, and what Save writes to a slot's four settings for each action type. It also
''' covers browsing folders for a launch target and listing contact numbers for a call. Each test
''' writes a fresh settings file first and reads results back from disk through Setting.
''' </summary>
Public Class IconsTabTests

    Private ReadOnly Red As Integer = Color.Red.ToArgb()

    ''' <summary>
    ''' xUnit builds a new instance per test, so every test finds a red 60 by 60 TEST.PNG among the
    ''' launcher icons.
    ''' </summary>
    Public Sub New()
        WriteImage(Path.Combine(AppPath, "LauncherIcons", "TEST.PNG"), Color.Red, 60, 60)
    End Sub

    <Fact>
    Public Sub TwoArgumentsOpenThatPageAndIcon()
        WriteSettings("LAUNCHERBG", "BLANK.PNG", "P2B5_ACTION", "LAUNCH", "P2B5_ICON", "TEST.PNG", "P2B5_TITLE", "Terminal", "P2B5_ACTIONTEXT", "!usr!bin!xterm")
        WithDialog({"2", "5"},
            Sub(f)
                ' Arguments "2" and "5" select the zero-based entries 1 and 4.
                Assert.Equal(1, f.cboPage.SelectedIndex)
                Assert.Equal(4, f.cboIconNum.SelectedIndex)
                Assert.Equal("Terminal", f.txtCaption.Text)
                ' A stored "!" becomes "\" in the target box.
                Assert.Equal("\usr\bin\xterm", f.txtTarget.Text)
                Assert.Equal("TEST.PNG", f.cboIcon.SelectedItem)
                ' The picture shows TEST.PNG, so its centre pixel is red.
                Assert.Equal(Red, ColorAt(f.pictureIcon.Image, 30, 30))
            End Sub)
        ' Any other number of arguments opens page 1, icon 1.
        WithDialog({"2"},
            Sub(f)
                Assert.Equal(0, f.cboPage.SelectedIndex)
                Assert.Equal(0, f.cboIconNum.SelectedIndex)
                Assert.Equal("My Icon", f.txtCaption.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub SaveWritesTheSlotForEachActionType()
        WriteSettings("LAUNCHERBG", "BLANK.PNG")
        WithDialog({"3", "2"},
            Sub(f)
                ' Index 3 is left out here; it is saved separately below and clears the slot.
                For Each oCase In {New With {.Index = 0, .Action = "LAUNCH"}, New With {.Index = 1, .Action = "CALL"},
                                   New With {.Index = 2, .Action = "WEBSITE"}, New With {.Index = 4, .Action = "CHAIN"}}
                    f.cboActionType.SelectedIndex = oCase.Index
                    f.cboIcon.SelectedItem = "TEST.PNG"
                    f.txtCaption.Text = "Caption " & oCase.Action
                    ' Both "\" and "/" are stored as "!", as the expected value shows.
                    f.txtTarget.Text = "\Windows/app.exe"
                    f.btnOk.PerformClick()
                    Assert.Equal({oCase.Action, "TEST.PNG", "Caption " & oCase.Action, "!Windows!app.exe"},
                                 {Setting("P3B2_ACTION"), Setting("P3B2_ICON"), Setting("P3B2_TITLE"), Setting("P3B2_ACTIONTEXT")})
                Next
                ' After saving, the grid thumbnail tagged "3|2" on TabPage4 shows the saved icon.
                Assert.Equal(Red, ColorAt(f.TabPage4.Controls.OfType(Of PictureBox)().First(Function(pb) CStr(pb.Tag) = "3|2").Image, 10, 10))

                f.cboActionType.SelectedIndex = 3
                f.btnOk.PerformClick()
                Assert.Equal({"", "", "", ""}, {Setting("P3B2_ACTION"), Setting("P3B2_ICON"), Setting("P3B2_TITLE"), Setting("P3B2_ACTIONTEXT")})

                ' The Static page is page 0, with icons 1 to 4 only.
                f.cboIconNum.SelectedIndex = 6
                f.cboPage.SelectedIndex = 5
                ' Icon 7 does not exist on that page, so the selection drops to its last icon,
                ' index 3, and the save lands on P0B4.
                Assert.Equal(3, f.cboIconNum.SelectedIndex)
                f.cboActionType.SelectedIndex = 2
                f.txtCaption.Text = "Static"
                f.btnOk.PerformClick()
                Assert.Equal("Static", Setting("P0B4_TITLE"))
            End Sub)
    End Sub

    <Fact>
    Public Sub LaunchBrowsesTheFoldersForItsTarget()
        Dim sFolder As String = Path.Combine(Path.GetTempPath(), "iconconfig-browse")
        Directory.CreateDirectory(Path.Combine(sFolder, "sub"))
        File.WriteAllText(Path.Combine(sFolder, "PROG.EXE"), "")
        ' Splitting the folder's path on "/" gives the names to pick one by one from the root
        ' down.
        Dim aParts() As String = sFolder.Split({"/"c}, StringSplitOptions.RemoveEmptyEntries)
        Try
            WriteSettings("LAUNCHERBG", "BLANK.PNG")
            WithDialog({"1", "1"},
                Sub(f)
                    For Each sPart As String In aParts
                        f.lstFolders.SelectedItem = sPart
                    Next
                    ' The folder list holds ".." and subfolders only, while PROG.EXE appears in
                    ' the file list.
                    Assert.Equal({"..", "sub"}, f.lstFolders.Items.Cast(Of String)())
                    f.lstFiles.SelectedItem = "PROG.EXE"
                    ' The target joins the chosen folders with "\" after a leading "\".
                    Assert.Equal("\" & String.Join("\", aParts) & "\PROG.EXE", f.txtTarget.Text)

                    ' Choosing Launch Application again starts over at the root.
                    f.cboActionType.SelectedIndex = 1
                    f.cboActionType.SelectedIndex = 0
                    ' After the reset the list starts again at the root, so picking the first part
                    ' shows the second.
                    f.lstFolders.SelectedItem = aParts(0)
                    Assert.Contains(aParts(1), f.lstFolders.Items.Cast(Of String)())
                End Sub)
        Finally
            Directory.Delete(sFolder, True)
        End Try
    End Sub

    <Fact>
    Public Sub DialPhoneNumberListsTheContactsNumbers()
        Dim sContacts As String = Path.Combine(Path.GetTempPath(), "iconconfig-contacts.xml")
        File.WriteAllText(sContacts, "<contacts><contact ItemId=""7"" FirstName=""Ann"" LastName=""Smith"" HomeTelephoneNumber=""555-0101"" MobileTelephoneNumber=""555-0199"" />" &
                                     "<contact ItemId=""8"" FirstName=""Bob"" LastName=""Jones"" BusinessTelephoneNumber=""555-0202"" /></contacts>")
        Environment.SetEnvironmentVariable("POCKETOUTLOOK_CONTACTS", sContacts)
        Try
            WriteSettings("LAUNCHERBG", "BLANK.PNG")
            WithDialog({"1", "1"},
                Sub(f)
                    f.cboActionType.SelectedIndex = 1
                    Assert.True(f.lstContacts.Visible)
                    ' There is one entry per number a contact has, shaped "Last, First (Kind)"
                    ' with the number inside {|...|}. Home has a space before the brace and the
                    ' others do not.
                    Assert.Equal({"Smith, Ann (Home) {|555-0101|}", "Smith, Ann (Mobile){|555-0199|}", "Jones, Bob (Business){|555-0202|}"},
                                 f.lstContacts.Items.Cast(Of String)())
                    f.lstContacts.SelectedIndex = 1
                    ' Choosing an entry puts only its number into the target.
                    Assert.Equal("555-0199", f.txtTarget.Text)
                End Sub)
        Finally
            ' Clearing the variable keeps later tests from reading this contacts file.
            Environment.SetEnvironmentVariable("POCKETOUTLOOK_CONTACTS", Nothing)
            File.Delete(sContacts)
        End Try
    End Sub

End Class
