<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TFDConfig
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
        Me.mainMenu1 = New System.Windows.Forms.MainMenu()
        Me.MenuItemSave = New System.Windows.Forms.MenuItem()
        Me.MenuItemCancel = New System.Windows.Forms.MenuItem()
        Me.PanelMain = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LinkLabelHomePage = New System.Windows.Forms.LinkLabel()
        Me.LabelTitle = New System.Windows.Forms.Label()
        Me.LabelLaunch = New System.Windows.Forms.Label()
        Me.NumericUpDownLaunchDelay = New System.Windows.Forms.NumericUpDown()
        Me.LinkLabelRemoveFromNotQueue = New System.Windows.Forms.LinkLabel()
        Me.TextBoxEXEOnly = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TextBoxFullPath = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TextBoxSoftKeyWindowClass = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ButtonTodayRightSoftKey = New System.Windows.Forms.Button()
        Me.ButtonTFRightSoftKey = New System.Windows.Forms.Button()
        Me.ButtonTodayLeftSoftKey = New System.Windows.Forms.Button()
        Me.ButtonTFLeftSoftKey = New System.Windows.Forms.Button()
        Me.TextBoxMainWindowClass = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CheckBoxLaunchOnStartup = New System.Windows.Forms.CheckBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.PanelConfig = New System.Windows.Forms.Panel()
        Me.TextBoxOtherApp = New System.Windows.Forms.TextBox()
        Me.LabelL2 = New System.Windows.Forms.Label()
        Me.NumericUpDownLaunchAppSec = New System.Windows.Forms.NumericUpDown()
        Me.ButtonHideShowExplain = New System.Windows.Forms.Button()
        Me.CheckBoxLaunchApp = New System.Windows.Forms.CheckBox()
        Me.LabelL1 = New System.Windows.Forms.Label()
        Me.CheckBoxDialerWorkaround = New System.Windows.Forms.CheckBox()
        Me.ComboBoxMode = New System.Windows.Forms.ComboBox()
        Me.LabelMode = New System.Windows.Forms.Label()
        Me.TabPageAdvanced = New System.Windows.Forms.TabPage()
        Me.PanelAdvanced = New System.Windows.Forms.Panel()
        Me.PanelAdvancedInner = New System.Windows.Forms.Panel()
        Me.TextBoxRSKTitleValue = New System.Windows.Forms.TextBox()
        Me.TextBoxLSKTitleValue = New System.Windows.Forms.TextBox()
        Me.TextBoxSKBaseKey = New System.Windows.Forms.TextBox()
        Me.TextBoxRSKCmdValue = New System.Windows.Forms.TextBox()
        Me.TextBoxLSKCmdValue = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TimerLoad = New System.Windows.Forms.Timer()
        Me.PanelOuter = New System.Windows.Forms.Panel()
        Me.PanelMain.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.PanelConfig.SuspendLayout()
        Me.TabPageAdvanced.SuspendLayout()
        Me.PanelAdvanced.SuspendLayout()
        Me.PanelAdvancedInner.SuspendLayout()
        Me.PanelOuter.SuspendLayout()
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.MenuItemSave)
        Me.mainMenu1.MenuItems.Add(Me.MenuItemCancel)
        '
        'MenuItemSave
        '
        Me.MenuItemSave.Text = "Save"
        '
        'MenuItemCancel
        '
        Me.MenuItemCancel.Text = "Cancel"
        '
        'PanelMain
        '
        Me.PanelMain.AutoScroll = True
        Me.PanelMain.Controls.Add(Me.Label3)
        Me.PanelMain.Controls.Add(Me.Label2)
        Me.PanelMain.Controls.Add(Me.LinkLabelHomePage)
        Me.PanelMain.Controls.Add(Me.LabelTitle)
        Me.PanelMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMain.Location = New System.Drawing.Point(0, 0)
        Me.PanelMain.Name = "PanelMain"
        Me.PanelMain.Size = New System.Drawing.Size(240, 245)
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(0, 121)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(220, 34)
        Me.Label3.Text = "If you don't know what a setting does, don't mess with it!  :-)"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(0, 34)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(220, 53)
        Me.Label2.Text = "This is free software.  If you paid for it (other than a very kind donation), you" & _
            " were scammed!"
        '
        'LinkLabelHomePage
        '
        Me.LinkLabelHomePage.Location = New System.Drawing.Point(0, 84)
        Me.LinkLabelHomePage.Name = "LinkLabelHomePage"
        Me.LinkLabelHomePage.Size = New System.Drawing.Size(220, 36)
        Me.LinkLabelHomePage.TabIndex = 0
        Me.LinkLabelHomePage.Text = "Click here to visit the TouchFlo Detacher home page"
        Me.LinkLabelHomePage.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LabelTitle
        '
        Me.LabelTitle.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.LabelTitle.Location = New System.Drawing.Point(0, 0)
        Me.LabelTitle.Name = "LabelTitle"
        Me.LabelTitle.Size = New System.Drawing.Size(220, 36)
        Me.LabelTitle.Text = "Touch Flo Detacher" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Copyright (C) 2009, NorveTec"
        '
        'LabelLaunch
        '
        Me.LabelLaunch.Location = New System.Drawing.Point(4, 86)
        Me.LabelLaunch.Name = "LabelLaunch"
        Me.LabelLaunch.Size = New System.Drawing.Size(146, 20)
        Me.LabelLaunch.Text = "Seconds before launch:"
        '
        'NumericUpDownLaunchDelay
        '
        Me.NumericUpDownLaunchDelay.Location = New System.Drawing.Point(152, 84)
        Me.NumericUpDownLaunchDelay.Maximum = New Decimal(New Integer() {6000, 0, 0, 0})
        Me.NumericUpDownLaunchDelay.Name = "NumericUpDownLaunchDelay"
        Me.NumericUpDownLaunchDelay.Size = New System.Drawing.Size(66, 22)
        Me.NumericUpDownLaunchDelay.TabIndex = 1
        '
        'LinkLabelRemoveFromNotQueue
        '
        Me.LinkLabelRemoveFromNotQueue.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline)
        Me.LinkLabelRemoveFromNotQueue.Location = New System.Drawing.Point(0, 27)
        Me.LinkLabelRemoveFromNotQueue.Name = "LinkLabelRemoveFromNotQueue"
        Me.LinkLabelRemoveFromNotQueue.Size = New System.Drawing.Size(224, 36)
        Me.LinkLabelRemoveFromNotQueue.TabIndex = 8
        Me.LinkLabelRemoveFromNotQueue.Text = "Remove ManilaActivateToday from Notification Queue (recommended)"
        Me.LinkLabelRemoveFromNotQueue.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'TextBoxEXEOnly
        '
        Me.TextBoxEXEOnly.Location = New System.Drawing.Point(37, 148)
        Me.TextBoxEXEOnly.Name = "TextBoxEXEOnly"
        Me.TextBoxEXEOnly.Size = New System.Drawing.Size(184, 21)
        Me.TextBoxEXEOnly.TabIndex = 4
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(4, 132)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(214, 20)
        Me.Label8.Text = "TouchFlo EXE Only"
        '
        'TextBoxFullPath
        '
        Me.TextBoxFullPath.Location = New System.Drawing.Point(37, 104)
        Me.TextBoxFullPath.Name = "TextBoxFullPath"
        Me.TextBoxFullPath.Size = New System.Drawing.Size(184, 21)
        Me.TextBoxFullPath.TabIndex = 3
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(4, 88)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(214, 20)
        Me.Label7.Text = "TouchFlo Full Path"
        '
        'TextBoxSoftKeyWindowClass
        '
        Me.TextBoxSoftKeyWindowClass.Location = New System.Drawing.Point(37, 61)
        Me.TextBoxSoftKeyWindowClass.Name = "TextBoxSoftKeyWindowClass"
        Me.TextBoxSoftKeyWindowClass.Size = New System.Drawing.Size(184, 21)
        Me.TextBoxSoftKeyWindowClass.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(4, 45)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(214, 20)
        Me.Label6.Text = "TouchFlo SoftKey Window Class"
        '
        'ButtonTodayRightSoftKey
        '
        Me.ButtonTodayRightSoftKey.Location = New System.Drawing.Point(3, 294)
        Me.ButtonTodayRightSoftKey.Name = "ButtonTodayRightSoftKey"
        Me.ButtonTodayRightSoftKey.Size = New System.Drawing.Size(217, 20)
        Me.ButtonTodayRightSoftKey.TabIndex = 7
        Me.ButtonTodayRightSoftKey.Text = "Change Today Right Soft Key"
        '
        'ButtonTFRightSoftKey
        '
        Me.ButtonTFRightSoftKey.Location = New System.Drawing.Point(3, 244)
        Me.ButtonTFRightSoftKey.Name = "ButtonTFRightSoftKey"
        Me.ButtonTFRightSoftKey.Size = New System.Drawing.Size(217, 20)
        Me.ButtonTFRightSoftKey.TabIndex = 5
        Me.ButtonTFRightSoftKey.Text = "Change TouchFlo Right Soft Key"
        '
        'ButtonTodayLeftSoftKey
        '
        Me.ButtonTodayLeftSoftKey.Location = New System.Drawing.Point(3, 269)
        Me.ButtonTodayLeftSoftKey.Name = "ButtonTodayLeftSoftKey"
        Me.ButtonTodayLeftSoftKey.Size = New System.Drawing.Size(217, 20)
        Me.ButtonTodayLeftSoftKey.TabIndex = 6
        Me.ButtonTodayLeftSoftKey.Text = "Change Today Left Soft Key"
        '
        'ButtonTFLeftSoftKey
        '
        Me.ButtonTFLeftSoftKey.Location = New System.Drawing.Point(3, 219)
        Me.ButtonTFLeftSoftKey.Name = "ButtonTFLeftSoftKey"
        Me.ButtonTFLeftSoftKey.Size = New System.Drawing.Size(217, 20)
        Me.ButtonTFLeftSoftKey.TabIndex = 4
        Me.ButtonTFLeftSoftKey.Text = "Change TouchFlo Left Soft Key"
        '
        'TextBoxMainWindowClass
        '
        Me.TextBoxMainWindowClass.Location = New System.Drawing.Point(37, 19)
        Me.TextBoxMainWindowClass.Name = "TextBoxMainWindowClass"
        Me.TextBoxMainWindowClass.Size = New System.Drawing.Size(184, 21)
        Me.TextBoxMainWindowClass.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(4, 3)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(214, 20)
        Me.Label4.Text = "TouchFlo Main Window Class"
        '
        'CheckBoxLaunchOnStartup
        '
        Me.CheckBoxLaunchOnStartup.Location = New System.Drawing.Point(0, 62)
        Me.CheckBoxLaunchOnStartup.Name = "CheckBoxLaunchOnStartup"
        Me.CheckBoxLaunchOnStartup.Size = New System.Drawing.Size(220, 20)
        Me.CheckBoxLaunchOnStartup.TabIndex = 0
        Me.CheckBoxLaunchOnStartup.Text = "Launch TouchFlo on startup"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPageAdvanced)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(240, 268)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.PanelMain)
        Me.TabPage1.Location = New System.Drawing.Point(0, 0)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(240, 245)
        Me.TabPage1.Text = "About"
        '
        'TabPage2
        '
        Me.TabPage2.AutoScroll = True
        Me.TabPage2.Controls.Add(Me.PanelConfig)
        Me.TabPage2.Location = New System.Drawing.Point(0, 0)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(240, 245)
        Me.TabPage2.Text = "Config"
        '
        'PanelConfig
        '
        Me.PanelConfig.Controls.Add(Me.TextBoxOtherApp)
        Me.PanelConfig.Controls.Add(Me.LabelL2)
        Me.PanelConfig.Controls.Add(Me.NumericUpDownLaunchAppSec)
        Me.PanelConfig.Controls.Add(Me.NumericUpDownLaunchDelay)
        Me.PanelConfig.Controls.Add(Me.ButtonHideShowExplain)
        Me.PanelConfig.Controls.Add(Me.CheckBoxLaunchApp)
        Me.PanelConfig.Controls.Add(Me.CheckBoxLaunchOnStartup)
        Me.PanelConfig.Controls.Add(Me.LabelL1)
        Me.PanelConfig.Controls.Add(Me.LabelLaunch)
        Me.PanelConfig.Controls.Add(Me.CheckBoxDialerWorkaround)
        Me.PanelConfig.Controls.Add(Me.ComboBoxMode)
        Me.PanelConfig.Controls.Add(Me.LabelMode)
        Me.PanelConfig.Controls.Add(Me.ButtonTodayRightSoftKey)
        Me.PanelConfig.Controls.Add(Me.LinkLabelRemoveFromNotQueue)
        Me.PanelConfig.Controls.Add(Me.ButtonTFRightSoftKey)
        Me.PanelConfig.Controls.Add(Me.ButtonTFLeftSoftKey)
        Me.PanelConfig.Controls.Add(Me.ButtonTodayLeftSoftKey)
        Me.PanelConfig.Location = New System.Drawing.Point(0, 0)
        Me.PanelConfig.Name = "PanelConfig"
        Me.PanelConfig.Size = New System.Drawing.Size(224, 320)
        '
        'TextBoxOtherApp
        '
        Me.TextBoxOtherApp.Location = New System.Drawing.Point(37, 192)
        Me.TextBoxOtherApp.Name = "TextBoxOtherApp"
        Me.TextBoxOtherApp.Size = New System.Drawing.Size(184, 21)
        Me.TextBoxOtherApp.TabIndex = 14
        '
        'LabelL2
        '
        Me.LabelL2.Location = New System.Drawing.Point(3, 176)
        Me.LabelL2.Name = "LabelL2"
        Me.LabelL2.Size = New System.Drawing.Size(214, 20)
        Me.LabelL2.Text = "Other App Full Path"
        '
        'NumericUpDownLaunchAppSec
        '
        Me.NumericUpDownLaunchAppSec.Location = New System.Drawing.Point(152, 151)
        Me.NumericUpDownLaunchAppSec.Maximum = New Decimal(New Integer() {6000, 0, 0, 0})
        Me.NumericUpDownLaunchAppSec.Name = "NumericUpDownLaunchAppSec"
        Me.NumericUpDownLaunchAppSec.Size = New System.Drawing.Size(66, 22)
        Me.NumericUpDownLaunchAppSec.TabIndex = 1
        '
        'ButtonHideShowExplain
        '
        Me.ButtonHideShowExplain.Location = New System.Drawing.Point(194, 108)
        Me.ButtonHideShowExplain.Name = "ButtonHideShowExplain"
        Me.ButtonHideShowExplain.Size = New System.Drawing.Size(26, 20)
        Me.ButtonHideShowExplain.TabIndex = 3
        Me.ButtonHideShowExplain.Text = "?"
        '
        'CheckBoxLaunchApp
        '
        Me.CheckBoxLaunchApp.Location = New System.Drawing.Point(0, 130)
        Me.CheckBoxLaunchApp.Name = "CheckBoxLaunchApp"
        Me.CheckBoxLaunchApp.Size = New System.Drawing.Size(224, 20)
        Me.CheckBoxLaunchApp.TabIndex = 0
        Me.CheckBoxLaunchApp.Text = "Launch application after TouchFlo"
        '
        'LabelL1
        '
        Me.LabelL1.Location = New System.Drawing.Point(4, 153)
        Me.LabelL1.Name = "LabelL1"
        Me.LabelL1.Size = New System.Drawing.Size(146, 20)
        Me.LabelL1.Text = "Seconds before launch:"
        '
        'CheckBoxDialerWorkaround
        '
        Me.CheckBoxDialerWorkaround.Location = New System.Drawing.Point(0, 107)
        Me.CheckBoxDialerWorkaround.Name = "CheckBoxDialerWorkaround"
        Me.CheckBoxDialerWorkaround.Size = New System.Drawing.Size(196, 20)
        Me.CheckBoxDialerWorkaround.TabIndex = 2
        Me.CheckBoxDialerWorkaround.Text = "After launch, hide then show"
        '
        'ComboBoxMode
        '
        Me.ComboBoxMode.Items.Add("TouchFlo 3D")
        Me.ComboBoxMode.Items.Add("TouchFlo 3D v2")
        Me.ComboBoxMode.Items.Add("TouchFlo 2D")
        Me.ComboBoxMode.Items.Add("Custom")
        Me.ComboBoxMode.Location = New System.Drawing.Point(101, 2)
        Me.ComboBoxMode.Name = "ComboBoxMode"
        Me.ComboBoxMode.Size = New System.Drawing.Size(122, 22)
        Me.ComboBoxMode.TabIndex = 9
        '
        'LabelMode
        '
        Me.LabelMode.Location = New System.Drawing.Point(3, 4)
        Me.LabelMode.Name = "LabelMode"
        Me.LabelMode.Size = New System.Drawing.Size(100, 20)
        Me.LabelMode.Text = "TouchFlo Mode:"
        '
        'TabPageAdvanced
        '
        Me.TabPageAdvanced.AutoScroll = True
        Me.TabPageAdvanced.Controls.Add(Me.PanelAdvanced)
        Me.TabPageAdvanced.Location = New System.Drawing.Point(0, 0)
        Me.TabPageAdvanced.Name = "TabPageAdvanced"
        Me.TabPageAdvanced.Size = New System.Drawing.Size(232, 242)
        Me.TabPageAdvanced.Text = "Advanced"
        '
        'PanelAdvanced
        '
        Me.PanelAdvanced.AutoScroll = True
        Me.PanelAdvanced.Controls.Add(Me.PanelAdvancedInner)
        Me.PanelAdvanced.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelAdvanced.Location = New System.Drawing.Point(0, 0)
        Me.PanelAdvanced.Name = "PanelAdvanced"
        Me.PanelAdvanced.Size = New System.Drawing.Size(232, 242)
        '
        'PanelAdvancedInner
        '
        Me.PanelAdvancedInner.Controls.Add(Me.TextBoxRSKTitleValue)
        Me.PanelAdvancedInner.Controls.Add(Me.TextBoxLSKTitleValue)
        Me.PanelAdvancedInner.Controls.Add(Me.TextBoxSKBaseKey)
        Me.PanelAdvancedInner.Controls.Add(Me.TextBoxEXEOnly)
        Me.PanelAdvancedInner.Controls.Add(Me.TextBoxSoftKeyWindowClass)
        Me.PanelAdvancedInner.Controls.Add(Me.TextBoxRSKCmdValue)
        Me.PanelAdvancedInner.Controls.Add(Me.TextBoxLSKCmdValue)
        Me.PanelAdvancedInner.Controls.Add(Me.TextBoxFullPath)
        Me.PanelAdvancedInner.Controls.Add(Me.TextBoxMainWindowClass)
        Me.PanelAdvancedInner.Controls.Add(Me.Label4)
        Me.PanelAdvancedInner.Controls.Add(Me.Label7)
        Me.PanelAdvancedInner.Controls.Add(Me.Label5)
        Me.PanelAdvancedInner.Controls.Add(Me.Label10)
        Me.PanelAdvancedInner.Controls.Add(Me.Label6)
        Me.PanelAdvancedInner.Controls.Add(Me.Label8)
        Me.PanelAdvancedInner.Controls.Add(Me.Label12)
        Me.PanelAdvancedInner.Controls.Add(Me.Label9)
        Me.PanelAdvancedInner.Controls.Add(Me.Label11)
        Me.PanelAdvancedInner.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelAdvancedInner.Location = New System.Drawing.Point(0, 0)
        Me.PanelAdvancedInner.Name = "PanelAdvancedInner"
        Me.PanelAdvancedInner.Size = New System.Drawing.Size(219, 401)
        '
        'TextBoxRSKTitleValue
        '
        Me.TextBoxRSKTitleValue.Location = New System.Drawing.Point(37, 371)
        Me.TextBoxRSKTitleValue.Name = "TextBoxRSKTitleValue"
        Me.TextBoxRSKTitleValue.Size = New System.Drawing.Size(184, 21)
        Me.TextBoxRSKTitleValue.TabIndex = 0
        '
        'TextBoxLSKTitleValue
        '
        Me.TextBoxLSKTitleValue.Location = New System.Drawing.Point(37, 281)
        Me.TextBoxLSKTitleValue.Name = "TextBoxLSKTitleValue"
        Me.TextBoxLSKTitleValue.Size = New System.Drawing.Size(184, 21)
        Me.TextBoxLSKTitleValue.TabIndex = 7
        '
        'TextBoxSKBaseKey
        '
        Me.TextBoxSKBaseKey.Location = New System.Drawing.Point(37, 193)
        Me.TextBoxSKBaseKey.Name = "TextBoxSKBaseKey"
        Me.TextBoxSKBaseKey.Size = New System.Drawing.Size(184, 21)
        Me.TextBoxSKBaseKey.TabIndex = 5
        '
        'TextBoxRSKCmdValue
        '
        Me.TextBoxRSKCmdValue.Location = New System.Drawing.Point(37, 327)
        Me.TextBoxRSKCmdValue.Name = "TextBoxRSKCmdValue"
        Me.TextBoxRSKCmdValue.Size = New System.Drawing.Size(184, 21)
        Me.TextBoxRSKCmdValue.TabIndex = 8
        '
        'TextBoxLSKCmdValue
        '
        Me.TextBoxLSKCmdValue.Location = New System.Drawing.Point(37, 237)
        Me.TextBoxLSKCmdValue.Name = "TextBoxLSKCmdValue"
        Me.TextBoxLSKCmdValue.Size = New System.Drawing.Size(184, 21)
        Me.TextBoxLSKCmdValue.TabIndex = 6
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(4, 221)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(214, 20)
        Me.Label5.Text = "LSK Command registry value name"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(4, 311)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(214, 20)
        Me.Label10.Text = "RSK Command registry value name"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(4, 177)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(214, 20)
        Me.Label12.Text = "Key (HKLM) for TouchFlo softkeys"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(4, 265)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(214, 20)
        Me.Label9.Text = "LSK Title registry value name"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(4, 355)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(214, 20)
        Me.Label11.Text = "RSK Title registry value name"
        '
        'PanelOuter
        '
        Me.PanelOuter.Controls.Add(Me.TabControl1)
        Me.PanelOuter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelOuter.Enabled = False
        Me.PanelOuter.Location = New System.Drawing.Point(0, 0)
        Me.PanelOuter.Name = "PanelOuter"
        Me.PanelOuter.Size = New System.Drawing.Size(240, 268)
        '
        'TFDConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.ControlBox = False
        Me.Controls.Add(Me.PanelOuter)
        Me.Menu = Me.mainMenu1
        Me.MinimizeBox = False
        Me.Name = "TFDConfig"
        Me.Text = "TouchFlo Detacher Config"
        Me.PanelMain.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.PanelConfig.ResumeLayout(False)
        Me.TabPageAdvanced.ResumeLayout(False)
        Me.PanelAdvanced.ResumeLayout(False)
        Me.PanelAdvancedInner.ResumeLayout(False)
        Me.PanelOuter.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelMain As System.Windows.Forms.Panel
    Friend WithEvents LinkLabelHomePage As System.Windows.Forms.LinkLabel
    Friend WithEvents LabelTitle As System.Windows.Forms.Label
    Friend WithEvents MenuItemSave As System.Windows.Forms.MenuItem
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CheckBoxLaunchOnStartup As System.Windows.Forms.CheckBox
    Friend WithEvents TextBoxMainWindowClass As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ButtonTodayRightSoftKey As System.Windows.Forms.Button
    Friend WithEvents ButtonTFRightSoftKey As System.Windows.Forms.Button
    Friend WithEvents ButtonTodayLeftSoftKey As System.Windows.Forms.Button
    Friend WithEvents ButtonTFLeftSoftKey As System.Windows.Forms.Button
    Friend WithEvents TextBoxSoftKeyWindowClass As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TextBoxFullPath As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextBoxEXEOnly As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents LinkLabelRemoveFromNotQueue As System.Windows.Forms.LinkLabel
    Friend WithEvents MenuItemCancel As System.Windows.Forms.MenuItem
    Friend WithEvents NumericUpDownLaunchDelay As System.Windows.Forms.NumericUpDown
    Friend WithEvents LabelLaunch As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPageAdvanced As System.Windows.Forms.TabPage
    Friend WithEvents LabelMode As System.Windows.Forms.Label
    Friend WithEvents TextBoxLSKTitleValue As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxLSKCmdValue As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBoxRSKTitleValue As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxRSKCmdValue As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TextBoxSKBaseKey As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents PanelAdvancedInner As System.Windows.Forms.Panel
    Friend WithEvents PanelAdvanced As System.Windows.Forms.Panel
    Friend WithEvents TimerLoad As System.Windows.Forms.Timer
    Friend WithEvents PanelOuter As System.Windows.Forms.Panel
    Friend WithEvents ComboBoxMode As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBoxDialerWorkaround As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonHideShowExplain As System.Windows.Forms.Button
    Friend WithEvents PanelConfig As System.Windows.Forms.Panel
    Friend WithEvents NumericUpDownLaunchAppSec As System.Windows.Forms.NumericUpDown
    Friend WithEvents CheckBoxLaunchApp As System.Windows.Forms.CheckBox
    Friend WithEvents LabelL1 As System.Windows.Forms.Label
    Friend WithEvents TextBoxOtherApp As System.Windows.Forms.TextBox
    Friend WithEvents LabelL2 As System.Windows.Forms.Label

End Class
