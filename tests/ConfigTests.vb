Imports System.IO
Imports TouchFloDetacher.Config
Imports TouchFloDetacher.Settings

''' <summary>
''' Each test opens TFDConfig or KeyAssigner and works its controls as a user would. It then checks
''' the result in TFDRegistrySettings, in the raw values read through UserValue and MachineValue, or
''' in the notification queue file.
''' </summary>
Public Class ConfigTests
    Inherits IsolatedTest

    Private form As TFDConfig

    ''' <summary>Opens the Config window as the program does and answers its start-up questions.</summary>
    Private Function Start(ByVal ParamArray answers() As Action(Of Form)) As List(Of String)
        Dim opened As New TFDConfig
        form = opened
        ' The answers go to Answering in the order the dialogs appear. The list it returns holds
        ' the texts that were shown, and the tests read them by position, as with said(1) below.
        Return Answering(Sub()
                             opened.Show()
                             ' Start-up counts as over once PanelOuter is enabled. IsDisposed also
                             ' ends the wait, so a start-up that closes the window returns rather
                             ' than pumping on.
                             PumpUntil(Function() opened.PanelOuter.Enabled OrElse opened.IsDisposed)
                         End Sub, answers)
    End Function

    Public Overrides Sub Dispose()
        ' form is Nothing in tests that never call Start, such as the KeyAssigner test.
        If form IsNot Nothing Then form.Dispose()
        MyBase.Dispose()
    End Sub

    ''' <summary>An answer to KeyAssigner: types the app and text, then OK.</summary>
    Private Shared Function Assign(ByVal app As String, ByVal text As String) As Action(Of Form)
        Return Sub(dialog)
                   ' The cast throws if the dialog that appeared is not a KeyAssigner, so a wrong
                   ' dialog fails the test instead of being answered.
                   Dim assigner As KeyAssigner = CType(dialog, KeyAssigner)
                   assigner.TextBoxApp.Text = app
                   assigner.TextBoxText.Text = text
                   assigner.MenuItemOK.PerformClick()
               End Sub
    End Function

    <Fact> Sub StartShowsTheVersionAndPutsEverySettingIntoTheControls()
        ' Only the full path is set here; the class name Manila, the 2-second delay and mode index
        ' 0 all come from defaults.
        TFDRegistrySettings.TouchFloFullPath = "\Storage\manila.exe"
        Assert.Empty(Start())
        Assert.StartsWith("TouchFlo Detacher v" & GetType(TFDConfig).Assembly.GetName.Version.ToString, form.LabelTitle.Text)
        Assert.Equal("\Storage\manila.exe", form.TextBoxFullPath.Text)
        Assert.Equal("Manila", form.TextBoxMainWindowClass.Text)
        ' Reading a missing setting writes its default back. So TouchFloEXEOnly, which this test
        ' never sets, is already in the user hive after start-up.
        Assert.Equal("manila.exe", UserValue("", "TouchFloEXEOnly"))
        Assert.Equal(2D, form.NumericUpDownLaunchDelay.Value)
        Assert.Equal(0, form.ComboBoxMode.SelectedIndex)
        Assert.True(form.PanelOuter.Enabled)
    End Sub

    <Fact> Sub EnabledTodayItemIsDisabledOnYesAndNoExits()
        TFDRegistrySettings.TF3DTodayEnabled = True
        ' Yes writes Enabled 0 to the 3D item and start-up goes on, so the window stays shown.
        Dim said As List(Of String) = Start(Press("Yes"))
        Assert.StartsWith("The TouchFlo 3D Today item is enabled.", Assert.Single(said))
        Assert.Equal(0, MachineValue("\Items\TouchFLO 3D", "Enabled"))
        Assert.True(form.Visible)

        ' The first pass already set the 3D item to 0, so only the 2D item is enabled now.
        TFDRegistrySettings.TF2DTodayEnabled = True
        ' No declines the question and OK acknowledges the exit message, which is said(1). The 2D
        ' item keeps Enabled 1 and the window is hidden.
        said = Start(Press("No"), Press("OK"))
        Assert.Equal("Exiting TouchFlo Detacher Config...", said(1))
        Assert.False(form.Visible)
        Assert.Equal(1, MachineValue("\Items\TouchFLO 2D", "Enabled"))
    End Sub

    <Fact> Sub SaveWritesTheSettingsAndClosesCancelWritesNothing()
        Start()
        form.NumericUpDownLaunchDelay.Value = 7
        ' Cancel leaves the stored delay at its default of 2, not the 7 typed in.
        form.MenuItemCancel.PerformClick()
        Assert.False(form.Visible)
        Assert.Equal(2, TFDRegistrySettings.LaunchTouchFloOnStartupDelayInSeconds)

        Start()
        form.NumericUpDownLaunchDelay.Value = 7
        form.TextBoxOtherApp.Text = "\Windows\other.exe"
        form.MenuItemSave.PerformClick()
        Assert.False(form.Visible)
        Assert.Equal(7, TFDRegistrySettings.LaunchTouchFloOnStartupDelayInSeconds)
        Assert.Equal("\Windows\other.exe", TFDRegistrySettings.LaunchAppAfterTouchFloPath)
    End Sub

    <Fact> Sub PresetFillsTheAdvancedFieldsAfterYesNoGoesBackCustomUnlocks()
        Start()
        ' Choosing preset index 2 asks one question. Yes fills the class, EXE, full path, soft-key
        ' base key and right-key title value with that preset, and disables both TouchFlo soft-key
        ' buttons.
        Assert.Single(Answering(Sub() form.ComboBoxMode.SelectedIndex = 2, Press("Yes")))
        Assert.Equal("HTCManila2D|manila2d.exe|\windows\manila2d.exe|Software\HTC\Manila2D\Home|SK2", _
                     String.Join("|", form.TextBoxMainWindowClass.Text, form.TextBoxEXEOnly.Text, form.TextBoxFullPath.Text, form.TextBoxSKBaseKey.Text, form.TextBoxRSKTitleValue.Text))
        Assert.False(form.ButtonTFLeftSoftKey.Enabled OrElse form.ButtonTFRightSoftKey.Enabled)

        ' Answering No for index 0 puts the combo back on index 2 and leaves the preset fields as
        ' they were.
        Answering(Sub() form.ComboBoxMode.SelectedIndex = 0, Press("No"))
        Assert.Equal(2, form.ComboBoxMode.SelectedIndex)
        Assert.Equal("HTCManila2D", form.TextBoxMainWindowClass.Text)

        ' Index 3 asks nothing and unlocks the advanced panel for editing.
        Assert.Empty(Answering(Sub() form.ComboBoxMode.SelectedIndex = 3))
        Assert.True(form.PanelAdvancedInner.Enabled)
        form.MenuItemSave.PerformClick()
        ' Index 3 saves as mode code 2, the same pairing that
        ' ModeCodesAndComboIndicesMatchBothWays checks.
        Assert.Equal(2, TFDRegistrySettings.TouchFloMode)
    End Sub

    <Fact> Sub ModeCodesAndComboIndicesMatchBothWays()
        ' Each pair is {stored mode code, combo index}: code 0 shows as 0, 3 as 1, 1 as 2, 2 as 3,
        ' and the unknown code 7 as 3.
        For Each pair As Integer() In {New Integer() {0, 0}, New Integer() {3, 1}, New Integer() {1, 2}, New Integer() {2, 3}, New Integer() {7, 3}}
            TFDRegistrySettings.TouchFloMode = pair(0)
            Start()
            Assert.Equal(pair(1), form.ComboBoxMode.SelectedIndex)
            Assert.Equal(pair(1) = 3, form.PanelAdvancedInner.Enabled)
            ' Code 7 is not saved back, because index 3 saves as code 2 and cannot give 7.
            If pair(0) < 7 Then
                If pair(1) < 3 Then
                    ' For a preset, moving to index 3 and back makes reselecting pair(1) a change.
                    ' That change asks the preset question, which Yes answers before the save.
                    Answering(Sub() form.ComboBoxMode.SelectedIndex = 3)
                    Answering(Sub() form.ComboBoxMode.SelectedIndex = pair(1), Press("Yes"))
                End If
                form.MenuItemSave.PerformClick()
                Assert.Equal(pair(0), TFDRegistrySettings.TouchFloMode)
            End If
        Next
    End Sub

    <Fact> Sub SoftKeyButtonsAssignThroughKeyAssignerAndSaveWritesThem()
        TFDRegistrySettings.TodayLeftSoftKeyApp = "\Windows\old.exe"
        TFDRegistrySettings.TodayLeftSoftKeyText = "Old"
        Start()
        form.TabControl1.SelectedTab = form.TabPage2
        Dim shown As String = Nothing
        ' The answer records what the dialog opened with, then types the new app and text through
        ' Assign.
        Answering(Sub() form.ButtonTodayLeftSoftKey.PerformClick(), _
                  Sub(dialog)
                      Dim assigner As KeyAssigner = CType(dialog, KeyAssigner)
                      shown = assigner.TextBoxApp.Text & "|" & assigner.TextBoxText.Text
                      Assign("\Windows\new.exe", "New")(dialog)
                  End Sub)
        Assert.Equal("\Windows\old.exe|Old", shown)
        Answering(Sub() form.ButtonTodayRightSoftKey.PerformClick(), _
                  Sub(dialog)
                      CType(dialog, KeyAssigner).TextBoxApp.Text = "\Windows\dropped.exe"
                      CType(dialog, KeyAssigner).MenuItemCancel.PerformClick()
                  End Sub)
        Answering(Sub() form.ButtonTFLeftSoftKey.PerformClick(), Assign("\Windows\left.exe", "Left"))
        Answering(Sub() form.ButtonTFRightSoftKey.PerformClick(), Assign("\Windows\right.exe", "Right"))
        form.MenuItemSave.PerformClick()

        ' The Today left key is kept under \Keys\112, with the app in Open and the text as the
        ' default value; the right key is kept under \Keys\113.
        Assert.Equal("\Windows\new.exe|New", UserValue("\Keys\112", "Open") & "|" & UserValue("\Keys\112", Nothing))
        ' The cancelled right key's Open reads as empty, not as the dropped path.
        Assert.Equal("", UserValue("\Keys\113", "Open"))
        ' The TouchFlo keys are written to the machine hive's \Manila key as path and text values.
        Assert.Equal("\Windows\left.exe|Left", MachineValue("\Manila", "HomeLSKPath") & "|" & MachineValue("\Manila", "HomeLSKText"))
        Assert.Equal("\Windows\right.exe|Right", MachineValue("\Manila", "HomeRSKPath") & "|" & MachineValue("\Manila", "HomeRSKText"))
    End Sub

    <Fact> Sub SaveWritesTouchFloSoftKeysOnlyWhileTheirButtonsAreEnabled()
        ' Mode 2 shows as index 3, so the TouchFlo soft-key buttons start enabled and the left one
        ' can be assigned.
        TFDRegistrySettings.TouchFloMode = 2
        Start()
        form.TabControl1.SelectedTab = form.TabPage2
        Answering(Sub() form.ButtonTFLeftSoftKey.PerformClick(), Assign("\Windows\left.exe", "Left"))
        ' Changing the base key disables both TouchFlo buttons, so Save writes the assignment
        ' under neither key: \Other gets no value and \Manila's reads empty.
        form.TextBoxSKBaseKey.Text = Key & "\Other"
        form.MenuItemSave.PerformClick()
        Assert.Null(MachineValue("\Other", "HomeLSKPath"))
        Assert.Equal("", MachineValue("\Manila", "HomeLSKPath"))
    End Sub

    <Fact> Sub KeyAssignerFillsFromQuickAssignmentsAndAPickedFile()
        Dim picked As String = Path.Combine(Folder, "picked.exe")
        File.WriteAllText(picked, "")
        Dim quick As String = Nothing, result As DialogResult
        Dim assigner As New KeyAssigner
        ' The first answer handles KeyAssigner. Button1 opens the open-file dialog while that
        ' answer runs, and the second answer handles it before OK is pressed.
        Answering(Sub() result = assigner.ShowDialog(), _
                  Sub(dialog)
                      ' Quick index 1 fills the app with a path ending in TFDShowTF.exe and the
                      ' text TouchFlo.
                      assigner.ComboBoxQuick.SelectedIndex = 1
                      quick = assigner.TextBoxApp.Text & "|" & assigner.TextBoxText.Text
                      assigner.Button1.PerformClick()
                      assigner.MenuItemOK.PerformClick()
                  End Sub, _
                  Sub(fileDialog)
                      ' The first DropDown-style combo, the editable one, takes the full path
                      ' before Open is pressed.
                      fileDialog.Controls.OfType(Of ComboBox).First(Function(box) box.DropDownStyle = ComboBoxStyle.DropDown).Text = picked
                      Press("Open")(fileDialog)
                  End Sub)
        Assert.EndsWith("\TFDShowTF.exe|TouchFlo", quick)
        ' The picked path replaces the quick assignment's app, and OK returns DialogResult.OK.
        Assert.Equal(picked, assigner.TextBoxApp.Text)
        Assert.Equal(DialogResult.OK, result)

        assigner = New KeyAssigner
        Answering(Sub() result = assigner.ShowDialog(), Sub(dialog) assigner.MenuItemCancel.PerformClick())
        Assert.Equal(DialogResult.Cancel, result)
    End Sub

    <Fact> Sub RemovingManilaActivateTodayClearsEachQueuedEntryOfIt()
        ' Two lines name ManilaActivateToday.exe in \Windows in different case; both must go and
        ' calendar.exe must stay.
        File.WriteAllLines(Queue, {"\Windows\ManilaActivateToday.exe", "\Windows\calendar.exe", "\WINDOWS\MANILAACTIVATETODAY.EXE"})
        Start()
        ' Yes confirms the removal and OK dismisses the report, which is said(1).
        Dim said As List(Of String) = Answering(Sub() Click(form.LinkLabelRemoveFromNotQueue), Press("Yes"), Press("OK"))
        Assert.Equal("Removed 2 occurances of ManilaActivateToday.exe", said(1))
        ' A cleared entry stays as an empty line in the queue file, so empty lines are filtered
        ' out before comparing.
        Assert.Equal({"\Windows\calendar.exe"}, File.ReadAllLines(Queue).Where(Function(line) line <> ""))
    End Sub

    <Fact> Sub RemovalReportsOneOrNoneAndMatchesOnlyTheWindowsFolder()
        ' The copy on \Storage Card is never matched; only the \Windows one is removed, in the
        ' first run.
        File.WriteAllLines(Queue, {"\Storage Card\ManilaActivateToday.exe", "\windows\manilaactivatetoday.exe"})
        Start()
        Assert.Equal("Removed one occurance of ManilaActivateToday.exe", Answering(Sub() Click(form.LinkLabelRemoveFromNotQueue), Press("Yes"), Press("OK"))(1))
        Assert.Equal("ManilaActivateToday.exe was not found in the notification queue", Answering(Sub() Click(form.LinkLabelRemoveFromNotQueue), Press("Yes"), Press("OK"))(1))
        Assert.Equal({"\Storage Card\ManilaActivateToday.exe"}, File.ReadAllLines(Queue).Where(Function(line) line <> ""))
    End Sub

    <Fact> Sub FormRulesFollowTheCheckBoxesAndTheSoftKeyBaseKey()
        TFDRegistrySettings.TouchFloMode = 2
        TFDRegistrySettings.LaunchTouchFloOnStartup = False
        Start()
        form.TabControl1.SelectedTab = form.TabPage2
        Assert.False(form.LabelLaunch.Enabled OrElse form.NumericUpDownLaunchDelay.Enabled)
        ' Each check box enables its own controls: Launch on start-up enables the label and delay,
        ' and Launch app enables the two labels, the path box and the seconds.
        Click(form.CheckBoxLaunchOnStartup)
        Assert.True(form.LabelLaunch.Enabled AndAlso form.NumericUpDownLaunchDelay.Enabled)
        Assert.False(form.TextBoxOtherApp.Enabled)
        Click(form.CheckBoxLaunchApp)
        Assert.True(form.LabelL1.Enabled AndAlso form.LabelL2.Enabled AndAlso form.TextBoxOtherApp.Enabled AndAlso form.NumericUpDownLaunchAppSec.Enabled)
        Assert.StartsWith("Sometimes after a soft reset", Assert.Single(Answering(Sub() form.ButtonHideShowExplain.PerformClick(), Press("OK"))))

        form.TabControl1.SelectedTab = form.TabPageAdvanced
        ' Entering the base-key box, leaving it and entering it again shows the note only once.
        Dim said As List(Of String) = Answering(Sub()
                                                    form.TextBoxSKBaseKey.Focus()
                                                    form.TextBoxLSKCmdValue.Focus()
                                                    form.TextBoxSKBaseKey.Focus()
                                                End Sub, Press("OK"))
        Assert.StartsWith("Note: if you change the registry base key", Assert.Single(said))
        Assert.True(form.ButtonTFLeftSoftKey.Enabled)
        ' With the base key changed from the one loaded, both TouchFlo soft-key buttons turn
        ' disabled.
        form.TextBoxSKBaseKey.Text = "Software\Other"
        Assert.False(form.ButtonTFLeftSoftKey.Enabled OrElse form.ButtonTFRightSoftKey.Enabled)
    End Sub
End Class
