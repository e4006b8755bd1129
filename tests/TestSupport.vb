Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32
Imports OpenNETCF.ToolHelp
Imports TouchFloDetacher.Settings

''' <summary>
''' Each test gets settings keys of its own (Software\TFDTests in HKCU and HKLM, the Today items under
''' it) and a folder of its own for the window table, the notification queue and a copy of the stand-in
''' TouchFlo, TestManila.exe; it leaves none of them behind, nor a TestManila.exe running.
''' </summary>
Public MustInherit Class IsolatedTest
    Implements IDisposable

    Protected Const Key As String = "Software\TFDTests"
    Protected Shared ReadOnly Folder As String = Path.Combine(Path.GetTempPath, "tfd-tests")
    Protected Shared ReadOnly Manila As String = Path.Combine(Folder, "TestManila.exe")
    Protected Shared ReadOnly Queue As String = Path.Combine(Folder, "notifications.txt")

    Public Sub New()
        Clean()
        Directory.CreateDirectory(Folder)
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs/bin/manila.exe"), Manila)
        Environment.SetEnvironmentVariable("COREDLL_WINDOWS", Path.Combine(Folder, "windows"))
        Environment.SetEnvironmentVariable("TFD_NOTIFICATIONS", Queue)
        TFDRegistrySettings.TFDBaseKey = Key
        TFDRegistrySettings.TodayItemsBaseKey = Key & "\Items"
        TFDRegistrySettings.ManilaSoftKeyBaseKey = Key & "\Manila"
        TFDRegistrySettings.TodaySoftKeyBaseKey = Key & "\Keys"
        Registry.LocalMachine.CreateSubKey(Key & "\Items")
    End Sub

    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        Clean()
    End Sub

    Private Sub Clean()
        For Each process As ProcessEntry In ProcessEntry.GetProcesses
            If process.ExeFile = "TestManila.exe" Then process.Kill()
        Next
        Registry.CurrentUser.DeleteSubKeyTree(Key, False)
        Registry.LocalMachine.DeleteSubKeyTree(Key, False)
        If Directory.Exists(Folder) Then Directory.Delete(Folder, True)
    End Sub

    Protected Shared Function UserValue(ByVal subKey As String, ByVal name As String) As Object
        Return Registry.CurrentUser.CreateSubKey(Key & subKey).GetValue(name)
    End Function

    Protected Shared Function MachineValue(ByVal subKey As String, ByVal name As String) As Object
        Return Registry.LocalMachine.CreateSubKey(Key & subKey).GetValue(name)
    End Function
End Class

''' <summary>Drives forms as a user would: pumps their messages and answers their modal dialogs.</summary>
Public Module Ui
    Public Function PumpUntil(ByVal done As Func(Of Boolean), Optional ByVal seconds As Double = 20) As Boolean
        Dim limit As Date = Date.Now.AddSeconds(seconds)
        Do Until done()
            If Date.Now > limit Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Return True
    End Function

    ''' <summary>
    ''' Runs action and hands each modal dialog that opens meanwhile, in turn, to the next answer; one
    ''' beyond them is closed. Returns the text of every message box, in order.
    ''' </summary>
    Public Function Answering(ByVal action As Action, ByVal ParamArray answers() As Action(Of Form)) As List(Of String)
        Dim said As New List(Of String), seen As New HashSet(Of Form), answered As Integer = 0
        Dim watch As New Timer With {.Interval = 50}
        AddHandler watch.Tick, _
            Sub()
                For Each dialog As Form In Application.OpenForms.Cast(Of Form).ToList
                    If dialog.Modal AndAlso seen.Add(dialog) Then
                        Dim text As FieldInfo = dialog.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                        If text IsNot Nothing Then said.Add(CStr(text.GetValue(dialog)))
                        Dim answer As Action(Of Form) = If(answered < answers.Length, answers(answered), Sub(f) f.Close())
                        answered += 1
                        dialog.BeginInvoke(answer, dialog)
                    End If
                Next
            End Sub
        watch.Start()
        Try
            action()
            PumpUntil(Function() answered >= answers.Length AndAlso Not Application.OpenForms.Cast(Of Form).Any(Function(f) f.Modal), 10)
        Finally
            watch.Dispose()
        End Try
        Return said
    End Function

    ''' <summary>An answer: clicks the dialog's button that reads text.</summary>
    Public Function Press(ByVal text As String) As Action(Of Form)
        Return Sub(dialog) FindButton(dialog, text).PerformClick()
    End Function

    Private Function FindButton(ByVal parent As Control, ByVal text As String) As Button
        For Each child As Control In parent.Controls
            If TypeOf child Is Button AndAlso child.Text.Replace("&", "") = text Then Return CType(child, Button)
            Dim inner As Button = FindButton(child, text)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function

    ''' <summary>Clicks a control that has no PerformClick, such as a LinkLabel.</summary>
    Public Sub Click(ByVal target As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, New Object() {EventArgs.Empty})
    End Sub
End Module
