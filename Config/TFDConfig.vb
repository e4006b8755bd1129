' Settings form that loads the program's registry-backed options into its controls, lets the user
' edit them, and writes them back only when Save is chosen. On load a one-shot timer reads the
' settings and requires both Today items to be turned off before the outer panel is enabled. It
' closes the form if the user declines or the change does not take effect. Soft-key targets are
' held in private fields and edited through KeyAssigner dialogs. The mode combo either fills the
' advanced text boxes with fixed presets or unlocks them for custom values, and a separate link
' clears matching entries from the device notification queue through OpenNETCF.
Imports System.Reflection 'for Assembly
Imports OpenNETCF.WindowsCE.Notification 'for Notification Manager access (Clear*)


Public Class TFDConfig

    ''' <summary>
    ''' Cleared while SetTouchFloMode sets the combo from code, so ComboBoxMode_SelectedIndexChanged
    ''' neither prompts nor overwrites _touchFloMode during loading.
    ''' </summary>
    Private _warnOnModeChange As Boolean = True
    ''' <summary>
    ''' Combo index of the last accepted mode. It is restored when the user answers No to the preset
    ''' prompt, so the combo does not stay on the refused choice.
    ''' </summary>
    Dim _lastIndex As Integer = 0

    ''' <summary>
    ''' Stored mode code: 0, 1 and 3 map to the three preset combo entries, and every other value,
    ''' including 2, is shown as custom. SaveRegistry writes it back unchanged unless the combo
    ''' handler has replaced it.
    ''' </summary>
    Private _touchFloMode As Integer = 0

    ''' <summary>
    ''' Working copies of the soft-key application and caption values. The KeyAssigner handlers edit
    ''' these and SaveRegistry persists them, so closing with Cancel leaves the stored values
    ''' untouched.
    ''' </summary>
    Private _todayLSKApp As String = ""
    Private _todayLSKText As String = ""
    Private _todayRSKApp As String = ""
    Private _todayRSKText As String = ""

    ''' <summary>
    ''' The TF3D pair is written back only while its soft-key button is enabled; see SaveRegistry.
    ''' </summary>
    Private _TF3DLSKApp As String = ""
    Private _TF3DLSKText As String = ""
    Private _TF3DRSKApp As String = ""
    Private _TF3DRSKText As String = ""


#Region "Form Controls"
    ''' <summary>
    ''' Sets the title from the executing assembly's version and starts the timer instead of loading
    ''' here. The registry read and any prompts therefore run from a later tick, after Load has
    ''' returned.
    ''' </summary>
    Private Sub TFDConfig_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        'The InitializeComponents sub is in TFDConfig.Designer.vb
        LabelTitle.Text = "TouchFlo Detacher v" & Assembly.GetExecutingAssembly().GetName().Version.ToString & vbNewLine & "Copyright (C) 2009, NorveTec"
        TimerLoad.Enabled = True
    End Sub
    Private Sub TimerLoad_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerLoad.Tick
        ' Disabled first so this setup runs only once.
        TimerLoad.Enabled = False
        LoadRegistry()
        ' Each Today item is checked in turn. Declining either prompt, or a write that does not
        ' take effect, closes the form before PanelOuter is enabled, so no setting can be edited
        ' or saved.
        If Settings.TFDRegistrySettings.TF3DTodayEnabled = True Then
            If MessageBox.Show("The TouchFlo 3D Today item is enabled.  In order to use TouchFlo Detacher, it must be disabled.  Would you like TFDConfig to disable it for you?", _
                "TouchFlo Today Item", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                ' The property is read straight back after assignment to confirm that the change
                ' really reached the settings store.
                Settings.TFDRegistrySettings.TF3DTodayEnabled = False
                If Settings.TFDRegistrySettings.TF3DTodayEnabled = True Then
                    MessageBox.Show("Error: Unable to disable Today Item!  Exiting...", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                    Me.Close()
                    Exit Sub
                End If
            Else
                MessageBox.Show("Exiting TouchFlo Detacher Config...", "Exiting", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
                Me.Close()
                Exit Sub
            End If
        End If
        ' Same sequence as the TF3D check above, reached only when that check passed or was not
        ' needed.
        If Settings.TFDRegistrySettings.TF2DTodayEnabled = True Then
            If MessageBox.Show("The TouchFlo 2D Today item is enabled.  In order to use TouchFlo Detacher, it must be disabled.  Would you like TFDConfig to disable it for you?", _
                "TouchFlo Today Item", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                Settings.TFDRegistrySettings.TF2DTodayEnabled = False
                If Settings.TFDRegistrySettings.TF2DTodayEnabled = True Then
                    MessageBox.Show("Error: Unable to disable Today Item!  Exiting...", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                    Me.Close()
                    Exit Sub
                End If
            Else
                MessageBox.Show("Exiting TouchFlo Detacher Config...", "Exiting", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
                Me.Close()
                Exit Sub
            End If
        End If
        ' Editing is allowed only once both Today items are confirmed disabled.
        PanelOuter.Enabled = True
    End Sub

    ''' <summary>
    ''' Save writes every control and field back through SaveRegistry before closing. Cancel closes
    ''' without writing, so edits made since load are dropped.
    ''' </summary>
    Private Sub MenuItemSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemSave.Click
        SaveRegistry()
        Me.Close()
    End Sub
    Private Sub MenuItemCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Starting a process with a URL as its file name leaves it to the shell to open the page. Any
    ''' exception is caught and shown as a message instead of propagating.
    ''' </summary>
    Private Sub LinkLabelHomePage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabelHomePage.Click
        Try
            Dim p As New Process
            p.StartInfo.FileName = "http://www.codeplex.com/TFDetacher"
            p.Start()
        Catch
            MessageBox.Show("Unable to open URL", "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Pre-fills the dialog with the current field values and copies the edits back only on OK.
    ''' Nothing is persisted until SaveRegistry runs.
    ''' </summary>
    Private Sub ButtonTFLeftSoftKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonTFLeftSoftKey.Click
        Dim form As New KeyAssigner
        form.LabelAssign.Text = "Assign TouchFlo left soft Key"
        form.TextBoxApp.Text = _TF3DLSKApp
        form.TextBoxText.Text = _TF3DLSKText
        If form.ShowDialog() = DialogResult.OK Then
            _TF3DLSKApp = form.TextBoxApp.Text
            _TF3DLSKText = form.TextBoxText.Text
        End If
    End Sub
    ''' <summary>
    ''' Same pattern as the left key, for the TF3D right soft-key fields.
    ''' </summary>
    Private Sub ButtonTFRightSoftKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonTFRightSoftKey.Click
        Dim form As New KeyAssigner
        form.LabelAssign.Text = "Assign TouchFlo right soft Key"
        form.TextBoxApp.Text = _TF3DRSKApp
        form.TextBoxText.Text = _TF3DRSKText
        If form.ShowDialog() = DialogResult.OK Then
            _TF3DRSKApp = form.TextBoxApp.Text
            _TF3DRSKText = form.TextBoxText.Text
        End If
    End Sub

    ''' <summary>
    ''' Today soft keys use the same dialog pattern, but unlike the TF3D pair they are saved
    ''' unconditionally.
    ''' </summary>
    Private Sub ButtonTodayLeftSoftKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonTodayLeftSoftKey.Click
        Dim form As New KeyAssigner
        form.LabelAssign.Text = "Assign Today left soft Key"
        form.TextBoxApp.Text = _todayLSKApp
        form.TextBoxText.Text = _todayLSKText
        If form.ShowDialog() = DialogResult.OK Then
            _todayLSKApp = form.TextBoxApp.Text
            _todayLSKText = form.TextBoxText.Text
        End If
    End Sub
    Private Sub ButtonTodayRightSoftKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonTodayRightSoftKey.Click
        Dim form As New KeyAssigner
        form.LabelAssign.Text = "Assign Today right soft Key"
        form.TextBoxApp.Text = _todayRSKApp
        form.TextBoxText.Text = _todayRSKText
        If form.ShowDialog() = DialogResult.OK Then
            _todayRSKApp = form.TextBoxApp.Text
            _todayRSKText = form.TextBoxText.Text
        End If
    End Sub

    ''' <summary>
    ''' Walks every user-notification handle and reads each header. It clears those whose trigger
    ''' application, lowercased, equals the fixed path exactly, and counts the removals for the
    ''' final message.
    ''' </summary>
    Private Sub LinkLabelRemoveFromNotQueue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabelRemoveFromNotQueue.Click
        'Link to Remove ManilaActivateToday from the Notifications Queue
        Dim cnt As Integer = 0
        If MessageBox.Show("The ManilaActivateToday.exe application runs at midnight every night and can interfere with TouchFlo Detacher.  It is recommended that you remove it from the notification queue.  Would you like to proceed?", _
            "Proceed?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
            'Yes, proceed

            Cursor.Current = Cursors.WaitCursor
            For Each handle As Integer In Notify.GetUserNotificationHandles
                Dim nuinfo As UserNotificationInfoHeader = Notify.GetUserNotification(handle)
                ' Each link in the chain is null-checked before ToLower is called, so entries
                ' without a trigger or application are skipped. The comparison is against a full
                ' path, so a copy in another folder is not matched.
                If (nuinfo IsNot Nothing AndAlso nuinfo.UserNotificationTrigger IsNot Nothing AndAlso nuinfo.UserNotificationTrigger.Application IsNot Nothing AndAlso _
                    nuinfo.UserNotificationTrigger.Application.ToLower = "\windows\manilaactivatetoday.exe") Then

                    'triggers for manila_activate today and it's running from \Windows\

                    Notify.ClearUserNotification(handle)
                    cnt += 1
                End If
            Next
            Cursor.Current = Cursors.Default

            ' For example, cnt = 2 takes the plural branch and reports two occurrences, while zero
            ' reports that nothing was found.
            If cnt = 1 Then
                MessageBox.Show("Removed one occurance of ManilaActivateToday.exe")
            ElseIf cnt > 1 Then
                MessageBox.Show("Removed " & cnt.ToString & " occurances of ManilaActivateToday.exe")
            Else
                MessageBox.Show("ManilaActivateToday.exe was not found in the notification queue")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies every setting into its control or private field, then calls SetTouchFloMode. That
    ''' call must follow the _touchFloMode assignment, because it chooses the combo entry from that
    ''' value.
    ''' </summary>
    Private Sub LoadRegistry()
        ' Load registry settings into wizard

        ' Launch app on startup options
        CheckBoxLaunchOnStartup.Checked = Settings.TFDRegistrySettings.LaunchTouchFloOnStartup
        NumericUpDownLaunchDelay.Value = Settings.TFDRegistrySettings.LaunchTouchFloOnStartupDelayInSeconds
        CheckBoxDialerWorkaround.Checked = Settings.TFDRegistrySettings.LaunchTouchFloDialerWorkaround

        ' Window run options
        TextBoxMainWindowClass.Text = Settings.TFDRegistrySettings.TouchFloMainWindowClass
        TextBoxSoftKeyWindowClass.Text = Settings.TFDRegistrySettings.TouchFloSoftKeyWindowClass
        TextBoxFullPath.Text = Settings.TFDRegistrySettings.TouchFloFullPath
        TextBoxEXEOnly.Text = Settings.TFDRegistrySettings.TouchFloEXEOnly

        TextBoxSKBaseKey.Text = Settings.TFDRegistrySettings.ManilaSoftKeyBaseKey
        TextBoxLSKCmdValue.Text = Settings.TFDRegistrySettings.TF3DLeftSoftKeyCmdValue
        TextBoxLSKTitleValue.Text = Settings.TFDRegistrySettings.TF3DLeftSoftKeyNameValue
        TextBoxRSKCmdValue.Text = Settings.TFDRegistrySettings.TF3DRightSoftKeyCmdValue
        TextBoxRSKTitleValue.Text = Settings.TFDRegistrySettings.TF3DRightSoftKeyNameValue

        ' Kept in a field rather than a control because the combo index and the stored code use
        ' different numbering; SetTouchFloMode translates between them.
        _touchFloMode = Settings.TFDRegistrySettings.TouchFloMode

        CheckBoxLaunchApp.Checked = Settings.TFDRegistrySettings.LaunchAppAfterTouchFlo
        TextBoxOtherApp.Text = Settings.TFDRegistrySettings.LaunchAppAfterTouchFloPath
        NumericUpDownLaunchAppSec.Value = Settings.TFDRegistrySettings.LaunchAppAfterTouchFloDelayInSeconds

        _TF3DLSKApp = Settings.TFDRegistrySettings.TF3DLeftSoftKeyApp
        _TF3DLSKText = Settings.TFDRegistrySettings.TF3DLeftSoftKeyText
        _TF3DRSKApp = Settings.TFDRegistrySettings.TF3DRightSoftKeyApp
        _TF3DRSKText = Settings.TFDRegistrySettings.TF3DRightSoftKeyText

        _todayLSKApp = Settings.TFDRegistrySettings.TodayLeftSoftKeyApp
        _todayLSKText = Settings.TFDRegistrySettings.TodayLeftSoftKeyText
        _todayRSKApp = Settings.TFDRegistrySettings.TodayRightSoftKeyApp
        _todayRSKText = Settings.TFDRegistrySettings.TodayRightSoftKeyText

        SetTouchFloMode()
        ' The handlers are called directly because assigning Checked its current value raises no
        ' CheckStateChanged. Without these calls the dependent controls would keep their
        ' designer enabled state.
        CheckBoxLaunchOnStartup_CheckStateChanged(Me, EventArgs.Empty)
        CheckBoxLaunchApp_CheckStateChanged(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Writes the controls and fields back in the same groups that LoadRegistry reads them.
    ''' </summary>
    Private Sub SaveRegistry()
        Settings.TFDRegistrySettings.LaunchTouchFloOnStartup = CheckBoxLaunchOnStartup.Checked
        ' Convert.ToInt32 turns the spinner's Decimal into an Integer, rounding any fraction to
        ' the nearest even whole number.
        Settings.TFDRegistrySettings.LaunchTouchFloOnStartupDelayInSeconds = Convert.ToInt32(NumericUpDownLaunchDelay.Value)
        Settings.TFDRegistrySettings.LaunchTouchFloDialerWorkaround = CheckBoxDialerWorkaround.Checked

        Settings.TFDRegistrySettings.TouchFloMainWindowClass = TextBoxMainWindowClass.Text
        Settings.TFDRegistrySettings.TouchFloSoftKeyWindowClass = TextBoxSoftKeyWindowClass.Text
        Settings.TFDRegistrySettings.TouchFloFullPath = TextBoxFullPath.Text
        Settings.TFDRegistrySettings.TouchFloEXEOnly = TextBoxEXEOnly.Text

        Settings.TFDRegistrySettings.ManilaSoftKeyBaseKey = TextBoxSKBaseKey.Text
        Settings.TFDRegistrySettings.TF3DLeftSoftKeyCmdValue = TextBoxLSKCmdValue.Text
        Settings.TFDRegistrySettings.TF3DLeftSoftKeyNameValue = TextBoxLSKTitleValue.Text
        Settings.TFDRegistrySettings.TF3DRightSoftKeyCmdValue = TextBoxRSKCmdValue.Text
        Settings.TFDRegistrySettings.TF3DRightSoftKeyNameValue = TextBoxRSKTitleValue.Text

        Settings.TFDRegistrySettings.TouchFloMode = _touchFloMode

        Settings.TFDRegistrySettings.LaunchAppAfterTouchFlo = CheckBoxLaunchApp.Checked
        Settings.TFDRegistrySettings.LaunchAppAfterTouchFloPath = TextBoxOtherApp.Text
        Settings.TFDRegistrySettings.LaunchAppAfterTouchFloDelayInSeconds = Convert.ToInt32(NumericUpDownLaunchAppSec.Value)

        ' Only write the 3DApp softKey settings in Advanced mode, otherwise it is left alone from the last time it was saved
        If ButtonTFLeftSoftKey.Enabled = True Then
            Settings.TFDRegistrySettings.TF3DLeftSoftKeyApp = _TF3DLSKApp
        End If
        ' Each value checks its button separately. The buttons are disabled by choosing a preset
        ' mode or by typing in the base key box, and in either case the previously stored TF3D
        ' soft-key values are kept.
        If ButtonTFLeftSoftKey.Enabled = True Then
            Settings.TFDRegistrySettings.TF3DLeftSoftKeyText = _TF3DLSKText
        End If
        If ButtonTFRightSoftKey.Enabled = True Then
            Settings.TFDRegistrySettings.TF3DRightSoftKeyApp = _TF3DRSKApp
        End If
        If ButtonTFRightSoftKey.Enabled = True Then
            Settings.TFDRegistrySettings.TF3DRightSoftKeyText = _TF3DRSKText
        End If

        ' Today items are always available to edit
        Settings.TFDRegistrySettings.TodayLeftSoftKeyApp = _todayLSKApp
        Settings.TFDRegistrySettings.TodayLeftSoftKeyText = _todayLSKText
        Settings.TFDRegistrySettings.TodayRightSoftKeyApp = _todayRSKApp
        Settings.TFDRegistrySettings.TodayRightSoftKeyText = _todayRSKText
    End Sub

    ''' <summary>
    ''' The delay label and spinner are usable only while launch on startup is checked.
    ''' </summary>
    Private Sub CheckBoxLaunchOnStartup_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxLaunchOnStartup.CheckStateChanged, CheckBoxDialerWorkaround.CheckStateChanged
        LabelLaunch.Enabled = CheckBoxLaunchOnStartup.Checked
        NumericUpDownLaunchDelay.Enabled = CheckBoxLaunchOnStartup.Checked
    End Sub

    ''' <summary>
    ''' Maps the stored code to a combo entry: 0 to index 0, 3 to index 1, 1 to index 2, and
    ''' anything else to the custom index 3, which alone enables the advanced panel. For example, a
    ''' stored 3 selects index 1 and sets _lastIndex to 1.
    ''' </summary>
    Private Sub SetTouchFloMode()
        ' Suppressing the handler keeps a custom code such as 7 as stored; otherwise the handler's
        ' custom branch would reset it to 2.
        _warnOnModeChange = False
        Select Case _touchFloMode
            Case 0 'TF3D
                ComboBoxMode.SelectedIndex = 0
                _lastIndex = 0
                PanelAdvancedInner.Enabled = False
            Case 1 'TF2D
                ComboBoxMode.SelectedIndex = 2
                _lastIndex = 2
                PanelAdvancedInner.Enabled = False
            Case 3 'TF3Dv2
                ComboBoxMode.SelectedIndex = 1
                _lastIndex = 1
                PanelAdvancedInner.Enabled = False
            Case Else 'CUSTOM, 2 or anything else
                ComboBoxMode.SelectedIndex = 3
                _lastIndex = 3
                PanelAdvancedInner.Enabled = True
        End Select
        _warnOnModeChange = True
    End Sub

#End Region

#Region "Advanced Tab"
    ''' <summary>
    ''' The static flag guards against re-entry. On No the handler sets SelectedIndex back to
    ''' _lastIndex, which raises this event again, and that nested call must skip the prompt.
    ''' </summary>
    Private Sub ComboBoxMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxMode.SelectedIndexChanged
        'Select TF3D, TF3Dv2, TF2D or Custom Mode for advanced registry settings
        Static changeMode As Boolean = True

        If changeMode = True AndAlso _warnOnModeChange = True Then
            changeMode = False

            ' Indices 0 to 2 are presets; 3 is custom.
            If ComboBoxMode.SelectedIndex < 3 Then
                If MessageBox.Show("Are you sure you want to set ADVANCED values with the " & _
                    ComboBoxMode.SelectedItem.ToString() & " defaults?  If you select ""yes"" " & _
                    "then you will not be able to modify TouchFlo softkeys until you save and " & _
                    "restart TFDConfig.", _
                    "Are you sure?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then

                    'Yes to proceed
                    _lastIndex = ComboBoxMode.SelectedIndex 'store this value, since a cancel will come here again
                    ' Each preset fills the advanced text boxes and disables both TF3D soft-key
                    ' buttons, so SaveRegistry keeps the stored TF3D values. It then locks the
                    ' panel and records the matching code: index 0 gives 0, index 1 gives 3 and
                    ' index 2 gives 1.
                    Select Case ComboBoxMode.SelectedIndex
                        Case 0
                            'TF3D
                            TextBoxMainWindowClass.Text = "Manila"
                            TextBoxSoftKeyWindowClass.Text = "menu_worker"
                            TextBoxEXEOnly.Text = "manila.exe"
                            TextBoxFullPath.Text = "\windows\manila.exe"

                            TextBoxSKBaseKey.Text = "Software\HTC\Manila"
                            TextBoxLSKCmdValue.Text = "HomeLSKPath"
                            TextBoxLSKTitleValue.Text = "HomeLSKText"
                            TextBoxRSKCmdValue.Text = "HomeRSKPath"
                            TextBoxRSKTitleValue.Text = "HomeRSKText"

                            ButtonTFLeftSoftKey.Enabled = False
                            ButtonTFRightSoftKey.Enabled = False

                            PanelAdvancedInner.Enabled = False
                            _touchFloMode = 0
                        Case 1
                            'TF3D v2
                            TextBoxMainWindowClass.Text = "Manila"
                            TextBoxSoftKeyWindowClass.Text = "menu_worker"
                            TextBoxEXEOnly.Text = "manil2.exe"
                            TextBoxFullPath.Text = "\windows\manila.exe"

                            TextBoxSKBaseKey.Text = "Software\HTC\Manila"
                            TextBoxLSKCmdValue.Text = "HomeLSKPath"
                            TextBoxLSKTitleValue.Text = "HomeLSKText"
                            TextBoxRSKCmdValue.Text = "HomeRSKPath"
                            TextBoxRSKTitleValue.Text = "HomeRSKText"

                            ButtonTFLeftSoftKey.Enabled = False
                            ButtonTFRightSoftKey.Enabled = False

                            PanelAdvancedInner.Enabled = False
                            _touchFloMode = 3
                        Case 2
                            'TF2D
                            TextBoxMainWindowClass.Text = "HTCManila2D"
                            TextBoxSoftKeyWindowClass.Text = "menu_worker"
                            TextBoxEXEOnly.Text = "manila2d.exe"
                            TextBoxFullPath.Text = "\windows\manila2d.exe"

                            TextBoxSKBaseKey.Text = "Software\HTC\Manila2D\Home"
                            TextBoxLSKCmdValue.Text = "SK1Cmd"
                            TextBoxLSKTitleValue.Text = "SK1"
                            TextBoxRSKCmdValue.Text = "SK2Cmd"
                            TextBoxRSKTitleValue.Text = "SK2"

                            ButtonTFLeftSoftKey.Enabled = False
                            ButtonTFRightSoftKey.Enabled = False

                            PanelAdvancedInner.Enabled = False
                            _touchFloMode = 1
                    End Select
                Else
                    'No to proceed
                    ComboBoxMode.SelectedIndex = _lastIndex
                End If
            Else
                'custom selected, go ahead and allow changes
                PanelAdvancedInner.Enabled = True
                ' Choosing custom skips the prompt and leaves the text boxes as they are, only
                ' unlocking them.
                _touchFloMode = 2
            End If
        End If
        ' Reset on every exit so the next user change is handled again, including after the nested
        ' call made from the No branch.
        changeMode = True
    End Sub

    ''' <summary>
    ''' Any edit to the base key while the box is enabled disables both TF3D soft-key buttons.
    ''' SaveRegistry then skips the TF3D soft-key values for the rest of this session.
    ''' </summary>
    Private Sub TextBoxSKBaseKey_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxSKBaseKey.TextChanged
        'CAUSES BLANK TITLES AND DEFAULTS TO SAVE TO REGISTRY
        If TextBoxSKBaseKey.Enabled = True Then
            ButtonTFLeftSoftKey.Enabled = False
            ButtonTFRightSoftKey.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Because the flag is a static local, the notice appears only on the first focus while the box
    ''' is enabled, once per form instance.
    ''' </summary>
    Private Sub TextBoxSKBaseKey_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxSKBaseKey.GotFocus
        'Inform the user they will not be able to modify the TouchFlo softkeys after changing the tf softkey 
        'base softkey registry key without deleting the HKCU\Software\HTC\Manila Softkey key
        Static showWarning As Boolean = True
        If TextBoxSKBaseKey.Enabled = True AndAlso showWarning = True Then
            showWarning = False
            MessageBox.Show("Note: if you change the registry base key, you will not be able to modify TouchFlo softkeys until you save and restart TFDConfig.", _
                "Notice", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
        End If
    End Sub

#End Region

#Region "Config Tab"
    Private Sub ButtonHideShowExplain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonHideShowExplain.Click
        ' Only explains the dialer workaround checkbox; no setting changes here.
        MessageBox.Show("Sometimes after a soft reset, the dialer will not launch until TouchFlo has been hidden and shown at least once.  Checking this box will have TouchFlo Detacher do it automatically for you.", _
            "Help", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
    End Sub

    ''' <summary>
    ''' The label, path box and delay spinner follow the checkbox. LoadRegistry also calls this
    ''' directly so they match the loaded value.
    ''' </summary>
    Private Sub CheckBoxLaunchApp_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxLaunchApp.CheckStateChanged
        LabelL1.Enabled = CheckBoxLaunchApp.Checked
        LabelL2.Enabled = CheckBoxLaunchApp.Checked
        TextBoxOtherApp.Enabled = CheckBoxLaunchApp.Checked
        NumericUpDownLaunchAppSec.Enabled = CheckBoxLaunchApp.Checked
    End Sub

#End Region


End Class
