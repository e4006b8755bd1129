' Runs as a hidden form that shows, hides, closes or toggles the windows of another program, found
' by the executable name in TouchFloEXEOnly. At load it checks two Today settings, starts
' TimerHide and creates a SubClass message window. That window forwards commands to
' HandleWindowMessage. The timers run in a chain: TimerHide hides the form and may start
' TimerShowDelay, which shows the program and may start TimerLaunchApp. Window lookups first get
' the program's process id, then walk the top-level window list for a matching class and owner.
' The _isLoaded flag, shared by the Activated handler and ShowErr, decides when activating the
' form closes the service.
Imports System.Text
Imports Microsoft.WindowsCE
Imports TouchFloDetacher.Settings


''' <summary>
''' A hidden message window that hands commands to its TFDetachSvc; its window text gives the window
''' a fixed name.
''' </summary>
Public Class SubClass
    Inherits Microsoft.WindowsCE.Forms.MessageWindow
    Private _service As TFDetachSvc
    Public Sub New(ByVal service As TFDetachSvc)
        _service = service
        Me.Text = "TFDSvcMessageQueue"
    End Sub
    Protected Overrides Sub WndProc(ByRef m As Microsoft.WindowsCE.Forms.Message)
        ' Only message &H202 is forwarded, with its WParam and LParam as the command. Every
        ' message, forwarded or not, still reaches the base WndProc.
        If m.Msg = &H202 Then
            _service.HandleWindowMessage(m.WParam.ToInt32, m.LParam.ToInt32)
        End If
        MyBase.WndProc(m)
    End Sub
End Class
Public Class TFDetachSvc
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stays False until TimerHide has hidden the form, so the activation during startup does not
    ''' close the service.
    ''' </summary>
    Private _isLoaded As Boolean = False
    Private _subclass As SubClass

#Region "PInvoking Functions"
    ''' <summary>
    ''' Native window functions from Coredll, used to find windows by class and owning process and
    ''' to change their visibility and focus.
    ''' </summary>
    Declare Function ShowWindow Lib "Coredll" (ByVal hWnd As System.IntPtr, ByVal nCmdShow As SW) As _
            Boolean
    Declare Function GetDesktopWindow Lib "Coredll" () As IntPtr
    Declare Function SetForegroundWindow Lib "Coredll" (ByVal hwnd As IntPtr) As Boolean
    Declare Function BringWindowToTop Lib "Coredll" (ByVal hwnd As IntPtr) As Boolean
    <CLSCompliant(False)> _
    Declare Function GetWindowThreadProcessId Lib "Coredll" (ByVal hwnd As IntPtr, ByRef lpdwProcessId As UInt32) As Integer
    Declare Function GetClassName Lib "Coredll" (ByVal hwnd As IntPtr, ByVal lpClassName As StringBuilder, ByVal nMaxCount As Integer) As Integer
    Declare Function GetForegroundWindow Lib "Coredll" () As IntPtr
    <CLSCompliant(False)> _
    Declare Function GetWindow Lib "Coredll" (ByVal hwnd As IntPtr, ByVal uCmd As UInt32) As IntPtr
    Declare Function IsWindowVisible Lib "coredll" (ByVal hwnd As IntPtr) As Boolean
    ''' <summary>
    ''' Values for the uCmd of GetWindow; only HWNDFIRST and HWNDNEXT are used here.
    ''' </summary>
    Enum GW As Integer
        HWNDFIRST = 0
        HWNDLAST = 1
        HWNDNEXT = 2
        HWNDPREV = 3
        OWNER = 4
        CHILD = 5
    End Enum
    ''' <summary>
    ''' Commands for ShowWindow; only Hide and ShowNormal are used here.
    ''' </summary>
    Enum SW As Integer
        Hide = 0
        ShowNormal = 1
        Show = 5
        ShowNA = 8
    End Enum
#End Region

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    'Application entry point
    Public Shared Sub Main()
        ' Runs the My.Forms default instance, so the message loop and every handler below work on
        ' one shared form.
        Application.Run(My.Forms.TFDetachSvc)
    End Sub

    Private Sub TFDetachSvc_Load(ByVal sender As System.Object, _
                                 ByVal e As System.EventArgs) Handles MyBase.Load
        ' If either Today setting is on, the form closes before the timer or the SubClass is
        ' created, so no commands are ever accepted.
        If TFDRegistrySettings.TF3DTodayEnabled OrElse TFDRegistrySettings.TF2DTodayEnabled Then
            MessageBox.Show("TouchFlo must be disabled in the Today items to use TouchFlo Detacher!" & _
                            " Open TouchFlo Detacher Config to fix this.  Exiting...", _
                            "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, _
                            MessageBoxDefaultButton.Button1)
            Me.Close()
            Exit Sub
        End If

        ' The hide is left to the timer's first tick, which comes after Application.Run has shown
        ' the form.
        Me.TimerHide.Enabled = True
        _subclass = New SubClass(Me)
    End Sub
    Private Sub TimerHide_Tick(ByVal sender As System.Object, _
                               ByVal e As System.EventArgs) Handles TimerHide.Tick
        Me.TimerHide.Enabled = False
        Me.Hide()

        If TFDRegistrySettings.LaunchTouchFloOnStartup Then
            ' The setting is in seconds, and the Interval is in milliseconds: a setting of 5 gives
            ' 5000.
            Me.TimerShowDelay.Interval = TFDRegistrySettings.LaunchTouchFloOnStartupDelayInSeconds * _
                                         1000
            Me.TimerShowDelay.Enabled = True
        End If
        ' Set only after Hide, so the activations seen during startup are ignored.
        _isLoaded = True
    End Sub
    Private Sub TimerShowDelay_Tick(ByVal sender As System.Object, _
                                    ByVal e As System.EventArgs) Handles TimerShowDelay.Tick
        ' Turned off first so each timer fires only once.
        Me.TimerShowDelay.Enabled = False
        ShowManila()

        If TFDRegistrySettings.LaunchAppAfterTouchFlo Then
            ' In seconds, as for the TouchFlo launch delay; TimerLaunchApp_Tick then starts the app.
            Me.TimerLaunchApp.Interval = TFDRegistrySettings.LaunchAppAfterTouchFloDelayInSeconds * _
                                         1000
            Me.TimerLaunchApp.Enabled = True
        End If

        ' Polls about once a second, for up to 240 passes, until the program's main window exists
        ' and is visible. It then waits 0.5 s and hides the window, and waits for it to become
        ' invisible in 100 ms steps, up to 600 steps (60 s). After that it shows, hides and shows
        ' the window again with fixed pauses. All of this runs on the UI thread inside the tick,
        ' so SubClass messages wait until the loop ends.
        If TFDRegistrySettings.LaunchTouchFloDialerWorkaround Then
            For delaycount As Integer = 0 To 239
                Dim pid As UInt32 = FindManilaPID()
                If pid > 0 Then
                    Dim hwnd As IntPtr = FindFirstManilaHwndByClass(TFDRegistrySettings. _
                            TouchFloMainWindowClass)
                    If Not (hwnd = IntPtr.Zero) Then
                        If IsWindowVisible(hwnd) Then
                            Dim counter As Integer = 0
                            System.Threading.Thread.Sleep(500)
                            HideManila()
                            Do While IsWindowVisible(hwnd) AndAlso counter < 600
                                System.Threading.Thread.Sleep(100)
                                'timeout on hide at 1 minute
                                counter += 1
                            Loop
                            System.Threading.Thread.Sleep(500)
                            ShowManila()
                            System.Threading.Thread.Sleep(2000)
                            HideManila()
                            System.Threading.Thread.Sleep(250)
                            ShowManila()
                            Exit For
                        End If
                    End If
                End If
                ' Skipped on success, because Exit For leaves the loop before this pause.
                System.Threading.Thread.Sleep(1000)
            Next
        End If
    End Sub
    Private Sub TimerLaunchApp_Tick(ByVal sender As System.Object, _
                                    ByVal e As System.EventArgs) Handles TimerLaunchApp.Tick
        Me.TimerLaunchApp.Enabled = False
        StartProcess(TFDRegistrySettings.LaunchAppAfterTouchFloPath)
    End Sub
    Private Sub TFDetachSvc_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
            MyBase.Activated
        ' The flag is cleared before the message box, so activations that the box itself causes
        ' cannot run this block again.
        If _isLoaded Then
            _isLoaded = False
            MessageBox.Show("Closing TouchFlo Detacher Service", "Closing...", MessageBoxButtons. _
                            OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Only wparam 1 is acted on: lparam 1 shows, 2 hides, 3 closes and 4 toggles. Any other pair
    ''' is ignored.
    ''' </summary>
    Public Sub HandleWindowMessage(ByVal wparam As Int32, _
                                   ByVal lparam As Int32)
        If wparam = 1 Then
            If lparam = 1 Then
                ShowManila()
            ElseIf lparam = 2 Then
                HideManila()
            ElseIf lparam = 3 Then
                CloseManila()
            ElseIf lparam = 4 Then
                ToggleManila()
            End If
        End If
    End Sub
    Private Sub ShowManila()
        ' The desktop is brought to the foreground first. Then the main window is shown and given
        ' focus, and every soft-key window of the same process is shown as well.
        SetForegroundWindow(GetDesktopWindow)
        Dim hwnd As IntPtr = FindFirstManilaHwndByClass(TFDRegistrySettings.TouchFloMainWindowClass)
        If Not (hwnd = IntPtr.Zero) Then
            ShowWindow(hwnd, SW.ShowNormal)
            SetForegroundWindow(hwnd)
            BringWindowToTop(hwnd)
            For Each softkeyhwnd As IntPtr In _
                        FindAllManilaHwndByClass(TFDRegistrySettings.TouchFloSoftKeyWindowClass)
                If Not (softkeyhwnd = IntPtr.Zero) Then
                    ShowWindow(softkeyhwnd, SW.ShowNormal)
                End If
            Next
        Else
            ' Also reached when the program is not running, since the lookup then returns zero, so
            ' showing also launches it.
            StartProcess(TFDRegistrySettings.TouchFloFullPath)
        End If
    End Sub
    ''' <summary>
    ''' A failed start copies the exception text to the clipboard and reports through ShowErr. If
    ''' ShowServiceErrors is off, nothing is shown.
    ''' </summary>
    Private Sub StartProcess(ByVal path As String)
        Dim processCmd As Process
        Try
            processCmd = New Process()
            processCmd.StartInfo.FileName = path
            processCmd.Start()
        Catch e As Exception
            Clipboard.SetDataObject(e.ToString)
            ShowErr("Unable to start process: " & path & _
                    ControlChars.CrLf & ControlChars.CrLf & "Exception details have been " & _
                    "copied to the clipboard!")
        End Try
    End Sub
    ''' <summary>
    ''' Soft-key windows are hidden before the main window. The desktop is put in front both before
    ''' and after, so focus does not stay on the hidden windows.
    ''' </summary>
    Private Sub HideManila()
        SetForegroundWindow(GetDesktopWindow)
        Dim hwnd As IntPtr = FindFirstManilaHwndByClass(TFDRegistrySettings.TouchFloMainWindowClass)
        If Not (hwnd = IntPtr.Zero) Then
            For Each softkeyhwnd As IntPtr In _
                        FindAllManilaHwndByClass(TFDRegistrySettings.TouchFloSoftKeyWindowClass)
                If Not (softkeyhwnd = IntPtr.Zero) Then
                    ShowWindow(softkeyhwnd, SW.Hide)
                End If
            Next
            ShowWindow(hwnd, SW.Hide)
        Else
            ShowErr("HIDE: Unable to find TouchFlo main window handle.")
        End If
        SetForegroundWindow(GetDesktopWindow)
    End Sub
    Private Sub CloseManila()
        Dim found As Boolean = False
        Dim procName As String
        ' Compared in lower case, so the match ignores letter case. Only the first matching
        ' process is killed.
        procName = TFDRegistrySettings.TouchFloEXEOnly.ToLower
        For Each process As OpenNETCF.ToolHelp.ProcessEntry In OpenNETCF.ToolHelp.ProcessEntry. _
                GetProcesses
            If (process.ExeFile.ToLower = procName) Then
                process.Kill()
                found = True
                Exit For
            End If
        Next
        If Not (found) Then
            ShowErr("CLOSE: TouchFlo process not found - " & TFDRegistrySettings. _
                    TouchFloEXEOnly.ToLower)
        End If
        SetForegroundWindow(GetDesktopWindow)
    End Sub
    ''' <summary>
    ''' Returns 0 when no process matches; callers treat 0 as "not running".
    ''' </summary>
    Private Function FindManilaPID() As UInt32
        Dim procName As String
        procName = TFDRegistrySettings.TouchFloEXEOnly.ToLower
        For Each process As OpenNETCF.ToolHelp.ProcessEntry In OpenNETCF.ToolHelp.ProcessEntry. _
                GetProcesses
            If process.ExeFile.ToLower = procName Then
                Return process.ProcessID
            End If
        Next
        Return 0
    End Function
    Private Sub ToggleManila()
        Dim hwnd As IntPtr = FindFirstManilaHwndByClass(TFDRegistrySettings.TouchFloMainWindowClass)
        ' Hides only a window that exists and is visible. A missing window falls through to
        ' ShowManila, which starts the program.
        If hwnd <> IntPtr.Zero AndAlso IsWindowVisible(hwnd) Then
            HideManila()
        Else
            ShowManila()
        End If
    End Sub
    ''' <summary>
    ''' Scans the whole window list, from the first window related to the foreground window, and
    ''' returns the first window whose class name (ignoring case) and owning process both match.
    ''' Each call scans the process list again.
    ''' </summary>
    Private Function FindFirstManilaHwndByClass(ByVal windowClass As String) As IntPtr
        'Subtlety is not this function's strong point
        Dim class_lower_case As String = windowClass.ToLower
        Dim pid As UInt32 = FindManilaPID()

        If pid > 0 Then
            Dim hwnd As IntPtr = GetForegroundWindow()
            hwnd = GetWindow(hwnd, GW.HWNDFIRST)
            Do Until hwnd = IntPtr.Zero
                ' The buffer and nMaxCount are 20, so class names longer than 19 characters come
                ' back cut short and cannot match a longer configured class.
                Dim sb_class As New StringBuilder(20)
                GetClassName(hwnd, sb_class, 20)
                If sb_class.ToString.ToLower = class_lower_case Then
                    Dim pid_temp As UInt32 = 0
                    GetWindowThreadProcessId(hwnd, pid_temp)
                    If pid_temp = pid Then
                        Return hwnd
                    End If
                End If
                hwnd = GetWindow(hwnd, GW.HWNDNEXT)
            Loop
        End If

        Return IntPtr.Zero
    End Function
    ''' <summary>
    ''' Does the same scan as FindFirstManilaHwndByClass but collects every match. It returns an
    ''' empty list when the process is not running.
    ''' </summary>
    Private Function FindAllManilaHwndByClass(ByVal windowClass As String) As  _
            List(Of IntPtr)
        Dim returnList As New List(Of IntPtr)
        'Subtlety is not this function's strong point
        Dim class_lower_case As String = windowClass.ToLower
        Dim pid As UInt32 = FindManilaPID()

        If pid > 0 Then
            Dim hwnd As IntPtr = GetForegroundWindow()
            hwnd = GetWindow(hwnd, GW.HWNDFIRST)
            Do Until hwnd = IntPtr.Zero
                Dim sb_class As New StringBuilder(20)
                GetClassName(hwnd, sb_class, 20)
                If sb_class.ToString.ToLower = class_lower_case Then
                    Dim pid_temp As UInt32 = 0
                    GetWindowThreadProcessId(hwnd, pid_temp)
                    If pid_temp = pid Then
                        returnList.Add(hwnd)
                    End If
                End If
                hwnd = GetWindow(hwnd, GW.HWNDNEXT)
            Loop
        End If

        Return returnList
    End Function
    ''' <summary>
    ''' The flag is cleared while the message box is open, so the activation it causes does not
    ''' trigger the close in the Activated handler. The form is then sent back and the flag
    ''' restored.
    ''' </summary>
    Private Sub ShowErr(ByVal message As String)
        If TFDRegistrySettings.ShowServiceErrors Then
            _isLoaded = False
            MessageBox.Show(message, "TFDetachSvc Error", MessageBoxButtons.OK, MessageBoxIcon. _
                            Error, MessageBoxDefaultButton.Button1)
            Me.SendToBack()
            _isLoaded = True
        End If
    End Sub

End Class
