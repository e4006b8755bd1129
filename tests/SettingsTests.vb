Imports Microsoft.Win32
Imports TouchFloDetacher.Settings

''' <summary>
''' Each test reads settings through TFDRegistrySettings and checks the raw values left under Key in
''' the user or machine hive.
''' </summary>
Public Class SettingsTests
    Inherits IsolatedTest

    <Fact> Sub MissingValueIsWrittenBackWithItsDefault()
        ' A missing value reads as its default and is written back: text as text, and a Boolean as
        ' DWORD 1.
        Assert.Equal("manila.exe", TFDRegistrySettings.TouchFloEXEOnly)
        Assert.Equal("manila.exe", UserValue("", "TouchFloEXEOnly"))
        Assert.True(TFDRegistrySettings.LaunchTouchFloOnStartup)
        Assert.Equal(1, UserValue("", "LaunchTF3DOnStartup"))
        TFDRegistrySettings.TouchFloEXEOnly = "other.exe"
        Assert.Equal("other.exe", TFDRegistrySettings.TouchFloEXEOnly)
    End Sub

    <Fact> Sub BooleanOtherThanZeroOrOneReadsTrueAndIsRewrittenAsOne()
        ' 5 is neither 0 nor 1; it reads as True and is rewritten as 1 in both hives.
        Registry.CurrentUser.CreateSubKey(Key).SetValue("ShowServiceErrors", 5, RegistryValueKind.DWord)
        Registry.LocalMachine.CreateSubKey(Key).SetValue("Flag", 5, RegistryValueKind.DWord)
        Assert.True(TFDRegistrySettings.ShowServiceErrors)
        Assert.True(TFDRegistrySettings.GetMachineRegValueBool(Key, "Flag", False))
        Assert.Equal(1, UserValue("", "ShowServiceErrors"))
        Assert.Equal(1, MachineValue("", "Flag"))
    End Sub

    <Fact> Sub TextThatIsNoNumberIsReplacedByTheDefault()
        ' Text that does not parse falls back to the defaults False and 0, which are written back
        ' as 0.
        Registry.CurrentUser.CreateSubKey(Key).SetValue("LaunchTouchFloDialerWorkaround", "yes")
        Registry.CurrentUser.CreateSubKey(Key).SetValue("TouchFloMode", "three")
        Assert.False(TFDRegistrySettings.LaunchTouchFloDialerWorkaround)
        Assert.Equal(0, TFDRegistrySettings.TouchFloMode)
        Assert.Equal(0, UserValue("", "LaunchTouchFloDialerWorkaround"))
        Assert.Equal(0, UserValue("", "TouchFloMode"))
    End Sub

    <Fact> Sub IntegerIsReadFromTextAndStringFromANumber()
        ' The text "3" parses to 3, and DWORD 2 reads as the string "2".
        Registry.CurrentUser.CreateSubKey(Key).SetValue("TouchFloMode", "3")
        Registry.CurrentUser.CreateSubKey(Key).SetValue("TouchFloMainWindowClass", 2, RegistryValueKind.DWord)
        Assert.Equal(3, TFDRegistrySettings.TouchFloMode)
        Assert.Equal("2", TFDRegistrySettings.TouchFloMainWindowClass)
    End Sub

    <Fact> Sub TodayItemIsReadOnlyFromASubkeyThatExistsInAnyCase()
        ' With Items missing, both items read False. An empty Items key also reads False, and the
        ' read adds no subkey to it.
        Registry.LocalMachine.DeleteSubKey(Key & "\Items")
        Assert.False(TFDRegistrySettings.TF3DTodayEnabled)
        Assert.False(TFDRegistrySettings.TF2DTodayEnabled)
        Registry.LocalMachine.CreateSubKey(Key & "\Items")
        Assert.False(TFDRegistrySettings.TF3DTodayEnabled)
        Assert.Empty(Registry.LocalMachine.OpenSubKey(Key & "\Items").GetSubKeyNames)
        ' Subkey names in other case still match.
        Registry.LocalMachine.CreateSubKey(Key & "\Items\TOUCHFLO 3D").SetValue("Enabled", 1, RegistryValueKind.DWord)
        Registry.LocalMachine.CreateSubKey(Key & "\Items\touchflo 2d").SetValue("Enabled", 1, RegistryValueKind.DWord)
        Assert.True(TFDRegistrySettings.TF3DTodayEnabled)
        Assert.True(TFDRegistrySettings.TF2DTodayEnabled)
    End Sub

    <Fact> Sub SoftKeyAppIsNamedInTheUserHiveAndReadFromTheMachineHive()
        ' The Cmd value in the user hive names the value that is read and written under \Manila in
        ' the machine hive.
        TFDRegistrySettings.TF3DLeftSoftKeyCmdValue = "MyLeftKey"
        Registry.LocalMachine.CreateSubKey(Key & "\Manila").SetValue("MyLeftKey", "\Windows\app.exe")
        Assert.Equal("\Windows\app.exe", TFDRegistrySettings.TF3DLeftSoftKeyApp)
        TFDRegistrySettings.TF3DLeftSoftKeyApp = "\Windows\other.exe"
        Assert.Equal("\Windows\other.exe", MachineValue("\Manila", "MyLeftKey"))
    End Sub
End Class
