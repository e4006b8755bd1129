' Stand-in for the phone's registry as shipped, which this machine lacks: HKLM Software\Microsoft\Today\Items
' is on every phone, and with TouchFlo its "TouchFLO 3D" item is enabled. The start commands run this; it
' writes them only where the Items key is missing, so later changes stay.
Imports Microsoft.Win32

Module TodayItems
    Sub Main()
        If Registry.LocalMachine.OpenSubKey("Software\Microsoft\Today\Items") Is Nothing Then
            Registry.LocalMachine.CreateSubKey("Software\Microsoft\Today\Items\TouchFLO 3D").SetValue("Enabled", 1, RegistryValueKind.DWord)
        End If
    End Sub
End Module
