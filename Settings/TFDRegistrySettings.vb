' Persists this program's settings, and the soft key and Today item values it edits, as shared
' properties over the registry. Each getter calls one of the Get helpers below. That helper opens
' its key with CreateSubKey and returns the stored value when it can be read; otherwise it writes
' the supplied default back and returns it, so merely reading a setting creates its key and value.
' Setters call the matching Set helper, which overwrites the value with a fixed kind. The
' program's own settings live under HKCU at TFDBaseKey, while the Today items and TF3D soft keys
' live under HKLM at paths and value names read from those HKCU settings.
Imports Microsoft.Win32

Public Class TFDRegistrySettings
    'ok to hardcode HKCU\Software\NorveTec\TouchFlo ... others should use the TFDBaseKey constant
    Public Shared TFDBaseKey As String = "Software\NorveTec\TouchFlo Detacher"

#Region "Override TouchFlo Registry Settings"
    'Use these constants so that they are defined in only one place
    'and then use them everywhere, even on this form, so that if they
    'change for whatever reason, it's only one place and I don't have
    'to change the new registry setting names
    'Please don't change the default values because you want them to
    'be different on your system.  I only setup defaults for how
    'I think they should be for most people, so that they don't have
    'to change any settings, but are free to change them if they want
    Public Shared Property TodaySoftKeyBaseKey() As String
        Get
            ' The returned path is relative to HKCU; the Today soft key properties append \112 or
            ' \113 to it.
            Return GetUserRegValueString(TFDBaseKey, "TodaySoftKeyBaseKey", "Software\Microsoft\Today\Keys")
        End Get
        Set(ByVal Value As String)
            SetUserRegValueString(TFDBaseKey, "TodaySoftKeyBaseKey", Value)
        End Set
    End Property

    Public Shared Property ManilaSoftKeyBaseKey() As String
        Get
            ' Relative to HKLM, not HKCU: the TF3D soft key App and Text properties pass it to the
            ' Machine helpers.
            Return GetUserRegValueString(TFDBaseKey, "ManilaSoftKeyBaseKey", "Software\HTC\Manila")
        End Get
        Set(ByVal Value As String)
            SetUserRegValueString(TFDBaseKey, "ManilaSoftKeyBaseKey", Value)
        End Set
    End Property

    Public Shared Property TodayItemsBaseKey() As String
        Get
            ' Also relative to HKLM; TF3DTodayEnabled and TF2DTodayEnabled enumerate its subkeys
            ' and write under it.
            Return GetUserRegValueString(TFDBaseKey, "TodayItemsBaseKey", "Software\Microsoft\Today\Items")
        End Get
        Set(ByVal Value As String)
            SetUserRegValueString(TFDBaseKey, "TodayItemsBaseKey", Value)
        End Set
    End Property

    Public Shared Property Manila3DTodayKey() As String
        Get
            ' Subkey name under TodayItemsBaseKey; the enabled getters compare it to the existing
            ' subkey names without regard to case.
            Return GetUserRegValueString(TFDBaseKey, "Manila3DTodayKey", "TouchFLO 3D")
        End Get
        Set(ByVal Value As String)
            SetUserRegValueString(TFDBaseKey, "Manila3DTodayKey", Value)
        End Set
    End Property

    Public Shared Property Manila2DTodayKey() As String
        Get
            Return GetUserRegValueString(TFDBaseKey, "Manila2DTodayKey", "TouchFLO 2D")
        End Get
        Set(ByVal Value As String)
            SetUserRegValueString(TFDBaseKey, "Manila2DTodayKey", Value)
        End Set
    End Property

    Public Shared Property TouchFloMode() As Integer
        Get
            ' Stored as a DWord; a missing or non-numeric value is replaced by 0 on first read.
            Return GetUserRegValueInt(TFDBaseKey, "TouchFloMode", 0)
        End Get
        Set(ByVal Value As Integer)
            SetUserRegValueInt(TFDBaseKey, "TouchFloMode", Value)
        End Set
    End Property
    Public Shared Property LaunchTouchFloOnStartup() As Boolean
        Get
            ' The registry value name differs from the property name, so anything reading this
            ' setting straight from the registry must use LaunchTF3DOnStartup.
            Return GetUserRegValueBool(TFDBaseKey, "LaunchTF3DOnStartup", True)
        End Get
        Set(ByVal Value As Boolean)
            SetUserRegValueBool(TFDBaseKey, "LaunchTF3DOnStartup", Value)
        End Set
    End Property
    Public Shared Property LaunchTouchFloOnStartupDelayInSeconds() As Integer
        Get
            ' No range check is applied, so zero or negative numbers stored here come back as they
            ' are.
            Return GetUserRegValueInt(TFDBaseKey, "LaunchTouchFloOnStartupDelayInSeconds", 2)
        End Get
        Set(ByVal Value As Integer)
            SetUserRegValueInt(TFDBaseKey, "LaunchTouchFloOnStartupDelayInSeconds", Value)
        End Set
    End Property
    Public Shared Property LaunchAppAfterTouchFlo() As Boolean
        Get
            Return GetUserRegValueBool(TFDBaseKey, "LaunchAppAfterTouchFlo", False)
        End Get
        Set(ByVal Value As Boolean)
            SetUserRegValueBool(TFDBaseKey, "LaunchAppAfterTouchFlo", Value)
        End Set
    End Property
    Public Shared Property LaunchAppAfterTouchFloDelayInSeconds() As Integer
        Get
            Return GetUserRegValueInt(TFDBaseKey, "LaunchAppAfterTouchFloDelayInSeconds", 2)
        End Get
        Set(ByVal Value As Integer)
            SetUserRegValueInt(TFDBaseKey, "LaunchAppAfterTouchFloDelayInSeconds", Value)
        End Set
    End Property
    Public Shared Property LaunchAppAfterTouchFloPath() As String
        Get
            ' A first read stores and returns an empty string, which is what this property holds
            ' until a path is set.
            Return GetUserRegValueString(TFDBaseKey, "LaunchAppAfterTouchFloPath", "")
        End Get
        Set(ByVal Value As String)
            SetUserRegValueString(TFDBaseKey, "LaunchAppAfterTouchFloPath", Value)
        End Set
    End Property

    Public Shared Property LaunchTouchFloDialerWorkaround() As Boolean
        Get
            Return GetUserRegValueBool(TFDBaseKey, "LaunchTouchFloDialerWorkaround", False)
        End Get
        Set(ByVal Value As Boolean)
            SetUserRegValueBool(TFDBaseKey, "LaunchTouchFloDialerWorkaround", Value)
        End Set
    End Property

    Public Shared Property ShowServiceErrors() As Boolean
        Get
            Return GetUserRegValueBool(TFDBaseKey, "ShowServiceErrors", True)
        End Get
        Set(ByVal Value As Boolean)
            SetUserRegValueBool(TFDBaseKey, "ShowServiceErrors", Value)
        End Set
    End Property
    Public Shared Property TouchFloMainWindowClass() As String
        Get
            ' Whatever string is stored is returned unchanged; nothing here checks that it names
            ' an existing window class.
            Return GetUserRegValueString(TFDBaseKey, "TouchFloMainWindowClass", "Manila")
        End Get
        Set(ByVal Value As String)
            SetUserRegValueString(TFDBaseKey, "TouchFloMainWindowClass", Value)
        End Set
    End Property

    Public Shared Property TouchFloSoftKeyWindowClass() As String
        Get
            Return GetUserRegValueString(TFDBaseKey, "TouchFloSoftKeyWindowClass", "menu_worker")
        End Get
        Set(ByVal Value As String)
            SetUserRegValueString(TFDBaseKey, "TouchFloSoftKeyWindowClass", Value)
        End Set
    End Property

    Public Shared Property TouchFloEXEOnly() As String
        Get
            Return GetUserRegValueString(TFDBaseKey, "TouchFloEXEOnly", "manila.exe")
        End Get
        Set(ByVal Value As String)
            SetUserRegValueString(TFDBaseKey, "TouchFloEXEOnly", Value)
        End Set
    End Property
    Public Shared Property TouchFloFullPath() As String
        Get
            ' Stored independently of TouchFloEXEOnly; changing one does not update the other.
            Return GetUserRegValueString(TFDBaseKey, "TouchFloFullPath", "\windows\manila.exe")
        End Get
        Set(ByVal Value As String)
            SetUserRegValueString(TFDBaseKey, "TouchFloFullPath", Value)
        End Set
    End Property

    Public Shared Property TF3DTodayEnabled() As Boolean
        Get
            ' OpenSubKey with writable False only reads and returns Nothing when the key is
            ' missing, so unlike the Get helpers this lookup creates nothing.
            Dim itemsKey As RegistryKey = Registry.LocalMachine.OpenSubKey(TodayItemsBaseKey, False)
            Dim names As String() = Nothing
            If itemsKey IsNot Nothing Then
                names = itemsKey.GetSubKeyNames
                itemsKey.Close()
            End If
            If names IsNot Nothing Then
                ' Checking the subkey list first matters: GetMachineRegValueBool uses CreateSubKey
                ' and writes its default, so calling it directly would create the item key with
                ' Enabled=0 just by reading. Example: a subkey named "touchflo 3d" matches the
                ' default "TouchFLO 3D" after ToLower, and its Enabled value is read.
                For Each subKeyName As String In names
                    If (subKeyName.ToLower = Manila3DTodayKey.ToLower) Then
                        Return GetMachineRegValueBool(TodayItemsBaseKey & "\" & Manila3DTodayKey, "Enabled", False)
                    End If
                Next
            End If
            ' A missing items key or no matching subkey reports disabled without writing anything.
            Return False
        End Get
        Set(ByVal Value As Boolean)
            ' The setter creates the item key if absent, so setting False where no item exists
            ' leaves a new key holding Enabled=0.
            SetMachineRegValueBool(TodayItemsBaseKey & "\" & Manila3DTodayKey, "Enabled", Value)
        End Set
    End Property

    Public Shared Property TF2DTodayEnabled() As Boolean
        Get
            ' Same lookup as TF3DTodayEnabled but for Manila2DTodayKey; the two properties read
            ' and write separate subkeys and do not affect each other.
            Dim itemsKey As RegistryKey = Registry.LocalMachine.OpenSubKey(TodayItemsBaseKey, False)
            Dim names As String() = Nothing
            If itemsKey IsNot Nothing Then
                names = itemsKey.GetSubKeyNames
                itemsKey.Close()
            End If
            If names IsNot Nothing Then
                For Each subKeyName As String In names
                    If (subKeyName.ToLower = Manila2DTodayKey.ToLower) Then
                        Return GetMachineRegValueBool(TodayItemsBaseKey & "\" & Manila2DTodayKey, "Enabled", False)
                    End If
                Next
            End If
            Return False
        End Get
        Set(ByVal Value As Boolean)
            SetMachineRegValueBool(TodayItemsBaseKey & "\" & Manila2DTodayKey, "Enabled", Value)
        End Set
    End Property



    Public Shared Property TF3DLeftSoftKeyCmdValue() As String
        Get
            ' Holds a value name, not a command: TF3DLeftSoftKeyApp uses it as the name of the
            ' HKLM value to read or write.
            Return GetUserRegValueString(TFDBaseKey, "TF3DLeftSoftKeyCmdValue", "HomeLSKPath")
        End Get
        Set(ByVal Value As String)
            SetUserRegValueString(TFDBaseKey, "TF3DLeftSoftKeyCmdValue", Value)
        End Set
    End Property
    Public Shared Property TF3DLeftSoftKeyNameValue() As String
        Get
            Return GetUserRegValueString(TFDBaseKey, "TF3DLeftSoftKeyNameValue", "HomeLSKText")
        End Get
        Set(ByVal Value As String)
            SetUserRegValueString(TFDBaseKey, "TF3DLeftSoftKeyNameValue", Value)
        End Set
    End Property
    Public Shared Property TF3DRightSoftKeyCmdValue() As String
        Get
            Return GetUserRegValueString(TFDBaseKey, "TF3DRightSoftKeyCmdValue", "HomeRSKPath")
        End Get
        Set(ByVal Value As String)
            SetUserRegValueString(TFDBaseKey, "TF3DRightSoftKeyCmdValue", Value)
        End Set
    End Property
    Public Shared Property TF3DRightSoftKeyNameValue() As String
        Get
            Return GetUserRegValueString(TFDBaseKey, "TF3DRightSoftKeyNameValue", "HomeRSKText")
        End Get
        Set(ByVal Value As String)
            SetUserRegValueString(TFDBaseKey, "TF3DRightSoftKeyNameValue", Value)
        End Set
    End Property
#End Region

    Public Shared Property TF3DLeftSoftKeyApp() As String
        Get
            ' Two-level lookup: the key path and the value name both come from HKCU settings. With
            ' defaults this reads the value HomeLSKPath under the ManilaSoftKeyBaseKey path in
            ' HKLM, creating it as an empty string if missing. Changing TF3DLeftSoftKeyCmdValue
            ' makes this property point at a different value rather than renaming the existing
            ' one.
            Return GetMachineRegValueString(ManilaSoftKeyBaseKey, TF3DLeftSoftKeyCmdValue, "")
        End Get
        Set(ByVal Value As String)
            SetMachineRegValueString(ManilaSoftKeyBaseKey, TF3DLeftSoftKeyCmdValue, Value)
        End Set
    End Property

    Public Shared Property TF3DLeftSoftKeyText() As String
        Get
            ' Same two-level lookup, with the value name taken from TF3DLeftSoftKeyNameValue
            ' (default HomeLSKText).
            Return GetMachineRegValueString(ManilaSoftKeyBaseKey, TF3DLeftSoftKeyNameValue, "")
        End Get
        Set(ByVal Value As String)
            SetMachineRegValueString(ManilaSoftKeyBaseKey, TF3DLeftSoftKeyNameValue, Value)
        End Set
    End Property

    Public Shared Property TF3DRightSoftKeyApp() As String
        Get
            ' The right key mirrors the left one, with value names from the TF3DRightSoftKey
            ' settings (defaults HomeRSKPath and HomeRSKText).
            Return GetMachineRegValueString(ManilaSoftKeyBaseKey, TF3DRightSoftKeyCmdValue, "")
        End Get
        Set(ByVal Value As String)
            SetMachineRegValueString(ManilaSoftKeyBaseKey, TF3DRightSoftKeyCmdValue, Value)
        End Set
    End Property

    Public Shared Property TF3DRightSoftKeyText() As String
        Get
            Return GetMachineRegValueString(ManilaSoftKeyBaseKey, TF3DRightSoftKeyNameValue, "")
        End Get
        Set(ByVal Value As String)
            SetMachineRegValueString(ManilaSoftKeyBaseKey, TF3DRightSoftKeyNameValue, Value)
        End Set
    End Property


    Public Shared Property TodayLeftSoftKeyApp() As String
        Get
            ' Unlike the TF3D soft keys, this reads HKCU; subkey "112" holds the left key, and its
            ' Open value holds the application.
            Return GetUserRegValueString(TodaySoftKeyBaseKey & "\112", "Open", "")
        End Get
        Set(ByVal Value As String)
            SetUserRegValueString(TodaySoftKeyBaseKey & "\112", "Open", Value)
        End Set
    End Property
    Public Shared Property TodayLeftSoftKeyText() As String
        Get
            ' A Nothing value name addresses the key's unnamed default value, which holds the
            ' label text here.
            Return GetUserRegValueString(TodaySoftKeyBaseKey & "\112", Nothing, "")
        End Get
        Set(ByVal Value As String)
            SetUserRegValueString(TodaySoftKeyBaseKey & "\112", Nothing, Value)
        End Set
    End Property
    Public Shared Property TodayRightSoftKeyApp() As String
        Get
            ' The right soft key uses subkey "113" with the same layout as the left one.
            Return GetUserRegValueString(TodaySoftKeyBaseKey & "\113", "Open", "")
        End Get
        Set(ByVal Value As String)
            SetUserRegValueString(TodaySoftKeyBaseKey & "\113", "Open", Value)
        End Set
    End Property
    Public Shared Property TodayRightSoftKeyText() As String
        Get
            Return GetUserRegValueString(TodaySoftKeyBaseKey & "\113", Nothing, "")
        End Get
        Set(ByVal Value As String)
            SetUserRegValueString(TodaySoftKeyBaseKey & "\113", Nothing, Value)
        End Set
    End Property

    ''' <summary>
    ''' Stores booleans as DWord 0 or 1. Any other integer counts as True and is normalised: a
    ''' stored 5 is rewritten as 1 and True is returned. A value that does not parse as an integer,
    ''' such as the string "yes", is dropped by the inner Catch and then overwritten with the
    ''' default. Because CreateSubKey is used, a missing key is created rather than reported.
    ''' </summary>
    Public Shared Function GetUserRegValueBool(ByVal key As String, ByVal ValueName As String, ByVal DefaultValue As Boolean) As Boolean
        Try
            Using RegistryKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(key)
                If (RegistryKey.GetValue(ValueName) IsNot Nothing) Then
                    Try
                        ' ToString followed by Integer.Parse accepts a string value "1" as well as
                        ' a DWord 1, so both read as True.
                        Dim value As Integer = Integer.Parse(RegistryKey.GetValue(ValueName).ToString)
                        If (value = 0) Then
                            Return False
                        ElseIf (value = 1) Then
                            Return True
                        Else
                            RegistryKey.SetValue(ValueName, 1, RegistryValueKind.DWord)
                            Return True
                        End If
                    Catch
                    End Try
                End If

                ' Reached when the value is missing or unparseable; writing the default means the
                ' next read finds a valid value.
                If DefaultValue Then
                    RegistryKey.SetValue(ValueName, 1, RegistryValueKind.DWord)
                Else
                    RegistryKey.SetValue(ValueName, 0, RegistryValueKind.DWord)
                End If
            End Using
        Catch ex As Exception
            ' Any failure outside the inner Try, including one from the write-back above, is
            ' rethrown with the value name in the message and the original kept as InnerException.
            Throw (New Exception("Unable to open registry [GET " & ValueName & "].  Error: " & ex.Message, ex))
        End Try
        Return DefaultValue
    End Function
    ''' <summary>
    ''' Writes DWord 1 or 0, the only two values GetUserRegValueBool returns without rewriting.
    ''' </summary>
    Public Shared Sub SetUserRegValueBool(ByVal key As String, ByVal ValueName As String, ByVal Value As Boolean)
        Try
            Using RegistryKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(key)
                If Value Then
                    RegistryKey.SetValue(ValueName, 1, RegistryValueKind.DWord)
                Else
                    RegistryKey.SetValue(ValueName, 0, RegistryValueKind.DWord)
                End If
            End Using
        Catch ex As Exception
            Throw (New Exception("Unable to open registry [SET " & ValueName & "].  Error: " & ex.Message, ex))
        End Try
    End Sub

    ''' <summary>
    ''' Returns the stored number if it parses; otherwise it overwrites the value with DefaultValue
    ''' as a DWord. Example: a string value "abc" becomes DWord 2 when DefaultValue is 2.
    ''' </summary>
    Public Shared Function GetUserRegValueInt(ByVal key As String, ByVal ValueName As String, ByVal DefaultValue As Integer) As Integer
        Try
            Using RegistryKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(key)
                If (RegistryKey.GetValue(ValueName) IsNot Nothing) Then
                    Try
                        Return Integer.Parse(RegistryKey.GetValue(ValueName).ToString)
                    Catch
                    End Try
                End If
                RegistryKey.SetValue(ValueName, DefaultValue, RegistryValueKind.DWord)
            End Using
        Catch ex As Exception
            Throw (New Exception("Unable to open registry [GET " & ValueName & "].  Error: " & ex.Message, ex))
        End Try
        Return DefaultValue
    End Function
    Public Shared Sub SetUserRegValueInt(ByVal key As String, ByVal ValueName As String, ByVal Value As Integer)
        Try
            Using RegistryKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(key)
                ' SetValue with kind DWord replaces any earlier value of the same name, whatever
                ' its kind.
                RegistryKey.SetValue(ValueName, Value, RegistryValueKind.DWord)
            End Using
        Catch ex As Exception
            Throw (New Exception("Unable to open registry [SET " & ValueName & "].  Error: " & ex.Message, ex))
        End Try
    End Sub
    ''' <summary>
    ''' Any stored kind is returned through ToString, so a DWord 7 comes back as "7". A missing
    ''' value is written as a string holding DefaultValue, which is then returned.
    ''' </summary>
    Public Shared Function GetUserRegValueString(ByVal key As String, ByVal ValueName As String, ByVal DefaultValue As String) As String
        Try
            Using RegistryKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(key)
                If (RegistryKey.GetValue(ValueName) IsNot Nothing) Then
                    Try
                        Return RegistryKey.GetValue(ValueName).ToString
                    Catch
                    End Try
                End If
                RegistryKey.SetValue(ValueName, DefaultValue, RegistryValueKind.String)
            End Using
        Catch ex As Exception
            Throw (New Exception("Unable to open registry [GET " & ValueName & "].  Error: " & ex.Message, ex))
        End Try
        Return DefaultValue
    End Function
    ''' <summary>
    ''' A Nothing Value makes SetValue throw, which surfaces as the wrapped SET exception; a Nothing
    ''' ValueName writes the key's unnamed default value.
    ''' </summary>
    Public Shared Sub SetUserRegValueString(ByVal key As String, ByVal ValueName As String, ByVal Value As String)
        Try
            Using RegistryKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(key)
                RegistryKey.SetValue(ValueName, Value, RegistryValueKind.String)
            End Using
        Catch ex As Exception
            Throw (New Exception("Unable to open registry [SET " & ValueName & "].  Error: " & ex.Message, ex))
        End Try
    End Sub

    ''' <summary>
    ''' Same parsing and normalising as GetUserRegValueBool, but under HKLM. Reading opens the key
    ''' for writing, so a failure to create or write it there is rethrown as a GET error.
    ''' </summary>
    Public Shared Function GetMachineRegValueBool(ByVal key As String, ByVal ValueName As String, ByVal DefaultValue As Boolean) As Boolean
        Try
            Using RegistryKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(key)
                If (RegistryKey.GetValue(ValueName) IsNot Nothing) Then
                    Try
                        Dim value As Integer = Integer.Parse(RegistryKey.GetValue(ValueName).ToString)
                        If (value = 0) Then
                            Return False
                        ElseIf (value = 1) Then
                            Return True
                        Else
                            RegistryKey.SetValue(ValueName, 1, RegistryValueKind.DWord)
                            Return True
                        End If
                    Catch
                    End Try
                End If
                If DefaultValue Then
                    RegistryKey.SetValue(ValueName, 1, RegistryValueKind.DWord)
                Else
                    RegistryKey.SetValue(ValueName, 0, RegistryValueKind.DWord)
                End If
            End Using
        Catch ex As Exception
            Throw (New Exception("Unable to open registry [GET " & ValueName & "].  Error: " & ex.Message, ex))
        End Try
        Return DefaultValue
    End Function
    ''' <summary>
    ''' Creates the HKLM key if needed; the TF3DTodayEnabled and TF2DTodayEnabled setters depend on
    ''' this when the item key is absent.
    ''' </summary>
    Public Shared Sub SetMachineRegValueBool(ByVal key As String, ByVal ValueName As String, ByVal Value As Boolean)
        Try
            Using RegistryKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(key)
                If Value Then
                    RegistryKey.SetValue(ValueName, 1, RegistryValueKind.DWord)
                Else
                    RegistryKey.SetValue(ValueName, 0, RegistryValueKind.DWord)
                End If
            End Using
        Catch ex As Exception
            Throw (New Exception("Unable to open registry [SET " & ValueName & "].  Error: " & ex.Message, ex))
        End Try
    End Sub

    ''' <summary>
    ''' HKLM counterpart of GetUserRegValueInt, with the same write-back of DefaultValue on a
    ''' missing or non-numeric value.
    ''' </summary>
    Public Shared Function GetMachineRegValueInt(ByVal key As String, ByVal ValueName As String, ByVal DefaultValue As Integer) As Integer
        Try
            Using RegistryKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(key)
                If (RegistryKey.GetValue(ValueName) IsNot Nothing) Then
                    Try
                        Return Integer.Parse(RegistryKey.GetValue(ValueName).ToString)
                    Catch
                    End Try
                End If
                RegistryKey.SetValue(ValueName, DefaultValue, RegistryValueKind.DWord)
            End Using
        Catch ex As Exception
            Throw (New Exception("Unable to open registry [GET " & ValueName & "].  Error: " & ex.Message, ex))
        End Try
        Return DefaultValue
    End Function
    Public Shared Sub SetMachineRegValueInt(ByVal key As String, ByVal ValueName As String, ByVal Value As Integer)
        Try
            Using RegistryKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(key)
                RegistryKey.SetValue(ValueName, Value, RegistryValueKind.DWord)
            End Using
        Catch ex As Exception
            Throw (New Exception("Unable to open registry [SET " & ValueName & "].  Error: " & ex.Message, ex))
        End Try
    End Sub
    ''' <summary>
    ''' The TF3D soft key getters call this with an empty default, so a missing soft key value is
    ''' created in HKLM as an empty string.
    ''' </summary>
    Public Shared Function GetMachineRegValueString(ByVal key As String, ByVal ValueName As String, ByVal DefaultValue As String) As String
        Try
            Using RegistryKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(key)
                If (RegistryKey.GetValue(ValueName) IsNot Nothing) Then
                    Try
                        Return RegistryKey.GetValue(ValueName).ToString
                    Catch
                    End Try
                End If
                RegistryKey.SetValue(ValueName, DefaultValue, RegistryValueKind.String)
            End Using
        Catch ex As Exception
            Throw (New Exception("Unable to open registry [GET " & ValueName & "].  Error: " & ex.Message, ex))
        End Try
        Return DefaultValue
    End Function
    ''' <summary>
    ''' Same Nothing rules as SetUserRegValueString, applied under HKLM.
    ''' </summary>
    Public Shared Sub SetMachineRegValueString(ByVal key As String, ByVal ValueName As String, ByVal Value As String)
        Try
            Using RegistryKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(key)
                RegistryKey.SetValue(ValueName, Value, RegistryValueKind.String)
            End Using
        Catch ex As Exception
            Throw (New Exception("Unable to open registry [SET " & ValueName & "].  Error: " & ex.Message, ex))
        End Try
    End Sub

End Class
