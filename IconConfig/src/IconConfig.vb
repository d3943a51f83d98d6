' Provides a settings editor for a launcher, storing every choice as a named string in a cConfig
' object loaded from settings.XML beside the executable. Per-icon settings use keys built as "P" &
' page & "B" & button & suffix, with _ACTION, _ICON, _TITLE and _ACTIONTEXT suffixes. The load
' routines copy stored values into controls; change handlers set bChanged, and the page or icon
' selectors ask before replacing an edited icon. A grid of 60 thumbnails lets icons be picked,
' swapped, cleared or sent to the edit tab. Closing saves the wallpaper and behaviour settings,
' offers to save the current icon, starts LAUNCHER.SWF if it exists and exits the application.
Imports System.ComponentModel
Imports Microsoft.WindowsCE.Forms
Imports System.IO

Public Class IconConfig
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Built once from the assembly folder, so the settings file always sits next to the
    ''' executable.
    ''' </summary>
    Private SettingsPath As String = GetAppPath() & "settings.XML"
    ''' <summary>
    ''' Every read goes through GetSettingDefault with a fallback value, and every write goes
    ''' through SetSetting.
    ''' </summary>
    Private oConfig As New cConfig(SettingsPath)
    ''' <summary>
    ''' Set by the icon editor's change handlers and cleared only after LoadIconData or
    ''' SaveIconData, so it marks edits not yet saved.
    ''' </summary>
    Private bChanged As Boolean = False
    ''' <summary>
    ''' Guards btnCancel_Click so its shutdown work runs once, even though Application.Exit raises
    ''' Closing again.
    ''' </summary>
    Private bExiting As Boolean = False
    ''' <summary>
    ''' Page and button of the icon being edited, both counted from 1; page is set to 0 when the
    ''' last cboPage entry is chosen.
    ''' </summary>
    Private iP As Integer
    Private iB As Integer
    ''' <summary>
    ''' Current folder in the file browser; it always starts and ends with a backslash, and the ".."
    ''' handling relies on that.
    ''' </summary>
    Private sBrowsePath As String = "\"
    ''' <summary>
    ''' Flat thumbnail index of the arrange-page selection, computed as (page - 1) * 12 + (button -
    ''' 1).
    ''' </summary>
    Private layoutSelectedIcon As Integer = -1
    ''' <summary>
    ''' Page and button of the thumbnail picked on the arrange page; the swap, clear and edit
    ''' buttons act on this pair.
    ''' </summary>
    Private iLSP As Integer
    Private iLSB As Integer
    ''' <summary>
    ''' True between pressing the swap button and clicking the second thumbnail.
    ''' </summary>
    Private bSwapping As Boolean = False
    ''' <summary>
    ''' Declared with upper bound 60 (61 slots); SetupArrangePage fills slots 0 to 59, twelve for
    ''' each of five pages.
    ''' </summary>
    Private pbArray(60) As PictureBox

    ' Form Methods
    Public Function GetAppPath() As String

        ' Takes the directory of the running assembly's first module; Path.GetDirectoryName drops
        ' the file name and its separator.
        Dim APPPATH As String = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().GetModules()(0).FullyQualifiedName)
        ' Adds a trailing backslash so callers can append file or folder names directly.
        If Strings.Right(APPPATH, 1) <> "\" Then APPPATH &= "\"
        Return APPPATH

    End Function

    Public Sub PopulateWPList()

        Dim tmpList As New ArrayList
        Try
            Dim extn As String = "*.*"
            ' Any failure while reading the Wallpapers folder is swallowed, leaving the combo box
            ' empty rather than stopping the form.
            Dim di As New DirectoryInfo(GetAppPath() & "Wallpapers")
            Dim fia As FileInfo() = di.GetFiles(extn)
            Dim fi As FileInfo
            For Each fi In fia
                tmpList.Add(fi.Name)
            Next
        Catch ex As Exception
        End Try
        ' Names are sorted before being added, so combo box order is alphabetical whatever order
        ' the file system returns.
        tmpList.Sort()

        Me.cboWPImage.Items.Clear()
        Dim Entry As String
        For Each Entry In tmpList
            Me.cboWPImage.Items.Add(Entry)
        Next
        tmpList.Clear()

    End Sub

    Public Sub LoadWallPaperScreen()

        Me.txtWPFreq.Text = oConfig.GetSettingDefault("ROTATIONINT", "30")
        ' Only the exact string "YES" ticks the box; any other stored value counts as off.
        If oConfig.GetSettingDefault("ROTATEBACKGROUND", "NO") = "YES" Then Me.chkWPRotate.Checked = True Else Me.chkWPRotate.Checked = False
        PopulateWPList()

        Dim strTmp As String = oConfig.GetSettingDefault("LAUNCHERBG", "")
        Dim i As Integer

        ' Matching ignores case; when several names match, the last one wins because the loop
        ' never stops early.
        For i = 0 To Me.cboWPImage.Items.Count - 1
            If Me.cboWPImage.Items(i).ToString.ToUpper = strTmp.ToUpper Then
                Me.cboWPImage.SelectedIndex = i
            End If
        Next

    End Sub

    Public Sub LoadBehaviorScreen()

        ' Today Screen
        If oConfig.GetSettingDefault("SUPPRESSTODAY", "NO") = "YES" Then Me.chkSuppressToday.Checked = True Else Me.chkSuppressToday.Checked = False
        If oConfig.GetSettingDefault("HIDE_ICON_TEXT", "0") = "1" Then Me.chkHideIconText.Checked = True Else Me.chkHideIconText.Checked = False

        ' Only "D" selects the digital clock; any other value, including the default "A", selects
        ' analog.
        If oConfig.GetSettingDefault("FS_LOCKER_CLOCK", "A") = "D" Then
            Me.radAnalogClock.Checked = False
            Me.radDigitalClock.Checked = True
        Else
            Me.radAnalogClock.Checked = True
            Me.radDigitalClock.Checked = False
        End If

        If oConfig.GetSettingDefault("FS_WEATHER_UNITS", "f") = "f" Then
            Me.radioTempF.Checked = True
            Me.radioTempC.Checked = False
        Else
            Me.radioTempF.Checked = False
            Me.radioTempC.Checked = True
        End If

        If oConfig.GetSettingDefault("FS_WEATHER_ENABLED", "0") = "1" Then Me.chkWeatherEnabled.Checked = True Else Me.chkWeatherEnabled.Checked = False
        Me.txtWeatherPrimary.Text = oConfig.GetSettingDefault("FS_WEATHER_LOC1", "USNY0996")
        Me.txtWeatherSecondary.Text = oConfig.GetSettingDefault("FS_WEATHER_LOC2", "USCA0638")

        ' Trackbars hold a quarter of the stored 0-255 colour channel; a stored 200 becomes 50,
        ' and a stored 130 gives 32.5, which CInt rounds to even, 32, and saves back as 128.
        Me.TrackRed.Value = CInt(CInt(oConfig.GetSettingDefault("LAUNCHER_TEXT_RED", "0")) / 4)
        Me.TrackGreen.Value = CInt(CInt(oConfig.GetSettingDefault("LAUNCHER_TEXT_GREEN", "0")) / 4)
        Me.TrackBlue.Value = CInt(CInt(oConfig.GetSettingDefault("LAUNCHER_TEXT_BLUE", "0")) / 4)

        ' Shows the preview colour at once, since setting the trackbar values above may not change
        ' lblSample on its own.
        Me.lblSample.ForeColor = System.Drawing.Color.FromArgb(Me.TrackRed.Value * 4, Me.TrackGreen.Value * 4, Me.TrackBlue.Value * 4)

    End Sub

    Public Sub SaveWallPaperSettings()

        ' The frequency text is stored as typed, without checking that it is a number.
        oConfig.SetSetting("ROTATIONINT", Me.txtWPFreq.Text)
        If Me.chkWPRotate.Checked Then
            oConfig.SetSetting("ROTATEBACKGROUND", "YES")
        Else
            oConfig.SetSetting("ROTATEBACKGROUND", "NO")
        End If
        ' When no image matched, SelectedIndex stays -1 and the stored wallpaper is kept.
        If Me.cboWPImage.SelectedIndex >= 0 Then oConfig.SetSetting("LAUNCHERBG", Me.cboWPImage.Items(Me.cboWPImage.SelectedIndex).ToString)

    End Sub

    Public Sub SaveBehaviorSettings()

        ' Today
        If Me.chkSuppressToday.Checked Then
            oConfig.SetSetting("SUPPRESSTODAY", "YES")
        Else
            oConfig.SetSetting("SUPPRESSTODAY", "NO")
        End If

        If Me.chkHideIconText.Checked Then
            oConfig.SetSetting("HIDE_ICON_TEXT", "1")
        Else
            oConfig.SetSetting("HIDE_ICON_TEXT", "0")
        End If

        If Me.radAnalogClock.Checked Then
            oConfig.SetSetting("FS_LOCKER_CLOCK", "A")
        Else
            oConfig.SetSetting("FS_LOCKER_CLOCK", "D")
        End If

        If Me.radioTempF.Checked Then
            oConfig.SetSetting("FS_WEATHER_UNITS", "f")
        Else
            oConfig.SetSetting("FS_WEATHER_UNITS", "c")
        End If

        If Me.chkWeatherEnabled.Checked Then
            oConfig.SetSetting("FS_WEATHER_ENABLED", "1")
        Else
            oConfig.SetSetting("FS_WEATHER_ENABLED", "0")
        End If

        oConfig.SetSetting("FS_WEATHER_LOC1", Me.txtWeatherPrimary.Text)
        oConfig.SetSetting("FS_WEATHER_LOC2", Me.txtWeatherSecondary.Text)
        ' Clears the weather start value each time the behaviour settings are saved.
        oConfig.SetSetting("FS_WEATHER_START", "")

        ' Stores each channel as its decimal value multiplied back by 4, the inverse of the load
        ' step.
        oConfig.SetSetting("LAUNCHER_TEXT_RED", (Me.TrackRed.Value * 4).ToString)
        oConfig.SetSetting("LAUNCHER_TEXT_GREEN", (Me.TrackGreen.Value * 4).ToString)
        oConfig.SetSetting("LAUNCHER_TEXT_BLUE", (Me.TrackBlue.Value * 4).ToString)

        ' Builds a hex colour string with two digits per channel; red 200, green 0 and blue 128
        ' give "C8", "0" padded to "00", and "80", so the result is "0xC80080".
        Dim strTmp As String = "0x"
        strTmp &= Strings.Right("00" & (Me.TrackRed.Value * 4).ToString("X"), 2)
        strTmp &= Strings.Right("00" & (Me.TrackGreen.Value * 4).ToString("X"), 2)
        strTmp &= Strings.Right("00" & (Me.TrackBlue.Value * 4).ToString("X"), 2)

        oConfig.SetSetting("LAUNCHER_TEXT_COLOR", strTmp)

    End Sub

    Public Sub PopulateContactsList()

        Me.lstContacts.Items.Clear()
        ' One session is opened per call and disposed after the loop, even if enumeration fails
        ' partway.
        Dim ol As New Microsoft.WindowsMobile.PocketOutlook.OutlookSession()

        Try
            ' Each contact yields up to three entries, one per non-empty home, business or mobile
            ' number; the number sits between "{|" and "|}" so lstContacts_SelectedIndexChanged
            ' can cut it back out.
            For Each cont As Microsoft.WindowsMobile.PocketOutlook.Contact In ol.Contacts.Items
                If cont.HomeTelephoneNumber.ToString <> "" Then Me.lstContacts.Items.Add(cont.LastName & ", " & cont.FirstName & " (Home) {|" & cont.HomeTelephoneNumber.ToString & "|}")
                If cont.BusinessTelephoneNumber.ToString <> "" Then Me.lstContacts.Items.Add(cont.LastName & ", " & cont.FirstName & " (Business){|" & cont.BusinessTelephoneNumber.ToString & "|}")
                If cont.MobileTelephoneNumber.ToString <> "" Then Me.lstContacts.Items.Add(cont.LastName & ", " & cont.FirstName & " (Mobile){|" & cont.MobileTelephoneNumber.ToString & "|}")
            Next
        Catch ex As Exception

        End Try
        ' An exception inside the loop leaves the entries added before it in the list.
        ol.Dispose()


    End Sub

    Public Sub PopulateFileList(ByVal strPath As String)

        'Load file types
        Dim tmpList As New ArrayList
        ' Each extension is searched in its own Try, so a failure for one pattern does not stop
        ' the other two from being listed.
        Try
            Dim extn As String = "*.EXE"
            Dim di As New DirectoryInfo(strPath)
            Dim fia As FileInfo() = di.GetFiles(extn)
            Dim fi As FileInfo
            For Each fi In fia
                tmpList.Add(fi.Name)
            Next
        Catch ex As Exception
        End Try
        Try
            Dim extn As String = "*.LNK"
            Dim di As New DirectoryInfo(strPath)
            Dim fia As FileInfo() = di.GetFiles(extn)
            Dim fi As FileInfo
            For Each fi In fia
                tmpList.Add(fi.Name)
            Next
        Catch ex As Exception
        End Try
        Try
            Dim extn As String = "*.URL"
            Dim di As New DirectoryInfo(strPath)
            Dim fia As FileInfo() = di.GetFiles(extn)
            Dim fi As FileInfo
            For Each fi In fia
                tmpList.Add(fi.Name)
            Next
        Catch ex As Exception
        End Try

        ' EXE, LNK and URL names are merged into one list and sorted together.
        tmpList.Sort()

        Me.lstFiles.Items.Clear()
        Dim Entry As String
        For Each Entry In tmpList
            Me.lstFiles.Items.Add(Entry)
        Next

    End Sub

    Public Sub PopulateSWFList()

        'Load file types
        Dim tmpList As New ArrayList
        Try
            Dim extn As String = "*.SWF"
            ' Lists SWF files from the application folder only, reusing lstFiles, so it replaces
            ' whatever the file browser showed.
            Dim di As New DirectoryInfo(GetAppPath)
            Dim fia As FileInfo() = di.GetFiles(extn)
            Dim fi As FileInfo
            For Each fi In fia
                tmpList.Add(fi.Name)
            Next
        Catch ex As Exception
        End Try

        tmpList.Sort()

        Me.lstFiles.Items.Clear()
        Dim Entry As String
        For Each Entry In tmpList
            Me.lstFiles.Items.Add(Entry)
        Next

    End Sub

    Public Sub PopulateFolderList(ByVal strPath As String)

        'Load folders
        Dim tmpList As New ArrayList
        Try
            Dim extn As String = "*.*"
            Dim di As New DirectoryInfo(strPath)
            ' Only subfolder names are collected; an unreadable folder leaves the list with just
            ' "..".
            Dim diar As DirectoryInfo() = di.GetDirectories(extn)
            Dim dire As DirectoryInfo
            For Each dire In diar
                tmpList.Add(dire.Name)
            Next
        Catch ex As Exception

        End Try

        Me.lstFolders.Items.Clear()

        Cursor.Current = Cursors.WaitCursor
        ' ".." is offered everywhere except the root, which is the only path equal to "\".
        If strPath <> "\" Then Me.lstFolders.Items.Add("..")
        tmpList.Sort()
        Dim Entry As String
        For Each Entry In tmpList
            Me.lstFolders.Items.Add(Entry)
        Next

        ' Fills the file list from sBrowsePath rather than strPath; every caller sets sBrowsePath
        ' to the path it passes first.
        PopulateFileList(sBrowsePath)

        Cursor.Current = Cursors.Default
    End Sub

    Public Sub PopulateIconList()

        Dim tmpList As New ArrayList
        Try
            Dim extn As String = "*.PNG"
            ' Icons come only from PNG files in LauncherIcons, so cboIcon holds bare file names
            ' that the picture loaders join back onto that folder.
            Dim di As New DirectoryInfo(GetAppPath() & "LauncherIcons")
            Dim fia As FileInfo() = di.GetFiles(extn)
            Dim fi As FileInfo
            For Each fi In fia
                tmpList.Add(fi.Name)
            Next
        Catch ex As Exception
        End Try
        tmpList.Sort()

        Me.cboIcon.Items.Clear()
        Dim Entry As String
        For Each Entry In tmpList
            Me.cboIcon.Items.Add(Entry)
        Next
        tmpList.Clear()

    End Sub

    Private Function GetButtonIconString(ByVal iPage As Integer, ByVal iNum As Integer) As String
        ' For page 2, button 7 the key is "P2B7_ICON"; a missing key returns BLANK.PNG.
        Return oConfig.GetSettingDefault("P" & iPage & "B" & iNum & "_ICON", "BLANK.PNG")
    End Function

    Private Sub LoadIconData(ByVal iPage As Integer, ByVal iNum As Integer)

        ' Load Launch
        Dim strLaunch As String = oConfig.GetSettingDefault("P" & iPage & "B" & iNum & "_ACTION", "LAUNCH")
        Dim strTmp As String
        ' Action names map to cboActionType positions; an empty action maps to 0, and an
        ' unrecognised one leaves the current selection unchanged.
        Select Case strLaunch
            Case "LAUNCH" : Me.cboActionType.SelectedIndex = 0
            Case "CALL" : Me.cboActionType.SelectedIndex = 1
            Case "WEBSITE" : Me.cboActionType.SelectedIndex = 2
            Case "" : Me.cboActionType.SelectedIndex = 0
            Case "CHAIN" : Me.cboActionType.SelectedIndex = 4
        End Select

        ' An empty action marks a cleared slot, so the else branch shows the blank icon, the
        ' default caption and an empty target instead of stored values.
        If strLaunch <> "" Then

            ' Load Icon
            strTmp = oConfig.GetSettingDefault("P" & iPage & "B" & iNum & "_ICON", "BLANK.PNG")
            Dim i As Integer

            For i = 0 To Me.cboIcon.Items.Count - 1
                If Me.cboIcon.Items(i).ToString.ToUpper = strTmp.ToUpper Then
                    Me.cboIcon.SelectedIndex = i
                End If
            Next

            ' Load Caption
            Me.txtCaption.Text = oConfig.GetSettingDefault("P" & iPage & "B" & iNum & "_TITLE", "My Icon")

            ' Load Target
            Me.txtTarget.Text = oConfig.GetSettingDefault("P" & iPage & "B" & iNum & "_ACTIONTEXT", "").Replace("!", "\")

        Else

            Dim strTmp2 As String = "BLANK.PNG"
            Dim i As Integer

            For i = 0 To Me.cboIcon.Items.Count - 1
                If Me.cboIcon.Items(i).ToString.ToUpper = strTmp2.ToUpper Then
                    Me.cboIcon.SelectedIndex = i
                End If
            Next
            Me.txtCaption.Text = "My Icon"
            Me.txtTarget.Text = ""

        End If

        ' Setting the controls above fires their change handlers, which set bChanged; resetting it
        ' last makes a freshly loaded icon count as unchanged.
        bChanged = False

    End Sub

    Private Sub SaveIconData(ByVal iPage As Integer, ByVal iNum As Integer)

        Dim strLaunch As String = "LAUNCH"
        ' Needs an icon selected in cboIcon; the Load handler selects the first icon whenever the
        ' list is not empty.
        Dim strIcon As String = Me.cboIcon.SelectedItem.ToString
        Dim strCaption As String = Me.txtCaption.Text
        ' Both slash kinds become "!", so after a reload any forward slash comes back as a
        ' backslash.
        Dim strTarget As String = Me.txtTarget.Text.Replace("\", "!").Replace("/", "!")

        Select Case Me.cboActionType.SelectedIndex
            Case 0 : strLaunch = "LAUNCH"
            Case 1 : strLaunch = "CALL"
            Case 2 : strLaunch = "WEBSITE"
            ' Position 3 empties all four keys, which LoadIconData and the arrange page treat as a
            ' cleared slot.
            Case 3 : strLaunch = "" : strIcon = "" : strCaption = "" : strTarget = ""
            Case 4 : strLaunch = "CHAIN"
        End Select

        oConfig.SetSetting("P" & iPage & "B" & iNum & "_ACTION", strLaunch)
        oConfig.SetSetting("P" & iPage & "B" & iNum & "_ICON", strIcon)
        oConfig.SetSetting("P" & iPage & "B" & iNum & "_TITLE", strCaption)
        oConfig.SetSetting("P" & iPage & "B" & iNum & "_ACTIONTEXT", strTarget)

        bChanged = False

    End Sub


    ' Form Handlers
    Private Sub IconConfig_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        ' The wallpaper and behaviour tabs are saved without asking whenever the form closes; only
        ' the icon editor asks first.
        SaveWallPaperSettings()
        SaveBehaviorSettings()
        ' Runs the same shutdown path as the cancel button: icon save prompt, launcher restart and
        ' Application.Exit.
        btnCancel_Click(sender, e)

    End Sub
    Private Sub IconConfig_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim strArgs() As String = sCmdArgs
        ' The designer's initial texts have raised the change handlers; nothing is changed yet.
        bChanged = False
        ' Exactly two arguments are read as page and icon number; any other count opens page 1,
        ' icon 1.
        If strArgs.GetUpperBound(0) <> 1 Then
            iP = 1 : iB = 1
        Else
            iP = CInt(strArgs(0)) : iB = CInt(strArgs(1))
        End If

        ' Setting these indexes can raise the page and icon handlers, which load that icon;
        ' bChanged is false here, so they do not ask to save.
        Me.cboPage.SelectedIndex = iP - 1
        Me.cboIconNum.SelectedIndex = iB - 1
        ' The icon list must be filled before LoadIconData so it can select the stored icon by
        ' name.
        PopulateIconList()
        If Me.cboIcon.Items.Count > 0 Then
            Me.cboIcon.SelectedIndex = 0
        End If
        Me.cboActionType.SelectedIndex = 0
        ' Called again directly so the icon is loaded even when the index changes above raised no
        ' event.
        LoadIconData(iP, iB)
        PopulateContactsList()
        PopulateFolderList(sBrowsePath)
        LoadWallPaperScreen()
        LoadBehaviorScreen()

        ' Builds the thumbnail grid last, after the settings it draws from are in place.
        SetupArrangePage()

    End Sub

    ' Button Methods
    Private Sub cboIcon_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboIcon.SelectedIndexChanged
        ' Also set by selections made in code; LoadIconData clears it afterwards.
        bChanged = True
        If cboIcon.SelectedIndex >= 0 Then
            Dim strPath As String = GetAppPath() & "LauncherIcons\" & cboIcon.SelectedItem.ToString
            ' Backslashes are swapped for the platform separator before loading the file into a
            ' new bitmap.
            pictureIcon.Image = New Bitmap(strPath.Replace("\"c, Path.DirectorySeparatorChar))
        End If
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        ' Application.Exit raises Closing, which comes back here; the first call does the work.
        If bExiting Then Return
        bExiting = True
        If bChanged Then
            ' Save uses iP and iB as they stand, so it writes to the icon currently shown in the
            ' editor.
            If MsgBox("Do you want to save the changes you have made to this icon?", MsgBoxStyle.YesNo, "Save Changes?") = MsgBoxResult.Yes Then
                SaveIconData(iP, iB)
            End If
        End If

        If File.Exists(GetAppPath() & "LAUNCHER.SWF") Then
            Try
                ' Starting LAUNCHER.SWF hands it to whatever the shell associates with that file;
                ' failures are ignored so the form still exits.
                Process.Start(GetAppPath() & "LAUNCHER.SWF", "")

            Catch ex As Exception

            End Try
        End If
        Application.Exit()

    End Sub
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' Saves to the current page and button even when the page is 0.
        SaveIconData(iP, iB)
        ' Thumbnails exist only for pages 1 to 5; page 0 would give a negative index of (0 - 1) *
        ' 12 + (b - 1).
        If iP > 0 Then RefreshIconPicture(iP, iB)
    End Sub

    Private Sub cboActionType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboActionType.SelectedIndexChanged

        bChanged = True

        ' The first Select sets which browsers are visible per action type; launch also resets the
        ' browser to the root.
        Select Case Me.cboActionType.SelectedIndex
            Case 0
                btnBrowse.Visible = False : lstFolders.Visible = True : lstFiles.Visible = True : lstContacts.Visible = False
                sBrowsePath = "\"
                PopulateFolderList("\")
            Case 1
                btnBrowse.Visible = False : lstFolders.Visible = False : lstFiles.Visible = False : lstContacts.Visible = False
            Case 2
                btnBrowse.Visible = False : lstFolders.Visible = False : lstFiles.Visible = False : lstContacts.Visible = False
            Case 3
                btnBrowse.Visible = False : lstFolders.Visible = False : lstFiles.Visible = False : lstContacts.Visible = False
            Case 4
                btnBrowse.Visible = False : lstFolders.Visible = False : lstFiles.Visible = True : lstContacts.Visible = False
                PopulateSWFList()
        End Select

        ' The second Select sets the target label and, for calls, shows the contact list; position
        ' 3 leaves the label as it was.
        Select Case Me.cboActionType.SelectedIndex
            Case 0 : lblTargetInfo.Text = "Executable Path & Name:"
            Case 1 : lblTargetInfo.Text = "Phone Number:" : lstContacts.Visible = True
            Case 2 : lblTargetInfo.Text = "URL (DON'T Include http://):"
            Case 4 : lblTargetInfo.Text = "SWF File to Launch:"

        End Select

    End Sub
    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click

        ' The chosen file name is copied even when the dialog is cancelled.
        OpenFileDialog1.ShowDialog()
        Me.txtTarget.Text = OpenFileDialog1.FileName

    End Sub

    ' When input panel is shown, move the form up to show the fields
    Private Sub InputPanel1_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InputPanel1.EnabledChanged
        If InputPanel1.Enabled = True Then
            ' Moves the form up by the input panel's height so the lower fields stay in view.
            Me.Top = -InputPanel1.Bounds.Height
        Else
            Me.Top = 0
        End If
    End Sub

    Private Sub cboPage_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPage.SelectedIndexChanged

        If bChanged Then
            If MsgBox("Do you want to save the changes you have made to this icon?", MsgBoxStyle.YesNo, "Save Changes?") = MsgBoxResult.Yes Then
                SaveIconData(iP, iB)
            End If
        End If
        ' Both combos need a selection before a page and button can be formed.
        If Me.cboPage.SelectedIndex >= 0 And Me.cboIconNum.SelectedIndex >= 0 Then
            iP = Me.cboPage.SelectedIndex + 1
            iB = Me.cboIconNum.SelectedIndex + 1
            ' The last page entry maps to page 0, which allows only four icons; choosing icon 6
            ' there snaps the icon combo to position 3 and iB to 4.
            If iP = Me.cboPage.Items.Count Then
                If iB > 4 Then
                    Me.cboIconNum.SelectedIndex = 3
                    iB = 4
                End If
                iP = 0
            End If
            ' Loads the newly selected icon, whether or not the previous edits were saved.
            LoadIconData(iP, iB)
        End If

    End Sub
    Private Sub cboIconNum_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboIconNum.SelectedIndexChanged

        If bChanged Then
            If MsgBox("Do you want to save the changes you have made to this icon?", MsgBoxStyle.YesNo, "Save Changes?") = MsgBoxResult.Yes Then
                SaveIconData(iP, iB)
            End If
        End If
        If Me.cboPage.SelectedIndex >= 0 And Me.cboIconNum.SelectedIndex >= 0 Then
            iP = Me.cboPage.SelectedIndex + 1
            iB = Me.cboIconNum.SelectedIndex + 1
            ' Same rules as the page handler, so changing either combo reaches the same page and
            ' button.
            If iP = Me.cboPage.Items.Count Then
                If iB > 4 Then
                    Me.cboIconNum.SelectedIndex = 3
                    iB = 4
                End If
                iP = 0
            End If
            LoadIconData(iP, iB)
        End If

    End Sub

    Private Sub txtCaption_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCaption.TextChanged
        bChanged = True
    End Sub
    Private Sub txtTarget_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTarget.TextChanged
        bChanged = True
    End Sub

    Private Sub lstFolders_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstFolders.SelectedIndexChanged
        ' Clearing the list for the next folder leaves no selection.
        If Me.lstFolders.SelectedIndex < 0 Then Return
        If Me.lstFolders.SelectedItem.ToString = ".." Then
            ' Drops the last folder: "\Windows\Start Menu\" is cut to "\Windows\Start Menu", whose
            ' last backslash is at 8, giving "\Windows\"; from "\Windows\" the cut gives "\".
            sBrowsePath = sBrowsePath.Substring(0, sBrowsePath.Substring(0, sBrowsePath.Length - 1).LastIndexOf("\")) & "\"
        Else
            ' Appends the picked folder plus a backslash, keeping the trailing separator that the
            ' ".." step needs.
            sBrowsePath = sBrowsePath & Me.lstFolders.SelectedItem.ToString & "\"
        End If
        PopulateFolderList(sBrowsePath)
    End Sub
    Private Sub lstFiles_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstFiles.SelectedIndexChanged
        ' Skipped when the list is hidden, so refilling it for another action does not overwrite
        ' the target.
        If Me.lstFiles.SelectedIndex >= 0 AndAlso Me.lstFiles.Visible Then
            ' SWF entries come from the application folder, so only the bare name is stored; other
            ' actions get the full browsed path.
            If Me.cboActionType.SelectedIndex = 4 Then
                Me.txtTarget.Text = Me.lstFiles.SelectedItem.ToString
            Else
                Me.txtTarget.Text = sBrowsePath & Me.lstFiles.SelectedItem.ToString
            End If
        End If
    End Sub
    Private Sub lstContacts_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstContacts.SelectedIndexChanged
        If Me.lstContacts.SelectedIndex >= 0 And Me.lstContacts.Visible = True Then
            Dim strTel As String = Me.lstContacts.SelectedItem.ToString
            ' For an entry "Last, First (Home) {|555-1234|}" the text after "{|" is "555-1234|}",
            ' and removing "|}" leaves "555-1234".
            strTel = strTel.Substring(strTel.IndexOf("{|") + 2)
            Me.txtTarget.Text = strTel.Replace("|}", "")
        End If
    End Sub
    Private Sub lblTargetInfo_ParentChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub cboWPImage_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboWPImage.SelectedIndexChanged
        If cboWPImage.SelectedIndex >= 0 Then
            Dim strPath As String = GetAppPath() & "Wallpapers\" & cboWPImage.SelectedItem.ToString
            ' Loads the preview from the Wallpapers folder each time the selection changes.
            picWallpaper.Image = New Bitmap(strPath.Replace("\"c, Path.DirectorySeparatorChar))
        End If
    End Sub

    ' Arrange Page Methods
    Public Sub RefreshIconPicture(ByVal p As Integer, ByVal b As Integer)
        ' For p = 3 and b = 5 the thumbnail slot is (3 - 1) * 12 + (5 - 1) = 28.
        Dim strTmp As String = GetButtonIconString(p, b)
        ' An empty icon name, as left by the clear button, falls back to BLANK.PNG.
        If strTmp = "" Then strTmp = "BLANK.PNG"
        Dim strPath As String = GetAppPath() & "LauncherIcons\" & strTmp
        If File.Exists(strPath) Then
            pbArray(((p - 1) * 12) + (b - 1)).Image = New Bitmap(strPath.Replace("\"c, Path.DirectorySeparatorChar))
        Else
            ' A missing icon file gets an empty 60 by 60 bitmap rather than an error.
            pbArray(((p - 1) * 12) + (b - 1)).Image = New Bitmap(60, 60)
        End If

    End Sub
    Public Sub ClickOnIconThumbnail(ByVal sender As Object, _
                                    ByVal e As System.EventArgs)

        Dim iB As Integer
        Dim iP As Integer
        ' The Tag holds "page|button", so a thumbnail tagged "2|7" gives page 2, button 7 and slot
        ' (2 - 1) * 12 + 6 = 18; these locals hide the fields of the same name.
        Dim pbObj As PictureBox = CType(sender, PictureBox)
        iP = CInt(Split(CStr(pbObj.Tag), "|")(0))
        iB = CInt(Split(CStr(pbObj.Tag), "|")(1))

        ' The first click only marks a selection and enables the swap, clear and edit buttons;
        ' after the swap button sets bSwapping, the next click swaps.
        If Me.bSwapping = False Then
            ' The holder is placed one pixel above and left of the thumbnail and sent behind it,
            ' so it shows as a frame.
            Me.pbIconHolder.Left = pbObj.Left - 1
            Me.pbIconHolder.Top = pbObj.Top - 1
            Me.pbIconHolder.SendToBack()
            Me.pbIconHolder.Visible = True
            Me.layoutSelectedIcon = ((iP - 1) * 12) + (iB - 1)
            Me.iLSP = iP
            Me.iLSB = iB
            Me.btnIconSwap.Enabled = True
            Me.btnClear.Enabled = True
            Me.btnEdit.Enabled = True
        Else
            Dim strIconButtonA As String
            Dim strActionTextButtonA As String
            Dim strTitleButtonA As String
            Dim strActionA As String

            ' The first icon's four values are read into locals before being overwritten, so they
            ' can be written to the second icon afterwards.
            strActionA = oConfig.GetSettingDefault("P" & Me.iLSP & "B" & Me.iLSB & "_ACTION", "LAUNCH")
            strIconButtonA = oConfig.GetSettingDefault("P" & Me.iLSP & "B" & Me.iLSB & "_ICON", "BLANK.PNG")
            strTitleButtonA = oConfig.GetSettingDefault("P" & Me.iLSP & "B" & Me.iLSB & "_TITLE", "My Icon")
            strActionTextButtonA = oConfig.GetSettingDefault("P" & Me.iLSP & "B" & Me.iLSB & "_ACTIONTEXT", "")


            ' Copies the clicked icon's settings over the first selection, falling back to the
            ' same defaults LoadIconData uses.
            oConfig.SetSetting("P" & Me.iLSP & "B" & Me.iLSB & "_ACTION", oConfig.GetSettingDefault("P" & iP & "B" & iB & "_ACTION", "LAUNCH"))
            oConfig.SetSetting("P" & Me.iLSP & "B" & Me.iLSB & "_ICON", oConfig.GetSettingDefault("P" & iP & "B" & iB & "_ICON", "BLANK.PNG"))
            oConfig.SetSetting("P" & Me.iLSP & "B" & Me.iLSB & "_TITLE", oConfig.GetSettingDefault("P" & iP & "B" & iB & "_TITLE", "My Icon"))
            oConfig.SetSetting("P" & Me.iLSP & "B" & Me.iLSB & "_ACTIONTEXT", oConfig.GetSettingDefault("P" & iP & "B" & iB & "_ACTIONTEXT", ""))


            oConfig.SetSetting("P" & iP & "B" & iB & "_ACTION", strActionA)
            oConfig.SetSetting("P" & iP & "B" & iB & "_ICON", strIconButtonA)
            oConfig.SetSetting("P" & iP & "B" & iB & "_TITLE", strTitleButtonA)
            oConfig.SetSetting("P" & iP & "B" & iB & "_ACTIONTEXT", strActionTextButtonA)

            ' Ends swap mode and disables the buttons, so a new selection is needed before the
            ' next action.
            bSwapping = False

            Me.btnIconSwap.Enabled = False
            Me.btnClear.Enabled = False
            Me.btnEdit.Enabled = False
            Me.pbIconHolder.Visible = False

            ' Both thumbnails are redrawn from the settings just written.
            RefreshIconPicture(Me.iLSP, Me.iLSB)
            RefreshIconPicture(iP, iB)
            txtInstruct.Text = ""
        End If


    End Sub
    Private Sub SetupArrangePage()

        Me.txtInstruct.Text = ""

        ' Initialize 60 picture boxes
        For i As Integer = 0 To 59
            ' Each thumbnail is a 20 by 20 box sharing the holder's parent, so both use the same
            ' coordinates; all of them call ClickOnIconThumbnail.
            pbArray(i) = New PictureBox
            pbArray(i).Parent = Me.pbIconHolder.Parent
            pbArray(i).Width = 20
            pbArray(i).Height = 20
            pbArray(i).SizeMode = PictureBoxSizeMode.StretchImage
            pbArray(i).Visible = True
            AddHandler pbArray(i).Click, New EventHandler(AddressOf ClickOnIconThumbnail)
        Next

        ' Initialize Grid 1
        For i As Integer = 0 To 11
            ' Four columns and three rows on a 21 pixel pitch; i = 5 gives Left 25 + 1 * 21 = 46
            ' and Top 10 + 1 * 21 = 31.
            pbArray(i).Left = 25 + (i Mod 4) * 21
            pbArray(i).Top = 10 + (i \ 4) * 21
            RefreshIconPicture(1, i + 1)
            pbArray(i).Tag = "1|" & (i + 1).ToString
            pbArray(i).BackColor = System.Drawing.Color.AliceBlue
        Next
        For i As Integer = 12 To 23
            ' Page 2 sits to the right of page 1; 12 is a multiple of 4, so i Mod 4 still gives
            ' columns 0 to 3.
            pbArray(i).Left = 135 + (i Mod 4) * 21
            pbArray(i).Top = 10 + ((i - 12) \ 4) * 21
            RefreshIconPicture(2, i - 11)
            pbArray(i).Tag = "2|" & (i - 11).ToString
            pbArray(i).BackColor = System.Drawing.Color.AliceBlue
        Next
        For i As Integer = 24 To 35
            ' Pages 3 and 4 repeat the top pair's columns, starting at Top 85.
            pbArray(i).Left = 25 + (i Mod 4) * 21
            pbArray(i).Top = 85 + ((i - 24) \ 4) * 21
            RefreshIconPicture(3, i - 23)
            pbArray(i).Tag = "3|" & (i - 23).ToString
            pbArray(i).BackColor = System.Drawing.Color.AliceBlue
        Next
        For i As Integer = 36 To 47
            pbArray(i).Left = 135 + (i Mod 4) * 21
            pbArray(i).Top = 85 + ((i - 36) \ 4) * 21
            RefreshIconPicture(4, i - 35)
            pbArray(i).Tag = "4|" & (i - 35).ToString
            pbArray(i).BackColor = System.Drawing.Color.AliceBlue
        Next
        For i As Integer = 48 To 59
            pbArray(i).Left = 25 + (i Mod 4) * 21
            pbArray(i).Top = 100 + ((i - 36) \ 4) * 21
            RefreshIconPicture(5, i - 47)
            pbArray(i).Tag = "5|" & (i - 47).ToString
            pbArray(i).BackColor = System.Drawing.Color.AliceBlue
        Next

        ' Nothing is selected yet, so the actions that need a selection start disabled.
        Me.btnIconSwap.Enabled = False
        Me.btnClear.Enabled = False
        Me.btnEdit.Enabled = False

    End Sub


    Private Sub TabPage4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPage4.Click

    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Panel1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub IconConfig_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If e.KeyCode = Keys.Up Then

        End If

        If e.KeyCode = Keys.Down Then

        End If

        If e.KeyCode = Keys.Left Then

        End If

        If e.KeyCode = Keys.Right Then

        End If

        If e.KeyCode = Keys.Enter Then

        End If

    End Sub

    Private Sub btnIconSwap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIconSwap.Click
        ' Only sets swap mode; the swap itself happens on the next thumbnail click.
        Me.bSwapping = True
        txtInstruct.Text = "Click on the icon to swap with."
    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        ' Empties all four keys, the same cleared-slot state as action position 3 in SaveIconData.
        oConfig.SetSetting("P" & Me.iLSP & "B" & Me.iLSB & "_ACTION", "")
        oConfig.SetSetting("P" & Me.iLSP & "B" & Me.iLSB & "_ICON", "")
        oConfig.SetSetting("P" & Me.iLSP & "B" & Me.iLSB & "_TITLE", "")
        oConfig.SetSetting("P" & Me.iLSP & "B" & Me.iLSB & "_ACTIONTEXT", "")

        ' The empty icon name makes the thumbnail show BLANK.PNG.
        RefreshIconPicture(Me.iLSP, Me.iLSB)
    End Sub

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        ' Changing these combos raises their handlers, which may ask to save the icon being edited
        ' and then load the selected one.
        Me.cboPage.SelectedIndex = Me.iLSP - 1
        Me.cboIconNum.SelectedIndex = Me.iLSB - 1
        ' Switches to the first tab, where the icon editor shows the loaded icon.
        Me.TabControl1.SelectedIndex = 0
    End Sub

    ' Wallpaper Methods
    Private Sub chkWPRotate_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkWPRotate.CheckStateChanged

    End Sub

    ' Image Methods
    Private Sub btnImageConvert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImageConvert.Click

        'Convert contact images from Contacts List to CPICS folder
        Dim ol As New Microsoft.WindowsMobile.PocketOutlook.OutlookSession()

        ' Creates the CPICS folder in the application folder when it does not exist yet.
        If Directory.Exists(GetAppPath() & "CPICS") = False Then Directory.CreateDirectory(GetAppPath() & "CPICS")

        For Each cont As Microsoft.WindowsMobile.PocketOutlook.Contact In ol.Contacts.Items
            If cont.Picture IsNot Nothing Then
                Dim bm As New Bitmap(44, 44)
                Dim g As Graphics = Graphics.FromImage(bm)
                ' Draws the whole contact picture into 44 by 44 pixels, stretching it without
                ' keeping its proportions.
                g.DrawImage(cont.Picture, New Rectangle(0, 0, 44, 44), New Rectangle(0, 0, cont.Picture.Width, cont.Picture.Height), GraphicsUnit.Pixel)
                ' Files are named CP plus the contact's item id and saved as PNG, so each contact
                ' keeps one file that a later run overwrites.
                bm.Save((GetAppPath() & "CPICS\CP" & cont.ItemId.ToString & ".PNG").Replace("\"c, Path.DirectorySeparatorChar), System.Drawing.Imaging.ImageFormat.Png)
                g.Dispose() : bm.Dispose()
            End If
        Next
        ol.Dispose()

    End Sub

    ' Today Element Configuration
    Private Sub TabPage3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPage3.Click
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
    End Sub
    Private Sub TrackBar1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub TrackRed_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackRed.ValueChanged, TrackGreen.ValueChanged, TrackBlue.ValueChanged

        ' One handler serves all three trackbars; each value is multiplied by 4 to get back to the
        ' 0-255 channel range.
        Me.lblSample.ForeColor = System.Drawing.Color.FromArgb(Me.TrackRed.Value * 4, Me.TrackGreen.Value * 4, Me.TrackBlue.Value * 4)

    End Sub
    Private Sub chkSuppressToday_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSuppressToday.CheckStateChanged
    End Sub
    Private Sub chkHideIconText_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHideIconText.CheckStateChanged
    End Sub
    Private Sub lblTargetInfo_ParentChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblTargetInfo.ParentChanged
    End Sub
    Private Sub chkWeatherEnabled_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkWeatherEnabled.CheckStateChanged
    End Sub


End Class
