<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class IconConfig
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Private mainMenu1 As System.Windows.Forms.MainMenu

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.InputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.lstContacts = New System.Windows.Forms.ListBox
        Me.lstFiles = New System.Windows.Forms.ListBox
        Me.lstFolders = New System.Windows.Forms.ListBox
        Me.cboIconNum = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.cboPage = New System.Windows.Forms.ComboBox
        Me.txtCaption = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.btnBrowse = New System.Windows.Forms.Button
        Me.txtTarget = New System.Windows.Forms.TextBox
        Me.lblTargetInfo = New System.Windows.Forms.Label
        Me.pictureIcon = New System.Windows.Forms.PictureBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.cboIcon = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboActionType = New System.Windows.Forms.ComboBox
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOk = New System.Windows.Forms.Button
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.btnEdit = New System.Windows.Forms.Button
        Me.btnClear = New System.Windows.Forms.Button
        Me.btnIconSwap = New System.Windows.Forms.Button
        Me.txtInstruct = New System.Windows.Forms.Label
        Me.pbIconHolder = New System.Windows.Forms.PictureBox
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.optWPSeq = New System.Windows.Forms.RadioButton
        Me.optWPRandom = New System.Windows.Forms.RadioButton
        Me.picWallpaper = New System.Windows.Forms.PictureBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.cboWPImage = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtWPFreq = New System.Windows.Forms.TextBox
        Me.chkWPRotate = New System.Windows.Forms.CheckBox
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.chkWeatherEnabled = New System.Windows.Forms.CheckBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.radioTempF = New System.Windows.Forms.RadioButton
        Me.radioTempC = New System.Windows.Forms.RadioButton
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtWeatherSecondary = New System.Windows.Forms.TextBox
        Me.txtWeatherPrimary = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.chkHideIconText = New System.Windows.Forms.CheckBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.lblSample = New System.Windows.Forms.Label
        Me.TrackBlue = New System.Windows.Forms.TrackBar
        Me.TrackGreen = New System.Windows.Forms.TrackBar
        Me.TrackRed = New System.Windows.Forms.TrackBar
        Me.Label12 = New System.Windows.Forms.Label
        Me.radDigitalClock = New System.Windows.Forms.RadioButton
        Me.radAnalogClock = New System.Windows.Forms.RadioButton
        Me.Label11 = New System.Windows.Forms.Label
        Me.chkSuppressToday = New System.Windows.Forms.CheckBox
        Me.tabImages = New System.Windows.Forms.TabPage
        Me.pbConvert = New System.Windows.Forms.PictureBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.btnImageConvert = New System.Windows.Forms.Button
        Me.tabPaths = New System.Windows.Forms.TabPage
        Me.btnBrowseContactPath = New System.Windows.Forms.Button
        Me.txtContactPath = New System.Windows.Forms.TextBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.btnBrowseIconPath = New System.Windows.Forms.Button
        Me.txtIconPath = New System.Windows.Forms.TextBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.btnBrowseWPPath = New System.Windows.Forms.Button
        Me.txtWallpaperPath = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.dlgPaths = New System.Windows.Forms.OpenFileDialog
        Me.Button1 = New System.Windows.Forms.Button
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.tabImages.SuspendLayout()
        Me.tabPaths.SuspendLayout()
        Me.SuspendLayout()
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        Me.OpenFileDialog1.InitialDirectory = "\"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.tabImages)
        Me.TabControl1.Controls.Add(Me.tabPaths)
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(240, 265)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.lstContacts)
        Me.TabPage1.Controls.Add(Me.lstFiles)
        Me.TabPage1.Controls.Add(Me.lstFolders)
        Me.TabPage1.Controls.Add(Me.cboIconNum)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.cboPage)
        Me.TabPage1.Controls.Add(Me.txtCaption)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.btnBrowse)
        Me.TabPage1.Controls.Add(Me.txtTarget)
        Me.TabPage1.Controls.Add(Me.lblTargetInfo)
        Me.TabPage1.Controls.Add(Me.pictureIcon)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.cboIcon)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.cboActionType)
        Me.TabPage1.Controls.Add(Me.btnCancel)
        Me.TabPage1.Controls.Add(Me.btnOk)
        Me.TabPage1.Location = New System.Drawing.Point(0, 0)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(240, 242)
        Me.TabPage1.Text = "Icons"
        '
        'lstContacts
        '
        Me.lstContacts.Location = New System.Drawing.Point(4, 165)
        Me.lstContacts.Name = "lstContacts"
        Me.lstContacts.Size = New System.Drawing.Size(231, 72)
        Me.lstContacts.TabIndex = 44
        '
        'lstFiles
        '
        Me.lstFiles.Location = New System.Drawing.Point(122, 165)
        Me.lstFiles.Name = "lstFiles"
        Me.lstFiles.Size = New System.Drawing.Size(115, 72)
        Me.lstFiles.TabIndex = 43
        '
        'lstFolders
        '
        Me.lstFolders.Location = New System.Drawing.Point(6, 165)
        Me.lstFolders.Name = "lstFolders"
        Me.lstFolders.Size = New System.Drawing.Size(115, 72)
        Me.lstFolders.TabIndex = 42
        '
        'cboIconNum
        '
        Me.cboIconNum.Items.Add("1")
        Me.cboIconNum.Items.Add("2")
        Me.cboIconNum.Items.Add("3")
        Me.cboIconNum.Items.Add("4")
        Me.cboIconNum.Items.Add("5")
        Me.cboIconNum.Items.Add("6")
        Me.cboIconNum.Items.Add("7")
        Me.cboIconNum.Items.Add("8")
        Me.cboIconNum.Items.Add("9")
        Me.cboIconNum.Items.Add("10")
        Me.cboIconNum.Items.Add("11")
        Me.cboIconNum.Items.Add("12")
        Me.cboIconNum.Location = New System.Drawing.Point(197, 1)
        Me.cboIconNum.Name = "cboIconNum"
        Me.cboIconNum.Size = New System.Drawing.Size(38, 22)
        Me.cboIconNum.TabIndex = 41
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(164, 4)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(30, 20)
        Me.Label5.Text = "Icon"
        '
        'cboPage
        '
        Me.cboPage.Items.Add("1")
        Me.cboPage.Items.Add("2")
        Me.cboPage.Items.Add("3")
        Me.cboPage.Items.Add("4")
        Me.cboPage.Items.Add("5")
        Me.cboPage.Items.Add("Static")
        Me.cboPage.Location = New System.Drawing.Point(114, 1)
        Me.cboPage.Name = "cboPage"
        Me.cboPage.Size = New System.Drawing.Size(48, 22)
        Me.cboPage.TabIndex = 40
        '
        'txtCaption
        '
        Me.txtCaption.Location = New System.Drawing.Point(88, 77)
        Me.txtCaption.Name = "txtCaption"
        Me.txtCaption.Size = New System.Drawing.Size(81, 21)
        Me.txtCaption.TabIndex = 39
        Me.txtCaption.Text = "My Icon"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(4, 77)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(78, 20)
        Me.Label4.Text = "Icon Caption:"
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(140, 116)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(29, 21)
        Me.btnBrowse.TabIndex = 38
        Me.btnBrowse.Text = "..."
        '
        'txtTarget
        '
        Me.txtTarget.Location = New System.Drawing.Point(4, 116)
        Me.txtTarget.Name = "txtTarget"
        Me.txtTarget.Size = New System.Drawing.Size(165, 21)
        Me.txtTarget.TabIndex = 37
        '
        'lblTargetInfo
        '
        Me.lblTargetInfo.Location = New System.Drawing.Point(4, 97)
        Me.lblTargetInfo.Name = "lblTargetInfo"
        Me.lblTargetInfo.Size = New System.Drawing.Size(165, 20)
        Me.lblTargetInfo.Text = "Target"
        '
        'pictureIcon
        '
        Me.pictureIcon.Location = New System.Drawing.Point(175, 77)
        Me.pictureIcon.Name = "pictureIcon"
        Me.pictureIcon.Size = New System.Drawing.Size(60, 60)
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(4, 49)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(78, 20)
        Me.Label3.Text = "Icon:"
        '
        'cboIcon
        '
        Me.cboIcon.Location = New System.Drawing.Point(88, 50)
        Me.cboIcon.Name = "cboIcon"
        Me.cboIcon.Size = New System.Drawing.Size(147, 22)
        Me.cboIcon.TabIndex = 36
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(4, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 20)
        Me.Label2.Text = "Action Type:"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(1, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(118, 16)
        Me.Label1.Text = "Configuration Page:"
        '
        'cboActionType
        '
        Me.cboActionType.Items.Add("Launch Application")
        Me.cboActionType.Items.Add("Dial Phone Number")
        Me.cboActionType.Items.Add("Visit Web Page")
        Me.cboActionType.Items.Add("Remove This Icon")
        Me.cboActionType.Items.Add("Chain to New SWF")
        Me.cboActionType.Location = New System.Drawing.Point(88, 25)
        Me.cboActionType.Name = "cboActionType"
        Me.cboActionType.Size = New System.Drawing.Size(147, 22)
        Me.cboActionType.TabIndex = 35
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(4, 143)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(72, 20)
        Me.btnCancel.TabIndex = 34
        Me.btnCancel.Text = "Quit"
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(163, 143)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(72, 20)
        Me.btnOk.TabIndex = 33
        Me.btnOk.Text = "Save"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.btnEdit)
        Me.TabPage4.Controls.Add(Me.btnClear)
        Me.TabPage4.Controls.Add(Me.btnIconSwap)
        Me.TabPage4.Controls.Add(Me.txtInstruct)
        Me.TabPage4.Controls.Add(Me.pbIconHolder)
        Me.TabPage4.Location = New System.Drawing.Point(0, 0)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(232, 239)
        Me.TabPage4.Text = "Grid"
        '
        'btnEdit
        '
        Me.btnEdit.Location = New System.Drawing.Point(142, 205)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(72, 20)
        Me.btnEdit.TabIndex = 4
        Me.btnEdit.Text = "Edit"
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(142, 179)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(72, 20)
        Me.btnClear.TabIndex = 3
        Me.btnClear.Text = "Clear"
        '
        'btnIconSwap
        '
        Me.btnIconSwap.Location = New System.Drawing.Point(142, 153)
        Me.btnIconSwap.Name = "btnIconSwap"
        Me.btnIconSwap.Size = New System.Drawing.Size(72, 20)
        Me.btnIconSwap.TabIndex = 2
        Me.btnIconSwap.Text = "Swap"
        '
        'txtInstruct
        '
        Me.txtInstruct.Location = New System.Drawing.Point(7, 228)
        Me.txtInstruct.Name = "txtInstruct"
        Me.txtInstruct.Size = New System.Drawing.Size(226, 20)
        Me.txtInstruct.Text = "Instructions Go Here!"
        Me.txtInstruct.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pbIconHolder
        '
        Me.pbIconHolder.BackColor = System.Drawing.Color.Orange
        Me.pbIconHolder.Location = New System.Drawing.Point(7, 205)
        Me.pbIconHolder.Name = "pbIconHolder"
        Me.pbIconHolder.Size = New System.Drawing.Size(22, 22)
        Me.pbIconHolder.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbIconHolder.Visible = False
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.optWPSeq)
        Me.TabPage2.Controls.Add(Me.optWPRandom)
        Me.TabPage2.Controls.Add(Me.picWallpaper)
        Me.TabPage2.Controls.Add(Me.Label6)
        Me.TabPage2.Controls.Add(Me.Label8)
        Me.TabPage2.Controls.Add(Me.cboWPImage)
        Me.TabPage2.Controls.Add(Me.Label7)
        Me.TabPage2.Controls.Add(Me.txtWPFreq)
        Me.TabPage2.Controls.Add(Me.chkWPRotate)
        Me.TabPage2.Location = New System.Drawing.Point(0, 0)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(232, 239)
        Me.TabPage2.Text = "Walls"
        '
        'optWPSeq
        '
        Me.optWPSeq.Enabled = False
        Me.optWPSeq.Location = New System.Drawing.Point(113, 52)
        Me.optWPSeq.Name = "optWPSeq"
        Me.optWPSeq.Size = New System.Drawing.Size(120, 20)
        Me.optWPSeq.TabIndex = 10
        Me.optWPSeq.Text = "Sequential"
        Me.optWPSeq.Visible = False
        '
        'optWPRandom
        '
        Me.optWPRandom.Enabled = False
        Me.optWPRandom.Location = New System.Drawing.Point(25, 52)
        Me.optWPRandom.Name = "optWPRandom"
        Me.optWPRandom.Size = New System.Drawing.Size(82, 20)
        Me.optWPRandom.TabIndex = 9
        Me.optWPRandom.Text = "Random"
        Me.optWPRandom.Visible = False
        '
        'picWallpaper
        '
        Me.picWallpaper.Location = New System.Drawing.Point(79, 126)
        Me.picWallpaper.Name = "picWallpaper"
        Me.picWallpaper.Size = New System.Drawing.Size(80, 106)
        Me.picWallpaper.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(9, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(116, 15)
        Me.Label6.Text = "Wallpaper Rotation"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(7, 78)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(100, 16)
        Me.Label8.Text = "Wallpaper Image"
        '
        'cboWPImage
        '
        Me.cboWPImage.Location = New System.Drawing.Point(23, 98)
        Me.cboWPImage.Name = "cboWPImage"
        Me.cboWPImage.Size = New System.Drawing.Size(210, 22)
        Me.cboWPImage.TabIndex = 4
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(178, 28)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 20)
        Me.Label7.Text = "Seconds"
        '
        'txtWPFreq
        '
        Me.txtWPFreq.Location = New System.Drawing.Point(131, 25)
        Me.txtWPFreq.Name = "txtWPFreq"
        Me.txtWPFreq.Size = New System.Drawing.Size(41, 21)
        Me.txtWPFreq.TabIndex = 2
        Me.txtWPFreq.Text = "30"
        '
        'chkWPRotate
        '
        Me.chkWPRotate.Location = New System.Drawing.Point(23, 26)
        Me.chkWPRotate.Name = "chkWPRotate"
        Me.chkWPRotate.Size = New System.Drawing.Size(102, 20)
        Me.chkWPRotate.TabIndex = 1
        Me.chkWPRotate.Text = "Rotate Every"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.chkWeatherEnabled)
        Me.TabPage3.Controls.Add(Me.Panel1)
        Me.TabPage3.Controls.Add(Me.Label19)
        Me.TabPage3.Controls.Add(Me.Label16)
        Me.TabPage3.Controls.Add(Me.Label9)
        Me.TabPage3.Controls.Add(Me.txtWeatherSecondary)
        Me.TabPage3.Controls.Add(Me.txtWeatherPrimary)
        Me.TabPage3.Controls.Add(Me.Label18)
        Me.TabPage3.Controls.Add(Me.Label17)
        Me.TabPage3.Controls.Add(Me.chkHideIconText)
        Me.TabPage3.Controls.Add(Me.Label15)
        Me.TabPage3.Controls.Add(Me.Label13)
        Me.TabPage3.Controls.Add(Me.Label14)
        Me.TabPage3.Controls.Add(Me.lblSample)
        Me.TabPage3.Controls.Add(Me.TrackBlue)
        Me.TabPage3.Controls.Add(Me.TrackGreen)
        Me.TabPage3.Controls.Add(Me.TrackRed)
        Me.TabPage3.Controls.Add(Me.Label12)
        Me.TabPage3.Controls.Add(Me.radDigitalClock)
        Me.TabPage3.Controls.Add(Me.radAnalogClock)
        Me.TabPage3.Controls.Add(Me.Label11)
        Me.TabPage3.Controls.Add(Me.chkSuppressToday)
        Me.TabPage3.Location = New System.Drawing.Point(0, 0)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(232, 239)
        Me.TabPage3.Text = "Opts"
        '
        'chkWeatherEnabled
        '
        Me.chkWeatherEnabled.Location = New System.Drawing.Point(163, 61)
        Me.chkWeatherEnabled.Name = "chkWeatherEnabled"
        Me.chkWeatherEnabled.Size = New System.Drawing.Size(75, 20)
        Me.chkWeatherEnabled.TabIndex = 47
        Me.chkWeatherEnabled.Text = "Enabled"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.radioTempF)
        Me.Panel1.Controls.Add(Me.radioTempC)
        Me.Panel1.Location = New System.Drawing.Point(163, 103)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(70, 22)
        '
        'radioTempF
        '
        Me.radioTempF.Location = New System.Drawing.Point(0, 1)
        Me.radioTempF.Name = "radioTempF"
        Me.radioTempF.Size = New System.Drawing.Size(32, 20)
        Me.radioTempF.TabIndex = 47
        Me.radioTempF.Text = "F"
        '
        'radioTempC
        '
        Me.radioTempC.Location = New System.Drawing.Point(33, 2)
        Me.radioTempC.Name = "radioTempC"
        Me.radioTempC.Size = New System.Drawing.Size(37, 20)
        Me.radioTempC.TabIndex = 46
        Me.radioTempC.Text = "C"
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(165, 86)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(71, 16)
        Me.Label19.Text = "Temp Units:"
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(7, 63)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(170, 14)
        Me.Label16.Text = "Yahoo! Weather Loc Codes:"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(7, 4)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(87, 20)
        Me.Label9.Text = "Today Screen:"
        '
        'txtWeatherSecondary
        '
        Me.txtWeatherSecondary.Location = New System.Drawing.Point(77, 103)
        Me.txtWeatherSecondary.Name = "txtWeatherSecondary"
        Me.txtWeatherSecondary.Size = New System.Drawing.Size(85, 21)
        Me.txtWeatherSecondary.TabIndex = 37
        '
        'txtWeatherPrimary
        '
        Me.txtWeatherPrimary.Location = New System.Drawing.Point(77, 80)
        Me.txtWeatherPrimary.Name = "txtWeatherPrimary"
        Me.txtWeatherPrimary.Size = New System.Drawing.Size(85, 21)
        Me.txtWeatherPrimary.TabIndex = 36
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(7, 104)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(73, 20)
        Me.Label18.Text = "Secondary:"
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(7, 81)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(73, 20)
        Me.Label17.Text = "Primary:"
        '
        'chkHideIconText
        '
        Me.chkHideIconText.Location = New System.Drawing.Point(77, 137)
        Me.chkHideIconText.Name = "chkHideIconText"
        Me.chkHideIconText.Size = New System.Drawing.Size(57, 20)
        Me.chkHideIconText.TabIndex = 22
        Me.chkHideIconText.Text = "Hide"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(20, 204)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(13, 23)
        Me.Label15.Text = "B"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(20, 182)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(13, 23)
        Me.Label13.Text = "G"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(20, 160)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(13, 23)
        Me.Label14.Text = "R"
        '
        'lblSample
        '
        Me.lblSample.BackColor = System.Drawing.Color.Gray
        Me.lblSample.Location = New System.Drawing.Point(176, 163)
        Me.lblSample.Name = "lblSample"
        Me.lblSample.Size = New System.Drawing.Size(57, 54)
        Me.lblSample.Text = "Sample Text Color"
        Me.lblSample.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'TrackBlue
        '
        Me.TrackBlue.Location = New System.Drawing.Point(29, 204)
        Me.TrackBlue.Maximum = 63
        Me.TrackBlue.Name = "TrackBlue"
        Me.TrackBlue.Size = New System.Drawing.Size(148, 16)
        Me.TrackBlue.TabIndex = 18
        Me.TrackBlue.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'TrackGreen
        '
        Me.TrackGreen.Location = New System.Drawing.Point(29, 182)
        Me.TrackGreen.Maximum = 63
        Me.TrackGreen.Name = "TrackGreen"
        Me.TrackGreen.Size = New System.Drawing.Size(148, 16)
        Me.TrackGreen.TabIndex = 17
        Me.TrackGreen.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'TrackRed
        '
        Me.TrackRed.Location = New System.Drawing.Point(29, 160)
        Me.TrackRed.Maximum = 63
        Me.TrackRed.Name = "TrackRed"
        Me.TrackRed.Size = New System.Drawing.Size(148, 16)
        Me.TrackRed.TabIndex = 16
        Me.TrackRed.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(7, 137)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(109, 20)
        Me.Label12.Text = "Icon Text:"
        '
        'radDigitalClock
        '
        Me.radDigitalClock.Location = New System.Drawing.Point(166, 31)
        Me.radDigitalClock.Name = "radDigitalClock"
        Me.radDigitalClock.Size = New System.Drawing.Size(67, 20)
        Me.radDigitalClock.TabIndex = 12
        Me.radDigitalClock.Text = "Digital"
        '
        'radAnalogClock
        '
        Me.radAnalogClock.Location = New System.Drawing.Point(97, 31)
        Me.radAnalogClock.Name = "radAnalogClock"
        Me.radAnalogClock.Size = New System.Drawing.Size(65, 20)
        Me.radAnalogClock.TabIndex = 11
        Me.radAnalogClock.Text = "Analog"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(7, 33)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(82, 20)
        Me.Label11.Text = "Locker Clock:"
        '
        'chkSuppressToday
        '
        Me.chkSuppressToday.Location = New System.Drawing.Point(95, 3)
        Me.chkSuppressToday.Name = "chkSuppressToday"
        Me.chkSuppressToday.Size = New System.Drawing.Size(82, 20)
        Me.chkSuppressToday.TabIndex = 10
        Me.chkSuppressToday.Text = "Suppress"
        '
        'tabImages
        '
        Me.tabImages.Controls.Add(Me.pbConvert)
        Me.tabImages.Controls.Add(Me.Label10)
        Me.tabImages.Controls.Add(Me.btnImageConvert)
        Me.tabImages.Location = New System.Drawing.Point(0, 0)
        Me.tabImages.Name = "tabImages"
        Me.tabImages.Size = New System.Drawing.Size(232, 239)
        Me.tabImages.Text = "Imgs"
        '
        'pbConvert
        '
        Me.pbConvert.Location = New System.Drawing.Point(173, 83)
        Me.pbConvert.Name = "pbConvert"
        Me.pbConvert.Size = New System.Drawing.Size(40, 40)
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(3, 4)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(230, 50)
        Me.Label10.Text = "Use this function to convert images from your Contacts List to icons usable by th" & _
            "e FreeStyl Interface."
        '
        'btnImageConvert
        '
        Me.btnImageConvert.Location = New System.Drawing.Point(30, 57)
        Me.btnImageConvert.Name = "btnImageConvert"
        Me.btnImageConvert.Size = New System.Drawing.Size(183, 20)
        Me.btnImageConvert.TabIndex = 0
        Me.btnImageConvert.Text = "Convert Contact Images"
        '
        'tabPaths
        '
        Me.tabPaths.Controls.Add(Me.Label24)
        Me.tabPaths.Controls.Add(Me.btnBrowseContactPath)
        Me.tabPaths.Controls.Add(Me.txtContactPath)
        Me.tabPaths.Controls.Add(Me.Label23)
        Me.tabPaths.Controls.Add(Me.btnBrowseIconPath)
        Me.tabPaths.Controls.Add(Me.txtIconPath)
        Me.tabPaths.Controls.Add(Me.Label22)
        Me.tabPaths.Controls.Add(Me.btnBrowseWPPath)
        Me.tabPaths.Controls.Add(Me.txtWallpaperPath)
        Me.tabPaths.Controls.Add(Me.Label20)
        Me.tabPaths.Location = New System.Drawing.Point(0, 0)
        Me.tabPaths.Name = "tabPaths"
        Me.tabPaths.Size = New System.Drawing.Size(240, 242)
        Me.tabPaths.Text = "Paths"
        '
        'btnBrowseContactPath
        '
        Me.btnBrowseContactPath.Enabled = False
        Me.btnBrowseContactPath.Location = New System.Drawing.Point(207, 140)
        Me.btnBrowseContactPath.Name = "btnBrowseContactPath"
        Me.btnBrowseContactPath.Size = New System.Drawing.Size(26, 21)
        Me.btnBrowseContactPath.TabIndex = 9
        Me.btnBrowseContactPath.Text = ",,,"
        '
        'txtContactPath
        '
        Me.txtContactPath.Enabled = False
        Me.txtContactPath.Location = New System.Drawing.Point(7, 140)
        Me.txtContactPath.Name = "txtContactPath"
        Me.txtContactPath.Size = New System.Drawing.Size(200, 21)
        Me.txtContactPath.TabIndex = 8
        '
        'Label23
        '
        Me.Label23.Enabled = False
        Me.Label23.Location = New System.Drawing.Point(7, 118)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(128, 19)
        Me.Label23.Text = "Contact Picture Path:"
        '
        'btnBrowseIconPath
        '
        Me.btnBrowseIconPath.Enabled = False
        Me.btnBrowseIconPath.Location = New System.Drawing.Point(207, 84)
        Me.btnBrowseIconPath.Name = "btnBrowseIconPath"
        Me.btnBrowseIconPath.Size = New System.Drawing.Size(26, 21)
        Me.btnBrowseIconPath.TabIndex = 6
        Me.btnBrowseIconPath.Text = ",,,"
        '
        'txtIconPath
        '
        Me.txtIconPath.Enabled = False
        Me.txtIconPath.Location = New System.Drawing.Point(7, 84)
        Me.txtIconPath.Name = "txtIconPath"
        Me.txtIconPath.Size = New System.Drawing.Size(200, 21)
        Me.txtIconPath.TabIndex = 5
        '
        'Label22
        '
        Me.Label22.Enabled = False
        Me.Label22.Location = New System.Drawing.Point(7, 62)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(120, 19)
        Me.Label22.Text = "Launcher Icon Path:"
        '
        'btnBrowseWPPath
        '
        Me.btnBrowseWPPath.Enabled = False
        Me.btnBrowseWPPath.Location = New System.Drawing.Point(207, 24)
        Me.btnBrowseWPPath.Name = "btnBrowseWPPath"
        Me.btnBrowseWPPath.Size = New System.Drawing.Size(26, 21)
        Me.btnBrowseWPPath.TabIndex = 2
        Me.btnBrowseWPPath.Text = ",,,"
        '
        'txtWallpaperPath
        '
        Me.txtWallpaperPath.Enabled = False
        Me.txtWallpaperPath.Location = New System.Drawing.Point(7, 24)
        Me.txtWallpaperPath.Name = "txtWallpaperPath"
        Me.txtWallpaperPath.Size = New System.Drawing.Size(200, 21)
        Me.txtWallpaperPath.TabIndex = 1
        '
        'Label20
        '
        Me.Label20.Enabled = False
        Me.Label20.Location = New System.Drawing.Point(7, 4)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(100, 17)
        Me.Label20.Text = "Wallpaper Path:"
        '
        'dlgPaths
        '
        Me.dlgPaths.FileName = "OpenFileDialog2"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(207, 24)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(26, 21)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = ",,,"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(7, 24)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(203, 21)
        Me.TextBox1.TabIndex = 1
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(7, 4)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(100, 17)
        Me.Label21.Text = "Wallpaper Path:"
        '
        'Label24
        '
        Me.Label24.Enabled = False
        Me.Label24.Location = New System.Drawing.Point(18, 177)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(203, 55)
        Me.Label24.Text = "All of these options are in development and currently disabled!"
        '
        'IconConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.TabControl1)
        Me.KeyPreview = True
        Me.Menu = Me.mainMenu1
        Me.MinimizeBox = False
        Me.Name = "IconConfig"
        Me.Text = "FreeStyl Configuration"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.tabImages.ResumeLayout(False)
        Me.tabPaths.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents InputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents lstContacts As System.Windows.Forms.ListBox
    Friend WithEvents lstFiles As System.Windows.Forms.ListBox
    Friend WithEvents lstFolders As System.Windows.Forms.ListBox
    Friend WithEvents cboIconNum As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cboPage As System.Windows.Forms.ComboBox
    Friend WithEvents txtCaption As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents txtTarget As System.Windows.Forms.TextBox
    Friend WithEvents lblTargetInfo As System.Windows.Forms.Label
    Friend WithEvents pictureIcon As System.Windows.Forms.PictureBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboIcon As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboActionType As System.Windows.Forms.ComboBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtWPFreq As System.Windows.Forms.TextBox
    Friend WithEvents chkWPRotate As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cboWPImage As System.Windows.Forms.ComboBox
    Friend WithEvents optWPSeq As System.Windows.Forms.RadioButton
    Friend WithEvents optWPRandom As System.Windows.Forms.RadioButton
    Friend WithEvents picWallpaper As System.Windows.Forms.PictureBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents chkSuppressToday As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents pbIconHolder As System.Windows.Forms.PictureBox
    Friend WithEvents txtInstruct As System.Windows.Forms.Label
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents btnIconSwap As System.Windows.Forms.Button
    Friend WithEvents tabImages As System.Windows.Forms.TabPage
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents btnImageConvert As System.Windows.Forms.Button
    Friend WithEvents pbConvert As System.Windows.Forms.PictureBox
    Friend WithEvents radDigitalClock As System.Windows.Forms.RadioButton
    Friend WithEvents radAnalogClock As System.Windows.Forms.RadioButton
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TrackRed As System.Windows.Forms.TrackBar
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lblSample As System.Windows.Forms.Label
    Friend WithEvents TrackBlue As System.Windows.Forms.TrackBar
    Friend WithEvents TrackGreen As System.Windows.Forms.TrackBar
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents chkHideIconText As System.Windows.Forms.CheckBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtWeatherSecondary As System.Windows.Forms.TextBox
    Friend WithEvents txtWeatherPrimary As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents radioTempF As System.Windows.Forms.RadioButton
    Friend WithEvents radioTempC As System.Windows.Forms.RadioButton
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents chkWeatherEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents tabPaths As System.Windows.Forms.TabPage
    Friend WithEvents btnBrowseContactPath As System.Windows.Forms.Button
    Friend WithEvents txtContactPath As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents btnBrowseIconPath As System.Windows.Forms.Button
    Friend WithEvents txtIconPath As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents btnBrowseWPPath As System.Windows.Forms.Button
    Friend WithEvents txtWallpaperPath As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents dlgPaths As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label

End Class
